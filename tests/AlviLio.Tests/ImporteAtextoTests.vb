''' <summary>
''' Checks that an amount and a currency letter are spelled out as uppercase Spanish words, with the
''' cents as a two-digit fraction over 100. The cases cover the singular UN PESO, the forms CIEN and
''' VEINTIUN, and DE after an exact million.
''' </summary>
Public Class ImporteAtextoTests

    ''' <summary>
    ''' The result is read back from the same property that is cleared just before, since the
    ''' conversion writes its text there.
    ''' </summary>
    Private Shared Function Texto(importe As Double, moneda As String) As String
        Dim cla As New claseImporteAtexto
        cla.Clase_DblImporte = importe
        cla.Clase_StrMoneda = moneda
        cla.Clase_StrImporte = ""
        cla.Clase_ConvierteImporteAtexto()
        Return cla.Clase_StrImporte
    End Function

    <Theory>
    <InlineData(1160.0, "P", "(MIL CIENTO SESENTA PESOS 00/100")>
    <InlineData(1.0, "P", "(UN PESO 00/100")>
    <InlineData(0.5, "P", "(CERO PESOS 50/100")>
    <InlineData(16.0, "D", "(DIECISEIS DOLARES 00/100")>
    <InlineData(21.99, "E", "(VEINTIUN EUROS 99/100")>
    <InlineData(45.0, "P", "(CUARENTA Y CINCO PESOS 00/100")>
    <InlineData(100.0, "P", "(CIEN PESOS 00/100")>
    <InlineData(515.0, "P", "(QUINIENTOS QUINCE PESOS 00/100")>
    <InlineData(21000.0, "P", "(VEINTIUN MIL PESOS 00/100")>
    <InlineData(2000000.0, "P", "(DOS MILLONES DE PESOS 00/100")>
    <InlineData(1234567.891, "P", "(UN MILLON DOSCIENTOS TREINTA Y CUATRO MIL QUINIENTOS SESENTA Y SIETE PESOS 89/100")>
    Public Sub Convierte_unidades_decenas_centenas_miles_centavos_y_moneda(importe As Double, moneda As String, esperado As String)
        Assert.Equal(esperado, Texto(importe, moneda))
    End Sub

End Class
