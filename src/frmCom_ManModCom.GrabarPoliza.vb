' Saves edits to an existing accounting voucher (póliza) and reads the supporting lookups this
' form uses: zone, general parameters, stock rows and the monthly folio procedure. Most writes go
' through one helper. A caller first puts the SQL in strDatos and its parameters in prmDatos, then
' calls Actualiza_DatosCnt, which opens cnnBDCnt, runs the statement and resets prmDatos. In
' Grabar_poliza the header update runs first, then Borrar_Cdx removes the key's lines, and then
' Grabar_CdxCnt2 pushes the rows of dasCdx2 back through dapCdx2. Leer_Zona must run before
' ValidaCtaProv, and Selecciona_strIncFolio must run before Genera_folio, because each pair shares
' form-level fields.
Imports System.Data.sqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CtrlTextBoxStr

Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    ''' <summary>
    ''' Parameter array handed from the caller to Actualiza_DatosCnt together with strDatos.
    ''' Actualiza_DatosCnt sets it back to Nothing after every run, so each statement must build it
    ''' again.
    ''' </summary>
    Private prmDatos As SqlClient.SqlParameter()


#End Region

#Region "Funciones y Procedimientos"
    ''' <summary>
    ''' The account check only applies when modStaCnx is "1" and character 45 of modVecCom is "1".
    ''' Otherwise it returns True without looking at strCta2, which Leer_Zona fills from the zone
    ''' row.
    ''' </summary>
    Private Function ValidaCtaProv() As Boolean
        If modStaCnx = "1" AndAlso Mid(modVecCom, 45, 1) = "1" Then
            If strCta2 = "" Or Len(strCta2) = 0 Then
                MessageBox.Show("El proveedor no tiene asignada zona, o" & vbCr & "la zona asignada no tienen cuenta contable.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' Loads every vwStk row for the group in modClaveGpo into table "tblCdx3". datCdx3 and davCdx3
    ''' are left pointing at that table, and the connection is closed once the fill finishes.
    ''' </summary>
    Private Sub Exhibe_Cdx3()
        Try
            cnnBDOpeCdx3.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx3.Open()
            strCdx3 = "SELECT * FROM vwStk WHERE aGpo = " & PreparaStr(modClaveGpo)
            dapCdx3.SelectCommand = New SqlClient.SqlCommand(strCdx3, cnnBDOpeCdx3)

            dasCdx3 = New DataSet
            dapCdx3.Fill(dasCdx3, "tblCdx3")
            datCdx3 = dasCdx3.Tables("tblCdx3")

            If dasCdx3 Is Nothing = False Then
                davCdx3 = New DataView
                davCdx3 = dasCdx3.Tables("tblCdx3").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdx3.Dispose()
            dasCdx3.Dispose()
            cnnBDOpeCdx3.Close()
            cnnBDOpeCdx3.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' A failure reading the UUID text box falls back to an empty UUID rather than stopping the
    ''' save.
    ''' </summary>
    Private Sub Grabar_poliza()
        Try
            mUuid = txtUuid.Text
        Catch
            mUuid = ""
        End Try
        Try
            Try
                ' The folio is the part of the key from its fifth character on, zero-padded to six
                ' digits. For example, "AB010042" gives "0042", then 42, then "000042". A
                ' non-numeric tail makes CInt throw, and strFolio becomes "".
                intFolio = CInt(Mid(modClavePol, 5))
                strFolio = StrDup(6 - Len(intFolio.ToString.Trim), "0") & intFolio.ToString.Trim
            Catch exf As Exception
                strFolio = ""
            End Try

            ' The date is stored as a yyyyMMdd string. A text that CDate cannot parse throws here,
            ' and the outer Catch then skips the header update and line rewrite.
            strFechaG = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString
            strClavePol = modClavePol
            Leer_TipPol()
            strPol = "UPDATE CntPol SET CntPol_Fec = @aFec ,CntPol_Uuid = @aUuid ,CntPol_DescPol = @aDescPol WHERE CntPol_Clave = @aClavePol"
            dapPol.UpdateCommand = New SqlClient.SqlCommand(strPol, cnnBDCnt)
            strDatos = strPol
            ' If(x, "") turns a Nothing field into an empty string, so no parameter is sent with a
            ' null value.
            prmDatos = New SqlClient.SqlParameter() { _
                New SqlClient.SqlParameter("@aFec", If(strFechaG, "")), _
                New SqlClient.SqlParameter("@aUuid", If(mUuid, "")), _
                New SqlClient.SqlParameter("@aDescPol", If(strDescPol, "")), _
                New SqlClient.SqlParameter("@aClavePol", If(strClavePol, ""))}
            Actualiza_DatosCnt()
            ' Actualiza_DatosCnt blanks strClavePol when the header update fails, so strClave and
            ' the line steps below then carry an empty key.
            strClave = strClavePol
            ' The old lines for the key are deleted before Grabar_CdxCnt2 runs, and the two calls
            ' must stay in that order. bolPol is not set in this method, so its value at this
            ' point decides whether the lines are rebuilt at all.
            If bolPol = True Then
                Borrar_Cdx()
                Grabar_CdxCnt2()   ' Con folio fiscal, RFC y tipo de cambio de cada renglón, como la póliza nueva.
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapPol.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs whatever strIncFolio holds and takes the scalar result as the new folio, so
    ''' Selecciona_strIncFolio must have set strIncFolio beforehand.
    ''' </summary>
    Private Sub Genera_folio()
        Try
            cnnBDCntfolio.ConnectionString = modstrcnnBDCnt
            cnnBDCntfolio.Open()
            cmdFolio = New SqlClient.SqlCommand(strIncFolio, cnnBDCntfolio)
            intFolio = CInt(cmdFolio.ExecuteScalar())
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdFolio.Dispose()
            cnnBDCntfolio.Close()
            cnnBDCntfolio.Dispose()
        End Try
    End Sub
    Private Sub Grabar_CdxCnt2()
        '*Agrego registro
        Try
            cnnBDCntCdx.ConnectionString = modstrcnnBDCnt
            cnnBDCntCdx.Open()
            Dim datcmdAddCdx2 = New SqlClient.SqlCommand("Insert CntCdx (CntCdx_Clave,CntCdx_Cta,CntCdx_Nom,CntCdx_Des,CntCdx_Ref,CntCdx_Deb,CntCdx_Hab,CntCdx_Uuid,CntCdx_Rfc,CntCdx_Tc) values (@aClavePol,@aCta,@aNom,@aDes,@aRef,@aDeb,@aHab,@aUuidCdx,@aRfcCdx,@aTcCdx)")
            datcmdAddCdx2.Parameters.AddWithValue("@aClavePol", If(strClavePol, ""))
            datcmdAddCdx2.Parameters.Add("@aCta", SqlDbType.Char, 19, "aCta")
            datcmdAddCdx2.Parameters.Add("@aNom", SqlDbType.Char, 100, "aNom")
            datcmdAddCdx2.Parameters.Add("@aDes", SqlDbType.Char, 150, "aDes")
            datcmdAddCdx2.Parameters.Add("@aRef", SqlDbType.Char, 8, "aRef")
            datcmdAddCdx2.Parameters.Add("@aDeb", SqlDbType.Decimal, 9, "aDeb")
            datcmdAddCdx2.Parameters.Add("@aHab", SqlDbType.Decimal, 9, "aHab")
            datcmdAddCdx2.Parameters.Add("@aUuidCdx", SqlDbType.Char, 36, "aUuidCdx")
            datcmdAddCdx2.Parameters.Add("@aRfcCdx", SqlDbType.Char, 20, "aRfcCdx")
            datcmdAddCdx2.Parameters.Add("@aTcCdx", SqlDbType.Decimal, 9, "aTcCdx")
            datcmdAddCdx2.Connection = cnnBDCntCdx
            dapCdx2.InsertCommand = datcmdAddCdx2

            '*Actualizo registro
            Dim datcmdUpdCdx2 As SqlClient.SqlCommand
            ' Existing rows are matched by CntCdx_Con, taken from the row's aCon column. The key
            ' is also rewritten from strClavePol.
            datcmdUpdCdx2 = New SqlClient.SqlCommand("Update CntCdx Set CntCdx_Clave = @aClavePol, CntCdx_Cta = @aCta, CntCdx_Nom = @aNom, CntCdx_Des = @aDes, CntCdx_Ref = @aRef, CntCdx_Deb = @aDeb, CntCdx_Hab = @aHab, CntCdx_Uuid = @aUuidCdx, CntCdx_Rfc = @aRfcCdx, CntCdx_Tc = @aTcCdx Where CntCdx_Con=@aCon")
            datcmdUpdCdx2.Parameters.AddWithValue("@aClavePol", If(strClavePol, ""))
            datcmdUpdCdx2.Parameters.Add("@aCon", SqlDbType.Int, 4, "aCon")
            datcmdUpdCdx2.Parameters.Add("@aCta", SqlDbType.Char, 19, "aCta")
            datcmdUpdCdx2.Parameters.Add("@aNom", SqlDbType.Char, 100, "aNom")
            datcmdUpdCdx2.Parameters.Add("@aDes", SqlDbType.Char, 150, "aDes")
            datcmdUpdCdx2.Parameters.Add("@aRef", SqlDbType.Char, 8, "aRef")
            datcmdUpdCdx2.Parameters.Add("@aDeb", SqlDbType.Decimal, 9, "aDeb")
            datcmdUpdCdx2.Parameters.Add("@aHab", SqlDbType.Decimal, 9, "aHab")
            datcmdUpdCdx2.Parameters.Add("@aUuidCdx", SqlDbType.Char, 36, "aUuidCdx")
            datcmdUpdCdx2.Parameters.Add("@aRfcCdx", SqlDbType.Char, 20, "aRfcCdx")
            datcmdUpdCdx2.Parameters.Add("@aTcCdx", SqlDbType.Decimal, 9, "aTcCdx")


            datcmdUpdCdx2.Connection = cnnBDCntCdx
            dapCdx2.UpdateCommand = datcmdUpdCdx2

            '*Borro registro
            Dim datcmdDltCdx2 As New SqlClient.SqlCommand("Delete CntCdx Where CntCdx_Con=@aCon")
            datcmdDltCdx2.Parameters.Add("@aCon", SqlDbType.Int, 4, "aCon")

            datcmdDltCdx2.Connection = cnnBDCntCdx
            dapCdx2.DeleteCommand = datcmdDltCdx2

            dapCdx2.Update(dasCdx2, "TblCdx2")

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdx2.Dispose()
            cnnBDCntCdx.Close()
            cnnBDCntCdx.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Deletes every line of voucher strClave through Actualiza_DatosCnt, which runs the statement
    ''' on cnnBDCnt. An empty strClave is sent as "".
    ''' </summary>
    Private Sub Borrar_Cdx()
        Try
            cnnBDCntCdx.ConnectionString = modstrcnnBDCnt
            cnnBDCntCdx.Open()
            strCdx = "DELETE CntCdx WHERE CntCdx_Clave = @aClave"
            dapCdx.DeleteCommand = New sqlClient.sqlCommand(strCdx, cnnBDCnt)
            strDatos = strCdx
            prmDatos = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@aClave", If(strClave, ""))}
            Actualiza_DatosCnt()
            dapCdx.Dispose()
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdx.Dispose()
            cnnBDCntCdx.Close()
            cnnBDCntCdx.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Months 1 to 12 each select their own folio procedure, called with the type in modTipo. Any
    ''' other value of strMesOpe, including non-numeric text (which Val reads as 0), leaves
    ''' strIncFolio unchanged.
    ''' </summary>
    Private Sub Selecciona_strIncFolio()
        'RUTINA QUE SELECCIONA EL MES ACTUAL Y DETERMINAR EL PROXIMO FOLIO
        Select Case Val(strMesOpe)
            Case 1
                strIncFolio = "EXEC dbo.sp_Folio01Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 2
                strIncFolio = "EXEC dbo.sp_Folio02Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 3
                strIncFolio = "EXEC dbo.sp_Folio03Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 4
                strIncFolio = "EXEC dbo.sp_Folio04Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 5
                strIncFolio = "EXEC dbo.sp_Folio05Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 6
                strIncFolio = "EXEC dbo.sp_Folio06Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 7
                strIncFolio = "EXEC dbo.sp_Folio07Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 8
                strIncFolio = "EXEC dbo.sp_Folio08Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 9
                strIncFolio = "EXEC dbo.sp_Folio09Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 10
                strIncFolio = "EXEC dbo.sp_Folio10Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 11
                strIncFolio = "EXEC dbo.sp_Folio11Cnt " & PreparaStr(modTipo)
                Exit Sub
            Case 12
                strIncFolio = "EXEC dbo.sp_Folio12Cnt " & PreparaStr(modTipo)
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Shared executor for strDatos with the parameters in prmDatos. A failure shows a message and
    ''' sets strClavePol to "" instead of rethrowing, so callers continue with an empty key.
    ''' </summary>
    Private Sub Actualiza_DatosCnt()
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdDatos = New sqlClient.sqlCommand(strDatos, cnnBDCnt)
            If prmDatos IsNot Nothing Then
                cmdDatos.Parameters.AddRange(prmDatos)
            End If
            cmdDatos.ExecuteNonQuery()
        Catch exc As Exception
            strClavePol = ""
            MessageBox.Show("Error al actualizar datos: " & exc.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The parameters are cleared from the command so the SqlParameter objects are detached
            ' after use.
            prmDatos = Nothing
            cmdDatos.Parameters.Clear()
            cmdDatos.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The outputs are reset first, so a zone that is missing or fails to load leaves empty texts
    ''' and an IVA of "0".
    ''' </summary>
    Private Sub Leer_Zona()
        lblDescZon.Text = ""
        strCta2 = ""
        strDesCta2 = ""
        strIvaZon = "0"

        Try
            bolExisteZon = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strZon = "SELECT * FROM OpeZon WHERE OpeZon_Cve = @aZon"
            cmdZon = New sqlClient.sqlCommand(strZon, cnnBDOpe)
            cmdZon.Parameters.AddWithValue("@aZon", If(lblZon.Text, ""))
            ' dapZon gets its own command with the same query and parameter, but only the reader
            ' on cmdZon is executed here.
            dapZon.SelectCommand = New sqlClient.sqlCommand(strZon, cnnBDOpe)
            dapZon.SelectCommand.Parameters.AddWithValue("@aZon", If(lblZon.Text, ""))
            darZon = cmdZon.ExecuteReader()

            If darZon.HasRows Then
                If darZon.Read = True Then
                    ' Columns 1 to 4 are read by position from SELECT *, each in its own Try. A
                    ' NULL or non-string value resets only that field to its default. bolExisteZon
                    ' becomes True only after a row has actually been read.
                    Try
                        lblDescZon.Text = darZon.GetString(1).Trim
                    Catch exi As Exception
                        lblDescZon.Text = ""
                    End Try
                    Try
                        strCta2 = darZon.GetString(2).Trim
                    Catch exi As Exception
                        strCta2 = ""
                    End Try
                    Try
                        strDesCta2 = darZon.GetString(3).Trim
                    Catch exi As Exception
                        strDesCta2 = ""
                    End Try
                    Try
                        strIvaZon = darZon.GetString(4).Trim
                    Catch exi As Exception
                        strIvaZon = "0"
                    End Try
                    bolExisteZon = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdZon.Dispose()
            dapZon.Dispose()
            If darZon IsNot Nothing Then darZon.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Always reads parameter record "0001" and copies column 2 into modVecAud. bolExisteRegistro
    ''' is True only when that read succeeds. This method also overwrites strClave, the same field
    ''' that Borrar_Cdx uses as its key.
    ''' </summary>
    Private Sub Leer_Parametros()
        'Lee parametros generales (CNTPRM):
        strClave = "0001"

        Try
            bolExisteRegistro = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strPrm = "SELECT * FROM CntPrm WHERE CntPrm_Cve = " & PreparaStr(strClave)
            cmdCnt = New sqlClient.sqlCommand(strPrm, cnnBDCnt)
            dapCnt.SelectCommand = New sqlClient.sqlCommand(strPrm, cnnBDCnt)
            darCnt = cmdCnt.ExecuteReader()

            If darCnt.HasRows Then
                If darCnt.Read = True Then
                    Try
                        modVecAud = darCnt.GetString(2).Trim
                        bolExisteRegistro = True
                    Catch exi As Exception
                        MessageBox.Show(exi.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdCnt.Dispose()
            dapCnt.Dispose()
            darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub
#End Region

End Class
