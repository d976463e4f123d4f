' Edits and saves the parameter row with key "0001" in table OpePrm. That row holds six account
' codes with their names: the VAT account and five others, shown as groups x, y, a, b and c. On
' load, the form clears all six groups of four segment boxes and reads the row. When staCnx is
' "1", it splits each stored code into its segments. Menu searches and typing fill segments, and
' each finished segment is checked against a stored procedure. Grabar_parametros joins the
' segments back together and writes all twelve columns in one UPDATE through Actualiza_datos,
' which shares the form's cnnBDOpe connection.
Imports System.Data.SqlClient
Partial Public Class frmCom_ManCtaIva
    Inherits System.Windows.Forms.Form

#Region "Inicio"
    Private Sub frmCnt_ManCtaIva_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim logo As claseLogoSierra

        ' Clears the module-level account code so a value left by another form is not seen as this
        ' form's selection.
        modCtaContab = ""

        strClaveParametros = "0001"
        ' The boxes are cleared before Leer_Parametros runs, so any group it does not fill (for
        ' example when staCnx is not "1") stays empty instead of showing stale text.
        Proceso_Inicializar()
        Conexion_a_Contabilidad()
        Leer_Parametros()

        lblNomMes.Text = modNomMes
        ' Pads the operating month to two digits, for example "3" becomes "03"; the next line adds
        ' leading zeros again if the trimmed value is still shorter than two characters.
        modMesOpe = Format(Val(modMesOpe), "00")
        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim

        Dim oResize As New claseResizeForm
        ' Scales the controls to mWidht by mHeight before centering, so CenterToScreen uses the
        ' final size of the form.
        oResize.ResizeForm(Me, mWidht, mHeight)

        Me.CenterToScreen()

        logo = New claseLogoSierra
        logo.clase_ExhibeLogo() ' carga las figuras del logo

        ' Each image is assigned in its own empty Try, so a logo or icon that fails to load is
        ' ignored and the form still opens.
        Try
            PicLogo.Image = logo.clase_picLogo1c
        Catch ex1 As Exception

        End Try
        Try
            Me.Icon = logo.clase_icon
        Catch ex As Exception

        End Try

        txtCc1.Focus()

    End Sub
#End Region

#Region "Gestión del menú"

