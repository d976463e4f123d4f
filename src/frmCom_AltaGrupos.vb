''' <summary>
''' Alta, cambio y baja de grupos de insumos y proveedores (OpeGpo: OpeGpo_Clave ch(3), OpeGpo_Desc).
''' Al completar la clave se lee el grupo: si existe, Guardar lo modifica; si no, lo da de alta.
''' Un grupo asignado a insumos (OpeIns_Gpo) o a proveedores (OpePrv_Gpo) no se puede borrar.
''' </summary>
Public Class frmCom_AltaGrupos

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    ''' <summary>
    ''' Rebuilt for each query by Leer_Grupo, Actualiza_datos and Cuenta_registros and disposed in
    ''' their Finally blocks, so it carries nothing from one call to the next.
    ''' </summary>
    Private cmdGpo As New SqlCommand()
    Private darGpo As SqlDataReader
    ''' <summary>
    ''' SQL text shared with the helpers. Guardar and Borrar set it before each call to
    ''' Actualiza_datos or Cuenta_registros, and those helpers run whatever it holds at that moment.
    ''' </summary>
    Private strGpo As String
    ''' <summary>
    ''' True only after Leer_Grupo found the key. It makes Guardar update instead of insert, and
    ''' Borrar does nothing without it. Proceso_cancelar and every new read reset it.
    ''' </summary>
    Private bolExisteGpo As Boolean

    ''' <summary>
    ''' Starts with the key empty and enabled and the data group locked.
    ''' </summary>
    Private Sub frmCom_AltaGrupos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Proceso_cancelar()
    End Sub

#Region "Clave"
    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Sólo números y teclas de control.
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        ' Enter rellena con ceros a la izquierda ("7" -> "007"); al completar la longitud
        ' TextChanged lee el grupo.
        If e.KeyCode = Keys.Enter And Len(txtCve.Text) > 0 Then
            ' For a key already at MaxLength, StrDup gets zero and the text is unchanged, so no
            ' second read happens. A full-length text raises TextChanged, and that handler does
            ' the actual read.
            txtCve.Text = StrDup(txtCve.MaxLength - Len(txtCve.Text), "0") & txtCve.Text
        End If
    End Sub
    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        ' Fires on every change, so typing the last digit reads without Enter. Clearing the box in
        ' Proceso_cancelar leaves the length at zero and reads nothing.
        If Len(txtCve.Text) = txtCve.MaxLength Then Proceso_clave()
    End Sub
    Private Sub ConsultarGruposToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarGruposToolStripMenuItem.Click
        Dim frm As New frmCom_ConsultaGrupos
        modStaRep = 0
        frm.ShowDialog()
        ' modClaveGpo queda en "" cuando no se eligió ningún grupo.
        If modClaveGpo <> "" Then
            ' Cancel first so the previous group's state is cleared and txtCve is enabled again.
            ' The chosen key then goes through TextChanged and is read when it has full length.
            Proceso_cancelar()
            txtCve.Text = modClaveGpo.Trim
        End If
        txtCve.Focus()
    End Sub
    Private Sub Proceso_clave()
        Leer_Grupo()
        ' Locking the key after the read keeps the key that Guardar and Borrar send equal to the
        ' one that set bolExisteGpo. Only Proceso_cancelar unlocks it.
        txtCve.Enabled = False : GroupBox2.Enabled = True
        txtDesc.Focus()
    End Sub
#End Region

