' Builds and opens one purchase report when the print button of the purchases query form is
' clicked. The handler copies the date pickers and filter controls into shared fields and composes
' a caption in modFiltros. Keyed on modRep, it then puts query text in strCdx or strCdxIns, runs
' Leer_Facturas or Leer_Cdx, and in many branches fills tax and total columns row by row with
' scalar queries. It hands the chosen view to frmCom_ImpReportes through modDataView. Branches
' that need a variant layout change modRep only while the dialog is open, and after the Select the
' activity is logged through Registra_seguridad.
Option Strict Off
Option Explicit On

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmCom_ConsultarCompras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Everything runs on the UI thread: every query issued here, including one or two scalar
    ''' queries per summary row, finishes before the dialog opens, so the wait cursor is the only
    ''' feedback while the work runs.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click

        Dim bolb1 As Boolean
        ' Holds each ExecuteScalar result so that DBNull, which SUM returns when no rows match,
        ' can be tested before the value is assigned to a Decimal.
        Dim objS As Object

        bolb1 = True
        Cursor.Current = Cursors.WaitCursor
        'Tipos de documentos
        strTip1 = "C"
        ' strTip1 and strTip2 are passed to every stored procedure call below, and strTip2 is
        ' empty, so strTip1 carries the only non-empty type value.
        strTip2 = ""
        strTip = "C"


        'Fijo el periodo para la Impresion
        strFec1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd").ToString
        strFec2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd").ToString

        ' Only indexes 0 to 2 are mapped, and 0 clears modCc so nothing is appended for it; with
        ' any other index, such as -1 when nothing is selected, modCc keeps the value from the
        ' previous click.
        Select Case cmbCc.SelectedIndex
            Case 0
                modCc = ""
            Case 1
                modCc = "CONTADO"
            Case 2
                modCc = "CREDITO"
        End Select

        ' The caption starts as Del <start> al <end> in the current culture's short date format,
        ' and each non-empty filter below appends a segment that begins with two spaces, a dash
        ' and two spaces.
        modFiltros = "Del " & dtpFechaIni.Value.ToShortDateString & " al " & dtpFechaFin.Value.ToShortDateString
        'Filtros
        If modCc <> "" Then
            modFiltros = modFiltros & "  -  " & modCc
        End If

        ' Example: with txtAlo set to 3 the segment is "  -  A3 " followed by strNomAlm trimmed;
        ' strNomAlm, strGpoDes and strSelDes are used as already set and are not looked up here.
        If Len(txtAlo.Text) <> 0 Then
            modFiltros = modFiltros & "  -  A" & txtAlo.Text & " " & strNomAlm.Trim
        End If

        If Len(txtGpo.Text) <> 0 Then
            modFiltros = modFiltros & "  -  G" & txtGpo.Text & " " & strGpoDes.Trim
        End If

        If Len(txtSel.Text) <> 0 Then
            modFiltros = modFiltros & "  -  S" & txtSel.Text & " " & strSelDes.Trim
        End If

        ' Reports 10 to 14, 20 to 23 and 38 leave the cmbTip text out of the caption; any other
        ' report adds it unless cmbTip is at index 5.
        Select Case modRep
            Case 10, 11, 12, 13, 14, 20, 21, 22, 23, 38
            Case Else
                If cmbTip.SelectedIndex <> 5 Then
                    modFiltros = modFiltros & "  -  " & cmbTip.Text
                End If
        End Select

        '---------Variable para seleccionar el reporte
        Select Case modRep
            ' Report 10 prints the grid's own view davCdx, and recomputes it only while
            ' CalcularToolStripButton1 is enabled, so the button's Enabled state acts as a flag
            ' that the grid has not been calculated.
            Case 10
                strMsg = "Compras por importe"
                If CalcularToolStripButton1.Enabled Then
                    Cursor.Current = Cursors.WaitCursor

                    'Carga tablas 
                    Exhibe_grid()
                    'Filtra tablas
                    Procesa_grid()
                    'Calcula Subtotales 
                    Carga_Subtotal()
                    'Resalta filas
                    For intI = 0 To davCdx.Count - 1
                        ' Each row is made current and then unselected, which clears any
                        ' highlighting left by the selection; the grid then returns to row 0, but
                        ' only when davCdx has rows.
                        grdCdx.CurrentRowIndex = intI
                        grdCdx.UnSelect(intI)
                    Next

                    If davCdx.Count > 0 Then
                        grdCdx.CurrentRowIndex = 0
                    End If

                    Cursor.Current = Cursors.Default

                    ' Until the button is enabled again, later prints of report 10 skip the reload
                    ' and reuse davCdx as it stands.
                    CalcularToolStripButton1.Enabled = False

                End If

                '-----------------------Filtros adicionales
                modDataView = davCdx

                'Selecciona estilo de impresion 

                If chkAlm.Checked Then
                    ' chkAlm puts modRep at 54 instead of 10 only while the dialog is open; modRep
                    ' is set back to 10 once ShowDialog returns, so the next click still routes to
                    ' this case.
                    modRep = 54
                Else
                    modRep = 10
                End If

                ' A new dialog is created for each print and disposed as soon as ShowDialog
                ' returns; every branch below follows the same pattern, with modDataView, strMsg
                ' and the other shared fields set before it opens.
                Dim frmImp As New frmCom_ImpReportes
                frmImp.ShowDialog()
                frmImp.Dispose()
                modRep = 10

            Case 11
                ' mintTipRep starts at 0 on every print of report 11, and only the detailed branch
                ' may change it, from chkSinMov.
                mintTipRep = 0

                ' The check boxes are tested in order: chkEspGpoAlm wins over chkEspPrvDocGpo,
                ' both win over chkRes, and chkRes chooses between the detailed and summary
                ' layouts only when neither special box is checked.
                If chkEspGpoAlm.Checked Then
                    Reporte_EspGpoAlm()
                    ' The filter applied is whatever strFiltro holds after Reporte_EspGpoAlm
                    ' returns, and it goes to davCdx2, not davCdx.
                    davCdx2.RowFilter = strFiltro

                    Cursor.Current = Cursors.Default

                    ' modFiltros is reset to the plain date range, which drops the cmbCc, almacén,
                    ' group, selection and type segments appended earlier.
                    modFiltros = "Del " & dtpFechaIni.Value.ToShortDateString & " al " & dtpFechaFin.Value.ToShortDateString

                    modDataView = davCdx2
                    Dim frmImp As New frmCom_ImpReportes
                    frmImp.ShowDialog()
                    frmImp.Dispose()

                ElseIf chkEspPrvDocGpo.Checked Then
                    Reporte_EspPrvDocGpo()
                    Ejecuta_Filtro()
                    modDataView = davCdx
                    Dim frmImp As New frmCom_ImpReportes
                    frmImp.ShowDialog()
                    frmImp.Dispose()

                ElseIf chkRes.Checked = False Then

                    strMsg = "Compras por proveedor"
                    ' rad1 sorts by aNum and otherwise by aNom, and a group code adds aGpo to the
                    ' WHERE; the Sort is set only after Leer_Facturas has run with the new strCdx.
                    If rad1.Checked Then
                        If Len(txtGpo.Text) = 0 Then
                            strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("C")
                            Leer_Facturas()
                            davCdx.Sort = "aNum, aFec, aFac"
                        Else
                            strCdx = "SELECT * FROM vwDoc WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("C")
                            Leer_Facturas()
                            davCdx.Sort = "aNum, aFec, aFac"
                        End If

                    Else
                        If Len(txtGpo.Text) = 0 Then
                            strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("C")
                            Leer_Facturas()
                            davCdx.Sort = "aNom, aFec, aFac"
                        Else
                            strCdx = "SELECT * FROM vwDoc WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("C")
                            Leer_Facturas()
                            davCdx.Sort = "aNom, aFec, aFac"
                        End If

                    End If

                    ' The order is read, sort, Ejecuta_Filtro, then Carga_Subtotal; only after
                    ' these steps is davCdx handed over through modDataView.
                    Ejecuta_Filtro()

                    Carga_Subtotal()

                    modDataView = davCdx

                    ' chkSinMov moves mintTipRep from 0 to 1 for this detailed layout only.
                    Select Case chkSinMov.Checked
                        Case False
                            mintTipRep = 0
                        Case True
                            mintTipRep = 1
                    End Select

                    Dim frmImp As New frmCom_ImpReportes
                    frmImp.ShowDialog()
                    frmImp.Dispose()

                Else
                    strMsg = "Compras por proveedor resumen"

                    ' Four procedures cover the combinations: sp_ComPrvRes for rad1 without a
                    ' group, sp_ComPrvRes3 for rad1 with one, and sp_ComPrvRes2 and sp_ComPrvRes4
                    ' for the other radio button without and with one. Each takes the two period
                    ' strings and the two type values, and the group variants take the trimmed
                    ' group code last.
                    If rad1.Checked Then
                        If Len(txtGpo.Text) = 0 Then
                            strCdxIns = "EXEC sp_ComPrvRes " & _
                            PreparaStr(strFec1) & ", " & _
                            PreparaStr(strFec2) & ", " & _
                            PreparaStr(strTip1) & ", " & _
                            PreparaStr(strTip2)
                        Else
                            strCdxIns = "EXEC sp_ComPrvRes3 " & _
                            PreparaStr(strFec1) & ", " & _
                            PreparaStr(strFec2) & ", " & _
                            PreparaStr(strTip1) & ", " & _
                            PreparaStr(strTip2) & ", " & _
                            PreparaStr(txtGpo.Text.Trim)
                        End If

                    Else
                        If Len(txtGpo.Text) = 0 Then
                            strCdxIns = "EXEC sp_ComPrvRes2 " & _
                            PreparaStr(strFec1) & ", " & _
                            PreparaStr(strFec2) & ", " & _
                            PreparaStr(strTip1) & ", " & _
                            PreparaStr(strTip2)
                        Else
                            strCdxIns = "EXEC sp_ComPrvRes4 " & _
                            PreparaStr(strFec1) & ", " & _
                            PreparaStr(strFec2) & ", " & _
                            PreparaStr(strTip1) & ", " & _
                            PreparaStr(strTip2) & ", " & _
                            PreparaStr(txtGpo.Text.Trim)
                        End If

                    End If

                    ' Leer_Cdx runs once with the text in strCdxIns, and the loop after it reads
                    ' and writes davCdxIns. cnnBDSum is opened once for all per-row queries and is
                    ' closed and disposed after the loop.
                    Leer_Cdx()
                    cnnBDSum.ConnectionString = modstrcnnBDOpe
                    cnnBDSum.Open()

                    ' For each summary row the subtotal comes from the procedure, while aIva and
                    ' aIes are summed again from vwDoc for the same aNum, aTip C and period. A
                    ' failed read or a NULL sum counts as 0, so a single row never stops the loop.
                    For intI = 0 To davCdxIns.Count - 1

                        'Encontrar otros importes
                        Try
                            ' A missing or unconvertible aNum falls back to an empty string
                            ' instead of ending the loop.
                            strNum = CType(davCdxIns(intI)!aNum, String)
                        Catch exc As Exception
                            strNum = ""
                        End Try

                        Try
                            decSub = CType(davCdxIns(intI).Item("aSub"), Decimal)
                        Catch exc As Exception
                            decSub = 0
                        End Try

                        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
                        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")

                        ' Both ends of the range are inclusive, and the same clause is ANDed into
                        ' each of the two scalar queries for the row; its text is the same on
                        ' every pass.
                        strFilFecha = "(aFec >= " & PreparaStr(strFecha1) & " AND aFec <= " & PreparaStr(strFecha2) & ")"

                        'Encontrar otros importes

                        strSum = "SELECT SUM(aIva) FROM vwDoc WHERE aNum = " & PreparaStr(strNum) & _
                        " AND aTip = " & PreparaStr("C") & " AND " & strFilFecha
                        cmdSum = New SqlCommand(strSum, cnnBDSum)

                        Try
                            ' SUM with no matching rows gives a single DBNull value; Exit Try
                            ' leaves decIva at 0 and skips the assignment, and any query error
                            ' also yields 0.
                            objS = cmdSum.ExecuteScalar
                            If IsDBNull(objS) Then
                                decIva = 0
                                Exit Try
                            Else
                                decIva = objS
                            End If

                        Catch exc As Exception
                            decIva = 0
                        End Try

                        strSum = "SELECT SUM(aIes) FROM vwDoc WHERE aNum = " & PreparaStr(strNum) & _
                        " AND aTip = " & PreparaStr("C") & " AND " & strFilFecha
                        cmdSum = New SqlCommand(strSum, cnnBDSum)

                        Try
                            objS = cmdSum.ExecuteScalar
                            If IsDBNull(objS) Then
                                decIeps = 0
                                Exit Try
                            Else
                                decIeps = objS
                            End If

                        Catch exc As Exception
                            decIeps = 0
                        End Try

                        ' Example: aSub 1000 with IVA 160 and IEPS 0 gives aTot 1160; the three
                        ' values are written back into the current row of davCdxIns, which is the
                        ' view handed to the dialog.
                        decTot = decSub + decIva + decIeps

                        'Resalta filas
                        davCdxIns(intI).Item("aIva") = decIva
                        davCdxIns(intI).Item("aIes") = decIeps
                        davCdxIns(intI).Item("aTot") = decTot

                    Next

                    cnnBDSum.Close()
                    cnnBDSum.Dispose()

                    ' The grid selection is cleared just as for report 10, although the rows
                    ' printed here come from davCdxIns.
                    For intI = 0 To davCdx.Count - 1
                        grdCdx.CurrentRowIndex = intI
                        grdCdx.UnSelect(intI)
                    Next

                    If davCdx.Count > 0 Then
                        grdCdx.CurrentRowIndex = 0
                    End If

                    modDataView = davCdxIns
                    ' Layout 16 is in effect only while the dialog is open, and modRep returns to
                    ' 11 afterward to keep later clicks on this case.
                    modRep = 16

                    Dim frmImp As New frmCom_ImpReportes
                    frmImp.ShowDialog()
                    frmImp.Dispose()
                    modRep = 11

                End If

            Case 12

                ' The detailed report reads type C documents from vwDoc sorted by aNum, aFec,
                ' aFac, then runs the same filter and subtotal steps as report 11.
                If chkRes.Checked = False Then
                    strMsg = "Compras por fecha"
                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("C")
                    Leer_Facturas()
                    davCdx.Sort = "aNum, aFec, aFac"
                    Ejecuta_Filtro()

                    Carga_Subtotal()
                    For intI = 0 To davCdx.Count - 1
                        ' Here each grid move is wrapped in Try, so a row that the grid rejects is
                        ' skipped instead of ending the print.
                        Try
                            grdCdx.CurrentRowIndex = intI
                            grdCdx.UnSelect(intI)
                        Catch exc As Exception

                        End Try
                    Next

                    If davCdx.Count > 0 Then
                        grdCdx.CurrentRowIndex = 0
                    End If

                    modDataView = davCdx
                    Dim frmImp As New frmCom_ImpReportes
                    frmImp.ShowDialog()
                    frmImp.Dispose()
                Else
                    strMsg = "Compras por fecha resumen"

                    ' With no almacén code sp_ComFecRes gets the period and the types; with one,
                    ' sp_ComFecResAlm gets the code between the period and the types.
                    If txtAlo.Text = "" Then
                        strCdxIns = "EXEC sp_ComFecRes " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2)
                    Else
                        strCdxIns = "EXEC sp_ComFecResAlm " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(txtAlo.Text) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2)

                    End If

                    Leer_Cdx()
                    cnnBDSum.ConnectionString = modstrcnnBDOpe
                    cnnBDSum.Open()

                    For intI = 0 To davCdxIns.Count - 1

                        'Encontrar otros importes
                        Try
                            ' A row whose aFec cannot be read as a Date is treated as today, so
                            ' its taxes are summed for today's date.
                            datFecha = CType(davCdxIns(intI)!aFec, Date)
                        Catch exc As Exception
                            datFecha = Today.Date
                        End Try

                        Try
                            decSub = CType(davCdxIns(intI).Item("aSub"), Decimal)
                        Catch exc As Exception
                            decSub = 0
                        End Try

                        ' The row's own date, not the whole period, limits the tax sums, so each
                        ' summary row gets the taxes of the documents dated that day.
                        strFechaG = Format(datFecha.Date, "yyyyMMdd").ToString


                        ' Without an almacén both taxes are summed from vwDoc for that day. With
                        ' one, aIva is kept from the procedure's own row, and only aIes is summed,
                        ' restricted to aAlo equal to the typed code.
                        Select Case txtAlo.Text
                            Case ""
                                strSum = "SELECT SUM(aIva) FROM vwDoc WHERE aFec = " & PreparaStr(strFechaG) & _
                                " AND aTip = " & PreparaStr("C")
                                cmdSum = New SqlCommand(strSum, cnnBDSum)

                                Try
                                    objS = cmdSum.ExecuteScalar
                                    If IsDBNull(objS) Then
                                        decIva = 0
                                        Exit Try
                                    Else
                                        decIva = objS
                                    End If

                                Catch exc As Exception
                                    decIva = 0
                                End Try

                                strSum = "SELECT SUM(aIes) FROM vwDoc WHERE aFec = " & PreparaStr(strFechaG) & _
                                " AND aTip = " & PreparaStr("C")
                                cmdSum = New SqlCommand(strSum, cnnBDSum)

                                Try
                                    objS = cmdSum.ExecuteScalar
                                    If IsDBNull(objS) Then
                                        decIeps = 0
                                        Exit Try
                                    Else
                                        decIeps = objS
                                    End If

                                Catch exc As Exception
                                    decIeps = 0
                                End Try

                            Case Else

                                Try
                                    decIva = CType(davCdxIns(intI).Item("aIva"), Decimal)
                                Catch exc As Exception
                                    decIva = 0
                                End Try

                                strSum = "SELECT SUM(aIes) FROM vwDoc WHERE aFec = " & PreparaStr(strFechaG) & _
                                " AND aTip = " & PreparaStr("C") & _
                                " AND aAlo = " & PreparaStr(txtAlo.Text)
                                cmdSum = New SqlCommand(strSum, cnnBDSum)

                                Try
                                    objS = cmdSum.ExecuteScalar
                                    If IsDBNull(objS) Then
                                        decIeps = 0
                                        Exit Try
                                    Else
                                        decIeps = objS
                                    End If

                                Catch exc As Exception
                                    decIeps = 0
                                End Try

                        End Select

                        ' Example: aSub 500, aIva 80 and aIes 20 give aTot 600.
                        decTot = decSub + decIva + decIeps

                        'Resalta filas
                        davCdxIns(intI).Item("aIva") = decIva
                        davCdxIns(intI).Item("aIes") = decIeps
                        davCdxIns(intI).Item("aTot") = decTot

                    Next

                    cnnBDSum.Close()
                    cnnBDSum.Dispose()

                    For intI = 0 To davCdx.Count - 1
                        grdCdx.CurrentRowIndex = intI
                        grdCdx.UnSelect(intI)
                    Next

                    If davCdx.Count > 0 Then
                        grdCdx.CurrentRowIndex = 0
                    End If

                    modDataView = davCdxIns
                    ' Layout 19 applies only while the dialog is open; modRep is restored to 12
                    ' afterward.
                    modRep = 19

                    Dim frmImp As New frmCom_ImpReportes
                    frmImp.ShowDialog()
                    frmImp.Dispose()
                    modRep = 12
                End If

            Case 13
                ' The period clause is built before the split between the detailed and summary
                ' layouts of report 13.
                strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
                strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")

                strFilFecha = "(aFec >= " & PreparaStr(strFecha1) & " AND aFec <= " & PreparaStr(strFecha2) & ")"


                If chkRes.Checked = False Then
                    strMsg = "Compras por insumo"

                    davCdxA = davCdx

                    ' Report 13 reads movements from vwMov instead of vwDoc; rad1 sorts by aIns
                    ' and otherwise by aDes, and a group code adds aGpo to the WHERE.
                    If rad1.Checked Then
                        If Len(txtGpo.Text) = 0 Then
                            strCdx = "SELECT * FROM vwMov WHERE aTip = " & PreparaStr("C")
                            Leer_Facturas()
                            davCdx.Sort = "aIns, aFec, aFac"
                        Else
                            strCdx = "SELECT * FROM vwMov WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("C")
                            Leer_Facturas()
                            davCdx.Sort = "aIns, aFec, aFac"
                        End If

                    Else
                        If Len(txtGpo.Text) = 0 Then
                            strCdx = "SELECT * FROM vwMov WHERE aTip = " & PreparaStr("C")
                            Leer_Facturas()
                            davCdx.Sort = "aDes, aFec, aFac"
                        Else
                            strCdx = "SELECT * FROM vwMov WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("C")
                            Leer_Facturas()
                            davCdx.Sort = "aDes, aFec, aFac"
                        End If

                    End If

                    Ejecuta_Filtro()

                    ' The insumo key is txtTip followed by txtIns, so A and 015 give A015. When
                    ' the key is non-empty, the RowFilter set below replaces whatever
                    ' davCdx.RowFilter held, pairing aIns with a date range written from
                    ' ToShortDateString values. When both boxes are empty the view keeps its
                    ' earlier filter.
                    strClaveIns = txtTip.Text & txtIns.Text
                    strFilIns = "(aIns = " & PreparaStr(strClaveIns) & ")"

                    If Len(strClaveIns) <> 0 Then
                        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
                        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")

                        strFilFecha = "(aFec >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & " AND aFec <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString) & ")"

                        davCdx.RowFilter = strFilIns & " AND " & strFilFecha
                    End If

                    ' Verifica_ExhibirEmpaque runs on the final filtered davCdx, just before that
                    ' view is assigned to modDataView.
                    Verifica_ExhibirEmpaque()

                    modDataView = davCdx
                    Dim frmImp As New frmCom_ImpReportes
                    frmImp.ShowDialog()
                    frmImp.Dispose()
                Else
                    strMsg = "Compras por insumo resumen"

                    ' The summary procedures follow the report 11 pattern: sp_ComInsRes and
                    ' sp_ComInsRes3 for rad1, and sp_ComInsRes2 and sp_ComInsRes4 otherwise, the
                    ' second of each pair with the trimmed group code.
                    If rad1.Checked Then
                        If Len(txtGpo.Text) = 0 Then
                            strCdxIns = "EXEC sp_ComInsRes " & _
                            PreparaStr(strFec1) & ", " & _
                            PreparaStr(strFec2) & ", " & _
                            PreparaStr(strTip1) & ", " & _
                            PreparaStr(strTip2)
                        Else
                            strCdxIns = "EXEC sp_ComInsRes3 " & _
                            PreparaStr(strFec1) & ", " & _
                            PreparaStr(strFec2) & ", " & _
                            PreparaStr(strTip1) & ", " & _
                            PreparaStr(strTip2) & ", " & _
                            PreparaStr(txtGpo.Text.Trim)
                        End If

                    Else
                        If Len(txtGpo.Text) = 0 Then
                            strCdxIns = "EXEC sp_ComInsRes2 " & _
                            PreparaStr(strFec1) & ", " & _
                            PreparaStr(strFec2) & ", " & _
                            PreparaStr(strTip1) & ", " & _
                            PreparaStr(strTip2)
                        Else
                            strCdxIns = "EXEC sp_ComInsRes4 " & _
                            PreparaStr(strFec1) & ", " & _
                            PreparaStr(strFec2) & ", " & _
                            PreparaStr(strTip1) & ", " & _
                            PreparaStr(strTip2) & ", " & _
                            PreparaStr(txtGpo.Text.Trim)
                        End If

                    End If
                    Leer_Cdx()

                    ' Only the insumo key filters the summary, because the period has already been
                    ' passed to the procedure and no date clause is added.
                    strClaveIns = txtTip.Text & txtIns.Text
                    strFilIns = "(aIns = " & PreparaStr(strClaveIns) & ")"

                    If Len(strClaveIns) <> 0 Then
                        davCdxIns.RowFilter = strFilIns
                    End If
                    Verifica_ExhibirEmpaque2()
                    modDataView = davCdxIns
                    ' Layout 17 is used while the dialog is open, and modRep goes back to 13
                    ' afterward.
                    modRep = 17

                    Dim frmImp As New frmCom_ImpReportes
                    frmImp.ShowDialog()
                    frmImp.Dispose()
                    modRep = 13
                End If

            Case 14

                If chkRes.Checked = False Then
                    strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
                    strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")

                    strFilFecha = "(aFec >= " & PreparaStr(strFecha1) & " AND aFec <= " & PreparaStr(strFecha2) & ")"

                    strMsg = "Compras por factura"

                    ' The detailed invoice report puts the period in the SQL itself, and the view
                    ' is sorted by aFac, aCon.
                    strCdx = "SELECT * FROM vwMov WHERE aTip = " & PreparaStr("C") & " AND " & strFilFecha
                    Leer_Facturas()
                    davCdx.Sort = "aFac, aCon"

                    'Iva de la factura y otros
                    cnnBDSum.ConnectionString = modstrcnnBDOpe
                    ' cnnBDSum stays open through the per-row loop and the three totals that
                    ' follow Asigna_Filtro2, and is closed only after them.
                    cnnBDSum.Open()

                    'Leer datos del movimiento
                    'Datos del documento
                    For intJ = 0 To davCdx.Count - 1

                        'Datos del movimiento
                        Try
                            ' Trim is called late-bound on the column value, so a DBNull or a
                            ' missing column raises an exception, and the Catch substitutes an
                            ' empty string.
                            strClave = davCdx(intJ).Item("aCve").Trim
                        Catch exc As Exception
                            strClave = ""
                        End Try

                        Try
                            strClaveIns = davCdx(intJ).Item("aIns").Trim
                        Catch exc As Exception
                            strClaveIns = ""
                        End Try

                        Try
                            decTc = CType(davCdx(intJ).Item("aTca"), Decimal)
                        Catch exc As Exception
                            decTc = 0
                        End Try

                        Try
                            ' An unreadable aMon becomes 0, which leaves aIva unconverted.
                            strMon = CType(davCdx(intJ).Item("aMon"), String)
                        Catch exc As Exception
                            strMon = "0"
                        End Try

                        ' When aMon is 1, the row's aIva is replaced by aIva times aTca, so 16 at
                        ' aTca 18.5 becomes 296. An unreadable aTca counts as 0 and therefore
                        ' zeroes aIva.
                        If strMon = "1" Then
                            Try
                                decIva = davCdx(intJ).Item("aIva")
                            Catch exc As Exception
                                decIva = 0
                            End Try

                            davCdx(intJ).Item("aIva") = decIva * decTc
                        End If

                        Try
                            decIeps = CType(davCdx(intJ).Item("aIepsDoc"), Decimal)
                        Catch exc As Exception
                            decIeps = 0
                        End Try

                        'Datos de la Movimiento II
                        If decIeps > 0 Then
                            strSum = "SELECT SUM(OpeMov2_Ieps) FROM OpeMov2 WHERE OpeMov2_Cve = " & PreparaStr(strClave) & " AND OpeMov2_ins = " & PreparaStr(strClaveIns)
                            cmdSum = New SqlCommand(strSum, cnnBDSum)

                            'Encontrar otros importes

                            Try
                                objS = cmdSum.ExecuteScalar
                                If IsDBNull(objS) Then
                                    decIeps = 0
                                    Exit Try
                                Else
                                    decIeps = objS
                                End If

                            Catch exc As Exception
                                decIeps = 0
                            End Try

                            davCdx(intJ).Item("aIeps") = decIeps
                        Else
                            davCdx(intJ).Item("aIeps") = 0
                        End If


                    Next

                    ' Ejecuta_Filtro and Asigna_Filtro2 run after the row values are adjusted. The
                    ' three totals below take strFiltro as their whole WHERE clause, so it has to
                    ' be a valid condition on vwDoc columns by then.
                    Ejecuta_Filtro()

                    Asigna_Filtro2()

                    ' The totals come from vwDoc documents, not from the movement rows: the aIva,
                    ' aIes and aRetIsr sums go into mdecIva, mdecIeps and mdecIsrRet, and each is
                    ' 0 when NULL or on error.
                    strSum = "SELECT SUM(aIva) FROM vwDoc WHERE " & strFiltro
                    cmdSum = New SqlCommand(strSum, cnnBDSum)

                    'Encontrar otros importes

                    Try
                        objS = cmdSum.ExecuteScalar
                        If IsDBNull(objS) Then
                            mdecIva = 0
                            Exit Try
                        Else
                            mdecIva = objS
                        End If

                    Catch exc As Exception
                        mdecIva = 0
                    End Try

                    strSum = "SELECT SUM(aIes) FROM vwDoc WHERE " & strFiltro
                    cmdSum = New SqlCommand(strSum, cnnBDSum)

                    'Encontrar otros importes

                    Try
                        objS = cmdSum.ExecuteScalar
                        If IsDBNull(objS) Then
                            mdecIeps = 0
                            Exit Try
                        Else
                            mdecIeps = objS
                        End If

                    Catch exc As Exception
                        mdecIeps = 0
                    End Try

                    strSum = "SELECT SUM(aRetIsr) FROM vwDoc WHERE " & strFiltro
                    cmdSum = New SqlCommand(strSum, cnnBDSum)

                    'Encontrar otros importes

                    Try
                        objS = cmdSum.ExecuteScalar
                        If IsDBNull(objS) Then
                            mdecIsrRet = 0
                            Exit Try
                        Else
                            mdecIsrRet = objS
                        End If

                    Catch exc As Exception
                        mdecIsrRet = 0
                    End Try

                    cnnBDSum.Close()
                    cnnBDSum.Dispose()

                    Verifica_ExhibirEmpaque()

                    modDataView = davCdx

                    ' chkIva sets mTipRep to 1; otherwise it is 0.
                    Select Case chkIva.Checked
                        Case False
                            mTipRep = 0
                        Case True
                            mTipRep = 1
                    End Select

                    Dim frmImp As New frmCom_ImpReportes
                    frmImp.ShowDialog()
                    frmImp.Dispose()
                Else
                    strMsg = "Compras por factura resumen"


                    If txtAlo.Text = "" Then
                        ' Un renglón por factura (sp_ComFacRes agrupa por fecha); tipo y periodo se filtran en la vista.
                        strCdxIns = "SELECT aFac, aFec, aNum, aNom, aIns, aSub, aIva, aIes, aSub + aIva AS aTot, aTip FROM vwFacR ORDER BY aFac"
                    Else
                        ' With an almacén, sp_ComFacResAlm receives the period, the code and then
                        ' the types.
                        strCdxIns = "EXEC sp_ComFacResAlm " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(txtAlo.Text) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2)
                    End If

                    ' The period and type RowFilter applies only to the vwFacR rows. The aIes
                    ' column is added to datCdxIns when it is absent, so the loop below can write
                    ' to it for both sources.
                    Leer_Cdx()
                    If txtAlo.Text = "" Then davCdxIns.RowFilter = "aTip = 'C' AND aFec >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & " AND aFec <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString)
                    ' sp_ComFacResAlm no trae la columna del ieps.
                    If Not datCdxIns.Columns.Contains("aIes") Then datCdxIns.Columns.Add("aIes", GetType(Decimal))
                    cnnBDSum.ConnectionString = modstrcnnBDOpe
                    cnnBDSum.Open()

                    ' davCdxIns.Count respects the RowFilter, so only rows inside the period and
                    ' type are recomputed. For each invoice the taxes are summed from vwDoc by
                    ' aFac, aTip C and period, and aTot becomes aSub plus both taxes, replacing
                    ' the aSub + aIva total selected from vwFacR.
                    For intI = 0 To davCdxIns.Count - 1

                        'Encontrar otros importes
                        Try
                            strFac = CType(davCdxIns(intI)!aFac, String)
                        Catch exc As Exception
                            strFac = ""
                        End Try

                        Try
                            decSub = CType(davCdxIns(intI).Item("aSub"), Decimal)
                        Catch exc As Exception
                            decSub = 0
                        End Try

                        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
                        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")

                        strFilFecha = "(aFec >= " & PreparaStr(strFecha1) & " AND aFec <= " & PreparaStr(strFecha2) & ")"

                                ' Con o sin almacén, iva e ieps son los de la factura.
                                strSum = "SELECT SUM(aIva) FROM vwDoc WHERE aFac = " & PreparaStr(strFac) & _
                                  " AND aTip = " & PreparaStr("C") & " AND " & strFilFecha
                                cmdSum = New SqlCommand(strSum, cnnBDSum)

                                Try
                                    objS = cmdSum.ExecuteScalar
                                    If IsDBNull(objS) Then
                                        decIva = 0
                                        Exit Try
                                    Else
                                        decIva = objS
                                    End If

                                Catch exc As Exception
                                    decIva = 0
                                End Try

                                strSum = "SELECT SUM(aIes) FROM vwDoc WHERE aFac = " & PreparaStr(strFac) & _
                                " AND aTip = " & PreparaStr("C") & " AND " & strFilFecha
                                cmdSum = New SqlCommand(strSum, cnnBDSum)

                                Try
                                    objS = cmdSum.ExecuteScalar
                                    If IsDBNull(objS) Then
                                        decIeps = 0
                                        Exit Try
                                    Else
                                        decIeps = objS
                                    End If

                                Catch exc As Exception
                                    decIeps = 0
                                End Try

                        ' Example: aSub 2000, aIva 320 and aIes 0 give aTot 2320.
                        decTot = decSub + decIva + decIeps

                        'Resalta filas
                        davCdxIns(intI).Item("aIva") = decIva
                        davCdxIns(intI).Item("aIes") = decIeps
                        davCdxIns(intI).Item("aTot") = decTot

                    Next

                    cnnBDSum.Close()
                    cnnBDSum.Dispose()

                    For intI = 0 To davCdx.Count - 1
                        Try
                            grdCdx.CurrentRowIndex = intI
                            grdCdx.UnSelect(intI)
                        Catch exc As Exception

                        End Try


                    Next

                    If davCdx.Count > 0 Then
                        grdCdx.CurrentRowIndex = 0
                    End If
                    Verifica_ExhibirEmpaque2()
                    modDataView = davCdxIns
                    ' Layout 18 is used while the dialog is open, and modRep returns to 14
                    ' afterward.
                    modRep = 18

                    Dim frmImp As New frmCom_ImpReportes
                    frmImp.ShowDialog()
                    frmImp.Dispose()
                    modRep = 14

                End If

            Case 20
                strMsg = "Proveedores por insumo"

                ' Report 20 uses the same four-way choice: sp_PrvPorIns and sp_PrvPorIns3 for
                ' rad1, and sp_PrvPorIns2 and sp_PrvPorIns4 otherwise, the second of each pair
                ' with the trimmed group code.
                If rad1.Checked Then
                    If Len(txtGpo.Text) = 0 Then
                        strCdxIns = "EXEC sp_PrvPorIns " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2)
                    Else
                        strCdxIns = "EXEC sp_PrvPorIns3 " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2) & ", " & _
                        PreparaStr(txtGpo.Text.Trim)
                    End If
                Else
                    If Len(txtGpo.Text) = 0 Then
                        strCdxIns = "EXEC sp_PrvPorIns2 " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2)
                    Else
                        strCdxIns = "EXEC sp_PrvPorIns4 " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2) & ", " & _
                        PreparaStr(txtGpo.Text.Trim)
                    End If
                End If

                ' Report 20 calls Exhibe_grid before Leer_Cdx, which report 21 does not; in both
                ' reports Proceso_Emp follows the read.
                Exhibe_grid()

                Leer_Cdx()
                Proceso_Emp()

                Dim frmImp As New frmCom_ImpReportes
                frmImp.ShowDialog()
                frmImp.Dispose()

            Case 21
                strMsg = "Insumos por proveedor"

                ' The sp_InsPorPrv family follows the same rad1 and group rules as report 20.
                If rad1.Checked Then
                    If Len(txtGpo.Text) = 0 Then
                        strCdxIns = "EXEC sp_InsPorPrv " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2)
                    Else
                        strCdxIns = "EXEC sp_InsPorPrv3 " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2) & ", " & _
                        PreparaStr(txtGpo.Text.Trim)
                    End If

                Else
                    If Len(txtGpo.Text) = 0 Then
                        strCdxIns = "EXEC sp_InsPorPrv2 " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2)
                    Else
                        strCdxIns = "EXEC sp_InsPorPrv4 " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2) & ", " & _
                        PreparaStr(txtGpo.Text.Trim)
                    End If
                End If

                Leer_Cdx()
                Proceso_Emp()

                Dim frmImp As New frmCom_ImpReportes
                frmImp.ShowDialog()
                frmImp.Dispose()

            Case 22
                strMsg = "Compras por grupo"

                ' Without chkImpuestos, one procedure is picked by rad11, rad12 or neither.
                ' modDecTot is the sum of aTot over every row of datCdxIns regardless of any view
                ' filter, and the Rows.Count test gives 0 for an empty table instead of the DBNull
                ' that Compute returns.
                If chkImpuestos.Checked = False Then
                    mTipRep = 0
                    If rad11.Checked Then
                        strCdxIns = "EXEC sp_ComPorGpo " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2)
                    ElseIf rad12.Checked Then
                        strCdxIns = "EXEC sp_ComPorGpo2 " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2)
                    Else
                        strCdxIns = "EXEC sp_ComPorGpo3 " & _
                        PreparaStr(strFec1) & ", " & _
                        PreparaStr(strFec2) & ", " & _
                        PreparaStr(strTip1) & ", " & _
                        PreparaStr(strTip2)
                    End If

                    Leer_Cdx()
                    modDecTot = If(datCdxIns.Rows.Count = 0, 0, datCdxIns.Compute("SUM(aTot)", ""))

                    modDataView = davCdxIns
                Else
                    ' With chkImpuestos, sp_ComPorGpo is used whatever the radio buttons say, and
                    ' its rows are rebuilt in davCdxIns2 with separate subtotal, tax, total and
                    ' percent columns.
                    mTipRep = 1
                    'Reporte para Totales en Ventas y Costos
                    strCdxIns = "EXEC sp_ComPorGpo " & _
                    PreparaStr(strFec1) & ", " & _
                    PreparaStr(strFec2) & ", " & _
                    PreparaStr(strTip1) & ", " & _
                    PreparaStr(strTip2)

                    Leer_Cdx()

                    ' The query yields one row of placeholders whose column names match those
                    ' written into davCdxIns2 below, and its decimal literals give the amount
                    ' columns a numeric type.
                    strCdxIns2 = "SELECT '-' as aGpo, '-' AS aDes, 0.0000 AS aSub, 0.0000 AS aIva, 0.0000 AS aIeps, 0.0000 as aTot, 0.0000 AS aPor "
                    Leer_Cdx2()
                    For intI = 0 To davCdxIns.Count - 1
                        Dim RowView1 As DataRowView
                        ' Each procedure row becomes a new row whose aSub is the procedure's aTot;
                        ' tax, total and percent start at 0 and are filled by the next two loops.
                        RowView1 = davCdxIns2.AddNew
                        With RowView1
                            .BeginEdit()
                            .Item("aGpo") = davCdxIns(intI).Item("aGpo")
                            .Item("aDes") = davCdxIns(intI).Item("aDes")
                            .Item("aSub") = davCdxIns(intI).Item("aTot")
                            .Item("aIva") = 0
                            .Item("aIeps") = 0
                            .Item("aTot") = 0
                            .Item("aPor") = 0

                            .EndEdit()
                        End With
                    Next

                    Try
                        ' Delete(0) removes the first row of davCdxIns2 once the copies are added,
                        ' and the empty Catch lets the step pass when there is no row to remove.
                        davCdxIns2.Delete(0)
                    Catch exc As Exception

                    End Try

                    cnnBDSum.ConnectionString = modstrcnnBDOpe
                    cnnBDSum.Open()

                    ' decSubTot accumulates the aSub of every rebuilt row, and later serves both
                    ' as the base for the percentages and as modDecTot.
                    decSubTot = 0

                    For intI = 0 To davCdxIns2.Count - 1

                        'Encontrar otros importes
                        Try
                            strGpo = CType(davCdxIns2(intI)!aGpo, String)
                        Catch exc As Exception
                            strGpo = ""
                        End Try

                        Try
                            decSub = CType(davCdxIns2(intI).Item("aSub"), Decimal)
                        Catch exc As Exception
                            decSub = 0
                        End Try

                        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
                        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")

                        strFilFecha = "(aFec >= " & PreparaStr(strFecha1) & " AND aFec <= " & PreparaStr(strFecha2) & ")"


                        'Iva de los Movimientos
                        strSum = "SELECT SUM(aIva) AS aIva FROM vwMov WHERE  aGpo = " & PreparaStr(strGpo) & " AND aTip = " & PreparaStr("C") & " AND (" & strFilFecha & ")"

                        ' The group's IVA is summed from vwMov for aGpo, aTip C and the period and
                        ' read through a DataSet. Reading davSum(0) fails into 0 when the sum is
                        ' NULL.
                        dapSum.SelectCommand = New SqlCommand(strSum, cnnBDSum)
                        dasSum = New DataSet
                        dapSum.Fill(dasSum, "tblSum")

                        datSum = dasSum.Tables("tblSum")
                        If dasSum Is Nothing = False Then
                            davSum = New DataView
                            davSum = dasSum.Tables("tblSum").DefaultView

                        End If

                        'Encontrar otros importes

                        Try
                            decIva = CType(davSum(0).Item("aIva"), Decimal)
                        Catch exc As Exception
                            decIva = 0
                        End Try

                        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
                        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")

                        ' The IEPS query groups OpeMov2 by group and date, and HAVING keeps only
                        ' this group within the period, so it can return several rows, one per
                        ' date.
                        strFilFecha = "(OpeMov2.OpeMov2_Fec >= " & PreparaStr(strFecha1) & " AND OpeMov2.OpeMov2_Fec <= " & PreparaStr(strFecha2) & ")"

                        'Ieps de los Movimientos
                        strSum = "SELECT  OpeIns.OpeIns_Gpo AS aGpo, " & _
                                "SUM(OpeMov2.OpeMov2_Ieps) AS aIeps, OpeMov2.OpeMov2_Fec AS aFec " & _
                                "FROM    OpeMov2 INNER JOIN OpeIns " & _
                                "ON OpeMov2.OpeMov2_Ins = OpeIns.OpeIns_Cve " & _
                                "GROUP BY OpeIns.OpeIns_Gpo, OpeMov2.OpeMov2_Fec " & _
                                "HAVING " & _
                                "OpeIns.OpeIns_Gpo = " & PreparaStr(strGpo) & _
                                " AND (" & strFilFecha & ")"
                        dapSum.SelectCommand = New SqlCommand(strSum, cnnBDSum)
                        dasSum = New DataSet
                        dapSum.Fill(dasSum, "tblSum")

                        datSum = dasSum.Tables("tblSum")
                        If dasSum Is Nothing = False Then
                            davSum = New DataView
                            davSum = dasSum.Tables("tblSum").DefaultView

                        End If

                        'Encontrar otros importes

                        decIeps = 0

                        ' Those per-date sums are added together, and a date whose addition fails
                        ' is skipped. Example: dates with 5 and 7 give decIeps 12.
                        For intJ = 0 To davSum.Count - 1
                            Try
                                decIeps = decIeps + davSum(intJ).Item("aIeps")
                            Catch exc As Exception

                            End Try

                        Next

                        ' Example: aSub 1000, IVA 150 and IEPS 12 give aTot 1162.
                        decTot = decSub + decIva + decIeps

                        'Resalta filas
                        davCdxIns2(intI).Item("aIva") = decIva
                        davCdxIns2(intI).Item("aIeps") = decIeps
                        davCdxIns2(intI).Item("aTot") = decTot

                        decSubTot = decSubTot + decSub
                    Next

                    For intI = 0 To davCdxIns2.Count - 1

                        Try
                            decSub = CType(davCdxIns2(intI).Item("aSub"), Decimal)
                        Catch exc As Exception
                            decSub = 0
                        End Try

                        'Encontrar porcentajes
                        Try
                            ' The percentage is each row's aSub over decSubTot times 100, so 250
                            ' of 1000 gives 25. A failed division, as with a zero total, leaves 0.
                            decPor = (davCdxIns2(intI).Item("aSub") / decSubTot) * 100
                        Catch exc As Exception
                            decPor = 0
                        End Try

                        davCdxIns2(intI).Item("aPor") = decPor
                    Next

                    cnnBDSum.Close()
                    cnnBDSum.Dispose()

                    Verifica_ExhibirEmpaque2()

                    ' Here modDecTot is the sum of the subtotals, whereas the branch without
                    ' chkImpuestos uses the procedure's aTot sum.
                    modDecTot = decSubTot
                    modDataView = davCdxIns2

                End If

                Dim frmImp As New frmCom_ImpReportes
                frmImp.ShowDialog()
                frmImp.Dispose()

            Case 23

                strMsg = "Compras por tipo"

                ' With chkClaFec cleared, sp_ComPorTip, sp_ComPorTip2 or sp_ComPorTip3 is picked
                ' by rad11, rad12 or neither, and mRep is 0. With it checked, mRep is 1 and
                ' davCdx3 is printed after Cargar_Compras3 and Leer_Tit.
                Select Case chkClaFec.Checked
                    Case False
                        'Reporte para Totales en Ventas y Costos
                        If rad11.Checked Then
                            strCdxIns = "EXEC sp_ComPorTip " & _
                                PreparaStr(strFec1) & ", " & _
                                PreparaStr(strFec2) & ", " & _
                                PreparaStr(strTip1) & ", " & _
                                PreparaStr(strTip2)
                        ElseIf rad12.Checked Then
                            strCdxIns = "EXEC sp_ComPorTip2 " & _
                            PreparaStr(strFec1) & ", " & _
                            PreparaStr(strFec2) & ", " & _
                            PreparaStr(strTip1) & ", " & _
                            PreparaStr(strTip2)

                        Else
                            strCdxIns = "EXEC sp_ComPorTip3 " & _
                            PreparaStr(strFec1) & ", " & _
                            PreparaStr(strFec2) & ", " & _
                            PreparaStr(strTip1) & ", " & _
                            PreparaStr(strTip2)
                        End If

                        Leer_Cdx()
                        modDecTot = If(datCdxIns.Rows.Count = 0, 0, datCdxIns.Compute("SUM(aTot)", ""))

                        modDataView = davCdxIns
                        mRep = 0
                    Case True
                        mRep = 1
                        Cargar_Compras3()
                        Leer_Tit()
                        modDataView = davCdx3

                End Select

                Dim frmImp As New frmCom_ImpReportes
                frmImp.ShowDialog()
                frmImp.Dispose()

            Case 24
                strMsg = "Cambios en Costos"
                'Leer tabla de insumos
                If rad1.Checked Then
                    ' The two insumo queries differ only in ORDER BY: aCve for rad1 and aDes
                    ' otherwise. Both date columns and both price columns start as copies of
                    ' OpeIns_Fec and OpeIns_Pco, aDif, aPor and aCam start at 0, and Carga_Costos
                    ' runs after the read.
                    strCdxIns = "SELECT   OpeIns.OpeIns_Cve AS aCve, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Upc AS aUpc," &
                                " OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Fec AS aFe1, " &
                                "OpeIns.OpeIns_Pco AS aPr1, OpeIns.OpeIns_Fec AS aFe2, OpeIns.OpeIns_Pco AS aPr2, " &
                                "0.0000 AS aDif, 0.0000 AS aPor, OpeIns.OpeIns_Gpo AS aGpo, " &
                                "OpeIns.OpeIns_Sel AS aSel, OpeIns.OpeIns_Tip AS aTip, " &
                                "OpeTip.OpeTip_Des AS aTde, 0 AS aCam, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem " &
                                "FROM     OpeIns INNER JOIN OpeTip ON OpeIns.OpeIns_Tip = OpeTip.OpeTip_Cve " &
                                " ORDER BY aCve"

                Else
                    strCdxIns = "SELECT   OpeIns.OpeIns_Cve AS aCve, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Upc AS aUpc, " &
                                "OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Fec AS aFe1, " &
                                "OpeIns.OpeIns_Pco AS aPr1, OpeIns.OpeIns_Fec AS aFe2, OpeIns.OpeIns_Pco AS aPr2, " &
                                "0.0000 AS aDif, 0.0000 AS aPor, OpeIns.OpeIns_Gpo AS aGpo, " &
                                "OpeIns.OpeIns_Sel AS aSel, OpeIns.OpeIns_Tip AS aTip, " &
                                "OpeTip.OpeTip_Des AS aTde, 0 AS aCam, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem " &
                                "FROM     OpeIns INNER JOIN OpeTip ON OpeIns.OpeIns_Tip = OpeTip.OpeTip_Cve " &
                                " ORDER BY aDes"

                End If
                Leer_Cdx()

                'Leer costos
                Carga_Costos()

                ' Filtrar_Vista runs before strFiltro is applied, so the RowFilter on davCdxIns
                ' uses the value it leaves in strFiltro.
                Filtrar_Vista()
                davCdxIns.RowFilter = strFiltro

                Verifica_ExhibirEmpaqueCto()

                modDataView = davCdxIns

                ' chkUpc switches to layout 25 with mintTipRep 0 while the dialog is open, and
                ' modRep returns to 24 after it closes. Without chkUpc, mintTipRep keeps whatever
                ' an earlier print left in it.
                If chkUpc.Checked = True Then
                    mintTipRep = 0
                    modRep = 25
                End If

                Dim frmImp As New frmCom_ImpReportes
                frmImp.ShowDialog()
                frmImp.Dispose()
                modRep = 24

            Case 26
                ' Same insumo query and sort rule as report 24, but Carga_UltCostos runs instead
                ' of Carga_Costos, and chkUpc selects layout 27, restored to 26 afterward.
                strMsg = "Ultimo Cambio en Costos"
                'Leer tabla de insumos
                If rad1.Checked Then
                    strCdxIns = "SELECT   OpeIns.OpeIns_Cve AS aCve, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Upc AS aUpc," &
                                " OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Fec AS aFe1, " &
                                "OpeIns.OpeIns_Pco AS aPr1, OpeIns.OpeIns_Fec AS aFe2, OpeIns.OpeIns_Pco AS aPr2, " &
                                "0.0000 AS aDif, 0.0000 AS aPor, OpeIns.OpeIns_Gpo AS aGpo, " &
                                "OpeIns.OpeIns_Sel AS aSel, OpeIns.OpeIns_Tip AS aTip, " &
                                "OpeTip.OpeTip_Des AS aTde, 0 AS aCam, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem " &
                                "FROM     OpeIns INNER JOIN OpeTip ON OpeIns.OpeIns_Tip = OpeTip.OpeTip_Cve " &
                                " ORDER BY aCve"
                Else
                    strCdxIns = "SELECT   OpeIns.OpeIns_Cve AS aCve, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Upc AS aUpc, " &
                                "OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Fec AS aFe1, " &
                                "OpeIns.OpeIns_Pco AS aPr1, OpeIns.OpeIns_Fec AS aFe2, OpeIns.OpeIns_Pco AS aPr2, " &
                                "0.0000 AS aDif, 0.0000 AS aPor, OpeIns.OpeIns_Gpo AS aGpo, " &
                                "OpeIns.OpeIns_Sel AS aSel, OpeIns.OpeIns_Tip AS aTip, " &
                                "OpeTip.OpeTip_Des AS aTde, 0 AS aCam, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem " &
                                "FROM     OpeIns INNER JOIN OpeTip ON OpeIns.OpeIns_Tip = OpeTip.OpeTip_Cve " &
                                " ORDER BY aDes"

                End If

                Leer_Cdx()

                'Leer costos
                Carga_UltCostos()

                Filtrar_Vista()
                davCdxIns.RowFilter = strFiltro

                Verifica_ExhibirEmpaqueCto()

                modDataView = davCdxIns

                If chkUpc.Checked = True Then
                    modRep = 27
                End If

                Dim frmImp As New frmCom_ImpReportes
                frmImp.ShowDialog()
                frmImp.Dispose()
                modRep = 26


            Case 28
                ' vwComSug is sorted by aCve for rad1 and by aDes otherwise, and Carga_ComprasMes,
                ' the filter and Verifica_ExhibirEmpaque2 run before printing.
                strMsg = "Compra Sugerida"
                'Leer tabla de insumos
                If rad1.Checked Then
                    strCdxIns = "SELECT * FROM vwComSug " &
                                " ORDER BY aCve"
                Else
                    strCdxIns = "SELECT * FROM vwComSug " &
                                " ORDER BY aDes"

                End If

                Leer_Cdx()

                Carga_ComprasMes()

                Filtrar_Vista()
                davCdxIns.RowFilter = strFiltro

                Verifica_ExhibirEmpaque2()

                modDataView = davCdxIns


                Dim frmImp As New frmCom_ImpReportes
                frmImp.ShowDialog()
                frmImp.Dispose()

            Case 38
                strMsg = "Compras por tipo de iva"


                ' Report 38 has one procedure and no sort choice, and modDecTot is its aTot sum,
                ' or 0 for an empty table.
                strCdxIns = "EXEC sp_ComPorIva " & _
                PreparaStr(strFec1) & ", " & _
                PreparaStr(strFec2) & ", " & _
                PreparaStr(strTip1) & ", " & _
                PreparaStr(strTip2)

                Leer_Cdx()
                modDecTot = If(datCdxIns.Rows.Count = 0, 0, datCdxIns.Compute("SUM(aTot)", ""))

                modDataView = davCdxIns


                Dim frmImp As New frmCom_ImpReportes
                frmImp.ShowDialog()
                frmImp.Dispose()

        End Select

        'Registra seguridad
        strTipo = "R"

        ' The log line names the report through strMsg; if modRep matched none of the cases,
        ' strMsg still holds whatever an earlier print set.
        strActividad = "Reporte: Compras , " & strMsg
        Registra_seguridad()

        Cursor.Current = Cursors.Default
        ' The beep marks the end of the work, and Exit Sub simply ends the handler.
        Beep()
        Exit Sub

    End Sub

End Class
