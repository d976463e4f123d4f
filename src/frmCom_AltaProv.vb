''' <summary>
''' Alta, cambio y baja de proveedores (OpePrv). Al completar la clave (5 dígitos) se lee el
''' proveedor: si existe, Guardar lo modifica; si no, lo da de alta. Se mantienen las columnas que
''' leen las compras y los reportes: nombre, RFC, domicilio, colonia, ciudad (OpeCiu), código postal,
''' teléfono, grupo (OpeGpo), zona (OpeZon), cuenta contable con su nombre y el vector de selecciones
''' OpePrv_Sel (posición N en "1" = selección N de OpeSel). Un proveedor con documentos (OpeDoc_Num)
''' u órdenes de compra (OpeOco_Num) no se puede borrar.
''' </summary>
Public Class frmCom_AltaProv

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    ''' <summary>
    ''' Second connection, built from modstrcnnBDCnt, used only by Leer_Cuenta to look up the
    ''' account in CntCat.
    ''' </summary>
    Private cnnBDCnt As New SqlConnection()
    Private cmdPrv As New SqlCommand()
    Private darPrv As SqlDataReader
    ''' <summary>
    ''' SQL text shared with Actualiza_datos and Cuenta_registros. Guardar and Borrar set it just
    ''' before calling them; Leer_Proveedor also stores its SELECT here.
    ''' </summary>
    Private strPrv As String
    ''' <summary>
    ''' Holds the stored OpePrv_Sel of the provider that was read. Vector_Selecciones starts from
    ''' it, so positions without an item in the list keep their stored value.
    ''' </summary>
    Private strVecSel As String = ""
    ''' <summary>
    ''' True only when Leer_Proveedor found the key. It chooses UPDATE over INSERT in Guardar and is
    ''' required by Borrar. Proceso_cancelar and each new read reset it.
    ''' </summary>
    Private bolExistePrv As Boolean

    ''' <summary>
    ''' Cargar_Selecciones must run before Proceso_cancelar, so the list exists when
    ''' Inicializar_campos calls Exhibe_Selecciones to uncheck it.
    ''' </summary>
    Private Sub frmCom_AltaProv_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Forces capitals while typing; Guardar also sends the RFC through ToUpper.
        txtRfc.CharacterCasing = CharacterCasing.Upper
        Cargar_Selecciones()
        Proceso_cancelar()
    End Sub

#Region "Clave"
    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Sólo números y teclas de control.
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        ' Enter rellena con ceros a la izquierda ("42" -> "00042"), como frmCom_Compras; al completar
        ' la longitud TextChanged lee el proveedor.
        If e.KeyCode = Keys.Enter And Len(txtCve.Text) > 0 Then
            ' With the key already at MaxLength, StrDup gets zero and nothing changes. Otherwise
            ' the full-length text raises TextChanged, which reads the provider.
            txtCve.Text = StrDup(txtCve.MaxLength - Len(txtCve.Text), "0") & txtCve.Text
        End If
    End Sub
    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        ' Also fires when the last digit is typed, so Enter is not needed for a full key. Clearing
        ' the box to "" never triggers a read.
        If Len(txtCve.Text) = txtCve.MaxLength Then Proceso_clave()
    End Sub
    Private Sub ConsultarProveedoresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarProveedoresToolStripMenuItem.Click
        Dim frm As New frmCom_ConsultaProveedores
        modStaRep = 0
        frm.ShowDialog()
        ' modClavePrv queda en "" cuando no se eligió ningún proveedor.
        If modClavePrv <> "" Then
            ' Cancel first so the previous provider is cleared and txtCve is enabled; the
            ' assignment then reads the chosen key through TextChanged.
            Proceso_cancelar()
            txtCve.Text = modClavePrv.Trim
        End If
        txtCve.Focus()
    End Sub
    Private Sub Proceso_clave()
        Leer_Proveedor()
        ' The key stays locked until Proceso_cancelar, so the key Guardar and Borrar send is the
        ' one that set bolExistePrv.
        txtCve.Enabled = False : GroupBox2.Enabled = True
        txtNom.Focus()
    End Sub
#End Region

