''' <summary>
''' Asigna a cada insumo sus grupos para la póliza de compras (OpeAcc). Cada grupo es una posición
''' (OpeAcc_Clave, 1 a 100) del vector de selección OpeIns_Sel, que lee
''' frmCom_ManModCom.Leer_InsSel; sólo se tocan las posiciones de los grupos de OpeAcc.
''' </summary>
Public Class frmCom_AsignarGpo

    Private cnnBDOpe As New SqlConnection()
    Private dapOpe As New SqlDataAdapter()
    Private cmdOpe As New SqlCommand()
    Private datIns As New DataTable
    Private davIns As New DataView
    Private datAcc As New DataTable
    ''' <summary>
    ''' intPos(i) is the vector position of clbAcc item i; both lists are filled together in Load,
    ''' so their indexes match.
    ''' </summary>
    Private intPos As New List(Of Integer)
    ''' <summary>
    ''' True while loading, so Exhibe_Grupos ignores the SelectionChanged events raised by binding
    ''' the grid.
    ''' </summary>
    Private bolCargando As Boolean

    Private Sub frmCom_AsignarGpo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bolCargando = True
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            dapOpe.SelectCommand = New SqlCommand("SELECT OpeAcc_Clave, OpeAcc_Desc FROM OpeAcc ORDER BY OpeAcc_Clave", cnnBDOpe)
            dapOpe.Fill(datAcc)
            dapOpe.SelectCommand = New SqlCommand("SELECT OpeIns_Cve AS aCve, OpeIns_Des AS aDes, OpeIns_Sel AS aSel FROM OpeIns ORDER BY OpeIns_Cve", cnnBDOpe)
            dapOpe.Fill(datIns)
            ' Sólo las claves 1 a 100 son posiciones del vector.
            For Each dr As DataRow In datAcc.Rows
                ' Val turns a key such as "07" into 7; a non-numeric key gives 0 and is skipped
                ' like keys above 100.
                If Val(dr(0).ToString) >= 1 And Val(dr(0).ToString) <= 100 Then
                    intPos.Add(CInt(Val(dr(0).ToString)))
                    clbAcc.Items.Add(dr(0).ToString.Trim & " - " & dr(1).ToString.Trim)
                End If
            Next
            davIns = datIns.DefaultView
            grdIns.DataSource = davIns
            grdIns.Columns("aSel").Visible = False
            grdIns.Columns("aCve").HeaderText = "Clave" : grdIns.Columns("aDes").HeaderText = "Descripción"
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        bolCargando = False
        ' Called once loading ends, to show the groups of the first current row.
        Exhibe_Grupos()
    End Sub

    '--- Vector del insumo, completado a 100 posiciones con "0"
    Private Function Vector(ByVal drv As DataRowView) As String
        Dim strVec As String = drv("aSel").ToString.Trim
        ' Short or empty vectors are padded, so Mid and the char array in btnGuardar can reach any
        ' position up to 100; longer ones are kept intact.
        If strVec.Length < 100 Then strVec = strVec & StrDup(100 - strVec.Length, "0")
        Return strVec
    End Function

    '--- Marca los grupos del insumo elegido
    Private Sub Exhibe_Grupos()
        If bolCargando Then Exit Sub
        Dim strVec As String = ""
        If grdIns.CurrentRow IsNot Nothing Then
            strVec = Vector(grdIns.CurrentRow.DataBoundItem)
            lblIns.Text = grdIns.CurrentRow.DataBoundItem("aCve").ToString.Trim & " " & grdIns.CurrentRow.DataBoundItem("aDes").ToString.Trim
        Else
            lblIns.Text = ""
        End If
        For intI As Integer = 0 To intPos.Count - 1
            ' Mid is 1-based, so position 5 reads the fifth character; with no current row strVec
            ' is empty, Mid returns "" and every item is unchecked.
            clbAcc.SetItemChecked(intI, Mid(strVec, intPos(intI), 1) = "1")
        Next
        btnGuardar.Enabled = grdIns.CurrentRow IsNot Nothing
    End Sub

    Private Sub grdIns_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdIns.SelectionChanged
        Exhibe_Grupos()
    End Sub

    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim strTxt As String = ""
        For Each c As Char In txtBuscar.Text.Trim
            ' Brackets make RowFilter take *, %, [ and ] literally, e.g. "a*b" becomes "a[*]b";
            ' quotes are doubled in the next line.
            If "*%[]".IndexOf(c) >= 0 Then strTxt = strTxt & "[" & c & "]" Else strTxt = strTxt & c
        Next
        ' The description matches anywhere, the key only from its start.
        davIns.RowFilter = "aDes LIKE '*" & strTxt.Replace("'", "''") & "*' OR aCve LIKE '" & strTxt.Replace("'", "''") & "*'"
        ' The filter can change the current row, so the checks are refreshed.
        Exhibe_Grupos()
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        If grdIns.CurrentRow Is Nothing Then Exit Sub
        Dim drv As DataRowView = grdIns.CurrentRow.DataBoundItem
        Dim chrVec() As Char = Vector(drv).ToCharArray
        For intI As Integer = 0 To intPos.Count - 1
            ' Minus one because the char array is 0-based while OpeAcc_Clave counts from 1;
            ' positions with no listed group keep their stored character.
            chrVec(intPos(intI) - 1) = If(clbAcc.GetItemChecked(intI), "1"c, "0"c)
        Next
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand("UPDATE OpeIns SET OpeIns_Sel = @Sel WHERE OpeIns_Cve = @Cve", cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Sel", New String(chrVec))
            cmdOpe.Parameters.AddWithValue("@Cve", drv("aCve").ToString.Trim)
            cmdOpe.ExecuteNonQuery()
            ' The row is updated only after the database write succeeds, so returning to this
            ' insumo shows the saved groups without reloading.
            drv("aSel") = New String(chrVec)
            Beep()

            'Registra seguridad
            strTipo = "M"
            strActividad = "Modificación: Grupos de póliza del insumo " & drv("aCve").ToString.Trim
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

End Class
