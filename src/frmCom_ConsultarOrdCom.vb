''' <summary>
''' Consulta de órdenes de compra (OpeOco con sus renglones OpeMoc), filtrada por nombre del proveedor
''' y, si se pide, sólo las que tienen renglones pendientes de surtir.
''' modStaRep = 1 (Reportes > Consultar > Ordenes de compra): imprime la lista (modRep 39, renglones de
''' vwMoc) o reimprime la orden elegida (modRep 37, frmCom_OrdenesDeCompra.Imprimir_Orden).
''' modStaRep = 0 (selector de frmCom_Compras y de las formas de órdenes): deja la clave completa de la
''' orden elegida (OpeOco_Cve: año 4 + número 6) en modClave y se cierra; "" si no se eligió ninguna.
''' frmCom_Compras abre el selector con modFac = 1 y modAut = 0 (MenuItem9_Click no asigna modStaRep),
''' y entonces muestra al abrir sólo las órdenes pendientes de surtir.
''' </summary>
Public Class frmCom_ConsultarOrdCom

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    Private dapOco As New SqlDataAdapter()
    Private datOco As New DataTable
    Private davOco As New DataView
    Private strOco As String
    Private bolSelector As Boolean

    Private Sub frmCom_ConsultarOrdCom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modClave = ""
        bolSelector = (modStaRep = 0 Or (modFac = 1 And modAut = 0))
        Leer_Ordenes()
        btnAceptar.Visible = bolSelector
        btnImprimir.Visible = Not bolSelector
        btnOrden.Visible = Not bolSelector
        chkPen.Checked = (bolSelector And modFac = 1)
        Aplicar_Filtro()
        Me.ActiveControl = txtNombre
    End Sub

    ''' <summary>
    ''' Encabezados de todas las órdenes, la más reciente primero, con su importe (sin IVA) y el número
    ''' de renglones que aún tienen pendiente por surtir.
    ''' </summary>
    Private Sub Leer_Ordenes()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            strOco = "SELECT OpeOco_Cve AS aCve, OpeOco_Fec AS aFec, OpeOco_Num AS aNum, OpePrv_Nom AS aNom, " & _
                     "OpeOco_Alm AS aAlm, OpeOco_Mon AS aMon, " & _
                     "(SELECT SUM(OpeMoc_Can * OpeMoc_Uni) FROM OpeMoc WHERE OpeMoc_Cve = OpeOco_Cve) AS aSub, " & _
                     "(SELECT COUNT(*) FROM OpeMoc WHERE OpeMoc_Cve = OpeOco_Cve AND COALESCE(OpeMoc_Sur, 0) < OpeMoc_Can) AS aPen " & _
                     "FROM OpeOco LEFT OUTER JOIN OpePrv ON OpePrv_Cve = OpeOco_Num ORDER BY OpeOco_Cve DESC"
            dapOco.SelectCommand = New SqlCommand(strOco, cnnBDOpe)
            datOco = New DataTable
            dapOco.Fill(datOco)
            datOco.Columns.Add("aAno", GetType(String), "SUBSTRING(aCve, 1, 4)")
            datOco.Columns.Add("aOco", GetType(String), "SUBSTRING(aCve, 5, 6)")
            datOco.Columns.Add("aMoneda", GetType(String), "IIF(ISNULL(aMon, '') = '0', 'Pesos', 'Dólares')")
            davOco = datOco.DefaultView
            grdOco.AutoGenerateColumns = False
            grdOco.DataSource = davOco
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapOco.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Filtro de la lista y, con strPen, el de los renglones que se imprimen. Los comodines y
    ''' corchetes tecleados se quitan para que el LIKE del DataView no falle.
    ''' </summary>
    Private Function Filtro(ByVal strPen As String) As String
        Dim strNom As String = txtNombre.Text.Trim.Replace("'", "''").Replace("[", "").Replace("]", "").Replace("*", "").Replace("%", "")
        Filtro = ""
        If strNom <> "" Then Filtro = "aNom LIKE '%" & strNom & "%'"
        If chkPen.Checked Then Filtro = Filtro & If(Filtro = "", "", " AND ") & strPen
    End Function

    Private Sub Aplicar_Filtro()
        If Not datOco.Columns.Contains("aNom") Then Exit Sub
        Try
            davOco.RowFilter = Filtro("aPen > 0")
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged, chkPen.CheckedChanged
        Aplicar_Filtro()
    End Sub

#Region "Selector"
    Private Sub Seleccionar()
        If Not bolSelector Or grdOco.CurrentRow Is Nothing Then Exit Sub
        modClave = CType(grdOco.CurrentRow.DataBoundItem, DataRowView)("aCve").ToString.Trim
        Me.Close()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Seleccionar()
    End Sub

    Private Sub grdOco_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdOco.CellDoubleClick
        If e.RowIndex >= 0 Then Seleccionar()
    End Sub

    Private Sub grdOco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdOco.KeyDown
        If e.KeyCode = Keys.Enter And bolSelector Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub
#End Region

#Region "Imprimir"
    ''' <summary>
    ''' Lista (modRep 39, cyrComprasPorOrdCom): los renglones de vwMoc de las órdenes de la lista; con
    ''' "Sólo pendientes", sólo los renglones con pendiente por surtir.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Dim datMoc As New DataTable
        Cursor.Current = Cursors.WaitCursor
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            dapOco.SelectCommand = New SqlCommand("SELECT * FROM vwMoc ORDER BY aCve, aCon", cnnBDOpe)
            dapOco.Fill(datMoc)
            modDataView = New DataView(datMoc)
            modDataView.RowFilter = Filtro("ISNULL(aSur, 0) < aCan")
            modFiltros = If(txtNombre.Text.Trim = "", "Todos los proveedores", "Proveedor: " & txtNombre.Text.Trim) & _
                         If(chkPen.Checked, ", pendientes de surtir", "")
            modRep = 39
            Dim frm As New frmCom_ImpReportes
            frm.ShowDialog()
            frm.Dispose()
            strTipo = "R"
            strActividad = "Reporte: Ordenes de compra, " & modFiltros
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapOco.Dispose()
            cnnBDOpe.Close()
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub btnOrden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrden.Click
        If grdOco.CurrentRow Is Nothing Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        frmCom_OrdenesDeCompra.Imprimir_Orden(CType(grdOco.CurrentRow.DataBoundItem, DataRowView)("aCve").ToString.Trim, "R")
        Cursor.Current = Cursors.Default
    End Sub
#End Region

End Class