#Region "Ciudad, grupo, zona y cuenta contable"
    ''' <summary>
    ''' txtCp shares the digits-only filter but, unlike the other three boxes, has no catalog check
    ''' on Leave.
    ''' </summary>
    Private Sub txtClaves_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCiu.KeyPress, txtGpo.KeyPress, txtZon.KeyPress, txtCp.KeyPress
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtClaves_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCiu.Leave, txtGpo.Leave, txtZon.Leave
        ' The result is not needed here; Valida_Clave itself sets or clears the error icon and the
        ' label.
        Valida_Clave(CType(sender, TextBox))
    End Sub
    ''' <summary>
    ''' Rellena con ceros la clave capturada ("7" -> "007") y pone en su etiqueta la descripción
    ''' (columna 1) de su catálogo. Falso si la clave capturada no existe; vacía es válida.
    ''' </summary>
    Private Function Valida_Clave(ByVal txt As TextBox) As Boolean
        ' Defaults to the city catalog. Only txtGpo and txtZon switch it, so any other box is
        ' checked against OpeCiu.
        Dim lbl As Label = lblCiu, strTabla As String = "OpeCiu", strCampo As String = "OpeCiu_Cve"
        Dim darDes As SqlDataReader = Nothing
        Dim bolExiste As Boolean = False
        If txt Is txtGpo Then lbl = lblGpo : strTabla = "OpeGpo" : strCampo = "OpeGpo_Clave"
        If txt Is txtZon Then lbl = lblZon : strTabla = "OpeZon" : strCampo = "OpeZon_Cve"
        lbl.Text = "" : ErrorProv.SetError(txt, "")
        ' An empty key is accepted without padding or a query, with its label and error icon
        ' already cleared.
        If txt.Text.Trim = "" Then Return True
        ' Pads the trimmed key with zeros up to MaxLength. With a MaxLength of 3, "12" becomes
        ' "012", and that padded text is what gets searched and later saved.
        txt.Text = StrDup(txt.MaxLength - Len(txt.Text.Trim), "0") & txt.Text.Trim
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' Table and column names come only from the fixed literals chosen above; the captured
            ' key travels as a parameter.
            cmdPrv = New SqlCommand("SELECT * FROM " & strTabla & " WHERE " & strCampo & " = @Cve", cnnBDOpe)
            cmdPrv.Parameters.AddWithValue("@Cve", txt.Text)
            darDes = cmdPrv.ExecuteReader
            If darDes.Read() Then
                ' Column 1 of the catalog row is shown as the description; only the first row is
                ' used.
                lbl.Text = darDes(1).ToString.Trim
                bolExiste = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darDes IsNot Nothing Then darDes.Close()
            cmdPrv.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
        ' A database error also leaves bolExiste False, so the box is marked as a missing key as
        ' well.
        If Not bolExiste Then ErrorProv.SetError(txt, "No existe la clave")
        Return bolExiste
    End Function
    Private Sub ConsultarCiudadesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarCiudadesToolStripMenuItem.Click
        Dim frm As New frmCom_ConsultaCiudades
        modStaRep = 0
        frm.ShowDialog()
        ' modClaveCiudad queda en "" cuando no se eligió ninguna ciudad.
        If modClaveCiudad <> "" Then
            txtCiu.Text = modClaveCiudad.Trim
            Valida_Clave(txtCiu)
        End If
        txtCiu.Focus()
    End Sub

    Private Sub txtCta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCta.KeyPress
        ' Spaces are allowed because account keys are stored grouped by four digits; Leer_Cuenta
        ' regroups whatever is typed.
        If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = " "c Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtCta_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCta.Leave
        If Leer_Cuenta() Then
            ErrorProv.SetError(txtCta, "")
        Else
            ErrorProv.SetError(txtCta, "No existe la cuenta contable")
        End If
    End Sub
    Private Sub ConsultarCuentasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarCuentasToolStripMenuItem.Click
        Dim frm As New frmCom_CatCtaDesMay
        frm.ShowDialog()
        ' modClaveCnt queda en "" cuando no se eligió ninguna cuenta; si no, trae la clave con espacios.
        If modClaveCnt <> "" Then
            txtCta.Text = modClaveCnt
            ' The return value is ignored here, so the error icon on txtCta keeps whatever state
            ' it had until the box is left.
            Leer_Cuenta()
        End If
        txtCta.Focus()
    End Sub
    ''' <summary>
    ''' Da a la cuenta la forma de CntCat_Clave, "dddd dddd dddd dddd" ("11000001" -> "1100 0001"), y
    ''' pone su nombre (columna 1 de CntCat) en lblCta. Falso si la cuenta capturada no existe; una
    ''' cuenta vacía es válida.
    ''' </summary>
    Private Function Leer_Cuenta() As Boolean
        ' Spaces are stripped and the digits are regrouped by four. For example, "110000012"
        ' becomes "1100 0001 2", since the last chunk takes whatever digits are left.
        Dim strDig As String = txtCta.Text.Replace(" ", "")
        Dim strCta As String = ""
        Dim darCnt As SqlDataReader = Nothing
        lblCta.Text = ""
        For intI As Integer = 1 To Len(strDig) Step 4
            strCta = strCta & IIf(strCta = "", "", " ") & Mid(strDig, intI, 4)
        Next
        ' The formatted text is written back, so the box shows the key in the same form that is
        ' searched and later saved.
        txtCta.Text = strCta
        ' An empty account counts as valid, with lblCta already cleared.
        If strCta = "" Then Return True
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdPrv = New SqlCommand("SELECT * FROM CntCat WHERE CntCat_Clave = @Cta", cnnBDCnt)
            cmdPrv.Parameters.AddWithValue("@Cta", strCta)
            darCnt = cmdPrv.ExecuteReader
            If darCnt.Read() Then
                lblCta.Text = darCnt(1).ToString.Trim
                ' Returning inside Try still runs Finally, which closes the reader and the
                ' accounting connection.
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darCnt IsNot Nothing Then darCnt.Close()
            cmdPrv.Dispose() : cnnBDCnt.Close() : cnnBDCnt.Dispose()
        End Try
        ' Reached when the account is not found or the query failed.
        Return False
    End Function
#End Region

#Region "Selecciones"
    ''' <summary>
    ''' Llena la lista con las selecciones de OpeSel ("005 - Descripción"); la clave es la posición
    ''' en el vector OpePrv_Sel.
    ''' </summary>
    Private Sub Cargar_Selecciones()
        Dim darSel As SqlDataReader = Nothing
        clbSel.Items.Clear()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdPrv = New SqlCommand("SELECT * FROM OpeSel ORDER BY OpeSel_Clave", cnnBDOpe)
            darSel = cmdPrv.ExecuteReader
            While darSel.Read()
                ' Each item starts with the OpeSel key. Exhibe_Selecciones and Vector_Selecciones
                ' read its first three characters as the vector position.
                clbSel.Items.Add(darSel(0).ToString.Trim & " - " & darSel(1).ToString.Trim)
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darSel IsNot Nothing Then darSel.Close()
            cmdPrv.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Marca las selecciones cuya posición vale "1" en strVecSel.
    ''' </summary>
    Private Sub Exhibe_Selecciones()
        Dim intPos As Integer
        For intI As Integer = 0 To clbSel.Items.Count - 1
            ' Val stops at the first non-digit, so "005 - Descripción" gives 5 and "7 -
            ' Descripción" ("7 -") gives 7.
            intPos = CInt(Val(Mid(clbSel.Items(intI).ToString, 1, 3)))
            ' AndAlso skips Mid for position 0, where Mid would throw. A position beyond the
            ' length of strVecSel returns "" and leaves the item unchecked.
            clbSel.SetItemChecked(intI, intPos > 0 AndAlso Mid(strVecSel, intPos, 1) = "1")
        Next
    End Sub
    ''' <summary>
    ''' Vector de 100 posiciones: el que tenía el proveedor (relleno con "0") con la posición de cada
    ''' selección de la lista en "1" si está marcada y en "0" si no.
    ''' </summary>
    Private Function Vector_Selecciones() As String
        ' The stored vector is padded with "0" and cut to exactly 100 characters. For example,
        ' "101" becomes "101" followed by 97 zeros before the list overwrites its positions.
        Dim chrSel() As Char = strVecSel.PadRight(100, "0"c).Substring(0, 100).ToCharArray
        Dim intPos As Integer
        For intI As Integer = 0 To clbSel.Items.Count - 1
            intPos = CInt(Val(Mid(clbSel.Items(intI).ToString, 1, 3)))
            ' Positions outside 1..100 are skipped. Position N is array index N-1.
            If intPos >= 1 And intPos <= 100 Then chrSel(intPos - 1) = IIf(clbSel.GetItemChecked(intI), "1"c, "0"c)
        Next
        Return New String(chrSel)
    End Function