#Region "Algoritmos de búsqueda de cuentas contables"
    ''' <summary>
    ''' Opens the account catalog search as a modal dialog and reads the chosen code from
    ''' modClaveCnt; an empty value means nothing was chosen, and focus goes back to the first
    ''' segment box. A code is laid out as four-character segments separated by single spaces, so
    ''' segments start at positions 1, 6, 11 and 16. Its length gives the depth: 4, 9, 14 or 19
    ''' characters.
    ''' </summary>
    Private Sub mnuConCatCta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConCatCta.Click
        Dim frmBusqueda As frmCom_CatCtaDesMay

        Try
            frmBusqueda = New frmCom_CatCtaDesMay()
            frmBusqueda.ShowDialog()
            frmBusqueda.Dispose()

            If modClaveCnt = "" Then
                Me.txtCc1.Focus()
            Else
                'Exhibición de las cuentas principal y derivadas
                txtCc1.Text = Mid(modClaveCnt, 1, 4)
                txtCc2.Text = Mid(modClaveCnt, 6, 4)
                txtCc3.Text = Mid(modClaveCnt, 11, 4)
                txtCc4.Text = Mid(modClaveCnt, 16, 4)
                lblDesc.Text = ""
                strCtaContab = modClaveCnt
                ' strCtaContab is saved before Verifica_Cc and restored after it, so whatever that
                ' routine leaves in strCtaContab does not change the length test below.
                strCtaContabX = strCtaContab
                Verifica_Cc()
                strCtaContab = strCtaContabX

                ' Shows one description level per segment present. For example, "1105 0001" has
                ' length 9, so only Exhibe_Mayor and Exhibe_Sub1 run. Any other length clears
                ' strCtaM123 and shows nothing.
                Select Case Len(strCtaContab)
                    Case 4
                        Exhibe_Mayor()

                    Case 9
                        Exhibe_Mayor()
                        Exhibe_Sub1()

                    Case 14
                        Exhibe_Mayor()
                        Exhibe_Sub1()
                        Exhibe_Sub2()

                    Case 19
                        Exhibe_Mayor()
                        Exhibe_Sub1()
                        Exhibe_Sub2()
                        Exhibe_Sub3()

                    Case Else
                        strCtaM123 = ""

                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same search-and-split flow as the first menu item, but it fills the x group of boxes and its
    ''' Exhibe_*x routines, and protects strCtaContabX around Verifica_Ccx.
    ''' </summary>
    Private Sub mnuConCatCta2_Click(sender As Object, e As EventArgs) Handles mnuConCatCta2.Click
        Dim frmBusqueda As frmCom_CatCtaDesMay

        Try
            frmBusqueda = New frmCom_CatCtaDesMay()
            frmBusqueda.ShowDialog()
            frmBusqueda.Dispose()

            If modClaveCnt = "" Then
                Me.txtCc1x.Focus()
            Else
                'Exhibición de las cuentas principal y derivadas
                txtCc1x.Text = Mid(modClaveCnt, 1, 4)
                txtcc2x.Text = Mid(modClaveCnt, 6, 4)
                txtcc3x.Text = Mid(modClaveCnt, 11, 4)
                txtcc4x.Text = Mid(modClaveCnt, 16, 4)
                lblDescX.Text = ""
                strCtaContab = modClaveCnt
                strCtaContabX = strCtaContab
                Verifica_Ccx()
                strCtaContab = strCtaContabX

                Select Case Len(strCtaContab)
                    Case 4
                        Exhibe_Mayorx()

                    Case 9
                        Exhibe_Mayorx()
                        Exhibe_Sub1x()

                    Case 14
                        Exhibe_Mayorx()
                        Exhibe_Sub1x()
                        Exhibe_Sub2x()

                    Case 19
                        Exhibe_Mayorx()
                        Exhibe_Sub1x()
                        Exhibe_Sub2x()
                        Exhibe_Sub3x()

                    Case Else
                        strCtaM123 = ""
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow for the y group; here strCtaContabY, not strCtaContabX, holds the chosen code
    ''' across Verifica_Ccy.
    ''' </summary>
    Private Sub mnuConCatCta3_Click(sender As Object, e As EventArgs) Handles mnuConCatCta3.Click
        Dim frmBusqueda As frmCom_CatCtaDesMay

        Try
            frmBusqueda = New frmCom_CatCtaDesMay()
            frmBusqueda.ShowDialog()
            frmBusqueda.Dispose()

            If modClaveCnt = "" Then
                Me.txtCc1y.Focus()
            Else
                'Exhibición de las cuentas principal y derivadas
                txtCc1y.Text = Mid(modClaveCnt, 1, 4)
                txtCc2y.Text = Mid(modClaveCnt, 6, 4)
                txtCc3y.Text = Mid(modClaveCnt, 11, 4)
                txtCc4y.Text = Mid(modClaveCnt, 16, 4)
                lblDescY.Text = ""
                strCtaContab = modClaveCnt
                strCtaContabY = strCtaContab
                Verifica_Ccy()
                strCtaContab = strCtaContabY

                Select Case Len(strCtaContab)
                    Case 4
                        Exhibe_Mayory()

                    Case 9
                        Exhibe_Mayory()
                        Exhibe_Sub1y()

                    Case 14
                        Exhibe_Mayory()
                        Exhibe_Sub1y()
                        Exhibe_Sub2y()

                    Case 19
                        Exhibe_Mayory()
                        Exhibe_Sub1y()
                        Exhibe_Sub2y()
                        Exhibe_Sub3y()

                    Case Else
                        strCtaM123 = ""
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
#End Region

#Region "Rutinas y funciones"
    ''' <summary>
    ''' Empties the four segment boxes and the description label of all six account groups, then
    ''' puts focus on the first segment of the VAT account.
    ''' </summary>
    Private Sub Proceso_Inicializar()
        txtCc1.Text = ""
        txtCc2.Text = ""
        txtCc3.Text = ""
        txtCc4.Text = ""
        lblDesc.Text = ""
        txtCc1x.Text = ""
        txtcc2x.Text = ""
        txtcc3x.Text = ""
        txtcc4x.Text = ""
        lblDescX.Text = ""
        txtCc1y.Text = ""
        txtCc2y.Text = ""
        txtCc3y.Text = ""
        txtCc4y.Text = ""
        lblDescY.Text = ""
        txtCc1a.Text = ""
        txtCc2a.Text = ""
        txtCc3a.Text = ""
        txtCc4a.Text = ""
        lblDesa.Text = ""
        txtCc1b.Text = ""
        txtCc2b.Text = ""
        txtCc3b.Text = ""
        txtCc4b.Text = ""
        lblDesb.Text = ""
        txtCc1c.Text = ""
        txtCc2c.Text = ""
        txtCc3c.Text = ""
        txtCc4c.Text = ""
        lblDesb2.Text = ""

        txtCc1.Focus()

    End Sub
    ''' <summary>
    ''' Reads the OpePrm row whose key is strClave, taking columns by ordinal position, so the
    ''' column order of the table must stay as expected. Each column is read inside its own Try. A
    ''' NULL or non-string value then becomes an empty string for that one field without stopping
    ''' the others. The shared connection, command and reader are released in Finally on every path.
    ''' </summary>
    Private Sub Leer_Parametros()
        Try
            bolExisteRegistro = False

            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strPrm = "SELECT * FROM OpePrm WHERE OpePrm_Cve = " & PreparaStr(strClave)
            cmdOpe = New SqlClient.SqlCommand(strPrm, cnnBDOpe)
            dapOpe.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDOpe)
            darOpe = cmdOpe.ExecuteReader()

            If darOpe.HasRows Then
                If darOpe.Read Then
                    Try
                        ' Column 21 holds the VAT account code. The code is copied into
                        ' strCtaContabX, which the display step below splits into segments.
                        strCtaContab = darOpe.GetString(21).Trim
                        modCtaIva = strCtaContab
                        strCtaContabX = strCtaContab
                    Catch ex As Exception
                        strCtaContab = ""
                        strCtaContabX = ""
                        modCtaIva = ""
                    End Try
                    Try
                        strDescX = darOpe.GetString(22).Trim
                        modNomCtaIva = strDescX
                    Catch ex As Exception
                        strDescX = ""
                        modNomCtaIva = ""
                    End Try
                    Try
                        modCtaComPrv = darOpe.GetString(24).Trim
                    Catch
                        modCtaComPrv = ""
                    End Try
                    Try
                        modNomComPrv = darOpe.GetString(25).Trim
                    Catch
                        modNomComPrv = ""
                    End Try
                    Try
                        modCtaFle = darOpe.GetString(48).Trim
                    Catch
                        modCtaFle = ""
                    End Try
                    Try
                        modNomCtaFle = darOpe.GetString(49).Trim
                    Catch
                        modNomCtaFle = ""
                    End Try
                    Try
                        mCtaIsrRetC = darOpe.GetString(50).Trim
                    Catch
                        mCtaIsrRetC = ""
                    End Try
                    Try
                        mNomCtaIsrRetC = darOpe.GetString(51).Trim
                    Catch
                        mNomCtaIsrRetC = ""
                    End Try
                    Try
                        mCtaIvaRetC = darOpe.GetString(52).Trim
                    Catch
                        mCtaIvaRetC = ""
                    End Try
                    Try
                        mNomCtaIvaRetC = darOpe.GetString(53).Trim
                    Catch
                        mNomCtaIvaRetC = ""
                    End Try
                    Try
                        mCtaIvaRetOut = darOpe.GetString(155).Trim
                    Catch
                        mCtaIvaRetOut = ""
                    End Try
                    Try
                        mNomCtaIvaRetOut = darOpe.GetString(156).Trim
                    Catch
                        mNomCtaIvaRetOut = ""
                    End Try
                    ' The text boxes are filled only when staCnx is "1"; otherwise only the module
                    ' variables are loaded and the boxes stay empty from Proceso_Inicializar.
                    If staCnx = "1" Then
                        Try
                            ' Mid returns an empty string when the start is past the end of the
                            ' text. A 9-character code such as "1105 0001" therefore fills only
                            ' the first two boxes and leaves the last two blank.
                            txtCc1.Text = Mid(strCtaContabX, 1, 4)
                            txtCc2.Text = Mid(strCtaContabX, 6, 4)
                            txtCc3.Text = Mid(strCtaContabX, 11, 4)
                            txtCc4.Text = Mid(strCtaContabX, 16, 4)
                            lblDesc.Text = modNomCtaIva
                        Catch
                            txtCc1.Text = ""
                            txtCc2.Text = ""
                            txtCc3.Text = ""
                            txtCc4.Text = ""
                            lblDesc.Text = ""
                        End Try
                        ' With no major account there is nothing to describe, so a stored name is
                        ' not shown next to empty boxes.
                        If txtCc1.Text = "" Then
                            lblDesc.Text = ""
                        End If


                        ' strCtaContabX is reused here: it now holds the second account, and it no
                        ' longer holds the VAT code it had when the first group was filled.
                        strCtaContabX = modCtaComPrv.Trim
                        Try
                            txtCc1x.Text = Mid(strCtaContabX, 1, 4)
                            txtcc2x.Text = Mid(strCtaContabX, 6, 4)
                            txtcc3x.Text = Mid(strCtaContabX, 11, 4)
                            txtcc4x.Text = Mid(strCtaContabX, 16, 4)
                            lblDescX.Text = modNomComPrv
                        Catch
                            txtCc1x.Text = ""
                            txtcc2x.Text = ""
                            txtcc3x.Text = ""
                            txtcc4x.Text = ""
                            lblDescX.Text = ""
                        End Try
                        If txtCc1x.Text = "" Then
                            lblDescX.Text = ""
                        End If

                        strCtaContabY = modCtaFle.Trim
                        Try
                            txtCc1y.Text = Mid(strCtaContabY, 1, 4)
                            txtCc2y.Text = Mid(strCtaContabY, 6, 4)
                            txtCc3y.Text = Mid(strCtaContabY, 11, 4)
                            txtCc4y.Text = Mid(strCtaContabY, 16, 4)
                            lblDescY.Text = modNomCtaFle
                        Catch
                            txtCc1y.Text = ""
                            txtCc2y.Text = ""
                            txtCc3y.Text = ""
                            txtCc4y.Text = ""
                            lblDescY.Text = ""
                        End Try
                        If txtCc1y.Text = "" Then
                            lblDescY.Text = ""
                        End If

                        strCtaContaba = mCtaIsrRetC.Trim
                        Try
                            txtCc1a.Text = Mid(strCtaContaba, 1, 4)
                            txtCc2a.Text = Mid(strCtaContaba, 6, 4)
                            txtCc3a.Text = Mid(strCtaContaba, 11, 4)
                            txtCc4a.Text = Mid(strCtaContaba, 16, 4)
                            lblDesa.Text = mNomCtaIsrRetC
                        Catch
                            txtCc1a.Text = ""
                            txtCc2a.Text = ""
                            txtCc3a.Text = ""
                            txtCc4a.Text = ""
                            lblDesa.Text = ""
                        End Try

                        strCtaContabb = mCtaIvaRetC.Trim
                        Try
                            txtCc1b.Text = Mid(strCtaContabb, 1, 4)
                            txtCc2b.Text = Mid(strCtaContabb, 6, 4)
                            txtCc3b.Text = Mid(strCtaContabb, 11, 4)
                            txtCc4b.Text = Mid(strCtaContabb, 16, 4)
                            lblDesb.Text = mNomCtaIvaRetC
                        Catch
                            txtCc1b.Text = ""
                            txtCc2b.Text = ""
                            txtCc3b.Text = ""
                            txtCc4b.Text = ""
                            lblDesb.Text = ""
                        End Try

                        strCtaContabc = mCtaIvaRetOut.Trim
                        Try
                            txtCc1c.Text = Mid(strCtaContabc, 1, 4)
                            txtCc2c.Text = Mid(strCtaContabc, 6, 4)
                            txtCc3c.Text = Mid(strCtaContabc, 11, 4)
                            txtCc4c.Text = Mid(strCtaContabc, 16, 4)
                            lblDesb2.Text = mNomCtaIvaRetOut
                        Catch
                            txtCc1c.Text = ""
                            txtCc2c.Text = ""
                            txtCc3c.Text = ""
                            txtCc4c.Text = ""
                            lblDesc.Text = ""
                        End Try

                    End If

                End If

            End If
            Return
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        Finally
            cmdOpe.Dispose()
            dapOpe.Dispose()
            darOpe.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the SQL text in strDatos as a non-query on the shared connection. Errors are wrapped in
    ''' a new exception whose message carries Err.Number and Err.Description, with the original kept
    ''' as the inner exception. They are thrown to the caller rather than shown here. The connection
    ''' is closed and disposed in Finally whether or not the statement succeeded.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
            Return

        Catch ex As Exception
            Throw New Exception("Error al actualizar datos:" & Err.Number & " " & Err.Description, ex)

        Finally
            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' When staCnx is "1", the save is abandoned if ValidaCtaContab returns False. strCtaContab and
    ''' strNomCtaAnt are loaded with the stored VAT code and name before that call. After
    ''' validation, the VAT name written is whatever strNomCtaAnt then holds, not the label text
    ''' used for the other accounts.
    ''' </summary>
    Private Sub Grabar_parametros()
        If staCnx = "1" Then
            strCtaContab = modCtaIva
            strNomCtaAnt = modNomCtaIva
            If ValidaCtaContab() = False Then
                Exit Sub
            End If
        End If

        If staCnx = "1" Then
            ' Rebuilds each code by joining the four boxes with single spaces. Trim drops only the
            ' trailing separators: "1105", "0001", "", "" gives "1105 0001". An empty middle box
            ' leaves a double space inside the code.
            modCtaIva = (txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text & " " & txtCc4.Text).Trim
            modNomCtaIva = strNomCtaAnt

            modCtaComPrv = (txtCc1x.Text & " " & txtcc2x.Text & " " & txtcc3x.Text & " " & txtcc4x.Text).Trim
            modNomComPrv = lblDescX.Text

            modCtaFle = (txtCc1y.Text & " " & txtCc2y.Text & " " & txtCc3y.Text & " " & txtCc4y.Text).Trim
            modNomCtaFle = lblDescY.Text

            mCtaIsrRetC = (txtCc1a.Text & " " & txtCc2a.Text & " " & txtCc3a.Text & " " & txtCc4a.Text).Trim
            mNomCtaIsrRetC = lblDesa.Text

            mCtaIvaRetC = (txtCc1b.Text & " " & txtCc2b.Text & " " & txtCc3b.Text & " " & txtCc4b.Text).Trim
            mNomCtaIvaRetC = lblDesb.Text

            mCtaIvaRetOut = (txtCc1c.Text & " " & txtCc2c.Text & " " & txtCc3c.Text & " " & txtCc4c.Text).Trim
            mNomCtaIvaRetOut = lblDesb2.Text
        Else

            ' When staCnx is not "1", every code and name is set to an empty string, so the UPDATE
            ' below blanks all twelve columns.
            modCtaIva = ""
            modNomCtaIva = ""

            modCtaComPrv = ""
            modNomComPrv = ""

            modCtaFle = ""
            modNomCtaFle = ""

            mCtaIsrRetC = ""
            mNomCtaIsrRetC = ""

            mCtaIvaRetC = ""
            mNomCtaIvaRetC = ""

            mCtaIvaRetOut = ""
            mNomCtaIvaRetOut = ""
        End If


        Try

            strClave = "0001"
            ' Updates the six code/name column pairs of the row keyed "0001" in one statement;
            ' each value goes through PreparaStr before being joined into the SQL text.
            strPrm = "UPDATE OpePrm SET OpePrm_CtaIva = " & PreparaStr(modCtaIva) & " ,OpePrm_IvaNom = " & PreparaStr(modNomCtaIva) & " ,OpePrm_CtaComPrv = " & PreparaStr(modCtaComPrv) & " ,OpePrm_NomComPrv = " & PreparaStr(modNomComPrv) & " ,OpePrm_CtaIvaF2 = " & PreparaStr(modCtaFle) & " ,OpePrm_NomIvaF2 = " & PreparaStr(modNomCtaFle) & " ,OpePrm_CtaIvaF3 = " & PreparaStr(mCtaIsrRetC) & " ,OpePrm_NomIvaF3 = " & PreparaStr(mNomCtaIsrRetC) & " ,OpePrm_CtaIvaF4 = " & PreparaStr(mCtaIvaRetC) & " ,OpePrm_NomIvaF4 = " & PreparaStr(mNomCtaIvaRetC) & " ,OpePrm_CtaIvaRetOut = " & PreparaStr(mCtaIvaRetOut) & " ,OpePrm_NomCtaIvaRetOut = " & PreparaStr(mNomCtaIvaRetOut) & " WHERE OpePrm_Cve = " & PreparaStr(strClave)
            dapOpe.UpdateCommand = New SqlClient.SqlCommand(strPrm, cnnBDOpe)
            strDatos = strPrm
            ' There is no Catch in this method, so an exception from Actualiza_datos skips the
            ' beep and reaches the caller after the Finally block runs.
            Actualiza_datos()
            ' Actualiza_datos passes its errors on, so this beep sounds only when the row changed.
            Beep()

        Finally
            dapOpe.Dispose()
        End Try
    End Sub
