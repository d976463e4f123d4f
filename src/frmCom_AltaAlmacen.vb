''' <summary>
''' Alta, cambio y baja de almacenes (OpeAlm: clave ch(3), descripción, cuenta contable y nombre de
''' la cuenta, en ese orden, que las compras leen por posición). Al completar la clave se lee el
''' almacén: si existe, Guardar lo modifica; si no, lo da de alta. Un almacén con documentos
''' (OpeDoc_Alo / OpeDoc_Ald) no se puede borrar.
''' </summary>
Public Class frmCom_AltaAlmacen

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    ''' <summary>
    ''' A second connection, to the accounting database, used only by Leer_Cuenta.
    ''' </summary>
    Private cnnBDCnt As New SqlConnection()
    ''' <summary>
    ''' cmdAlm is shared by Leer_Cuenta, Leer_Almacen, Actualiza_datos and Cuenta_registros; each
    ''' call replaces it and disposes it.
    ''' </summary>
    Private cmdAlm As New SqlCommand()
    Private darAlm As SqlDataReader
    ''' <summary>
    ''' strAlm holds the SQL text that the next call to Actualiza_datos or Cuenta_registros runs, so
    ''' the caller must set it first.
    ''' </summary>
    Private strAlm As String
    ''' <summary>
    ''' True when the key was found; it chooses UPDATE over INSERT on Guardar and is the only case
    ''' in which Borrar acts.
    ''' </summary>
    Private bolExisteAlm As Boolean

    Private Sub frmCom_AltaAlmacen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Proceso_cancelar()
    End Sub

#Region "Clave"
    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Sólo números y teclas de control.
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        ' Enter rellena con ceros a la izquierda ("1" -> "001"); al completar la longitud
        ' TextChanged lee el almacén.
        If e.KeyCode = Keys.Enter And Len(txtCve.Text) > 0 Then
            ' Assigning Text fires TextChanged, and because the padded key now has MaxLength
            ' characters, the almacén is read right away.
            txtCve.Text = StrDup(txtCve.MaxLength - Len(txtCve.Text), "0") & txtCve.Text
        End If
    End Sub
    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        ' The read also starts as soon as the last digit is typed, without Enter. Clearing the key
        ' to "" in Proceso_cancelar does not trigger it.
        If Len(txtCve.Text) = txtCve.MaxLength Then Proceso_clave()
    End Sub
    Private Sub ConsultarAlmacenesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarAlmacenesToolStripMenuItem.Click
        Dim frm As New frmCom_ConsultaAlmacen
        modStaRep = 0
        frm.ShowDialog()
        ' modClaveAlm queda en "" cuando no se eligió ningún almacén.
        If modClaveAlm <> "" Then
            ' The form is cleared first so that the key box is enabled again; the assignment below
            ' then fires TextChanged, which reads the chosen almacén.
            Proceso_cancelar()
            txtCve.Text = modClaveAlm.Trim
        End If
        txtCve.Focus()
    End Sub
    Private Sub Proceso_clave()
        Leer_Almacen()
        ' The key is locked so that it cannot change under the loaded record; Nuevo unlocks it.
        txtCve.Enabled = False : GroupBox2.Enabled = True
        txtDesc.Focus()
    End Sub
#End Region

#Region "Cuenta contable"
    Private Sub txtCta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCta.KeyPress
        ' Spaces are allowed because the stored account separates groups of four digits with
        ' spaces.
        If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = " "c Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtCta_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCta.Leave
        ' Leer_Cuenta also rewrites txtCta in the grouped form and refreshes lblCta.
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
        ' The account is regrouped from its bare digits, so spacing typed by the user is ignored:
        ' "110000012" gives "1100 0001 2", and a short last group is kept as it is.
        Dim strDig As String = txtCta.Text.Replace(" ", "")
        Dim strCta As String = ""
        Dim darCnt As SqlDataReader = Nothing
        lblCta.Text = ""
        For intI As Integer = 1 To Len(strDig) Step 4
            strCta = strCta & IIf(strCta = "", "", " ") & Mid(strDig, intI, 4)
        Next
        txtCta.Text = strCta
        ' An empty account skips the lookup and leaves lblCta empty, so both are saved as NULL.
        If strCta = "" Then Return True
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdAlm = New SqlCommand("SELECT * FROM CntCat WHERE CntCat_Clave = @Cta", cnnBDCnt)
            cmdAlm.Parameters.AddWithValue("@Cta", strCta)
            darCnt = cmdAlm.ExecuteReader
            If darCnt.Read() Then
                ' Column 1 of the SELECT * result is taken as the account name.
                lblCta.Text = darCnt(1).ToString.Trim
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darCnt IsNot Nothing Then darCnt.Close()
            cmdAlm.Dispose() : cnnBDCnt.Close() : cnnBDCnt.Dispose()
        End Try
        Return False
    End Function
#End Region

#Region "Base de datos"
    Private Sub Leer_Almacen()
        ' Fields are reset before the read, so a key that is not found, or a failed read, leaves
        ' an empty form in insert mode.
        bolExisteAlm = False
        txtDesc.Text = "" : txtCta.Text = "" : lblCta.Text = ""
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = @Cve"
            cmdAlm = New SqlCommand(strAlm, cnnBDOpe)
            cmdAlm.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            darAlm = cmdAlm.ExecuteReader
            If darAlm.Read() Then
                ' Por posición, como Leer_Almacen de frmCom_Compras.
                txtDesc.Text = darAlm(1).ToString.Trim
                ' Columns 2 and 3 are the account and its name, which are also saved back together
                ' on Guardar.
                txtCta.Text = darAlm(2).ToString.Trim
                lblCta.Text = darAlm(3).ToString.Trim
                bolExisteAlm = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darAlm IsNot Nothing Then darAlm.Close()
            cmdAlm.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ejecuta strAlm con los parámetros dados. Los errores llegan al que llama.
    ''' </summary>
    Private Sub Actualiza_datos(ByVal ParamArray prmDatos() As SqlParameter)
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdAlm = New SqlCommand(strAlm, cnnBDOpe)
            ' The caller's parameter names must match the placeholders in the current strAlm.
            cmdAlm.Parameters.AddRange(prmDatos)
            cmdAlm.ExecuteNonQuery()
        Finally
            cmdAlm.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resultado de strAlm (un SELECT COUNT(*) con @Cve) para la clave en pantalla.
    ''' </summary>
    Private Function Cuenta_registros() As Integer
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdAlm = New SqlCommand(strAlm, cnnBDOpe)
            cmdAlm.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            Return CInt(cmdAlm.ExecuteScalar)
        Finally
            cmdAlm.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Un texto vacío se graba como NULL.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        ' Whitespace-only text is treated as empty and written as NULL as well.
        If strValor.Trim = "" Then Return DBNull.Value
        Return strValor.Trim
    End Function
#End Region

#Region "Barra de herramientas"
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        If txtCve.Text.Trim = "" Then
            MessageBox.Show("Capture la clave del almacén.", "Aviso!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCve.Focus() : Exit Sub
        End If
        If txtDesc.Text.Trim = "" Then
            ErrorProv.SetError(txtDesc, "Este campo requiere información") : txtDesc.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtDesc, "")
        ' Re-reading the account on save makes lblCta hold the name of the account being saved,
        ' which is what goes into OpeAlm_CtaNom.
        If Not Leer_Cuenta() Then
            MessageBox.Show("No existe la cuenta contable " & txtCta.Text, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtCta.Focus() : Exit Sub
        End If
        Try
            If bolExisteAlm Then
                strAlm = "UPDATE OpeAlm SET OpeAlm_Desc = @Desc, OpeAlm_Cta = @Cta, OpeAlm_CtaNom = @Nom WHERE OpeAlm_Clave = @Cve"
                strTipo = "M" : strActividad = "Modificación: Almacén, "
            Else
                strAlm = "INSERT INTO OpeAlm (OpeAlm_Clave, OpeAlm_Desc, OpeAlm_Cta, OpeAlm_CtaNom) VALUES (@Cve, @Desc, @Cta, @Nom)"
                strTipo = "A" : strActividad = "Alta: Almacén, "
            End If
            ' The log text is built before Proceso_cancelar clears the fields that it quotes.
            strActividad = strActividad & txtCve.Text.Trim & ", " & txtDesc.Text.Trim
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim), New SqlParameter("@Desc", txtDesc.Text.Trim), _
                            New SqlParameter("@Cta", ValorParametro(txtCta.Text)), New SqlParameter("@Nom", ValorParametro(lblCta.Text)))
            ' If the write fails, Actualiza_datos rethrows to the Catch below, so the form keeps
            ' its data and nothing is logged.
            Proceso_cancelar()
            Registra_seguridad() : Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        If Not bolExisteAlm Then Exit Sub
        Try
            ' @Cve is checked against both the origin and the destination almacén of the
            ' documents.
            strAlm = "SELECT COUNT(*) FROM OpeDoc WHERE OpeDoc_Alo = @Cve OR OpeDoc_Ald = @Cve"
            ' An error while counting also goes to the Catch below, and in that case nothing is
            ' deleted.
            If Cuenta_registros() > 0 Then
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then Exit Sub
            strAlm = "DELETE FROM OpeAlm WHERE OpeAlm_Clave = @Cve"
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim))
            strTipo = "B" : strActividad = "Borrado: Almacén, " & txtCve.Text.Trim & ", " & txtDesc.Text.Trim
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

    Private Sub Proceso_cancelar()
        bolExisteAlm = False
        txtDesc.Text = "" : txtCta.Text = "" : lblCta.Text = ""
        ErrorProv.SetError(txtDesc, "") : ErrorProv.SetError(txtCta, "")
        GroupBox2.Enabled = False
        txtCve.Enabled = True : txtCve.Text = "" : txtCve.Focus()
    End Sub
#End Region

End Class