#End Region

#Region "Base de datos"
    Private Sub Leer_Proveedor()
        bolExistePrv = False
        ' Clearing first means a key that is not found, or a failed read, leaves empty fields and
        ' insert mode.
        Inicializar_campos()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strPrv = "SELECT OpePrv_Nom, OpePrv_Rfc, OpePrv_Dom, OpePrv_Col, OpePrv_Ciu, OpePrv_Cp, OpePrv_Tel, " & _
                     "OpePrv_Gpo, OpePrv_Zon, OpePrv_Cta, OpePrv_CtaNom, OpePrv_Sel FROM OpePrv WHERE OpePrv_Cve = @Cve"
            cmdPrv = New SqlCommand(strPrv, cnnBDOpe)
            cmdPrv.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            darPrv = cmdPrv.ExecuteReader
            If darPrv.Read() Then
                txtNom.Text = darPrv(0).ToString.Trim
                txtRfc.Text = darPrv(1).ToString.Trim
                txtDom.Text = darPrv(2).ToString.Trim
                txtCol.Text = darPrv(3).ToString.Trim
                txtCiu.Text = darPrv(4).ToString.Trim
                txtCp.Text = darPrv(5).ToString.Trim
                txtTel.Text = darPrv(6).ToString.Trim
                txtGpo.Text = darPrv(7).ToString.Trim
                txtZon.Text = darPrv(8).ToString.Trim
                txtCta.Text = darPrv(9).ToString.Trim
                ' The account name comes from the stored OpePrv_CtaNom, not from CntCat, until
                ' Leer_Cuenta runs again.
                lblCta.Text = darPrv(10).ToString.Trim
                ' Not trimmed, so character N of the stored text stays position N.
                strVecSel = darPrv(11).ToString
                bolExistePrv = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darPrv IsNot Nothing Then darPrv.Close()
            cmdPrv.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
        ' Las descripciones se leen con la conexión ya cerrada.
        If bolExistePrv Then
            ' Pads the stored keys, fills their labels and marks any key that no longer exists in
            ' its catalog.
            Valida_Clave(txtCiu) : Valida_Clave(txtGpo) : Valida_Clave(txtZon)
            Exhibe_Selecciones()
        End If
    End Sub
    ''' <summary>
    ''' Ejecuta strPrv con los parámetros dados. Los errores llegan al que llama.
    ''' </summary>
    Private Sub Actualiza_datos(ByVal ParamArray prmDatos() As SqlParameter)
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdPrv = New SqlCommand(strPrv, cnnBDOpe)
            ' Parameter names must match strPrv. The DELETE uses only @Cve; the INSERT and UPDATE
            ' use all thirteen.
            cmdPrv.Parameters.AddRange(prmDatos)
            cmdPrv.ExecuteNonQuery()
        Finally
            cmdPrv.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resultado de strPrv (un SELECT COUNT(*) con @Cve) para la clave en pantalla.
    ''' </summary>
    Private Function Cuenta_registros() As Integer
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdPrv = New SqlCommand(strPrv, cnnBDOpe)
            cmdPrv.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            ' The count query adds both subqueries, so 4 rows in OpeDoc and 0 in OpeOco return 4.
            Return CInt(cmdPrv.ExecuteScalar)
        Finally
            cmdPrv.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Un texto vacío se graba como NULL.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        ' Non-empty text is also sent trimmed.
        If strValor.Trim = "" Then Return DBNull.Value
        Return strValor.Trim
    End Function
