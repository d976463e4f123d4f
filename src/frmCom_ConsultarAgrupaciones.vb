''' <summary>
''' Consulta de agrupaciones: grupos (OpeGpo) con sus insumos y cantidades (vista vwStk). Con
''' modStaRep = 1 (Reportes > Catálogos > Agrupaciones) se consultan e imprimen sus renglones (modRep
''' 43, cyrGruposIns); con modStaRep = 0 la agrupación elegida deja su clave en modClaveGpo y la
''' forma se cierra ("" = no se eligió nada); frmCom_Compras y frmCom_ManModCom leen entonces sus
''' renglones de vwStk.
''' </summary>
Public Class frmCom_ConsultarAgrupaciones
    Inherits frmCom_ConsultaCatalogo

    Public Sub New()
        strCampoClave = "aCve" : strCampoDesc = "aDgp"
        intRep = 43 : strCatalogo = "agrupaciones"
        Text = "Sistema de Compras - Consulta de Agrupaciones"
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' Una agrupación es un grupo (OpeGpo) con renglones insumo/cantidad en vwStk. Para elegir
        ' basta un renglón por agrupación; la consulta e impresión (bolConsulta) muestran sus insumos.
        If bolConsulta Then
            strConsulta = "SELECT vwStk.aGpo AS aCve, OpeGpo.OpeGpo_Desc AS aDgp, vwStk.aIns, vwStk.aDes, vwStk.aUco, vwStk.aCan " & _
                          "FROM vwStk LEFT OUTER JOIN OpeGpo ON vwStk.aGpo = OpeGpo.OpeGpo_Clave ORDER BY vwStk.aGpo, vwStk.aIns"
            strTit = {"Agrupación", "Descripción", "Insumo", "Descripción del insumo", "Unidad", "Cantidad"}
        Else
            strConsulta = "SELECT vwStk.aGpo AS aCve, OpeGpo.OpeGpo_Desc AS aDgp, COUNT(vwStk.aIns) AS aNum " & _
                          "FROM vwStk LEFT OUTER JOIN OpeGpo ON vwStk.aGpo = OpeGpo.OpeGpo_Clave " & _
                          "GROUP BY vwStk.aGpo, OpeGpo.OpeGpo_Desc ORDER BY vwStk.aGpo"
            strTit = {"Agrupación", "Descripción", "Insumos"}
        End If
        MyBase.OnLoad(e)
    End Sub

    Protected Overrides Sub Devolver(ByVal strClave As String)
        modClaveGpo = strClave
    End Sub

    Protected Overrides Sub Fijar_reporte()
        modRep = intRep
    End Sub
End Class
