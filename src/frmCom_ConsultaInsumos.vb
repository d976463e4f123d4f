''' <summary>
''' Consulta de insumos (OpeIns) por tipo y grupo. modTip trae la clave del tipo con que abre (4 si
''' quien llama no tiene tipo capturado). Con modStaRep = 1 (Reportes > Catálogos > Insumos) sólo se
''' consulta y se imprime (modRep 3, cyrInsumos, con Tipo = modTip2, Grupo = modGrupo y NombreGrupo =
''' modNombreGrupo); con modStaRep = 0 el insumo elegido deja su clave completa en modClaveIns (tipo
''' de 1 carácter + código; quien llama la parte con Mid) y la forma se cierra ("" = ninguno).
''' </summary>
Public Class frmCom_ConsultaInsumos

    Private cnnBDOpe As New SqlConnection()
    Private dapIns As New SqlDataAdapter()
    Private datIns As New DataTable()
    Private davIns As New DataView()
    Private datTip As New DataTable()
    Private datGpo As New DataTable()
    Private strIns As String
    ' El menú (Reportes > Catálogos) fija modStaRep = 1 después de New; un reporte que abre este selector
    ' para sus filtros ya lo tenía en 1 al crearlo y espera la clave de vuelta.
    Private ReadOnly intStaRepAlCrear As Integer = modStaRep
    Private bolConsulta As Boolean

    Private Sub frmCom_ConsultaInsumos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Quien llama fija modStaRep y modTip después de New, por eso se leen aquí.
        modClaveIns = ""
        bolConsulta = (modStaRep = 1 And intStaRepAlCrear <> 1)
        AceptarToolStripButton.Visible = Not bolConsulta
        ImprimirToolStripButton.Visible = bolConsulta
        Exhibe_grid()
        Cargar_combos()
        txtBuscar.Focus()
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIns = "SELECT OpeIns.OpeIns_Cve AS aCve, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Pco AS aPco, " & _
                     "OpeIns.OpeIns_Tip AS aTip, OpeIns.OpeIns_Gpo AS aGpo, OpeGpo.OpeGpo_Desc AS aNgp " & _
                     "FROM OpeIns LEFT OUTER JOIN OpeGpo ON OpeIns.OpeIns_Gpo = OpeGpo.OpeGpo_Clave ORDER BY OpeIns.OpeIns_Cve"
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            datIns = New DataTable("tblIns")
            dapIns.Fill(datIns)
            dapIns.SelectCommand = New SqlCommand("SELECT OpeTip_Cve, OpeTip_Des FROM OpeTip ORDER BY OpeTip_Cve", cnnBDOpe)
            datTip = New DataTable("tblTip")
            dapIns.Fill(datTip)
            dapIns.SelectCommand = New SqlCommand("SELECT OpeGpo_Clave, OpeGpo_Desc FROM OpeGpo ORDER BY OpeGpo_Clave", cnnBDOpe)
            datGpo = New DataTable("tblGpo")
            dapIns.Fill(datGpo)
            davIns = datIns.DefaultView
            grdCdx.DataSource = davIns
            grdCdx.Columns("aCve").HeaderText = "Clave"
            grdCdx.Columns("aDes").HeaderText = "Descripción"
            grdCdx.Columns("aUco").HeaderText = "Unidad"
            grdCdx.Columns("aPco").HeaderText = "Costo"
            grdCdx.Columns("aTip").HeaderText = "Tipo"
            grdCdx.Columns("aGpo").HeaderText = "Grupo"
            grdCdx.Columns("aNgp").HeaderText = "Nombre del grupo"
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    Private Sub Cargar_combos()
        ' El primer renglón de cada combo es "Todos"; el renglón i corresponde a la fila i - 1.
        cmbTip.Items.Clear()
        cmbTip.Items.Add("Todos")
        For Each dr As DataRow In datTip.Rows
            cmbTip.Items.Add(dr("OpeTip_Cve").ToString.Trim & " " & dr("OpeTip_Des").ToString.Trim)
        Next
        cmbGpo.Items.Clear()
        cmbGpo.Items.Add("Todos")
        For Each dr As DataRow In datGpo.Rows
            cmbGpo.Items.Add(dr("OpeGpo_Clave").ToString.Trim & " " & dr("OpeGpo_Desc").ToString.Trim)
        Next
        cmbGpo.SelectedIndex = 0
        cmbTip.SelectedIndex = 0
        For intI As Integer = 0 To datTip.Rows.Count - 1
            If datTip.Rows(intI)("OpeTip_Cve").ToString.Trim = modTip.ToString Then cmbTip.SelectedIndex = intI + 1
        Next
    End Sub

    Private Sub Aplicar_filtro()
        ' Clave por el principio o descripción en cualquier parte, más el tipo y el grupo elegidos.
        Dim strTxt As String = Texto_filtro(txtBuscar.Text)
        Dim strFil As String = "(aCve LIKE '" & strTxt & "%' OR aDes LIKE '%" & strTxt & "%')"
        If cmbTip.SelectedIndex > 0 Then
            strFil &= " AND aTip = '" & datTip.Rows(cmbTip.SelectedIndex - 1)("OpeTip_Cve").ToString.Trim.Replace("'", "''") & "'"
        End If
        If cmbGpo.SelectedIndex > 0 Then
            strFil &= " AND aGpo = '" & datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Clave").ToString.Trim.Replace("'", "''") & "'"
        End If
        Try
            davIns.RowFilter = strFil
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Filtros_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged, cmbTip.SelectedIndexChanged, cmbGpo.SelectedIndexChanged
        Aplicar_filtro()
    End Sub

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
        modClaveIns = CType(grdCdx.CurrentRow.DataBoundItem, DataRowView)("aCve").ToString.Trim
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

    Private Sub frmCom_ConsultaInsumos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub AceptarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AceptarToolStripButton.Click
        Seleccionar()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' Se imprimen los renglones que muestra el grid; los parámetros del reporte son los filtros.
        Cursor.Current = Cursors.WaitCursor
        modDataView = davIns
        modRep = 3
        If cmbTip.SelectedIndex > 0 Then
            modTip2 = datTip.Rows(cmbTip.SelectedIndex - 1)("OpeTip_Des").ToString.Trim
        Else
            modTip2 = "Todos"
        End If
        If cmbGpo.SelectedIndex > 0 Then
            modGrupo = datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Clave").ToString.Trim
            modNombreGrupo = datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Desc").ToString.Trim
        Else
            modGrupo = ""
            modNombreGrupo = "Todos"
        End If
        modFiltros = txtBuscar.Text.Trim
        Dim frm As New frmCom_ImpReportes
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
        strTipo = "R"
        strActividad = "Reporte: Catálogo de insumos, " & cmbTip.Text & ", " & cmbGpo.Text
        Registra_seguridad()
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Close()
    End Sub

End Class
