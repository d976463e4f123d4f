' Computes the totals of a purchase invoice held in the detail view davCdx and manages the state
' of the form's capture controls. Calcula_total walks the detail rows to accumulate subtotal and
' VAT, then calls Calcular_Retenciones to derive withholdings and Calcula_TotalExt to convert the
' final total to words. When staCnx is "1" and ValidaCtaContab passes, Calcula_TotalExt goes on to
' build an accounting entry through Crear_PolizaContab. The grid cursor grdCdx.CurrentRowIndex
' serves as the shared row pointer for every loop, and form-level totals such as decTotSub,
' decTotIva and decTotTot carry results from one step to the next. The remaining methods reset or
' enable controls according to single-character flags in modVecCom.
Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

    Private Sub Calcula_total()
        '---------------------------------------------------------------------
        'Asigna a la variable total el contenido de la suma de la columna importe
        '---------------------------------------------------------------------
        intReg = davCdx.Count.ToString()

        ' The grid cursor doubles as the row pointer, so reading at CurrentRowIndex on pass intI
        ' reads row intI-1.
        grdCdx.CurrentRowIndex = 0
        decTotSub = 0
        ' Taxes are only reset when captured per line; otherwise decTotIva keeps whatever value it
        ' already held.
        If bolCalcIva Then decTotIva = 0
        '-------------------------------------------------------
        Inicializar_SubDot()
        ' The connection stays open across the whole loop so that Leer_Costo_PorIva can be called
        ' for each row.
        cnnBDOpeCto.ConnectionString = modstrcnnBDOpe
        cnnBDOpeCto.Open()
        For intI = 1 To intReg
            'Calculo de sub total 
            strClaveIns = davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns")
            ' Line amount is quantity times unit price, for example 3 × 10 = 30.
            decTem = CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan")) * CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni"))
            decTotSub += decTem
            If bolCalcIva Then 'si se captura el iva en la misma linea
                If chkIva.Checked = False Then 'el iva se calcula sobre el precio del insumo
                    ' With decPiv at 16 the 30 from the example adds 4.80 of VAT.
                    decTotIva += (decTem * decPiv / 100)
                Else 'el iva ya viene incluido en el precio
                    Leer_Costo_PorIva()
                    decTotIva += (decTem * decPorIva / 100)
                    'para el DIOT
                    decSubx = decTem
                    decIvax = (decSubx * decPorIva / 100)
                    ' Per-row amounts are accumulated into the decSubDot and decIvaDot buckets
                    ' keyed by strDiot, which this method does not set itself.
                    decSubDot(strDiot) += decSubx
                    decIvaDot(strDiot) += decIvax
                End If
            End If
            grdCdx.CurrentRowIndex = intI
        Next
        cnnBDOpeCto.Close()
        cnnBDOpeCto.Dispose()

        lblReg.Text = davCdx.Count.ToString

        ' With no detail rows, none of the labels below are refreshed and fraMon keeps its enabled
        ' state.
        If davCdx.Count > 0 Then 'Cuando el dataview es maypr a cero, quiere decir que se capturó algun detalle
            fraMon.Enabled = False

            ' Subtotal and VAT are rounded before Calcular_Retenciones, so the withholdings are
            ' computed from two-decimal values.
            decTotSub = Math.Round(decTotSub, 2)
            decTotIva = Math.Round(decTotIva, 2)
            Calcular_Retenciones()
            decTotRetIsr = Math.Round(decTotRetIsr, 2)
            decTotRetIva = Math.Round(decTotRetIva, 2)

            ' Example: subtotal 100, VAT 16, ISR withholding 10, VAT withholding 10.67 and
            ' mdecIeps 0 give 100 + 16 − 10 − 10.67 = 95.33.
            decTotTot = decTotSub + decTotIva - decTotRetIsr - decTotRetIva + mdecIeps
            decTotTot = Math.Round(decTotTot, 2)

            txtRetIsr.Text = Format(decTotRetIsr, "#,##0.00").ToString
            txtRetIva.Text = Format(decTotRetIva, "#,##0.00").ToString
            txtIeps.Text = Format((mdecIeps), "#,##0.00").ToString

            lblSub.Text = Format(decTotSub, "#,##0.00").ToString
            txtIva.Text = Format(decTotIva, "#,##0.00").ToString

            ' The rounded withholdings are kept in module fields so they remain available after
            ' this method returns.
            mdecRetIsr = decTotRetIsr
            mdecRetIva = decTotRetIva

            lblTot.Text = Format(decTotTot, "#,##0.00").ToString
            ' Must run after decTotTot is final, because it converts that amount to text and may
            ' go on to create the accounting entry.
            Calcula_TotalExt()
            ' Leaves the grid cursor positioned on the last detail row.
            grdCdx.CurrentRowIndex = intReg - 1
            'OBTIENE EL VALOR DEL TOTAL EN DOLARES
            If chkDls.Checked = True Then
                fraDls.Visible = True
                ' The dollar figure is based on the subtotal and not the total, for example 1000 /
                ' 20 = 50.00.
                lblDls.Text = Format(decTotSub / modTca, "#,##0.00")
            Else
                lblDls.Text = ""
                fraDls.Visible = False
            End If
        End If

        '--------------------------------------------------------------------------------

    End Sub
    Private Sub Calcular_Retenciones()
        ' The selected invoice type picks the withholding rule. When bolCalc is False, only the
        ' values a case explicitly zeroes change, and the others keep their previous contents.
        Select Case cmbTipoFac.SelectedIndex
            Case 0
                decTotRetIsr = 0
                decTotRetIva = 0
            ' Types 1 and 2 share one rule, with both withholdings taken as percentages of the
            ' rounded subtotal.
            Case 1, 2
                If bolCalc = True Then
                    decTotRetIva = (decTotSub * mdecPorRetIva / 100)
                    decTotRetIsr = (decTotSub * mdecPorRetIsr / 100)
                End If
            Case 3
                decTotRetIsr = 0
                If bolCalc = True Then
                    ' For type 3 the VAT withholding is a percentage of the VAT itself and not of
                    ' the subtotal.
                    decTotRetIva = (decTotIva * mdecPorDes / 100)
                End If
            Case 4
                decTotRetIsr = 0
                ' Types 4 to 6 all withhold from the subtotal of flagged items and differ only in
                ' the percentage applied.
                Calcular_SubTotRecRes()
                If bolCalc = True Then
                    decTotRetIva = (decSubTotRecRes * mdecPorRecRes / 100)
                End If
            Case 5
                decTotRetIsr = 0
                Calcular_SubTotRecRes()
                If bolCalc = True Then
                    decTotRetIva = (decSubTotRecRes * mdecPorFle / 100)
                End If
            Case 6
                decTotRetIsr = 0
                Calcular_SubTotRecRes()
                If bolCalc = True Then
                    decTotRetIva = (decSubTotRecRes * mdecPorOut / 100)
                End If
            Case 7
                decTotRetIva = 0
                If bolCalc = True Then
                    ' Type 7 withholds ISR only, using its own percentage mdecPorRetIsrResico.
                    decTotRetIsr = (decTotSub * mdecPorRetIsrResico / 100)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Sums the extended amount aExt of every detail row whose item record carries "1" at position
    ''' 100 of its flag string, leaving the result in decSubTotRecRes.
    ''' </summary>
    Private Sub Calcular_SubTotRecRes()
        grdCdx.CurrentRowIndex = 0
        decSubTotRecRes = 0
        If davCdx.Count > 0 Then
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            ' Leer_Insumo2 runs its query on cnnBDOpe, so the connection has to be open before the
            ' loop begins.
            cnnBDOpe.Open()
            For intSel = 0 To davCdx.Count - 1
                grdCdx.CurrentRowIndex = intSel
                'Lee el insumo
                Try
                    ' A row without a readable key gets an empty key, and Leer_Insumo2 then finds
                    ' no item for it.
                    strClaveIns = davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns").ToString.Trim
                Catch ex As Exception
                    strClaveIns = ""
                End Try
                Leer_Insumo2()
                ' When the item is missing, strVec keeps its 100 zeros; when the column read fails
                ' it is empty and Mid returns "". In both cases the row is left out of the sum.
                If Mid(strVec, 100, 1) = "1" Then '01 : Recupera/Reserva
                    'Lee el total extendido
                    Try
                        decRecRes = davCdx.Item(grdCdx.CurrentRowIndex).Item("aExt")
                    Catch ex As Exception
                        decRecRes = 0
                    End Try
                    decSubTotRecRes += decRecRes
                End If
            Next
            ' Resets the cursor to the first row so the caller starts from a known position.
            grdCdx.CurrentRowIndex = 0
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Loads the flag string for the item in strClaveIns from column index 13 of OpeIns into
    ''' strVec, and reports in bolExisteIns whether the item was found.
    ''' </summary>
    Private Sub Leer_Insumo2()
        Try
            ' Default of 100 "0" characters, so position checks on a missing item read "0".
            strVec = StrDup(100, "0")
            bolExisteIns = False
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @Cve"
            cmdIns = New SqlClient.SqlCommand(strIns, cnnBDOpe)
            ' A blank key is sent as DBNull, and a comparison with NULL matches no row.
            cmdIns.Parameters.AddWithValue("@Cve", If(strClaveIns.Trim = "", CObj(DBNull.Value), CObj(strClaveIns.Trim)))
            dapIns.SelectCommand = New SqlClient.SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand.Parameters.AddWithValue("@Cve", If(strClaveIns.Trim = "", CObj(DBNull.Value), CObj(strClaveIns.Trim)))
            darIns = cmdIns.ExecuteReader
            ' Only the first matching row is read.
            If darIns.HasRows = True Then
                If darIns.Read Then
                    Try
                        strVec = darIns.GetString(13).Trim
                    Catch ex As Exception
                        strVec = ""
                    End Try
                    bolExisteIns = True
                End If
            End If

        Catch err As Exception
            ' Errors are shown to the user and not rethrown, so callers continue with the default
            ' strVec.
            MessageBox.Show(err.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Converts decTotTot to words in the selected currency and may trigger creation of the
    ''' accounting entry.
    ''' </summary>
    Private Sub Calcula_TotalExt()
        '------------------------------------------------------------------------------
        'setea el total en pesos/Dólares/Euros
        '------------------------------------------------------------------------------

        claImpTxt.Clase_DblImporte = decTotTot
        claImpTxt.Clase_StrImporte = ""
        ' Any state in which neither the pesos nor the dollars option is checked is treated as
        ' euros.
        If radP.Checked Then
            claImpTxt.Clase_StrMoneda = "P"
        ElseIf radD.Checked Then
            claImpTxt.Clase_StrMoneda = "D"
        Else
            claImpTxt.Clase_StrMoneda = "E"
        End If
        ' The conversion reads Clase_DblImporte and Clase_StrMoneda and writes the wording back
        ' into Clase_StrImporte, which was cleared just above.
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImptxt = claImpTxt.Clase_StrImporte

        If radP.Checked = True Then
            ' The suffix adds the currency abbreviation and a closing parenthesis to the wording
            ' produced by the class.
            modImptxt = modImptxt & " M.N.)"
        ElseIf radD.Checked = True Then
            modImptxt = modImptxt & " DLLS)"
        Else
            modImptxt = modImptxt & " EUROS)"
        End If
        lblImporteTexto.Text = modImptxt

        ' The entry is built only when staCnx is "1" and the account validation passes; bolDes is
        ' cleared before the entry is created.
        If staCnx = "1" Then
            If ValidaCtaContab() Then
                bolDes = False
                If bolRep = False Then Asignar_StrCon()
                Crear_PolizaContab()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears the item entry fields, leaves quantity and unit price disabled and puts focus back on
    ''' txtTipIns.
    ''' </summary>
    Private Sub Limpiar_Insumo()
        txtTipIns.Enabled = True
        txtIns.Enabled = True
        txtTipIns.Text = ""
        txtIns.Text = ""
        lblIns.Text = ""
        txtCan.Text = ""
        lblUni.Text = ""
        lblExi.Text = ""
        txtUni.Enabled = True
        txtUni.Text = ""

        Autoriza_Unitario()

        txtCan.Enabled = False
        txtUni.Enabled = False
        btnLimpiar.Visible = False
        txtTipIns.Focus()
    End Sub

    Private Sub Inicializar_Insumo()
        txtTipIns.Enabled = True
        txtIns.Enabled = True
        txtTipIns.Text = ""
        txtIns.Text = ""
        lblIns.Text = ""
        txtCan.Text = ""
        lblUni.Text = ""
        lblExi.Text = ""
        txtUni.Text = ""
        txtCan.Enabled = False
        btnLimpiar.Visible = False
    End Sub

    ''' <summary>
    ''' Save, new and print follow bolValor. The tax and withholding fields follow it only when flag
    ''' 71 of modVecCom is "1", and otherwise they stay disabled.
    ''' </summary>
    Private Sub ActivarInactivar_Grabar(ByVal bolValor As Boolean)
        GuardarToolStripButton.Enabled = bolValor
        NuevoToolStripButton.Enabled = bolValor
        ImprimirToolStripButton.Enabled = bolValor
        '19 Oct 2010.
        If Mid(modVecCom, 71, 1) = "1" Then
            txtIva.Enabled = bolValor
            lblIepsTit.Enabled = bolValor
            txtIeps.Enabled = bolValor
            txtRetIsr.Enabled = bolValor
            txtRetIva.Enabled = bolValor
        Else
            txtIva.Enabled = False
            lblIepsTit.Enabled = False
            txtIeps.Enabled = False
            txtRetIsr.Enabled = False
            txtRetIva.Enabled = False
        End If
        '19 Oct 2010.

        txtDescuento.Enabled = bolValor
        txtUuid.Enabled = bolValor
    End Sub

    Private Sub Autoriza_Unitario()
        ' Flag 8 of modVecCom decides whether the unit price may be typed.
        If Mid(modVecCom, 8, 1) = "0" Then
            txtUni.Enabled = False
        Else
            txtUni.Enabled = True
        End If
    End Sub

    Private Sub Rango_Fecha()
        ' Limits both date pickers' allowed range to calendar year modAno.
        dtpFec.MinDate = New Date(modAno, 1, 1)
        dtpFec.MaxDate = New Date(modAno, 12, 31)
    End Sub

    Private Sub Inicializar_Campos()
        '52 Sep 2011.
        Rango_Fecha()
        '52 Sep 2011.
        Inicializar_camposTxt()
        'Definir el estado inicial de los controles
        ActivarInactivar_controles(False)
        ActivarInactivar_Insumo(False)
        ActivarInactivar_BotonesInsumo(False)
        ' Saving is enabled only when detail rows already exist.
        If davCdx.Count > 0 Then
            ActivarInactivar_Grabar(True)
        Else
            ActivarInactivar_Grabar(False)
        End If
        txtAlm.Text = ""
        lblAlm.Text = ""
        txtTabIva.Text = ""
        lblExi.Text = ""
        lblUni.Text = ""
        lblIva.Text = ""
        lblPol.Text = ""
        ' The exchange rate is shown with five decimals.
        txtTca.Text = Format(modTca, "##0.00000")
        'crear una fecha de movimiento con la fecha actual del sistema
        Try
            ' The current date can fall outside the modAno range set by Rango_Fecha; the resulting
            ' exception is swallowed and the picker keeps its previous value.
            dtpFec.Value = Today.ToShortDateString
        Catch ex As Exception
        End Try
        txtPed.Text = ""
        txtAdu.Text = modAdu

        'crear una fecha de vigencia 
        dtpFei.Value = Today.ToShortDateString
        '---------------------------------------------------------------
        'Si la unidad de almacén no tiene acceso a base de créditos (62=1) Aí o no aplica CREDITOS
        'no permitir que les puedan negar los registros en varchar
        '---------------------------------------------------------------
        If Mid(modVecCom, 62, 1) = "1" Then chkCre.Enabled = False
        '---------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Resets the per-invoice flags, text fields, account and name strings, debit and credit totals
    ''' and error marks to start a new invoice.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        bolUuid = False
        bolFolFis = False
        bolCalcIva = False
        '52 Sep 2011.
        Rango_Fecha()
        '52 Sep 2011.
        strUuidAnt = ""
        txtUuid.Text = ""
        txtFac.Text = ""
        txtPrv.Text = ""
        lblPrv.Text = ""
        txtDsc.Text = ""
        decDsc = 0
        decDescuento = 0
        lblDom.Text = ""
        lblCiu.Text = ""
        lblPorIva.Text = ""
        txtRetIsr.Text = ""
        txtRetIva.Text = ""
        lblSub.Text = ""
        txtIva.Text = ""
        txtDescuento.Text = ""
        lblTot.Text = ""
        lblReg.Text = ""
        lblImporteTexto.Text = ""
        lblZon.Text = ""
        lblDescZon.Text = ""
        lblZn.Visible = False
        lblZon.Visible = False
        lblDescZon.Visible = False
        btnDes.Visible = False
        txtDes.Visible = False
        strCtaAlm = ""
        strCtaIva = ""
        strCtaPrv = ""
        strNomAlm = ""
        strNomIva = ""
        strNomPrv = ""
        strCtaPrv2 = ""
        strNomPrv2 = ""
        strCtaPrv3 = ""
        strNomPrv3 = ""
        strCta = ""
        strNom = ""
        strRef = ""
        strCon = ""
        decDeb = 0
        decHab = 0
        lblDebe.Text = ""
        lblHaber.Text = ""
        lblReg2.Text = ""
        ' The caption shows pesos when that option is checked and dollars in every other case.
        If radP.Checked = True Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If
        ErrorProv.SetError(txtAlm, "")
        ErrorProv.SetError(txtFac, "")
        ErrorProv.SetError(txtPrv, "")
        ErrorProv.SetError(txtDsc, "")
        ErrorProv.SetError(txtDescuento, "")
        ErrorProv.SetError(txtIva, "")
        ErrorProv.SetError(txtDescuento, "")
        ErrorProv.SetError(txtTca, "")
        ErrorProv.SetError(txtUuid, "")
        ' Reformats the grid only when staCnx is "1".
        If staCnx = "1" Then Carga_FormatoGrid2()
        'Para que tenga acceso a ir a capturar el código de búsqueda
        bolNuevoCdx = True
    End Sub

    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        txtUuid.Enabled = bolValor
        txtTabIva.Enabled = bolValor
        txtTca.Enabled = bolValor
        chkIva.Enabled = bolValor
        fraMon.Enabled = bolValor
        txtFac.Enabled = bolValor
        txtDsc.Enabled = bolValor
        txtPrv.Enabled = bolValor
        dtpFec.Enabled = bolValor
        txtPed.Enabled = bolValor
        dtpFei.Enabled = bolValor
        txtAdu.Enabled = bolValor
    End Sub

    ''' <summary>
    ''' Only the item type and item code fields follow bolValor; quantity, unit price, tax, discount
    ''' and UUID fields are always disabled here.
    ''' </summary>
    Private Sub ActivarInactivar_Insumo(ByVal bolValor As Boolean)
        Try
            txtTipIns.Enabled = bolValor
        Catch ex As Exception

        End Try
        Try
            txtIns.Enabled = bolValor
        Catch ex As Exception

        End Try
        Try
            txtCan.Enabled = False
        Catch ex As Exception

        End Try
        Try
            txtUni.Enabled = False
        Catch ex As Exception

        End Try
        '03 Jun 2011.
        Try
            txtIva.Enabled = False
            lblIepsTit.Enabled = False
            txtIeps.Enabled = False
        Catch ex As Exception
        End Try
        '03 Jun 2011.
        txtDescuento.Enabled = False
        txtUuid.Enabled = False
    End Sub

    Private Sub ActivarInactivar_BotonesInsumo(ByVal bolValor As Boolean)
        btnBorrar.Visible = bolValor
        btnGrabar.Visible = bolValor
    End Sub

    ''' <summary>
    ''' Fills MsgErr indices 0 to 7 with the validation messages.
    ''' </summary>
    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub

    Private Sub Exhibe_Dolares()
        lblMon.Text = "Dólares"
        lblMon.ForeColor = Color.Green
        lblImporteTexto.ForeColor = Color.Green
        grdCdx.CaptionText = "Factura  en  Dólares"
        grdCdx.CaptionBackColor = Color.Green
    End Sub

    Private Sub Exhibe_Euros()
        lblMon.Text = "Euros"
        lblMon.ForeColor = Color.Red
        lblImporteTexto.ForeColor = Color.Red
        grdCdx.CaptionText = "Factura  en  Euros"
        grdCdx.CaptionBackColor = Color.Red
    End Sub

    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos"
        lblMon.ForeColor = Color.Blue
        lblImporteTexto.ForeColor = Color.Blue
        grdCdx.CaptionText = "Factura  en  Pesos"
        grdCdx.CaptionBackColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Builds an SQL literal. Blank input yields the unquoted word NULL; otherwise single quotes
    ''' are doubled, the value is trimmed and wrapped in quotes, so a'b becomes 'a''b'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then Return "NULL"
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    Private Sub Exhibe_mensaje()
        ' Case 1 stores the yes/no answer in Respuesta; case 2 only warns; any other value shows
        ' nothing.
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub

    Private Sub Crear_PolizaContab()
        '26 Ene 2008--------
        '----------------------------------------------------------------
        '24 Ene 2008: Transfiere los datos contabilizados a una tabla.
        '----------------------------------------------------------------
        If Mid(modVecCom, 74, 1) = "1" Then
            Leer_Zona()
            Calcular_TotPorSel()
            Cargar_TotalPorCta()
            Crear_PolizaContab_Tabla()
        Else
            Crear_PolizaContab_Cuentas()
        End If
    End Sub

    ''' <summary>
    ''' Fills decSel(1..100) with line amounts grouped by the first position marked "1" in each
    ''' item's strVecSel.
    ''' </summary>
    Private Sub Calcular_TotPorSel()
        For intSel = 1 To 100
            decSel(intSel) = 0
        Next
        grdCdx.CurrentRowIndex = 0
        If davCdx.Count > 0 Then
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            For intSel = 0 To davCdx.Count - 1
                grdCdx.CurrentRowIndex = intSel
                strClaveIns = davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns").ToString.Trim
                Leer_InsSel()
                For intKont = 1 To 100
                    ' Each row adds to only one bucket: the first flagged position wins and Exit
                    ' For stops the search.
                    If bolExisteIns AndAlso Mid(strVecSel, intKont, 1) = "1" Then
                        decCan = davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan")
                        decUni = davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni")
                        ' Example: quantity 2 at unit price 50 with the first "1" at position 4
                        ' adds 100 to decSel(4).
                        decSel(intKont) += (decCan * decUni)

                        grdCdx.CurrentRowIndex = intSel + 1
                        Exit For
                    End If
                Next
            Next
            grdCdx.CurrentRowIndex = 0
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the configuration rows from OpeTrc and sets each row's aImp to the bucket total
    ''' named by its aSel, but only for rows whose zone equals lblZon; all other rows get 0.
    ''' </summary>
    Private Sub Cargar_TotalPorCta()
        Cargar_vwTrc()
        For intSel = 0 To davTri.Count - 1
            Try
                dr6 = dasTri.Tables("tabTri").Rows(intSel)
                If dr6.Item("aZon") = lblZon.Text.Trim Then
                    dr6.Item("aImp") = decSel(dr6.Item("aSel"))
                Else
                    dr6.Item("aImp") = 0
                End If
            Catch ex As Exception
                ' A row whose aSel cannot index decSel, or whose fields cannot be compared, gets
                ' an amount of 0.
                dr6.Item("aImp") = 0
            End Try
        Next intSel
    End Sub
    ''' <summary>
    ''' Fills dasTri from OpeTrc joined with zone and selection descriptions, and exposes the table
    ''' through davTri.
    ''' </summary>
    Private Sub Cargar_vwTrc()
        Try
            cnnBDOpeTri.ConnectionString = modstrcnnBDOpe
            cnnBDOpeTri.Open()
            dasTri.Clear()
            ' Inner joins drop OpeTrc rows whose zone or selection has no matching description.
            strTri = "SELECT OpeTrc.OpeTrc_Clave AS aCve, OpeTrc.OpeTrc_Zon AS aZon, OpeZon.OpeZon_Des AS aDzo, OpeTrc.OpeTrc_Sel AS aSel, OpeAcc.OpeAcc_Desc AS aDse, OpeTrc.OpeTrc_Cta AS aCta, OpeTrc.OpeTrc_Nom AS aNom, OpeTrc.OpeTrc_Imp AS aImp, OpeTrc.OpeTrc_Ct2 AS aCt2, OpeTrc.OpeTrc_Nc2 AS aNc2 FROM OpeTrc INNER JOIN OpeZon ON OpeTrc.OpeTrc_Zon = OpeZon.OpeZon_Cve INNER JOIN OpeAcc ON OpeTrc.OpeTrc_Sel = OpeAcc.OpeAcc_Clave "
            dapTri.SelectCommand = New SqlClient.SqlCommand(strTri, cnnBDOpeTri)
            dasTri = New DataSet
            dapTri.Fill(dasTri, "tabTri")

            If dasTri IsNot Nothing Then
                davTri = New DataView
                davTri = dasTri.Tables("tabTri").DefaultView
            End If

        Catch ex As Exception
            ' On failure the error is shown and davTri keeps its previous view.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTri.Dispose()
            dasTri.Dispose()
            cnnBDOpeTri.Close()
            cnnBDOpeTri.Dispose()
        End Try
    End Sub

End Class
