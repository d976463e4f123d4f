' Captures the lines of a purchase invoice in a form and keeps its totals current. Lines reach the
' grid bound to davCdx from a chosen purchase order, from a group of items, or from typed entries
' that Proceso_Registrar turns into a net unit cost before Registra_EnGrid adds or updates a row.
' After every change, Calcula_total recomputes subtotal, IVA, withholdings, IEPS and total, and
' Calcula_TotalExt writes the amount in words and, when accounting is connected, the journal
' entry. Much of the behaviour is switched by single characters of modVecCom, read with Mid. State
' is shared through form and module fields such as decCan, decUni, decFem, strClaveIns and
' bolNuevoCdx.
Option Strict Off

Imports System.Data.SqlClient

Partial Public Class frmCom_Compras

    Inherits System.Windows.Forms.Form

    'Variables Campos
    Dim decPorIeps As Decimal            '   % de IEPS del insumo.

    'SOLO ES LLAMADO DESDE EL MENU DE BOTONES
    Private Sub Ordenes_DeCompra() Handles ConsultarremisionesToolStripMenuItem.Click, ConsultarPedidosPendientesToolStripMenuItem.Click

        ' An invoice number is required before an order can be loaded. Without one, the error icon
        ' is shown and nothing else runs.
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Debe indicar un número de factura.")
            txtFac.Focus()
            Exit Sub
        Else
            ErrorProv.SetError(txtFac, "")
        End If

        Cursor.Current = Cursors.WaitCursor
        ' These mod values are set before the order dialog opens. modAut is set back to 1 once the
        ' dialog closes.
        modTip = 0
        modFac = 1
        modAut = 0
        modStaRep = 0
        Dim Forma As New frmCom_ConsultarOrdCom
        Forma.ShowDialog()
        modAut = 1
        ' An empty modClave after the dialog is treated as "no order chosen", and focus simply
        ' returns to item capture.
        If modClave = "" Then
            Me.Focus_Insumo()
        Else
            If ValidaFactura() Then
                intOcRem = 0
                ' intOcRem is cleared before the order's lines are loaded into davCdx.
                Me.Proceso_CargarOrdenDeCompra()
                If bolExisteDoc = False Then
                    ' Lines that load put the form in review mode: the line buttons are hidden and
                    ' Save and the concept button are enabled. A loaded order that leaves no lines
                    ' is reported as fully supplied.
                    If davCdx.Count > 0 Then
                        Me.Inicializar_Insumo()
                        btnBorrar.Visible = False
                        btnGrabar.Visible = False
                        btnLimpiar.Visible = False
                        Me.ActivarInactivar_Grabar(True)
                        Me.ActivarInactivar_Desc(True)
                        fraOc.Visible = True
                        Try
                            ' Characters 5 to 10 of modClave are shown as the order number. The
                            ' Try covers any failure by leaving the label blank.
                            lblOc.Text = Mid(modClave, 5, 6)
                        Catch ex As Exception
                            lblOc.Text = ""
                        End Try
                    Else
                        MessageBox.Show("La orden de compra " & Mid(modClave, 5, 6) & "," & Chr(13) & "ya fué surtida totalmente.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ' The invoice number is kept in strFac because Inicializar_Campos blanks
                        ' txtFac. It is put back after the reset so the user need not retype it.
                        strFac = txtFac.Text
                        Inicializar_Campos()
                        Inicializar_Insumo()
                        Exhibe_Parametros()
                        txtFac.Text = strFac
                    End If
                End If
            End If
        End If
        Me.Focus_Insumo()

        Cursor.Current = Cursors.Default

    End Sub

    'INVOCADO DESDE EL MENU DE BOTONES
    Private Sub mnuConAgr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAgr.Click
        ' The supplier must exist and an invoice number must be typed before a group can be
        ' expanded into lines.
        Me.Leer_Prv()
        If bolExistePrv = False Then
            Beep()
            ErrorProv.SetError(txtPrv, "No existe el proveedor")
            txtPrv.Focus()
            Exit Sub
        Else
            ErrorProv.SetError(txtPrv, "")
        End If
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Debe indicar un número de factura.")
            txtFac.Focus()
            Exit Sub
        Else
            ErrorProv.SetError(txtFac, "")
        End If
        Cursor.Current = Cursors.WaitCursor

        Dim Forma As New frmCom_ConsultarAgrupaciones
        Forma.ShowDialog()
        If modClaveGpo = "" Then
            Call Focus_Insumo()
        Else
            'Aqui Antes del ejecutar las operaciones
            'se debe verificar que existen los insumos requeridos
            'y respecto a los datos obtenidos calcular los
            ' precios antes de registrar en grid
            ' Se supone que ya tengo los insumos del grupo
            ' algo así como la orden
            Me.Leer_Grupo()
            Me.Exhibe_Cdx3()
            If davCdx3.Count > 0 Then
                ' A single connection stays open across the Leer_Ins2 calls for every group row,
                ' and is closed and disposed after the loop.
                cnnBDOpe.ConnectionString = modstrcnnBDOpe
                cnnBDOpe.Open()
                For intJ = 0 To davCdx3.Count - 1

                    ' objetos
                    dr4 = dasCdx3.Tables("tblCdx3").Rows(intJ)

                    'asignar
                    '   ClaveInsumo
                    '   colCantidad
                    ' leer insumo
                    ' Pasos para el procesamiento de registros
                    strClaveIns = CType(dr4("aIns"), String)
                    decCan = CType(dr4("aCan"), Decimal)
                    Me.Leer_Ins2()
                    If bolExisteIns Then
                        ' The supplier discount percentage is applied to the unit cost before the
                        ' row is added. For example, 100 with decDsc 10 gives 90.
                        decUni = decUni * (1 - (decDsc / 100))
                        Registra_EnGrid3()
                    End If

                    ' Fin
                Next intJ
                cnnBDOpe.Close()
                cnnBDOpe.Dispose()
                Me.Inicializar_Insumo()
                btnBorrar.Visible = False
                btnGrabar.Visible = False
                btnLimpiar.Visible = False
                Call ActivarInactivar_Grabar(True)
                Call ActivarInactivar_Desc(True)
            End If
            Verificar_Impresion()
            Me.Focus_Insumo()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    'INVOCADO DESDE EL MENU DE BOTONES
    Private Sub ConsultarInsumosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarInsumosToolStripMenuItem.Click
        ' A blank type field opens the item search on type 4. Otherwise the typed type is passed,
        ' converted with Val.
        If Len(txtTipIns.Text) = 0 Then
            modTip = 4
        Else
            modTip = Val(txtTipIns.Text)
        End If
        modStaRep = 0
        Dim Forma As New frmCom_ConsultaInsumos
        Forma.ShowDialog()
        If modClaveIns = "" Then
            If chkUpc.Checked = False Then
                txtIns.Focus()
            Else
                txtUpc.Focus()
            End If
        Else
            ' The returned key is split: its first character goes to the type field and the rest
            ' goes to the item field.
            txtTipIns.Text = Mid(modClaveIns, 1, 1)
            txtIns.Text = Mid(modClaveIns, 2)
        End If
    End Sub

    'INVOCADO DESDE EL MENU DE BOTONES
    Private Sub AltaDeInsumosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaDeInsumosToolStripMenuItem.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Position 47 of modVecCom set to "1" opens the item-registration form that includes cost.
        ' Any other value opens the plain one.
        If CStr(Mid(modVecCom, 47, 1)) = "1" Then
            Dim Formula As New frmCom_AltaInsMpCto
            Formula.ShowDialog()
        Else
            Dim Forma As New frmCom_AltaInsMp
            Forma.ShowDialog()
        End If

        Cursor.Current = Cursors.Default
        Me.Focus_Insumo()
    End Sub

    'INVOCADO DESDE EL MENÚ DE BOTONES
    Private Sub ConsultarAgrupacionesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarAgrupacionesToolStripMenuItem.Click
        ' Same flow as mnuConAgr_Click, but with two filters on the rows of the group.
        Me.Leer_Prv()
        If bolExistePrv = False Then
            Beep()
            ErrorProv.SetError(txtPrv, "No existe el proveedor")
            txtPrv.Focus()
            Exit Sub
        Else
            ErrorProv.SetError(txtPrv, "")
        End If
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Debe indicar un número de factura.")
            txtFac.Focus()
            Exit Sub
        Else
            ErrorProv.SetError(txtFac, "")
        End If
        Cursor.Current = Cursors.WaitCursor
        Dim Forma As New frmCom_ConsultarAgrupaciones
        Forma.ShowDialog()
        If modClaveGpo = "" Then
            Call Focus_Insumo()
        Else
            'Aqui Antes del ejecutar las operaciones
            'se debe verificar que existen los insumos requeridos
            'y respecto a los datos obtenidos calcular los
            ' precios antes de registrar en grid
            ' Se supone que ya tengo los insumos del grupo
            ' algo así como la orden
            Me.Leer_Grupo()
            Me.Exhibe_Cdx3()
            If davCdx3.Count > 0 Then
                cnnBDOpe.ConnectionString = modstrcnnBDOpe
                cnnBDOpe.Open()
                For intJ = 0 To davCdx3.Count - 1

                    ' objetos
                    dr4 = dasCdx3.Tables("tblCdx3").Rows(intJ)

                    'asignar
                    '   ClaveInsumo
                    '   colCantidad
                    ' leer insumo
                    ' Pasos para el procesamiento de registros
                    strClaveIns = CType(dr4("aIns"), String)
                    decCan = CType(dr4("aCan"), Decimal)
                    Me.Leer_Ins2()
                    If bolExisteIns Then
                        ' Items whose description starts with "*" are never added.
                        If Mid(strDes, 1, 1) <> "*" Then
                            decUni = decUni * (1 - (decDsc / 100))
                            ' Unless position 114 is "1", group rows with a quantity of zero or
                            ' less are skipped.
                            If Mid(modVecCom, 114, 1) <> "1" Then
                                If decCan > 0 Then
                                    Registra_EnGrid3()
                                End If
                            Else
                                Registra_EnGrid3()
                            End If
                        End If
                    End If

                    ' Fin
                Next intJ
                cnnBDOpe.Close()
                cnnBDOpe.Dispose()
                Me.Inicializar_Insumo()
                btnBorrar.Visible = False
                btnGrabar.Visible = False
                btnLimpiar.Visible = False
                Call ActivarInactivar_Grabar(True)
                Call ActivarInactivar_Desc(True)
            End If
            Me.Focus_Insumo()
        End If
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click, grdCdx.DoubleClick
        ' The cursor position is hit-tested so that clicks on the caption or on blank space (Row =
        ' -1) do not load a line.
        Dim myHit As System.Windows.Forms.DataGrid.HitTestInfo = grdCdx.HitTest(grdCdx.PointToClient(Cursor.Position))
        If myHit.Row <> -1 Then
            Call GridCdx_Clic()
        End If
    End Sub

    Private Sub GridCdx_Clic()

        Dim intIndex As Integer

        ' The selected row is saved before the totals are recomputed and restored afterwards. The
        ' values read below therefore come from the row the user clicked.
        intIndex = grdCdx.CurrentRowIndex
        Call Calcula_total()
        Call Calcula_TotalExt()
        grdCdx.CurrentRowIndex = intIndex

        If davCdx.Count > 0 Then
            txtUpc.Visible = False
            strClaveIns = davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns").ToString.Trim
            txtTipIns.Text = Mid(strClaveIns, 1, 1)
            txtIns.Text = Mid(strClaveIns, 2)
            lblIns.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aTxt").ToString.Trim

            Try
                ' aFem is the factor between the purchase unit and the stored unit. A null value
                ' or a read error falls back to 1, which means no conversion.
                If Not IsDBNull(davCdx.Item(grdCdx.CurrentRowIndex).Item("aFem")) Then
                    decFem = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aFem"), Decimal)
                Else
                    decFem = 1
                End If

            Catch ex As Exception
                decFem = 1
            End Try

            ' With position 173 set, or with a factor above 1, the stored quantity and cost are
            ' shown in purchase units. For example, aCan 24 with decFem 12 shows 2, and aUni 0.5
            ' shows 6. Registra_EnGrid reverses this when saving.
            If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then

                decCan = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan"), Decimal) / decFem

                txtCan.Text = Format(decCan, "##0.0000").ToString

                decUni = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni"), Decimal) * decFem

                txtUni.Text = Format(decUni, "##0.0000").ToString

                lblUni.Text = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aUem"), String)

                ' When the factor is 1 or less, the purchase-unit label falls back to aUco.
                If decFem <= 1 Then
                    lblUni.Text = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aUco"), String)
                End If
            Else

                txtCan.Text = Format(CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan"), Decimal), "##0.0000").ToString

                txtCan.Text = Format(CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan"), Decimal), "##0.0000").ToString

                txtUni.Enabled = True

                txtUni.Text = Format(CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni"), Decimal), "##0.0000").ToString

                lblUni.Text = CType(davCdx.Item(grdCdx.CurrentRowIndex).Item("aUco"), String)

            End If
            If CType(Mid(modVecCom, 23, 1), String) = "1" Then
                Call Exhibe_Existencia()
            End If
            ' Price editing is re-enabled or disabled according to modVecCom, even though the
            ' other branch has just enabled it.
            Call Autoriza_Unitario()
            grdCdx.Select(grdCdx.CurrentRowIndex)
            btnBorrar.Visible = True
            btnGrabar.Visible = True
            Call ActivarInactivar_Grabar(False)
            Call ActivarInactivar_Desc(False)
            ' bolNuevoCdx = False makes the next Registra_EnGrid overwrite this row instead of
            ' adding a new one.
            bolNuevoCdx = False
            txtCan.Focus()
        End If
    End Sub

    Private Sub Iniciar_Forma() Handles NuevoToolStripButton.Click
        Call Proceso_cancelar()
        txtIva.Text = ""
        txtDescuento.Text = ""
        ' The second grid format is loaded only when staCnx is "1".
        If staCnx = "1" Then
            Call Carga_FormatoGrid2()
        End If
        Call Inicializar_Totales()
        txtFac.Focus()
    End Sub

    Private Sub Proceso_cancelar() Handles CancelarToolStripButton.Click

        Call Inicializar_Campos()
        ' Grid first: Exhibe_Parametros recalculates the totals from any lines still in it.
        Call Carga_FormatoCdx()
        Call Exhibe_Parametros()

        ' Save and the concept button stay available only while the grid still holds lines.
        If davCdx.Count > 0 Then
            Call ActivarInactivar_Grabar(True)
            Call ActivarInactivar_Desc(True)
        Else
            Call ActivarInactivar_Grabar(False)
            Call ActivarInactivar_Desc(False)
        End If
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        txtFac.Focus()

    End Sub

    Private Sub Proceso_BorraModifica()
        ' Because bolNuevoCdx is False after a grid click, this writes the edited values back into
        ' the selected row.
        Call Registra_EnGrid()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        Inicializar_Insumo()
        Focus_Insumo()
    End Sub

    Private Sub Proceso_Registrar()
        Dim bol As Boolean = True
        Try
            decUni = CType(txtUni.Text, Decimal)
            ErrorProv.SetError(txtUni, "")
        Catch ex As Exception
            ' A blank cost is zero; any other unparseable cost is reported and the line is not recorded.
            If txtUni.Text.Trim <> "" Then
                Beep()
                ErrorProv.SetError(txtUni, "Debe indicar un costo unitario válido.")
                txtUni.Focus()
                Exit Sub
            End If
            decUni = 0
        End Try
        ' De dolares a pesos
        Call Tipo_de_Cambio()

        ' decUniT keeps the cost after currency conversion but before any discount. The
        ' tax-included branch starts over from it.
        decUniT = decUni

        ' The Select compares the checkbox with True (bol), so "Case bol" is the
        ' discount-as-amount path. Without the check, decDsc is a percentage: 100 with 10 gives
        ' 90. With it, decDsc is a total amount spread over the quantity: 50 with 20 over 4 units
        ' gives 45. A failed division, such as a zero quantity, leaves the cost unchanged.
        Select Case chkDscImp.Checked
            Case False
                Try
                    decUni = decUni * (1 - (decDsc / 100))
                Catch ex As Exception

                End Try

            Case bol
                Try
                    decUni = decUni - (decDsc / decCan)
                Catch ex As Exception

                End Try

        End Select

        ' For a tax-included cost, IVA is removed first, then the discount, then IEPS. For
        ' example, 116 at 16% IVA gives 100. A 10% discount gives 90. An 8% IEPS then gives
        ' 83.3333.
        If chkSinTax.Checked Then
            decUni = decUniT
            'MODIFICACION PARA OBTENER EL PRECIO BASE------------------------------------------
            If decPorIva > 0 Then
                Try
                    decP = decUni / (1 + (decPorIva / 100))
                Catch ex As Exception
                    ' Assigning Nothing to a Decimal sets it to 0.
                    decP = Nothing
                End Try

                If chkDscImp.Checked Then
                    Try
                        ' When the discount is an amount, it too is taken out of IVA before being
                        ' spread per unit. For example, 23.2 at 16% over 2 units gives 10.
                        decD = ((decDsc / (1 + (decPorIva / 100))) / decCan)
                    Catch ex As Exception
                        decD = Nothing
                    End Try
                Else
                    decD = decP * (decDsc / 100)
                End If

                decUni = decP - decD
            Else
                If chkDscImp.Checked Then
                    Try
                        decUni = decUni - (decDsc / decCan)
                    Catch ex As Exception

                    End Try
                Else
                    decUni = decUni * (1 - (decDsc / 100))
                End If
            End If
            Dim decIeps As Decimal = Nothing
            If decPorIeps > 0 Then
                decIeps = decUni / (1 + (decPorIeps / 100))
                decUni = decIeps
            End If
        End If

        ' The final net unit cost is written back to the field so the user sees what was recorded.
        txtUni.Text = Format(decUni, "#,##0.0000").ToString

        decExt = decCan * decUni

        Call Registra_EnGrid()
        Call Nuevo_Insumo()

    End Sub

    ''' <summary>
    ''' Resets item capture after a line is recorded and leaves the invoice ready to save.
    ''' </summary>
    Private Sub Nuevo_Insumo()
        Call Inicializar_Insumo()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        Call ActivarInactivar_Grabar(True)
        Call Focus_Insumo()
    End Sub

    Private Sub Registra_EnGrid()
        'De dolares a pesos
        Call Tipo_de_Cambio()
        ' The extension is recomputed at 495 after unit conversion. That later value is the one
        ' stored.
        decExt = decCan * decUni
        decExt = Math.Round(decExt, 2)

        Try
            ' When no item key was carried over from a lookup, the key is built from the type and
            ' item fields.
            If strClaveIns = "" Then
                strClaveIns = txtTipIns.Text + txtIns.Text
            End If
        Catch ex As Exception
            strClaveIns = txtTipIns.Text + txtIns.Text
        End Try

        Try
            lblUni.Text = strUco
        Catch ex As Exception

        End Try

        ' This converts from purchase units to stored units, the inverse of GridCdx_Clic. For
        ' example, 2 boxes at 6 with decFem 12 become 24 units at 0.5. The extension stays 12.
        If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then
            decCan = decCan * decFem
            decUni = decUni / decFem
        Else
            decCan = decCan
            decUni = decUni
        End If

        decExt = decUni * decCan

        ' bolNuevoCdx chooses between adding a row and overwriting the row selected in the grid.
        If bolNuevoCdx Then
            Try
                With davCdx.AddNew
                    .BeginEdit()
                    .Item("aIns") = strClaveIns.Trim
                    .Item("aTxt") = lblIns.Text.Trim
                    .Item("aCan") = decCan
                    .Item("aUco") = lblUni.Text.Trim
                    .Item("aUni") = decUni
                    .Item("aExt") = decExt
                    .Item("aTiv") = strTiv
                    ' Each row's IVA is its extension times the item rate decIvaIns. Calcula_total
                    ' later rewrites aIva with the tax-table rate or the per-item rate.
                    .Item("aIva") = decExt * decIvaIns / 100
                    .Item("aPes") = 0
                    .Item("aUem") = strUem
                    .Item("aFem") = decFem
                    .EndEdit()
                End With
                'Guarda los valores de la fila que se acaba de añadir
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Else
            'Si se va a registrar un insumo adicionado en el rango de la nota de remisión,
            'se hace lo siguiente para que se inserte después del renglón en que se va a
            'generar una nota de remisión adicional:
            If Mid(modVecCom, 168, 1) = "1" AndAlso mMulRem = 1 Then
                grdCdx.CurrentRowIndex = intZ
            End If
            'hasta aquí.
            Try
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns") = strClaveIns.Trim
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aTxt") = lblIns.Text.Trim
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan") = decCan
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aUco") = lblUni.Text.Trim
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni") = decUni
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aExt") = decExt
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aTiv") = strTiv
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aIva") = decExt * decIvaIns / 100
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aPes") = 0
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aUem") = strUem
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aFem") = decFem
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If

        Call Calcula_total()
        Call Calcula_TotalExt()

        ' Set back to True so the next capture adds a row unless a grid click clears it again.
        bolNuevoCdx = True

    End Sub

    Private Sub Registra_EnGrid3()
        ' Renglón de una agrupación con el insumo, descripción, unidad y costo leídos por Leer_Ins2.
        Tipo_de_Cambio()
        ' Only the fields read by Leer_Ins2 are written here. aUem and aFem are left at their
        ' defaults.
        decExt = decCan * decUni
        Try
            Dim drvAgr As DataRowView = davCdx.AddNew
            drvAgr("aIns") = strClaveIns.Trim : drvAgr("aTxt") = strDes.Trim : drvAgr("aCan") = decCan : drvAgr("aUco") = strUni.Trim
            drvAgr("aUni") = decUni : drvAgr("aExt") = decExt : drvAgr("aTiv") = strTiv : drvAgr("aIva") = decExt * decIvaIns / 100 : drvAgr("aPes") = 0
            drvAgr.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        Calcula_total()
        Calcula_TotalExt()
        bolNuevoCdx = True
    End Sub

    ''' <summary>
    ''' Adds a row from strClaveIns, strDes and strUni without trimming. aPes, aUem and aFem are not
    ''' written.
    ''' </summary>
    Private Sub Registra_EnGridExp()
        'De dolares a pesos
        Call Tipo_de_Cambio()
        decExt = decCan * decUni
        Try
            With davCdx.AddNew
                .BeginEdit()
                .Item("aIns") = strClaveIns
                .Item("aTxt") = strDes
                .Item("aCan") = decCan
                .Item("aUco") = strUni
                .Item("aUni") = decUni
                .Item("aExt") = decExt
                .Item("aTiv") = strTiv
                .Item("aIva") = decExt * decIvaIns / 100
                .EndEdit()
            End With
            'Guarda los valores de la fila que se acaba de añadir
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try

        Call Calcula_total()
        Call Calcula_TotalExt()

        bolNuevoCdx = True

    End Sub

    Private Sub Inicializar_Campos()
        ' Forma en blanco para una factura nueva: fechas del año de trabajo, encabezado, totales,
        ' póliza, orden de compra o remisiones recibidas; controles inactivos hasta el almacén.
        Try
            ' The date picker is limited to the working year modAno. Any failure while setting the
            ' range is ignored.
            dtpFec.MinDate = New Date(CInt(modAno), 1, 1)
            dtpFec.MaxDate = New Date(CInt(modAno), 12, 31)
        Catch ex As Exception
        End Try
        bolFolFis = False : txtUuid.Text = "" : txtFac.Text = "" : txtPrv.Text = "" : lblPrv.Text = ""
        txtDsc.Text = "" : decDsc = 0 : decDescuento = 0 : lblDom.Text = "" : lblCiu.Text = "" : lblPorIva.Text = ""
        lblZon.Text = "" : lblDescZon.Text = "" : lblZn.Visible = False : lblZon.Visible = False : lblDescZon.Visible = False
        btnDes.Visible = False : txtDes.Visible = False : txtDscPro.Visible = False
        strCtaAlm = "" : strCtaIva = "" : strCtaPrv = "" : strNomAlm = "" : strNomIva = "" : strNomPrv = ""
        strCtaPrv2 = "" : strNomPrv2 = "" : strCtaPrv3 = "" : strNomPrv3 = "" : strRfc = ""
        strCta = "" : strNom = "" : strRef = "" : strCon = "" : decDeb = 0 : decHab = 0 : bolDes = False
        lblDebe.Text = "" : lblHaber.Text = "" : lblReg2.Text = ""
        lblOc.Text = "" : fraOc.Visible = False : intOcRem = 0 : strNumRem = "" : strRemisiones = ""
        Inicializar_Totales()
        ' The currency caption follows the pesos radio button. Any other choice shows dollars
        ' here.
        If radP.Checked Then Exhibe_Pesos() Else Exhibe_Dolares()
        For Each ctlErr As Control In New Control() {txtAlm, txtFac, txtPrv, txtDsc, txtDescuento, txtIva, txtTca, txtUuid, txtCan, txtIns}
            ErrorProv.SetError(ctlErr, "")
        Next
        If staCnx = "1" Then Carga_FormatoGrid2()
        bolNuevoCdx = True
        ActivarInactivar_controles(False)
        ActivarInactivar_Insumo(False)
        btnBorrar.Visible = False : btnGrabar.Visible = False
        ' Save is enabled only when the grid already holds lines.
        ActivarInactivar_Grabar(davCdx.Count > 0)
        txtAlm.Text = "" : lblAlm.Text = "" : txtTabIva.Text = "" : lblExi.Text = "" : lblUni.Text = "" : lblIva.Text = ""
        txtTca.Text = Format(modTca, "##0.00000")
        Try
            dtpFec.Value = Today
        Catch ex As Exception
        End Try
        txtPed.Text = "" : txtAdu.Text = modAdu : dtpFei.Value = Today
        ' Position 62 set to "1" locks the credit checkbox.
        If Mid(modVecCom, 62, 1) = "1" Then chkCre.Enabled = False
    End Sub

    Private Sub Inicializar_Totales()
        ' Totales de la factura en cero.
        decTotSub = 0 : decTotIva = 0 : decTotTot = 0 : decTotRetIsr = 0 : decTotRetIva = 0 : mdecIeps = 0 : decDescuento = 0
        lblSub.Text = "" : txtIva.Text = "" : lblTot.Text = "" : txtRetIsr.Text = "" : txtRetIva.Text = "" : txtIeps.Text = ""
        lblImporteTexto.Text = "" : lblReg.Text = "" : lblDls.Text = ""
        ' The per-rate arrays must be cleared along with the totals, or DIOT amounts would carry
        ' over from the previous invoice.
        Inicializar_SubDot()
    End Sub

    Private Sub Inicializar_SubDot()
        ' Subtotales e iva por tasa para la DIOT en cero.
        For intDot As Integer = 0 To 3
            decSubDot(intDot) = 0 : decIvaDot(intDot) = 0
        Next
    End Sub

    Private Sub Inicializar_Insumo()
        ' Datos del insumo en blanco para capturar el siguiente renglón.
        txtTipIns.Enabled = True : txtIns.Enabled = True
        txtTipIns.Text = "" : txtIns.Text = "" : lblIns.Text = "" : txtCan.Text = "" : lblUni.Text = "" : lblExi.Text = "" : txtUni.Text = ""
        txtCan.Enabled = False : btnLimpiar.Visible = False
    End Sub

    Private Sub Limpiar_Insumo()
        ' Borra el insumo en captura y regresa a la clave.
        Inicializar_Insumo()
        ' The unit-cost field is disabled after Autoriza_Unitario runs, so it stays locked until a
        ' line is loaded again.
        Autoriza_Unitario()
        txtUni.Enabled = False
        txtTipIns.Focus()
    End Sub

    Private Sub Inactivar_Insumo()
        ' La captura de renglones espera a que se acepte el proveedor.
        ActivarInactivar_Insumo(False)
    End Sub

    Private Sub Focus_Insumo()
        ' Captura del siguiente insumo: por código UPC o por tipo y clave.
        txtUpc.Visible = chkUpc.Checked
        If chkUpc.Checked Then
            txtUpc.Text = ""
            txtUpc.Focus()
        Else
            txtTipIns.Focus()
        End If
    End Sub

    Private Sub ActivarInactivar_Grabar(ByVal bolValor As Boolean)
        ' Guardar, Nuevo e Imprimir; iva, ieps y retenciones se capturan sólo con la posición 71.
        GuardarToolStripButton.Enabled = bolValor : NuevoToolStripButton.Enabled = bolValor : ImprimirToolStripButton.Enabled = bolValor
        ' The tax fields become editable only when both bolValor and position 71 allow it.
        Dim bolImp As Boolean = bolValor And Mid(modVecCom, 71, 1) = "1"
        txtIva.Enabled = bolImp : lblIepsTit.Enabled = bolImp : txtIeps.Enabled = bolImp : txtRetIsr.Enabled = bolImp : txtRetIva.Enabled = bolImp
        txtDescuento.Enabled = bolValor
    End Sub

    Private Sub ActivarInactivar_Desc(ByVal bolValor As Boolean)
        ' Modificar el concepto de la póliza.
        ConceptoToolStripButton.Enabled = bolValor
    End Sub

    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        ' Datos del encabezado de la factura.
        For Each ctlEnc As Control In New Control() {txtUuid, txtTabIva, txtTca, chkIva, fraMon, txtFac, txtDsc, txtPrv, dtpFec, txtPed, dtpFei, txtAdu}
            ctlEnc.Enabled = bolValor
        Next
    End Sub

    Private Sub ActivarInactivar_Insumo(ByVal bolValor As Boolean)
        ' Tipo y clave del insumo; cantidad, unitario, iva, ieps y descuento esperan al insumo.
        txtTipIns.Enabled = bolValor : txtIns.Enabled = bolValor
        ' Quantity, cost and tax fields start disabled whatever bolValor is.
        txtCan.Enabled = False : txtUni.Enabled = False
        txtIva.Enabled = False : lblIepsTit.Enabled = False : txtIeps.Enabled = False : txtDescuento.Enabled = False
    End Sub

    Private Sub Autoriza_Unitario()
        ' La posición 8 de modVecCom en "0" impide capturar el precio.
        txtUni.Enabled = (Mid(modVecCom, 8, 1) <> "0")
    End Sub

    Private Sub Msg_Error()
        ' Fills slots 0 to 7 of MsgErr with the validation messages.
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub

    ''' <summary>
    ''' Each currency gets its own colour for the label, the amount in words and the grid caption:
    ''' green for dollars, red for euros and blue for pesos.
    ''' </summary>
    Private Sub Exhibe_Dolares()
        lblMon.Text = "Dólares" : lblMon.ForeColor = Color.Green : lblImporteTexto.ForeColor = Color.Green
        grdCdx.CaptionText = "Factura  en  Dólares" : grdCdx.CaptionBackColor = Color.Green
    End Sub

    Private Sub Exhibe_Euros()
        lblMon.Text = "Euros" : lblMon.ForeColor = Color.Red : lblImporteTexto.ForeColor = Color.Red
        grdCdx.CaptionText = "Factura  en  Euros" : grdCdx.CaptionBackColor = Color.Red
    End Sub

    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos" : lblMon.ForeColor = Color.Blue : lblImporteTexto.ForeColor = Color.Blue
        grdCdx.CaptionText = "Factura  en  Pesos" : grdCdx.CaptionBackColor = Color.Blue
    End Sub

    Private Sub Exhibe_Parametros() Handles ParametrosToolStripButton.Click
        ' Parámetros de la captura: almacén, tipo de cambio, iva por insumo o tabla de iva, moneda,
        ' aduana, crédito y los marcos que se permiten según modVecCom.
        txtAlm.Text = modAlmCom
        Leer_Almacen()
        txtTca.Text = Format(modTca, "###0.00000")
        ' Position 3 set to "1" means IVA is taken from each item. Otherwise a tax table applies,
        ' defaulting to position 2 of modVecCom or to "1" when that is blank, and its rate is
        ' shown.
        chkIva.Checked = (Mid(modVecCom, 3, 1) = "1")
        If chkIva.Checked Then
            txtTabIva.Text = "" : lblIva.Text = "" : txtTabIva.Enabled = False : lblPorIva.Text = ""
        Else
            txtTabIva.Enabled = True : txtTabIva.Text = Mid(modVecCom, 2, 1)
            If Len(txtTabIva.Text) = 0 Then txtTabIva.Text = "1"
            Leer_Iva()
            lblPorIva.Text = Format(decPiv, "#0.0000")
        End If
        ' Position 4 set to "0" starts the invoice in pesos. Anything else starts it in dollars.
        If Mid(modVecCom, 4, 1) = "0" Then radP.Checked = True Else radD.Checked = True
        txtAdu.Text = modAdu
        ' Positions 7, 3, 5, 6 and 11 enable or show the currency, IVA, tax-table, exchange-rate
        ' and customs frames.
        fraMon.Enabled = (Mid(modVecCom, 7, 1) <> "0")
        fraIva.Enabled = (Mid(modVecCom, 3, 1) <> "0")
        fraTabIva.Enabled = (Mid(modVecCom, 5, 1) <> "0")
        fraTipCam.Enabled = (Mid(modVecCom, 6, 1) <> "0")
        fraPedimento.Visible = (Mid(modVecCom, 11, 1) <> "0")
        If Mid(modVecCom, 8, 1) = "0" Then txtUni.Enabled = False
        ' The credit checkbox starts checked unless position 59 is "0".
        chkCre.Checked = (Mid(modVecCom, 59, 1) <> "0")
    End Sub

    Private Sub Proceso_claveAlm()
        ' Almacén capturado: se activan el encabezado y la captura de insumos.
        ActivarInactivar_controles(True)
        ActivarInactivar_Insumo(True)
        btnBorrar.Visible = False : btnGrabar.Visible = False
        ActivarInactivar_Grabar(davCdx.Count > 0)
        Leer_Almacen()
        txtTipIns.Focus()
    End Sub

    Private Sub Carga_FormatoCdx()
        ' Renglones de la factura vacíos (estructura de vwMov) en grdCdx.
        Try
            ' The DataSet is cleared first so that Fill does not add to rows left from an earlier
            ' invoice.
            dasCdx.Clear()
            cnnBDOpeCdx.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx.Open()
            ' The filter on a key of eighteen zeros loads the column layout of vwMov for a new
            ' invoice.
            strCdx = "SELECT * FROM vwMov WHERE aCve  = " & PreparaStr(StrDup(18, "0"))
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpeCdx)
            dapCdx.Fill(dasCdx, "tblCdx")
            davCdx = dasCdx.Tables("tblCdx").DefaultView
            grdCdx.DataSource = davCdx
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try
    End Sub

    Private Sub Calcula_total()
        ' Subtotal e iva de los renglones (tasa de la tabla de iva, o la del insumo cuando el iva va
        ' por insumo: chkIva), retenciones, ieps y total de la factura.
        Dim decTasa As Decimal
        ' Totals are rebuilt from the rows on every call, never adjusted incrementally. For
        ' example, 10 × 5.5 plus 3 × 12.25 gives 91.75, with 14.68 IVA at 16%.
        decTotSub = 0 : decTotIva = 0
        Inicializar_SubDot()
        For intRen As Integer = 0 To davCdx.Count - 1
            decTem = CDec(davCdx(intRen)("aCan")) * CDec(davCdx(intRen)("aUni"))
            If chkIva.Checked = False Then
                decTasa = decPiv
            Else
                ' Leer_Costo_PorIva is called once per row. It sets decPorIva and strDiot, which
                ' choose the rate and the DIOT slot.
                Leer_Costo_PorIva(davCdx(intRen)("aIns").ToString.Trim)
                decTasa = decPorIva
                decSubDot(Val(strDiot)) += decTem : decIvaDot(Val(strDiot)) += decTem * decTasa / 100
            End If
            davCdx(intRen)("aIva") = decTem * decTasa / 100
            decTotSub += decTem : decTotIva += decTem * decTasa / 100
        Next
        lblReg.Text = davCdx.Count.ToString
        ' An empty grid stops here: the line count is shown, but the labels are not rewritten.
        If davCdx.Count = 0 Then Exit Sub
        ' Once lines exist, the currency can no longer be changed.
        fraMon.Enabled = False
        ' Subtotal and IVA are rounded to cents before the withholdings are computed from them.
        decTotSub = Math.Round(decTotSub, 2) : decTotIva = Math.Round(decTotIva, 2)
        Calcular_Retenciones()
        decTotRetIsr = Math.Round(decTotRetIsr, 2) : decTotRetIva = Math.Round(decTotRetIva, 2)
        ' El ieps es el de esta factura (txtIeps); otra forma pudo dejar el de otra en mdecIeps.
        mdecIeps = Importe(txtIeps.Text)
        decTotTot = Math.Round(decTotSub + decTotIva - decTotRetIsr - decTotRetIva + mdecIeps, 2)
        txtRetIsr.Text = Format(decTotRetIsr, "#,##0.00") : txtRetIva.Text = Format(decTotRetIva, "#,##0.00") : txtIeps.Text = Format(mdecIeps, "#,##0.00")
        lblSub.Text = Format(decTotSub, "#,##0.00") : txtIva.Text = Format(decTotIva, "#,##0.00") : lblTot.Text = Format(decTotTot, "#,##0.00")
        mdecRetIsr = decTotRetIsr : mdecRetIva = decTotRetIva
        ' Subtotal en dólares cuando los precios se capturan en dólares (chkDls).
        Tipo_de_Cambio()
        fraDls.Visible = chkDls.Checked
        ' The dollar subtotal divides by decTca as left by Tipo_de_Cambio.
        lblDls.Text = If(chkDls.Checked, Format(decTotSub / decTca, "#,##0.00"), "")
    End Sub

    Private Sub Calcular_Retenciones()
        ' Retenciones por tipo de factura: 1 y 2 isr e iva sobre el subtotal; 3 iva sobre el iva;
        ' 4 a 6 iva sobre los insumos que recuperan; 7 isr (resico).
        Select Case cmbTipoFac.SelectedIndex
            Case 0
                decTotRetIsr = 0 : decTotRetIva = 0
            Case 1, 2
                ' For example, a subtotal of 1000 at 10% ISR gives 100 ISR, and the IVA
                ' withholding is 1000 × mdecPorRetIva / 100.
                decTotRetIva = decTotSub * mdecPorRetIva / 100 : decTotRetIsr = decTotSub * mdecPorRetIsr / 100
            Case 3
                decTotRetIsr = 0 : decTotRetIva = decTotIva * mdecPorDes / 100
            Case 4, 5, 6
                decTotRetIsr = 0
                Calcular_SubTotRecRes()
                ' Index 4 uses mdecPorRecRes, index 5 uses mdecPorFle and index 6 uses mdecPorOut.
                ' Each applies only to the subtotal of items flagged by Calcular_SubTotRecRes.
                decTotRetIva = decSubTotRecRes * If(cmbTipoFac.SelectedIndex = 4, mdecPorRecRes, If(cmbTipoFac.SelectedIndex = 5, mdecPorFle, mdecPorOut)) / 100
            Case 7
                decTotRetIva = 0 : decTotRetIsr = decTotSub * mdecPorRetIsrResico / 100
        End Select
    End Sub

    Private Sub Calcular_SubTotRecRes()
        ' Subtotal de los renglones cuyo insumo tiene "1" en la posición 100 de OpeIns_Vec.
        decSubTotRecRes = 0
        If davCdx.Count = 0 Then Exit Sub
        Try
            cnnBDOpeIns2.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIns2.Open()
            cmdIns2 = New SqlCommand("SELECT OpeIns_Vec FROM OpeIns WHERE OpeIns_Cve = @Cve", cnnBDOpeIns2)
            ' One parameterised command is reused for every row, with only the key changing.
            cmdIns2.Parameters.Add("@Cve", SqlDbType.VarChar, 6)
            For intRen As Integer = 0 To davCdx.Count - 1
                cmdIns2.Parameters("@Cve").Value = davCdx(intRen)("aIns").ToString.Trim
                ' An item not found in OpeIns returns Nothing, which becomes "" and is not
                ' counted.
                strVec = If(cmdIns2.ExecuteScalar(), "").ToString
                If Mid(strVec, 100, 1) = "1" Then decSubTotRecRes += CDec(davCdx(intRen)("aExt"))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIns2.Dispose()
            cnnBDOpeIns2.Close()
            cnnBDOpeIns2.Dispose()
        End Try
    End Sub

    Private Sub Calcula_TotalExt()
        ' Total con letra en la moneda de la factura y, con la interfase contable, la póliza.
        claImpTxt.Clase_DblImporte = decTotTot
        claImpTxt.Clase_StrImporte = ""
        claImpTxt.Clase_StrMoneda = If(radP.Checked, "P", If(radD.Checked, "D", "E"))
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImptxt = claImpTxt.Clase_StrImporte & If(radP.Checked, " M.N.)", If(radD.Checked, " DLLS)", " EUROS)"))
        lblImporteTexto.Text = modImptxt
        ' The journal entry is built only with an accounting connection (staCnx "1") and valid
        ' accounts. The concept is reassigned only when bolRep is False.
        If staCnx = "1" AndAlso ValidaCtaContab() Then
            bolDes = False
            If bolRep = False Then Asignar_StrCon()
            Crear_PolizaContab()
        End If
    End Sub

    Private Sub ReCalcular()
        ' Total con el iva, el ieps, el descuento y las retenciones capturados a mano.
        decTotIva = Importe(txtIva.Text) : mdecIeps = Importe(txtIeps.Text) : decDescuento = Importe(txtDescuento.Text)
        decTotRetIsr = Importe(txtRetIsr.Text) : decTotRetIva = Importe(txtRetIva.Text)
        mdecRetIsr = decTotRetIsr : mdecRetIva = decTotRetIva
        decTotTot = Math.Round(decTotSub + decTotIva - decTotRetIsr - decTotRetIva + mdecIeps, 2)
        lblTot.Text = Format(decTotTot, "#,##0.00")
        Calcula_TotalExt()
    End Sub

    Private Sub Aplicar_Descuento()
        ' Prorratea el descuento (decPorDsc: descuento entre subtotal) en el precio de cada renglón.
        For intRen As Integer = 0 To davCdx.Count - 1
            davCdx(intRen)("aUni") = CDec(davCdx(intRen)("aUni")) * (1 - decPorDsc)
            davCdx(intRen)("aExt") = CDec(davCdx(intRen)("aUni")) * CDec(davCdx(intRen)("aCan"))
        Next
        ' The totals are recomputed afterwards because each row's cost and extension have changed.
        Calcula_total()
        Calcula_TotalExt()
    End Sub

    Private Sub Verificar_Impresion()
        ' Sólo una factura con renglones se puede imprimir.
        ImprimirToolStripButton.Enabled = davCdx.Count > 0
    End Sub

    Private Sub Verificar_CarpetaFE()
        ' Carpetas de los CFD (XML) de compras y ventas del año.
        Try
            ' Each folder is created only when its path is set and the folder does not exist. Any
            ' error is ignored.
            If strPathCfdCom <> "" AndAlso Not Directory.Exists(strPathCfdCom & "\Xml") Then Directory.CreateDirectory(strPathCfdCom & "\Xml")
            If strPathCfdVta <> "" AndAlso Not Directory.Exists(strPathCfdVta) Then Directory.CreateDirectory(strPathCfdVta)
        Catch ex As Exception
        End Try
    End Sub

End Class
