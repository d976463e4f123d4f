''' <summary>
''' Consulta de la bitácora de seguridad (SegBitacora de BDSeg) por rango de fechas y usuario.
''' Imprime la bitácora (modRep 90, cyrRepSeguridad) y la lista de usuarios (modRep 91,
''' cyrRepUsuarios).
''' </summary>
Public Class frmCom_ConsultaSeguridad

    ''' <summary>
    ''' Connection to the security database. It is reopened on every query, and its connection
    ''' string is reassigned from modstrCnnBDSEG before each Open.
    ''' </summary>
    Private cnnBDSeg As New SqlConnection()
    Private dapSeg As New SqlDataAdapter()
    Private datSeg As New DataTable
    ''' <summary>
    ''' The grid shows this view of datSeg. The print form also receives it through modDataView, so
    ''' a printout holds the rows that pass the current activity filter.
    ''' </summary>
    Private davSeg As New DataView
    Private strSeg As String

    Private Sub frmCom_ConsultaSeguridad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default range runs from the first of the current month to today. On the 17th of a
        ' month, for example, days 1 to 17 are queried as soon as the form opens.
        dtpFec1.Value = New Date(Now.Year, Now.Month, 1)
        dtpFec2.Value = Now.Date
        Consultar()
    End Sub

    '--- Lee la bitácora del rango de fechas (y del usuario, si se capturó)
    Private Sub Consultar()
        Cursor.Current = Cursors.WaitCursor
        Try
            cnnBDSeg.ConnectionString = modstrCnnBDSEG
            cnnBDSeg.Open()
            strSeg = "SELECT SegBitacora_Usr AS aUsr, SegBitacora_Nom AS aNom, SegBitacora_Tip AS aTip, " & _
                     "SegBitacora_Act AS aAct, SegBitacora_Fec AS aFec, SegBitacora_Pc AS aPc " & _
                     "FROM SegBitacora WHERE SegBitacora_Fec >= @Fec1 AND SegBitacora_Fec < @Fec2"
            ' The user condition is added only when a user was typed. The same trimmed test
            ' further down adds @Usr, so both tests must stay alike or the command loses or gains
            ' a parameter it does not use.
            If txtUsr.Text.Trim <> "" Then
                strSeg = strSeg & " AND SegBitacora_Usr = @Usr"
            End If
            strSeg = strSeg & " ORDER BY SegBitacora_Fec"
            dapSeg.SelectCommand = New SqlCommand(strSeg, cnnBDSeg)
            ' The range is half open. With dates 1 to 17, @Fec2 is the 18th at midnight, so every
            ' time of day on the 17th is included and nothing from the 18th.
            dapSeg.SelectCommand.Parameters.AddWithValue("@Fec1", dtpFec1.Value.Date)
            ' El día final queda incluido.
            dapSeg.SelectCommand.Parameters.AddWithValue("@Fec2", dtpFec2.Value.Date.AddDays(1))
            If txtUsr.Text.Trim <> "" Then
                dapSeg.SelectCommand.Parameters.AddWithValue("@Usr", txtUsr.Text.Trim)
            End If
            ' A fresh table on each query keeps rows from a previous range out of the new result.
            datSeg = New DataTable
            dapSeg.Fill(datSeg)
            davSeg = datSeg.DefaultView
            ' The activity filter is applied again before binding, so a search text typed earlier
            ' still limits the new rows and the count.
            Filtrar()
            grdSeg.DataSource = davSeg
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Finally block closes the connection even when Open or Fill fails. The next
            ' Consultar opens it again.
            dapSeg.Dispose()
            cnnBDSeg.Close()
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    '--- Filtra por el texto de la actividad
    Private Sub Filtrar()
        If txtBuscar.Text.Trim = "" Then
            davSeg.RowFilter = ""
        Else
            ' The * at both ends makes this a contains match. A search for 50% becomes aAct LIKE
            ' '*50[%]*'.
            davSeg.RowFilter = "aAct LIKE '*" & TextoFiltro(txtBuscar.Text.Trim) & "*'"
        End If
        ' Count reflects only the rows that pass the filter, not the whole table.
        lblReg.Text = davSeg.Count.ToString & " renglones"
    End Sub

    ''' <summary>
    ''' Prepara un texto para un LIKE de DataView: comillas dobladas y comodines entre corchetes.
    ''' </summary>
    Private Function TextoFiltro(ByVal strValor As String) As String
        Dim strRes As String = ""
        For Each c As Char In strValor
            ' Each of * % [ ] is wrapped in brackets so the DataView LIKE reads it as a literal
            ' character.
            If "*%[]".IndexOf(c) >= 0 Then
                strRes = strRes & "[" & c & "]"
            Else
                strRes = strRes & c
            End If
        Next
        ' Quotes are doubled after the loop; a quote is not in the bracket set, so the order does
        ' not matter. For example, O'Hara becomes O''Hara.
        Return strRes.Replace("'", "''")
    End Function

    Private Sub btnConsultar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsultar.Click
        Consultar()
    End Sub

    ''' <summary>
    ''' Filtering happens in memory on every keystroke and never touches the database.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Filtrar()
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        Try
            ' The print form reads modDataView, modRep and modFechas from shared variables, so all
            ' three must be set before ShowDialog.
            modDataView = davSeg
            modRep = 90
            modFechas = "Del " & dtpFec1.Value.ToShortDateString & " al " & dtpFec2.Value.ToShortDateString
            If txtUsr.Text.Trim <> "" Then
                modFechas = modFechas & "  -  Usuario " & txtUsr.Text.Trim
            End If
            Dim frmImp As New frmCom_ImpReportes
            frmImp.ShowDialog()
            frmImp.Dispose()

            'Registra seguridad
            strTipo = "R"
            ' The log entry is written only after the print dialog closes. An exception before
            ' that point skips it.
            strActividad = "Reporte: Seguridad, " & modFechas
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '--- Reporte de usuarios (SegUsuarios, sin la contraseña)
    Private Sub btnUsuarios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUsuarios.Click
        ' A local table keeps the user list apart from the log view shown in the grid.
        Dim datUsr As New DataTable
        Try
            cnnBDSeg.ConnectionString = modstrCnnBDSEG
            cnnBDSeg.Open()
            ' Only the key and the name are selected.
            dapSeg.SelectCommand = New SqlCommand("SELECT SegUsuarios_Cve AS aCve, SegUsuarios_Nom AS aNom FROM SegUsuarios ORDER BY SegUsuarios_Cve", cnnBDSeg)
            dapSeg.Fill(datUsr)
            ' The connection is closed before the dialog opens. The Finally block closes it again
            ' without effect.
            cnnBDSeg.Close()

            modDataView = datUsr.DefaultView
            modRep = 91
            Dim frmImp As New frmCom_ImpReportes
            frmImp.ShowDialog()
            frmImp.Dispose()

            'Registra seguridad
            strTipo = "R"
            strActividad = "Reporte: Usuarios"
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapSeg.Dispose()
            cnnBDSeg.Close()
        End Try
    End Sub

End Class
