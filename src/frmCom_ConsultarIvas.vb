''' <summary>
''' Consulta de tablas de IVA (OpeIva). Con modStaRep = 1 (Reportes > Catálogos > Tablas de iva)
''' sólo se consulta y se imprime (modRep 4 con mintTipRep 0, cyrIvas); con modStaRep = 0 el renglón
''' elegido deja su clave en modClaveIva y la forma se cierra ("" = no se eligió nada).
''' </summary>
Public Class frmCom_ConsultarIvas
    Inherits frmCom_ConsultaCatalogo

    Public Sub New()
        strConsulta = "SELECT * FROM OpeIva ORDER BY OpeIva_Clave" : strCampoClave = "OpeIva_Clave" : strCampoDesc = "OpeIva_Des"
        strTit = {"Clave", "Tasa", "Tipo DIOT", "Descripción"}
        intRep = 4 : strCatalogo = "tablas de iva"
        Text = "Sistema de Compras - Consulta de Tablas de IVA"
    End Sub

    Protected Overrides Sub Devolver(ByVal strClave As String)
        modClaveIva = strClave
    End Sub

    Protected Overrides Sub Fijar_reporte()
        modRep = intRep
        mintTipRep = 0
    End Sub
End Class
