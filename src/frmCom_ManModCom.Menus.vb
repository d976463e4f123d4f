Option Explicit On

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Sie.ServInterno.Comprobantes
Imports Sie.ServInterno.Conexiones

Partial Public Class frmCom_ManModCom

    Inherits System.Windows.Forms.Form

#Region "Menús contextuales: consultas y altas"
    ''' <summary>
    ''' The lookup form returns its choice in modClaveAlm, and an empty value means nothing was
    ''' chosen. modStaRep is set to 0 before each lookup dialog in this region.
    ''' </summary>
    Private Sub mnuConAlm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConAlm.Click
        modStaRep = 0
        Dim frmCA As New frmCom_ConsultaAlmacen
        frmCA.ShowDialog()
        ' Sin clave elegida, el foco regresa al almacén.
        If modClaveAlm = "" Then
            txtAlm.Focus()
        Else
            txtAlm.Text = modClaveAlm
            ' Proceso_claveAlm calls Leer_Almacen, which reads the key just put in txtAlm and
            ' fills lblAlm, strCtaAlm and strCta. So txtAlm must be set before this call.
            Proceso_claveAlm()
            txtTabIva.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The add form returns nothing here. Focus goes back to txtAlm so the new key can be typed or
    ''' looked up.
    ''' </summary>
    Private Sub mnuAltAlm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAltAlm.Click
        Dim frmAAl As New frmCom_AltaAlmacen
        frmAAl.ShowDialog()
        txtAlm.Focus()
    End Sub

    Private Sub mnuConIva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConIva.Click
        modStaRep = 0
        Dim frmCat As New frmCom_ConsultarIvas
        frmCat.ShowDialog()
        If modClaveIva = "" Then
            txtTabIva.Focus()
        Else
            txtTabIva.Text = modClaveIva
            ' Leer_Iva queries OpeIva with txtTabIva.Text, so the chosen key must be in the box
            ' first. It sets decPiv, lblIva and bolExisteIva.
            Leer_Iva()
            txtTca.Focus()
        End If
    End Sub

    Private Sub mnuAltIva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAltIva.Click
        Dim frmAAl As New frmCom_AltIva
        frmAAl.ShowDialog()
        txtTabIva.Focus()
    End Sub

    Private Sub mncPrv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mncPrv.Click
        modStaRep = 0
        Dim frmCP As New frmCom_ConsultaProveedores
        frmCP.ShowDialog()
        If modClavePrv = "" Then
            txtPrv.Focus()
        Else
            txtPrv.Text = modClavePrv
            ' Leer_Prv reads OpePrv by txtPrv.Text. It refreshes the supplier name, address, city,
            ' accounts and credit days that later steps and the invoice check in ValidaCampos use.
            Leer_Prv()
            ' Con renglones capturados se rehace la póliza con el proveedor elegido.
            If staCnx = "1" Then
                ' davCdx is only set once Carga_FormatoCdx has run. The accounting entry is
                ' rebuilt only when there is a connection flag of "1" and at least one captured
                ' row.
                If davCdx.Count > 0 Then
                    bolDes = False
                    Asignar_StrCon()
                    Crear_PolizaContab()
                End If
            End If
            txtPed.Focus()
        End If
    End Sub

    Private Sub mnuAltPrv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAltPrv.Click
        Dim frmAP As New frmCom_AltaProv
        frmAP.ShowDialog()
        txtPrv.Focus()
    End Sub

    Private Sub mnuConIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConIns.Click
        ' Sin tipo capturado la consulta abre en el tipo 4.
        If Len(txtTipIns.Text) = 0 Then
            modTip = 4
        Else
            ' Val reads leading digits and gives 0 when there are none. For example, "7" gives 7
            ' and "X" gives 0.
            modTip = Val(txtTipIns.Text)
        End If
        modStaRep = 0
        Dim frmCI As New frmCom_ConsultaInsumos
        frmCI.ShowDialog()
        If modClaveIns = "" Then
            txtIns.Focus()
        Else
            ' Al completar txtIns, su TextChanged lee el insumo.
            txtTipIns.Text = Mid(modClaveIns, 1, 1)
            txtIns.Text = Mid(modClaveIns, 2)
        End If
    End Sub

    Private Sub mnuAltIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAltIns.Click
        Cursor.Current = Cursors.WaitCursor
        ' La posición 47 decide la forma de alta de insumos.
        If Mid(modVecCom, 47, 1) = "1" Then
            Dim frmlAIMC As New frmCom_AltaInsMpCto
            frmlAIMC.ShowDialog()
        Else
            Dim frmAI As New frmCom_AltaInsMp
            frmAI.ShowDialog()
        End If
        Cursor.Current = Cursors.Default
        txtTipIns.Focus()
    End Sub
