' Loads one OpeDoc record into the form's controls and fields, fills grids with related movement
' rows and accounting rows, converts row amounts by an exchange rate, computes an item's stock,
' and enables menu entries from permission strings. Each database reader follows the same steps:
' take a module-level connection string, open, query by parameter or fill a DataSet, and show any
' exception in a message box. Cleanup happens in Finally. State passes between methods through
' form-level fields. Leer_Factura sets modClavePol, which Leer_Pol reads. Exhibe_Existencia and
' Convierte_a_Dolares2 overwrite strClave, which Leer_Factura and Leer_Cdx use as their key.
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient
Imports System.Object
Imports CrystalDecisions.CrystalReports.Engine

Imports ControlTextBoxEntero
Imports ControlTextBoxDecimal
Imports ControlTextBoxString
Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads only the first OpeDoc row whose OpeDoc_Cve equals strClave (Nothing is sent as an
    ''' empty string). Columns are read by ordinal position, so the table's column order matters.
    ''' Most columns sit in their own Try, so a NULL or wrongly typed value falls back to a default
    ''' and the remaining columns are still read. If no row matches, no control changes and
    ''' bolExisteCiu keeps its previous value.
    ''' </summary>
    Private Sub Leer_Factura()

        Try
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM OpeDoc WHERE OpeDoc_Cve = @Cve"
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            cmdDoc.Parameters.AddWithValue("@Cve", If(strClave, ""))
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand.Parameters.AddWithValue("@Cve", If(strClave, ""))
            darDoc = cmdDoc.ExecuteReader

            If darDoc.HasRows AndAlso darDoc.Read() Then

                Try
                    ' Asigna_cmbTip runs only if this read succeeds. An unlisted letter raises no
                    ' error and leaves cmbTip as it was.
                    strTip = darDoc.GetString(2).Trim
                    Asigna_cmbTip()
                Catch ex As Exception
                    cmbTip.SelectedIndex = 0
                End Try

                ' If this read fails, the label is cleared and the fields below are still read.
                Try
                    lblPrv.Text = darDoc.GetString(5)
                Catch ex As Exception
                    lblPrv.Text = ""
                End Try

                Try
                    ' Leer_Prv is skipped when the column cannot be read, because the exception
                    ' jumps past it.
                    txtPrv.Text = darDoc.GetString(3).Trim
                    Leer_Prv()
                Catch ex As Exception
                    txtPrv.Text = ""
                End Try

                Try
                    txtFac.Text = darDoc.GetString(4).Trim
                Catch ex As Exception
                    txtFac.Text = ""
                End Try

                Try
                    txtAlm.Text = darDoc.GetString(6).Trim
                    Leer_Almacen()
                Catch ex As Exception
                    txtAlm.Text = ""
                End Try

                Try
                    dtpFec.Value = darDoc.GetDateTime(8)
                Catch ex As Exception
                    dtpFec.Value = Today()
                End Try

                ' Pads the month to two digits. For March, intMes is 3 and strMesOpe is "03". For
                ' November both give "11".
                intMes = Month(dtpFec.Value.Date)
                strMesOpe = StrDup(2 - Len(intMes.ToString.Trim), "0") & intMes.ToString.Trim
                intAno = Year(dtpFec.Value.Date)
                Calcular_UltDia()
                ' The picker is widened to 2000–2099 first so the next two assignments cannot
                ' fail. A DateTimePicker throws if MinDate is set above its current MaxDate, for
                ' example when the range of an earlier month is still in place. The picker is then
                ' narrowed to the document's month, ending on UltDia from Calcular_UltDia.
                dtpFec.MinDate = New Date(2000, 1, 1)
                dtpFec.MaxDate = New Date(2099, 12, 31)
                dtpFec.MinDate = New Date(intAno, intMes, 1)
                dtpFec.MaxDate = New Date(intAno, intMes, UltDia)

                Try
                    decDescuento = darDoc.GetDecimal(9)
                Catch ex As Exception
                    decDescuento = 0.0
                End Try
                ' Character 53 of modVecCom decides whether the discount is shown and editable.
                ' decDescuento keeps the loaded value either way.
                If Mid(modVecCom, 53, 1) = "1" Then
                    txtDescuento.Enabled = True
                    txtDescuento.Text = Format(decDescuento, "#,##0.00")
                End If

                Try
                    txtTca.Text = darDoc.GetDecimal(10)
                Catch ex As Exception
                    txtTca.Text = "1"
                End Try
                decTca = CDec(txtTca.Text)
                ' Rates below 1 are raised to 1. A stored 0 displays as 1.00000, so the division
                ' by decTca further down never divides by zero.
                If decTca < 1 Then decTca = 1
                txtTca.Text = Format(decTca, "###0.00000")

                Try
                    txtIeps.Text = darDoc.GetDecimal(11)
                Catch ex As Exception
                    txtIeps.Text = "0"
                End Try
                decIeps = CDec(txtIeps.Text)
                ' mdecIeps keeps the value as loaded, separate from decIeps.
                mdecIeps = decIeps
                txtIeps.Text = Format(decIeps, "###0.0000")

                Try
                    lblIva.Text = darDoc.GetDecimal(12)
                Catch ex As Exception
                    lblIva.Text = "0"
                End Try
                lblIva.Text = Format(CDec(lblIva.Text), "###0.0000")
                Try
                    strMon = darDoc.GetString(14)
                    ' Any code other than "0", "1" or "2" leaves the currency buttons as they
                    ' were. The default to radP applies only when the column read fails.
                    Select Case strMon
                        Case "0"
                            radP.Checked = True
                        Case "1"
                            radD.Checked = True
                        Case "2"
                            radE.Checked = True
                    End Select
                Catch ex As Exception
                    radP.Checked = True
                End Try

                Try
                    decTotIva = darDoc.GetDecimal(13)
                Catch ex As Exception
                    decTotIva = 0
                End Try
                ' Must follow the currency selection above. With radD checked, a stored total of
                ' 1,600.00 at rate 20 is shown as 80.00.
                If radD.Checked Then decTotIva = decTotIva / decTca
                txtIva.Text = Format(decTotIva, "#,##0.00")

                Try
                    txtPed.Text = darDoc.GetString(15)
                Catch ex As Exception
                    txtPed.Text = ""
                End Try

                Try
                    dtpFei.Value = darDoc.GetDateTime(16)
                Catch ex As Exception
                    dtpFei.Value = Today()
                End Try

                Try
                    txtAdu.Text = darDoc.GetString(17)
                Catch ex As Exception
                    txtAdu.Text = ""
                End Try

                Try
                    txtTabIva.Text = darDoc.GetString(18)
                Catch ex As Exception
                    txtTabIva.Text = ""
                End Try

                Try
                    lblPol.Text = darDoc.GetString(19)
                Catch ex As Exception
                    lblPol.Text = ""
                End Try
                ' modClavePol is the key Leer_Pol uses to select accounting rows.
                modClavePol = lblPol.Text.Trim

                Try
                    strCc = darDoc.GetString(23)
                Catch ex As Exception
                    strCc = "0"
                End Try
                ' Only the exact string "1" checks the box. A failed read falls back to "0".
                If strCc = "1" Then
                    chkCre.Checked = True
                Else
                    chkCre.Checked = False
                End If

                modClavePol = lblPol.Text.Trim
                Try
                    txtUuid.Text = darDoc.GetString(37).Trim
                Catch ex As Exception
                    txtUuid.Text = ""
                End Try

                ' Both fields keep the UUID as loaded, so a later edit of txtUuid can be compared
                ' against it.
                mUuid = txtUuid.Text
                strUuidAnt = mUuid

                Try
                    txtRetIsr.Text = darDoc.GetDecimal(53)
                Catch ex As Exception
                    txtRetIsr.Text = "0"
                End Try
                txtRetIsr.Text = Format(CDec(txtRetIsr.Text), "###0.0000")

                Try
                    decIsrRet = CDec(txtRetIsr.Text)
                Catch ex As Exception
                    decIsrRet = 0
                End Try
                decTotRetIsr = decIsrRet

                Try
                    txtRetIva.Text = darDoc.GetDecimal(54)
                Catch ex As Exception
                    txtRetIva.Text = "0"
                End Try
                txtRetIva.Text = Format(CDec(txtRetIva.Text), "###0.0000")

                Try
                    decIvaRet = CDec(txtRetIva.Text)
                Catch ex As Exception
                    decIvaRet = 0
                End Try
                decTotRetIva = decIvaRet

                Try
                    mTipFac = darDoc.GetString(55)
                Catch ex As Exception
                    mTipFac = "0"
                End Try
                ' The string is converted to an index, so "0" selects the first entry.
                cmbTipoFac.SelectedIndex = mTipFac

                ' Set only when a row was found and read.
                bolExisteCiu = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Runs whether or not the query failed, releasing the command, adapter, reader and
            ' connection.
            cmdDoc.Dispose()
            dapDoc.Dispose()
            If Not darDoc Is Nothing Then darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Checks only whether an OpeGpo row keyed by modClaveGpo exists; no column is read.
    ''' bolExisteGpo is cleared first, so after an exception it stays False.
    ''' </summary>
    Private Sub Leer_Grupo()

        Try
            bolExisteGpo = False
            cnnBDOpeGpo.ConnectionString = modstrcnnBDOpe
            cnnBDOpeGpo.Open()
            strGpo = "SELECT * FROM OpeGpo WHERE OpeGpo_Clave = @Clave"
            cmdGpo = New SqlCommand(strGpo, cnnBDOpeGpo)
            cmdGpo.Parameters.AddWithValue("@Clave", If(modClaveGpo, ""))
            dapGpo.SelectCommand = New SqlCommand(strGpo, cnnBDOpeGpo)
            dapGpo.SelectCommand.Parameters.AddWithValue("@Clave", If(modClaveGpo, ""))
            darGpo = cmdGpo.ExecuteReader

            If darGpo.HasRows AndAlso darGpo.Read() Then
                bolExisteGpo = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdGpo.Dispose()
            dapGpo.Dispose()
            If Not darGpo Is Nothing Then darGpo.Close()
            cnnBDOpeGpo.Close()
            cnnBDOpeGpo.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Fills tblCdx with the vwMov rows whose aCve equals strClave, using mTimeOut as the command
    ''' timeout. grdCdx is bound to the table's DefaultView, and davCdx keeps that view for
    ''' Convierte_a_Dolares2.
    ''' </summary>
    Private Sub Leer_Cdx()

        Try
            cnnBDOpeCdx.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx.Open()
            strCdx = "SELECT * FROM vwMov WHERE aCve = @Cve"
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpeCdx)
            dapCdx.SelectCommand.Parameters.AddWithValue("@Cve", If(strClave, ""))
            dapCdx.SelectCommand.CommandTimeout = mTimeOut
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblCdx")

            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblCdx").DefaultView

                grdCdx.DataSource = davCdx
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' For each row of the tblCdxiNS table, loads the shared fields that Registra_EnGrid reads and
    ''' calls it only when the net quantity is not zero. Numeric columns that fail to convert count
    ''' as 0.
    ''' </summary>
    Private Sub Registra_Cdx()

        For intJ = 0 To davCdxIns.Count - 1
            dr3 = dasCdxIns.Tables("tblCdxiNS").Rows.Item(intJ)
            strClaveIns = dr3("aIns")
            lblIns.Text = dr3("aDes")
            Try
                decCan = dr3("aCan")
            Catch ex As Exception
                decCan = 0.0
            End Try

            Try
                decSur = dr3("aSur")
            Catch ex As Exception
                decSur = 0.0
            End Try

            ' Net quantity is aCan minus aSur, floored at zero. With aCan 10 and aSur 3 the result
            ' is 7. With aSur 12 the result is 0 and the row is skipped.
            decCan -= decSur
            If decCan < 0 Then decCan = 0.0
            lblUni.Text = dr3("aUco")
            Try
                decUni = dr3("aUni")
            Catch ex As Exception
                decUni = 0.0
            End Try
            ' Applies decDsc as a percentage. A unit price of 200 with decDsc 5 becomes 190.
            decUni *= 1 - (decDsc / 100)
            Try
                decExt = dr3("aExt")
            Catch ex As Exception
                decExt = 0.0
            End Try

            strTiv = dr3("aTiv")
            If decCan <> 0 Then
                Registra_EnGrid()
            End If

        Next

    End Sub

    ''' <summary>
    ''' Rewrites each row in place. aUni is divided by that row's own aTca (values below 1 count as
    ''' 1), and aExt becomes the new aUni times aCan. With aUni 100, aTca 20 and aCan 4, aUni
    ''' becomes 5 and aExt 20. Because rows change in place, a second call divides again. A failing
    ''' row shows its message and the loop continues.
    ''' </summary>
    Private Sub Convierte_a_Dolares()

        If davCdxIns.Count > 0 Then
            Dim decUni As Decimal
            Dim decCan As Decimal
            For intI = 0 To davCdxIns.Count - 1
                Try
                    dr1 = dasCdxIns.Tables("tabCdxIns").Rows.Item(intI)
                    strClaveIns = dr1("aIns")
                    decTca = dr1("aTca")
                    If decTca < 1 Then decTca = 1
                    decUni = dr1("aUni")
                    decCan = dr1("aCan")
                    dr1("aUni") = dr1("aUni") / decTca
                    dr1("aExt") = dr1("aUni") * dr1("aCan")
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same conversion on the tblCdx rows loaded by Leer_Cdx, with aIva also divided by the rate.
    ''' strClave is overwritten with each row's aIns, so afterwards it holds the last row's item
    ''' key.
    ''' </summary>
    Private Sub Convierte_a_Dolares2()

        If davCdx.Count > 0 Then
            Dim decUni As Decimal
            Dim decCan As Decimal
            For intI = 0 To davCdx.Count - 1
                Try
                    dr1 = dasCdx.Tables("tblCdx").Rows.Item(intI)
                    strClave = dr1("aIns")
                    decTca = dr1("aTca")
                    If decTca < 1 Then decTca = 1
                    decUni = dr1("aUni")
                    decCan = dr1("aCan")
                    dr1("aUni") = dr1("aUni") / decTca
                    dr1("aExt") = dr1("aUni") * dr1("aCan")
                    dr1("aIva") = dr1("aIva") / decTca
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If

    End Sub

    ''' <summary>
    ''' Uses the modstrcnnBDCnt connection string rather than modstrcnnBDOpe, while reusing the
    ''' cnnBDOpeCdx object. It shows the vwPolCdx rows for the modClavePol set by Leer_Factura in
    ''' grdCdx2.
    ''' </summary>
    Private Sub Leer_Pol()

        Try
            cnnBDOpeCdx.ConnectionString = modstrcnnBDCnt
            cnnBDOpeCdx.Open()
            strCdx2 = "SELECT * FROM vwPolCdx WHERE aCve = @Cve"
            dapCdx2.SelectCommand = New SqlCommand(strCdx2, cnnBDOpeCdx)
            dapCdx2.SelectCommand.Parameters.AddWithValue("@Cve", If(modClavePol, ""))
            dasCdx2 = New DataSet
            dapCdx2.Fill(dasCdx2, "tblCdx2")

            If Not dasCdx2 Is Nothing Then
                davCdx2 = New DataView
                davCdx2 = dasCdx2.Tables("tblCdx2").DefaultView

                grdCdx2.DataSource = davCdx2
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx2.Dispose()
            dasCdx2.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Maps the document-type letter to a fixed position in cmbTip, so the combo's item order must
    ''' follow this table. For example, "P" selects index 12 and "G" selects 13. Any other letter
    ''' leaves the selection unchanged.
    ''' </summary>
    Private Sub Asigna_cmbTip()
        Select Case strTip
            Case "C"
                cmbTip.SelectedIndex = 0
            Case "E"
                cmbTip.SelectedIndex = 1
            Case "N"
                cmbTip.SelectedIndex = 2
            Case "F"
                cmbTip.SelectedIndex = 3
            Case "S"
                cmbTip.SelectedIndex = 4
            Case "D"
                cmbTip.SelectedIndex = 5
            Case "T"
                cmbTip.SelectedIndex = 6
            Case "R"
                cmbTip.SelectedIndex = 7
            Case "V"
                cmbTip.SelectedIndex = 8
            Case "M"
                cmbTip.SelectedIndex = 9
            Case "I"
                cmbTip.SelectedIndex = 10
            Case "K"
                cmbTip.SelectedIndex = 11
            Case "P"
                cmbTip.SelectedIndex = 12
                'CONTROL DE TOTALES MP
            Case "G"
                cmbTip.SelectedIndex = 13
        End Select

    End Sub

    ''' <summary>
    ''' Fills slots 1 to 4 of ctrlMenu. This must run before Autoriza_Opciones, which indexes these
    ''' slots.
    ''' </summary>
    Private Sub Carga_controles()
        ctrlMenu(1) = mnuAltIva
        ctrlMenu(2) = mnuAltAlm
        ctrlMenu(3) = mnuAltPrv
        ctrlMenu(4) = mnuAltIns
    End Sub

    ''' <summary>
    ''' Slots 1–4 read characters 7, 5, 4 and 3 of modOpciones. Values of intMaxOpc above 4 match no
    ''' case, so extra iterations do nothing. intJ is a shared field that Autoriza_opcion uses to
    ''' choose the menu slot.
    ''' </summary>
    Private Sub Autoriza_Opciones()
        For intJ = 1 To intMaxOpc
            Select Case intJ
                Case 1
                    intAut = 7
                    Autoriza_opcion()
                Case 2
                    intAut = 5
                    Autoriza_opcion()
                Case 3
                    intAut = 4
                    Autoriza_opcion()
                Case 4
                    intAut = 3
                    Autoriza_opcion()
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Only the exact character "1" enables the entry. A position beyond the end of modOpciones
    ''' makes Mid return an empty string, so the entry is disabled.
    ''' </summary>
    Private Sub Autoriza_opcion()
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The item key is the type text followed by the item text. strClave is set to this key before
    ''' the two calculations and keeps it afterwards.
    ''' </summary>
    Private Sub Exhibe_Existencia()
        strClaveIns = txtTipIns.Text & txtIns.Text

        ' The filter is built into the SQL text through PreparaStr, not passed as a parameter.
        strFilIns = "(aIns = " & PreparaStr(strClaveIns) _
            & ")"

        strMov = "SELECT * FROM vwMov WHERE " & strFilIns
        Leer_Mov()
        davMov.Sort = "aFec, aNum, aFac"

        strClave = strClaveIns
        Calcular_InvFisicoInicial()
        Calcular_EntradasSalidas()
        decIni = decCanInvFisicoInicial
        ' Stock is the initial count plus entries minus exits. For example, 100 + 30 − 45 = 85.
        decExi = decIni + decEnt - decSal

        ' The result is divided by decFem when character 173 of modVecCom is "1" or decFem exceeds
        ' 1. For example, 85 divided by 12 gives 7.0833. If the flag is set and decFem is 0, the
        ' Decimal division throws and the stock is shown as 0.
        If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then
            Try
                decExi = decExi / decFem
            Catch ex As Exception
                decExi = 0.0
            End Try
        End If
        lblExi.Text = Format(decExi, "##0.0000")

    End Sub
    ''' <summary>
    ''' Runs whatever SQL the caller left in strMov, with no parameters. The result is kept both as
    ''' datMov (the table) and davMov (its default view), which Exhibe_Existencia then sorts. Errors
    ''' appear in a titled error box.
    ''' </summary>
    Private Sub Leer_Mov()

        Try
            cnnBDOpeMov.ConnectionString = modstrcnnBDOpe
            cnnBDOpeMov.Open()
            dapMov.SelectCommand = New SqlCommand(strMov, cnnBDOpeMov)
            dapMov.SelectCommand.CommandTimeout = mTimeOut
            dasMov = New DataSet
            dapMov.Fill(dasMov, "tblMov")
            datMov = dasMov.Tables("tblMov")

            If Not dasMov Is Nothing Then
                davMov = New DataView
                davMov = dasMov.Tables("tblMov").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, _
            "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapMov.Dispose()
            dasMov.Dispose()
            cnnBDOpeMov.Close()
            cnnBDOpeMov.Dispose()
        End Try

    End Sub

End Class
