''' <summary>
''' Selector de clientes (OpeCli). Deja la clave elegida en modClaveCli y se cierra; si se cierra
''' sin elegir, modClaveCli queda en "". Lo abren frmCom_ManParametros y frmCom_ManParametros2.
''' </summary>
Public Class frmCom_ConsultaClientes

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    Private dapCli As New SqlDataAdapter()
    Private dasCli As New DataSet()
    Private davCli As New DataView()
    Private strCli As String

    Private Sub frmCom_ConsultaClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sin elección la clave queda vacía.
        modClaveCli = ""
        ' Turning off automatic columns means the grid builds no columns from the view's fields,
        ' so it shows only the columns defined on the grid itself.
        grdCli.AutoGenerateColumns = False
        Leer_Clientes()
        CenterToScreen()
        txtBuscar.Focus()
    End Sub

    '--- Carga los clientes en el grid
    Private Sub Leer_Clientes()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' The aliases aCve, aNom and aRfc are the names the search filter and Seleccionar
            ' read, so renaming one means changing them too.
            strCli = "SELECT OpeCli_Cve AS aCve, OpeCli_Nom AS aNom, OpeCli_Rfc AS aRfc FROM OpeCli ORDER BY OpeCli_Nom"
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDOpe)
            dasCli = New DataSet()
            dapCli.Fill(dasCli, "tblCli")
            davCli = dasCli.Tables("tblCli").DefaultView
            grdCli.DataSource = davCli
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The connection is closed and disposed once the list is read; the form uses it only
            ' once, from Load.
            dapCli.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    '--- Filtra por clave, nombre o RFC
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        ' An empty search clears the filter and shows every client.
        Dim strFiltro As String = FiltroLike(txtBuscar.Text.Trim)
        ' A filter the view rejects is ignored, so the previous filter stays in place.
        Try
            If strFiltro = "" Then
                davCli.RowFilter = ""
            Else
                ' Typing AB gives aCve LIKE 'AB%' OR aNom LIKE '%AB%' OR aRfc LIKE '%AB%'. The key
                ' must start with the text, while the name or RFC may contain it anywhere.
                davCli.RowFilter = "aCve LIKE '" & strFiltro & "%' OR aNom LIKE '%" & strFiltro & "%' OR aRfc LIKE '%" & strFiltro & "%'"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        ' Enter chooses the grid's current row without leaving the search box. That row is not
        ' necessarily the first one left by the filter.
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        ElseIf e.KeyCode = Keys.Down Then
            grdCli.Focus()
        End If
    End Sub

    Private Sub grdCli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdCli.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub grdCli_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCli.CellDoubleClick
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
        ' With no current row, for example when the filter leaves nothing, it beeps, stays open
        ' and leaves modClaveCli unchanged.
        If grdCli.CurrentRow Is Nothing Then Beep() : Exit Sub
        Try
            Dim drvCli As DataRowView = CType(grdCli.CurrentRow.DataBoundItem, DataRowView)
            modClaveCli = drvCli("aCve").ToString.Trim
        Catch ex As Exception
            ' If reading the row fails, the key goes back to "", the same as a cancel.
            modClaveCli = ""
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The form closes whether or not the key could be read.
            Close()
        End Try
    End Sub

    ''' <summary>
    ''' Prepara un texto para LIKE de DataView: duplica la comilla y encierra entre corchetes los
    ''' comodines, p. ej. 50% queda 50[%].
    ''' </summary>
    Private Function FiltroLike(ByVal strValor As String) As String
        Dim strRes As String = ""
        ' Each character is copied or escaped in turn: O'50% becomes O''50[%].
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
