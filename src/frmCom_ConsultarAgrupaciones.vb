''' <summary>
''' Consulta de agrupaciones: grupos (OpeGpo) con sus insumos y cantidades (vista vwStk). Con
''' modStaRep = 1 (Reportes > Catálogos > Agrupaciones) se consultan e imprimen sus renglones (modRep
''' 43, cyrGruposIns); con modStaRep = 0 la agrupación elegida deja su clave en modClaveGpo y la
''' forma se cierra ("" = no se eligió nada); frmCom_Compras y frmCom_ManModCom leen entonces sus
''' renglones de vwStk.
''' </summary>
Public Class frmCom_ConsultarAgrupaciones

    Private cnnBDOpe As New SqlConnection()
    Private dapAgr As New SqlDataAdapter()
    Private datAgr As New DataTable()
    Private davAgr As New DataView()

    Private Sub frmCom_ConsultarAgrupaciones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Quien llama fija modStaRep después de New, por eso se lee aquí y no en el constructor.
        modClaveGpo = ""
        AceptarToolStripButton.Visible = (modStaRep <> 1)
        ImprimirToolStripButton.Visible = (modStaRep = 1)
        Exhibe_grid()
        txtBuscar.Focus()
    End Sub

    Private Sub Exhibe_grid()
        Dim strAgr As String
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' Una agrupación es un grupo (OpeGpo) con renglones insumo/cantidad en vwStk. Para elegir
            ' basta un renglón por agrupación; la consulta e impresión muestran sus insumos.
            If modStaRep = 1 Then
                strAgr = "SELECT vwStk.aGpo AS aCve, OpeGpo.OpeGpo_Desc AS aDgp, vwStk.aIns, vwStk.aDes, vwStk.aUco, vwStk.aCan " & _
                         "FROM vwStk LEFT OUTER JOIN OpeGpo ON vwStk.aGpo = OpeGpo.OpeGpo_Clave ORDER BY vwStk.aGpo, vwStk.aIns"
            Else
                strAgr = "SELECT vwStk.aGpo AS aCve, OpeGpo.OpeGpo_Desc AS aDgp, COUNT(vwStk.aIns) AS aNum " & _
                         "FROM vwStk LEFT OUTER JOIN OpeGpo ON vwStk.aGpo = OpeGpo.OpeGpo_Clave " & _
                         "GROUP BY vwStk.aGpo, OpeGpo.OpeGpo_Desc ORDER BY vwStk.aGpo"
            End If
            dapAgr.SelectCommand = New SqlCommand(strAgr, cnnBDOpe)
            datAgr = New DataTable("tblAgr")
            dapAgr.Fill(datAgr)
            davAgr = datAgr.DefaultView
            grdCdx.DataSource = davAgr
            grdCdx.Columns("aCve").HeaderText = "Agrupación"
            grdCdx.Columns("aDgp").HeaderText = "Descripción"
            If modStaRep = 1 Then
                grdCdx.Columns("aIns").HeaderText = "Insumo"
                grdCdx.Columns("aDes").HeaderText = "Descripción del insumo"
                grdCdx.Columns("aUco").HeaderText = "Unidad"
                grdCdx.Columns("aCan").HeaderText = "Cantidad"
            Else
                grdCdx.Columns("aNum").HeaderText = "Insumos"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapAgr.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        ' Por el principio de la clave o por cualquier parte de la descripción de la agrupación.
        Dim strTxt As String = Texto_filtro(txtBuscar.Text)
        Try
            davAgr.RowFilter = "aCve LIKE '" & strTxt & "%' OR aDgp LIKE '%" & strTxt & "%'"
        Catch ex As Exception
        End Try
    End Sub

    Private Function Texto_filtro(ByVal strTexto As String) As String
        ' Dobla las comillas y encierra entre corchetes los comodines de RowFilter ([, ], *, %).
        Return System.Text.RegularExpressions.Regex.Replace(strTexto.Trim.Replace("'", "''"), "[\[\]*%]", "[$0]")
    End Function

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        ' Enter elige el primer renglón que queda con el filtro; flecha abajo pasa al grid.
        If e.KeyCode = Keys.Enter And modStaRep <> 1 Then
            e.Handled = True
            Seleccionar()
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            grdCdx.Focus()
        End If
    End Sub

    Private Sub Seleccionar()
        ' Sólo en selección (modStaRep = 0); en consulta el renglón no se devuelve.
        If modStaRep = 1 Or grdCdx.CurrentRow Is Nothing Then Exit Sub
        modClaveGpo = CType(grdCdx.CurrentRow.DataBoundItem, DataRowView)("aCve").ToString.Trim
        Close()
    End Sub

    Private Sub grdCdx_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCdx.CellDoubleClick
        If e.RowIndex >= 0 Then Seleccionar()
    End Sub

    Private Sub grdCdx_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdCdx.KeyDown
        ' Enter elige el renglón actual en vez de bajar al siguiente.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub frmCom_ConsultarAgrupaciones_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub AceptarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AceptarToolStripButton.Click
        Seleccionar()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' Se imprimen los renglones que muestra el grid (con el filtro de búsqueda).
        Cursor.Current = Cursors.WaitCursor
        modDataView = davAgr
        modRep = 43
        modFiltros = txtBuscar.Text.Trim
        Dim frm As New frmCom_ImpReportes
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
        strTipo = "R"
        strActividad = "Reporte: Catálogo de agrupaciones"
        Registra_seguridad()
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Close()
    End Sub

End Class
