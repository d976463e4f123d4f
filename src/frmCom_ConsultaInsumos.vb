''' <summary>
''' Consulta de insumos (OpeIns) por tipo y grupo. modTip trae la clave del tipo con que abre (4 si
''' quien llama no tiene tipo capturado). Con modStaRep = 1 (Reportes > Catálogos > Insumos) sólo se
''' consulta y se imprime (modRep 3, cyrInsumos, con Tipo = modTip2, Grupo = modGrupo y NombreGrupo =
''' modNombreGrupo); con modStaRep = 0 el insumo elegido deja su clave completa en modClaveIns (tipo
''' de 1 carácter + código; quien llama la parte con Mid) y la forma se cierra ("" = ninguno).
''' </summary>
Public Class frmCom_ConsultaInsumos
    Inherits frmCom_ConsultaCatalogo

    Private datTip As New DataTable()
    Private datGpo As New DataTable()

    Public Sub New()
        InitializeComponent()
        strConsulta = "SELECT OpeIns.OpeIns_Cve AS aCve, OpeIns.OpeIns_Des AS aDes, OpeIns.OpeIns_Uco AS aUco, OpeIns.OpeIns_Pco AS aPco, " & _
                      "OpeIns.OpeIns_Tip AS aTip, OpeIns.OpeIns_Gpo AS aGpo, OpeGpo.OpeGpo_Desc AS aNgp " & _
                      "FROM OpeIns LEFT OUTER JOIN OpeGpo ON OpeIns.OpeIns_Gpo = OpeGpo.OpeGpo_Clave ORDER BY OpeIns.OpeIns_Cve"
        strCampoClave = "aCve" : strCampoDesc = "aDes"
        strTit = {"Clave", "Descripción", "Unidad", "Costo", "Tipo", "Grupo", "Nombre del grupo"}
        intRep = 3
    End Sub

    Protected Overrides Sub Leer_listas(ByVal cnn As SqlConnection)
        Dim dapLis As New SqlDataAdapter("SELECT OpeTip_Cve, OpeTip_Des FROM OpeTip ORDER BY OpeTip_Cve", cnn)
        datTip = New DataTable("tblTip")
        dapLis.Fill(datTip)
        dapLis.SelectCommand = New SqlCommand("SELECT OpeGpo_Clave, OpeGpo_Desc FROM OpeGpo ORDER BY OpeGpo_Clave", cnn)
        datGpo = New DataTable("tblGpo")
        dapLis.Fill(datGpo)
    End Sub

    Private Sub frmCom_ConsultaInsumos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Quien llama fija modTip después de New, por eso se lee aquí, con las listas ya leídas.
        Cargar_combos()
    End Sub

    Private Sub Cargar_combos()
        ' El primer renglón de cada combo es "Todos"; el renglón i corresponde a la fila i - 1.
        cmbTip.Items.Clear()
        cmbTip.Items.Add("Todos")
        For Each dr As DataRow In datTip.Rows
            cmbTip.Items.Add(dr("OpeTip_Cve").ToString.Trim & " " & dr("OpeTip_Des").ToString.Trim)
        Next
        cmbGpo.Items.Clear()
        cmbGpo.Items.Add("Todos")
        For Each dr As DataRow In datGpo.Rows
            cmbGpo.Items.Add(dr("OpeGpo_Clave").ToString.Trim & " " & dr("OpeGpo_Desc").ToString.Trim)
        Next
        cmbGpo.SelectedIndex = 0
        cmbTip.SelectedIndex = 0
        For intI As Integer = 0 To datTip.Rows.Count - 1
            If datTip.Rows(intI)("OpeTip_Cve").ToString.Trim = modTip.ToString Then cmbTip.SelectedIndex = intI + 1
        Next
    End Sub

    Protected Overrides Function Filtro(ByVal strTxt As String) As String
        ' Clave por el principio o descripción en cualquier parte, más el tipo y el grupo elegidos.
        Dim strFil As String = "(" & MyBase.Filtro(strTxt) & ")"
        If cmbTip.SelectedIndex > 0 Then
            strFil &= " AND aTip = '" & datTip.Rows(cmbTip.SelectedIndex - 1)("OpeTip_Cve").ToString.Trim.Replace("'", "''") & "'"
        End If
        If cmbGpo.SelectedIndex > 0 Then
            strFil &= " AND aGpo = '" & datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Clave").ToString.Trim.Replace("'", "''") & "'"
        End If
        Return strFil
    End Function

    Private Sub Combos_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTip.SelectedIndexChanged, cmbGpo.SelectedIndexChanged
        Aplicar_filtro()
    End Sub

    Protected Overrides Sub Devolver(ByVal strClave As String)
        modClaveIns = strClave
    End Sub

    Protected Overrides Sub Fijar_reporte()
        ' Los parámetros del reporte y la bitácora llevan los filtros elegidos.
        modRep = intRep
        If cmbTip.SelectedIndex > 0 Then
            modTip2 = datTip.Rows(cmbTip.SelectedIndex - 1)("OpeTip_Des").ToString.Trim
        Else
            modTip2 = "Todos"
        End If
        If cmbGpo.SelectedIndex > 0 Then
            modGrupo = datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Clave").ToString.Trim
            modNombreGrupo = datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Desc").ToString.Trim
        Else
            modGrupo = ""
            modNombreGrupo = "Todos"
        End If
        strCatalogo = "insumos, " & cmbTip.Text & ", " & cmbGpo.Text
    End Sub

End Class
