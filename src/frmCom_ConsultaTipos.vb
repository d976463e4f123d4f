''' <summary>
''' Selector de tipos de insumo (OpeTip, claves 0 a 4). Deja la clave elegida en modClaveTip y se
''' cierra; si se cierra sin elegir, modClaveTip queda en "". Lo abre frmCom_AltaTipos.
''' </summary>
Public Class frmCom_ConsultaTipos

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    Private dapTip As New SqlDataAdapter()
    Private dasTip As New DataSet()
    Private davTip As New DataView()
    Private strTip As String

    Private Sub frmCom_ConsultaTipos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sin elección la clave queda vacía.
        modClaveTip = ""
        grdTip.AutoGenerateColumns = False
        Leer_Tipos()
        CenterToScreen()
        txtBuscar.Focus()
    End Sub

    '--- Carga los tipos en el grid
    Private Sub Leer_Tipos()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strTip = "SELECT OpeTip_Cve AS aCve, OpeTip_Des AS aDes, OpeTip_CtaCnt AS aCta, OpeTip_CtaDes AS aNcta FROM OpeTip ORDER BY OpeTip_Cve"
            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDOpe)
            dasTip = New DataSet()
            dapTip.Fill(dasTip, "tblTip")
            davTip = dasTip.Tables("tblTip").DefaultView
            grdTip.DataSource = davTip
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTip.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    '--- Filtra por clave o descripción
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim strFiltro As String = FiltroLike(txtBuscar.Text.Trim)
        Try
            If strFiltro = "" Then
                davTip.RowFilter = ""
            Else
                davTip.RowFilter = "aCve LIKE '" & strFiltro & "%' OR aDes LIKE '%" & strFiltro & "%'"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        ElseIf e.KeyCode = Keys.Down Then
            grdTip.Focus()
        End If
    End Sub

    Private Sub grdTip_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdTip.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub grdTip_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTip.CellDoubleClick
        If e.RowIndex >= 0 Then Seleccionar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Seleccionar()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

    '--- Regresa la clave del renglón actual y cierra
    Private Sub Seleccionar()
        If grdTip.CurrentRow Is Nothing Then Beep() : Exit Sub
        Try
            Dim drvTip As DataRowView = CType(grdTip.CurrentRow.DataBoundItem, DataRowView)
            modClaveTip = drvTip("aCve").ToString.Trim
        Catch ex As Exception
            modClaveTip = ""
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Close()
        End Try
    End Sub

    ''' <summary>
    ''' Prepara un texto para LIKE de DataView: duplica la comilla y encierra entre corchetes los
    ''' comodines, p. ej. 50% queda 50[%].
    ''' </summary>
    Private Function FiltroLike(ByVal strValor As String) As String
        Dim strRes As String = ""
        For Each c As Char In strValor
            Select Case c
                Case "*"c, "%"c, "["c, "]"c : strRes &= "[" & c & "]"
                Case "'"c : strRes &= "''"
                Case Else : strRes &= c
            End Select
        Next
        Return strRes
    End Function
End Class
