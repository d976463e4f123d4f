''' <summary>
''' Consulta de selecciones (OpeSel; con modAc = 2, grupos para póliza OpeAcc). Con modStaRep = 1
''' (Reportes > Catálogos > Selecciones) sólo se consulta y se imprime (modRep 2 con mTipRep 0,
''' cyrSelecciones); con modStaRep = 0 el renglón elegido deja su clave en modClaveSel y la forma se
''' cierra ("" = no se eligió nada).
''' </summary>
Public Class frmCom_ConsultaSelecciones
    Inherits frmCom_ConsultaCatalogo

    Public Sub New()
        strTit = {"Clave", "Descripción", "Cuenta", "Nombre de la cuenta"}
        intRep = 2 : strCatalogo = "selecciones"
        Text = "Sistema de Compras - Consulta de Selecciones"
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' modAc lo fija quien llama después de New: 0 = selecciones (OpeSel), 2 = grupos para póliza (OpeAcc).
        If modAc = 2 Then
            Text = "Sistema de Compras - Consulta de Grupos para Póliza de Compras"
            strCampoClave = "OpeAcc_Clave" : strCampoDesc = "OpeAcc_Desc"
            strConsulta = "SELECT * FROM OpeAcc ORDER BY OpeAcc_Clave"
        Else
            strCampoClave = "OpeSel_Clave" : strCampoDesc = "OpeSel_Desc"
            strConsulta = "SELECT * FROM OpeSel ORDER BY OpeSel_Clave"
        End If
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub Devolver(ByVal strClave As String)
        modClaveSel = strClave
    End Sub

    Protected Overrides Sub Fijar_reporte()
        modRep = intRep
        mTipRep = 0
    End Sub
End Class
