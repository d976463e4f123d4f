' Reprint, label and export screen for purchase invoices held in the OpeDoc/OpeIns database.
' Ejecuta_Filtro narrows the document list, and Limite_Fechas bounds the date pickers.
' Calcula_total and Calcular_Retenciones turn the current invoice's lines into subtotal,
' withholdings, total and the amount in words. The toolbar handlers then hand the loaded lines to
' frmCom_ImpReportes, build a label table with consecutive folios, or post the invoice to the
' corporate server's payables. The steps communicate through form-level fields (intI, intJ,
' strClaveIns, strVec, the dec totals, mEti) rather than parameters, so call order matters.
Partial Public Class frmCom_ReimprimeFac
    Inherits System.Windows.Forms.Form
#Region " Botones ordinarios "
#Region " Cosas de la grid "
    ''' <summary>
    ''' Builds a DataView RowFilter from the search controls and applies it to davDoc. For example,
    ''' an empty name, invoice "A1" and type index 1 give "(aFac LIKE 'A1*') AND (aTip = 'E') AND
    ''' (aFec &gt;= '…' AND aFec &lt;= '…')".
    ''' </summary>
    Private Sub Ejecuta_Filtro()
        Select Case cmbTipo.SelectedIndex
            Case 0 : strTip = "C"
            Case 1 : strTip = "E"
            Case Else : strTip = "C"
        End Select
        ' Single quotes in the name are doubled so a name like O'Brien becomes '*O''Brien*' and
        ' the filter expression stays valid.
        strFilNombre = "(aNom LIKE '*" & Replace(txtNombre.Text, "'", "''") & "*')"
        ' The invoice clause is always included: the appended "*" means PreparaStr never sees a
        ' blank value, so it never returns NULL here and an empty box matches every invoice.
        strFilFac = "(aFac LIKE " & PreparaStr(txtFactura.Text & "*") & ")"
        strFilTipo = "(aTip = " & PreparaStr(strTip) & ")"
        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")
        ' Both bounds come from ToShortDateString, so the comparison text follows the current
        ' culture's short date format; the yyyyMMdd strings above do not take part in the filter.
        strFilFecha = "(aFec >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & " AND aFec <= " & _
            PreparaStr(dtpFechaFin.Value.ToShortDateString) & ")"
        strFiltro = ""
        If txtNombre.Text <> "" Then strFiltro = strFilNombre
        If strFiltro = "" Then
            strFiltro = strFilFac
        Else
            strFiltro = strFiltro & " AND " & strFilFac
        End If
        ' Index 2 of cmbTipo adds no type clause, so both "C" and "E" documents are listed.
        If cmbTipo.SelectedIndex <> 2 Then
            If strFiltro = "" Then
                strFiltro = strFilTipo
            Else
                strFiltro = strFiltro & " AND " & strFilTipo
            End If
        End If

        If strFiltro = "" Then
            strFiltro = strFilFecha
        Else
            strFiltro = strFiltro & " AND " & strFilFecha
        End If
        davDoc.RowFilter = strFiltro
        ' modStrFiltro keeps a copy of the last applied filter at module level.
        modStrFiltro = strFiltro
    End Sub
    ''' <summary>
    ''' Sets both date pickers' allowed range to the oldest and newest OpeDoc_Fec and shows that
    ''' full range. Any failure in the outer block is swallowed, leaving the pickers as they were,
    ''' and the connection is closed and disposed in every case.
    ''' </summary>
    Private Sub Limite_Fechas()
        Try
            cnnBDOpeFec.ConnectionString = modstrcnnBDOpe
            cnnBDOpeFec.Open()
            strFec = "SELECT MIN(OpeDoc_Fec) FROM OpeDoc"
            cmdFec = New SqlClient.SqlCommand(strFec, cnnBDOpeFec)
            Try
                ' If the query fails or the scalar cannot be assigned, for example a NULL result
                ' on an empty table, the bound falls back to today.
                datFecha1 = cmdFec.ExecuteScalar
            Catch et As Exception
                datFecha1 = Today
            End Try

            strFec = "SELECT MAX(OpeDoc_Fec) FROM OpeDoc"
            cmdFec = New SqlClient.SqlCommand(strFec, cnnBDOpeFec)
            Try
                datFecha2 = cmdFec.ExecuteScalar
            Catch et As Exception
                datFecha2 = Today
            End Try

            ' MinDate is set before MaxDate on each picker, and the displayed text is set
            ' afterwards so it falls inside the new limits.
            dtpFechaIni.MinDate = datFecha1
            dtpFechaIni.MaxDate = datFecha2
            dtpFechaFin.MinDate = datFecha1
            dtpFechaFin.MaxDate = datFecha2
            dtpFechaIni.Text = datFecha1.ToShortDateString
            dtpFechaFin.Text = datFecha2.ToShortDateString
        Catch ex As Exception
        Finally
            cnnBDOpeFec.Close()
            cnnBDOpeFec.Dispose()
        End Try
    End Sub
#End Region
#Region " Botones de radio "
    ''' <summary>
    ''' Both radio handlers fire when the selection moves, and each ends in the same display for the
    ''' checked button, so the order they run in does not matter.
    ''' </summary>
    Private Sub radP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radP.CheckedChanged
        If radP.Checked Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If
    End Sub
    Private Sub radD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radD.CheckedChanged
        If radD.Checked Then
            Exhibe_Dolares()
        Else
            Exhibe_Pesos()
        End If
    End Sub
    Private Sub Exhibe_Dolares()
        lblMon.Text = "Dólares"
        lblMon.ForeColor = Color.Green
        lblImporteTexto.ForeColor = Color.Green
        grdCdx.CaptionText = "Factura  en  Dólares"
        grdCdx.CaptionBackColor = Color.Green
    End Sub
    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos"
        lblMon.ForeColor = Color.Blue
        lblImporteTexto.ForeColor = Color.Blue
        grdCdx.CaptionText = "Factura  en  Pesos"
        grdCdx.CaptionBackColor = Color.Blue
    End Sub
    ''' <summary>
    ''' Converts each line of tblCdxIns to dollars in place by dividing the unit price by that
    ''' line's exchange rate and recomputing the extension. Rows are read from the table by position
    ''' up to the view's count, so the view is expected to list the same rows in the same order.
    ''' </summary>
    Private Sub Convierte_a_Dolares()
        If davCdxIns.Count > 0 Then
            With Me
                For intI = 0 To davCdxIns.Count - 1
                    Try
                        dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                        strClaveIns = dr1("aIns")
                        DecTipCam = dr1("aTca")
                        ' A rate below 1, including 0, is treated as 1, leaving the price
                        ' unchanged. For example, aUni 200 with aTca 20 becomes 10, and aExt
                        ' becomes 10 × aCan.
                        If DecTipCam < 1 Then DecTipCam = 1
                        dr1("aUni") = dr1("aUni") / DecTipCam
                        dr1("aExt") = dr1("aUni") * dr1("aCan")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Next
            End With
        End If
    End Sub
    ''' <summary>
    ''' Totals the invoice lines by moving the grid cursor row by row and reading davCdxIns at
    ''' CurrentRowIndex, so the grid must show davCdxIns. decTotIva and decTotIeps are not computed
    ''' here; they keep whatever values were set before the call.
    ''' </summary>
    Private Sub Calcula_total()
        intReg = davCdxIns.Count.ToString
        grdCdx.CurrentRowIndex = 0
        decTotSub = 0
        decCan = 0
        With Me
            ' Each pass reads the row under the cursor and then advances it. decTotSub accumulates
            ' aCan × aUni, and decCan accumulates the quantities.
            For intI = 1 To intReg
                strClaveIns = davCdxIns.Item(grdCdx.CurrentRowIndex)("aIns")
                decTem = davCdxIns.Item(grdCdx.CurrentRowIndex)("aCan") * davCdxIns.Item(grdCdx.CurrentRowIndex)("aUni")
                decTotSub = decTotSub + decTem
                decCan = decCan + davCdxIns.Item(grdCdx.CurrentRowIndex)("aCan")
                grdCdx.CurrentRowIndex = intI
            Next
            lblReg.Text = davCdxIns.Count.ToString
            If davCdxIns.Count > 0 Then
                lblSub.Text = Format(decTotSub, "#,##0.00").ToString
                decTotSub = Math.Round(decTotSub, 2)
                decTotIva = Math.Round(decTotIva, 2)
                ' Effective IVA rate from the rounded totals; for example, subtotal 1000 and IVA
                ' 160 give 16.00.
                decPiv = (decTotIva / decTotSub) * 100
                decPiv = Math.Round(decPiv, 2)

                ' Withholdings are computed from the subtotal just rounded above, then rounded
                ' themselves before entering the total.
                Calcular_Retenciones()

                decTotRetIsr = Math.Round(decTotRetIsr, 2)
                decTotRetIva = Math.Round(decTotRetIva, 2)

                ' For example, with subtotal 1000, IVA 160, IEPS 0 and type 3 (IVA fully
                ' withheld), the total is 1000 + 160 + 0 − 0 − 160 = 1000.00.
                decTotTot = decTotSub + decTotIva + decTotIeps - decTotRetIsr - decTotRetIva
                decTotTot = Math.Round(decTotTot, 2)

                lblRetIsr.Text = Format(decTotRetIsr, "#,##0.00").ToString
                lblRetIva.Text = Format(decTotRetIva, "#,##0.00").ToString
                lblSub.Text = Format(decTotSub, "#,##0.00").ToString
                txtIva.Text = Format(decTotIva, "#,##0.00").ToString

                mdecRetIsr = decTotRetIsr

                mdecRetIva = decTotRetIva

                lblTot.Text = Format(decTotTot, "#,##0.00").ToString
                ErrorProv.SetError(lblTot, "")
                Try
                    lblPorIva.Text = Format(CDec(lblIva.Text), "###0.00")
                Catch ex As Exception
                    lblPorIva.Text = Format(0, "###0.00")
                End Try
                lblTot.Text = Format(decTotTot, "#,##0.00").ToString
                grdCdx.CurrentRowIndex = intReg - 1
            End If
            ' The amount-in-words step runs even when there are no lines, in which case decTotTot
            ' keeps the value it last held. Clase_StrImporte is cleared first so only the new
            ' conversion is read back.
            claImpTxt.Clase_DblImporte = Convert.ToDouble(decTotTot)
            claImpTxt.Clase_StrImporte = ""
            If radP.Checked = True Then
                claImpTxt.Clase_StrMoneda = "P"
            Else
                claImpTxt.Clase_StrMoneda = "D"
            End If
            claImpTxt.Clase_ConvierteImporteAtexto()
            modImptxt = claImpTxt.Clase_StrImporte
            ' The currency suffix ends with a closing parenthesis appended to the text returned by
            ' the conversion.
            If radP.Checked = True Then
                modImptxt = modImptxt & " M.N.)"
            Else
                modImptxt = modImptxt & " DLLS)"
            End If
            lblImporteTexto.Text = modImptxt
        End With
    End Sub
#End Region
#Region " Otros botones "
    ''' <summary>
    ''' Clears the invoice header and totals, reapplies the currency colours for the checked radio,
    ''' recomputes the date limits from the database and selects the first document type.
    ''' </summary>
    Private Sub Inicializar_Campos()
        mdecIeps = 0
        mIdOrdCom = ""
        cmbEti.SelectedIndex = 0
        decLimCre = 0
        txtAlm.Text = ""
        lblAlm.Text = ""
        txtTabIva.Text = ""
        lblIva.Text = ""
        txtTca.Text = ""
        txtPed.Text = ""
        txtAdu.Text = ""
        txtFac.Text = ""
        txtPrv.Text = ""
        lblPrv.Text = ""
        lblDom.Text = ""
        lblCiu.Text = ""

        lblPorIva.Text = ""
        lblSub.Text = ""
        txtIva.Text = ""
        lblTot.Text = ""
        lblReg.Text = ""
        dtpFec.Text = ""
        dtpFei.Text = ""
        If radP.Checked Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If
        Limite_Fechas()
        cmbTipo.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Fills MsgErr slots 0 to 7, so the array must hold at least eight entries.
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
    ''' <summary>
    ''' Turns a value into a SQL literal: blank or whitespace-only input gives the bare word NULL,
    ''' otherwise quotes are doubled and the trimmed text is wrapped, so "  O'Hara " becomes
    ''' 'O''Hara'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return ("'" & strValor.Trim & "'")
        End If
    End Function
    ''' <summary>
    ''' intMensaje selects the prompt: 1 stores the Yes/No answer in Respuesta, 2 only informs, and
    ''' any other value shows nothing.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
    ''' <summary>
    ''' Menu slots 1 to 3 are filled; Autoriza_Opciones indexes ctrlMenu from 1, so slot 0 is not
    ''' used.
    ''' </summary>
    Private Sub Carga_controles()
        ctrlMenu(1) = mnuAltIva
        ctrlMenu(2) = mnuAltAlm
        ctrlMenu(3) = mnuAltPrv

    End Sub
    ''' <summary>
    ''' Maps each menu slot to a character of modOpciones: slot 1 to position 7, slot 2 to 5 and
    ''' slot 3 to 4. With "0001010", only slot 3 is enabled. Slots above 3 match no case and are
    ''' left alone.
    ''' </summary>
    Private Sub Autoriza_Opciones()
        For intJ = 1 To intMaxOpc
            Select Case intJ
                Case 1 : intAut = 7 : Autoriza_opcion()
                Case 2 : intAut = 5 : Autoriza_opcion()
                Case 3 : intAut = 4 : Autoriza_opcion()
            End Select
        Next
    End Sub
    Private Sub Autoriza_opcion()
        ' intJ is the shared loop field set by Autoriza_Opciones. A position past the end of
        ' modOpciones gives "" from Mid, which disables the menu.
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' intMax must be set before the call, since it becomes the bar's upper bound; each PerformStep
    ''' then advances by 1.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
    ''' <summary>
    ''' Shows the totals labels that fit each invoice type: 0 shows IEPS only, 1 and 2 show both
    ''' withholdings, 3 to 6 show only IVA withholding, and 7 shows ISR withholding with IEPS. Other
    ''' indices change nothing.
    ''' </summary>
    Private Sub cmbTipoFac_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipoFac.SelectedIndexChanged
        Select Case cmbTipoFac.SelectedIndex
            Case 0
                lblRetIsrTit.Visible = False
                lblRetIsr.Visible = False
                lblRetIvaTit.Visible = False
                lblRetIva.Visible = False
                lblIepsTit.Visible = True
                lblIeps.Visible = True
                lblRetIsr.Text = ""
                lblRetIva.Text = ""
            Case 1
                lblRetIsrTit.Visible = True
                lblRetIsr.Visible = True
                lblRetIvaTit.Visible = True
                lblRetIva.Visible = True
                lblIepsTit.Visible = False
                lblIeps.Visible = False
                lblRetIsr.Text = ""
                lblRetIva.Text = ""
            Case 2
                lblRetIsrTit.Visible = True
                lblRetIsr.Visible = True
                lblRetIvaTit.Visible = True
                lblRetIva.Visible = True
                lblIepsTit.Visible = False
                lblIeps.Visible = False
                lblRetIsr.Text = ""
                lblRetIva.Text = ""
            Case 3, 4, 5, 6
                lblRetIsrTit.Visible = False
                lblRetIsr.Visible = False
                lblRetIvaTit.Visible = True
                lblRetIva.Visible = True
                lblIepsTit.Visible = False
                lblIeps.Visible = False
                lblRetIsr.Text = ""
                lblRetIva.Text = ""
            ' Unlike the other cases, type 7 does not clear the withholding texts.
            Case 7
                lblRetIsrTit.Visible = True
                lblRetIsr.Visible = True
                lblRetIvaTit.Visible = False
                lblRetIva.Visible = False
                lblIepsTit.Visible = True
                lblIeps.Visible = True
        End Select
    End Sub
    ''' <summary>
    ''' Sets decTotRetIsr and decTotRetIva from decTotSub according to cmbTipoFac. Indices 6, 7 and
    ''' above match no case, so the previous withholding values are kept.
    ''' </summary>
    Private Sub Calcular_Retenciones()
        Select Case cmbTipoFac.SelectedIndex
            Case 0
                decTotRetIsr = 0
                decTotRetIva = 0
            Case 1, 2
                decTotRetIsr = (decTotSub * mdecPorRetIsr) / 100
                ' Both rates are percentages of the subtotal, as in frmCom_Compras and frmCom_ManModCom.
                decTotRetIva = (decTotSub * mdecPorRetIva) / 100
            ' Type 3 withholds the whole IVA.
            Case 3
                decTotRetIsr = 0
                decTotRetIva = decTotIva
            Case 4
                decTotRetIsr = 0
                ' Type 4 withholds 4% only of the lines whose article is flagged; flagged
                ' extensions totalling 1000 give 40.00. Type 5 applies 4% to the full subtotal, so
                ' 2500 gives 100.00.
                Calcular_SubTotRecRes()
                decTotRetIva = CDec((CDbl(decSubTotRecRes) * 4) / 100)
            Case 5
                decTotRetIsr = 0
                decTotRetIva = CDec((CDbl(decTotSub) * 4) / 100)
        End Select
    End Sub
    ''' <summary>
    ''' Sums aExt for the lines whose article record carries a "1" at character 100 of its flag
    ''' string, leaving the result in decSubTotRecRes. The grid cursor is moved to each row and
    ''' returned to row 0.
    ''' </summary>
    Private Sub Calcular_SubTotRecRes()
        grdCdx.CurrentRowIndex = 0
        decSubTotRecRes = 0
        If davCdxIns.Count > 0 Then
            ' The connection is opened once before the loop because Leer_Insumo2 runs its query on
            ' cnnBDOpe and expects it open.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            With Me
                For intSel = 0 To davCdxIns.Count - 1
                    grdCdx.CurrentRowIndex = intSel
                    Try
                        strClaveIns = davCdxIns.Item(grdCdx.CurrentRowIndex)("aIns").ToString.Trim
                    Catch err As Exception
                        strClaveIns = ""
                    End Try
                    Leer_Insumo2()
                    ' A line counts only if the flag string is at least 100 characters long with
                    ' "1" in the last position; an empty or shorter string yields "" and the line
                    ' is skipped.
                    If Mid(strVec, 100, 1) = "1" Then
                        Try
                            decRecRes = davCdxIns.Item(grdCdx.CurrentRowIndex)("aExt")
                        Catch err As Exception
                            decRecRes = 0
                        End Try
                        decSubTotRecRes = decSubTotRecRes + decRecRes
                    End If
                Next
                grdCdx.CurrentRowIndex = 0
            End With
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()

        End If
    End Sub
    ''' <summary>
    ''' Looks up strClaveIns in OpeIns and leaves the row's column 13 text in strVec and a found
    ''' flag in bolExisteIns.
    ''' </summary>
    Private Sub Leer_Insumo2()
        Try
            ' The default of 100 zeros means an article that is not found reads as unflagged at
            ' position 100.
            strVec = StrDup(100, "0")
            bolExisteIns = False
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)
            cmdIns = New SqlClient.SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand = New SqlClient.SqlCommand(strIns, cnnBDOpe)
            darIns = cmdIns.ExecuteReader
            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        ' Column ordinal 13 is read as a string; a NULL or non-string value makes
                        ' strVec empty.
                        strVec = darIns.GetString(13).Trim
                    Catch ex As Exception
                        strVec = ""
                    End Try
                    bolExisteIns = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            ' The reader is closed each time so the next ExecuteReader on the same open connection
            ' can run.
            darIns.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a label table with one label per unit bought, each with the next folio, and sends it
    ''' to report 62.
    ''' </summary>
    Private Sub Imprimir_Etiquetas()
        Exhibe_Vista()
        intI = 0
        Cursor.Current = Cursors.WaitCursor
        Try
            mNombreComercial = mNombreComercial.Trim
        Catch et As Exception
            mNombreComercial = ""
        End Try
        Leer_Folio()
        ' The folio range is reserved and saved before any label is built, so each label below
        ' takes the next number from intFol. lblEti holds the invoice's quantity, one label each
        ' (intCan is only set per line further down).
        intFol2 = intFol + CInt(Val(lblEti.Text))
        Actualizar_Folio()
        ' mEti 0 puts one label in each table row; mEti 1 puts two labels side by side, using the
        ' second set of columns.
        Select Case mEti
            Case 0
                With Me
                    For intI = 0 To davCdxIns.Count - 1
                        intJ = 1
                        grdCdx.CurrentRowIndex = intI
                        grdCdx.UnSelect(grdCdx.CurrentRowIndex)
                        Try
                            intCan = davCdxIns.Item(grdCdx.CurrentRowIndex)("aCan").ToString.Trim
                        Catch ex As Exception
                            intCan = 0
                        End Try
                        intLin = 1
                        While intJ <= intCan
                            intFol = intFol + 1
                            ' The folio is zero-padded to 8 digits, so 42 becomes "00000042".
                            strFol = StrDup(8 - Len(intFol.ToString.Trim), "0") & intFol.ToString.Trim
                            Inicializar_Variables1()
                            Asignar_Variables1()
                            Registrar_EnGrid()
                            intJ = intJ + 1
                        End While
                    Next
                    If davEti.Count > 0 Then
                        ' Row 0 is the placeholder row returned by the SELECT in Exhibe_Vista. It
                        ' is removed so only real labels remain.
                        davEti.Delete(0)
                        Cargar_Imagen()
                        For intI = 0 To davCdxIns.Count - 1
                            grdCdx.CurrentRowIndex = intI
                            grdCdx.UnSelect(grdCdx.CurrentRowIndex)
                        Next
                    End If
                End With
            Case 1
                With Me
                    For intI = 0 To davCdxIns.Count - 1
                        intJ = 1
                        grdCdx.CurrentRowIndex = intI
                        grdCdx.UnSelect(grdCdx.CurrentRowIndex)
                        Try
                            intCan = davCdxIns.Item(grdCdx.CurrentRowIndex)("aCan").ToString.Trim
                        Catch ex As Exception
                            intCan = 0
                        End Try
                        ' Units are paired across the two columns. A line with aCan 3 yields two
                        ' rows: folios n+1 and n+2, then n+3 with a blank right half.
                        While intJ <= intCan
                            intFol = intFol + 1
                            strFol = StrDup(8 - Len(intFol.ToString.Trim), "0") & intFol.ToString.Trim
                            Inicializar_Variables1()
                            Inicializar_Variables2()
                            intLin = 1
                            Asignar_Variables1()
                            intJ = intJ + 1
                            If intJ <= intCan Then
                                intFol = intFol + 1
                                strFol = StrDup(8 - Len(intFol.ToString.Trim), "0") & intFol.ToString.Trim
                                intLin = 2
                                Asignar_Variables2()
                            Else
                                ' When the unit count is odd, the second half is cleared again so
                                ' the last row's right label stays empty.
                                Inicializar_Variables2()
                            End If
                            Registrar_EnGrid()
                            intJ = intJ + 1
                        End While
                    Next
                    If davEti.Count > 0 Then
                        davEti.Delete(0)
                        Cargar_Imagen()
                        For intI = 0 To davCdxIns.Count - 1
                            grdCdx.CurrentRowIndex = intI
                            grdCdx.UnSelect(grdCdx.CurrentRowIndex)
                        Next
                    End If
                End With
        End Select
        ' The report form reads modRep and modDataView, so both are set before it is shown.
        modRep = 62
        modDataView = davEti
        With New frmCom_ImpReportes
            .ShowDialog()
            .Dispose()
        End With
        Beep()
    End Sub
    ''' <summary>
    ''' Creates davEti with the label columns and no real data by running a constant SELECT, which
    ''' returns one row of dashes. The CAST gives the image columns a binary type.
    ''' </summary>
    Private Sub Exhibe_Vista()
        Try
            dasEti.Clear()
            cnnBDEti.ConnectionString = modstrcnnBDOpe
            cnnBDEti.Open()
            Select Case mEti
                Case 0
                    strEti = "SELECT '-' AS aEmp1, '-' AS aCom1, '-' AS aFac1, '-' AS aFec1, '-' AS aIns1, '-' AS aDes1, '-' AS aFol1, CAST('' AS Image) AS aJpg1, " & _
                             "'-' AS aFecCad1, '-' AS aUpc1 "
                Case 1
                    strEti = "SELECT '-' AS aEmp1, '-' AS aCom1, '-' AS aFac1, '-' AS aFec1, '-' AS aIns1, '-' AS aDes1, '-' AS aFol1, CAST('' AS Image) AS aJpg1, " & _
                             "'-' AS aFecCad1, '-' AS aUpc1, " & _
                             "'-' AS aEmp2, '-' AS aCom2, '-' AS aFac2, '-' AS aFec2, '-' AS aIns2, '-' AS aDes2, '-' AS aFol2, CAST('' AS Image) AS aJpg2, " & _
                             "'-' AS aFecCad2, '-' AS aUpc2 "

            End Select
            dapEti.SelectCommand = New SqlClient.SqlCommand(strEti, cnnBDEti)
            dasEti = New DataSet
            dapEti.Fill(dasEti, "tabEti")
            datEti = dasEti.Tables("tabEti")
            If dasEti IsNot Nothing Then
                davEti = New DataView
                davEti = dasEti.Tables("tabEti").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapEti.Dispose()
            dasEti.Dispose()
            cnnBDEti.Close()
            cnnBDEti.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Adds one label row to davEti from the current strXxx1 fields, and from the strXxx2 fields
    ''' when two labels share a row; EndEdit commits the new row to the table.
    ''' </summary>
    Private Sub Registrar_EnGrid()
        Try
            Dim dr As DataRowView = davEti.AddNew
            With dr
                .BeginEdit()
                .Item("aEmp1") = strEmp1
                .Item("aCom1") = strCom1
                .Item("aFac1") = strFac1
                .Item("aFec1") = strFec1
                .Item("aIns1") = strIns1
                .Item("aDes1") = strDes1
                .Item("aFol1") = strFol1
                .Item("aJpg1") = Nothing
                .Item("aFecCad1") = strFecCad1
                .Item("aUpc1") = strUpc1
                ' The second set of columns exists only in the mEti 1 schema built by
                ' Exhibe_Vista, so they are written only then.
                If mEti = 1 Then
                    .Item("aEmp2") = strEmp2
                    .Item("aCom2") = strCom2
                    .Item("aFac2") = strFac2
                    .Item("aFec2") = strFec2
                    .Item("aIns2") = strIns2
                    .Item("aDes2") = strDes2
                    .Item("aFol2") = strFol2
                    .Item("aJpg2") = Nothing
                    .Item("aFecCad2") = strFecCad2
                    .Item("aUpc2") = strUpc2
                End If
                .EndEdit()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Resetting before each label keeps values from the previous unit from carrying over.
    ''' </summary>
    Private Sub Inicializar_Variables1()
        strEmp1 = ""
        strCom1 = ""
        strFac1 = ""
        strFec1 = ""
        strIns1 = ""
        strDes1 = ""
        strFol1 = ""
        bytImg1 = Nothing
        strFecCad1 = ""
        strUpc1 = ""
    End Sub
    Private Sub Inicializar_Variables2()
        strEmp2 = ""
        strCom2 = ""
        strFac2 = ""
        strFec2 = ""
        strIns2 = ""
        strDes2 = ""
        strFol2 = ""
        bytImg2 = Nothing
        strFecCad2 = ""
        strUpc2 = ""
    End Sub
#End Region
#Region " Botones de la barra "
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' Reimprime la compra seleccionada (ninguna si el filtro no lista nada)
        If davDoc.Count = 0 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' Exhibe_Factura runs first so the fields read below describe the selected document.
        Exhibe_Factura()
        Select Case modCc
            ' Codes "0" and "1" become words for the report; any other value, including an already
            ' translated one, is passed through unchanged.
            Case "0" : modCc = "CONTADO"
            Case "1" : modCc = "CREDITO"
        End Select
        If radP.Checked = True Then modMoneda = "PESOS" Else modMoneda = "DOLARES"
        modDecIva = decTotIva
        modDecTca = CDec(txtTca.Text)
        modAloDes = lblAlm.Text.Trim
        modStaRei = "R"
        mTipFacRep = cmbTipoFac.SelectedIndex.ToString
        ' Report 15 is used when a customs entry number is present, and report 46 otherwise.
        If txtPed.Text = "" Then modRep = 46 Else modRep = 15
        Try
            modDecPorcIva = CDec(lblIva.Text)
        Catch ex As Exception
            modDecPorcIva = 0
        End Try
        modDataView = davCdxIns
        Dim frmImp As New frmCom_ImpReportes
        frmImp.ShowDialog()
        frmImp.Dispose()
        Cursor.Current = Cursors.Default
        strTipo = "R"
        ' The reprint is logged through Registra_seguridad as activity type "R".
        strActividad = "Reporte: Reimprime compra " & txtFac.Text & ", " & dtpFec.Text & ", " & txtPrv.Text & ", " & lblPrv.Text.Trim
        Registra_seguridad()
    End Sub
    Private Sub CalcularToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularToolStripButton1.Click
        ' Calcula subtotal y total de cada documento
        Cursor.Current = Cursors.WaitCursor
        ' The three steps run in this order before focus returns to the name box.
        Carga_Subtotal()
        Procesa_grid()
        Exhibe_Factura()
        Cursor.Current = Cursors.Default
        txtNombre.Focus()
    End Sub
    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        ' Regresa la clave de la factura seleccionada
        If grdDoc.CurrentRowIndex = -1 Then Exit Sub
        ' Asigna_campos runs before the form closes so the selected values are in place when
        ' control returns.
        Asigna_campos()
        Me.Close()
    End Sub
    Private Sub Imprimir2ToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir2ToolStripButton.Click
        ' Etiquetas por línea: 1 (índice 0) o 2 (índice 1)
        mEti = cmbEti.SelectedIndex
        ' mEti must be set before this call, since Exhibe_Vista and both label loops branch on it.
        Imprimir_Etiquetas()
    End Sub
    Private Sub ConsultarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarToolStripButton.Click
        ' Consulta el contenido de una etiqueta QRCode
        Dim frmQR As New frmCom_LeerQRCode
        frmQR.ShowDialog()
        frmQR.Dispose()
    End Sub
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' Registra la factura en cuentas por pagar del servidor corporativo
        strNumPrv = txtPrv.Text.Trim
        strNumFac = txtFac.Text.Trim
        ' The provider's RFC is read first and used to find the provider on the corporate server.
        ' The invoice is written only if the provider exists and the invoice is not already there.
        Leer_Rfc()
        Leer_PrvSvrCorp()
        If Not bolExistePrv Then
            MessageBox.Show("El proveedor con RFC " & strRfc & " no existe en el servidor corporativo.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Leer_DocCxpSvrCorp()
        If bolExisteDoc Then
            MessageBox.Show("La factura " & strNumFac & " ya existe en cuentas por pagar del servidor corporativo.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Grabar_DocCxpSvrCorp()
        ' bolErrCnx is set by Grabar_DocCxpSvrCorp; when it is set, no audit record is written.
        If bolErrCnx Then
            MessageBox.Show("No se registró la factura " & strNumFac & " en el servidor corporativo.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        strTipo = "A"
        strActividad = "Alta: CxP servidor corporativo, " & txtFac.Text & ", " & dtpFec.Text & ", " & txtPrv.Text & ", " & strNumPrvCorp
        Registra_seguridad()
        MessageBox.Show("Factura " & strNumFac & " registrada en el servidor corporativo.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
#End Region
#End Region
End Class
