' Handles the keyboard and menu events of a purchase invoice entry form. An item code typed in
' txtIns, read from a UPC, or picked in the item search dialog is looked up and checked against
' authorization and assignment rules. Quantity, unit price and tax rate are then captured and
' passed to Proceso_Registrar. Single characters of the shared string modVecCom, together with
' staCnx and modStaCnx, decide whether a keystroke registers a line at once or only moves focus to
' the next field. Lines live in davCdx; the delete, zero-cleanup and save handlers edit it and
' then rerun the totals and Verificar_Impresion. Menu items open modal dialogs that return their
' choice through module fields such as modClaveAlm, modClavePrv or modClaveIns, where an empty
' string means nothing was chosen.
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.ServiceModel
Imports System.IO ' Paraobtener texto de un archivo de texto (txt)
Imports System.Environment
Imports ServicioTimbrado.sscfdi
Imports System.Security.Cryptography.X509Certificates
Imports System.Management
Imports System.Text 'La utilizo para convertir una cadena en una secuencia de bytes.
Imports System.Security.Cryptography
Imports ZXing

Partial Public Class frmCom_Compras
    Inherits System.Windows.Forms.Form

#Region "Eventos"

    ''' <summary>
    ''' Runs the whole item lookup as soon as the code is complete. It is also reached indirectly
    ''' when txtIns_KeyDown pads the code or mnuConIns writes a chosen code into the box.
    ''' </summary>
    Private Sub txtIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIns.TextChanged

        ' Partial codes do nothing; the lookup fires only when the text length equals MaxLength,
        ' so typing each digit is ignored until the last one.
        If Len(txtIns.Text) = txtIns.MaxLength Then

            ' ValidaCtaContab gates everything else; when it returns False, focus stays on the
            ' item code and nothing is read.
            If ValidaCtaContab() = True Then

                ' The header fields' error marks are cleared here because reaching this point
                ' means the header passed ValidaCtaContab.
                ErrorProv.SetError(txtAlm, "")
                ErrorProv.SetError(txtFac, "")
                ErrorProv.SetError(txtPrv, "")

                'busco todos los datos del insumo
                Leer_Ins()
                ' Leer_Ins is expected to leave bolExisteIns and strNomIns set, and both are read
                ' right after it.
                lblIns.Enabled = True
                If bolExisteIns = True Then
                    'Checo que este autorizado el insumo
                    If Mid(strNomIns, 1, 1) = "*" Then
                        Beep()
                        MessageBox.Show("Insumo no autorizado...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)


                        Nuevo_Insumo()
                        Exit Sub
                    End If

                    ' The two assignment checks run only when modStaCnx is "1", and each is
                    ' switched on by its own character of modVecCom (positions 74 and 76). Failing
                    ' either one resets the item entry, hides the row buttons and leaves before
                    ' txtCan is enabled, so no quantity can be typed for that code.
                    If modStaCnx = "1" Then
                        If Mid(modVecCom, 74, 1) = "1" Then
                            'Si el insumo no está asignado, lo doy de alta y me regreso.
                            If Valida_Asignacion_Seleccion2() = False Then

                                Inicializar_Insumo()
                                btnBorrar.Visible = False
                                btnGrabar.Visible = False
                                btnLimpiar.Visible = False


                                Call ActivarInactivar_Grabar(True)
                                Call ActivarInactivar_Desc(True)
                                Call Focus_Insumo()

                                Exit Sub

                            End If
                        End If
                        If Mid(modVecCom, 76, 1) = "1" Then

                            'Validaciones para si está asignado o no.

                            If Valida_Asignacion_CtaInsumo() = False Then

                                Inicializar_Insumo()
                                btnBorrar.Visible = False
                                btnGrabar.Visible = False
                                btnLimpiar.Visible = False

                                Call ActivarInactivar_Grabar(True)
                                Call ActivarInactivar_Desc(True)
                                Call Focus_Insumo()


                                Exit Sub

                            End If

                        End If
                    End If

                    'Pongo en blanco los errores
                    ErrorProv.SetError(txtIns, "")

                    ' The quantity box is enabled only on this success path; the not-found branch
                    ' below disables it again.
                    txtCan.Enabled = True

                    Call Autoriza_Unitario()

                    'Dejo introducir algunos datos.
                    txtUpc.Visible = False
                    btnLimpiar.Visible = True

                    ' Character 77 of modVecCom decides whether the user stops at lblIns before
                    ' the quantity. Pressing Enter there (lblIns_KeyDown) then moves on to txtCan.
                    If Mid(modVecCom, 77, 1) = "1" Then
                        lblIns.Enabled = True
                        lblIns.Focus()
                    Else
                        lblIns.Enabled = False

                        txtCan.Focus()
                    End If

                Else

                    ' Unknown code: the quantity and price boxes are disabled so a line cannot be
                    ' captured against a code that was not found.
                    Beep()
                    'Mensaje de error
                    ErrorProv.SetError(txtIns, "El insumo no existe")
                    txtCan.Enabled = False
                    txtUni.Enabled = False
                    txtIns.Focus()

                End If

            Else
                txtIns.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Pads a short code with leading zeros on Enter, for example "42" becomes "00042". Setting
    ''' Text raises txtIns_TextChanged, which performs the lookup once the length matches MaxLength.
    ''' An empty box just keeps focus.
    ''' </summary>
    Private Sub txtIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyDown

        If e.KeyCode = Keys.Enter Then

            If Len(txtIns.Text) = 0 Then
                txtIns.Focus()
                Exit Sub
            Else
                txtIns.Text = StrDup(5 - Len(txtIns.Text), "0") & txtIns.Text
            End If

        End If

    End Sub

    ''' <summary>
    ''' When the current item is the comment item (strClaveIns equals modComent), both quantity and
    ''' price are enabled before moving to quantity.
    ''' </summary>
    Private Sub lblIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lblIns.KeyDown
        If e.KeyCode = Keys.Enter Then
            ErrorProv.SetError(lblIns, "")

            If strClaveIns = modComent Then
                txtCan.Enabled = True
                txtUni.Enabled = True
            End If

            txtCan.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Swallows the Enter, Tab and Escape characters so they are neither inserted nor beeped;
    ''' navigation is handled in KeyDown and KeyUp instead.
    ''' </summary>
    Private Sub lblIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lblIns.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Up arrow or Escape walks back from lblIns to the item type and code fields, re-enabling them
    ''' first.
    ''' </summary>
    Private Sub lblIns_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lblIns.KeyUp

        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then

            txtTipIns.Enabled = True
            txtIns.Enabled = True

            Call Focus_Insumo()

        End If

    End Sub

    ''' <summary>
    ''' Besides swallowing Enter, Tab and Escape, only digits and control characters such as
    ''' Backspace are accepted, matching the zero-padding in txtIns_KeyDown.
    ''' </summary>
    Private Sub txtIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIns.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' UPC entry path: the query is built in the shared field strUpc immediately before Existe_Upc,
    ''' which is followed by checks of bolExisteUpc and strNomIns.
    ''' </summary>
    Private Sub txtUpc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUpc.KeyDown

        If e.KeyCode = Keys.Enter Then
            strUpc = "SELECT * FROM OpeIns WHERE OpeIns_Upc = " & PreparaStr(txtUpc.Text)

            Existe_Upc()

            If bolExisteUpc = True Then

                'Chequeo que este autorizado el insumo
                If Mid(strNomIns, 1, 1) = "*" Then
                    Beep()
                    MessageBox.Show("Insumo no autorizado...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Else
                    ' When character 134 of modVecCom is "1", the user types the quantity by hand;
                    ' otherwise Registra_Upc registers the line directly from the scan.
                    ' txtCan_KeyDown reads the same character to decide whether to return to the
                    ' UPC box.
                    If Mid(modVecCom, 134, 1) = "1" Then
                        txtCan.Focus()

                    Else
                        Registra_Upc()

                    End If

                End If

            Else

                MessageBox.Show("No existe el código upc", "Status...", MessageBoxButtons.OK, MessageBoxIcon.Error)

                txtUpc.Focus()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Enter on the quantity either registers the line now (comment item, or no price requested) or
    ''' moves on to the price.
    ''' </summary>
    Private Sub txtCan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCan.KeyDown
        If e.KeyCode = Keys.Enter Then

            'Leo el valor en la variable double
            Try

                ' Implicit string-to-decimal conversion; empty or non-numeric text throws and the
                ' Catch turns it into 0, which the zero check below then rejects.
                decCan = txtCan.Text

            Catch ex As Exception

                decCan = 0

            End Try

            'Le doy formato
            txtCan.Text = Format(decCan, "##0.0000").ToString

            'Si esta registrando con código UPC
            If chkUpc.Checked = True Then

                ' In UPC mode without manual quantity, the first pass of a new document
                ' (bolNuevoCdx True) sends focus back to the UPC box instead of continuing.
                If Mid(modVecCom, 134, 1) <> "1" Then

                    If bolNuevoCdx = True Then

                        'Ponemos el enfoque de captura en el código UPC

                        txtUpc.Focus()
                        Exit Sub

                    End If

                End If

            End If

            'Pregunto si es comentario
            If strClaveIns <> modComent Then

                'Esto es para checar que no este en cero, ademas espero a su posicion definitiva
                If decCan = 0 Then

                    ' Zero quantity is refused for every item except the comment item, which skips
                    ' this check entirely.
                    Beep()
                    'Mensaje de error
                    ErrorProv.SetError(txtCan, "Debe indicar un importe")
                    txtCan.Focus()

                    Exit Sub

                Else

                    'Pongo los mensajes de error en blanco
                    ErrorProv.SetError(txtCan, "")

                    'se va a pedir unitario
                    txtUni.Focus()
                End If

            Else

                ''Registro cuando es comentario
                ''Defino cuanto de iva hay si se paga o no
                Call Definir_DecIvaIns(txtTipIns.Text & txtIns.Text)

                ' Comment items are registered right here, without a unit price, and the handler
                ' exits before the price-related steps.
                Call Proceso_Registrar()

                'Para pasar la interrupción del último que da enter.
                bolPos = True

                Exit Sub

            End If

            ' When character 8 of modVecCom is "0", no unit price is asked for and the line is
            ' registered with the quantity alone. Unlike the comment branch, execution continues
            ' and focus still moves to txtUni or txtUpc afterwards.
            If Mid(modVecCom, 8, 1) = "0" Then

                ''Registro cuando no se pide precio
                ''Defino cuanto de iva hay si se paga o no
                Call Definir_DecIvaIns(txtTipIns.Text & txtIns.Text)

                Call Proceso_Registrar()

                'Para pasar la interrupción del último que da enter.
                bolPos = True

            End If

            If chkUpc.Checked = False Then

                txtUni.Focus()

            Else

                txtUpc.Focus()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets decIvaIns, the tax rate for the line being registered. With chkIva unchecked, the
    ''' document-wide decPiv is used; otherwise the item's own rate is read through
    ''' Leer_Costo_PorIva into decPorIva. Callers pass type plus code, for example "4" &amp; "00042"
    ''' gives "400042". An empty key falls back to strClaveIns.
    ''' </summary>
    Private Sub Definir_DecIvaIns(Optional claveIns As String = "")

        If chkIva.Checked = False Then
            decIvaIns = decPiv
        Else
            If String.IsNullOrEmpty(claveIns) Then
                claveIns = strClaveIns
            End If
            Call Leer_Costo_PorIva(claveIns)
            decIvaIns = decPorIva
        End If

    End Sub

    ''' <summary>
    ''' Accepts digits, control keys, "." and "-" so that decimals and negative quantities can be
    ''' typed; Enter, Tab and Escape are swallowed.
    ''' </summary>
    Private Sub txtCan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCan.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter on the unit price converts it, applies the exchange rate when needed, checks for zero,
    ''' sets the line tax and registers the line.
    ''' </summary>
    Private Sub txtUni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUni.KeyDown

        If e.KeyCode = Keys.Enter Then

            'Leo el valor en la variable double
            Try

                decUni = txtUni.Text

            Catch ex As Exception

                decUni = 0

            End Try

            ' Tipo_de_Cambio runs before the conversion so that decTca is current; with chkDls
            ' checked, a price of 10 at a rate of 17.5 is registered as 175.
            Call Tipo_de_Cambio()

            If chkDls.Checked Then decUni = decUni * decTca

            'Pregunto si es comentario y que no permita registrar precios en cero.
            If strClaveIns <> modComent Then

                ' Zero prices are rejected only when character 16 of modVecCom is "0", and never
                ' for the comment item.
                If Mid(modVecCom, 16, 1) = "0" Then

                    If decUni = 0 Then
                        ErrorProv.SetError(txtUni, "No se permite registrar precios en cero.")
                        txtUni.Focus()

                        Exit Sub

                    End If
                End If

            End If

            ErrorProv.SetError(txtUni, "")

            'Defino cuanto de iva hay si se paga o no
            Call Definir_DecIvaIns(txtTipIns.Text & txtIns.Text)

            ' Definir_DecIvaIns must run first, because the line is registered with whatever
            ' decIvaIns holds at this moment.
            Call Proceso_Registrar()

        End If

    End Sub

    Private Sub txtUni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUni.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Manual tax amount: it is formatted, for example 1234.5 shows as "1,234.50", and the totals
    ''' are recalculated only if ValidaCtaContab passes. Focus stays on txtIva either way.
    ''' </summary>
    Private Sub txtIva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIva.KeyDown

        If e.KeyCode = Keys.Enter Then

            'Leo el valor en la variable double
            Try

                decIva = txtIva.Text

            Catch ex As Exception

                decIva = 0

            End Try

            'Le doy formato
            txtIva.Text = Format(decIva, "#,##0.00")

            If ValidaCtaContab() = True Then
                Call ReCalcular()
            End If

            txtIva.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Shared filter for the tax and both withholding boxes; it allows digits, control keys, "."
    ''' and "-".
    ''' </summary>
    Private Sub txtIva_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIva.KeyPress, txtRetIsr.KeyPress, txtRetIva.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub txtIeps_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIeps.KeyDown

        If e.KeyCode = Keys.Enter Then

            Call Proceso_Ieps()

        End If

    End Sub

    ''' <summary>
    ''' Shared by the Enter handler. The parsed value is copied into mdecIeps as well as decIeps,
    ''' and an unreadable entry becomes 0. After ReCalcular, focus moves to the tax box.
    ''' </summary>
    Private Sub Proceso_Ieps()

        'Leo el valor en la variable double
        Try

            decIeps = txtIeps.Text

        Catch ex As Exception

            decIeps = 0

        End Try

        mdecIeps = decIeps

        'Le doy formato
        txtIeps.Text = Format(decIeps, "#,##0.00")

        If ValidaCtaContab() = True Then
            Call ReCalcular()
        End If

        txtIva.Focus()

    End Sub

    Private Sub txtIeps_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIeps.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Discount amount: parsed with 0 on failure, formatted with two decimals, totals recalculated
    ''' when ValidaCtaContab passes, then focus goes to the tax box.
    ''' </summary>
    Private Sub txtDescuento_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDescuento.KeyDown

        If e.KeyCode = Keys.Enter Then

            'Leo el valor en la variable double
            Try

                decDescuento = txtDescuento.Text

            Catch ex As Exception

                decDescuento = 0

            End Try

            'Le doy formato
            txtDescuento.Text = Format(decDescuento, "#,##0.00")

            If ValidaCtaContab() = True Then
                Call ReCalcular()
            End If

            txtIva.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Shared filter for both discount boxes, with the same rules as the other amount fields.
    ''' </summary>
    Private Sub txtDescuento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescuento.KeyPress, txtDsc.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else
                e.Handled = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' Removes every line whose quantity is 0 or unreadable, except comment lines. Each Delete
    ''' shifts the indexes, so the For restarts from 0 after each removal. The While ends when a
    ''' full pass finishes, because intI then equals Count. Example: quantities [0, 3, 0] delete
    ''' index 0, then index 1, leaving [3]. An empty view skips the loop at once.
    ''' </summary>
    Private Sub Eliminar_InsumosCero() Handles EliminarToolStripButton1.Click

        Cursor.Current = Cursors.WaitCursor

        'Alinear - reorganizar; Limpiar de ceros
        intI = 0

        While intI <> davCdx.Count

            For intI = 0 To davCdx.Count - 1
                Try

                    decCan = davCdx(intI).Item("aCan")

                Catch ex As Exception

                    decCan = 0

                End Try

                If decCan = 0 Then

                    Try

                        ' A line whose item key cannot be read gets an empty key and is deleted
                        ' like any other zero line, unless modComent is itself that value.
                        strIns = davCdx(intI).Item("aIns")

                    Catch ex As Exception

                        strIns = ""

                    End Try

                    If strIns <> Module1.modComent Then
                        davCdx.Delete(intI)
                        Exit For
                    End If
                End If
            Next

        End While

        'Calcular total
        Beep()

        ' Totals and print state are refreshed after the cleanup because rows may have been
        ' removed.
        Call Calcula_total()
        Call Calcula_TotalExt()
        Call Verificar_Impresion()

        Cursor.Current = Cursors.Default
    End Sub


    ''' <summary>
    ''' Looks up the CntCdx row for strUuid. bolAsig and strCvePol are reset first, so a missing row
    ''' or a failed query leaves them as False and empty. Only the first row is read, and strCvePol
    ''' comes from its second column (index 1). Any error is shown in a message box rather than
    ''' raised.
    ''' </summary>
    Private Sub Leer_Asignacion()

        Try
            'que todavia no esta asignada

            bolAsig = False
            strCvePol = ""

            cnnBDCnt2.ConnectionString = modstrcnnBDCnt
            cnnBDCnt2.Open()

            strCdx2 = "SELECT * FROM CntCdx WHERE CntCdx_Uuid = " & PreparaStr(strUuid)

            cmdCdx2 = New SqlClient.SqlCommand(strCdx2, cnnBDCnt2)
            dapCdx2.SelectCommand = New SqlClient.SqlCommand(strCdx2, cnnBDCnt2)

            darCdx2 = cmdCdx2.ExecuteReader

            If darCdx2.HasRows = True Then

                If darCdx2.Read Then

                    Try

                        ' A null or non-string value in that column throws here; the row still
                        ' counts as assigned, only with an empty strCvePol.
                        strCvePol = darCdx2.GetString(1).Trim

                    Catch ex As Exception

                        strCvePol = ""

                    End Try

                    bolAsig = True

                End If

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)

        Finally

            cmdCdx2.Dispose()

            dapCdx2.Dispose()
            darCdx2.Close()
            cnnBDCnt2.Close()
            cnnBDCnt2.Dispose()

        End Try

    End Sub


    ''' <summary>
    ''' Deletes the grid's current line; CurrentRowIndex is -1 when no row is selected, and then
    ''' only the print state and bolNuevoCdx are touched.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click

        'Checo si esta todo vacío

        If grdCdx.CurrentRowIndex <> -1 Then

            'Borro el de grdCdx
            davCdx.Delete(grdCdx.CurrentRowIndex)

            ' Lines remain: totals are recalculated and the entry area is reset for the next item.
            If davCdx.Count > 0 Then
                'Si hay cantidad borro el insumo del grid
                Call Calcula_total()
                Call Calcula_TotalExt()

                btnBorrar.Visible = False
                btnGrabar.Visible = False

                'Limpio los datos del insumo anterior para meter el nuevo
                Call Inicializar_Insumo()
                Call ActivarInactivar_Grabar(True)
                Call ActivarInactivar_Desc(True)
                Call Focus_Insumo()

            Else
                ' Last line removed: Carga_FormatoCdx rebuilds the view, and Count is checked
                ' again so the save and description controls are enabled only if that reload left
                ' rows. All total labels are then cleared.
                Carga_FormatoCdx()

                If davCdx.Count > 0 Then
                    Call ActivarInactivar_Grabar(True)
                    Call ActivarInactivar_Desc(True)
                Else
                    Call ActivarInactivar_Grabar(False)
                    Call ActivarInactivar_Desc(False)
                End If

                If staCnx = "1" Then
                    Carga_FormatoGrid2()
                End If

                txtRetIsr.Text = ""
                txtRetIva.Text = ""
                txtIeps.Text = ""
                lblSub.Text = ""
                txtIva.Text = ""
                lblTot.Text = ""
                lblDebe.Text = ""
                lblHaber.Text = ""
                lblReg2.Text = ""
                lblDls.Text = ""

                ' Toco inicializar el sub
                Inicializar_SubDot()
                Call Limpiar_Insumo()
                btnBorrar.Visible = False
                btnGrabar.Visible = False
                btnLimpiar.Visible = False
                Call Focus_Insumo()
            End If

        End If

        ' Both outcomes end here, so the next item entry is again treated as the first pass (see
        ' the UPC check in txtCan_KeyDown).
        Call Verificar_Impresion()

        'Pongo que es la primera vez que pasa por insumo
        bolNuevoCdx = True

    End Sub

    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click

        Call Limpiar_Insumo()

    End Sub

    ''' <summary>
    ''' Saves the edited line: quantity and price are re-read from the boxes, with 0 for unreadable
    ''' text, because Proceso_BorraModifica works from decCan and decUni rather than from the text
    ''' boxes.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click

        'Leer los valores en un string.
        Try

            decCan = txtCan.Text

        Catch ex As Exception

            decCan = 0

        End Try

        Try

            decUni = txtUni.Text

        Catch ex As Exception

            decUni = 0

        End Try

        Call Proceso_BorraModifica()

        Call ActivarInactivar_Grabar(True)
        Call ActivarInactivar_Desc(True)

        Call Verificar_Impresion()

        Call Focus_Insumo()

    End Sub


    ''' <summary>
    ''' Normalizes the typed discount to two decimals when leaving the box; unreadable text shows as
    ''' "0.00".
    ''' </summary>
    Private Sub txtDscPro_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDscPro.LostFocus

        Try

            decDscPro = txtDscPro.Text

        Catch ex As Exception

            decDscPro = 0

        End Try

        txtDscPro.Text = Format(decDscPro, "##0.00").ToString

    End Sub

    ''' <summary>
    ''' Turns a discount amount into a fraction of the subtotal for Aplicar_Descuento, for example
    ''' 50 on a subtotal of 500 gives decPorDsc 0.1.
    ''' </summary>
    Private Sub btnCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCalc.Click

        Try

            decDscPro = txtDscPro.Text

        Catch ex As Exception

            decDscPro = 0

        End Try

        Try

            decSubFac = lblSub.Text

        Catch ex As Exception

            decSubFac = 0

        End Try

        '... Descuento menor al total de la factura actual
        If decDscPro > decSubFac Then

            MessageBox.Show(" El descuento debe ser menor al subtotal de la factura", "Descuento no autorizado", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtDscPro.Focus()

        ElseIf decSubFac > 0 Then

            Try

                decPorDsc = decDscPro / decSubFac

            Catch ex As Exception

                decPorDsc = 0

            End Try

            ' Toco aqui calcular el porcentaje que se va a tomar para el descuento
            Call Aplicar_Descuento()

            ' The discount controls are hidden only after a successful application.
            btnCalc.Visible = False
            txtDscPro.Text = ""
            txtDscPro.Visible = False

        End If

    End Sub


    ''' <summary>
    ''' A description is required. With staCnx "1" and at least one line, it is stored in strCon
    ''' with bolDes True before Crear_PolizaContab runs; mncPrv_Click calls the same routine with
    ''' bolDes False.
    ''' </summary>
    Private Sub btnDes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDes.Click

        'Checo que no este en blanco el concepto
        If Len(txtDes.Text.Trim) = 0 Then
            Beep()

            'Mensaje de error
            ErrorProv.SetError(txtDes, "Debe indicar una descripción")
            txtDes.Focus()
            Exit Sub
        End If

        If staCnx = "1" Then
            If davCdx.Count > 0 Then

                bolDes = True
                strCon = txtDes.Text.Trim
                Call Focus_Insumo()
                Call Crear_PolizaContab()

            End If
        End If
        Me.btnDes.Visible = False
        Me.txtDes.Visible = False

        Call ActivarInactivar_Grabar(True)

        ErrorProv.SetError(txtDes, "")

    End Sub

    ''' <summary>
    ''' modClaveAlm is read after the modal closes; an empty value sends focus back to the warehouse
    ''' box, otherwise Proceso_claveAlm runs on the chosen key.
    ''' </summary>
    Private Sub mnuConAlm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConAlm.Click

        Dim frmCA As New frmCom_ConsultaAlmacen
        frmCA.ShowDialog()

        If modClaveAlm = "" Then
            txtAlm.Focus()
        Else
            txtAlm.Text = modClaveAlm
            Call Proceso_claveAlm()
            txtTabIva.Focus()
        End If

    End Sub

    Private Sub mnuAltAlm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAltAlm.Click

        Dim frmAAl As New frmCom_AltaAlmacen
        frmAAl.ShowDialog()


        txtAlm.Focus()

    End Sub

    ''' <summary>
    ''' When a tax table is chosen, Leer_Iva reads it and focus moves on to the exchange rate box.
    ''' </summary>
    Private Sub mnuConIva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIva.Click

        Dim frmCat As New frmCom_ConsultarIvas
        frmCat.ShowDialog()

        If modClaveIva = "" Then
            txtTabIva.Focus()
        Else
            txtTabIva.Text = modClaveIva
            Call Leer_Iva()
            txtTca.Focus()
        End If

    End Sub

    Private Sub mnuAltIva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAltIva.Click

        Dim frmAAl As New frmCom_AltIva
        frmAAl.ShowDialog()

        txtTabIva.Focus()

    End Sub

    Private Sub mnuConFacRes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConFacRes.Click

        Facturas_Resumen()

    End Sub

    ''' <summary>
    ''' modStaRep is 1 only while the dialog is open and is set back to 0 afterwards; modRep and
    ''' modTip are set just before it opens.
    ''' </summary>
    Private Sub Facturas_Resumen() Handles ResumenToolStripMenuItem.Click

        modRep = 10
        modTip = 0
        modStaRep = 1
        Dim frmCC As New frmCom_ConsultarCompras
        frmCC.ShowDialog()
        modStaRep = 0

        txtFac.Focus()

    End Sub

    Private Sub mnuConFacDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConFacDet.Click

        Facturas_Detalle()

    End Sub

    ''' <summary>
    ''' Same pattern as Facturas_Resumen, with modRep set to 15 and a different dialog.
    ''' </summary>
    Private Sub Facturas_Detalle() Handles DetalleToolStripMenuItem.Click

        modRep = 15
        modTip = 0
        modStaRep = 1
        Dim frmRC As New frmCom_ReimprimeFac
        frmRC.ShowDialog()
        modStaRep = 0

        txtFac.Focus()

    End Sub

    Private Sub mnuModFacCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModFacCom.Click

        Modificar_Facturas()

    End Sub

    Private Sub Modificar_Facturas() Handles ModificarFacturasToolStripMenuItem.Click

        Cursor.Current = Cursors.WaitCursor

        Dim frmMAF As New frmCom_ManModCom
        frmMAF.ShowDialog()

        Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' modStaRep is cleared before the lookup. When a supplier is chosen and lines already exist
    ''' with staCnx "1", Asignar_StrCon runs before Crear_PolizaContab, so that routine runs again
    ''' with the new supplier loaded by Leer_Prv.
    ''' </summary>
    Private Sub mncPrv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mncPrv.Click

        modStaRep = 0

        Dim frmCP As New frmCom_ConsultaProveedores
        frmCP.ShowDialog()

        If modClavePrv = "" Then

            txtPrv.Focus()

        Else

            txtPrv.Text = modClavePrv

            Call Leer_Prv()

            'Pego las retenciones

            If staCnx = "1" Then
                If davCdx.Count > 0 Then

                    bolDes = False

                    Call Asignar_StrCon()
                    Call Crear_PolizaContab()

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

    ''' <summary>
    ''' The search dialog is filtered by modTip, which is the item type from txtTipIns or 4 when
    ''' that box is blank. A chosen key is split into its first character and the rest, for example
    ''' "400042" gives "4" and "00042". Writing txtIns then raises the lookup in txtIns_TextChanged.
    ''' </summary>
    Private Sub mnuConIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConIns.Click

        If Len(txtTipIns.Text) = 0 Then
            modTip = 4
        Else
            modTip = Val(txtTipIns.Text)
        End If

        modStaRep = 0

        Dim frmCI As New frmCom_ConsultaInsumos
        frmCI.ShowDialog()

        If modClaveIns = "" Then

            If chkUpc.Checked = False Then
                txtIns.Focus()

                Exit Sub
            Else
                txtUpc.Focus()

                Exit Sub

            End If

        Else
            Me.txtTipIns.Text = Mid(modClaveIns, 1, 1)
            Me.txtIns.Text = Mid(modClaveIns, 2)
        End If

    End Sub

    Private Sub mnuAltIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAltIns.Click

        Cursor.Current = Cursors.WaitCursor

        ' Character 47 of modVecCom selects which item-creation dialog opens.
        If Mid(modVecCom, 47, 1) = "1" Then
            Dim frmlAIMC As New frmCom_AltaInsMpCto
            frmlAIMC.ShowDialog()

        Else
            Dim frmAI As New frmCom_AltaInsMp
            frmAI.ShowDialog()

        End If

        Cursor.Current = Cursors.Default

        Call Focus_Insumo()

    End Sub

    Private Sub mnuConPed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConPed.Click

        Dim frmCP As New frmCom_ConsultarPedimentos
        frmCP.ShowDialog()

        ' modClavePedimento is read after the modal; when it is set, Leer_Pedimento2 runs and
        ' focus jumps to item entry.
        If modClavePedimento = "" Then
            txtPed.Focus()
        Else
            Call Leer_Pedimento2()
            Call Focus_Insumo()
        End If

    End Sub

    Private Sub mnuConOrdCom_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConOrdCom.Click

        Ordenes_DeCompra()

    End Sub

#End Region

End Class
