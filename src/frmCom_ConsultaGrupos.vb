''' <summary>
''' Consulta de grupos (OpeGpo). Con modStaRep = 1 (Reportes > Catálogos > Grupos) sólo se consulta
''' y se imprime (modRep 1, cyrGrupos); con modStaRep = 0 el renglón elegido deja su clave en
''' modClaveGpo y la forma se cierra ("" = no se eligió nada).
''' </summary>
Public Class frmCom_ConsultaGrupos
    Inherits frmCom_ConsultaCatalogo

    Public Sub New()
        strConsulta = "SELECT * FROM OpeGpo ORDER BY OpeGpo_Clave" : strCampoClave = "OpeGpo_Clave" : strCampoDesc = "OpeGpo_Desc"
        strTit = {"Clave", "Descripción"}
        intRep = 1 : strCatalogo = "grupos"
        Text = "Sistema de Compras - Consulta de Grupos"
    End Sub

    Protected Overrides Sub Devolver(ByVal strClave As String)
        modClaveGpo = strClave
    End Sub

End Class
