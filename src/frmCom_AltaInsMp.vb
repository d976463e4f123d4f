''' <summary>
''' Alta, cambio y baja de insumos (OpeIns). La clave es tipo (1, OpeTip 0..4) + número (5); las
''' compras y las consultas la parten con Mid(, 1, 1) y Mid(, 2). Mantiene las columnas que lee el
''' programa: descripción, unidad, unidad y factor de empaque, tablas de IVA e IEPS, grupo, tipo,
''' selecciones (vector OpeIns_Sel: posición = clave de OpeSel), código UPC, claves del SAT, cuenta
''' predial, pedimento y la marca recupera/reserva (posición 100 de OpeIns_Vec). El costo lo
''' mantiene frmCom_AltaInsMpCto (posición 47 de modVecCom), que hereda esta forma y llena los
''' ganchos de la región Costo; aquí un alta deja el costo en cero y un cambio no lo toca.
''' </summary>
Public Class frmCom_AltaInsMp

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    Private cmdOpe As New SqlCommand()
    Private darOpe As SqlDataReader
    Private dapOpe As New SqlDataAdapter()

    Private bolExisteIns As Boolean
    Private strVecSel As String    'OpeIns_Sel, 100 posiciones
    Private strVec As String       'OpeIns_Vec, 100 posiciones (100 = recupera/reserva)

    Private Sub frmCom_AltaInsMp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Llenar_Combo(cmbTip, "SELECT OpeTip_Cve, OpeTip_Des FROM OpeTip ORDER BY OpeTip_Cve", False)
        Llenar_Combo(cmbIva, "SELECT * FROM OpeIva ORDER BY OpeIva_Clave", True)
        Llenar_Combo(cmbIes, "SELECT * FROM OpeIesp ORDER BY OpeIesp_Cve", True)
        Llenar_Combo(cmbGpo, "SELECT * FROM OpeGpo ORDER BY OpeGpo_Clave", True)
        ' Las selecciones se muestran como lista con marcas; la clave es la posición en el vector.
        Dim datSel As DataTable = Leer_Tabla("SELECT * FROM OpeSel ORDER BY OpeSel_Clave")
        If datSel IsNot Nothing Then
            For Each dr As DataRow In datSel.Rows
                clbSel.Items.Add(dr(0).ToString.Trim & "  " & dr(1).ToString.Trim)
            Next
        End If
        Proceso_cancelar()
    End Sub

#Region "Lectura"
    Private Function Leer_Tabla(ByVal strSql As String) As DataTable
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            dapOpe.SelectCommand = New SqlCommand(strSql, cnnBDOpe)
            Dim datTabla As New DataTable
            dapOpe.Fill(datTabla)
            Return datTabla
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Cada renglón del combo es "clave  descripción" (columnas 0 y 1 de la tabla); con bolVacio el
    ''' primer renglón vacío significa "sin dato" (NULL).
    ''' </summary>
    Private Sub Llenar_Combo(ByVal cmb As ComboBox, ByVal strSql As String, ByVal bolVacio As Boolean)
        cmb.Items.Clear()
        If bolVacio Then cmb.Items.Add("")
        Dim datTabla As DataTable = Leer_Tabla(strSql)
        If datTabla Is Nothing Then Exit Sub
        For Each dr As DataRow In datTabla.Rows
            cmb.Items.Add(dr(0).ToString.Trim & "  " & dr(1).ToString.Trim)
        Next
    End Sub

    Private Function Clave_Combo(ByVal strTexto As String) As String
        Return Split(strTexto.Trim, " ")(0)
    End Function

    Private Sub Selecciona_Combo(ByVal cmb As ComboBox, ByVal strCve As String)
        cmb.SelectedIndex = -1
        For intI As Integer = 0 To cmb.Items.Count - 1
            If Clave_Combo(cmb.Items(intI).ToString) = strCve Then cmb.SelectedIndex = intI : Exit For
        Next
    End Sub

    Private Sub Leer_Insumo()
        bolExisteIns = False
        strVecSel = "" : strVec = ""
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand("SELECT OpeIns_Des, OpeIns_Uco, OpeIns_Uem, OpeIns_Emp, OpeIns_Iva, OpeIns_Ies, OpeIns_Gpo, OpeIns_Upc, OpeIns_CatSat, OpeIns_UniSat, OpeIns_CtaPredial, OpeIns_Ped, OpeIns_Sel, OpeIns_Vec, OpeIns_Pco, OpeIns_Cdl, OpeIns_Fec FROM OpeIns WHERE OpeIns_Cve = @Cve", cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", Clave_Insumo())
            darOpe = cmdOpe.ExecuteReader
            If darOpe.Read Then
                txtDes.Text = darOpe(0).ToString.Trim : txtUco.Text = darOpe(1).ToString.Trim
                txtUem.Text = darOpe(2).ToString.Trim : txtEmp.Text = darOpe(3).ToString.Trim
                Selecciona_Combo(cmbIva, darOpe(4).ToString.Trim)
                Selecciona_Combo(cmbIes, darOpe(5).ToString.Trim)
                Selecciona_Combo(cmbGpo, darOpe(6).ToString.Trim)
                txtUpc.Text = darOpe(7).ToString.Trim : txtCatSat.Text = darOpe(8).ToString.Trim
                txtUniSat.Text = darOpe(9).ToString.Trim : txtCtaPredial.Text = darOpe(10).ToString.Trim
                txtPed.Text = darOpe(11).ToString.Trim
                strVecSel = darOpe(12).ToString.Trim : strVec = darOpe(13).ToString.Trim
                Mostrar_Costo(darOpe)
                bolExisteIns = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darOpe IsNot Nothing Then darOpe.Close()
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        ' Los vectores se completan a 100 posiciones con "0", como lo leen las compras.
        strVecSel = Mid(strVecSel & StrDup(100, "0"), 1, 100)
        strVec = Mid(strVec & StrDup(100, "0"), 1, 100)
        For intI As Integer = 0 To clbSel.Items.Count - 1
            clbSel.SetItemChecked(intI, Mid(strVecSel, Posicion_Sel(intI), 1) = "1")
        Next
        chkRecRes.Checked = (Mid(strVec, 100, 1) = "1")
        If txtEmp.Text = "" Then txtEmp.Text = "1"
    End Sub

    Private Function Posicion_Sel(ByVal intI As Integer) As Integer
        Return CInt(Val(Clave_Combo(clbSel.Items(intI).ToString)))
    End Function

    Private Function Clave_Insumo() As String
        Return Clave_Combo(cmbTip.Text) & txtIns.Text
    End Function
#End Region

#Region "Grabar y borrar"
    Private Function Valor(ByVal strValor As String) As Object
        ' Un campo vacío se guarda como NULL.
        If strValor.Trim = "" Then Return DBNull.Value
        Return strValor.Trim
    End Function

    Private Function Ejecuta(ByVal strSql As String, ByVal ParamArray prmDatos() As SqlParameter) As Object
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand(strSql, cnnBDOpe)
            cmdOpe.Parameters.AddRange(prmDatos)
            Return cmdOpe.ExecuteScalar()
        Finally
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
    End Function

    Private Sub Proceso_grabar()
        If txtDes.Text.Trim = "" Then
            ErrorProv.SetError(txtDes, "Este campo requiere información") : txtDes.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtDes, "")
        If txtEmp.Text.Trim = "" Then txtEmp.Text = "1"
        If Not IsNumeric(txtEmp.Text) Then
            ErrorProv.SetError(txtEmp, "Sólo números") : txtEmp.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtEmp, "")

        For intI As Integer = 0 To clbSel.Items.Count - 1
            If Posicion_Sel(intI) >= 1 And Posicion_Sel(intI) <= 100 Then
                Mid(strVecSel, Posicion_Sel(intI), 1) = If(clbSel.GetItemChecked(intI), "1", "0")
            End If
        Next
        Mid(strVec, 100, 1) = If(chkRecRes.Checked, "1", "0")

        Try
            ' El costo que captura la forma va en sus columnas (@Pco en OpeIns_Pco, …).
            Dim prmCto() As SqlParameter = Datos_Costo()
            If prmCto Is Nothing Then Exit Sub
            Dim strSet As String = "", strCol As String = "", strVal As String = ""
            For Each prm As SqlParameter In prmCto
                strSet &= ", OpeIns_" & Mid(prm.ParameterName, 2) & " = " & prm.ParameterName
                strCol &= ", OpeIns_" & Mid(prm.ParameterName, 2) : strVal &= ", " & prm.ParameterName
            Next
            ' Sin costo capturado, un alta lo deja en cero y un cambio no lo toca.
            If prmCto.Length = 0 Then strCol = ", OpeIns_Pco, OpeIns_Cdl" : strVal = ", 0, 0"
            Dim prmDatos() As SqlParameter = New SqlParameter() {New SqlParameter("@Cve", Clave_Insumo()), New SqlParameter("@Des", txtDes.Text.Trim), _
                New SqlParameter("@Uco", Valor(txtUco.Text)), New SqlParameter("@Uem", Valor(txtUem.Text)), _
                New SqlParameter("@Emp", CDec(txtEmp.Text)), New SqlParameter("@Iva", Valor(Clave_Combo(cmbIva.Text))), _
                New SqlParameter("@Ies", Valor(Clave_Combo(cmbIes.Text))), New SqlParameter("@Gpo", Valor(Clave_Combo(cmbGpo.Text))), _
                New SqlParameter("@Tip", Clave_Combo(cmbTip.Text)), New SqlParameter("@Upc", Valor(txtUpc.Text)), _
                New SqlParameter("@CatSat", Valor(txtCatSat.Text)), New SqlParameter("@UniSat", Valor(txtUniSat.Text)), _
                New SqlParameter("@CtaPredial", Valor(txtCtaPredial.Text)), New SqlParameter("@Ped", Valor(txtPed.Text)), _
                New SqlParameter("@Sel", strVecSel), New SqlParameter("@Vec", strVec)}.Concat(prmCto).ToArray
            If bolExisteIns Then
                Ejecuta("UPDATE OpeIns SET OpeIns_Des = @Des, OpeIns_Uco = @Uco, OpeIns_Uem = @Uem, OpeIns_Emp = @Emp, OpeIns_Iva = @Iva, OpeIns_Ies = @Ies, OpeIns_Gpo = @Gpo, OpeIns_Tip = @Tip, OpeIns_Upc = @Upc, OpeIns_CatSat = @CatSat, OpeIns_UniSat = @UniSat, OpeIns_CtaPredial = @CtaPredial, OpeIns_Ped = @Ped, OpeIns_Sel = @Sel, OpeIns_Vec = @Vec" & strSet & " WHERE OpeIns_Cve = @Cve", prmDatos)
                strTipo = "M" : strActividad = "Modificación: "
            Else
                Ejecuta("INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Uem, OpeIns_Emp, OpeIns_Iva, OpeIns_Ies, OpeIns_Gpo, OpeIns_Tip, OpeIns_Upc, OpeIns_CatSat, OpeIns_UniSat, OpeIns_CtaPredial, OpeIns_Ped, OpeIns_Sel, OpeIns_Vec" & strCol & ") VALUES (@Cve, @Des, @Uco, @Uem, @Emp, @Iva, @Ies, @Gpo, @Tip, @Upc, @CatSat, @UniSat, @CtaPredial, @Ped, @Sel, @Vec" & strVal & ")", prmDatos)
                strTipo = "A" : strActividad = "Alta: "
            End If
            strActividad &= "Insumo, " & Clave_Insumo() & ", " & txtDes.Text.Trim
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Proceso_cancelar()
    End Sub

    ''' <summary>
    ''' Un insumo con movimientos de compra (OpeMov) o en órdenes de compra (OpeMoc) no se borra.
    ''' </summary>
    Private Sub Proceso_borrar()
        If Not bolExisteIns Then Exit Sub
        If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then Exit Sub
        Try
            If CInt(Ejecuta("SELECT (SELECT COUNT(*) FROM OpeMov WHERE OpeMov_Ins = @Cve) + (SELECT COUNT(*) FROM OpeMoc WHERE OpeMoc_Ins = @Cve)", New SqlParameter("@Cve", Clave_Insumo()))) > 0 Then
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Ejecuta("DELETE FROM OpeIns WHERE OpeIns_Cve = @Cve", New SqlParameter("@Cve", Clave_Insumo()))
            strTipo = "B" : strActividad = "Borrado: Insumo, " & Clave_Insumo() & ", " & txtDes.Text.Trim
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Proceso_cancelar()
    End Sub

    Private Sub Proceso_cancelar()
        For Each ctl As Control In New Control() {txtDes, txtUco, txtUem, txtEmp, txtUpc, txtCatSat, txtUniSat, txtCtaPredial, txtPed}
            ctl.Text = "" : ErrorProv.SetError(ctl, "")
        Next
        cmbIva.SelectedIndex = -1 : cmbIes.SelectedIndex = -1 : cmbGpo.SelectedIndex = -1
        For intI As Integer = 0 To clbSel.Items.Count - 1
            clbSel.SetItemChecked(intI, False)
        Next
        chkRecRes.Checked = False
        txtIns.Text = "" : ErrorProv.SetError(txtIns, "")
        bolExisteIns = False
        cmbTip.Enabled = True : txtIns.Enabled = True : fraDat.Enabled = False : Habilitar_Costo(False)
        GuardarToolStripButton.Enabled = False : BorrarToolStripButton.Enabled = False
        If cmbTip.SelectedIndex < 0 And cmbTip.Items.Count > 0 Then cmbTip.SelectedIndex = 0
        txtIns.Focus()
    End Sub

    ''' <summary>
    ''' Con el tipo y el número (completado a 5 dígitos) lee el insumo; si no existe será un alta.
    ''' </summary>
    Private Sub Proceso_clave()
        If cmbTip.SelectedIndex < 0 Or Len(txtIns.Text) = 0 Then
            ErrorProv.SetError(txtIns, "Este campo requiere información") : txtIns.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtIns, "")
        txtIns.Text = StrDup(5 - Len(txtIns.Text), "0") & txtIns.Text
        Leer_Insumo()
        cmbTip.Enabled = False : txtIns.Enabled = False : fraDat.Enabled = True : Habilitar_Costo(True)
        GuardarToolStripButton.Enabled = True : BorrarToolStripButton.Enabled = bolExisteIns
        txtDes.Focus()
    End Sub
#End Region

#Region "Costo"
    ' Ganchos que llena frmCom_AltaInsMpCto (costo unitario, en dólares y su fecha); aquí no hacen nada.

    ''' <summary>Muestra el costo del insumo leído (columnas 14 a 16: OpeIns_Pco, OpeIns_Cdl, OpeIns_Fec).</summary>
    Protected Overridable Sub Mostrar_Costo(ByVal darIns As SqlDataReader)
    End Sub

    ''' <summary>Con la clave leída habilita la captura del costo (True); al cancelar la limpia y deshabilita (False).</summary>
    Protected Overridable Sub Habilitar_Costo(ByVal bolHabilitar As Boolean)
    End Sub

    ''' <summary>
    ''' Parámetros del costo capturado (@Pco graba OpeIns_Pco, …), o Nothing si no es válido (la forma ya
    ''' marcó el error y no se graba). Aquí ninguno.
    ''' </summary>
    Protected Overridable Function Datos_Costo() As SqlParameter()
        Return New SqlParameter() {}
    End Function
#End Region

#Region "Eventos"
    ' Protected para que la reflexión lo encuentre también en frmCom_AltaInsMpCto (las pruebas lo llaman así).
    Protected Sub txtIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyDown
        If e.KeyCode = Keys.Enter Then Proceso_clave()
    End Sub

    Private Sub txtIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIns.KeyPress
        If Not (Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar)) Or e.KeyChar = Chr(13) Then e.Handled = True
    End Sub

    Private Sub mnuConIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIns.Click
        ' La consulta abre en el tipo elegido y devuelve la clave completa en modClaveIns.
        modTip = CInt(Val(Clave_Combo(cmbTip.Text)))
        modStaRep = 0
        Dim frm As New frmCom_ConsultaInsumos
        frm.ShowDialog()
        If modClaveIns = "" Then txtIns.Focus() : Exit Sub
        Selecciona_Combo(cmbTip, Mid(modClaveIns, 1, 1))
        txtIns.Text = Mid(modClaveIns, 2)
        Proceso_clave()
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Proceso_grabar()
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        Proceso_borrar()
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Me.Close()
    End Sub
#End Region

End Class
