''' <summary>
''' Borra la bitácora de seguridad (SegBitacora de BDSeg) hasta el día elegido, ese día incluido.
''' </summary>
Public Class frmCom_BorrarSeguridad

    Private cnnBDSeg As New SqlConnection()
    Private cmdSeg As New SqlCommand()

    Private Sub frmCom_BorrarSeguridad_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults to one month before today, so accepting it as is keeps the last month of
        ' entries and deletes everything older.
        dtpFec.Value = Now.Date.AddMonths(-1)
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        Dim intRen As Integer
        If MessageBox.Show("¿Borrar la bitácora de seguridad hasta el " & dtpFec.Value.ToShortDateString & "?", "Borrar seguridad", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
            Exit Sub
        End If
        Try
            cnnBDSeg.ConnectionString = modstrCnnBDSEG
            cnnBDSeg.Open()
            ' Se borra todo lo anterior al día siguiente, así el día elegido queda incluido.
            cmdSeg = New SqlCommand("DELETE FROM SegBitacora WHERE SegBitacora_Fec < @Fec", cnnBDSeg)
            cmdSeg.Parameters.AddWithValue("@Fec", dtpFec.Value.Date.AddDays(1))
            ' The count of deleted rows returned here is what the closing message reports.
            intRen = cmdSeg.ExecuteNonQuery()

            'Registra seguridad
            strTipo = "B"
            strActividad = "Borrado: Seguridad, hasta " & dtpFec.Value.ToShortDateString
            ' Registra_seguridad reads strTipo and strActividad, set just above. It runs only
            ' after the delete succeeded, so a failed delete records no entry.
            Registra_seguridad()

            MessageBox.Show("Renglones borrados: " & intRen, "Borrar seguridad", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The form closes only on success. After an error it stays open to retry.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This runs even when Open failed. Closing a SqlConnection that never opened does not
            ' throw.
            cmdSeg.Dispose()
            cnnBDSeg.Close()
        End Try
    End Sub

    Private Sub btnSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Me.Close()
    End Sub

End Class
