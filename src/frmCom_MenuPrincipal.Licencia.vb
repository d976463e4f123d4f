Imports System.Data.SqlClient

Imports System.IO
Imports System.Text

Imports CrystalDecisions.CrystalReports.Engine

Imports System.ServiceModel

Partial Public Class frmCom_MenuPrincipal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' objDesencriptado and objEncriptado hold what FuncCls.DecryptPassword and EncryptPassword
    ''' return, and they are read through ToString. All the license readers in this file share them,
    ''' so each call overwrites the value left by the one before.
    ''' </summary>
    Dim objDesencriptado As Object
    Dim objEncriptado As Object

    '#########################################################################################################################

    Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        Dim objError As Exception
        ' Position 4 of mVecCnx is cleared before the test and set to "1" only after Open
        ' succeeds. The UserName, Password and DataSource parameters are not used, because the
        ' connection string always comes from modstrcnnBDCnt.
        Mid(mVecCnx, 4, 1) = "0"
        ' When the connection is already open, no test runs and an empty string is returned as
        ' success. Position 4 of mVecCnx stays "0" in that case, because it was cleared just
        ' above.
        If cnnBDCnt.State <> ConnectionState.Open Then
            Try
                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open()
                Mid(mVecCnx, 4, 1) = "1"
                ' The Finally block still closes and disposes the connection after this Return, so
                ' a successful test leaves nothing open.
                Return ""
            Catch objError
                ' Callers treat any non-empty return as a failed connection and may show this
                ' message.
                Return objError.Message
            Finally
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
            End Try
        Else
            Return ""
        End If
    End Function

    Function PruebaConexion_BDCxp(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        Dim objError As Exception
        ' This works like PruebaConexion_BDCnt but uses position 3 of mVecCnx.
        Mid(mVecCnx, 3, 1) = "0"
        If cnnBDCxp.State <> ConnectionState.Open Then
            Try
                ' Position 108 of modVecCom chooses the connection string: "1" uses
                ' strcnnBDSvrCorpCxp, and any other character uses modstrcnnBDCxp.
                If Mid(modVecCom, 108, 1) = "1" Then
                    cnnBDCxp.ConnectionString = strcnnBDSvrCorpCxp
                Else
                    cnnBDCxp.ConnectionString = modstrcnnBDCxp
                End If
                cnnBDCxp.Open()
                Mid(mVecCnx, 3, 1) = "1"
                Return ""
            Catch objError
                Return objError.Message
            Finally
                cnnBDCxp.Close()
                cnnBDCxp.Dispose()
            End Try
        Else
            Return ""
        End If
    End Function

    Private Sub Conexion_a_Contabilidad()

        Dim strMsgConCnt As String

        ' The outcome is decided in three steps in this order: the connection test, the
        ' audited-month flag, then the manual switch. Each later step can only turn the interface
        ' off and rewrite the label.
        strMsgConCnt = PruebaConexion_BDCnt

        If strMsgConCnt <> "" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada.  " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "Sin conexión a la Base de Datos.")
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
        Else
            lblMsgBD.ForeColor = Color.Blue
            lblMsgBD.Text = "Interfase a Contabilidad Activada.  " & modstrBDCnt & " con conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Activada." & Chr(13) & "Con conexión a la Base de Datos.")
            staCnx = "1"
            modIntCnx = 1
            mIntCnt = 1

            ' Leer_ParametrosCnt refills modVecAud, which the next line indexes. If it reads no
            ' row, modVecAud keeps whatever value it had before.
            Leer_ParametrosCnt()

            ' modVecAud holds one flag character per month, indexed by modMesOpe. For example,
            ' with modMesOpe = 3 and modVecAud starting "001", the third character is "1", so
            ' staCnx becomes "0" while modIntCnx and mIntCnt stay 1.
            If Mid(modVecAud, modMesOpe, 1) = "1" Then
                lblMsgBD.ForeColor = Color.Red
                lblMsgBD.Text = "Interfase a Contabilidad Inactivada. a " & modstrBDCnt & " sin conexión."
                ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) _
                            & "Si hay conexión a la Base de Datos, " & Chr(13) _
                            & "pero no se permiten movimientos porque" & Chr(13) _
                            & "el mes contable está auditado.")
                staCnx = "0"
            End If

        End If

        ' This runs whatever the connection result was. A "0" at position 10 of modVecCom
        ' overrides even an active connection, and it resets staCnx and mIntCnt but leaves
        ' modIntCnx as set above.
        If Mid(modVecCom, 10, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "La conexión a la Base de Datos está " & Chr(13) & "inactivada en forma manual." & Chr(13) & "Opción en parámetros.")
            staCnx = "0"
            mIntCnt = 0
        End If

        ' Only the final value of staCnx, after all three steps, is published in modStaCnx.
        modStaCnx = staCnx

    End Sub

    Private Sub Conexion_a_Cxp()

        Dim strMsgConCxp As String

        ' This follows the Contabilidad pattern without the audited-month step, and the manual
        ' switch is position 59 of modVecCom.
        strMsgConCxp = PruebaConexion_BDCxp

        If strMsgConCxp <> "" Then
            lblMsgBDCxp.ForeColor = Color.Red
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Inactivada.  " & modstrBDCxp & " sin conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Inactivada." & Chr(13) & "Sin conexión a la Base de Datos.")
            staCnxCxp = "0"
        Else
            lblMsgBDCxp.ForeColor = Color.Blue
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Activada.  " & modstrBDCxp & " con conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Activada." & Chr(13) & "Con conexión a la Base de Datos.")
            staCnxCxp = "1"
        End If

        If Mid(modVecCom, 59, 1) = "0" Then
            lblMsgBDCxp.ForeColor = Color.Red
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Inactivada. m " & modstrBDCxp & " sin conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Inactivada." & Chr(13) & "La conexión a la Base de Datos está " & Chr(13) & "inactivada en forma manual." & Chr(13) & "Opción en parámetros.")
            staCnxCxp = "0"
        End If

        modStaCnxCxp = staCnxCxp

    End Sub

    Private Sub Conexion_a_Dot()

        Dim strMsgConDot As String

        ' This only records "1" or "0" in modStaCnxDot; no label, tooltip or manual switch is
        ' involved.
        strMsgConDot = PruebaConexion_BDDot()

        If strMsgConDot <> "" Then
            modStaCnxDot = "0"
        Else
            modStaCnxDot = "1"
        End If

    End Sub

    Private Sub Leer_ParametrosCnt()
        Try
            ' bolExisteRegistro is reset so that it ends True only when column 2 of a row is read
            ' without error.
            bolExisteRegistro = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strPrm = "SELECT * FROM CntPrm WHERE CntPrm_Cve = @Cve"
            cmdCnt = New SqlCommand(strPrm, cnnBDCnt)
            ' If(strClaveCnt, "") turns Nothing into an empty string, so the parameter always has
            ' a value to send.
            cmdCnt.Parameters.AddWithValue("@Cve", If(strClaveCnt, ""))
            ' dapCnt gets its own command without the @Cve parameter; the query actually runs
            ' through cmdCnt.
            dapCnt.SelectCommand = New SqlCommand(strPrm, cnnBDCnt)
            darCnt = cmdCnt.ExecuteReader()

            If darCnt.HasRows Then
                If darCnt.Read Then
                    Try
                        ' GetString(2) reads the third column of SELECT *, so it depends on the
                        ' table's column order. The inner Try handles a null or non-string value
                        ' there, which leaves bolExisteRegistro False.
                        modVecAud = darCnt.GetString(2)
                        bolExisteRegistro = True
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdCnt.Dispose()
            dapCnt.Dispose()
            darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    Function PruebaConexion_BDDot(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        Dim objError As Exception
        ' This follows the same pattern as the other connection tests, using position 5 of
        ' mVecCnx.
        Mid(mVecCnx, 5, 1) = "0"
        If cnnBDDot.State <> ConnectionState.Open Then
            Try
                cnnBDDot.ConnectionString = modstrcnnBDDot
                cnnBDDot.Open()
                Mid(mVecCnx, 5, 1) = "1"
                Return ""
            Catch objError
                Return objError.Message
            Finally
                cnnBDDot.Close()
                cnnBDDot.Dispose()
            End Try
        Else
            Return ""
        End If
    End Function

    Private Sub Grabar_IntSel()
        ' ChDir makes strPathDocs the current directory, so strTip2 is resolved relative to it.
        ChDir(strPathDocs)
        ' File number 1 is fixed, so this must not run while another FileOpen holds number 1. The
        ' record length is Len(RegCarpeta), and FilePut writes record 1, replacing the first
        ' record's contents.
        FileOpen(1, strTip2, OpenMode.Random, , , Len(RegCarpeta))
        ' Guarda registro en el archivo
        RegCarpeta.Linea = strTipDat
        FilePut(1, RegCarpeta, 1)
        FileClose(1)
    End Sub

    Private Sub Leer_TablaVersionCnt()
        Try
            ' The vector starts as 100 zeros, so a failed or empty read gives intVerCnt = 0.
            strVectorCnt = StrDup(100, "0")
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strVersion = "SELECT * FROM CntVersion"
            cmdVersion = New SqlCommand(strVersion, cnnBDCnt)
            darVersion = cmdVersion.ExecuteReader()
            If darVersion.HasRows Then
                If darVersion.Read Then
                    bolError = False
                    ' Only the first column of the first row is used.
                    strVectorCnt = darVersion.GetString(0).Trim
                End If
            End If
        Catch ex As Exception
            ' bolError is set here on failure and to False after a successful read. When the query
            ' returns no rows, bolError keeps its earlier value.
            bolError = True
        Finally
            cmdVersion.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
        ' This counts the "1" characters in the first 100 positions. For example, "1101" followed
        ' by zeros gives 3, and a shorter string simply offers fewer positions.
        intVerCnt = 0
        For intI = 1 To 100
            If Mid(strVectorCnt, intI, 1) = "1" Then
                intVerCnt = intVerCnt + 1
            End If
        Next
    End Sub

    Private Sub Leer_LicenciaTemporal()
        ' Mid(CurDir(), 1, 2) keeps the drive part of the current directory, such as C:, so the
        ' key file is looked up in the WinLic folder at that drive's root.
        strLicencia = Mid(CurDir(), 1, 2) & "\WinLic\SS000000.key"
        Try
            objStreamReader = New StreamReader(strLicencia)
            strLinea = objStreamReader.ReadLine()
            ' Only the first line is read. Its decrypted text is a fixed-width record: characters
            ' 1 to 6, 7 to 86 and 87 to 94, each trimmed.
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            modClaveLicencia = Mid(strLinea, 1, 6).Trim
            modNombreEmpresa = Mid(strLinea, 7, 80).Trim
            modCodigo = Mid(strLinea, 87, 8).Trim
            objStreamReader.Close()
        Catch ex As Exception
            ' On failure the three module values keep whatever they held before this call.
            If objStreamReader IsNot Nothing Then objStreamReader.Close()
            MessageBox.Show(ex.Message.ToString & Chr(13) & "Licencia temporal.", "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Leer_Licencia_SSkey()
        ' modClaveLicencia must already be set. For a key ABC123 the file read is
        ' modPathLics\SSABC123.key.
        strClaveLicencia = modClaveLicencia
        strLicencia = modPathLics & "\SS" & strClaveLicencia & ".key"
        Try
            objStreamReader = New StreamReader(strLicencia)
            strLinea = objStreamReader.ReadLine()
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            ' The decrypted line is fixed-width: 1-6, 7-86, 87-94, 95-102, 103-152, 153-202,
            ' 203-702, 703-704, 705-706, 707-709 and 710-715. Several slices are copied into two
            ' variables each, for example 103-152 into strAutorizacionesSS and modAutorizaciones.
            strLicenciaSS = Mid(strLinea, 1, 6).Trim
            strNombreFiscalSS = Mid(strLinea, 7, 80).Trim
            strCodigoSS = Mid(strLinea, 87, 8).Trim
            strClaveSS = Mid(strLinea, 95, 8).Trim
            strAutorizacionesSS = Mid(strLinea, 103, 50).Trim
            strStatusPruebaSS = Mid(strLinea, 153, 50).Trim
            strFechaPruebaSS = Mid(strLinea, 203, 500).Trim
            strNumeroAutSS = Mid(strLinea, 703, 2).Trim
            strNumeroStaSS = Mid(strLinea, 705, 2).Trim
            mLicAutPc = Mid(strLinea, 710, 6).Trim
            modLicPc = Mid(strLinea, 710, 6).Trim
            modAutorizaciones = Mid(strLinea, 103, 50).Trim
            modAutorizacionesDemo = Mid(strLinea, 153, 50).Trim
            modCnr = Mid(strLinea, 707, 3).Trim
            mCod = Mid(strLinea, 87, 8).Trim
            mCve = Mid(strLinea, 95, 8).Trim
            objStreamReader.Close()
            ' mExisteLicSs becomes True only after every field has been parsed. Any exception,
            ' including a missing file, sets it False.
            mExisteLicSs = True
        Catch ex As Exception
            mExisteLicSs = False
            MessageBox.Show(ex.Message.ToString, "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Leer_SsDat()
        ' These six are cleared so that a failed read leaves them empty. mPswBd, mPswSrv and
        ' mFecVal are not cleared, so they keep earlier values on failure.
        mPswUsr = ""
        mPswDoc = ""
        mPswSft = ""
        mPswUti = ""
        mPswSql = ""
        mPswLic = ""
        strVerSft = strPF & strDirUti & "ss.dat"
        Try
            objStreamReader = New StreamReader(strVerSft)
            strLinea = objStreamReader.ReadLine()
            objDesencriptado = FuncCls.DecryptPassword(strLinea)
            strLinea = objDesencriptado.ToString
            ' The decrypted line is split into ten-character slots: 1-10, 11-20 and so on up to
            ' 81-90.
            mPswUsr = Mid(strLinea, 1, 10).Trim
            mPswDoc = Mid(strLinea, 11, 10).Trim
            mPswSft = Mid(strLinea, 21, 10).Trim
            mPswUti = Mid(strLinea, 31, 10).Trim
            mPswSql = Mid(strLinea, 41, 10).Trim
            mPswBd = Mid(strLinea, 51, 10).Trim
            mPswSrv = Mid(strLinea, 61, 10).Trim
            mPswLic = Mid(strLinea, 71, 10).Trim
            mFecVal = Mid(strLinea, 81, 10).Trim
            ' Both addresses put a user and a password in the authority part of the URL, with mSvr
            ' as the host.
            mstrPathSvrSqlSft = "http://" & mPswUsr & ":" & mPswSft & "@" & mSvr
            mstrUrl = "http://" & mPswUsr & ":" & mPswDoc & "@" & mSvr
            objStreamReader.Close()
        Catch ex As Exception
            objStreamReader.Close()
        End Try
    End Sub

    Private Sub Leer_StatusActivo()
        ' bolError starts True and becomes False only when a row is read. cnnBDAut is never opened
        ' here, so it must already be open.
        bolError = True
        ' ",1433" makes the server,port form that SQL Server connection strings accept.
        strSvrSqlCnx = mSvr & ",1433"
        mVecAutPdv = StrDup(50, "0")
        Try
            strLic = "SELECT * FROM AutLicencias WHERE AutLicencias_Cve = @Cve"
            cmdLic = New SqlCommand(strLic, cnnBDAut)
            ' The key is the two values joined together. For example, "ABC123" and "000042" give
            ' "ABC123000042".
            cmdLic.Parameters.AddWithValue("@Cve", modClaveLicencia & modLicPc)
            dapLic.SelectCommand = New SqlCommand(strLic, cnnBDAut)
            darLic = cmdLic.ExecuteReader()
            If darLic.HasRows Then
                If darLic.Read Then
                    Try
                        ' Column 2 is read as a 16-bit integer, and column 38 (GetString(37)) as
                        ' the vector. Each has its own fallback, so a bad column does not cancel
                        ' the other.
                        mSta = darLic.GetInt16(1).ToString
                    Catch exc As Exception
                        mSta = "0"
                    End Try
                    Try
                        mVecAutPdv = darLic.GetString(37)
                    Catch exc As Exception
                        mVecAutPdv = StrDup(50, "0")
                    End Try
                    bolError = False
                End If
            End If
        Catch exc As Exception
        Finally
            cmdLic.Dispose()
            dapLic.Dispose()
            darLic.Close()
        End Try
        ' This runs even when the lookup failed, because bolError tells Verifica_mVecAutPdv which
        ' path to take.
        Verifica_mVecAutPdv()
    End Sub

    Private Sub Verifica_mVecAutPdv()
        ' The folder on the current drive is created when missing, and any error from that is
        ' ignored.
        strPath = Mid(CurDir(), 1, 2) & "\SierraLics\" & "xxx"
        If Not Directory.Exists(strPath) Then
            Try
                Directory.CreateDirectory(strPath)
            Catch ex As Exception
            End Try
        End If
        mVecAutPdvEnc = ""
        strVecAutPdvEnc = ""
        strVecAutPdvNoEnc = ""
        Try
            ' The vector from the database is encrypted so it can be compared as text with the
            ' encrypted copy stored in the file.
            objEncriptado = FuncCls.EncryptPassword(mVecAutPdv)
            mVecAutPdvEnc = objEncriptado.ToString
        Catch ex As Exception
        End Try
        ' Leer_Licenciaxxx fills strVecAutPdvEnc and its decrypted form strVecAutPdvNoEnc, both
        ' reset to empty just above.
        Leer_Licenciaxxx()
        If bolError = True Then
            ' When the database lookup failed, the locally stored copy replaces mVecAutPdv. It
            ' stays empty if reading or decrypting the file threw an exception.
            mVecAutPdv = strVecAutPdvNoEnc
        Else
            ' When the two encrypted texts are equal, nothing is written. Otherwise the file is
            ' overwritten, not appended to, with the current encrypted vector.
            If mVecAutPdvEnc = strVecAutPdvEnc Then
            Else
                Try
                    objStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir(), 1, 2) & "\SierraLics\" & "xxx\SS" & strClaveLicencia & ".xxx", False)
                    objStreamWriter.WriteLine(mVecAutPdvEnc)
                    objStreamWriter.Close()
                Catch ex As Exception
                    objStreamWriter.Close()
                End Try
            End If
        End If
    End Sub

    Private Sub Leer_Licenciaxxx()
        ' This path must match the one Verifica_mVecAutPdv writes, so both depend on the same
        ' strClaveLicencia.
        strLicencia = Mid(CurDir(), 1, 2) & "\SierraLics\" & "xxx\SS" & strClaveLicencia & ".xxx"
        Try
            objStreamReader = New StreamReader(strLicencia)
            strVecAutPdvEnc = objStreamReader.ReadLine()
            objStreamReader.Close()
        Catch ex As Exception
        End Try
        Try
            objDesencriptado = FuncCls.DecryptPassword(strVecAutPdvEnc)
            strVecAutPdvNoEnc = objDesencriptado.ToString
            objStreamReader.Close()
        Catch ex As Exception
            objStreamReader.Close()
        End Try
    End Sub

    Private Sub Verificar_Uso()
        ' Starting at False means any failed lookup sends control to the INSERT branch.
        bolexisteUso = False
        Try
            ' A row is identified by the license key, the PC license and the system together.
            strLic = "SELECT * FROM AutUso WHERE AutUso_LicSie = @LicSie AND AutUso_LicPc = @LicPc AND AutUso_Sis = @Sis"
            cmdLic = New SqlCommand(strLic, cnnBDAut)
            cmdLic.Parameters.AddWithValue("@LicSie", If(modClaveLicencia, ""))
            cmdLic.Parameters.AddWithValue("@LicPc", If(modLicPc, ""))
            cmdLic.Parameters.AddWithValue("@Sis", If(strSis, ""))
            dapLic.SelectCommand = New SqlCommand(strLic, cnnBDAut)
            darLic = cmdLic.ExecuteReader()
            If darLic.HasRows Then
                If darLic.Read Then
                    bolexisteUso = True
                End If
            End If
        Catch ex As Exception
        Finally
            cmdLic.Dispose()
            dapLic.Dispose()
            darLic.Close()
        End Try
        ' An insert happens when no row was found; otherwise only the timestamp of the existing
        ' row is updated.
        Select Case bolexisteUso
            Case False
                Try
                    ' The INSERT has no column list, so it relies on the table's columns being in
                    ' the order LicSie, LicPc, Sis, Fec.
                    strLic = "INSERT INTO AutUso VALUES (@LicSie,@LicPc,@Sis,@Fec)"
                    dapLic.InsertCommand = New SqlCommand(strLic, cnnBDAut)
                    cmdLic = New SqlCommand(strLic, cnnBDAut)
                    cmdLic.Parameters.AddWithValue("@LicSie", If(modClaveLicencia, ""))
                    cmdLic.Parameters.AddWithValue("@LicPc", If(modLicPc, ""))
                    cmdLic.Parameters.AddWithValue("@Sis", If(strSis, ""))
                    ' The timestamp is text: a four-digit year, month and day, a space, then
                    ' 24-hour time with seconds.
                    cmdLic.Parameters.AddWithValue("@Fec", Format(Now, "yyyyMMdd HH:mm:ss").ToString)
                    cmdLic.ExecuteNonQuery()
                Catch ex As Exception
                Finally
                    dapLic.Dispose()
                End Try
            Case True
                Try
                    strLic = "UPDATE AutUso SET AutUso_Fec = @Fec WHERE AutUso_LicSie = @LicSie AND AutUso_LicPc = @LicPc AND AutUso_Sis = @Sis"
                    dapLic.UpdateCommand = New SqlCommand(strLic, cnnBDAut)
                    cmdLic = New SqlCommand(strLic, cnnBDAut)
                    cmdLic.Parameters.AddWithValue("@Fec", Format(Now, "yyyyMMdd HH:mm:ss").ToString)
                    cmdLic.Parameters.AddWithValue("@LicSie", If(modClaveLicencia, ""))
                    cmdLic.Parameters.AddWithValue("@LicPc", If(modLicPc, ""))
                    cmdLic.Parameters.AddWithValue("@Sis", If(strSis, ""))
                    cmdLic.ExecuteNonQuery()
                Catch ex As Exception
                    dapLic.Dispose()
                End Try
        End Select
    End Sub

End Class
