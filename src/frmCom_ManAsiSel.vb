''' <summary>
''' Asigna (o quita) una selección (OpeSel) a los insumos elegidos en la lista: la posición
''' Val(OpeSel_Clave) del vector OpeIns_Sel queda en "1" (o en "0").
''' </summary>
Public Class frmCom_ManAsiSel

    ''' <summary>
    ''' These fields are shared by Load, the search box and Marcar. datSel rows line up one-to-one
    ''' with the cmbSel items.
    ''' </summary>
    Private cnnBDOpe As New SqlConnection()
    Private dapOpe As New SqlDataAdapter()
    Private cmdOpe As New SqlCommand()
    Private datIns As New DataTable
    Private davIns As New DataView
    Private datSel As New DataTable

    Private Sub frmCom_ManAsiSel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' La descripción es la segunda columna de OpeSel.
            dapOpe.SelectCommand = New SqlCommand("SELECT * FROM OpeSel ORDER BY OpeSel_Clave", cnnBDOpe)
            dapOpe.Fill(datSel)
            dapOpe.SelectCommand = New SqlCommand("SELECT OpeIns_Cve AS aCve, OpeIns_Des AS aDes, OpeIns_Sel AS aSel FROM OpeIns ORDER BY OpeIns_Cve", cnnBDOpe)
            dapOpe.Fill(datIns)
            ' aAsi exists only in memory and is never saved. It is filled by
            ' cmbSel_SelectedIndexChanged and by Marcar.
            datIns.Columns.Add("aAsi", GetType(String))
            davIns = datIns.DefaultView
            grdIns.DataSource = davIns
            ' aSel keeps the raw vector, which Vector and Marcar read and rewrite.
            grdIns.Columns("aSel").Visible = False
            grdIns.Columns("aCve").HeaderText = "Clave" : grdIns.Columns("aDes").HeaderText = "Descripción"
            grdIns.Columns("aAsi").HeaderText = "Asignada"
            For Each dr As DataRow In datSel.Rows
                cmbSel.Items.Add(dr(0).ToString.Trim & " - " & dr(1).ToString.Trim)
            Next
            ' Setting the index fires cmbSel_SelectedIndexChanged, so this must run after aAsi has
            ' been added.
            If cmbSel.Items.Count > 0 Then cmbSel.SelectedIndex = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapOpe.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    '--- Posición de la selección elegida en el vector (0 si no hay o no es válida)
    Private Function Posicion() As Integer
        If cmbSel.SelectedIndex < 0 Then Return 0
        ' Val reads the leading digits of the key, for example "07" gives 7. A non-numeric key
        ' gives 0, which is rejected below.
        Dim intPos As Integer = CInt(Val(datSel.Rows(cmbSel.SelectedIndex)(0).ToString))
        ' Only positions 1 to 100 fit the vector, so any other key yields 0, meaning no usable
        ' selection.
        If intPos < 1 Or intPos > 100 Then Return 0
        Return intPos
    End Function

    '--- Vector del insumo, completado a 100 posiciones con "0"
    Private Function Vector(ByVal dr As DataRow) As String
        Dim strVec As String = dr("aSel").ToString.Trim
        ' A short vector is padded with zeros to the right, for example "101" becomes "101"
        ' followed by 97 zeros. Longer strings are returned as they are.
        If strVec.Length < 100 Then strVec = strVec & StrDup(100 - strVec.Length, "0")
        Return strVec
    End Function

    '--- La columna aAsi marca los insumos que tienen la selección elegida
    Private Sub cmbSel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSel.SelectedIndexChanged
        Dim intPos As Integer = Posicion()
        For Each dr As DataRow In datIns.Rows
            ' Mid is 1-based, so position 7 reads the seventh character of the padded vector.
            If intPos > 0 AndAlso Mid(Vector(dr), intPos, 1) = "1" Then dr("aAsi") = "Sí" Else dr("aAsi") = ""
        Next
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim strTxt As String = ""
        For Each c As Char In txtBuscar.Text.Trim
            If "*%[]".IndexOf(c) >= 0 Then strTxt = strTxt & "[" & c & "]" Else strTxt = strTxt & c
        Next
        ' The search works the same as on the group screen: a description matches anywhere, a key
        ' only at its start.
        davIns.RowFilter = "aDes LIKE '*" & strTxt.Replace("'", "''") & "*' OR aCve LIKE '" & strTxt.Replace("'", "''") & "*'"
    End Sub

    Private Sub Marcar(ByVal strVal As String)
        Dim intPos As Integer = Posicion()
        Dim intRen As Integer = 0
        ' An intPos of 0 covers both an empty combo and a key outside 1 to 100.
        If intPos = 0 Or grdIns.SelectedRows.Count = 0 Then
            MessageBox.Show("Elija la selección y los insumos.", "Asignar selección", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            For Each grdRen As DataGridViewRow In grdIns.SelectedRows
                Dim dr As DataRow = CType(grdRen.DataBoundItem, DataRowView).Row
                Dim strVec As String = Vector(dr)
                ' Only the character at intPos is replaced. For example, intPos 3 turns "0000…"
                ' into "00" & "1" & the rest from position 4. The padded 100-character vector is
                ' what gets stored.
                strVec = Mid(strVec, 1, intPos - 1) & strVal & Mid(strVec, intPos + 1)
                cmdOpe = New SqlCommand("UPDATE OpeIns SET OpeIns_Sel = @Sel WHERE OpeIns_Cve = @Cve", cnnBDOpe)
                cmdOpe.Parameters.AddWithValue("@Sel", strVec)
                cmdOpe.Parameters.AddWithValue("@Cve", dr("aCve").ToString.Trim)
                cmdOpe.ExecuteNonQuery()
                cmdOpe.Dispose()
                ' The hidden vector and the Asignada column are updated in memory, so the next
                ' assign or remove starts from the new value.
                dr("aSel") = strVec
                dr("aAsi") = If(strVal = "1", "Sí", "")
                intRen += 1
            Next
            Beep()

            'Registra seguridad
            strTipo = "M"
            ' The log records the selection key and the number of rows written.
            strActividad = If(strVal = "1", "Modificación: Selección ", "Modificación: Quitar selección ") & datSel.Rows(cmbSel.SelectedIndex)(0).ToString.Trim & " en " & intRen & " insumos"
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    Private Sub btnAsignar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAsignar.Click
        ' Assigning and removing share Marcar and differ only in the character written.
        Marcar("1")
    End Sub

    Private Sub btnQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitar.Click
        Marcar("0")
    End Sub

End Class
