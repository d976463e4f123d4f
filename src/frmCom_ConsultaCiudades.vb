''' <summary>
''' Consulta de ciudades (OpeCiu). Con modStaRep = 1 (Reportes > Catálogos > Ciudades) sólo se
''' consulta y se imprime (modRep 5 con mRep 0, cyrCiudades); con modStaRep = 0 el renglón elegido
''' deja su clave en modClaveCiudad y la forma se cierra ("" = no se eligió nada).
''' </summary>
Public Class frmCom_ConsultaCiudades
    Inherits frmCom_ConsultaCatalogo

    Public Sub New()
        strConsulta = "SELECT * FROM OpeCiu ORDER BY OpeCiu_Cve" : strCampoClave = "OpeCiu_Cve" : strCampoDesc = "OpeCiu_Ciu"
        strTit = {"Clave", "Ciudad", "Estado", "País"}
        intRep = 5 : strCatalogo = "ciudades"
        Text = "Sistema de Compras - Consulta de Ciudades"
    End Sub

    Protected Overrides Sub Devolver(ByVal strClave As String)
        modClaveCiudad = strClave
    End Sub

End Class
