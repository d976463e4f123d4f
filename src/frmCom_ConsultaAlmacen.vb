''' <summary>
''' Consulta de almacenes (OpeAlm). Con modStaRep = 1 (Reportes > Catálogos > Almacenes) sólo se
''' consulta y se imprime (modRep 9, cyrAlmacen); con modStaRep = 0 el renglón elegido deja su clave
''' en modClaveAlm y la forma se cierra ("" = no se eligió nada).
''' </summary>
Public Class frmCom_ConsultaAlmacen
    Inherits frmCom_ConsultaCatalogo

    Public Sub New()
        strConsulta = "SELECT * FROM OpeAlm ORDER BY OpeAlm_Clave" : strCampoClave = "OpeAlm_Clave" : strCampoDesc = "OpeAlm_Desc"
        strTit = {"Clave", "Descripción", "Cuenta", "Nombre de la cuenta"}
        intRep = 9 : strCatalogo = "almacenes"
        Text = "Sistema de Compras - Consulta de Almacenes"
    End Sub

    Protected Overrides Sub Devolver(ByVal strClave As String)
        modClaveAlm = strClave
    End Sub

End Class
