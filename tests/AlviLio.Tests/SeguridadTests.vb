''' <summary>
''' Checks that Registra_seguridad, called after setting strTipo and strActividad, writes exactly
''' one SegBitacora row with user 0001 from Conectar, that type and that activity text.
''' </summary>
Public Class SeguridadTests

    <Fact>
    Public Sub Registra_seguridad_escribe_un_renglon_de_la_bitacora()
        Servidor.Reiniciar()
        strTipo = "M" : strActividad = "Modificación: Tipo, 1, PRUEBA"
        Registra_seguridad()
        Dim t = Servidor.Leer("BDSeg", "SELECT SegBitacora_Usr, SegBitacora_Nom, SegBitacora_Tip, SegBitacora_Act FROM SegBitacora")
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("0001", t.Rows(0)(0).ToString.Trim)
        Assert.Equal("M", t.Rows(0)(2).ToString)
        Assert.Equal("Modificación: Tipo, 1, PRUEBA", t.Rows(0)(3).ToString)
    End Sub

End Class
