' Loads the parameter record from OpePrm into form-level fields and some text boxes, lets the user
' edit them with lookup dialogs for policy type, warehouses and VAT table, and on save writes them
' back and logs which flag positions changed. The lookup dialogs hand their choice back through
' shared variables (modClaveTipPol, modClaveAlm, modClaveIva), which the handlers copy into the
' boxes. Validation handlers act only while bLoad is False, and the load handler clears it only
' after the parameters are read and displayed. The save audit relies on strVecSeg, a copy of the
' flag string taken when the record was read.
Imports System.Data.SqlClient
Partial Public Class frmCom_ManParametros2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters: parameters are read and shown while bLoad still holds its load-time value, so
    ''' TextChanged events raised by filling the boxes skip validation; bLoad is cleared only
    ''' afterwards.
    ''' </summary>
    Private Sub frmPru_Parametros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mResizeForm As New claseResizeForm()
        mResizeForm.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()
        intColor = 0
        Leer_Parametros()
        Exhibe_parametros()
        bLoad = False

        Conexion_a_Contabilidad()
        Try
            ' The path is built from the drive of the current directory, e.g. a current directory
            ' of "C:\Apps" gives "C:\SierraDocs\Logos\LogoSierra_1c.png"; a missing or unreadable
            ' file is ignored and the form keeps its existing image.
            PicLogo.Image = Image.FromFile(Mid(CurDir(), 1, 2) & "\SierraDocs\Logos\LogoSierra_1c.png")
        Catch ex As Exception
        End Try
        Try
            Me.Icon = New System.Drawing.Icon(Mid(CurDir(), 1, 2) & "\SierraDocs\Logos\LogoSierra_4s.ico")
        Catch ex As Exception
        End Try
        txtAlmCom.Focus()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Try
            Grabar_parametros()
            strMsg = ""
            ' Each check compares one 1-based position of the flag string after saving with the
            ' copy kept at read time, and appends a label plus the new character when they differ.
            ' Example: if position 10 was "0" and is now "1", strMsg becomes ", CnxCnt1".
            ' Positions not listed here are saved but not reported.
            If Mid(modVecCom, 10, 1) <> Mid(strVecSeg, 10, 1) Then strMsg = strMsg + ", CnxCnt" + Mid(modVecCom, 10, 1)
            If Mid(modVecCom, 50, 1) <> Mid(strVecSeg, 50, 1) Then strMsg = strMsg + ", NoCnt" + Mid(modVecCom, 50, 1)
            If Mid(modVecCom, 59, 1) <> Mid(strVecSeg, 59, 1) Then strMsg = strMsg + ", CnxCxp" + Mid(modVecCom, 59, 1)
            If Mid(modVecCom, 58, 1) <> Mid(strVecSeg, 58, 1) Then strMsg = strMsg + ", SiCxp" + Mid(modVecCom, 58, 1)
            If Mid(modVecCom, 22, 1) <> Mid(strVecSeg, 22, 1) Then strMsg = strMsg + ", BorPol" + Mid(modVecCom, 22, 1)
            If Mid(modVecCom, 43, 1) <> Mid(strVecSeg, 43, 1) Then strMsg = strMsg + ", CancPol" + Mid(modVecCom, 43, 1)
            If Mid(modVecCom, 64, 1) <> Mid(strVecSeg, 64, 1) Then strMsg = strMsg + ", SiDiot" + Mid(modVecCom, 64, 1)
            If Mid(modVecCom, 71, 1) <> Mid(strVecSeg, 71, 1) Then strMsg = strMsg + ", SiModIva" + Mid(modVecCom, 71, 1)
            If Mid(modVecCom, 72, 1) <> Mid(strVecSeg, 72, 1) Then strMsg = strMsg + ", SiPolMC" + Mid(modVecCom, 72, 1)
            If Mid(modVecCom, 73, 1) <> Mid(strVecSeg, 73, 1) Then strMsg = strMsg + ", SiDscPr" + Mid(modVecCom, 73, 1)
            If Mid(modVecCom, 45, 1) <> Mid(strVecSeg, 45, 1) Then strMsg = strMsg + ", PolTabZon" + Mid(modVecCom, 45, 1)
            If Mid(modVecCom, 74, 1) <> Mid(strVecSeg, 74, 1) Then strMsg = strMsg + ", PolTabApl" + Mid(modVecCom, 74, 1)
            If Mid(modVecCom, 94, 1) <> Mid(strVecSeg, 94, 1) Then strMsg = strMsg + ", NoValFF" + Mid(modVecCom, 94, 1)
            strTipo = "M"
            ' The text keeps the leading comma from the first change, e.g. "Modificación
            ' parámetros , CnxCnt1, SiCxp0"; with no listed change it is just the prefix plus a
            ' space.
            strActividad = "Modificación parámetros " + strMsg
            Try
                ' Cuts the activity text to its first 200 characters, then trims trailing blanks,
                ' so the logged value is never longer than 200.
                If Len(strActividad) > 200 Then strActividad = Mid(strActividad, 1, 200).Trim
            Catch expb As Exception
            End Try
            Registra_seguridad()

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Exit Sub
        End Try
        ' When saving or auditing throws, the error is shown and the form stays open.
        Me.Close()
    End Sub

    Private Sub DatosToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatosToolStripButton.Click

        ' The wait cursor covers creating and showing the modal dialog; the default cursor returns
        ' only after the dialog closes.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim FrmDatGrl As New frmCom_ManDatGrl
        FrmDatGrl.ShowDialog()

        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Validation runs only after loading and only once the text reaches MaxLength, so partial
    ''' typing is not checked. Clearing the box on error raises TextChanged again, but with length
    ''' 0, so nothing repeats.
    ''' </summary>
    Private Sub txtTp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTp.TextChanged
        If bLoad = False Then
            If Len(txtTp.Text) = txtTp.MaxLength Then
                ' An all-blank code is rejected at once, without a database lookup.
                If txtTp.Text = "  " Then
                    Beep()
                    ErrorProv.SetError(txtTp, "No existe el tipo de póliza")
                    txtTp.Text = ""
                    txtTp.Focus()
                Else
                    ErrorProv.SetError(txtTp, "")
                    ' The lookup runs only when staCnx is "1"; otherwise a full-length code is
                    ' accepted unchecked, modTipo is not updated, and focus does not move.
                    If staCnx = "1" Then
                        Leer_TipPol()
                        ' When this changes the case, TextChanged fires again and the lookup
                        ' repeats on the upper-case value before this call continues.
                        txtTp.Text = txtTp.Text.ToUpper
                        If bolExisteTipPol = False Then
                            Beep()
                            ErrorProv.SetError(txtTp, "No existe el tipo de póliza")
                            txtTp.Text = ""
                            txtTp.Focus()
                            Exit Sub
                        Else
                            modTipo = txtTp.Text
                            ErrorProv.SetError(txtTp, "")
                            txtAlmCom.Focus()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub txtTp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTp.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter

                ' Enter moves forward to the purchase warehouse box, while Escape or Up in the
                ' handler below moves back to txtAdu.
                txtAlmCom.Focus()

        End Select
    End Sub

    Private Sub txtTp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTp.KeyUp
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Up Then
            txtAdu.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The dialog returns its choice in modClaveTipPol, and an empty value means nothing was
    ''' chosen. Putting the code into txtTp raises TextChanged, so a full-length code is looked up
    ''' again there.
    ''' </summary>
    Private Sub cmnuConTipPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuConTipPol.Click
        Dim FrmTipPol As New frmCom_ConsultarTipPol
        FrmTipPol.ShowDialog()
        If modClaveTipPol = "" Then
            txtTp.Focus()
        Else
            txtTp.Text = modClaveTipPol
            modTipo = txtTp.Text
            txtAlmCom.Focus()
        End If
    End Sub

    Private Sub chkIntCnt_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIntCnt.CheckedChanged
        If bLoad = False Then
            If chkIntCnt.Checked = True Then
            End If
        End If
    End Sub

    Private Sub txtIva0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Normalizes the box to two decimals, e.g. "16" becomes "16.00". Any text that CDec
            ' cannot convert, including an empty box, is replaced with "16.00".
            txtIva0.Text = Format(CDec(txtIva0.Text), "###0.00")
        Catch ex As Exception
            txtIva0.Text = Format(16, "###0.00")
        End Try
    End Sub

    Private Sub txtIva1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Despite the handler name, it normalizes txtTca to two decimals, and text that does
            ' not convert becomes "1.00".
            txtTca.Text = Format(CDec(txtTca.Text), "###0.00")
        Catch ex As Exception
            txtTca.Text = Format(1, "###0.00")
        End Try
    End Sub

    ''' <summary>
    ''' Chosen from the warehouse dialog, the key is placed in strAlmacen before calling
    ''' Leer_Almacen, and the label then shows whatever strAlmacen holds after that call returns. An
    ''' empty result leaves the box unchanged and keeps focus there.
    ''' </summary>
    Private Sub mnuConAlm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConAlm.Click
        Dim FrmConAlm As New frmCom_ConsultaAlmacen
        FrmConAlm.ShowDialog()
        If modClaveAlm = "" Then
            txtAlmCom.Focus()
        Else
            txtAlmCom.Text = modClaveAlm
            strAlmacen = txtAlmCom.Text
            Leer_Almacen()
            lblAlmCom.Text = strAlmacen
            txtAlmVta.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the purchase warehouse lookup, but it fills the sales warehouse box and label
    ''' and then moves focus to txtTca.
    ''' </summary>
    Private Sub mnuConAlmVta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConAlmVta.Click
        Dim FrmConAlm As New frmCom_ConsultaAlmacen
        FrmConAlm.ShowDialog()
        If modClaveAlm = "" Then
            txtAlmVta.Focus()
        Else
            txtAlmVta.Text = modClaveAlm
            strAlmacen = txtAlmVta.Text
            Leer_Almacen()
            lblAlmVta.Text = strAlmacen
            txtTca.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Focus stays on the VAT table box whether or not a key was chosen. When one was, Leer_Iva is
    ''' called after the key is placed in txtTabIva.
    ''' </summary>
    Private Sub mnuConIva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConIva.Click
        Dim FrmConIva As New frmCom_ConsultarIvas
        FrmConIva.ShowDialog()
        If modClaveIva = "" Then
            txtTabIva.Focus()
        Else
            txtTabIva.Text = modClaveIva
            Leer_Iva()
            txtTabIva.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the code in txtTp in the accounting table CntTipPol using the modstrcnnBDCnt
    ''' connection. bolExisteTipPol is cleared first and set only when a row is read, so a missing
    ''' row or any error leaves it False for the caller.
    ''' </summary>
    Private Sub Leer_TipPol()
        Try
            bolExisteTipPol = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strTipPol = "SELECT * FROM CntTipPol WHERE CntTipPol_Clave = @Clave"
            cmdTipPol = New SqlCommand(strTipPol, cnnBDCnt)
            ' The code is passed as a query parameter, so its text is never spliced into the SQL.
            cmdTipPol.Parameters.AddWithValue("@Clave", txtTp.Text)
            dapTipPol.SelectCommand = New SqlCommand(strTipPol, cnnBDCnt)
            dapTipPol.SelectCommand.Parameters.AddWithValue("@Clave", txtTp.Text)
            darTipPol = cmdTipPol.ExecuteReader
            If darTipPol.HasRows Then
                If darTipPol.Read Then
                    ' Column 1 of the first matching row is shown as the description. A null there
                    ' throws, the message is shown, and the code counts as not found.
                    lblTipPol.Text = darTipPol.GetString(1)
                    bolExisteTipPol = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The finally block runs on success and on error, and the connection is closed and
            ' disposed each time, so each lookup opens it again.
            cmdTipPol.Dispose()
            dapTipPol.Dispose()
            If darTipPol IsNot Nothing Then darTipPol.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Reads the OpePrm row whose key is strClave. Columns are read by ordinal, so a change to the
    ''' table's column order changes what each field receives. Each column has its own Try, so a
    ''' null or a type mismatch gives that field its default without stopping the rest of the row.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strPrm = "SELECT * FROM OpePrm WHERE OpePrm_Cve = @Cve"
            cmdOpe = New SqlCommand(strPrm, cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", strClave)
            dapOpe.SelectCommand = New SqlCommand(strPrm, cnnBDOpe)
            dapOpe.SelectCommand.Parameters.AddWithValue("@Cve", strClave)
            darOpe = cmdOpe.ExecuteReader
            If darOpe.HasRows Then
                If darOpe.Read Then
                    Try
                        modMesOpe = darOpe.GetString(7)
                        ' Left-pads the month to two digits, e.g. " 3" becomes "03". A trimmed
                        ' value longer than two characters gives StrDup a negative count, which
                        ' throws, so the month falls back to "01".
                        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim
                    Catch ex As Exception
                        modMesOpe = "01"
                    End Try
                    Try
                        modTca = darOpe.GetDecimal(13)
                    Catch ex As Exception
                        modTca = 1
                    End Try
                    Try
                        modAlmCom = darOpe.GetString(18)
                    Catch ex As Exception
                        modAlmCom = "001"
                    End Try
                    Try
                        modAlmVta = darOpe.GetString(19)
                    Catch ex As Exception
                        modAlmVta = "001"
                    End Try
                    Try
                        modAdu = darOpe.GetString(20)
                    Catch ex As Exception
                        modAdu = ""
                    End Try
                    Try
                        modCtaIva = darOpe.GetString(21)
                    Catch ex As Exception
                        modCtaIva = ""
                    End Try
                    Try
                        modNomCtaIva = darOpe.GetString(22)
                    Catch ex As Exception
                        modNomCtaIva = ""
                    End Try
                    Try
                        modTipo = darOpe.GetString(23)
                    Catch ex As Exception
                        modTipo = ""
                    End Try
                    Try
                        modCtaComPrv = darOpe.GetString(24)
                    Catch ex As Exception
                        modCtaComPrv = ""
                    End Try
                    Try
                        modNomComPrv = darOpe.GetString(25)
                    Catch ex As Exception
                        modNomComPrv = ""
                    End Try
                    Try
                        modVecCom = darOpe.GetString(26)
                        ' This snapshot is what the save handler compares against. It is taken
                        ' only when the column reads successfully, so the fallback of 250 zeros
                        ' below does not update it.
                        strVecSeg = modVecCom
                    Catch ex As Exception
                        modVecCom = StrDup(250, "0")
                    End Try
                    Try
                        modComent = darOpe.GetString(43).Trim
                    Catch ex As Exception
                        modComent = ""
                    End Try
                    Try
                        modDias = darOpe.GetString(73)
                    Catch ex As Exception
                        modDias = "30"
                    End Try
                    Try
                        modVecFac = darOpe.GetString(32)
                    Catch ex As Exception
                        modVecFac = StrDup(250, "0")
                    End Try
                    'mIva0
                    Try
                        mIva0 = darOpe.GetDecimal(103)
                    Catch ex As Exception
                        mIva0 = 16
                    End Try
                    'mIva1
                    Try
                        mIva1 = darOpe.GetDecimal(104)
                    Catch ex As Exception
                        mIva1 = 11
                    End Try
                    'mIva2
                    Try
                        mIva2 = darOpe.GetDecimal(105)
                    Catch ex As Exception
                        mIva2 = 0
                    End Try
                    'mIva3
                    Try
                        mIva3 = darOpe.GetDecimal(106)
                    Catch ex As Exception
                        mIva3 = 0
                    End Try
                    Try
                        mTipFac = darOpe.GetString(123)
                    Catch ex As Exception
                        mTipFac = "0"
                    End Try
                    Try
                        mdecPorRetIsr = darOpe.GetDecimal(124)
                    Catch ex As Exception
                        mdecPorRetIsr = 0
                    End Try
                    Try
                        mdecPorRetIva = darOpe.GetDecimal(125)
                    Catch ex As Exception
                        mdecPorRetIva = 0
                    End Try
                    Try
                        mdecPorDes = darOpe.GetDecimal(134)
                    Catch ex As Exception
                        mdecPorDes = 100
                    End Try
                    ' Shown with four decimals, e.g. a stored 4 becomes "4.0000", and the default
                    ' of 100 becomes "100.0000".
                    txtPorDes.Text = Format(mdecPorDes, "##0.0000").ToString
                    Try
                        mdecPorRecRes = darOpe.GetDecimal(135)
                    Catch ex As Exception
                        mdecPorRecRes = 4
                    End Try
                    txtPorRecRes.Text = Format(mdecPorRecRes, "##0.0000").ToString
                    Try
                        mdecPorFle = darOpe.GetDecimal(136)
                    Catch ex As Exception
                        mdecPorFle = 4
                    End Try
                    txtPorFle.Text = Format(mdecPorFle, "##0.0000").ToString
                    Try
                        mCveIdeCli = darOpe.GetString(138)
                    Catch ex As Exception
                        mCveIdeCli = ""
                    End Try
                    txtIdeCli.Text = mCveIdeCli
                    Try
                        mCveIdePrv = darOpe.GetString(139)
                    Catch ex As Exception
                        mCveIdePrv = ""
                    End Try
                    txtIdePrv.Text = mCveIdePrv
                    'strVecVarios
                    Try
                        strVecVarios = darOpe.GetString(140)
                    Catch ex As Exception
                        strVecVarios = StrDup(500, " ")
                    End Try
                    'mNombreComercial
                    Try
                        ' Takes characters 10 to 89 of the multi-purpose string. Mid returns an
                        ' empty string when the string is shorter than 10, and the 500-space
                        ' fallback also yields an empty name after trimming.
                        mNombreComercial = Mid(strVecVarios, 10, 80).Trim
                    Catch ex As Exception
                        mNombreComercial = ""
                    End Try
                    txtNomCom.Text = mNombreComercial
                    'mstrIdSuc
                    Try
                        ' From here on, each text value is trimmed before it is copied into its
                        ' box, unlike the earlier columns, which keep their padding.
                        mstrIdSuc = darOpe.GetString(141).Trim
                    Catch ex As Exception
                        mstrIdSuc = ""
                    End Try
                    txtIdSuc.Text = mstrIdSuc
                    'mstrUrlSvrCorpCxp
                    Try
                        mstrUrlSvrCorpCxp = darOpe.GetString(142).Trim
                    Catch ex As Exception
                        mstrUrlSvrCorpCxp = ""
                    End Try
                    txtUrlSvrCorpCxp.Text = mstrUrlSvrCorpCxp
                    'mstrLicSvrCorpCxp
                    Try
                        mstrLicSvrCorpCxp = darOpe.GetString(143).Trim
                    Catch ex As Exception
                        mstrLicSvrCorpCxp = ""
                    End Try
                    txtLicSvrCorpCxp.Text = mstrLicSvrCorpCxp
                    Try
                        mdecPorOut = darOpe.GetDecimal(157)
                    Catch ex As Exception
                        mdecPorOut = 6
                    End Try
                    txtPorOut.Text = Format(mdecPorOut, "##0.0000").ToString
                    Try
                        mdecPorRetIsrResico = darOpe.GetDecimal(158)
                    Catch ex As Exception
                        ' The D suffix makes the default a Decimal literal, matching the Decimal
                        ' read from column 158.
                        mdecPorRetIsrResico = 1.25D
                    End Try
                    txtPorRetIsr.Text = Format(mdecPorRetIsrResico, "##0.0000").ToString

                    ' Set only after every column has been processed. If no row matches,
                    ' bolExisteRegistro stays False and all fields keep whatever values they held
                    ' before the call.
                    bolExisteRegistro = True
                End If
            End If
        Catch ex As Exception
            ' An error opening the connection or running the query is shown in a message box and
            ' the method returns without setting bolExisteRegistro. Errors in single columns never
            ' reach this point, because each one is caught where it is read.
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            cmdOpe.Dispose()
            dapOpe.Dispose()
            ' The reader is closed only if one was created, and the connection is then closed and
            ' disposed, so the next call opens it again.
            If darOpe IsNot Nothing Then darOpe.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

End Class
