''' <summary>
''' Auditoría COM-CNT: cada compra (OpeDoc tipo 'C') del rango de fechas contra su póliza
''' (OpeDoc_Pol = CntPol_Clave, renglones en CntCdx) en BDCnt. Imprime con modRep 57: mTipRep 0
''' (cyrComprasCnt) las compras con su póliza, mTipRep 1 (cyrAudCnt) las que no tienen póliza.
''' </summary>
Public Class frmCom_ConsultarAudCnt

    ''' <summary>
    ''' The form uses two connections: BDOpe for the purchases and BDCnt for the policies.
    ''' </summary>
    Private cnnBDOpe As New SqlConnection()
    Private cnnBDCnt As New SqlConnection()
    Private dapAud As New SqlDataAdapter()
    Private cmdCnt As New SqlCommand()
    ''' <summary>
    ''' The reader is kept as a field so the Finally block can close it if an error stops the loop
    ''' while it is open.
    ''' </summary>
    Private darCnt As SqlDataReader
    Private datAud As New DataTable
    Private davAud As New DataView
    Private strAud As String

    Private Sub frmCom_ConsultarAudCnt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtpFec1.Value = New Date(Now.Year, Now.Month, 1)
        dtpFec2.Value = Now.Date
    End Sub

    '--- Compras del rango con su póliza y sus importes
    Private Sub Leer_Compras()
        cnnBDOpe.ConnectionString = modstrcnnBDOpe
        cnnBDOpe.Open()
        ' The LEFT JOIN keeps purchases with no movements. Their aSub comes back NULL, and Num
        ' turns it into 0.
        strAud = "SELECT OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeDoc.OpeDoc_Fac AS aFac, OpeDoc.OpeDoc_Fec AS aFec, " & _
                 "OpeDoc.OpeDoc_Pol AS aPol, SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, OpeDoc.OpeDoc_Iva AS aIva, " & _
                 "OpeDoc.OpeDoc_Ies AS aIes " & _
                 "FROM OpeDoc LEFT OUTER JOIN OpeMov ON OpeDoc.OpeDoc_Cve = OpeMov.OpeMov_Cve " & _
                 "WHERE OpeDoc.OpeDoc_Tip = 'C' AND OpeDoc.OpeDoc_Fec >= @Fec1 AND OpeDoc.OpeDoc_Fec < @Fec2 " & _
                 "GROUP BY OpeDoc.OpeDoc_Num, OpeDoc.OpeDoc_Nom, OpeDoc.OpeDoc_Fac, OpeDoc.OpeDoc_Fec, OpeDoc.OpeDoc_Pol, " & _
                 "OpeDoc.OpeDoc_Iva, OpeDoc.OpeDoc_Ies " & _
                 "ORDER BY OpeDoc.OpeDoc_Fec, OpeDoc.OpeDoc_Num, OpeDoc.OpeDoc_Fac"
        dapAud.SelectCommand = New SqlCommand(strAud, cnnBDOpe)
        dapAud.SelectCommand.Parameters.AddWithValue("@Fec1", dtpFec1.Value.Date)
        ' Same half-open range: the day after the end date at midnight, so the whole final day is
        ' included.
        dapAud.SelectCommand.Parameters.AddWithValue("@Fec2", dtpFec2.Value.Date.AddDays(1))
        datAud = New DataTable
        dapAud.Fill(datAud)
        ' The BDOpe connection is closed right after the fill. The Finally block in Consultar
        ' closes it again without effect.
        dapAud.Dispose()
        cnnBDOpe.Close()
        ' These columns are added after Fill and are filled in row by row in Consultar.
        datAud.Columns.Add("aTot", GetType(Decimal))
        datAud.Columns.Add("aDeb", GetType(Decimal))
        datAud.Columns.Add("aHab", GetType(Decimal))
        datAud.Columns.Add("aDif", GetType(Decimal))
        datAud.Columns.Add("aObs", GetType(String))
    End Sub

    Private Function Num(ByVal objValor As Object) As Decimal
        ' DBNull and Nothing count as 0. Any other value goes through CDec, and a failure there
        ' sends Consultar to its Catch and stops the whole query.
        If IsDBNull(objValor) OrElse objValor Is Nothing Then Return 0
        Return CDec(objValor)
    End Function

    Private Sub Consultar()
        Dim strPol As String
        Cursor.Current = Cursors.WaitCursor
        Try
            Leer_Compras()
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            ' A SELECT made only of subqueries always returns exactly one row. Its columns are the
            ' policy header count, the total debits and the total credits, and a SUM over no rows
            ' comes back NULL.
            strAud = "SELECT (SELECT COUNT(*) FROM CntPol WHERE CntPol_Clave = @Pol), " & _
                     "(SELECT SUM(CntCdx_Deb) FROM CntCdx WHERE CntCdx_Clave = @Pol), " & _
                     "(SELECT SUM(CntCdx_Hab) FROM CntCdx WHERE CntCdx_Clave = @Pol)"
            For Each dr As DataRow In datAud.Rows
                ' Importe de la compra antes de retenciones: subtotal + iva + ieps.
                dr!aTot = Math.Round(Num(dr!aSub) + Num(dr!aIva) + Num(dr!aIes), 2)
                ' Debit and credit start at 0, so a purchase with no policy ends with aDif equal
                ' to its total.
                dr!aDeb = 0
                dr!aHab = 0
                strPol = dr!aPol.ToString.Trim
                ' An empty policy is marked without querying BDCnt.
                If strPol = "" Then
                    dr!aObs = "NO REGISTRADA"
                Else
                    cmdCnt = New SqlCommand(strAud, cnnBDCnt)
                    cmdCnt.Parameters.AddWithValue("@Pol", strPol)
                    darCnt = cmdCnt.ExecuteReader
                    darCnt.Read()
                    dr!aDeb = Math.Round(Num(darCnt.GetValue(1)), 2)
                    dr!aHab = Math.Round(Num(darCnt.GetValue(2)), 2)
                    ' The checks run in order and only the first failure is shown. For example,
                    ' total 116.00, debit 116.00 and credit 115.00 give PÓLIZA DESCUADRADA even
                    ' though the debit matches the total.
                    If Num(darCnt.GetValue(0)) = 0 Then
                        dr!aObs = "NO REGISTRADA"
                    ElseIf dr!aDeb <> dr!aHab Then
                        dr!aObs = "PÓLIZA DESCUADRADA"
                    ElseIf dr!aDeb <> dr!aTot Then
                        dr!aObs = "IMPORTE DIFERENTE"
                    Else
                        dr!aObs = ""
                    End If
                    ' Each reader is closed before the next row creates a new command on the same
                    ' connection.
                    darCnt.Close()
                    cmdCnt.Dispose()
                End If
                ' aDif is the total minus the debits. For example, 116.00 against 100.00 gives
                ' 16.00.
                dr!aDif = dr!aTot - dr!aDeb
            Next
            davAud = datAud.DefaultView
            Filtrar()
            grdAud.DataSource = davAud
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darCnt IsNot Nothing Then darCnt.Close()
            cnnBDOpe.Close()
            cnnBDCnt.Close()
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    '--- rad1: sólo las compras sin póliza; si no, todas o sólo las que tienen diferencias
    Private Sub Filtrar()
        ' The view has no table until the first query, so there is nothing to filter yet.
        If davAud.Table Is Nothing Then Exit Sub
        ' The rad1 option takes precedence, so chkDif only matters when rad0 is selected.
        If rad1.Checked Then
            davAud.RowFilter = "aObs = 'NO REGISTRADA'"
        ElseIf chkDif.Checked Then
            davAud.RowFilter = "aObs <> ''"
        Else
            davAud.RowFilter = ""
        End If
        lblReg.Text = davAud.Count.ToString & " compras"
    End Sub

    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click
        Consultar()
    End Sub

    Private Sub Filtro_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDif.CheckedChanged, rad0.CheckedChanged, rad1.CheckedChanged
        ' The difference box only makes sense when all purchases are listed, so it is enabled only
        ' while rad0 is checked.
        chkDif.Enabled = rad0.Checked
        Filtrar()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' Printing before any query runs one first. If that query failed, the table is still
        ' Nothing and printing stops.
        If davAud.Table Is Nothing Then Consultar()
        If davAud.Table Is Nothing Then Exit Sub
        Try
            modDataView = davAud
            modRep = 57
            modFiltros = "Del " & dtpFec1.Value.ToShortDateString & " al " & dtpFec2.Value.ToShortDateString
            If rad1.Checked Then
                ' mTipRep picks the layout: 1 for purchases without a policy, 0 for the full list.
                mTipRep = 1
            Else
                mTipRep = 0
            End If
            If chkDif.Checked Then
                ' modAudCxp carries the filter caption that the report prints.
                modAudCxp = "CON DIFERENCIAS"
            Else
                modAudCxp = "TODAS"
            End If
            Dim frmImp As New frmCom_ImpReportes
            frmImp.ShowDialog()
            frmImp.Dispose()

            'Registra seguridad
            strTipo = "R"
            strActividad = "Reporte: Auditoría COM-CNT, " & modFiltros
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
