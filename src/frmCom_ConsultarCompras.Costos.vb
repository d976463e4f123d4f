' Builds and filters a purchase-document listing, and fills per-item rows with monthly purchase
' totals or price-change figures taken from stored procedures. Filter boxes (type, item, group,
' selection, warehouse, name, dates) check their input and call Procesa_grid, which runs
' Ejecuta_Filtro and rebinds grdCdx to davCdx. The cost and monthly routines walk the rows of
' tblCdxIns. For each row they put an EXEC string in strMov, load its result into datMov and write
' the figures back into the row held in dr1. strMov, dr1, intI, intMes and decMes are form-level
' fields, so helpers such as Asigna_decMes and Carga_Movs only work after the caller has set them.
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmCom_ConsultarCompras
    Inherits System.Windows.Forms.Form

#Region "Reporte Especial Agrupado por Proveedor"
    ''' <summary>
    ''' Puts a query in strCdx, loads it with Leer_Facturas, sorts the view and hands it to
    ''' Cargar_Grupos. The query must be built before Leer_Facturas runs.
    ''' </summary>
    Private Sub Reporte_EspPrvDocGpo()
        ' The dates become compact year-month-day strings and the time part is dropped. The range
        ' therefore covers whole days and includes both ends.
        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")
        strFilFecha = "(OpeDoc.OpeDoc_Fec >= " & PreparaStr(strFecha1) & " AND " & _
            "OpeDoc.OpeDoc_Fec <= " & PreparaStr(strFecha2) & ")"

        ' The INNER JOIN to OpeAlm drops documents whose origin warehouse has no match. The LEFT
        ' joins keep documents that have no agent or provider, and those rows get null names. The
        ' 0.00 columns give the result slots that the query itself always leaves at zero. Only
        ' documents of type "C" within the date filter are returned.
        strCdx = "SELECT TOP (100) PERCENT OpeDoc.OpeDoc_Cve AS aCve, OpeDoc.OpeDoc_Tip AS aTip, " & _
            "OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Fac AS aFac, OpeDoc.OpeDoc_Nom AS aNom, " & _
            "OpeDoc.OpeDoc_Alo AS aAlo, OpeDoc.OpeDoc_Ald AS aAld, OpeDoc.OpeDoc_Fec AS aFec, " & _
            "OpeDoc.OpeDoc_Dsc AS aDsc, OpeDoc.OpeDoc_Tca AS aTca, OpeDoc.OpeDoc_Ies AS aIes, " & _
            "OpeDoc.OpeDoc_Iva AS aIva, OpeDoc.OpeDoc_Mon AS aMon, OpeDoc.OpeDoc_Ped AS aPed, " & _
            "OpeDoc.OpeDoc_Fei AS aFei, OpeDoc.OpeDoc_Adu AS aAdu, 0.00 AS aSub, 0.00 AS aTot, " & _
            "OpeDoc.OpeDoc_Tiv AS aTiv, " & _
            "OpePrv.OpePrv_Gpo AS aGpo, OpePrv.OpePrv_Sel AS aSel, " & _
            "OpeDoc.OpeDoc_Pol AS aPol, OpePrv.OpePrv_Cta AS aCta, OpePrv.OpePrv_CtaNom AS aNoc, " & _
            "OpeDoc.OpeDoc_Hoj AS aHoj, OpeDoc.OpeDoc_Ord AS aOrd, OpeDoc.OpeDoc_Age AS aAge, " & _
            "OpeDoc.OpeDoc_Cc AS aCc, OpeAge.OpeAge_Nom AS aNag, OpeAlm.OpeAlm_Desc AS aNalm, " & _
            "OpeDoc.OpeDoc_FePed AS aFePed, OpeDoc.OpeDoc_FeFei AS aFeFei, OpeDoc.OpeDoc_FeAdu AS aFeAdu, " & _
            "OpeDoc.OpeDoc_FeCadOri AS aCadOri, OpeDoc.OpeDoc_FeSelDig AS aSelDig, OpeDoc.OpeDoc_FeFec AS aFeFec, " & _
            "OpeDoc.OpeDoc_FeNumCer AS aFeNumCer, OpeDoc.OpeDoc_FeNumApr AS aFeNumApr, OpeDoc.OpeDoc_FeAnoApr AS aFeAnoApr, " & _
            "OpeDoc.OpeDoc_FeSer AS aFeSer, OpeDoc.OpeDoc_FeImp AS aFeImp, OpeDoc.OpeDoc_FeSta AS aFeSta, " & _
            "OpeDoc.OpeDoc_FeCanc AS aFeCanc, OpeDoc.OpeDoc_Uuid AS aUuid, OpeDoc.OpeDoc_FecCert AS aFecCert, " & _
            "OpeDoc.OpeDoc_Qrc AS aQrc, OpeDoc.OpeDoc_CadOriCerSat AS aCadOriCerSat, " & _
            "OpeDoc.OpeDoc_SelloSat AS aSelloSat, OpeDoc.OpeDoc_CertSat AS aCertSat, " & _
            "0.00 AS aSubFac, 0.00 AS aSubNc, " & _
              "0.00 AS aIvaDif, 0.00 AS aTotFacNc, OpeDoc.OpeDoc_RegFis AS aRegFis, OpeDoc.OpeDoc_ForPag AS aForPag, OpeDoc.OpeDoc_MetPag AS aMetPag, OpeDoc.OpeDoc_CtaPag AS aCtaPag, " & _
              "OpeDoc.OpeDoc_NumSuc AS aNumSuc, OpeDoc.OpeDoc_StaRem AS aStaRem, OpeDoc.OpeDoc_StaPagRem AS aStaPagRem, OpeDoc.OpeDoc_FacPagRem AS aFacPagRem, OpeDoc.OpeDoc_FecPagRem AS aFecPagRem, OpeDoc.OpeDoc_SubTot AS aSubTot, 0.00 AS aS01, " & _
               "0.00 AS aS02, " & _
              "0.00 AS aS03, " & _
               "0.00 AS aS04, 0.00 as aS05 " & _
            "FROM  OpeDoc INNER JOIN " & _
            "OpeAlm ON OpeDoc.OpeDoc_Alo = OpeAlm.OpeAlm_Clave LEFT OUTER JOIN " & _
            "OpeAge ON OpeDoc.OpeDoc_Age = OpeAge.OpeAge_Cve LEFT OUTER JOIN " & _
            "OpePrv ON OpeDoc.OpeDoc_Num = OpePrv.OpePrv_Cve " & _
            "WHERE OpeDoc.OpeDoc_Tip = " & PreparaStr("C") & _
            "AND " & strFilFecha

        ' The view is sorted by origin warehouse, provider number and invoice, so Cargar_Grupos
        ' sees the rows in that order.
        Leer_Facturas()
        davCdx.Sort = "aAlo, aNum, aFac"
        Cargar_Grupos()
    End Sub
