''' <summary>
''' Alta, cambio y baja de ciudades (OpeCiu: clave ch(3), ciudad, estado y país, en ese orden, que
''' frmCom_ManDatGrl.Leer_Ciudad lee por posición). Al completar la clave se lee la ciudad: si existe,
''' Guardar la modifica; si no, la da de alta. Una ciudad asignada a proveedores (OpePrv_Ciu) o a
''' clientes (OpeCli_Ciu) no se puede borrar.
''' </summary>
Public Class frmCom_AltaCiudades

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    ''' <summary>
    ''' cmdCiu is shared by Leer_Ciudad, Actualiza_datos and Cuenta_registros; each call replaces it
    ''' and disposes it.
    ''' </summary>
    Private cmdCiu As New SqlCommand()
    Private darCiu As SqlDataReader
    ''' <summary>
    ''' strCiu holds the SQL text that the next call to Actualiza_datos or Cuenta_registros runs, so
    ''' the caller must set it first.
    ''' </summary>
    Private strCiu As String
    ''' <summary>
    ''' True when the key was found; it chooses UPDATE over INSERT and is the only case in which
    ''' Borrar acts.
    ''' </summary>
    Private bolExisteCiu As Boolean

    Private Sub frmCom_AltaCiudades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Proceso_cancelar()
    End Sub

#Region "Clave"
    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Sólo números y teclas de control.
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        ' Enter rellena con ceros a la izquierda ("7" -> "007"); al completar la longitud
        ' TextChanged lee la ciudad.
        If e.KeyCode = Keys.Enter And Len(txtCve.Text) > 0 Then
            ' Assigning the padded key fires TextChanged, which reads the ciudad because the
            ' length now equals MaxLength.
            txtCve.Text = StrDup(txtCve.MaxLength - Len(txtCve.Text), "0") & txtCve.Text
        End If
    End Sub
    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        ' Typing the last digit also starts the read without Enter; the "" set by Proceso_cancelar
        ' does not.
        If Len(txtCve.Text) = txtCve.MaxLength Then Proceso_clave()
    End Sub
    Private Sub ConsultarCiudadesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarCiudadesToolStripMenuItem.Click
        Dim frm As New frmCom_ConsultaCiudades
        modStaRep = 0
        frm.ShowDialog()
        ' modClaveCiudad queda en "" cuando no se eligió ninguna ciudad.
        If modClaveCiudad <> "" Then
            ' The form is cleared first so that the key box is enabled; the assignment below then
            ' fires TextChanged, which reads the chosen ciudad.
            Proceso_cancelar()
            txtCve.Text = modClaveCiudad.Trim
        End If
        txtCve.Focus()
    End Sub
    Private Sub Proceso_clave()
        Leer_Ciudad()
        ' The key is locked so that it cannot change under the loaded record; Nuevo unlocks it.
        txtCve.Enabled = False : GroupBox2.Enabled = True
        txtCiu.Focus()
    End Sub
#End Region

#Region "Base de datos"
    Private Sub Leer_Ciudad()
        ' Fields are reset first, so a key that is not found, or a failed read, leaves an empty
        ' form in insert mode.
        bolExisteCiu = False
        txtCiu.Text = "" : txtEdo.Text = "" : txtPai.Text = ""
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strCiu = "SELECT * FROM OpeCiu WHERE OpeCiu_Cve = @Cve"
            cmdCiu = New SqlCommand(strCiu, cnnBDOpe)
            cmdCiu.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            darCiu = cmdCiu.ExecuteReader
            If darCiu.Read() Then
                ' Por posición, como frmCom_ManDatGrl.Leer_Ciudad.
                txtCiu.Text = darCiu(1).ToString.Trim
                txtEdo.Text = darCiu(2).ToString.Trim
                txtPai.Text = darCiu(3).ToString.Trim
                bolExisteCiu = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darCiu IsNot Nothing Then darCiu.Close()
            cmdCiu.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ejecuta strCiu con los parámetros dados. Los errores llegan al que llama.
    ''' </summary>
    Private Sub Actualiza_datos(ByVal ParamArray prmDatos() As SqlParameter)
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdCiu = New SqlCommand(strCiu, cnnBDOpe)
            ' The caller's parameter names must match the placeholders in the current strCiu.
            cmdCiu.Parameters.AddRange(prmDatos)
            cmdCiu.ExecuteNonQuery()
        Finally
            cmdCiu.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resultado de strCiu (un SELECT COUNT(*) con @Cve) para la clave en pantalla.
    ''' </summary>
    Private Function Cuenta_registros() As Integer
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdCiu = New SqlCommand(strCiu, cnnBDOpe)
            cmdCiu.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            Return CInt(cmdCiu.ExecuteScalar)
        Finally
            cmdCiu.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Un texto vacío se graba como NULL.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        ' Whitespace-only text is also written as NULL, so an empty estado or país is stored as
        ' NULL.
        If strValor.Trim = "" Then Return DBNull.Value
        Return strValor.Trim
    End Function
#End Region

#Region "Barra de herramientas"
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        If txtCve.Text.Trim = "" Then
            MessageBox.Show("Capture la clave de la ciudad.", "Aviso!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCve.Focus() : Exit Sub
        End If
        ' Only the city name is required; estado and país may be empty.
        If txtCiu.Text.Trim = "" Then
            ErrorProv.SetError(txtCiu, "Este campo requiere información") : txtCiu.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtCiu, "")
        Try
            If bolExisteCiu Then
                strCiu = "UPDATE OpeCiu SET OpeCiu_Ciu = @Ciu, OpeCiu_Edo = @Edo, OpeCiu_Pai = @Pai WHERE OpeCiu_Cve = @Cve"
                strTipo = "M" : strActividad = "Modificación: Ciudad, "
            Else
                strCiu = "INSERT INTO OpeCiu (OpeCiu_Cve, OpeCiu_Ciu, OpeCiu_Edo, OpeCiu_Pai) VALUES (@Cve, @Ciu, @Edo, @Pai)"
                strTipo = "A" : strActividad = "Alta: Ciudad, "
            End If
            ' The log text is built before Proceso_cancelar clears the fields that it quotes.
            strActividad = strActividad & txtCve.Text.Trim & ", " & txtCiu.Text.Trim
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim), New SqlParameter("@Ciu", txtCiu.Text.Trim), _
                            New SqlParameter("@Edo", ValorParametro(txtEdo.Text)), New SqlParameter("@Pai", ValorParametro(txtPai.Text)))
            ' If the write fails, the error reaches the Catch below before this line, so the form
            ' keeps its data and nothing is logged.
            Proceso_cancelar()
            Registra_seguridad() : Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        If Not bolExisteCiu Then Exit Sub
        Try
            ' Both subqueries use the single @Cve parameter, so the total is greater than zero if
            ' either proveedores or clientes use the ciudad; Cuenta_registros adds only that one
            ' parameter.
            strCiu = "SELECT (SELECT COUNT(*) FROM OpePrv WHERE OpePrv_Ciu = @Cve) + (SELECT COUNT(*) FROM OpeCli WHERE OpeCli_Ciu = @Cve)"
            If Cuenta_registros() > 0 Then
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then Exit Sub
            strCiu = "DELETE FROM OpeCiu WHERE OpeCiu_Cve = @Cve"
            ' The delete runs only after the usage count is zero and the user confirms.
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim))
            strTipo = "B" : strActividad = "Borrado: Ciudad, " & txtCve.Text.Trim & ", " & txtCiu.Text.Trim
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
        bolExisteCiu = False
        ' The error mark is cleared only on txtCiu, because it is the only field that is
        ' validated.
        txtCiu.Text = "" : txtEdo.Text = "" : txtPai.Text = "" : ErrorProv.SetError(txtCiu, "")
        GroupBox2.Enabled = False
        txtCve.Enabled = True : txtCve.Text = "" : txtCve.Focus()
    End Sub
#End Region

End Class