#End Region

#Region "Barra de herramientas"
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' Checks run in order and stop at the first failure, before any SQL is chosen.
        If txtCve.Text.Trim = "" Then
            MessageBox.Show("Capture la clave del proveedor.", "Aviso!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCve.Focus() : Exit Sub
        End If
        If txtNom.Text.Trim = "" Then
            ErrorProv.SetError(txtNom, "Este campo requiere información") : txtNom.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtNom, "")
        ' La ciudad es obligatoria: las vistas de órdenes de compra unen OpePrv con OpeCiu (INNER JOIN).
        If txtCiu.Text.Trim = "" Then
            ErrorProv.SetError(txtCiu, "Este campo requiere información") : txtCiu.Focus() : Exit Sub
        End If
        ' Re-validates and re-pads all three keys even if Leave already did. The city is known to
        ' be non-empty here; group and zone may be empty.
        For Each txt As TextBox In New TextBox() {txtCiu, txtGpo, txtZon}
            If Not Valida_Clave(txt) Then
                MessageBox.Show("No existe la clave " & txt.Text, "Aviso!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txt.Focus() : Exit Sub
            End If
        Next
        ' Also reformats txtCta and refreshes lblCta, which is what @Cta and @CtaNom send below.
        If Not Leer_Cuenta() Then
            MessageBox.Show("No existe la cuenta contable " & txtCta.Text, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtCta.Focus() : Exit Sub
        End If
        Try
            If bolExistePrv Then
                strPrv = "UPDATE OpePrv SET OpePrv_Nom = @Nom, OpePrv_Rfc = @Rfc, OpePrv_Dom = @Dom, OpePrv_Col = @Col, OpePrv_Ciu = @Ciu, " & _
                         "OpePrv_Cp = @Cp, OpePrv_Tel = @Tel, OpePrv_Gpo = @Gpo, OpePrv_Zon = @Zon, OpePrv_Cta = @Cta, " & _
                         "OpePrv_CtaNom = @CtaNom, OpePrv_Sel = @Sel WHERE OpePrv_Cve = @Cve"
                strTipo = "M" : strActividad = "Modificación: Proveedor, "
            Else
                strPrv = "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Nom, OpePrv_Rfc, OpePrv_Dom, OpePrv_Col, OpePrv_Ciu, OpePrv_Cp, OpePrv_Tel, " & _
                         "OpePrv_Gpo, OpePrv_Zon, OpePrv_Cta, OpePrv_CtaNom, OpePrv_Sel) " & _
                         "VALUES (@Cve, @Nom, @Rfc, @Dom, @Col, @Ciu, @Cp, @Tel, @Gpo, @Zon, @Cta, @CtaNom, @Sel)"
                strTipo = "A" : strActividad = "Alta: Proveedor, "
            End If
            ' Built before Proceso_cancelar clears the boxes it reads from.
            strActividad = strActividad & txtCve.Text.Trim & ", " & txtNom.Text.Trim
            ' @Ciu skips ValorParametro because it was required above and is never empty. @Sel
            ' merges the stored vector with the current checks.
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim), New SqlParameter("@Nom", txtNom.Text.Trim), _
                            New SqlParameter("@Rfc", ValorParametro(txtRfc.Text.ToUpper)), New SqlParameter("@Dom", ValorParametro(txtDom.Text)), _
                            New SqlParameter("@Col", ValorParametro(txtCol.Text)), New SqlParameter("@Ciu", txtCiu.Text.Trim), _
                            New SqlParameter("@Cp", ValorParametro(txtCp.Text)), New SqlParameter("@Tel", ValorParametro(txtTel.Text)), _
                            New SqlParameter("@Gpo", ValorParametro(txtGpo.Text)), New SqlParameter("@Zon", ValorParametro(txtZon.Text)), _
                            New SqlParameter("@Cta", ValorParametro(txtCta.Text)), New SqlParameter("@CtaNom", ValorParametro(lblCta.Text)), _
                            New SqlParameter("@Sel", Vector_Selecciones()))
            ' Runs only if the write succeeded. On an exception the Catch leaves every field as
            ' captured.
            Proceso_cancelar()
            ' strTipo and strActividad were set before the form was cleared, so they still
            ' describe the saved provider.
            Registra_seguridad() : Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        ' Nothing to delete until a read found the provider.
        If Not bolExistePrv Then Exit Sub
        Try
            ' One @Cve parameter serves both subqueries. The count runs before the confirmation
            ' prompt, so a related provider is refused without asking.
            strPrv = "SELECT (SELECT COUNT(*) FROM OpeDoc WHERE OpeDoc_Num = @Cve) + (SELECT COUNT(*) FROM OpeOco WHERE OpeOco_Num = @Cve)"
            If Cuenta_registros() > 0 Then
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then Exit Sub
            strPrv = "DELETE FROM OpePrv WHERE OpePrv_Cve = @Cve"
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim))
            ' Set after the delete succeeded and before Proceso_cancelar clears txtCve and txtNom.
            strTipo = "B" : strActividad = "Borrado: Proveedor, " & txtCve.Text.Trim & ", " & txtNom.Text.Trim
            Proceso_cancelar()
            Registra_seguridad() : Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Me.Close()
    End Sub

    Private Sub Inicializar_campos()
        txtNom.Text = "" : txtRfc.Text = "" : txtDom.Text = "" : txtCol.Text = "" : txtCiu.Text = "" : lblCiu.Text = ""
        txtCp.Text = "" : txtTel.Text = "" : txtGpo.Text = "" : lblGpo.Text = "" : txtZon.Text = "" : lblZon.Text = ""
        ' With strVecSel empty, Exhibe_Selecciones finds no "1" and unchecks every item.
        txtCta.Text = "" : lblCta.Text = "" : strVecSel = "" : Exhibe_Selecciones()
        For Each ctl As Control In New Control() {txtNom, txtCiu, txtGpo, txtZon, txtCta}
            ErrorProv.SetError(ctl, "")
        Next
    End Sub

    Private Sub Proceso_cancelar()
        bolExistePrv = False
        Inicializar_campos()
        GroupBox2.Enabled = False
        ' Emptying txtCve raises TextChanged with length 0, so no read happens; the key is enabled
        ' and focused for the next entry.
        txtCve.Enabled = True : txtCve.Text = "" : txtCve.Focus()
    End Sub
#End Region

End Class