#End Region

#Region "Captura Datos"
    ''' <summary>
    ''' The bLoad guard skips validation while the form is loading. An empty box is ignored so the
    ''' user can clear it. Val turns the digits into a number, so "03" counts as 3 and is accepted,
    ''' while "4" sets the error and keeps focus here.
    ''' </summary>
    Private Sub txtTip_TextChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles txtTip.TextChanged
        If bLoad = True Then
            Exit Sub
        End If
        If txtTip.Text = "" Then
            Exit Sub
        End If
        Select Case Val(txtTip.Text)
            Case 0, 1, 2, 3
                ErrorProv.SetError(txtTip, "")
                txtIns.Focus()
            Case Else
                Beep()
                ErrorProv.SetError(txtTip, "Sólo se permite tipo 0,1,2,y 3")
                txtTip.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Enter moves to the item box. KeyPress swallows the Enter character itself.
    ''' </summary>
    Private Sub txtTip_KeyDown(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtTip.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtIns.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape are marked handled so they insert nothing. After that only digits and
    ''' control keys such as Backspace get through.
    ''' </summary>
    Private Sub txtTip_KeyPress(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
            Handles txtTip.KeyPress
        If e.KeyChar = Chr(13) Or _
            e.KeyChar = Chr(9) Or _
            e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If
        If Char.IsNumber(e.KeyChar) = True Or _
                Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens until the item code fills the box. The lookup key is the type followed by
    ''' the code, so type "2" and code "00045" give "200045". Leer_ClaveIns reports through
    ''' bolExisteIns. Only a known item refilters the grid and moves focus to the group box.
    ''' </summary>
    Private Sub txtIns_TextChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles txtIns.TextChanged
        If bLoad = True Then
            Exit Sub
        End If
        If Len(txtIns.Text) <> txtIns.MaxLength Then
            Exit Sub
        End If
        strClaveIns = txtTip.Text & txtIns.Text
        Leer_ClaveIns()
        If bolExisteIns = False Then
            Beep()
            ErrorProv.SetError(txtIns, "No existe el insumo")
            txtIns.Focus()
            Exit Sub
        End If
        ErrorProv.SetError(txtIns, "")
        Procesa_grid()
        txtGpo.Focus()
    End Sub

    ''' <summary>
    ''' On Enter a short code is padded with leading zeros to five digits, so "45" becomes "00045".
    ''' The change then fires TextChanged, which runs the lookup once the box is full.
    ''' </summary>
    Private Sub txtIns_KeyDown(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtIns.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(txtIns.Text) <> txtIns.MaxLength Then
                txtIns.Text = _
                    StrDup(5 - Len(txtIns.Text), "0") & txtIns.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as the type box: only digits and control keys are kept.
    ''' </summary>
    Private Sub txtIns_KeyPress(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
            Handles txtIns.KeyPress
        If e.KeyChar = Chr(13) Or _
            e.KeyChar = Chr(9) Or _
            e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If
        If Char.IsNumber(e.KeyChar) = True Or _
                Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub
#End Region

#Region "Compras por Mes"
    ''' <summary>
    ''' First loads vwMov over cnnBDOpeMov, then walks every row of tblCdxIns with the progress bar.
    ''' For each item it runs sp_CompraMes once per month. Each month's sum is written to its
    ''' column, the yearly total goes to aTot, and the average goes to aPrm. The average counts only
    ''' months with a non-zero sum. For example, 10 in January, 20 in March and zero elsewhere give
    ''' aTot 30, intKmes 2 and aPrm 15.
    ''' </summary>
    Private Sub Carga_ComprasMes()
        strMov = "SELECT * FROM vwMov "
        cnnBDOpeMov.ConnectionString = modstrcnnBDOpe
        cnnBDOpeMov.Open()
        Carga_Movs()
        cnnBDOpeMov.Close()
        cnnBDOpeMov.Dispose()
        strFilTip = "(aTip = " & PreparaStr("C") & ")"
        If davCdxIns.Count > 0 Then
            intMax = davCdxIns.Count
            Parametros_ProgressBar()
            cnnBDOpeLeerMov.ConnectionString = modstrcnnBDOpe
            cnnBDOpeLeerMov.Open()
            For intI = 0 To davCdxIns.Count - 1
                Me.PBar1.PerformStep()
                ' An error inside the inner block drops the rest of that item without a message.
                ' Only errors such as a failed row fetch reach the outer message box.
                Try
                    dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                    Try
                        strClave = dr1!aCve
                        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
                        decAnu = 0
                        intKmes = 0
                        For intMes = 1 To 12
                            strMov = "EXEC sp_CompraMes " & _
                                    PreparaStr(strTip) & ", " & _
                                    PreparaStr(strClave) & ", " & _
                                    PreparaStr(intMes)
                            Leer_Mov()
                            Try
                                ' SUM over an empty result gives DBNull, which cannot become a
                                ' decimal. The catch turns that case into 0 for the month.
                                decMes = datMov.Compute("SUM(aCan)", "")
                            Catch eLeerTot As Exception
                                decMes = 0
                            End Try
                            ' Must run while intMes and decMes still hold this iteration's values,
                            ' because Asigna_decMes reads both fields.
                            Asigna_decMes()
                            decAnu = decAnu + decMes
                            ' Any non-zero month counts toward the divisor, negative sums
                            ' included.
                            If decMes <> 0 Then
                                intKmes += 1
                            End If
                        Next
                        dr1!aTot = decAnu
                        If intKmes <> 0 Then
                            dr1!aPrm = decAnu / intKmes
                        Else
                            dr1!aPrm = 0
                        End If
                    Catch eIns As Exception
                    End Try
                Catch e As Exception
                    MessageBox.Show(e.Message.ToString)
                End Try
            Next
            cnnBDOpeLeerMov.Close()
            cnnBDOpeLeerMov.Dispose()
            PBar1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Copies decMes into the month column chosen by intMes, from 1 = Ene to 12 = Dic. Any other
    ''' value writes nothing.
    ''' </summary>
    Private Sub Asigna_decMes()
        Select Case intMes
            Case 1
                dr1!Ene = decMes
            Case 2
                dr1!Feb = decMes
            Case 3
                dr1!Mar = decMes
            Case 4
                dr1!Abr = decMes
            Case 5
                dr1!May = decMes
            Case 6
                dr1!Jun = decMes
            Case 7
                dr1!Jul = decMes
            Case 8
                dr1!Ago = decMes
            Case 9
                dr1!Sep = decMes
            Case 10
                dr1!Oct = decMes
            Case 11
                dr1!Nov = decMes
            Case 12
                dr1!Dic = decMes
        End Select
    End Sub
#End Region

#Region "Filtros de Consultar Costos"
    ''' <summary>
    ''' Builds a RowFilter by joining the active conditions with AND. An empty string clears the
    ''' filter.
    ''' </summary>
    Private Sub Filtrar_Vista()
        strFiltro = ""
        strFilGpo = "(aGpo = " & PreparaStr(txtGpo.Text) & ")"
        strFilTip = "(aTip = " & PreparaStr(cmbTip.SelectedIndex.ToString) & ")"
        strFilCam = "(aCam = " & PreparaStr(1) & ")"
        ' aSel is read as a string of flags. The selection number picks a position, so "007"
        ' checks whether the seventh character is "1".
        strFilSel = "(SUBSTRING(aSel," & Val(txtSel.Text) & ",1) = " & PreparaStr(1) & ")"
        If Len(txtGpo.Text) > 0 Then
            strFiltro = strFilGpo
        End If
        If Len(txtSel.Text) > 0 Then
            If strFiltro = "" Then
                strFiltro = strFilSel
            Else
                strFiltro = strFiltro & " AND " & strFilSel
            End If
        End If
        ' Index 5 of the type combo means no type filter. Any other index is compared as text with
        ' aTip.
        If cmbTip.SelectedIndex <> 5 Then
            If strFiltro = "" Then
                strFiltro = strFilTip
            Else
                strFiltro = strFiltro & " AND " & strFilTip
            End If
        End If
        ' aCam is set to 1 by the cost routines when a price changed, so this keeps only changed
        ' items.
        If chkRes.Checked Then
            If strFiltro = "" Then
                strFiltro = strFilCam
            Else
                strFiltro = strFiltro & " AND " & strFilCam
            End If
        End If
        davCdxIns.RowFilter = strFiltro
    End Sub
#End Region

#Region "Carga Costos"
    ''' <summary>
    ''' For each item, sp_CamEnCtoMin fills aPr1/aFe1 and sp_CamEnCtoMax fills aPr2/aFe2 from the
    ''' first row of each result, using the date range in strFec1/strFec2 and the types in
    ''' strTip1/strTip2. cnnBDOpeMov must stay open for all the Carga_Movs calls.
    ''' </summary>
    Private Sub Carga_Costos()
        If davCdxIns.Count > 0 Then
            cnnBDOpeMov.ConnectionString = modstrcnnBDOpe
            cnnBDOpeMov.Open()
            intMax = davCdxIns.Count
            Parametros_ProgressBar()
            For intI = 0 To davCdxIns.Count - 1
                Me.PBar1.PerformStep()
                Try
                    dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                    Try
                        strClave = dr1!aCve
                        strMov = "EXEC sp_CamEnCtoMin " & _
                                  PreparaStr(strFec1) & ", " & _
                                  PreparaStr(strFec2) & ", " & _
                                  PreparaStr(strTip1) & ", " & _
                                  PreparaStr(strTip2) & ", " & _
                                  PreparaStr(strClave)
                        Call Carga_Movs()
                        ' When a procedure returns no rows, the row keeps whatever price and date
                        ' it already held.
                        If datMov.Rows.Count > 0 Then
                            dr2 = dasMov.Tables("tblMov").Rows(0)
                            dr1!aPr1 = dr2!aTot
                            dr1!aFe1 = dr2!aFec
                        End If

                        strMov = "EXEC sp_CamEnCtoMax " & _
                                    PreparaStr(strFec1) & ", " & _
                                    PreparaStr(strFec2) & ", " & _
                                    PreparaStr(strTip1) & ", " & _
                                    PreparaStr(strTip2) & ", " & _
                                    PreparaStr(strClave)
                        Call Carga_Movs()
                        If datMov.Rows.Count > 0 Then
                            dr2 = dasMov.Tables("tblMov").Rows(0)
                            dr1!aPr2 = dr2!aTot
                            dr1!aFe2 = dr2!aFec
                        End If

                        ' aDif is the second price minus the first. Any difference marks the row
                        ' as changed. For example, aPr1 80 and aPr2 100 give aDif 20 and aPor 25.
                        dr1!aDif = dr1!aPr2 - dr1!aPr1
                        If dr1!aDif <> 0 Then
                            dr1!aCam = 1
                        End If
                        ' A first price of zero gives a percentage of 0 instead of dividing by
                        ' zero.
                        If dr1!aPr1 = 0 Then
                            dr1!aPor = 0
                        Else
                            dr1!aPor = (dr1!aDif / dr1!aPr1) * 100
                        End If
                    Catch eIns As Exception
                    End Try
                Catch e As Exception
                    MessageBox.Show(e.Message.ToString)
                End Try
            Next
            PBar1.Visible = False
            cnnBDOpeMov.Close()
            cnnBDOpeMov.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Like Carga_Costos, but one call to sp_UltCamEnCto supplies both prices, and no progress bar
    ''' is shown. Row 0 of the result goes to aPr2/aFe2 and row 1 to aPr1/aFe1.
    ''' </summary>
    Private Sub Carga_UltCostos()
        If davCdxIns.Count > 0 Then
            cnnBDOpeMov.ConnectionString = modstrcnnBDOpe
            cnnBDOpeMov.Open()
            For intI = 0 To davCdxIns.Count - 1
                Try
                    dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                    Try
                        strClave = dr1!aCve
                        strMov = "EXEC sp_UltCamEnCto " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2) & ", " & _
                        PreparaStr(strClave)
                        Call Carga_Movs()
                        If datMov.Rows.Count > 0 Then
                            dr2 = dasMov.Tables("tblMov").Rows(0)
                            dr1!aPr2 = dr2!aTot
                            dr1!aFe2 = dr2!aFec
                            ' With only one row returned, aPr1/aFe1 keep their earlier values, and
                            ' the difference is taken against them.
                            If datMov.Rows.Count > 1 Then
                                dr2 = dasMov.Tables("tblMov").Rows(1)
                                dr1!aPr1 = dr2!aTot
                                dr1!aFe1 = dr2!aFec
                            End If
                        End If
                        dr1!aDif = dr1!aPr2 - dr1!aPr1
                        If dr1!aDif <> 0 Then
                            dr1!aCam = 1
                        End If
                        If dr1!aPr1 = 0 Then
                            dr1!aPor = 0
                        Else
                            dr1!aPor = (dr1!aDif / dr1!aPr1) * 100
                        End If
                    Catch eIns As Exception
                    End Try
                Catch e As Exception
                    MessageBox.Show(e.Message.ToString)
                End Try
            Next
            cnnBDOpeMov.Close()
            cnnBDOpeMov.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Runs the text in strMov on cnnBDOpeMov, which the caller must have opened. Each call fills a
    ''' new DataSet and points datMov and davMov at its tblMov table. If the fill fails, an error
    ''' box is shown and datMov is not reassigned, so it still refers to the previous call's table.
    ''' </summary>
    Private Sub Carga_Movs()
        Try
            dapMov.SelectCommand = _
                New SqlClient.SqlCommand(strMov, cnnBDOpeMov)
            dapMov.SelectCommand.CommandTimeout = mTimeOut
            dasMov = New DataSet
            dapMov.Fill(dasMov, "tblMov")
            datMov = dasMov.Tables("tblMov")
            If Not dasMov Is Nothing Then
                davMov = New DataView
                davMov = dasMov.Tables("tblMov").DefaultView
            End If
        Catch eMov As Exception
            MessageBox.Show(eMov.Message.ToString, _
                    "Error", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        Finally
            dapMov.Dispose()
            dasMov.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Changing a date refilters the grid and enables the Calcular button. Both are skipped while
    ''' the form loads.
    ''' </summary>
    Private Sub dtpFechaIni_ValueChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles dtpFechaIni.ValueChanged
        If bLoad = True Then
            Exit Sub
        End If
        Procesa_grid()
        CalcularToolStripButton1.Enabled = True
    End Sub

    ''' <summary>
    ''' Same handling for the end date.
    ''' </summary>
    Private Sub dtpFechaFin_ValueChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles dtpFechaFin.ValueChanged
        If bLoad = True Then
            Exit Sub
        End If
        Procesa_grid()
        CalcularToolStripButton1.Enabled = True
    End Sub

    ''' <summary>
    ''' Each keystroke in the name box refilters the grid.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles txtNombre.TextChanged
        If bLoad = True Then
            Exit Sub
        End If
        Procesa_grid()
        CalcularToolStripButton1.Enabled = True
    End Sub

    ''' <summary>
    ''' Unlike the type and item boxes, this handler has no bLoad guard. It waits for a full-length
    ''' code, checks it with Leer_Gpo through bolExisteGpo, and on success refilters and moves to
    ''' the selection box.
    ''' </summary>
    Private Sub txtGpo_TextChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles txtGpo.TextChanged
        If Len(txtGpo.Text) <> txtGpo.MaxLength Then
            Exit Sub
        End If
        Leer_Gpo()
        If bolExisteGpo = False Then
            Beep()
            ErrorProv.SetError(txtGpo, "No existe el grupo")
            txtGpo.Focus()
            Exit Sub
        End If
        Procesa_grid()
        ErrorProv.SetError(txtGpo, "")
        txtSel.Focus()
    End Sub

    ''' <summary>
    ''' Enter pads the group code to three digits, so "7" becomes "007". An empty box is left alone.
    ''' </summary>
    Private Sub txtGpo_KeyDown(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtGpo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(txtGpo.Text) = 0 Then
                Exit Sub
            Else
                txtGpo.Text = _
                    StrDup(3 - Len(txtGpo.Text), "0") & txtGpo.Text
            End If
        End If
    End Sub

    Private Sub txtGpo_KeyPress(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
            Handles txtGpo.KeyPress
        If e.KeyChar = Chr(13) Or _
            e.KeyChar = Chr(9) Or _
            e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If
        If Char.IsNumber(e.KeyChar) = True Or _
                Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow for the selection code, checked with Leer_Sel and bolExisteSel. On success focus
    ''' moves to the name box.
    ''' </summary>
    Private Sub txtSel_TextChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles txtSel.TextChanged
        If Len(txtSel.Text) <> txtSel.MaxLength Then
            Exit Sub
        End If
        Leer_Sel()
        If bolExisteSel = False Then
            Beep()
            ErrorProv.SetError(txtSel, "No existe la selección")
            txtSel.Focus()
            Exit Sub
        End If
        Procesa_grid()
        ErrorProv.SetError(txtSel, "")
        txtNombre.Focus()
    End Sub

    ''' <summary>
    ''' Enter pads the selection code to three digits. An empty box is left alone.
    ''' </summary>
    Private Sub txtSel_KeyDown(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtSel.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(txtSel.Text) = 0 Then
                Exit Sub
            Else
                txtSel.Text = _
            StrDup(3 - Len(txtSel.Text), "0") & txtSel.Text
            End If
        End If
    End Sub

    Private Sub txtSel_KeyPress(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
            Handles txtSel.KeyPress
        If e.KeyChar = Chr(13) Or _
            e.KeyChar = Chr(9) Or _
            e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If
        If Char.IsNumber(e.KeyChar) = True Or _
                Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The group dialog returns its choice in modClaveGpo, and an empty value just returns focus.
    ''' Setting txtGpo.Text fires TextChanged, which validates and filters again when the code is
    ''' full length.
    ''' </summary>
    Private Sub cmnuGpo_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles cmnuGpo.Click
        Dim fGpo As New frmCom_ConsultaGrupos
        fGpo.ShowDialog()
        If modClaveGpo = "" Then
            txtGpo.Focus()
            Exit Sub
        End If
        txtGpo.Text = modClaveGpo
        Procesa_grid()
        Leer_Gpo()
        txtNombre.Focus()
    End Sub

    ''' <summary>
    ''' A full-length warehouse code is checked with Leer_Almacen on cnnBDOpe, opened and closed
    ''' around the call. A valid code refilters and shows chkSinMov. The Calcular button is enabled
    ''' on every change, whether or not the code is complete.
    ''' </summary>
    Private Sub txtAlo_TextChanged(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles txtAlo.TextChanged
        If Len(txtAlo.Text) = txtAlo.MaxLength Then
            strAlmX = txtAlo.Text
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            Leer_Almacen()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
            If bolExisteAlm = False Then
                Beep()
                ErrorProv.SetError(txtAlo, "No existe el Almacén")
                txtAlo.Focus()
            Else
                Procesa_grid()
                ErrorProv.SetError(txtAlo, "")
                chkSinMov.Visible = True
                txtGpo.Focus()
            End If
        End If
        CalcularToolStripButton1.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter pads the warehouse code to three digits, which then fires the full-length check.
    ''' </summary>
    Private Sub txtAlo_KeyDown(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyEventArgs) _
            Handles txtAlo.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(txtAlo.Text) = 0 Then
                Exit Sub
            Else
                txtAlo.Text = _
                        StrDup(3 - Len(txtAlo.Text), "0") & txtAlo.Text
            End If
        End If
    End Sub

    Private Sub txtAlo_KeyPress(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.KeyPressEventArgs) _
            Handles txtAlo.KeyPress
        If e.KeyChar = Chr(13) Or _
            e.KeyChar = Chr(9) Or _
            e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If
        If Char.IsNumber(e.KeyChar) = True Or _
                Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Takes the warehouse chosen in the dialog through modClaveAlm. Setting txtAlo.Text already
    ''' triggers the TextChanged check, and the lookup then runs again here on its own connection.
    ''' </summary>
    Private Sub mnuConAlm_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles mnuConAlm.Click
        Dim fAlo As New frmCom_ConsultaAlmacen
        fAlo.ShowDialog()
        If modClaveAlm = "" Then
            txtAlo.Focus()
            Exit Sub
        End If
        txtAlo.Text = modClaveAlm
        Procesa_grid()
        strAlmX = txtAlo.Text
        cnnBDOpe.ConnectionString = modstrcnnBDOpe
        cnnBDOpe.Open()
        Leer_Almacen()
        cnnBDOpe.Close()
        cnnBDOpe.Dispose()
        txtNombre.Focus()
    End Sub

    ''' <summary>
    ''' modAc is reset to 0 before the selection dialog opens. The chosen code comes back in
    ''' modClaveSel.
    ''' </summary>
    Private Sub mnuConSel_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles mnuConSel.Click
        modAc = 0
        Dim fSel As New frmCom_ConsultaSelecciones
        fSel.ShowDialog()
        If modClaveSel = "" Then
            txtSel.Focus()
            Exit Sub
        End If
        txtSel.Text = modClaveSel
        Procesa_grid()
        Leer_Sel()
        txtGpo.Focus()
    End Sub

    ''' <summary>
    ''' Highlights the whole current row on a click or a cell move. -1 means there is no current
    ''' row.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles grdCdx.Click, grdCdx.CurrentCellChanged
        If grdCdx.CurrentRowIndex = -1 Then
            Exit Sub
        End If
        grdCdx.Select(grdCdx.CurrentRowIndex)
    End Sub

    ''' <summary>
    ''' Double-clicking a row hands its fields on through Asigna_campos and closes the form.
    ''' </summary>
    Private Sub grdCdx_DoubleClick(ByVal sender As Object, _
            ByVal e As System.EventArgs) _
            Handles grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex = -1 Then
            Exit Sub
        End If
        Asigna_campos()
        Me.Close()

    End Sub

    ''' <summary>
    ''' Applies the filters, rebinds the grid and shows the row count. The first row is selected
    ''' only when the view has rows and the grid has a current row.
    ''' </summary>
    Private Sub Procesa_grid()
        Ejecuta_Filtro()
        grdCdx.DataSource = davCdx
        lblNumFac.Text = davCdx.Count.ToString
        If grdCdx.CurrentRowIndex = -1 Or davCdx.Count = 0 Then
            Exit Sub
        End If
        grdCdx.Select(0)
    End Sub

End Class
