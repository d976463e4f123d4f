' Runs the purchase-capture form: it loads the form's settings and connections, then drives entry
' of a purchase one control at a time. Load sets shared state before any field can be used:
' connection status flags, database names, document folders, feature flags read by position from
' modVecCom, and the starting defaults for IVA, exchange rate and dates. The field handlers then
' move focus in a fixed order (warehouse, IVA table, exchange rate, item) and validate each code
' once its text reaches MaxLength. When accounting mode is on (staCnx = "1") and the grid has
' rows, changes to date, invoice, supplier, currency or exchange rate rerun the same
' Asignar_StrCon then Crear_PolizaContab sequence. Enviar_Email3 mails the purchase PDF and
' records success in bolInter.
#Region "IMPORTACIONES"
Imports System.Windows.Forms.DataGrid
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo
#End Region

Partial Public Class frmCom_Compras
    Inherits System.Windows.Forms.Form

#Region " CÓDIGO GENERADO POR EL DISEÑADOR DE WINDOWS FORMS "

#End Region

#Region "CONFIGURA FORMA"

    ''' <summary>
    ''' Order matters here: the field keys are cleared first, the connections are opened, and the
    ''' database names are built before Inicializar_Campos and the loaders run.
    ''' </summary>
    Private Sub frmCom_Compras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' When the variable reads AMD64, the x86 Program Files folder is used; any other value
        ' uses the plain Program Files folder.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        modClaveAlm = ""
        modClaveIva = ""
        modClavePrv = ""
        modClaveIns = ""

        Msg_Error()
        Conexion_a_Contabilidad()

        ' This is copied between the two connection calls, so it holds the status left by
        ' Conexion_a_Contabilidad.
        modStaCnx = staCnx

        Conexion_a_Cxp()

        ' The payables and operations database names follow the pattern prefix, license,
        ' underscore, year, so each license and year has its own catalogs. Both use the payables
        ' server address.
        modstrBDCxp = "BDCxp_" & mstrLicSvrCorpCxp & "_" & modAno
        ' POOLING=FALSE makes each open create a new physical connection instead of reusing one
        ' from the ADO.NET pool.
        strcnnBDSvrCorpCxp = "Data Source=" & mstrUrlSvrCorpCxp & _
        ";User ID=sa;" & "Password=" & modPswSql & _
        ";Initial Catalog=" & modstrBDCxp & ";POOLING=FALSE"

        modstrBDOpe = "BDOpe_" & mstrLicSvrCorpCxp & "_" & modAno
        strcnnBDSvrCorpOpe = "Data Source=" & mstrUrlSvrCorpCxp & _
        ";User ID=sa;" & "Password=" & modPswSql & _
        ";Initial Catalog=" & modstrBDOpe & ";POOLING=FALSE"

        Inicializar_Campos()

        Exhibe_Parametros()
        Carga_FormatoCdx()

        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False

        lblNomMes.Text = modNomMes

        grdCdx2.CaptionBackColor = Color.Orange

        ' Formatear el mes
        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim

        ' Asigna el tipo de movimiento
        cmbTip.SelectedIndex = intTipMov
        ' The movement type is kept as text because it becomes the first part of the
        ' duplicate-document key built in txtPrv_TextChanged.
        strTipoMov = intTipMov.ToString

        Carga_controles()
        Autoriza_Opciones()

        cmbTip.Enabled = False

        ' Pending checks run after the controls are loaded and the movement type is locked, so
        ' they see the final form state.
        Verificar_Pendientes()

        ' Validar que el tipo de poliza sirva para el
        ' proceso de produccion
        If staCnx = "1" Then
            Validar_TipoDePoliza()
        End If

        ' Verificar si se tiene acceso al campo de descuento
        If Mid(modVecCom, 53, 1) = "1" Then
            ' Each feature in modVecCom is a one-character flag at a fixed position, where "1"
            ' turns it on; Mid is 1-based.
            fraDesc.Visible = True
        Else
            fraDesc.Visible = False
        End If

        Determinar_SelFletes()

        chkPrm.Checked = False

        ' These previous-value fields start as IVA table "0", rate 1, empty request and customs,
        ' and today, so the first comparison against them sees a change.
        strTabIvaAnt = "0"
        decTcaAnt = 1
        strPedAnt = ""
        strAduAnt = ""
        datFeiAnt = Today.Date

        If staCnxCxp <> "1" Then
            ' si no tiene acceso a la base CXP
            chkCre.Checked = False
            chkCre.Enabled = False
        End If

        ' Verificar si hay mes auditado.  Si está auditado,
        ' se impide registrar documentos.
        If mIntCnt = 1 Then
            ' modMesOpe was padded to two digits above, so Val turns "03" into 3 and picks the
            ' third character of modVecAud, one flag per month.
            If Mid(modVecAud, Val(modMesOpe), 1) = "1" Then
                ' El mes está auditado
                Beep()
                MessageBox.Show("El mes " & modMesOpe.ToString & " está auditado." & Chr(13) & _
                "Si hay conexión a la Base de Datos, " & Chr(13) & _
                "pero no se permite registrar documentos porque" & Chr(13) & _
                "el mes contable está auditado.", "Movimiento no autorizado", _
                      MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Closing from inside Load stops the user from entering documents for an audited
                ' month.
                Me.Close()
            End If
        End If

        Inactivar_Insumo()

        ' Values 0 and 2 use the drive letter of the current directory (for example "D:"), and 1
        ' uses a share on the SQL server's machine. Any other value leaves both paths as they
        ' were.
        Select Case modCnx
            Case 0, 2
                ' local o remoto online
                strPathCfdCom = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Compras\Cfd\" & modAno
                strPathCfdVta = Mid(CurDir(), 1, 2) & "\SierraDocs\FE\Ventas\Cfd\" & modAno
            Case 1
                ' remoto
                strPathCfdCom = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Compras\Cfd\" & modAno
                strPathCfdVta = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Ventas\Cfd\" & modAno
        End Select

        ' This check runs after the paths are chosen, so it uses the folder that matches the
        ' connection mode.
        Verificar_CarpetaFE()

        ' Verificar si se utiliza el tipo de factura
        If Mid(modVecCom, 96, 1) = "1" Then
            fraTipFac.Visible = True
        Else
            fraTipFac.Visible = False
        End If

        ' Verificar si se utiliza auditoria/aprobacion
        If Mid(modVecCom, 108, 1) = "1" Then
            Me.AuditarToolStripButton1.Enabled = True
        Else
            Me.AuditarToolStripButton1.Enabled = False
        End If

        ' Verificar si se utiliza la unidad a varias compras
        If Mid(modVecCom, 1, 1) = "1" Then
            chkUpc.Checked = True
        Else
            chkUpc.Checked = False
        End If

        ' Verificar si se tiene acceso a identificar la partida
        ' de las entradas por detalle de insumos
        If Mid(modVecCom, 146, 1) = "1" Then
            MenuItem8.Visible = True
        Else
            MenuItem8.Visible = False
        End If

        ' Poner el XML (Factura electrónica) en nothing porque ya se despachó al servidor
        ' como petición de que se enviara a producción
        mBolXml = False

        ' Verificar si el mes está auditado
        If Mid(mMesAud, dtpFec.Value.Month, 1) = "1" Then
            Beep()
            MessageBox.Show("AVISO: El mes está auditado.  " & Chr(13) & _
                             "No se permite registrar movimientos.", "Mes auditado...", _
                             MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If


        With New claseResizeForm
            .ResizeForm(Me, mWidht, mHeight)
            ' The grid to resize is passed through the shared field mGrd, so it is set to each
            ' grid just before its ResizeGrid call.
            mGrd = grdCdx
            .ResizeGrid()
            mGrd = grdCdx2
            .ResizeGrid()
            Me.CenterToScreen()
        End With

        With New claseLogoSierra
            .clase_ExhibeLogo()
            Try
                Me.PicLogo.Image = .clase_picLogo1c
            Catch ex As Exception
                ' Si hubiera error, no se hace nada
            End Try
            Try
                Me.Icon = .clase_icon
            Catch ex As Exception
                ' Si hubiera error, no se hace nada
            End Try
        End With

        ' Focus starts on the invoice number, the first field of the entry sequence.
        txtFac.Focus()


    End Sub

    Private Sub frmCom_Compras_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    End Sub

#End Region

    ''' <summary>
    ''' Sends the purchase PDF by SMTP to strEmail1. The attachment path is built from mFac, mFec
    ''' and mCli in the Compras documents folder on the current drive.
    ''' </summary>
    Private Sub Enviar_Email3()

        Cursor.Current = Cursors.WaitCursor

        ' The subject uses the picker's date as dd-MM-yyyy, for example 05-03 plus the year for
        ' the fifth of March.
        strFechaG = Format(dtpFec.Value.Date(), "dd-MM-yyyy").ToString

        Try
            ' Any failure before Send succeeds leaves this False, so callers can tell whether the
            ' mail went out.
            bolInter = False
            strPath1 = Mid(CurDir(), 1, 2) & _
            "\SierraDocs\Compras\" & mFac & " " & mFec & " " & mCli & ".pdf"
            Try
                ' If mCopia is Nothing, Trim raises an exception and the catch sets it to an empty
                ' string.
                mCopia = mCopia.Trim
            Catch ex As Exception
                mCopia = ""
            End Try
            modNombreEmpresa = modNombreEmpresa.Trim

            ' A setting of 1 turns SSL off. 0 and any other number turn it on. CInt raises an
            ' exception for non-numeric text, and the outer catch shows it.
            intSsl = CInt(mSegSmtp)
            Select Case intSsl
                Case 0
                    bolSsl = True
                Case 1
                    bolSsl = False
                Case Else
                    bolSsl = True
            End Select

            ' Creating the attachment fails if the PDF does not exist. The outer catch then shows
            ' the message and nothing is sent.
            Dim Data1 As New System.Net.Mail.Attachment(strPath1)

            Try

                '*** AUTORES (QUIEN MANDA TODO Y DATOS PARA EL SMTP) 

                Dim mySmtpMail1 As New System.Net.Mail.SmtpClient

                Dim myMail1 As New System.Net.Mail.MailMessage


                mySmtpMail1.Credentials = _
                New System.Net.NetworkCredential(mDeEmi, mPswEmi)
                mySmtpMail1.Port = mPtoSmtp
                mySmtpMail1.Host = mSvrSmtp
                mySmtpMail1.EnableSsl = bolSsl

                myMail1 = New System.Net.Mail.MailMessage

                With myMail1
                    .From = New System.Net.Mail.MailAddress(mDeEmi)
                    .To.Add(strEmail1)
                    strEmaGrl = mCopia
                    .Subject = "Factura de compra F/" & _
                    txtFac.Text & " " & strFechaG & " de " & modNombreEmpresa
                    .Body = "  ** Se adjunta factura de compra **"
                    .Attachments.Add(Data1)

                End With

                '*** Envia mensaje 

                Try
                    mySmtpMail1.Send(myMail1)
                    ' bolInter becomes True only after Send succeeds. The message and client are
                    ' disposed on every path.
                    bolInter = True
                    myMail1.Attachments.Dispose()
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                Finally
                    myMail1.Dispose()
                    mySmtpMail1.Dispose()
                End Try
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            Finally
                ' The attachment is disposed even when building or sending the message fails,
                ' which releases the handle on the PDF.
                Data1.Dispose()
            End Try

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try


        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Resets the screen for a new document: it cancels the current one, clears IVA and discount,
    ''' unlocks the warehouse, and repeats the pending and item-lock checks that Load runs.
    ''' </summary>
    Private Sub Inicializar_Pantalla()
        Proceso_cancelar()
        txtIva.Text = ""
        txtDescuento.Text = ""
        txtAlm.Enabled = True
        Inicializar_Totales()
        Verificar_Pendientes()
        Inactivar_Insumo()
    End Sub

#Region "ALMACEN"

    Private Sub txtAlm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlm.LostFocus
        Try
            ' Pads the code to three digits, so "7" becomes "007". If the text is longer than
            ' three, StrDup gets a negative count and raises an exception, and the catch clears
            ' the box. If the padded text now reaches MaxLength, TextChanged fires and runs the
            ' lookup.
            txtAlm.Text = StrDup(3 - Len(txtAlm.Text.Trim), "0") & txtAlm.Text.Trim
        Catch ex As Exception
            txtAlm.Text = ""
        End Try
    End Sub

    Private Sub txtAlm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlm.TextChanged
        ' The lookup runs only when the code is complete, so partial typing never queries the
        ' warehouse.
        If Len(txtAlm.Text) = txtAlm.MaxLength Then
            Proceso_claveAlm()
            If bolExisteAlm Then
                ' Verificar si existe la cuenta de almacén
                If staCnx = "1" Then
                    ' cuando se está en modo contable
                    'Verificar si se tiene configuración contable
                    If strCtaAlm = "" Then
                        ErrorProv.SetError(txtAlm, "No tiene asignada cuenta contable")
                        Proceso_NoExisteAlm()
                        Exit Sub
                    Else
                        ErrorProv.SetError(txtAlm, "")
                    End If
                End If
            Else
                Beep()
                ErrorProv.SetError(txtAlm, "No existe al almacén")
                Proceso_NoExisteAlm()
                Exit Sub
            End If
            ' Focus moves on to the IVA table only after all checks pass; every failure path exits
            ' before this point.
            txtAlm.Enabled = True
            txtTabIva.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Shared failure path for the warehouse: it locks the header and item controls so nothing can
    ''' be captured until a valid warehouse is entered.
    ''' </summary>
    Private Sub Proceso_NoExisteAlm()
        Beep()
        ActivarInactivar_controles(False)
        ActivarInactivar_Insumo(False)
        txtAlm.Focus()
    End Sub

    Private Sub txtAlm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAlm.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty or all-zero code is cleared instead of padded, so "000" is never accepted.
            If Len(txtAlm.Text) = 0 Or Val(txtAlm.Text) = 0 Then
                txtAlm.Text = ""
                txtAlm.Focus()
            Else
                txtAlm.Text = StrDup(3 - Len(txtAlm.Text), "0") & txtAlm.Text
            End If
        End If
    End Sub

    Private Sub txtAlm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlm.KeyPress
        ' Enter, Tab and Esc are swallowed to avoid the beep; KeyDown handles Enter. Digits and
        ' other control keys such as Backspace pass, and everything else is blocked.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If

        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

#End Region

#Region "TABLA DE IVA"

    Private Sub chkIva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIva.CheckedChanged
        ' Checking the box clears the IVA table. Unchecking restores the default from position 2
        ' of modVecCom, or "1" if that is empty. Setting the text can also fire
        ' txtTabIva_TextChanged, which reads IVA and moves focus.
        If chkIva.Checked Then
            txtTabIva.Text = ""
            lblIva.Text = ""
            txtTabIva.Enabled = False
            lblPorIva.Text = ""
        Else
            txtTabIva.Enabled = True
            txtTabIva.Text = Mid(modVecCom, 2, 1)
            If Len(txtTabIva.Text) = 0 Then
                txtTabIva.Text = "1"
            End If
        End If
        Leer_Iva()
        lblPorIva.Text = Format(decPiv, "#0.0000")
        ' Totals are recalculated only when the grid has rows, so an empty document is left alone.
        If davCdx.Count > 0 Then
            Calcula_total()
            Calcula_TotalExt()
        End If
    End Sub

    Private Sub txtTabIva_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.LostFocus
        ' An empty table falls back to "1". This assignment fires TextChanged, which reads that
        ' table once the length matches.
        If Len(txtTabIva.Text) = 0 Then
            txtTabIva.Text = "1"
        End If
    End Sub

    Private Sub txtTabIva_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.TextChanged
        ' Once the table code is complete, the IVA rate is read and shown with four decimals, any
        ' existing lines are re-totaled, and focus moves to the exchange rate.
        If Len(txtTabIva.Text) = txtTabIva.MaxLength Then
            Leer_Iva()
            lblPorIva.Text = Format(decPiv, "#0.0000")
            If davCdx.Count > 0 Then
                Calcula_total()
                Calcula_TotalExt()
            End If
            txtTca.Focus()
        End If
    End Sub

#End Region

#Region "TIPO DE CAMBIO"

    Private Sub txtTca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTca.KeyDown
        If e.KeyCode = Keys.Enter Then
            Focus_Insumo()
        End If
    End Sub

    Private Sub txtTca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTca.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If

        ' Besides digits, "." and "-" are allowed so decimal rates can be typed. Their placement
        ' is not checked here; the LostFocus conversion handles bad text.
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

    Private Sub txtTca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTca.LostFocus
        Try
            ' Normalizes to five decimals, so "17.5" becomes "17.50000". Text that CDec cannot
            ' parse falls back to 1.00000.
            txtTca.Text = Format(CDec(txtTca.Text), "###0.00000")
        Catch ex As Exception
            txtTca.Text = Format(1, "###0.00000")
        End Try

        Tipo_de_Cambio()

        If staCnx = "1" Then
            If davCdx.Count > 0 Then
                ' Only a dollar document rebuilds the accounting entry when the rate changes;
                ' pesos and euros skip it here.
                If radD.Checked Then
                    bolDes = False
                    Asignar_StrCon()
                    Crear_PolizaContab()
                End If
            End If
        End If
    End Sub

#End Region

#Region "TIPO DE INSUMO"

    Private Sub txtTipIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipIns.TextChanged

        If Len(txtTipIns.Text) = txtTipIns.MaxLength Then
            ' Para el tipo de insumo
            Select Case Val(txtTipIns.Text)
                Case 0, 1, 3
                    ErrorProv.SetError(txtTipIns, "")
                    txtIns.Focus()
                Case Else
                    Beep()
                    ErrorProv.SetError(txtTipIns, "Tipo de insumo inválido")
                    Focus_Insumo()
            End Select
        End If

    End Sub

    Private Sub txtTipIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipIns.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtIns.Focus()
        End If
    End Sub

    Private Sub txtTipIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipIns.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If

        ' Same key filter as the warehouse: digits and control keys only, with Enter, Tab and Esc
        ' swallowed.
        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Exit Sub
        End If
        e.Handled = True
    End Sub

#End Region

#Region "DOLAR, PESOS Y EUROS"

    ''' <summary>
    ''' The three currency handlers share one shape. When checked, the account check must pass
    ''' before the display switches and the entry is rebuilt; if it fails, the radio stays checked
    ''' and focus goes to the item. The unchecked branch redisplays whichever sibling is checked, so
    ''' one switch can run an Exhibe routine twice.
    ''' </summary>
    Private Sub radP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radP.CheckedChanged
        If radP.Checked Then
            If ValidaCtaContab() = True Then
                ErrorProv.SetError(txtAlm, "")
                ErrorProv.SetError(txtFac, "")
                ErrorProv.SetError(txtPrv, "")
                Exhibe_Pesos()
                If staCnx = "1" Then
                    If davCdx.Count > 0 Then
                        bolDes = False
                        Asignar_StrCon()
                        Crear_PolizaContab()
                    End If
                End If
            Else
                txtIns.Focus()
            End If
        Else
            If radD.Checked Then
                Exhibe_Dolares()
            Else
                Exhibe_Euros()
            End If
        End If
    End Sub

    Private Sub radD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radD.CheckedChanged
        If radD.Checked Then
            If ValidaCtaContab() = True Then
                ErrorProv.SetError(txtAlm, "")
                ErrorProv.SetError(txtFac, "")
                ErrorProv.SetError(txtPrv, "")
                Exhibe_Dolares()
                If staCnx = "1" Then
                    If davCdx.Count > 0 Then
                        bolDes = False
                        Asignar_StrCon()
                        Crear_PolizaContab()
                    End If
                End If
            Else
                txtIns.Focus()
            End If
        Else
            If radP.Checked Then
                Exhibe_Pesos()
            Else
                Exhibe_Euros()
            End If
        End If
    End Sub

    Private Sub radE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radE.CheckedChanged
        If radE.Checked Then
            If ValidaCtaContab() = True Then
                ErrorProv.SetError(txtAlm, "")
                ErrorProv.SetError(txtFac, "")
                ErrorProv.SetError(txtPrv, "")
                Exhibe_Euros()
                If staCnx = "1" Then
                    If davCdx.Count > 0 Then
                        bolDes = False
                        Asignar_StrCon()
                        Crear_PolizaContab()
                    End If
                End If
            Else
                txtIns.Focus()
            End If
        Else
            If radP.Checked Then
                Exhibe_Pesos()
            Else
                Exhibe_Dolares()
            End If
        End If
    End Sub

#End Region

    Private Sub txtFac_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFac.LostFocus
        ' Leaving the invoice field clears its error and rebuilds the entry when accounting mode
        ' is on and lines exist.
        ErrorProv.SetError(txtFac, "")
        If staCnx = "1" Then
            If davCdx.Count > 0 Then
                bolDes = False
                Asignar_StrCon()
                Crear_PolizaContab()
            End If
        End If
    End Sub

#Region "NUMERO DE PROVEEDOR"

    Private Sub txtPrv_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrv.TextChanged
        ' The supplier is looked up only once the code reaches MaxLength. The five-digit padding
        ' on LostFocus can complete the code and trigger this.
        If Len(txtPrv.Text) = txtPrv.MaxLength Then
            Leer_Prv()
            If bolExistePrv = False Then
                Beep()
                ErrorProv.SetError(txtPrv, "No existe el proveedor")
                txtPrv.Focus()
                Exit Sub
            Else
                ' A supplier whose name starts with "*" is rejected, and the supplier fields are
                ' cleared.
                If Mid(strNomPrv, 1, 1) = "*" Then
                    Beep()
                    MessageBox.Show("Proveedor no autorizado...", "No autorizado...", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtPrv.Text = ""
                    lblPrv.Text = ""
                    lblDom.Text = ""
                    lblCiu.Text = ""
                    txtPrv.Focus()
                    Exit Sub
                End If
                If staCnx = "1" Then
                    'Verificar si se tiene configuración contable
                    If strCtaPrv = "" Then
                        Beep()
                        ErrorProv.SetError(txtPrv, "No tiene asignada cuenta contable")
                        Inactivar_Insumo()
                        txtPrv.Focus()
                        Exit Sub
                    Else
                        ErrorProv.SetError(txtPrv, "")
                    End If
                End If
                ErrorProv.SetError(txtPrv, "")
                ' Asignar tipo de divisa inicial
                If Len(strCtaPrv2.Trim) = 0 Then
                    If Len(strCtaPrv3.Trim) = 0 Then
                        radP.Checked = True
                    Else
                        radE.Checked = True
                    End If
                Else
                    radD.Checked = True
                End If
                If staCnx = "1" Then
                    If davCdx.Count > 0 Then
                        bolDes = False
                        Asignar_StrCon()
                        Crear_PolizaContab()
                    End If
                End If
                ' Duplicate key is movement type, supplier and invoice joined with no separator,
                ' for example "1" + "00042" + "A123" gives "100042A123".
                strClave = strTipoMov & txtPrv.Text.Trim & txtFac.Text.Trim
                Leer_Doc()
                If bolExisteDoc = True Then
                    MessageBox.Show("La factura " & txtFac.Text.Trim & ", del proveedor" & Chr(13) & _
                    txtPrv.Text.Trim & " " & lblPrv.Text.Trim & Chr(13) & _
                    "ya existe en la Base de Datos.", "Alta no autorizada", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' A duplicate resets the form and sets bolStaErr, and the item controls stay
                    ' locked.
                    Iniciar_Forma()
                    bolStaErr = True
                    Exit Sub
                Else
                    ActivarInactivar_Insumo(True)
                    Focus_Insumo()
                End If
                ' With flag 45 on, the supplier's IVA table overrides the default. The assignment
                ' can fire txtTabIva_TextChanged, which moves focus to the exchange rate after
                ' Focus_Insumo already ran.
                If Mid(modVecCom, 45, 1) = "1" Then
                    txtTabIva.Text = strIvaZon
                End If
                ' The invoice-type choice is locked once a supplier is accepted.
                fraTipFac.Enabled = False
            End If
        End If
    End Sub

    Private Sub txtPrv_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrv.LostFocus
        If Len(txtPrv.Text) <> 0 Then
            ' Pads to five digits, so "42" becomes "00042". A code longer than five makes StrDup
            ' raise an exception, because this handler has no catch.
            txtPrv.Text = StrDup(5 - Len(txtPrv.Text), "0") & txtPrv.Text
        End If
    End Sub

#End Region

    ''' <summary>
    ''' A date change also refreshes the due-days display, but only inside the accounting-mode
    ''' branch with rows present.
    ''' </summary>
    Private Sub dtpFec_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpFec.ValueChanged
        If staCnx = "1" Then
            If davCdx.Count > 0 Then
                bolDes = False
                Asignar_StrCon()
                Crear_PolizaContab()
                Exhibe_DiasCad()
            End If
        End If
    End Sub

End Class
