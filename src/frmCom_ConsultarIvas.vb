''' <summary>
''' Consulta de tablas de IVA (OpeIva). Con modStaRep = 1 (Reportes > Catálogos > Tablas de iva)
''' sólo se consulta y se imprime (modRep 4 con mintTipRep 0, cyrIvas); con modStaRep = 0 el renglón
''' elegido deja su clave en modClaveIva y la forma se cierra ("" = no se eligió nada).
''' </summary>
Public Class frmCom_ConsultarIvas

    Private cnnBDOpe As New SqlConnection()
    Private dapIva As New SqlDataAdapter()
    Private datIva As New DataTable()
    Private davIva As New DataView()

    Private Sub frmCom_ConsultarIvas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Quien llama fija modStaRep después de New, por eso se lee aquí y no en el constructor.
        modClaveIva = ""
        AceptarToolStripButton.Visible = (modStaRep <> 1)
        ImprimirToolStripButton.Visible = (modStaRep = 1)
        Exhibe_grid()
        txtBuscar.Focus()
    End Sub

    Private Sub Exhibe_grid()
        Dim strTit() As String = {"Clave", "Tasa", "Tipo DIOT", "Descripción"}
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            dapIva.SelectCommand = New SqlCommand("SELECT * FROM OpeIva ORDER BY OpeIva_Clave", cnnBDOpe)
            datIva = New DataTable("tblIva")
            dapIva.Fill(datIva)
            davIva = datIva.DefaultView
            grdCdx.DataSource = davIva
            For intI As Integer = 0 To Math.Min(strTit.Length, grdCdx.Columns.Count) - 1
                grdCdx.Columns(intI).HeaderText = strTit(intI)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIva.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        ' Por el principio de la clave o por cualquier parte de la descripción.
        Dim strTxt As String = Texto_filtro(txtBuscar.Text)
        Try
            davIva.RowFilter = "OpeIva_Clave LIKE '" & strTxt & "%' OR OpeIva_Des LIKE '%" & strTxt & "%'"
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
        modClaveIva = CType(grdCdx.CurrentRow.DataBoundItem, DataRowView)("OpeIva_Clave").ToString.Trim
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

    Private Sub frmCom_ConsultarIvas_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub AceptarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AceptarToolStripButton.Click
        Seleccionar()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' Se imprimen los renglones que muestra el grid (con el filtro de búsqueda).
        Cursor.Current = Cursors.WaitCursor
        modDataView = davIva
        modRep = 4
        mintTipRep = 0
        modFiltros = txtBuscar.Text.Trim
        Dim frm As New frmCom_ImpReportes
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
        strTipo = "R"
        strActividad = "Reporte: Catálogo de tablas de iva"
        Registra_seguridad()
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Close()
    End Sub

End Class
