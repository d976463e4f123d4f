''' <summary>
''' Consulta de proveedores (OpePrv) con su ciudad y grupo. Con modStaRep = 1 (Reportes > Catálogos >
''' Proveedores) sólo se consulta y se imprime (modRep 6, cyrProveedores, con Gpo/NomGpo del grupo
''' elegido, Sel = "" y NomSel = "Todas"); con modStaRep = 0 el proveedor elegido deja su clave en
''' modClavePrv y la forma se cierra ("" = ninguno).
''' </summary>
Public Class frmCom_ConsultaProveedores
    Inherits frmCom_ConsultaCatalogo

    Private datGpo As New DataTable()

    Public Sub New()
        InitializeComponent()
        strConsulta = "SELECT OpePrv.OpePrv_Cve AS aCve, OpePrv.OpePrv_Nom AS aNom, OpePrv.OpePrv_Rfc AS aRfc, OpePrv.OpePrv_Dom AS aDom, " & _
                      "OpePrv.OpePrv_Col AS aCol, OpePrv.OpePrv_Ciu AS aCiu, OpeCiu.OpeCiu_Ciu AS aNci, OpePrv.OpePrv_Cp AS aCp, " & _
                      "OpePrv.OpePrv_Gpo AS aGpo, OpeGpo.OpeGpo_Desc AS aNgp " & _
                      "FROM OpePrv LEFT OUTER JOIN OpeCiu ON OpePrv.OpePrv_Ciu = OpeCiu.OpeCiu_Cve " & _
                      "LEFT OUTER JOIN OpeGpo ON OpePrv.OpePrv_Gpo = OpeGpo.OpeGpo_Clave ORDER BY OpePrv.OpePrv_Cve"
        strCampoClave = "aCve" : strCampoDesc = "aNom"
        strTit = {"Clave", "Nombre", "RFC", "Domicilio", "Colonia", "Ciudad", "Nombre de la ciudad", "C.P.", "Grupo", "Nombre del grupo"}
        intRep = 6
    End Sub

    Protected Overrides Sub Leer_listas(ByVal cnn As SqlConnection)
        datGpo = New DataTable("tblGpo")
        Dim dapLis As New SqlDataAdapter("SELECT OpeGpo_Clave, OpeGpo_Desc FROM OpeGpo ORDER BY OpeGpo_Clave", cnn)
        dapLis.Fill(datGpo)
    End Sub

    Private Sub frmCom_ConsultaProveedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' El primer renglón del combo es "Todos"; el renglón i corresponde a la fila i - 1.
        cmbGpo.Items.Clear()
        cmbGpo.Items.Add("Todos")
        For Each dr As DataRow In datGpo.Rows
            cmbGpo.Items.Add(dr("OpeGpo_Clave").ToString.Trim & " " & dr("OpeGpo_Desc").ToString.Trim)
        Next
        cmbGpo.SelectedIndex = 0
    End Sub

    Protected Overrides Function Filtro(ByVal strTxt As String) As String
        ' Clave por el principio, nombre o RFC en cualquier parte, más el grupo elegido.
        Dim strFil As String = "(" & MyBase.Filtro(strTxt) & " OR aRfc LIKE '%" & strTxt & "%')"
        If cmbGpo.SelectedIndex > 0 Then
            strFil &= " AND aGpo = '" & datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Clave").ToString.Trim.Replace("'", "''") & "'"
        End If
        Return strFil
    End Function

    Private Sub cmbGpo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbGpo.SelectedIndexChanged
        Aplicar_filtro()
    End Sub

    Protected Overrides Sub Devolver(ByVal strClave As String)
        modClavePrv = strClave
    End Sub

    Protected Overrides Sub Fijar_reporte()
        ' Los parámetros del reporte y la bitácora llevan el grupo elegido; esta consulta no filtra por selección.
        modRep = intRep
        If cmbGpo.SelectedIndex > 0 Then
            modGpo = datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Clave").ToString.Trim
            modNomGpo = datGpo.Rows(cmbGpo.SelectedIndex - 1)("OpeGpo_Desc").ToString.Trim
        Else
            modGpo = ""
            modNomGpo = "Todos"
        End If
        modSel = ""
        modNomSel = "Todas"
        strCatalogo = "proveedores, " & cmbGpo.Text
    End Sub

End Class