#End Region

#Region "Barra de herramientas"
    Private Sub ConceptoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConceptoToolStripButton.Click
        ' Muestra la captura del concepto de la aplicación contable; btnDes lo aplica y reactiva Grabar.
        txtDes.Text = strCon
        txtDes.Visible = True
        btnDes.Visible = True
        ActivarInactivar_Grabar(False)
        txtDes.Focus()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        ' Renglones de la factura como están grabados (vwMov).
        strClave = "0" & txtPrv.Text.Trim & txtFac.Text.Trim
        Carga_RegsFactura()
        If radP.Checked = True Then
            modMoneda = "PESOS"
        Else
            modMoneda = "DOLARES"
        End If
        ' These module-level values feed the report form. They must be set before it opens, and
        ' modRep 15 chooses the report.
        modDecIva = decTotIva
        modDecTca = decTca
        modDecPorcIva = decPiv
        modAloDes = lblAlm.Text.Trim
        modCc = If(chkCre.Checked, "CREDITO", "CONTADO")
        modStaRei = "R"
        mInf = 1
        mInfo = ""
        mTipFacRep = "0"
        modRep = 15
        modDataView = davCdxIns
        Dim x = New frmCom_ImpReportes
        x.ShowDialog()
        x.Dispose()
        Cursor.Current = Cursors.Default
        ' The report action is logged through Registra_seguridad only after the dialog is closed
        ' and disposed.
        strTipo = "R"
        strActividad = "Reporte: Compra , " & txtFac.Text & ", " & dtpFec.Text & txtPrv.Text & "  " & lblPrv.Text.Trim
        Registra_seguridad()
    End Sub
#End Region

