''' <summary>
''' Asigna un grupo (OpeGpo) a los insumos elegidos en la lista: OpeIns_Gpo.
''' </summary>
Public Class frmCom_ManAsiGpo

    ''' <summary>
    ''' The connection is opened and closed again in each handler, and the connection string is set
    ''' again before each open.
    ''' </summary>
    Private cnnBDOpe As New SqlConnection()
    Private dapOpe As New SqlDataAdapter()
    Private cmdOpe As New SqlCommand()
    Private datIns As New DataTable
    Private davIns As New DataView
    ''' <summary>
    ''' Rows stay in the same order as the cmbGpo items, so a combo index is also a row index here.
    ''' </summary>
    Private datGpo As New DataTable

    Private Sub frmCom_ManAsiGpo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            dapOpe.SelectCommand = New SqlCommand("SELECT OpeGpo_Clave, OpeGpo_Desc FROM OpeGpo ORDER BY OpeGpo_Clave", cnnBDOpe)
            dapOpe.Fill(datGpo)
            dapOpe.SelectCommand = New SqlCommand("SELECT OpeIns_Cve AS aCve, OpeIns_Des AS aDes, OpeIns_Gpo AS aGpo FROM OpeIns ORDER BY OpeIns_Cve", cnnBDOpe)
            dapOpe.Fill(datIns)
            ' Items are added in datGpo row order, which is what lets btnAsignar_Click look up the
            ' key by SelectedIndex.
            For Each dr As DataRow In datGpo.Rows
                cmbGpo.Items.Add(dr(0).ToString.Trim & " - " & dr(1).ToString.Trim)
            Next
            If cmbGpo.Items.Count > 0 Then cmbGpo.SelectedIndex = 0
            ' The grid is bound to the table's default view, so the search filter and the group
            ' edits both show up in the grid without a reload.
            davIns = datIns.DefaultView
            grdIns.DataSource = davIns
            grdIns.Columns("aCve").HeaderText = "Clave" : grdIns.Columns("aDes").HeaderText = "Descripción"
            grdIns.Columns("aGpo").HeaderText = "Grupo"
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The connection is closed even when a query fails.
            dapOpe.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim strTxt As String = ""
        For Each c As Char In txtBuscar.Text.Trim
            ' The characters *, %, [ and ] act as wildcards in a DataView LIKE, so each one is
            ' wrapped in brackets, for example "5*" becomes "5[*]".
            If "*%[]".IndexOf(c) >= 0 Then strTxt = strTxt & "[" & c & "]" Else strTxt = strTxt & c
        Next
        ' Quotes are doubled so the filter stays valid. A description matches anywhere in the
        ' text, while a key matches only at its start.
        davIns.RowFilter = "aDes LIKE '*" & strTxt.Replace("'", "''") & "*' OR aCve LIKE '" & strTxt.Replace("'", "''") & "*'"
    End Sub

    Private Sub btnAsignar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAsignar.Click
        Dim strGpo As String
        Dim intRen As Integer = 0
        If cmbGpo.SelectedIndex < 0 Or grdIns.SelectedRows.Count = 0 Then
            MessageBox.Show("Elija el grupo y los insumos.", "Asignar grupo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        strGpo = datGpo.Rows(cmbGpo.SelectedIndex)(0).ToString.Trim
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' Each selected row gets its own UPDATE. If one fails, the rows before it stay written
            ' and the security log is not recorded.
            For Each grdRen As DataGridViewRow In grdIns.SelectedRows
                Dim drv As DataRowView = grdRen.DataBoundItem
                cmdOpe = New SqlCommand("UPDATE OpeIns SET OpeIns_Gpo = @Gpo WHERE OpeIns_Cve = @Cve", cnnBDOpe)
                cmdOpe.Parameters.AddWithValue("@Gpo", strGpo)
                cmdOpe.Parameters.AddWithValue("@Cve", drv("aCve").ToString.Trim)
                cmdOpe.ExecuteNonQuery()
                cmdOpe.Dispose()
                ' Writing through the DataRowView updates the grid cell at once.
                drv("aGpo") = strGpo
                intRen += 1
            Next
            Beep()

            'Registra seguridad
            strTipo = "M"
            ' intRen counts only the rows whose UPDATE ran.
            strActividad = "Modificación: Grupo " & strGpo & " asignado a " & intRen & " insumos"
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

End Class
