Public Class ImporteAtextoTests

    Private Shared Function Texto(importe As Double, Optional moneda As String = "P") As String
        Dim cla As New claseImporteAtexto
        cla.Clase_DblImporte = importe
        cla.Clase_StrMoneda = moneda
        cla.Clase_StrImporte = ""
        cla.Clase_ConvierteImporteAtexto()
        Return cla.Clase_StrImporte
    End Function

    <Fact>
    Public Sub Convierte_miles_centenas_y_decenas()
        Assert.Equal("(MIL CIENTO SESENTA PESOS 00/100", Texto(1160))
    End Sub

End Class