#Region "Captura de importes"
    ''' <summary>
    ''' Lee el importe de la caja (0 si no es número) y le da formato; 1234.5 queda "1,234.50".
    ''' </summary>
    Private Function Leer_Importe(ByVal txtImp As TextBox) As Decimal
        Dim decImp As Decimal
        Try
            decImp = CDec(txtImp.Text)
        Catch ex As Exception
            decImp = 0
        End Try
        ' The box is rewritten even when parsing fails, so "abc" is shown as "0.00" and 0 is
        ' returned.
        txtImp.Text = Format(decImp, "#,##0.00")
        Return decImp
    End Function

    Private Sub txtUni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUni.KeyDown
        If e.KeyCode = Keys.Enter Then
            Try
                ' The text is converted implicitly, and any text that cannot be converted leaves
                ' 0.
                decUni = txtUni.Text
            Catch ex As Exception
                decUni = 0
            End Try
            ' Tipo_de_Cambio makes decTca at least 1. On a single-line If, both statements after
            ' Then run only when chkDls is checked. For example, 10.0000 at 20.00000 becomes
            ' 200.0000.
            Tipo_de_Cambio()
            ' Unitario capturado en dólares: se multiplica por el tipo de cambio.
            If chkDls.Checked Then decUni = decUni * decTca : txtUni.Text = Format(decUni, "#,##0.0000")
            ' Con la posición 16 en "0" no se registran precios en cero, salvo los comentarios.
            If strClaveIns <> modComent AndAlso Mid(modVecCom, 16, 1) = "0" AndAlso decUni = 0 Then
                ErrorProv.SetError(txtUni, "No se permite registrar precios en cero.")
                txtUni.Focus()
                Exit Sub
            End If
            ErrorProv.SetError(txtUni, "")
            ' Both calls run after decUni has its final value, converted or not.
            Definir_DecIvaIns()
            Proceso_Registrar()
        End If
    End Sub

    Private Sub txtIva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIva.KeyDown
        If e.KeyCode = Keys.Enter Then
            decTotIva = Leer_Importe(txtIva)
            ' El iva capturado se conserva: Calcula_total ya no lo suma por renglón.
            bolCalcIva = False
            ' When ValidaCtaContab fails, the amount is kept in decTotIva but the totals are not
            ' recomputed.
            If ValidaCtaContab() Then Calcula_total()
            txtIva.Focus()
        End If
    End Sub

    Private Sub txtIeps_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIeps.KeyDown
        If e.KeyCode = Keys.Enter Then
            decIeps = Leer_Importe(txtIeps)
            ' mdecIeps keeps a second copy of the same amount. Focus then moves to the tax box, as
            ' it does after a discount.
            mdecIeps = decIeps
            If ValidaCtaContab() Then Calcula_total()
            txtIva.Focus()
        End If
    End Sub

    Private Sub txtDescuento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescuento.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' El descuento va a la póliza (Crear_PolizaContab_Cuentas).
            decDescuento = Leer_Importe(txtDescuento)
            If ValidaCtaContab() Then Calcula_total()
            txtIva.Focus()
        End If
    End Sub

    Private Sub txtRetIsr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRetIsr.KeyDown
        If e.KeyCode = Keys.Enter Then
            decTotRetIsr = Leer_Importe(txtRetIsr)
            ' Con bolCalc en False, Calcular_Retenciones respeta lo capturado (salvo lo que el tipo pone en cero).
            bolCalc = False
            If ValidaCtaContab() Then Calcula_total()
            ' bolCalc returns to True so that later recalculations compute retentions again
            ' instead of keeping the typed amounts.
            bolCalc = True
            txtRetIva.Focus()
        End If
    End Sub

    Private Sub txtRetIva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRetIva.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The withheld tax follows the same steps as the income tax withholding above. Focus
            ' moves on to the type box to start a new line.
            decTotRetIva = Leer_Importe(txtRetIva)
            bolCalc = False
            If ValidaCtaContab() Then Calcula_total()
            bolCalc = True
            txtTipIns.Focus()
        End If
    End Sub

    Private Sub txtDsc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDsc.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Porcentaje que Proceso_Registrar descuenta del unitario.
            decDsc = Leer_Importe(txtDsc)
            ErrorProv.SetError(txtDsc, "")
            txtTipIns.Focus()
        End If
    End Sub

    ' Importes: sólo números, punto y signo, el mismo filtro que la cantidad (txtCan_KeyPress).
    Private Sub txtUni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUni.KeyPress
        ' The sender passed on is this box, so the shared filter acts on the key typed here.
        txtCan_KeyPress(sender, e)
    End Sub

    Private Sub txtIva_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIva.KeyPress
        txtCan_KeyPress(sender, e)
    End Sub

    Private Sub txtIeps_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIeps.KeyPress
        txtCan_KeyPress(sender, e)
    End Sub

    Private Sub txtDescuento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescuento.KeyPress
        txtCan_KeyPress(sender, e)
    End Sub

    Private Sub txtRetIsr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRetIsr.KeyPress
        txtCan_KeyPress(sender, e)
    End Sub

    Private Sub txtRetIva_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRetIva.KeyPress
        txtCan_KeyPress(sender, e)
    End Sub

    Private Sub txtDsc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDsc.KeyPress
        txtCan_KeyPress(sender, e)
    End Sub
#End Region

#Region "Folio fiscal"
    Private Sub txtUuid_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUuid.TextChanged
        ' ValidaCtaContab revisa mUuid, que sigue al folio capturado. Un folio distinto del elegido
        ' en los XML ya no es el de ese XML.
        mUuid = txtUuid.Text.Trim
        ' bolFolFis is only ever cleared here, never set. Typing the earlier folio back in does
        ' not mark it as chosen from the XML again.
        If mUuid <> strUuidAnt Then bolFolFis = False
    End Sub

    Private Sub txtUuid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUuid.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' El folio elegido de los XML debe coincidir en total y RFC con la factura.
            If bolFolFis AndAlso Not Validar_InfoUuid() Then Exit Sub
            txtTipIns.Focus()
        End If
    End Sub
#End Region

End Class
