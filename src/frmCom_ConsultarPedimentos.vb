''' <summary>
''' Selector de pedimentos de importación (OpePed). Deja el pedimento elegido en modClavePedimento
''' y se cierra; si se cierra sin elegir, modClavePedimento queda en "". Lo abre frmCom_Compras.
''' </summary>
Public Class frmCom_ConsultarPedimentos

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    Private dapPed As New SqlDataAdapter()
    Private dasPed As New DataSet()
    Private davPed As New DataView()
    Private strPed As String

    Private Sub frmCom_ConsultarPedimentos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sin elección la clave queda vacía.
        modClavePedimento = ""
        grdPed.AutoGenerateColumns = False
        Leer_Pedimentos()
        CenterToScreen()
        txtBuscar.Focus()
    End Sub

    '--- Carga los pedimentos en el grid, los más recientes primero
    Private Sub Leer_Pedimentos()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strPed = "SELECT OpePed_Ped AS aPed, OpePed_Fec AS aFec, OpePed_Adu AS aAdu FROM OpePed ORDER BY OpePed_Fec DESC, OpePed_Ped"
            dapPed.SelectCommand = New SqlCommand(strPed, cnnBDOpe)
            dasPed = New DataSet()
            dapPed.Fill(dasPed, "tblPed")
            davPed = dasPed.Tables("tblPed").DefaultView
            grdPed.DataSource = davPed
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPed.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    '--- Filtra por número de pedimento o aduana
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim strFiltro As String = FiltroLike(txtBuscar.Text.Trim)
        Try
            If strFiltro = "" Then
                davPed.RowFilter = ""
            Else
                davPed.RowFilter = "aPed LIKE '%" & strFiltro & "%' OR aAdu LIKE '%" & strFiltro & "%'"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        ElseIf e.KeyCode = Keys.Down Then
            grdPed.Focus()
        End If
    End Sub

    Private Sub grdPed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdPed.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub grdPed_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPed.CellDoubleClick
        If e.RowIndex >= 0 Then Seleccionar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Seleccionar()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

    '--- Regresa el pedimento del renglón actual y cierra
    Private Sub Seleccionar()
        If grdPed.CurrentRow Is Nothing Then Beep() : Exit Sub
        Try
            Dim drvPed As DataRowView = CType(grdPed.CurrentRow.DataBoundItem, DataRowView)
            modClavePedimento = drvPed("aPed").ToString.Trim
        Catch ex As Exception
            modClavePedimento = ""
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