#Region "Base de datos"
    Private Sub Leer_Grupo()
        ' Reset first, so a key that is not found, or a read that fails, leaves the form in insert
        ' mode.
        bolExisteGpo = False
        txtDesc.Text = ""
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strGpo = "SELECT * FROM OpeGpo WHERE OpeGpo_Clave = @Cve"
            cmdGpo = New SqlCommand(strGpo, cnnBDOpe)
            cmdGpo.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            darGpo = cmdGpo.ExecuteReader
            If darGpo.Read() Then
                ' Column 1 is the description. GetString throws on NULL, and the inner Catch
                ' swallows that, so the group still counts as existing with an empty description.
                Try : txtDesc.Text = darGpo.GetString(1).Trim : Catch ex As Exception : End Try
                bolExisteGpo = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darGpo IsNot Nothing Then darGpo.Close()
            ' Runs on success and on error, so the connection is closed before the next helper
            ' opens it.
            cmdGpo.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ejecuta strGpo con los parámetros dados. Los errores llegan al que llama.
    ''' </summary>
    Private Sub Actualiza_datos(ByVal ParamArray prmDatos() As SqlParameter)
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdGpo = New SqlCommand(strGpo, cnnBDOpe)
            ' Parameter names must match those in strGpo. The DELETE needs only @Cve; the INSERT
            ' and UPDATE need @Cve and @Desc.
            cmdGpo.Parameters.AddRange(prmDatos)
            cmdGpo.ExecuteNonQuery()
        Finally
            cmdGpo.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Número de renglones de strGpo (un SELECT COUNT(*) con @Cve) para la clave en pantalla.
    ''' </summary>
    Private Function Cuenta_registros() As Integer
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdGpo = New SqlCommand(strGpo, cnnBDOpe)
            cmdGpo.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            ' The count query adds both subqueries, so a group used by 2 rows of OpeIns and 1 of
            ' OpePrv returns 3.
            Return CInt(cmdGpo.ExecuteScalar)
        Finally
            cmdGpo.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Function
#End Region

#Region "Barra de herramientas"
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' Validation stops at the first empty field, before any SQL is chosen.
        If txtCve.Text.Trim = "" Then
            MessageBox.Show("Capture la clave del grupo.", "Aviso!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCve.Focus() : Exit Sub
        End If
        If txtDesc.Text.Trim = "" Then
            ErrorProv.SetError(txtDesc, "Este campo requiere información") : txtDesc.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtDesc, "")
        Try
            If bolExisteGpo Then
                strGpo = "UPDATE OpeGpo SET OpeGpo_Desc = @Desc WHERE OpeGpo_Clave = @Cve"
                strTipo = "M" : strActividad = "Modificación: Grupo, "
            Else
                strGpo = "INSERT INTO OpeGpo (OpeGpo_Clave, OpeGpo_Desc) VALUES (@Cve, @Desc)"
                strTipo = "A" : strActividad = "Alta: Grupo, "
            End If
            ' Built before Proceso_cancelar clears both boxes. For example, key 007 with
            ' description Varios gives "Alta: Grupo, 007, Varios".
            strActividad = strActividad & txtCve.Text.Trim & ", " & txtDesc.Text.Trim
            ' If this throws, the Catch shows the message, the fields stay filled, and neither
            ' Proceso_cancelar nor Registra_seguridad runs.
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim), New SqlParameter("@Desc", txtDesc.Text.Trim))
            Proceso_cancelar()
            Registra_seguridad() : Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        If Not bolExisteGpo Then Exit Sub
        Try
            ' One @Cve parameter serves both subqueries. References are counted before the
            ' confirmation prompt, so a related group is refused without asking.
            strGpo = "SELECT (SELECT COUNT(*) FROM OpeIns WHERE OpeIns_Gpo = @Cve) + (SELECT COUNT(*) FROM OpePrv WHERE OpePrv_Gpo = @Cve)"
            If Cuenta_registros() > 0 Then
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then Exit Sub
            strGpo = "DELETE FROM OpeGpo WHERE OpeGpo_Clave = @Cve"
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim))
            ' Set after the delete succeeded and before Proceso_cancelar empties the boxes it
            ' reads from.
            strTipo = "B" : strActividad = "Borrado: Grupo, " & txtCve.Text.Trim & ", " & txtDesc.Text.Trim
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
        ' Clearing txtCve raises TextChanged with length 0, so no read happens, and the key is
        ' left enabled and focused for the next entry.
        bolExisteGpo = False
        txtDesc.Text = "" : ErrorProv.SetError(txtDesc, "")
        GroupBox2.Enabled = False
        txtCve.Enabled = True : txtCve.Text = "" : txtCve.Focus()
    End Sub
#End Region

End Class
