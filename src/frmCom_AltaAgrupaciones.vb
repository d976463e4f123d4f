''' <summary>
''' Agrupaciones: para un grupo (OpeGpo) la lista de insumos con su cantidad (tabla OpeAgr, que la
''' vista vwStk entrega como aGpo, aIns, aCan). frmCom_Compras y frmCom_ManModCom cargan esas
''' líneas a la factura al elegir la agrupación. Los renglones se arman en el grid y Guardar los
''' reemplaza todos en OpeAgr.
''' </summary>
Public Class frmCom_AltaAgrupaciones

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    ''' <summary>
    ''' cmdOpe is shared by Leer_Valor, Proceso_grabar and Proceso_borrar; each one replaces it with
    ''' a new command and disposes it in its Finally block.
    ''' </summary>
    Private cmdOpe As New SqlCommand()
    Private darOpe As SqlDataReader
    Private dapAgr As New SqlDataAdapter()
    ''' <summary>
    ''' datAgr is the working copy of the group's lines: Leer_Agrupacion fills it, Proceso_agregar
    ''' and Proceso_quitar change it only in memory, and only Proceso_grabar writes it back to
    ''' OpeAgr.
    ''' </summary>
    Private datAgr As New DataTable

    ''' <summary>
    ''' True when the group already had lines at read time; it enables Borrar and chooses
    ''' "M"/"Modificación" over "A"/"Alta" when the save is logged.
    ''' </summary>
    Private bolExisteAgr As Boolean

    Private Sub frmCom_AltaAgrupaciones_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts in the cleared state: only the group key is enabled, and the insumo frame,
        ' Guardar and Borrar stay off until a group is found.
        Proceso_cancelar()
    End Sub

#Region "Lectura"
    Private Function Leer_Valor(ByVal strSql As String, ByVal strCve As String, ByRef strDes As String, ByRef strUco As String) As Boolean
        strDes = "" : strUco = ""
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand(strSql, cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", strCve)
            darOpe = cmdOpe.ExecuteReader
            If darOpe.Read Then
                strDes = darOpe(0).ToString.Trim
                strUco = darOpe(1).ToString.Trim
                ' Returning from inside Try still runs the Finally block, so the reader, the
                ' command and the connection are closed on a hit as well.
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darOpe IsNot Nothing Then darOpe.Close()
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Lee las líneas de la agrupación de vwStk, la misma vista que leen las compras.
    ''' </summary>
    Private Sub Leer_Agrupacion()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' The column order aIns, aDes, aUco, aCan must stay as it is: strTit titles the
            ' columns by position, and Proceso_agregar adds rows by position.
            dapAgr.SelectCommand = New SqlCommand("SELECT aIns, aDes, aUco, aCan FROM vwStk WHERE aGpo = @Gpo ORDER BY aIns", cnnBDOpe)
            dapAgr.SelectCommand.Parameters.AddWithValue("@Gpo", txtGpo.Text)
            ' A fresh table on each read takes its columns from this query, replacing the
            ' column-less table left by Proceso_cancelar.
            datAgr = New DataTable("tblAgr")
            dapAgr.Fill(datAgr)
            grdAgr.DataSource = datAgr
            Dim strTit() As String = {"Insumo", "Descripción", "Unidad", "Cantidad"}
            For intI As Integer = 0 To grdAgr.Columns.Count - 1
                grdAgr.Columns(intI).HeaderText = strTit(intI)
            Next
            ' An empty result means a new group: Guardar will then log an "Alta" and Borrar stays
            ' disabled.
            bolExisteAgr = datAgr.Rows.Count > 0
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapAgr.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub
#End Region

#Region "Procesos"
    Private Sub Proceso_clave()
        Dim strUco As String = ""
        ' Left-pads the group key to three digits, so "7" becomes "007" before the lookup.
        txtGpo.Text = StrDup(3 - Len(txtGpo.Text), "0") & txtGpo.Text
        ' The second column is a constant '' because Leer_Valor always reads two columns.
        ' lblDesGpo.Text is a property, so VB copies the ByRef result back into it after the call.
        If Not Leer_Valor("SELECT OpeGpo_Desc, '' FROM OpeGpo WHERE OpeGpo_Clave = @Cve", txtGpo.Text, lblDesGpo.Text, strUco) Then
            ErrorProv.SetError(txtGpo, "No existe el grupo") : txtGpo.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtGpo, "")
        Leer_Agrupacion()
        ' Locking the group key ties every later line edit and the save to the group that was just
        ' loaded; Nuevo unlocks it again.
        txtGpo.Enabled = False : fraIns.Enabled = True
        GuardarToolStripButton.Enabled = True : BorrarToolStripButton.Enabled = bolExisteAgr
        txtIns.Focus()
    End Sub

    ''' <summary>
    ''' Completa la clave del insumo: tipo (1) + número (5) con ceros, "1" y "25" da "100025".
    ''' </summary>
    Private Sub Proceso_insumo()
        Dim strUco As String = ""
        ' Pads only keys shorter than six characters, keeping the first digit as the type and
        ' inserting zeros after it, for example "34" gives "3" + "0000" + "4" = "300004".
        If Len(txtIns.Text) < 6 Then txtIns.Text = Mid(txtIns.Text, 1, 1) & StrDup(6 - Len(txtIns.Text), "0") & Mid(txtIns.Text, 2)
        If Not Leer_Valor("SELECT OpeIns_Des, OpeIns_Uco FROM OpeIns WHERE OpeIns_Cve = @Cve", txtIns.Text, lblDesIns.Text, strUco) Then
            ErrorProv.SetError(txtIns, "No existe el insumo") : txtIns.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtIns, "")
        ' The unit is kept in the label's Tag so that Proceso_agregar can fill the aUco column of
        ' a new row.
        lblDesIns.Tag = strUco
        ' When the insumo is already in the grid, its current quantity is preloaded so that Enter
        ' in txtCan edits that line.
        For Each dr As DataRow In datAgr.Select("aIns = '" & txtIns.Text & "'")
            txtCan.Text = dr("aCan").ToString
        Next
        txtCan.Focus()
    End Sub

    Private Sub Proceso_agregar()
        ' An empty description means the last lookup failed or never ran, because Leer_Valor
        ' clears it on a miss.
        If lblDesIns.Text = "" Then ErrorProv.SetError(txtIns, "No existe el insumo") : txtIns.Focus() : Exit Sub
        If Not IsNumeric(txtCan.Text) Then ErrorProv.SetError(txtCan, "Sólo números") : txtCan.Focus() : Exit Sub
        ErrorProv.SetError(txtCan, "")
        ' Un insumo aparece una sola vez: si ya está se cambia su cantidad.
        Dim drs() As DataRow = datAgr.Select("aIns = '" & txtIns.Text & "'")
        If drs.Length > 0 Then
            drs(0)("aCan") = CDec(txtCan.Text)
        Else
            ' Values are added by position in the column order of the Leer_Agrupacion SELECT: key,
            ' description, unit, quantity.
            datAgr.Rows.Add(txtIns.Text, lblDesIns.Text, lblDesIns.Tag, CDec(txtCan.Text))
        End If
        Limpiar_insumo()
    End Sub

    Private Sub Proceso_quitar()
        ' Select returns an array, so rows can be removed while looping. A key that is not in the
        ' grid removes nothing, and the removal reaches OpeAgr only on Guardar.
        For Each dr As DataRow In datAgr.Select("aIns = '" & txtIns.Text & "'")
            datAgr.Rows.Remove(dr)
        Next
        Limpiar_insumo()
    End Sub

    ''' <summary>
    ''' Reemplaza las líneas de la agrupación en OpeAgr por las del grid.
    ''' </summary>
    Private Sub Proceso_grabar()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' Deleting every line of the group and then inserting each grid row replaces the whole
            ' set, so with an empty grid the group ends with no lines.
            cmdOpe = New SqlCommand("DELETE FROM OpeAgr WHERE OpeAgr_Gpo = @Gpo", cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Gpo", txtGpo.Text)
            cmdOpe.ExecuteNonQuery()
            For Each dr As DataRow In datAgr.Rows
                cmdOpe = New SqlCommand("INSERT INTO OpeAgr (OpeAgr_Gpo, OpeAgr_Ins, OpeAgr_Can) VALUES (@Gpo, @Ins, @Can)", cnnBDOpe)
                cmdOpe.Parameters.AddWithValue("@Gpo", txtGpo.Text)
                cmdOpe.Parameters.AddWithValue("@Ins", dr("aIns").ToString.Trim)
                ' A row with no quantity is written as 0.
                cmdOpe.Parameters.AddWithValue("@Can", If(IsDBNull(dr("aCan")), 0D, CDec(dr("aCan"))))
                cmdOpe.ExecuteNonQuery()
            Next
            ' strTipo and strActividad are set before Registra_seguridad. For example, three lines
            ' on a new group 007 give "Alta: Agrupación, 007, <description>, 3 insumos".
            strTipo = If(bolExisteAgr, "M", "A")
            strActividad = If(bolExisteAgr, "Modificación: ", "Alta: ") & "Agrupación, " & txtGpo.Text & ", " & lblDesGpo.Text & ", " & datAgr.Rows.Count & " insumos"
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        ' Runs after an error too, so any grid edits that were not saved are discarded and the
        ' form returns to group entry.
        Proceso_cancelar()
    End Sub

    Private Sub Proceso_borrar()
        ' A group with no stored lines has nothing to delete, so the method returns without
        ' asking.
        If Not bolExisteAgr Then Exit Sub
        If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then Exit Sub
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand("DELETE FROM OpeAgr WHERE OpeAgr_Gpo = @Gpo", cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Gpo", txtGpo.Text)
            cmdOpe.ExecuteNonQuery()
            strTipo = "B"
            strActividad = "Borrado: Agrupación, " & txtGpo.Text & ", " & lblDesGpo.Text
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        Proceso_cancelar()
    End Sub

    Private Sub Limpiar_insumo()
        txtIns.Text = "" : txtCan.Text = "" : lblDesIns.Text = "" : lblDesIns.Tag = ""
        ErrorProv.SetError(txtIns, "") : ErrorProv.SetError(txtCan, "")
        txtIns.Focus()
    End Sub

    Private Sub Proceso_cancelar()
        txtGpo.Text = "" : lblDesGpo.Text = "" : ErrorProv.SetError(txtGpo, "")
        Limpiar_insumo()
        ' The new table has no columns and the grid is unbound; the disabled insumo frame keeps it
        ' from being edited until Leer_Agrupacion runs again.
        datAgr = New DataTable : grdAgr.DataSource = Nothing
        bolExisteAgr = False
        txtGpo.Enabled = True : fraIns.Enabled = False
        GuardarToolStripButton.Enabled = False : BorrarToolStripButton.Enabled = False
        txtGpo.Focus()
    End Sub
#End Region

#Region "Eventos"
    Private Sub txtGpo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGpo.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Len(txtGpo.Text) > 0 Then Proceso_clave()
    End Sub

    Private Sub txtIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Len(txtIns.Text) > 0 Then Proceso_insumo()
    End Sub

    Private Sub txtCan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCan.KeyDown
        If e.KeyCode = Keys.Enter Then Proceso_agregar()
    End Sub

    Private Sub txtClave_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGpo.KeyPress, txtIns.KeyPress
        ' Only digits and control keys are let through. Chr(13) is a control key, but it is
        ' swallowed here as well because KeyDown already acts on Enter.
        If Not (Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar)) Or e.KeyChar = Chr(13) Then e.Handled = True
    End Sub

    Private Sub grdAgr_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdAgr.CellClick
        ' Ignores header clicks (RowIndex -1) and clicks made while no group is loaded.
        If e.RowIndex < 0 Or Not fraIns.Enabled Then Exit Sub
        txtIns.Text = grdAgr.Rows(e.RowIndex).Cells("aIns").Value.ToString.Trim
        lblDesIns.Text = grdAgr.Rows(e.RowIndex).Cells("aDes").Value.ToString.Trim
        lblDesIns.Tag = grdAgr.Rows(e.RowIndex).Cells("aUco").Value.ToString.Trim
        txtCan.Text = grdAgr.Rows(e.RowIndex).Cells("aCan").Value.ToString
        txtCan.Focus()
    End Sub

    Private Sub mnuConGpo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAgr.Click, mnuConGpo.Click
        ' Las dos consultas devuelven la clave del grupo en modClaveGpo ("" = no se eligió).
        modStaRep = 0
        If sender Is mnuConAgr Then
            Dim frm As New frmCom_ConsultarAgrupaciones
            frm.ShowDialog()
        Else
            Dim frm As New frmCom_ConsultaGrupos
            frm.ShowDialog()
        End If
        ' An empty modClaveGpo means nothing was chosen in the dialog, so the current state is
        ' kept.
        If modClaveGpo = "" Then txtGpo.Focus() : Exit Sub
        txtGpo.Text = modClaveGpo
        Proceso_clave()
    End Sub

    Private Sub mnuConIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIns.Click
        ' Abre en el tipo tecleado (4 si no hay); devuelve la clave completa en modClaveIns. Sin
        ' agrupación tecleada no hay a qué agregar el insumo, como en el grid.
        If Not fraIns.Enabled Then txtGpo.Focus() : Exit Sub
        ' The query dialog opens on the type given by the first digit typed, or on type 4 when the
        ' key is empty; Val turns a non-digit into 0.
        modTip = If(Len(txtIns.Text) > 0, CInt(Val(Mid(txtIns.Text, 1, 1))), 4)
        modStaRep = 0
        Dim frm As New frmCom_ConsultaInsumos
        frm.ShowDialog()
        ' An empty modClaveIns means no insumo was chosen.
        If modClaveIns = "" Then txtIns.Focus() : Exit Sub
        txtIns.Text = modClaveIns
        Proceso_insumo()
    End Sub

    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        Proceso_agregar()
    End Sub

    Private Sub btnQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitar.Click
        Proceso_quitar()
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Proceso_grabar()
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        Proceso_borrar()
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Me.Close()
    End Sub
#End Region

End Class
