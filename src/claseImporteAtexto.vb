''' <summary>
''' Convierte un importe a letra, como se imprime en las facturas: "(MIL CIENTO SESENTA PESOS 00/100".
''' Quien la llama agrega el cierre (" M.N.)", " DLLS)" o " EUROS)").
''' </summary>
Public Class claseImporteAtexto

    ''' <summary>
    ''' Amount to convert. Only its absolute value, rounded to two decimals, is used.
    ''' </summary>
    Public Clase_DblImporte As Double
    ''' <summary>"P" pesos, "D" dólares, "E" euros.</summary>
    Public Clase_StrMoneda As String = "P"
    ''' <summary>
    ''' Result of Clase_ConvierteImporteAtexto. It stays empty until that method runs.
    ''' </summary>
    Public Clase_StrImporte As String = ""

    ''' <summary>
    ''' Indexed directly by values 0 to 29. Slot 0 is empty so that a zero remainder disappears
    ''' after Trim.
    ''' </summary>
    Private Shared ReadOnly strUnidades() As String = {"", "UN", "DOS", "TRES", "CUATRO", "CINCO", "SEIS", "SIETE", "OCHO", "NUEVE", _
        "DIEZ", "ONCE", "DOCE", "TRECE", "CATORCE", "QUINCE", "DIECISEIS", "DIECISIETE", "DIECIOCHO", "DIECINUEVE", _
        "VEINTE", "VEINTIUN", "VEINTIDOS", "VEINTITRES", "VEINTICUATRO", "VEINTICINCO", "VEINTISEIS", "VEINTISIETE", "VEINTIOCHO", "VEINTINUEVE"}
    ''' <summary>
    ''' Indexed by the tens digit of values 30 to 99, so slots 0 to 2 are never reached.
    ''' </summary>
    Private Shared ReadOnly strDecenas() As String = {"", "", "", "TREINTA", "CUARENTA", "CINCUENTA", "SESENTA", "SETENTA", "OCHENTA", "NOVENTA"}
    Private Shared ReadOnly strCentenas() As String = {"", "CIENTO", "DOSCIENTOS", "TRESCIENTOS", "CUATROCIENTOS", "QUINIENTOS", _
        "SEISCIENTOS", "SETECIENTOS", "OCHOCIENTOS", "NOVECIENTOS"}

    Public Sub Clase_ConvierteImporteAtexto()
        ' Negative amounts print the same as positive ones. For example, 45.5 gives 45 whole units
        ' and 50 cents.
        Dim decImporte As Decimal = Math.Round(CDec(Math.Abs(Clase_DblImporte)), 2)
        Dim lngEnteros As Long = CLng(Math.Floor(decImporte))
        Dim intCentavos As Integer = CInt((decImporte - lngEnteros) * 100)
        Dim strMoneda As String

        Select Case Clase_StrMoneda
            Case "D"
                ' The singular is used only for exactly one whole unit. Zero takes the plural, as
                ' in CERO PESOS.
                strMoneda = If(lngEnteros = 1, "DOLAR", "DOLARES")
            Case "E"
                strMoneda = If(lngEnteros = 1, "EURO", "EUROS")
            Case Else
                strMoneda = If(lngEnteros = 1, "PESO", "PESOS")
        End Select

        Dim strLetra As String = If(lngEnteros = 0, "CERO", Letra(lngEnteros))
        ' Los millones exactos llevan "DE": UN MILLON DE PESOS
        If lngEnteros >= 1000000 AndAlso lngEnteros Mod 1000000 = 0 Then strLetra &= " DE"
        Clase_StrImporte = "(" & strLetra & " " & strMoneda & " " & Format(intCentavos, "00") & "/100"
    End Sub

    Private Function Letra(ByVal lngNumero As Long) As String
        ' Splits recursively by millions, then thousands. For 2000000 this gives DOS plus MILLONES
        ' and an empty remainder, which trims to DOS MILLONES.
        If lngNumero >= 1000000 Then
            Dim lngMillones As Long = lngNumero \ 1000000
            Dim strMillones As String = If(lngMillones = 1, "UN MILLON", Letra(lngMillones) & " MILLONES")
            Return (strMillones & " " & Letra(lngNumero Mod 1000000)).Trim
        End If
        If lngNumero >= 1000 Then
            Dim lngMiles As Long = lngNumero \ 1000
            Dim strMiles As String = If(lngMiles = 1, "MIL", Letra(lngMiles) & " MIL")
            Return (strMiles & " " & Letra(lngNumero Mod 1000)).Trim
        End If
        ' Only values from 0 to 999 reach this point.
        Return Centenas(CInt(lngNumero))
    End Function

    Private Function Centenas(ByVal intNumero As Integer) As String
        If intNumero = 100 Then Return "CIEN"
        Dim intResto As Integer = intNumero Mod 100
        Dim strTexto As String
        ' Below 30 a single table word is used, so 21 is VEINTIUN. From 30 up, tens and units are
        ' joined with Y, so 45 is CUARENTA Y CINCO.
        If intResto < 30 Then
            strTexto = strUnidades(intResto)
        Else
            strTexto = strDecenas(intResto \ 10)
            If intResto Mod 10 > 0 Then strTexto &= " Y " & strUnidades(intResto Mod 10)
        End If
        ' Trim drops the space when there are no hundreds or no remainder. For example, 200 gives
        ' DOSCIENTOS.
        Return (strCentenas(intNumero \ 100) & " " & strTexto).Trim
    End Function

End Class
