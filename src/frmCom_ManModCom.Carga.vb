' Runs the purchase-invoice editing form. Load connects to Contabilidad and Cxp, reads parameters,
' prepares the item grid and the CFD folders, and locks the header fields until a document is
' consulted. Consultar_Facturas loads the document for modClave into davCdx, totals it, then reads
' or builds the accounting poliza and limits dtpFec to the working month. Field handlers check
' keyed codes, pad them with zeros and move focus through txtAlm, txtTipIns, txtIns, txtCan and
' txtUni. When a header value changes while lines exist and staCnx is "1", handlers set bolDes and
' strCon and then call Crear_PolizaContab, so the poliza follows the invoice.
Option Strict Off
Option Explicit On
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports ActualizaSsKey.clsActualizaSsKey
Imports InstServSierra.frmSierra
Imports InstServSierra.claseLogoSierra
Imports InstServSierra.claseResizeForm

Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: both connections and Inicializar_Campos run before bLoad is set to
    ''' False, and most change handlers below act only while bLoad is False. The header controls and
    ''' frames are then disabled, so entry can only continue once Consultar_Facturas enables them.
    ''' </summary>
    Private Sub frmCom_Compras_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '-----------------------------------------------------------------------------------
        'F830717
        Dim ClsResizeForm As claseResizeForm
        '0.Local, 1.Svr, 2.Prueba
        '-----------------------------------------------------------------------------------
        modClaveAlm = ""
        ' The four module keys are cleared so nothing left from an earlier use of the form carries
        ' into this one.
        modClaveIva = ""
        modClavePrv = ""
        modClaveIns = ""
        Msg_Error()
        Conexion_a_Contabilidad()
        Conexion_a_Cxp()
        Inicializar_Campos()
        bLoad = False
        Exhibe_Parametros()
        Carga_FormatoCdx()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        lblNomMes.Text = modNomMes
        Rango_Fecha()
        grdCdx2.CaptionBackColor = System.Drawing.Color.Orange
        ' Left-pads the month to two characters, so "7" becomes "07" and "11" stays "11" because
        ' StrDup(0, ...) adds nothing.
        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim
        cmbTip.SelectedIndex = 0
        cmbTip.Enabled = False
        txtFac.Enabled = False
        txtPrv.Enabled = False
        fra1.Enabled = False
        fra2.Enabled = False
        '-------------------------------------------------------------------------
        Carga_controles()
        Autoriza_Opciones()
        ' cmbTip is set again after Carga_controles and Autoriza_Opciones, so it ends at index 0
        ' and disabled whatever those calls did to it.
        cmbTip.SelectedIndex = 0
        cmbTip.Enabled = False
        '-------------------------------------------------------------------------
        If staCnx = "1" Then												'Contabilidad?
            ' The poliza type is checked only when staCnx is "1", the same flag that gates every
            ' Crear_PolizaContab call in this class.
            Validar_TipoDePoliza()
        End If
        '-------------------------------------------------------------------------
        If (Mid(modVecCom, 53, 1) = "1") Then   'Usa Descuentos? - 20130409
            ' fraDesc is shown or hidden from a single flag character of modVecCom, position 53;
            ' any value other than "1" hides it.
            fraDesc.Visible = True
        Else
            fraDesc.Visible = False
        End If
        Determinar_SelFletes()
        '-------------------------------------------------------------------------
        If staCnxCxp <> "1" Then
            ' With no Cxp connection, a credit purchase can't be recorded, so chkCre is forced off
            ' and locked.
            chkCre.Checked = False
            chkCre.Enabled = False
        End If
        '-------------------------------------------------------------------------
        'TRAE CARPETAS DE ARCHIVOS CFD PARA INTEGRAR LA IMPORTACION VIA EXCEL. F101103
        Select Case modCnx
            ' For modCnx 0 or 2 the folders sit on the drive of the current directory: with CurDir
            ' "D:\App" the purchase path starts "D:\SierraDocs\FE\Compras\Cfd\", followed by
            ' modAno. Any other modCnx value leaves both paths unchanged.
            Case 0, 2
                strPathCfdCom = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Compras\Cfd\" & modAno
                strPathCfdVta = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Ventas\Cfd\" & modAno
            Case 1
                ' For modCnx 1 the same folders are reached through a UNC path on the server named
                ' by modNomSvrSql, so every client resolves the same files.
                strPathCfdCom = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Compras\Cfd\" & modAno
                strPathCfdVta = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Ventas\Cfd\" & modAno
        End Select
        '-------------------------------------------------------------------------
        If (Mid(modVecCom, 96, 1) = "1") Then
            '"1", indica que se usa el tipo de factura de regularización  20160528
            fraTipFac.Visible = True
            ' When the regularization flag is on, the frame is shown but cmbTipoFac stays
            ' read-only. The Else branch hides the frame entirely.
            cmbTipoFac.Enabled = False
        Else
            fraTipFac.Visible = False
        End If
        ' mMesAud holds one character per month, indexed by dtpFec's month; for June, character 6
        ' is tested. Here it only warns, and loading continues.
        If Mid(mMesAud, dtpFec.Value.Month, 1) = "1" Then
            Beep()
            Windows.Forms.MessageBox.Show("AVISO: El mes está auditado.  " & vbCr & "No se permite registrar movimientos.", "Mes auditado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        '--------------------------------------------------------------------------
        'F830727
        ClsResizeForm = New claseResizeForm
        ' claseResizeForm reads the grid to scale from the shared field mGrd, so mGrd must be set
        ' before each ResizeGrid call.
        ClsResizeForm.ResizeForm(Me, mWidht, mHeight)
        mGrd = grdCdx
        ClsResizeForm.ResizeGrid()
        mGrd = grdCdx2
        ClsResizeForm.ResizeGrid()
        Me.CenterToScreen()
        '-------------------------------------------------------------------------
        'F830701
        Dim claseLogo As InstServSierra.claseLogoSierra
        claseLogo = New claseLogoSierra
        ' clase_ExhibeLogo must run before clase_picLogo1c and clase_icon are read below.
        claseLogo.clase_ExhibeLogo()
        '-------------------------------------------------------------------------
        'F830701
        Try
            ' A failure while loading the logo or icon is swallowed, so the form still opens
            ' without them.
            PicLogo.Image = claseLogo.clase_picLogo1c
        Catch msj As Exception 'F830714
        End Try
        '-------------------------------------------------------------------------
        'F830701
        Try
            Me.Icon = claseLogo.clase_icon
        Catch msj As Exception 'F830714
        End Try
        '-------------------------------------------------------------------------
        txtFac.Focus()
    End Sub

    Private Sub frmCom_Compras_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
    End Sub

    ''' <summary>
    ''' When modClave is empty nothing is read, but execution still reaches the date-range block at
    ''' the end, so dtpFec is limited to its current month either way.
    ''' </summary>
    Private Sub Consultar_Facturas()
        '-----------------------------------------------------------------------
        If modClave = "" Then
            txtTipIns.Focus()
        Else
            ' Frames and controls are enabled only on this path, because Load left them disabled.
            fra1.Enabled = True 'F830223
            fra2.Enabled = True 'F830223
            ActivarInactivar_controles(True) 'F990616
            ' strClave carries the key to the read routines; Carga_RegsFactura filters vwMov by it
            ' as well.
            strClave = modClave
            Rango_Fecha()
            Leer_Factura()
            Leer_Cdx()
            If radD.Checked Then
                ' Amounts are converted after the lines are read and before Calcula_total, so the
                ' totals come out in the displayed currency.
                Convierte_a_Dolares2()
            End If
            Calcula_total()
            txtFac.Enabled = False
            txtPrv.Enabled = False
            If davCdx.Count > 0 Then
                ' Saving is allowed only when the document has at least one line.
                ActivarInactivar_Grabar(True) 'F900322
            Else
                ActivarInactivar_Grabar(False) 'F900322
            End If
            If staCnx = "1" Then
                ' Under Option Strict Off, a non-zero Len counts as True. An existing poliza key
                ' means the stored poliza is read with bolPol False; with no key a new poliza is
                ' built.
                If Len(modClavePol) Then
                    bolPol = False 'F820214
                    Leer_Pol()
                    Calcula_total2()
                Else
                    Crear_PolizaContab()
                End If
            End If
            ' The audit check applies only when mIntCnt is 1, and it uses modVecAud, one character
            ' per month. An audited month cancels the edit, clears the entry fields, reopens
            ' txtFac and txtPrv, and exits before the date limits are set.
            If mIntCnt = 1 Then
                If Mid(modVecAud, Month(dtpFec.Value.Date), 1) = "1" Then
                    Beep()
                    MessageBox.Show("El mes " & StrDup(2 - Len(Month(dtpFec.Value).ToString), "0") & Month(dtpFec.Value).ToString & " está auditado." & Chr(13) & _
                                            "Si hay conexión a la Base de Datos, " & Chr(13) & _
                                            "pero no se permite modificar movimientos porque" & Chr(13) & _
                                            "el mes contable está auditado.", "Movimiento no autorizado", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Proceso_cancelar()
                    txtIva.Text = ""
                    txtDescuento.Text = ""
                    If staCnx = "1" Then Carga_FormatoGrid2() 'F810901
                    txtFac.Enabled = True
                    txtPrv.Enabled = True
                    txtAlm.Text = ""
                    lblAlm.Text = ""
                    fra1.Enabled = False
                    fra2.Enabled = False
                    txtFac.Focus()
                    Exit Sub
                Else
                    txtTipIns.Focus()
                End If
            Else
                txtTipIns.Focus()
            End If
        End If
        '-----------------------------------------------------------------------
        intMes = Month(dtpFec.Value)
        ' strMesOpe gets the same two-digit padding as modMesOpe in Load, so month 3 becomes "03".
        strMesOpe = StrDup(2 - Len(intMes.ToString.Trim), "0") & intMes.ToString.Trim 'F140612
        Calcular_UltDia()
        ' The limits are first widened to a very wide range, because DateTimePicker throws when a
        ' new MinDate is above the current MaxDate or the reverse. Then the range is narrowed to
        ' day 1 through UltDia of intMes in modAno, for example days 1 to 29 when Calcular_UltDia
        ' gives 29.
        dtpFec.MinDate = New Date(2000, 1, 1)
        dtpFec.MaxDate = New Date(2099, 12, 31)
        dtpFec.MinDate = New Date(modAno, intMes, 1)
        dtpFec.MaxDate = New Date(modAno, intMes, UltDia)
        '-----------------------------------------------------------------------
        txtFac.Enabled = False
        txtPrv.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills datCdxIns and davCdxIns with every vwMov row whose aCve equals strClave.
    ''' </summary>
    Private Sub Carga_RegsFactura()
        Try
            'F901022
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            strCdxIns = "SELECT * " &
                        "FROM vwMov " &
                        "WHERE aCve = @aCve" 'F851126
            dapCdxIns.SelectCommand = New SqlClient.SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            ' A Nothing key is sent as an empty string, so the parameter always has a value.
            dapCdxIns.SelectCommand.Parameters.AddWithValue("@aCve", If(strClave, ""))
            'F801008
            dapCdxIns.SelectCommand.CommandTimeout = mTimeOut 'F801008
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tabCdxIns")
            ' datCdxIns and davCdxIns both point at the same filled table: the first is the table
            ' itself, the second its DefaultView. If Fill fails, the error is shown and both keep
            ' whatever they held before.
            datCdxIns = dasCdxIns.Tables("tabCdxIns")
            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tabCdxIns").DefaultView
            End If
        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub

    Private Sub btnBorrar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBorrar.Click
        ' With no current row (index -1), nothing is deleted, but bolNuevoCdx is still set at the
        ' end.
        If grdCdx.CurrentRowIndex <> -1 Then
            ' The row is deleted by grid row index, which assumes the grid shows davCdx in the
            ' same order. The cursor leaves it first: Mono's DataGrid keeps a deleted current row.
            Dim intRen As Integer = grdCdx.CurrentRowIndex
            grdCdx.CurrentRowIndex = 0
            ' Deleting through the DataView marks the row in the underlying table, and
            ' davCdx.Count drops immediately, which decides the branch below.
            davCdx.Delete(intRen)
            If davCdx.Count > 0 Then
                ' bolCalcIva is raised before Calcula_total so the remaining lines are retotalled,
                ' and then the external total is recalculated.
                bolCalcIva = True
                Calcula_total()
                Calcula_TotalExt()
                btnBorrar.Visible = False
                btnGrabar.Visible = False
                Inicializar_Insumo()
                ActivarInactivar_Grabar(True)
                ActivarInactivar_Desc(True)
                grdCdx.CurrentRowIndex = 0
                txtTipIns.Focus()
            Else
                ' The last line is gone, so the grid format is reloaded and the save and discount
                ' buttons follow the count it leaves. The totals labels, the second grid and the
                ' item fields are then cleared.
                Carga_FormatoCdx()
                If davCdx.Count > 0 Then 'F900322
                    ActivarInactivar_Grabar(True) 'F900322
                    ActivarInactivar_Desc(True)
                Else
                    ActivarInactivar_Grabar(False) 'F900322
                    ActivarInactivar_Desc(False)
                End If
                If staCnx = "1" Then Carga_FormatoGrid2() 'F810901
                lblSub.Text = ""
                txtIva.Text = "" 'F100104
                lblTot.Text = ""
                lblDebe.Text = ""
                lblHaber.Text = ""
                lblReg2.Text = ""
                lblDls.Text = "" 'F140619
                Inicializar_SubDot()
                Limpiar_Insumo()
                btnBorrar.Visible = False
                btnGrabar.Visible = False
                btnLimpiar.Visible = False
                txtTipIns.Focus()
            End If
        End If
        ' After any delete, the next item entry is marked as a new line rather than an edit.
        bolNuevoCdx = True
    End Sub

    ''' <summary>
    ''' Enables or disables the concept tool button together with the save state, so the poliza
    ''' concept is editable only while lines exist.
    ''' </summary>
    Private Sub ActivarInactivar_Desc(ByVal bolValor As Boolean)
        ConceptoToolStripButton.Enabled = bolValor
    End Sub

    Private Sub btnLimpiar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnLimpiar.Click
        'F950506
        Limpiar_Insumo()
    End Sub

    Private Sub btnGrabar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnGrabar.Click
        ' Under Option Strict Off, assigning the text converts it to a decimal. Non-numeric or
        ' empty text throws and is caught, so the value becomes 0; "abc" therefore stores 0. Both
        ' Catch clauses reuse the one variable msj.
        Dim msj As Exception
        Try
            decCan = txtCan.Text
        Catch msj
            decCan = 0
        End Try
        Try
            decUni = txtUni.Text
        Catch msj
            decUni = 0
        End Try
        ' bolCalcIva is set before Proceso_BorraModifica so that the edited line's tax is
        ' recalculated.
        bolCalcIva = True
        Proceso_BorraModifica()
        ActivarInactivar_Grabar(True) 'F900322
        If davCdx.Count > 0 Then
            ' The grid cursor goes back to the first row after the edit, and only when rows
            ' remain.
            grdCdx.CurrentRowIndex = 0 'F701010
        End If
        txtUni.Enabled = False 'F880208
        txtTipIns.Focus()
    End Sub

    Private Sub txtAlm_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAlm.TextChanged
        ' Work starts only when the code reaches MaxLength, whether typed or padded by the Enter
        ' handler below.
        If Len(txtAlm.Text) = txtAlm.MaxLength Then
            Proceso_claveAlm()
            If staCnx = "1" Then 'F810805
                If davCdx.Count > 0 Then
                    ' bolDes False with Asignar_StrCon sets up the default poliza concept.
                    ' btnDes_Click is the one place here that sets bolDes True, with the typed
                    ' text in strCon.
                    bolDes = False
                    Asignar_StrCon() 'F920120
                    Crear_PolizaContab()
                End If
            End If
            txtAlm.Enabled = True
            txtPrv.Enabled = False '990528
            txtFac.Enabled = False
            txtTipIns.Enabled = True
            txtIns.Enabled = True
            txtTipIns.Focus()
        End If
    End Sub

    Private Sub txtAlm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAlm.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Empty or zero input, Val of "000" or "abc", is rejected and the field cleared.
            ' Otherwise the code is left-padded to three characters, so "7" becomes "007"; if
            ' MaxLength is 3, that padding fires TextChanged.
            If (Len(txtAlm.Text) = 0) Or (Val(txtAlm.Text) = 0) Then
                txtAlm.Text = ""
                txtAlm.Focus()
            Else
                txtAlm.Text = StrDup(3 - Len(txtAlm.Text), "0") & txtAlm.Text
            End If
        End If
    End Sub

    Private Sub txtAlm_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAlm.KeyPress
        ' Enter, Tab and Esc are swallowed here because KeyDown acts on Enter. All other keys must
        ' be digits or control keys such as Backspace.
        If eventArgs.KeyChar = ControlChars.Cr Or eventArgs.KeyChar = ControlChars.Tab Or eventArgs.KeyChar = Chr(27) Then
            eventArgs.Handled = True
        Else
            If Not (Char.IsNumber(eventArgs.KeyChar) Or Char.IsControl(eventArgs.KeyChar)) Then
                eventArgs.Handled = True
            End If
        End If
    End Sub

    Private Sub chkIva_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkIva.CheckedChanged
        ' A checked chkIva means no IVA table: the code and percentage are cleared and txtTabIva
        ' is locked. Unchecking it restores the default code from character 2 of modVecCom, or "1"
        ' if that character is empty.
        If bLoad = False Then
            If chkIva.Checked = True Then
                txtTabIva.Text = ""
                lblIva.Text = ""
                txtTabIva.Enabled = False
                lblPorIva.Text = ""
            Else
                txtTabIva.Enabled = True
                'UPGRADE_WARNING: Es posible que el almacenamiento y el uso de '1' para el valor predeterminado 'txtTabIva' del control de matriz puedan generar un comportamiento inesperado. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6A-8739-95B1F67D8046"'
                txtTabIva.Text = Mid(modVecCom, 2, 1)
                'UPGRADE_WARNING: Es posible que el almacenamiento y el uso de '1' para el valor predeterminado 'txtTabIva' del control de matriz puedan generar un comportamiento inesperado. Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6A-8739-95B1F67D8046"'
                If Len(txtTabIva.Text) = 0 Then txtTabIva.Text = "1"
            End If
            ' Leer_Iva runs in both cases and leaves the rate in decPiv, which is shown with four
            ' decimals: a decPiv of 16 shows "16.0000". Lines already entered are retotalled with
            ' it.
            Leer_Iva()
            lblPorIva.Text = Format(decPiv, "#0.0000")
            If davCdx.Count > 0 Then
                Calcula_total()
                Calcula_TotalExt()
            End If
        End If
    End Sub

    Private Sub txtTabIva_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTabIva.LostFocus
        ' Leaving an empty field falls back to table "1" before the rate is read.
        If Len(txtTabIva.Text) = 0 Then txtTabIva.Text = "1"
        Leer_Iva()
    End Sub

    Private Sub txtTabIva_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTabIva.TextChanged
        If bLoad = False Then
            ' The rate is re-read only once the code reaches MaxLength. Then existing lines are
            ' retotalled and focus moves on to txtTca.
            If Len(txtTabIva.Text) = txtTabIva.MaxLength Then
                Leer_Iva()
                lblPorIva.Text = Format(decPiv, "#0.0000")
                If davCdx.Count > 0 Then
                    Calcula_total()
                    Calcula_TotalExt()
                End If
                txtTca.Focus()
            End If
        End If
    End Sub

    Private Sub btnDes_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnDes.Click
        'F-950818
        If Len(txtDes.Text.Trim) = 0 Then
            Beep()
            ErrorProv.SetError(txtDes, "Debe indicar una descripción")
            txtDes.Focus()
            Exit Sub
        End If
        '----------------------------------------------------------------------------
        If staCnx = "1" Then
            If davCdx.Count > 0 Then  'F920606
                ' bolDes True with the typed text in strCon makes the poliza use this description
                ' instead of the one Asignar_StrCon would set.
                bolDes = True
                strCon = txtDes.Text.Trim
                txtTipIns.Focus()
                Crear_PolizaContab()
            End If
            '-------------------------------
        End If
        '-------------------------------
        btnDes.Visible = False
        txtDes.Visible = False
        ActivarInactivar_Grabar(True) 'F900322
        '--------------------------------------------------------------------------
        ErrorProv.SetError(txtDes, "")
    End Sub

    Private Sub txtTca_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTca.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            txtTipIns.Focus()
        End If
    End Sub

    Private Sub txtTca_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTca.KeyPress
        ' Same key filter as txtCan: digits, '.', '-' and control keys only. Enter, Tab and Esc
        ' are swallowed.
        If eventArgs.KeyChar = ControlChars.Cr Or eventArgs.KeyChar = ControlChars.Tab Or eventArgs.KeyChar = Chr(27) Then
            eventArgs.Handled = True
        Else
            If Not (Char.IsNumber(eventArgs.KeyChar) Or Char.IsControl(eventArgs.KeyChar) Or eventArgs.KeyChar = "."c Or eventArgs.KeyChar = "-"c) Then
                eventArgs.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTca_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTca.LostFocus
        Try
            ' Normalizes the rate to five decimals, so "17.5" becomes "17.50000". Empty or
            ' unparseable text falls back to 1.00000 before Tipo_de_Cambio reads it.
            txtTca.Text = Format(CDec(txtTca.Text), "###0.00000")
        Catch ex As Exception
            txtTca.Text = Format(1, "###0.00000")
        End Try
        Tipo_de_Cambio()
        If staCnx = "1" Then 'F810806
            If davCdx.Count > 0 Then
                ' The concept is reset only in dollars mode. No Crear_PolizaContab call follows
                ' here, unlike the other header handlers.
                If radD.Checked = True Then 'F860619
                    bolDes = False 'F810805
                    Asignar_StrCon() 'F920120
                End If
            End If
        End If
        txtTipIns.Focus()
    End Sub


    ''' <summary>
    ''' CheckedChanged fires for the button losing the check as well as for the one gaining it. The
    ''' Else branch handles the losing side by showing amounts for whichever sibling is checked.
    ''' </summary>
    Private Sub radP_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles radP.CheckedChanged
        If bLoad = False Then
            If radP.Checked = True Then
                ' ValidaCtaContab must pass before switching currency. When it fails, focus goes
                ' to txtIns and no amounts or poliza are changed.
                If ValidaCtaContab() Then
                    ErrorProv.SetError(txtAlm, "")
                    ErrorProv.SetError(txtFac, "")
                    ErrorProv.SetError(txtPrv, "")
                    Exhibe_Pesos()
                    '-------------------------------------------------------------------------------------
                    If staCnx = "1" Then
                        '----------------------------------------------------------------------------
                        If davCdx.Count > 0 Then  'F920606
                            '----------------------------------------------------------------->>>
                            bolDes = False    'F-950613
                            ' The concept is reset and the poliza rebuilt so its amounts follow
                            ' the new currency. This runs only with lines present and staCnx "1".
                            Asignar_StrCon() 'F920120
                            Crear_PolizaContab()
                        End If
                        '-------------------------------
                    End If
                    '-------------------------------------------------------------------------------------
                Else
                    txtIns.Focus()
                End If
            Else
                ' The losing radP shows dollars if radD is checked; otherwise euros.
                If radD.Checked = True Then 'DOLARES
                    Exhibe_Dolares()
                Else
                    Exhibe_Euros()
                End If
            End If
        End If
    End Sub

    Private Sub radD_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles radD.CheckedChanged
        If bLoad = False Then
            If radD.Checked = True Then
                ' Same pattern as radP: validate, clear the header errors, redisplay in dollars,
                ' then rebuild the poliza when lines exist.
                If ValidaCtaContab() Then
                    ErrorProv.SetError(txtAlm, "")   'F950523
                    ErrorProv.SetError(txtFac, "")   'F950523
                    ErrorProv.SetError(txtPrv, "")   'F950523
                    Exhibe_Dolares()
                    '-------------------------------------------------------------------------------------
                    If staCnx = "1" Then
                        '----------------------------------------------------------------------------
                        If davCdx.Count > 0 Then  'F920606
                            '----------------------------------------------------------------->>>
                            bolDes = False               'F-950613
                            Asignar_StrCon() 'F920120
                            Crear_PolizaContab()
                        End If
                        '--------------------------------------------------------
                    End If
                    '-------------------------------------------------------------------------------------
                Else
                    txtIns.Focus() 'F900404
                End If
            Else
                ' The losing radD falls back to pesos if radP is checked; otherwise euros.
                If radP.Checked = True Then 'F830309
                    Exhibe_Pesos()
                Else
                    Exhibe_Euros()
                End If
            End If
        End If
    End Sub

    Private Sub radE_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles radE.CheckedChanged
        If bLoad = False Then
            If radE.Checked = True Then
                ' Same validation and poliza rebuild as the other two currency buttons, for euros.
                If ValidaCtaContab() Then
                    ErrorProv.SetError(txtAlm, "")   'F950523
                    ErrorProv.SetError(txtFac, "")   'F950523
                    ErrorProv.SetError(txtPrv, "")   'F950523
                    Exhibe_Euros()
                    ''-------------------------------
                    If staCnx = "1" Then 'F810806
                        '----------------------------------------------------------------------------
                        If davCdx.Count > 0 Then  'F920606
                            '----------------------------------------------------------------->>>
                            bolDes = False      'F-950613
                            Asignar_StrCon() 'F920120
                            Crear_PolizaContab()
                        End If
                        '-------------------------------
                    End If
                Else
                    txtIns.Focus() 'F900404
                End If
            Else
                ' The losing radE shows pesos if radP is checked; otherwise dollars.
                If radP.Checked = True Then 'F830309
                    Exhibe_Pesos()
                Else
                    Exhibe_Dolares()
                End If
            End If
        End If
    End Sub

    Private Sub txtFac_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFac.LostFocus
        ' The invoice number feeds the poliza, so leaving the field rebuilds it whenever lines
        ' exist and staCnx is "1".
        ErrorProv.SetError(txtFac, "") 'F110318
        If staCnx = "1" Then 'F810806
            If davCdx.Count > 0 Then
                bolDes = False
                Asignar_StrCon() 'F920120
                Crear_PolizaContab()
            End If
        End If
    End Sub

    Private Sub txtPrv_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrv.TextChanged
        If bLoad = False Then
            ' Reaching MaxLength jumps straight to txtTipIns without waiting for Enter.
            If Len(txtPrv.Text) = txtPrv.MaxLength Then
                txtTipIns.Focus() 'F830112
            End If
        End If
    End Sub


    Private Sub txtPrv_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrv.LostFocus
        ' A non-zero Len counts as True. The code is left-padded to five characters, so "42"
        ' becomes "00042", before Leer_Prv reads the record and sets bolExistePrv.
        If Len(txtPrv.Text) Then
            txtPrv.Text = StrDup(5 - Len(txtPrv.Text), "0") & txtPrv.Text
            Leer_Prv()
            ' When the account check fails, focus stays on txtPrv and nothing else runs.
            If ValidaCtaProv() = False Then
                txtPrv.Focus()
                Exit Sub
            End If
            If bolExistePrv = True Then
                ErrorProv.SetError(txtPrv, "") 'F110318
                '---------------------------------------------------------------------------
                If staCnx = "1" Then 'F810806
                    If davCdx.Count > 0 Then  'F920606
                        '-----------------------------------------------------------
                        bolDes = False 'F900530
                        Asignar_StrCon() 'F920120
                        Crear_PolizaContab()
                    End If
                End If
                '-----------------------------------------------
                txtTipIns.Focus() 'F830117
            End If
        End If
    End Sub

    Private Sub dtpFec_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles dtpFec.ValueChanged
        If bLoad = False Then
            If staCnx = "1" Then 'F810806
                If davCdx.Count > 0 Then  'F920606
                    '----------------------------------------------------------------->>>
                    bolDes = False
                    Asignar_StrCon() 'F920120
                    bolPol = True    'F820307
                    Crear_PolizaContab()
                End If
            End If
        End If
    End Sub

    Private Sub txtTipIns_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTipIns.TextChanged
        'F950802
        If Len(txtTipIns.Text) = txtTipIns.MaxLength Then
            ' Only type values 0, 1 and 3 are accepted; "2" or "9" raise the error. Val reads a
            ' non-numeric code as 0, which is accepted.
            Select Case Val(txtTipIns.Text)
                Case 0, 1, 3
                Case Else
                    Beep()
                    ErrorProv.SetError(txtTipIns, "Tipo de insumo inválido") '950802
                    ' The GoTo jumps past the error-clear and the focus move, so a rejected type
                    ' keeps focus and its error marker.
                    txtTipIns.Focus()
                    'UPGRADE_WARNING: La expresión GoTo no es válida en Visual Basic .NET y se ha cambiado a "GoTo LineCycleExitPoint". Haga clic aquí para obtener más información: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="218C94DA-57F6-48E7-8C5A-DC932B593FF3"'
                    GoTo LineCycleExitPoint
            End Select
            '----------------------------------------------------------------------------
            ErrorProv.SetError(txtTipIns, "")
            txtIns.Focus()
        End If
        '----------------------------------------------------------------------------
