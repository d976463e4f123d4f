''' <summary>
''' Auditoría COM-CXP: cada compra (OpeDoc tipo 'C') del rango de fechas contra su documento de
''' cuentas por pagar (CxpDoc) y su cargo (CxpCdx naturaleza '0') en BDCxp. Imprime con modRep 56
''' (cyrComprasCxp).
''' </summary>
Public Class frmCom_ConsultarAudCxp

    ''' <summary>
    ''' The form uses two connections: BDOpe for the purchases and BDCxp for the payables.
    ''' </summary>
    Private cnnBDOpe As New SqlConnection()
    Private cnnBDCxp As New SqlConnection()
    Private dapAud As New SqlDataAdapter()
    Private cmdCxp As New SqlCommand()
    ''' <summary>
    ''' The reader is kept as a field so the Finally block can close it if the loop fails midway.
    ''' </summary>
    Private darCxp As SqlDataReader
    Private datAud As New DataTable
    Private davAud As New DataView
    Private strAud As String

    Private Sub frmCom_ConsultarAudCxp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtpFec1.Value = New Date(Now.Year, Now.Month, 1)
        dtpFec2.Value = Now.Date
    End Sub

    '--- Compras del rango con su total: subtotal + iva + ieps - retenciones
    Private Sub Leer_Compras()
        cnnBDOpe.ConnectionString = modstrcnnBDOpe
        cnnBDOpe.Open()
        ' This query also reads both withholdings, because the payable is compared against the net
        ' amount.
        strAud = "SELECT OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Nom AS aNom, OpeDoc.OpeDoc_Fac AS aFac, OpeDoc.OpeDoc_Fec AS aFec, " & _
                 "SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aSub, OpeDoc.OpeDoc_Iva AS aIva, OpeDoc.OpeDoc_Ies AS aIes, " & _
                 "OpeDoc.OpeDoc_RetIsr AS aRetIsr, OpeDoc.OpeDoc_RetIva AS aRetIva " & _
                 "FROM OpeDoc LEFT OUTER JOIN OpeMov ON OpeDoc.OpeDoc_Cve = OpeMov.OpeMov_Cve " & _
                 "WHERE OpeDoc.OpeDoc_Tip = 'C' AND OpeDoc.OpeDoc_Fec >= @Fec1 AND OpeDoc.OpeDoc_Fec < @Fec2 " & _
                 "GROUP BY OpeDoc.OpeDoc_Num, OpeDoc.OpeDoc_Nom, OpeDoc.OpeDoc_Fac, OpeDoc.OpeDoc_Fec, OpeDoc.OpeDoc_Iva, " & _
                 "OpeDoc.OpeDoc_Ies, OpeDoc.OpeDoc_RetIsr, OpeDoc.OpeDoc_RetIva " & _
                 "ORDER BY OpeDoc.OpeDoc_Fec, OpeDoc.OpeDoc_Num, OpeDoc.OpeDoc_Fac"
        dapAud.SelectCommand = New SqlCommand(strAud, cnnBDOpe)
        dapAud.SelectCommand.Parameters.AddWithValue("@Fec1", dtpFec1.Value.Date)
        ' The range is half open; the whole end day is included.
        dapAud.SelectCommand.Parameters.AddWithValue("@Fec2", dtpFec2.Value.Date.AddDays(1))
        datAud = New DataTable
        dapAud.Fill(datAud)
        dapAud.Dispose()
        cnnBDOpe.Close()
        ' Computed columns are added after Fill and filled in Consultar.
        datAud.Columns.Add("aTot", GetType(Decimal))
        datAud.Columns.Add("aCxp", GetType(Decimal))
        datAud.Columns.Add("aCdx", GetType(Decimal))
        datAud.Columns.Add("aDif", GetType(Decimal))
        datAud.Columns.Add("aObs", GetType(String))
    End Sub

    Private Function Num(ByVal objValor As Object) As Decimal
        ' Nulls count as 0; non-numeric values make CDec throw, and Consultar's Catch handles it.
        If IsDBNull(objValor) OrElse objValor Is Nothing Then Return 0
        Return CDec(objValor)
    End Function

    Private Sub Consultar()
        Cursor.Current = Cursors.WaitCursor
        Try
            Leer_Compras()
            cnnBDCxp.ConnectionString = modstrcnnBDCxp
            cnnBDCxp.Open()
            ' El documento de CxP se busca por proveedor y factura, como lo graba la compra.
            strAud = "SELECT (SELECT COUNT(*) FROM CxpDoc WHERE CxpDoc_Prv = @Prv AND CxpDoc_Doc = @Doc), " & _
                     "(SELECT SUM(CxpDoc_Imp) FROM CxpDoc WHERE CxpDoc_Prv = @Prv AND CxpDoc_Doc = @Doc), " & _
                     "(SELECT SUM(CxpCdx_Hab) FROM CxpCdx WHERE CxpCdx_Prv = @Prv AND CxpCdx_Doc = @Doc AND CxpCdx_Nat = '0')"
            ' Each purchase makes one round trip that returns exactly one row of three values.
            For Each dr As DataRow In datAud.Rows
                ' Net total is subtotal plus iva plus ieps minus both withholdings. For example,
                ' 100 + 16 + 0 - 10 - 10.67 gives 95.33.
                dr!aTot = Math.Round(Num(dr!aSub) + Num(dr!aIva) + Num(dr!aIes) - Num(dr!aRetIsr) - Num(dr!aRetIva), 2)
                cmdCxp = New SqlCommand(strAud, cnnBDCxp)
                ' The key is the supplier number and the invoice, both trimmed.
                cmdCxp.Parameters.AddWithValue("@Prv", dr!aNum.ToString.Trim)
                cmdCxp.Parameters.AddWithValue("@Doc", dr!aFac.ToString.Trim)
                darCxp = cmdCxp.ExecuteReader
                darCxp.Read()
                ' When several CxpDoc rows match, their amounts are summed. A NULL sum from no
                ' matches becomes 0.
                dr!aCxp = Math.Round(Num(darCxp.GetValue(1)), 2)
                dr!aCdx = Math.Round(Num(darCxp.GetValue(2)), 2)
                ' aDif is set before the observation is chosen, because the observation tests it.
                dr!aDif = dr!aTot - dr!aCxp
                ' The checks run in order: document missing, then amount, then charge. For
                ' example, total 95.33, CxP 95.33 and charge 90.00 give CARGO DIFERENTE.
                If Num(darCxp.GetValue(0)) = 0 Then
                    dr!aObs = "NO EXISTE EN CXP"
                ElseIf dr!aDif <> 0 Then
                    dr!aObs = "IMPORTE DIFERENTE"
                ElseIf dr!aCdx <> dr!aTot Then
                    dr!aObs = "CARGO DIFERENTE"
                Else
                    dr!aObs = ""
                End If
                ' The reader must be closed before the next command runs on the same connection.
                darCxp.Close()
                cmdCxp.Dispose()
            Next
            davAud = datAud.DefaultView
            Filtrar()
            grdAud.DataSource = davAud
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darCxp IsNot Nothing Then darCxp.Close()
            cnnBDOpe.Close()
            cnnBDCxp.Close()
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub Filtrar()
        If davAud.Table Is Nothing Then Exit Sub
        ' Rows that passed every check have an empty aObs, so this filter leaves only the
        ' differences.
        If chkDif.Checked Then
            davAud.RowFilter = "aObs <> ''"
        Else
            davAud.RowFilter = ""
        End If
        lblReg.Text = davAud.Count.ToString & " compras"
    End Sub

    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click
        Consultar()
    End Sub

    Private Sub chkDif_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDif.CheckedChanged
        Filtrar()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ' If no query has run yet, one runs first. If it fails, printing stops.
        If davAud.Table Is Nothing Then Consultar()
        If davAud.Table Is Nothing Then Exit Sub
        Try
            modDataView = davAud
            modRep = 56
            modFiltros = "Del " & dtpFec1.Value.ToShortDateString & " al " & dtpFec2.Value.ToShortDateString
            ' The caption tells the report whether it shows all purchases or only those with
            ' differences.
            If chkDif.Checked Then
                modAudCxp = "CON DIFERENCIAS"
            Else
                modAudCxp = "TODAS"
            End If
            Dim frmImp As New frmCom_ImpReportes
            frmImp.ShowDialog()
            frmImp.Dispose()

            'Registra seguridad
            strTipo = "R"
            ' The security log records the date range of each printout.
            strActividad = "Reporte: Auditoría COM-CXP, " & modFiltros
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
