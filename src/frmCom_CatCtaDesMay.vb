''' <summary>
''' Selector del catálogo de cuentas de la contabilidad (CntCat en BDCnt). Deja la cuenta elegida
''' en modClaveCnt con espacios ("dddd", "dddd dddd", "dddd dddd dddd" o "dddd dddd dddd dddd",
''' largo 4, 9, 14 o 19 según el nivel) y se cierra; si se cierra sin elegir, modClaveCnt queda en
''' "". Lo abren frmCom_AltaTipos y frmCom_ManCtaIva, que parten la clave en Mid 1, 6, 11 y 16.
''' </summary>
Public Class frmCom_CatCtaDesMay

    'Variables para conexion a Contabilidad
    Private cnnBDCnt As New SqlConnection()
    Private cnnBDCntNomCta As New SqlConnection()
    Private dapCta As New SqlDataAdapter()
    Private dasCta As New DataSet()
    Private davCta As New DataView()
    Private cmdNomCta As New SqlCommand()
    Private strCta As String

    Private Sub frmCom_CatCtaDesMay_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sin elección la cuenta queda vacía.
        modClaveCnt = ""
        grdCta.AutoGenerateColumns = False
        Leer_Cuentas()
        CenterToScreen()
        txtBuscar.Focus()
    End Sub

    '--- Carga el catálogo de cuentas en el grid
    Private Sub Leer_Cuentas()
        Dim datCta As DataTable
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            ' Como en frmCom_AltaTipos.Leer_CtaContab, la clave es la columna 0 y el nombre la 1.
            strCta = "SELECT * FROM CntCat ORDER BY CntCat_Clave"
            dapCta.SelectCommand = New SqlCommand(strCta, cnnBDCnt)
            dasCta = New DataSet()
            dapCta.Fill(dasCta, "tblCta")
            datCta = dasCta.Tables("tblCta")
            datCta.Columns(0).ColumnName = "aCve"
            datCta.Columns(1).ColumnName = "aNom"
            ' Nivel de la cuenta según el largo de la clave: 4, 9, 14 o 19.
            datCta.Columns.Add("aNiv", GetType(Integer))
            For Each drCta As DataRow In datCta.Rows
                Select Case Len(drCta("aCve").ToString.Trim)
                    Case 4 : drCta("aNiv") = 1
                    Case 9 : drCta("aNiv") = 2
                    Case 14 : drCta("aNiv") = 3
                    Case 19 : drCta("aNiv") = 4
                    Case Else : drCta("aNiv") = 0
                End Select
            Next
            davCta = datCta.DefaultView
            grdCta.DataSource = davCta
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCta.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Muestra el nombre de cada nivel de la cuenta actual, leído con sp_NomMayor, sp_NomSub,
    ''' sp_NomSubSub y sp_NomSubSubSub sobre la clave recortada a 4, 9, 14 y 19 caracteres.
    ''' </summary>
    Private Sub Exhibe_Niveles()
        Dim strClave As String
        Dim strNom As String
        Dim strRuta As String = ""
        Dim strProc() As String = {"sp_NomMayor", "sp_NomSub", "sp_NomSubSub", "sp_NomSubSubSub"}
        Dim intLargo() As Integer = {4, 9, 14, 19}
        Dim intI As Integer

        lblNiveles.Text = ""
        If grdCta.CurrentRow Is Nothing Then Exit Sub
        Try
            strClave = CType(grdCta.CurrentRow.DataBoundItem, DataRowView)("aCve").ToString.Trim
            cnnBDCntNomCta.ConnectionString = modstrcnnBDCnt
            cnnBDCntNomCta.Open()
            For intI = 0 To 3
                If Len(strClave) < intLargo(intI) Then Exit For
                cmdNomCta = New SqlCommand("EXEC " & strProc(intI) & " @Cta", cnnBDCntNomCta)
                cmdNomCta.Parameters.AddWithValue("@Cta", Mid(strClave, 1, intLargo(intI)))
                ' Sin renglón, ExecuteScalar da Nothing y el nivel se muestra sin nombre.
                strNom = CStr(cmdNomCta.ExecuteScalar)
                If strNom Is Nothing Then strNom = ""
                strRuta &= Mid(strClave, 1, intLargo(intI)) & "   " & strNom.Trim & vbCrLf
                cmdNomCta.Dispose()
            Next
            lblNiveles.Text = strRuta
        Catch ex As Exception
            ' Los nombres sólo son informativos; sin ellos la cuenta se puede elegir igual.
            lblNiveles.Text = strRuta
        Finally
            cmdNomCta.Dispose()
            cnnBDCntNomCta.Close()
            cnnBDCntNomCta.Dispose()
        End Try
    End Sub

    Private Sub grdCta_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCta.SelectionChanged
        Exhibe_Niveles()
    End Sub

    '--- Filtra por clave (desde el inicio) o por nombre
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim strFiltro As String = FiltroLike(txtBuscar.Text.Trim)
        Try
            If strFiltro = "" Then
                davCta.RowFilter = ""
            Else
                davCta.RowFilter = "aCve LIKE '" & strFiltro & "%' OR aNom LIKE '%" & strFiltro & "%'"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        ElseIf e.KeyCode = Keys.Down Then
            grdCta.Focus()
        End If
    End Sub

    Private Sub grdCta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdCta.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub grdCta_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdCta.CellDoubleClick
        If e.RowIndex >= 0 Then Seleccionar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Seleccionar()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

    '--- Regresa la cuenta del renglón actual, con espacios y sin relleno, y cierra
    Private Sub Seleccionar()
        If grdCta.CurrentRow Is Nothing Then Beep() : Exit Sub
        Try
            Dim drvCta As DataRowView = CType(grdCta.CurrentRow.DataBoundItem, DataRowView)
            modClaveCnt = drvCta("aCve").ToString.Trim
        Catch ex As Exception
            modClaveCnt = ""
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Close()
        End Try
    End Sub

    ''' <summary>
    ''' Prepara un texto para LIKE de DataView: duplica la comilla y encierra entre corchetes los
    ''' comodines, p. ej. 50% queda 50[%].
    ''' </summary>
    Private Function FiltroLike(ByVal strValor As String) As String
        Dim strRes As String = ""
        For Each c As Char In strValor
            Select Case c
                Case "*"c, "%"c, "["c, "]"c : strRes &= "[" & c & "]"
                Case "'"c : strRes &= "''"
                Case Else : strRes &= c
            End Select
        Next
        Return strRes
    End Function
End Class