LineCycleExitPoint:
    End Sub

    Private Sub txtTipIns_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTipIns.KeyDown
        'F121214
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            txtIns.Focus()
        End If
    End Sub

    Private Sub txtTipIns_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTipIns.KeyPress
        'F121214
        If eventArgs.KeyChar = ControlChars.Cr Or eventArgs.KeyChar = ControlChars.Tab Or eventArgs.KeyChar = Chr(27) Then
            eventArgs.Handled = True
        Else
            If Not (Char.IsNumber(eventArgs.KeyChar) Or Char.IsControl(eventArgs.KeyChar)) Then
                eventArgs.Handled = True
            End If
        End If
    End Sub

    Private Sub txtIns_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtIns.TextChanged
        If Len(txtIns.Text) = txtIns.MaxLength Then
            ' Item codes are accepted only after ValidaCtaContab passes. Leer_Ins then sets
            ' bolExisteIns, which decides whether quantity entry opens.
            If ValidaCtaContab() Then
                ErrorProv.SetError(txtAlm, "")   'F990323
                ErrorProv.SetError(txtFac, "")   'F990323
                ErrorProv.SetError(txtPrv, "")   'F990323
                Leer_Ins() 'F950228
                If bolExisteIns = True Then
                    ErrorProv.SetError(txtIns, "") 'F121218
                    txtCan.Enabled = True 'F900404
                    ' Autoriza_Unitario runs once the item exists and txtCan is enabled.
                    Autoriza_Unitario() 'F830223 F900404
                    btnLimpiar.Visible = True 'F950506
                    txtCan.Focus() 'F900404
                Else
                    Beep()
                    ErrorProv.SetError(txtIns, "El insumo no existe") 'F950228
                    ' An unknown item locks both quantity and price, so no line can be registered
                    ' for it.
                    txtCan.Enabled = False 'F121218
                    txtUni.Enabled = False 'F121218
                    txtIns.Focus() 'F950505
                End If
            Else
                txtIns.Focus() 'F990323
            End If
        End If
    End Sub

    Private Sub txtIns_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            If Len(txtIns.Text) = 0 Then
                txtIns.Focus()
            Else
                ' Left-pads to five characters, so "123" becomes "00123". When that reaches
                ' MaxLength, TextChanged looks the item up.
                txtIns.Text = StrDup(5 - Len(txtIns.Text), "0") & txtIns.Text
            End If
        End If
    End Sub

    Private Sub txtIns_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtIns.KeyPress
        If eventArgs.KeyChar = ControlChars.Cr Or eventArgs.KeyChar = ControlChars.Tab Or eventArgs.KeyChar = Chr(27) Then
            eventArgs.Handled = True
        Else
            If Not (Char.IsNumber(eventArgs.KeyChar) Or Char.IsControl(eventArgs.KeyChar)) Then
                eventArgs.Handled = True
            End If
        End If
    End Sub

    Private Sub txtCan_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCan.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            Try
                ' Non-numeric text converts with an exception, which is caught and becomes 0. The
                ' value is then shown with four decimals, so "2.5" becomes "2.5000".
                decCan = txtCan.Text
            Catch ex As Exception
                decCan = 0
            End Try
            txtCan.Text = Format(decCan, "##0.0000").ToString
            ' Zero is refused, but any non-zero value is accepted, including negatives, since the
            ' key filter allows '-'.
            If decCan = 0 Then
                Beep()
                ErrorProv.SetError(txtCan, "Debe indicar un importe") 'F950228
                txtCan.Focus()
            Else
                ErrorProv.SetError(txtCan, "") 'F121218
                txtUni.Focus()
                '---------------------------------------------------------------
                'Soluciona cálculos para iva 0% en insumos y mp
                'F930330
                If Mid(modVecCom, 8, 1) = "0" Then 'F940119
                    ' When character 8 of modVecCom is "0", the tax rate is set and the line
                    ' registered right here on Enter, before any unit price is typed.
                    Definir_DecIvaIns() 'F940203
                    Proceso_Registrar()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets decIvaIns, the rate the line registration uses.
    ''' </summary>
    Private Sub Definir_DecIvaIns()
        'F940203
        If chkIva.Checked = False Then
            ' With chkIva unchecked, the rate is decPiv, the value Leer_Iva last read from the
            ' chosen IVA table.
            decIvaIns = decPiv
        Else
            ' With chkIva checked there is no table rate, so the rate comes from Leer_Costo_PorIva
            ' through decPorIva. cnnBDOpeCto is opened just for that call and closed and disposed
            ' right after.
            cnnBDOpeCto.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCto.Open()
            Leer_Costo_PorIva() 'F990413
            cnnBDOpeCto.Close()
            cnnBDOpeCto.Dispose()
            decIvaIns = decPorIva
        End If
    End Sub

    Private Sub txtCan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCan.KeyPress
        If eventArgs.KeyChar = ControlChars.Cr Or eventArgs.KeyChar = ControlChars.Tab Or eventArgs.KeyChar = Chr(27) Then
            eventArgs.Handled = True
        Else
            ' Digits, '.', '-' and control keys pass. Enter, Tab and Esc are swallowed because
            ' KeyDown handles Enter.
            If Not (Char.IsNumber(eventArgs.KeyChar) Or Char.IsControl(eventArgs.KeyChar) Or eventArgs.KeyChar = "."c Or eventArgs.KeyChar = "-"c) Then
                eventArgs.Handled = True
            End If
        End If
    End Sub
End Class
