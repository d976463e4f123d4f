''' <summary>
''' Compras del año mes por mes (Ene..Dic, aTot, aPrm), según modRep (lo pone el menú):
''' 28 compra sugerida (vwComSug), 29 por insumo (cantidades de sp_CompraMes, como
''' frmCom_ConsultarCompras.Carga_ComprasMes), 30 por proveedor, 31 por grupo y 32 por
''' clasificación (importes de vwMov), sólo del año de operación (modAno). Imprime con el mismo modRep.
''' </summary>
Public Class frmCom_ConsultarAnualIns

    ''' <summary>
    ''' A single connection serves the base query and all the sp_CompraMes calls. It stays open from
    ''' Consultar until the Finally block runs.
    ''' </summary>
    Private cnnBDOpe As New SqlConnection()
    Private dapAnu As New SqlDataAdapter()
    Private datAnu As New DataTable
    Private davAnu As New DataView
    Private strAnu As String
    Private strMsg As String
    ''' <summary>
    ''' These are the month column names, where index 0 is January. The two loaders, the totals loop
    ''' and Agrega_Columnas all rely on these exact names.
    ''' </summary>
    Private strMes() As String = {"Ene", "Feb", "Mar", "Abr", "May", "Jun", "Jul", "Ago", "Sep", "Oct", "Nov", "Dic"}

    Private Sub frmCom_ConsultarAnualIns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Case Else covers 32 and any other value. Consultar likewise sends every value other than
        ' 28 and 29 to Carga_PorClave.
        Select Case modRep
            Case 28 : strMsg = "Compra sugerida"
            Case 29 : strMsg = "Compra anual por insumo"
            Case 30 : strMsg = "Compra anual por proveedor"
            Case 31 : strMsg = "Compra anual por grupo"
            Case Else : strMsg = "Compra anual por clasificación"
        End Select
        Me.Text = strMsg
        Consultar()
    End Sub

    Private Sub Consultar()
        Cursor.Current = Cursors.WaitCursor
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            If modRep = 28 Or modRep = 29 Then
                Carga_PorInsumo()
            Else
                Carga_PorClave()
            End If
            ' Total del año y promedio de los meses con compra.
            For Each dr As DataRow In datAnu.Rows
                Dim decTot As Decimal = 0
                Dim intKmes As Integer = 0
                For intMes As Integer = 0 To 11
                    If IsDBNull(dr(strMes(intMes))) Then dr(strMes(intMes)) = 0
                    decTot += dr(strMes(intMes))
                    If dr(strMes(intMes)) <> 0 Then intKmes += 1
                Next
                dr!aTot = decTot
                dr!aPrm = If(intKmes <> 0, decTot / intKmes, 0)
            Next
            ' davAnu is the table's DefaultView, so the sort set in Carga_PorClave carries over to
            ' the grid.
            davAnu = datAnu.DefaultView
            Filtrar()
            grdAnu.DataSource = davAnu
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapAnu.Dispose()
            cnnBDOpe.Close()
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    '--- 28 y 29: un renglón por insumo, la cantidad de cada mes con sp_CompraMes
    Private Sub Carga_PorInsumo()
        Dim datMov As DataTable
        Dim cmdMov As SqlCommand
        ' Report 28 takes every row of vwComSug. Report 29 takes only insumos that appear in a 'C'
        ' document of year @Ano. @Ano is added in both cases, although only query 29 uses it.
        If modRep = 28 Then
            strAnu = "SELECT * FROM vwComSug ORDER BY aCve"
        Else
            strAnu = "SELECT OpeIns_Cve AS aCve, OpeIns_Des AS aDes, OpeIns_Uco AS aUco FROM OpeIns " & _
                     "WHERE OpeIns_Cve IN (SELECT OpeMov.OpeMov_Ins FROM OpeMov INNER JOIN OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve WHERE OpeDoc.OpeDoc_Tip = 'C' AND YEAR(OpeDoc.OpeDoc_Fec) = @Ano) " & _
                     "ORDER BY OpeIns_Cve"
        End If
        dapAnu.SelectCommand = New SqlCommand(strAnu, cnnBDOpe)
        dapAnu.SelectCommand.Parameters.AddWithValue("@Ano", CInt(modAno))
        datAnu = New DataTable
        dapAnu.Fill(datAnu)
        Agrega_Columnas()
        For Each dr As DataRow In datAnu.Rows
            ' Each insumo costs twelve procedure calls over the open connection, so the load time
            ' grows with the number of insumos times 12.
            For intMes As Integer = 1 To 12
                cmdMov = New SqlCommand("EXEC sp_CompraMes @Tip, @Ins, @Mes", cnnBDOpe)
                cmdMov.Parameters.AddWithValue("@Tip", "C")
                cmdMov.Parameters.AddWithValue("@Ins", dr!aCve.ToString.Trim)
                cmdMov.Parameters.AddWithValue("@Mes", intMes)
                datMov = New DataTable
                dapAnu.SelectCommand = cmdMov
                dapAnu.Fill(datMov)
                ' Sólo las del año de operación (BDOpe guarda todos los años). Sin compras en el mes,
                ' Compute devuelve DBNull y el mes queda en cero.
                Dim objCan As Object = datMov.Compute("SUM(aCan)", "aFec >= #1/1/" & modAno & "# AND aFec < #1/1/" & (CInt(modAno) + 1) & "#")
                ' The month loop runs from 1 to 12, hence the index intMes - 1. The filter on aFec
                ' keeps rows from January 1 of modAno up to, but not including, January 1 of the
                ' next year.
                dr(strMes(intMes - 1)) = If(IsDBNull(objCan), 0, objCan)
                cmdMov.Dispose()
            Next
        Next
    End Sub

    '--- 30, 31 y 32: importe de cada mes agrupado por proveedor, grupo o clasificación
    Private Sub Carga_PorClave()
        ' datGrp receives one row per key and month, which is then pivoted into datAnu.
        Dim datGrp As New DataTable
        Dim drAnu As DataRow
        Select Case modRep
            Case 30
                ' For suppliers the key is aNum, and MAX(aNom) picks a single name for each group.
                strAnu = "SELECT aNum AS aCve, MAX(aNom) AS aDes, aMes, SUM(aExt) AS aImp FROM vwMov WHERE aTip = 'C' AND YEAR(aFec) = @Ano GROUP BY aNum, aMes"
            Case 31
                strAnu = "SELECT vwMov.aGpo AS aCve, MAX(OpeGpo.OpeGpo_Desc) AS aDes, vwMov.aMes, SUM(vwMov.aExt) AS aImp " & _
                         "FROM vwMov LEFT OUTER JOIN OpeGpo ON vwMov.aGpo = OpeGpo.OpeGpo_Clave WHERE vwMov.aTip = 'C' AND YEAR(vwMov.aFec) = @Ano GROUP BY vwMov.aGpo, vwMov.aMes"
            Case Else
                strAnu = "SELECT vwMov.aTii AS aCve, MAX(OpeTip.OpeTip_Des) AS aDes, vwMov.aMes, SUM(vwMov.aExt) AS aImp " & _
                         "FROM vwMov LEFT OUTER JOIN OpeTip ON vwMov.aTii = OpeTip.OpeTip_Cve WHERE vwMov.aTip = 'C' AND YEAR(vwMov.aFec) = @Ano GROUP BY vwMov.aTii, vwMov.aMes"
        End Select
        dapAnu.SelectCommand = New SqlCommand(strAnu, cnnBDOpe)
        dapAnu.SelectCommand.Parameters.AddWithValue("@Ano", CInt(modAno))
        dapAnu.Fill(datGrp)
        datAnu = New DataTable
        datAnu.Columns.Add("aCve", GetType(String))
        datAnu.Columns.Add("aDes", GetType(String))
        Agrega_Columnas()
        ' The primary key on aCve lets Rows.Find locate the pivot row. Keys are trimmed, and a
        ' null key becomes an empty string, so all null-key groups share one row.
        datAnu.PrimaryKey = New DataColumn() {datAnu.Columns("aCve")}
        For Each dr As DataRow In datGrp.Rows
            ' Pivoting works like this: rows (P1, 1, 100) and (P1, 3, 50) give one row P1 with Ene
            ' 100 and Mar 50. The other months stay DBNull until Consultar sets them to 0.
            drAnu = datAnu.Rows.Find(dr!aCve.ToString.Trim)
            If drAnu Is Nothing Then
                drAnu = datAnu.NewRow
                drAnu!aCve = dr!aCve.ToString.Trim
                drAnu!aDes = dr!aDes.ToString.Trim
                datAnu.Rows.Add(drAnu)
            End If
            ' A month outside 1 to 12, or a null amount, adds nothing. The key still gets its row,
            ' which then totals 0.
            If Val(dr!aMes.ToString) >= 1 And Val(dr!aMes.ToString) <= 12 And Not IsDBNull(dr!aImp) Then
                drAnu(strMes(CInt(Val(dr!aMes.ToString)) - 1)) = dr!aImp
            End If
        Next
        ' The sort goes on the DefaultView that Consultar binds, so the grid lists rows by key.
        datAnu.DefaultView.Sort = "aCve"
    End Sub

    Private Sub Agrega_Columnas()
        ' The Contains check avoids a duplicate-column error when vwComSug already returns any of
        ' these columns.
        For Each strCol As String In strMes.Concat({"aTot", "aPrm"})
            If Not datAnu.Columns.Contains(strCol) Then datAnu.Columns.Add(strCol, GetType(Decimal))
        Next
    End Sub

    Private Sub Filtrar()
        Dim strTxt As String = ""
        For Each c As Char In txtBuscar.Text.Trim
            ' Wildcards are bracketed here, and quotes are doubled further down. Together they
            ' make the search text match literally.
            If "*%[]".IndexOf(c) >= 0 Then strTxt = strTxt & "[" & c & "]" Else strTxt = strTxt & c
        Next
        If strTxt = "" Then
            davAnu.RowFilter = ""
        Else
            davAnu.RowFilter = "aDes LIKE '*" & strTxt.Replace("'", "''") & "*'"
        End If
        lblReg.Text = davAnu.Count.ToString & " renglones"
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        ' The view has no table before the first successful load, so filtering is skipped until
        ' then.
        If davAnu.Table IsNot Nothing Then Filtrar()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        If davAnu.Table Is Nothing Then Exit Sub
        Try
            ' modRep is not changed here, so the report that prints is the one the menu chose on
            ' opening. modFiltros carries the title plus any search text.
            modDataView = davAnu
            modFiltros = strMsg
            If txtBuscar.Text.Trim <> "" Then modFiltros = modFiltros & "  -  " & txtBuscar.Text.Trim
            Dim frmImp As New frmCom_ImpReportes
            frmImp.ShowDialog()
            frmImp.Dispose()

            'Registra seguridad
            strTipo = "R"
            ' The security log records the report title for each printout.
            strActividad = "Reporte: Compras , " & strMsg
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
