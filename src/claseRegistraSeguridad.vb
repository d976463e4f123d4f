''' <summary>
''' Escribe un renglón de la bitácora de seguridad (SegBitacora, en BDSeg) con el usuario, el tipo
''' de movimiento y la actividad que le deja Module1.Registra_seguridad.
''' </summary>
Public Class claseRegistraSeguridad

    Public NumeroUsuario As String
    Public NombreUsuario As String
    Public Tipo As String
    Public Actividad As String

    Public Sub Registra_Seguridad()
        Using cnnBDSeg As New SqlConnection(modstrCnnBDSEG)
            Dim cmdSeg As New SqlCommand("INSERT INTO SegBitacora (SegBitacora_Usr, SegBitacora_Nom, SegBitacora_Tip, SegBitacora_Act, SegBitacora_Fec, SegBitacora_Pc) " & _
                                         "VALUES (@Usr, @Nom, @Tip, @Act, @Fec, @Pc)", cnnBDSeg)
            cmdSeg.Parameters.AddWithValue("@Usr", If(NumeroUsuario, ""))
            cmdSeg.Parameters.AddWithValue("@Nom", If(NombreUsuario, ""))
            cmdSeg.Parameters.AddWithValue("@Tip", If(Tipo, ""))
            cmdSeg.Parameters.AddWithValue("@Act", Left(If(Actividad, ""), 200))
            cmdSeg.Parameters.AddWithValue("@Fec", Now)
            cmdSeg.Parameters.AddWithValue("@Pc", Environment.MachineName)
            cnnBDSeg.Open()
            cmdSeg.ExecuteNonQuery()
        End Using
    End Sub

End Class