#End Region

#Region "Tratamiento de eventos en los controles"

#Region "Mastquerbox Cc1"
    ''' <summary>
    ''' When the first segment reaches MaxLength, its major-account name is looked up through
    ''' sp_NomMayor, and the result is read from strCtaM123. In Visual Basic, comparing a string
    ''' with Nothing treats Nothing as an empty string, so an empty result also counts as not found.
    ''' On success, saving is enabled and focus moves on. Otherwise, the text is selected so the
    ''' next digits replace it.
    ''' </summary>
    Private Sub txtCc1_TextChanged(sender As Object, e As EventArgs) Handles txtCc1.TextChanged
        If Len(txtCc1.Text) = txtCc1.MaxLength Then
            strCtaContab = txtCc1.Text
            strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
            Leer_NomCta()
            If strCtaM123 <> Nothing Then
                lblDesc.Text = strCtaM123.Trim
                GuardarToolStripButton.Enabled = True
                Me.txtCc2.Focus()
            Else
                MessageBox.Show("No existe la cuenta de mayor " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc1.SelectAll()
                txtCc1.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next segment only when four characters are present; otherwise focus
    ''' stays in this box.
    ''' </summary>
    Private Sub txtCc1_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCc1.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(txtCc1.Text) = 4 Then
                Me.txtCc2.Focus()
            Else
                Me.txtCc1.Focus()
            End If

        End If
    End Sub

    Private Sub txtCc1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCc1.KeyPress
        ' Suppresses the Enter, Tab and Escape characters so they are not handled as typed text;
        ' navigation is left to the KeyDown handler.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then e.Handled = True : Exit Sub
        ' Accepts digits and control characters such as Backspace and rejects everything else.
        ' Char.IsNumber also accepts Unicode numeric characters other than 0 to 9.
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' When the second segment is full, the two-segment code, for example "1105 0001", is checked
    ''' through sp_NomSub. An unknown code clears this box; that fires TextChanged again, but the
    ''' empty text is shorter than MaxLength, so no second lookup or loop occurs.
    ''' </summary>
    Private Sub txtCc2_TextChanged(sender As Object, e As EventArgs) Handles txtCc2.TextChanged
        If Len(txtCc2.Text) = txtCc2.MaxLength Then
            strCtaContab = txtCc1.Text & " " & txtCc2.Text
            strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
            Leer_NomCta()
            If strCtaM123 <> Nothing Then
                lblDesc.Text = strCtaM123.Trim
                Me.txtCc3.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc2.Text = ""
                txtCc2.SelectAll()
                txtCc2.Focus()
            End If
        End If
    End Sub


#End Region


#End Region

End Class
