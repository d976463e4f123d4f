''' <summary>
''' Consulta de proveedores (OpePrv) con su ciudad y grupo. Con modStaRep = 1 (Reportes > Catálogos >
''' Proveedores) sólo se consulta y se imprime (modRep 6, cyrProveedores, con Gpo/NomGpo del grupo
''' elegido, Sel = "" y NomSel = "Todas"); con modStaRep = 0 el proveedor elegido deja su clave en
''' modClavePrv y la forma se cierra ("" = ninguno).
''' </summary>
Public Class frmCom_ConsultaProveedores

    Private cnnBDOpe As New SqlConnection()
    Private dapPrv As New SqlDataAdapter()
    Private datPrv As New DataTable()
    Private davPrv As New DataView()
    Private datGpo As New DataTable()
    Private strPrv As String
    ' El menú (Reportes > Catálogos) fija modStaRep = 1 después de New; un reporte que abre este selector
    ' para sus filtros ya lo tenía en 1 al crearlo y espera la clave de vuelta.
    Private ReadOnly intStaRepAlCrear As Integer = modStaRep
    Private bolConsulta As Boolean

    Private Sub frmCom_ConsultaProveedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Quien llama fija modStaRep después de New, por eso se lee aquí y no en el constructor.
        modClavePrv = ""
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
            strPrv = "SELECT OpePrv.OpePrv_Cve AS aCve, OpePrv.OpePrv_Nom AS aNom, OpePrv.OpePrv_Rfc AS aRfc, OpePrv.OpePrv_Dom AS aDom, " & _
                     "OpePrv.OpePrv_Col AS aCol, OpePrv.OpePrv_Ciu AS aCiu, OpeCiu.OpeCiu_Ciu AS aNci, OpePrv.OpePrv_Cp AS aCp, " & _
                     "OpePrv.OpePrv_Gpo AS aGpo, OpeGpo.OpeGpo_Desc AS aNgp " & _
                     "FROM OpePrv LEFT OUTER JOIN OpeCiu ON OpePrv.OpePrv_Ciu = OpeCiu.OpeCiu_Cve " & _
                     "LEFT OUTER JOIN OpeGpo ON OpePrv.OpePrv_Gpo = OpeGpo.OpeGpo_Clave ORDER BY OpePrv.OpePrv_Cve"
            dapPrv.SelectCommand = New SqlCommand(strPrv, cnnBDOpe)
            datPrv = New DataTable("tblPrv")
            dapPrv.Fill(datPrv)
            dapPrv.SelectCommand = New SqlCommand("SELECT OpeGpo_Clave, OpeGpo_Desc FROM OpeGpo ORDER BY OpeGpo_Clave", cnnBDOpe)
            datGpo = New DataTable("tblGpo")
            dapPrv.Fill(datGpo)
            davPrv = datPrv.DefaultView
            grdCdx.DataSource = davPrv
            grdCdx.Columns("aCve").HeaderText = "Clave"
            grdCdx.Columns("aNom").HeaderText = "Nombre"
            grdCdx.Columns("aRfc").HeaderText = "RFC"
            grdCdx.Columns("aDom").HeaderText = "Domicilio"
            grdCdx.Columns("aCol").HeaderText = "Colonia"
            grdCdx.Columns("aCiu").HeaderText = "Ciudad"
            grdCdx.Columns("aNci").HeaderText = "Nombre de la ciudad"
            grdCdx.Columns("aCp").HeaderText = "C.P."
            grdCdx.Columns("aGpo").HeaderText = "Grupo"
            grdCdx.Columns("aNgp").HeaderText = "Nombre del grupo"
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPrv.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    Private Sub Cargar_combos()
        ' El primer renglón del combo es "Todos"; el renglón i corresponde a la fila i - 1.
        cmbGpo.Items.Clear()
        cmbGpo.Items.Add("Todos")
        For Each dr As DataRow In datGpo.Rows
            cmbGpo.Items.Add(dr("OpeGpo_Clave").ToString.Trim & " " & dr("OpeGpo_Desc").ToString.Trim)
        Next
        cmbGpo.SelectedIndex = 0
    End Sub

    Private Sub Aplicar_filtro()
        ' Clave por el principio, nombre o RFC en cualquier parte, más el grupo elegido.
        Dim strTxt As String = Texto_filtro(txtBuscar.Text)
        Dim strFil As String = "(aCve LIKE '" & strTxt & "%' OR aNom LIKE '%" & strTxt & "%' OR aRfc LIKE '%" & strTxt & "%')"
        If cmbGpo.SelectedIndex > 0 Then
            strFil &= " AND aGpo = '" & datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Clave").ToString.Trim.Replace("'", "''") & "'"
        End If
        Try
            davPrv.RowFilter = strFil
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Filtros_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged, cmbGpo.SelectedIndexChanged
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
        modClavePrv = CType(grdCdx.CurrentRow.DataBoundItem, DataRowView)("aCve").ToString.Trim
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

    Private Sub frmCom_ConsultaProveedores_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Close()
    End Sub

    Private Sub AceptarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AceptarToolStripButton.Click
        Seleccionar()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' Se imprimen los renglones que muestra el grid; los parámetros del reporte son los filtros.
        Cursor.Current = Cursors.WaitCursor
        modDataView = davPrv
        modRep = 6
        If cmbGpo.SelectedIndex > 0 Then
            modGpo = datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Clave").ToString.Trim
            modNomGpo = datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Desc").ToString.Trim
        Else
            modGpo = ""
            modNomGpo = "Todos"
        End If
        ' Esta consulta no filtra por selección.
        modSel = ""
        modNomSel = "Todas"
        modFiltros = txtBuscar.Text.Trim
        Dim frm As New frmCom_ImpReportes
        frm.ShowDialog()
        Cursor.Current = Cursors.Default
        strTipo = "R"
        strActividad = "Reporte: Catálogo de proveedores, " & cmbGpo.Text
        Registra_seguridad()
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Close()
    End Sub

End Class
