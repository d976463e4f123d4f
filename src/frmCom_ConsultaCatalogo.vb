''' <summary>
''' Consulta de un catálogo de BDOpe. Con modStaRep = 1 (Reportes > Catálogos) sólo se consulta y se
''' imprime (Fijar_reporte); con modStaRep = 0 el renglón elegido deja su clave (Devolver) y la forma se
''' cierra ("" = no se eligió nada). Cada catálogo (frmCom_ConsultaCiudades, frmCom_ConsultarIvas,
''' frmCom_ConsultaAlmacen, frmCom_ConsultaGrupos, frmCom_ConsultaSelecciones, frmCom_ConsultarAgrupaciones,
''' frmCom_ConsultaInsumos, frmCom_ConsultaProveedores) da su consulta, columnas, títulos, reporte y
''' variable; los que filtran además por tipo o grupo leen sus listas (Leer_listas) y amplían el filtro.
''' </summary>
Public Class frmCom_ConsultaCatalogo

    Protected strConsulta As String, strCampoClave As String, strCampoDesc As String, strCatalogo As String
    Protected strTit() As String
    Protected intRep As Integer
    ' El menú (Reportes > Catálogos) fija modStaRep = 1 después de New; un reporte que abre este selector
    ' para sus filtros ya lo tenía en 1 al crearlo y espera la clave de vuelta.
    Private ReadOnly intStaRepAlCrear As Integer = modStaRep

    Protected ReadOnly Property bolConsulta As Boolean
        Get
            Return modStaRep = 1 And intStaRepAlCrear <> 1
        End Get
    End Property

    Private cnnBDOpe As New SqlConnection()
    Private dapCdx As New SqlDataAdapter()
    Private datCdx As New DataTable()
    Private davCdx As New DataView()

    Private Sub frmCom_ConsultaCatalogo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Quien llama fija modStaRep después de New, por eso se lee aquí y no en el constructor.
        Devolver("")
        AceptarToolStripButton.Visible = Not bolConsulta
        ImprimirToolStripButton.Visible = bolConsulta
        Exhibe_grid()
        txtBuscar.Focus()
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            dapCdx.SelectCommand = New SqlCommand(strConsulta, cnnBDOpe)
            datCdx = New DataTable("tblCdx")
            dapCdx.Fill(datCdx)
            Leer_listas(cnnBDOpe)
            davCdx = datCdx.DefaultView
            grdCdx.DataSource = davCdx
            For intI As Integer = 0 To Math.Min(strTit.Length, grdCdx.Columns.Count) - 1
                grdCdx.Columns(intI).HeaderText = strTit(intI)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    Protected Overridable Sub Leer_listas(ByVal cnn As SqlConnection)
        ' Las listas de los combos de filtro, con la conexión abierta; los catálogos sin combos no leen nada.
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Aplicar_filtro()
    End Sub

    Protected Sub Aplicar_filtro()
        Try
            davCdx.RowFilter = Filtro(Texto_filtro(txtBuscar.Text))
        Catch ex As Exception
        End Try
    End Sub

    Protected Overridable Function Filtro(ByVal strTxt As String) As String
        ' Por el principio de la clave o por cualquier parte de la descripción.
        Return strCampoClave & " LIKE '" & strTxt & "%' OR " & strCampoDesc & " LIKE '%" & strTxt & "%'"
    End Function

    Private Function Texto_filtro(ByVal strTexto As String) As String
        ' Dobla las comillas y encierra entre corchetes los comodines de RowFilter ([, ], *, %).
        Return System.Text.RegularExpressions.Regex.Replace(strTexto.Trim.Replace("'", "''"), "[\[\]*%]", "[$0]")
    End Function

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        ' Enter elige el primer renglón que queda con el filtro; flecha abajo pasa al grid.
        If e.KeyCode = Keys.Enter And Not bolConsulta Then
            e.Handled = True
            Seleccionar()
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            grdCdx.Focus()
        End If
    End Sub

    Private Sub Seleccionar()
        ' Sólo en selección; en consulta el renglón no se devuelve.
        If bolConsulta Or grdCdx.CurrentRow Is Nothing Then Exit Sub
        Devolver(CType(grdCdx.CurrentRow.DataBoundItem, DataRowView)(strCampoClave).ToString.Trim)
        Close()
    End Sub

    Protected Overridable Sub Devolver(ByVal strClave As String)
        ' Cada catálogo deja la clave en su variable de Module1.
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

    Private Sub frmCom_ConsultaCatalogo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub AceptarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AceptarToolStripButton.Click
        Seleccionar()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' Se imprimen los renglones que muestra el grid (con el filtro de búsqueda).
        Cursor.Current = Cursors.WaitCursor
        modDataView = davCdx
        Fijar_reporte()
        modFiltros = txtBuscar.Text.Trim
        Dim frm As New frmCom_ImpReportes
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
        strTipo = "R"
        strActividad = "Reporte: Catálogo de " & strCatalogo
        Registra_seguridad()
    End Sub

    Protected Overridable Sub Fijar_reporte()
        modRep = intRep
        mRep = 0
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Close()
    End Sub

End Class
