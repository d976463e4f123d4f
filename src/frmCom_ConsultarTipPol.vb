''' <summary>
''' Selector de tipos de póliza de la contabilidad (CntTipPol en BDCnt). Deja la clave elegida en
''' modClaveTipPol y se cierra; si se cierra sin elegir, modClaveTipPol queda en "". Lo abren
''' frmCom_ManParametros y frmCom_ManParametros2.
''' </summary>
Public Class frmCom_ConsultarTipPol

    'Variables para conexion a Contabilidad
    Private cnnBDCnt As New SqlConnection()
    Private dapTipPol As New SqlDataAdapter()
    Private dasTipPol As New DataSet()
    Private davTipPol As New DataView()
    Private strTipPol As String

    Private Sub frmCom_ConsultarTipPol_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sin elección la clave queda vacía.
        modClaveTipPol = ""
        grdTipPol.AutoGenerateColumns = False
        Leer_TiposPoliza()
        CenterToScreen()
        txtBuscar.Focus()
    End Sub

    '--- Carga los tipos de póliza en el grid
    Private Sub Leer_TiposPoliza()
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            ' Como en FrmCom_ManParametros.Leer_TipPol, la descripción es la columna 1.
            strTipPol = "SELECT * FROM CntTipPol ORDER BY CntTipPol_Clave"
            dapTipPol.SelectCommand = New SqlCommand(strTipPol, cnnBDCnt)
            dasTipPol = New DataSet()
            dapTipPol.Fill(dasTipPol, "tblTipPol")
            dasTipPol.Tables("tblTipPol").Columns(0).ColumnName = "aCve"
            dasTipPol.Tables("tblTipPol").Columns(1).ColumnName = "aDes"
            davTipPol = dasTipPol.Tables("tblTipPol").DefaultView
            grdTipPol.DataSource = davTipPol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTipPol.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    '--- Filtra por clave o descripción
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim strFiltro As String = FiltroLike(txtBuscar.Text.Trim)
        Try
            If strFiltro = "" Then
                davTipPol.RowFilter = ""
            Else
                davTipPol.RowFilter = "aCve LIKE '" & strFiltro & "%' OR aDes LIKE '%" & strFiltro & "%'"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        ElseIf e.KeyCode = Keys.Down Then
            grdTipPol.Focus()
        End If
    End Sub

    Private Sub grdTipPol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdTipPol.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub grdTipPol_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTipPol.CellDoubleClick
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
        If grdTipPol.CurrentRow Is Nothing Then Beep() : Exit Sub
        Try
            Dim drvTipPol As DataRowView = CType(grdTipPol.CurrentRow.DataBoundItem, DataRowView)
            modClaveTipPol = drvTipPol("aCve").ToString.Trim
        Catch ex As Exception
            modClaveTipPol = ""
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
