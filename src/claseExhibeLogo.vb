''' <summary>
''' Carga el logo del cliente (modLogoChico, que prepara el menú principal) para exhibirlo en una forma.
''' </summary>
Public Class claseExhibeLogo

    Public clase_imgLogo As Image

    Public Sub clase_ExhibeLogo()
        clase_imgLogo = Nothing
        If Not String.IsNullOrEmpty(modLogoChico) AndAlso File.Exists(modLogoChico) Then
            clase_imgLogo = Image.FromStream(New MemoryStream(File.ReadAllBytes(modLogoChico)))
        End If
    End Sub

End Class
