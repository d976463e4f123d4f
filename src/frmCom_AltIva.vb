''' <summary>
''' Alta, cambio y baja de tablas de iva (OpeIva: clave ch(1), tasa en por ciento con 4 decimales,
''' tipo DIOT ch(1) y descripción; las compras leen la tasa y el tipo DIOT por posición en
''' Leer_Iva / Leer_PorIva).
''' El tipo DIOT decide la columna de la DIOT: 0 tasa general, 1 tasa frontera, 2 tasa 0%, 3 exento.
''' Una tabla asignada a insumos (OpeIns_Iva) o a documentos (OpeDoc_Tiv) no se puede borrar.
''' </summary>
Public Class frmCom_AltIva

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    ''' <summary>
    ''' Commands are rebuilt from strIva in each database method; this field only holds the latest
    ''' one for disposal.
    ''' </summary>
    Private cmdIva As New SqlCommand()
    Private darIva As SqlDataReader
    ''' <summary>
    ''' Shared SQL text: each handler sets it just before calling Actualiza_datos or
    ''' Cuenta_registros, which run whatever it holds, so the assignment must come first.
    ''' </summary>
    Private strIva As String
    ''' <summary>
    ''' Set True by Leer_Iva when the key exists; it chooses UPDATE over INSERT in Guardar and is
    ''' the only gate that lets Borrar run.
    ''' </summary>
    Private bolExisteIva As Boolean

    Private Sub frmCom_AltIva_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Proceso_cancelar()
    End Sub

#Region "Clave"
    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Sólo números y teclas de control.
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    ''' <summary>
    ''' With the one-character key, the first digit typed starts the lookup; Proceso_cancelar's
    ''' clearing of the text gives length 0 and starts nothing.
    ''' </summary>
    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        ' La clave es de un dígito: se lee la tabla en cuanto se teclea.
        If Len(txtCve.Text) = txtCve.MaxLength Then Proceso_clave()
    End Sub
    Private Sub ConsultarIvasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarIvasToolStripMenuItem.Click
        Dim frm As New frmCom_ConsultarIvas
        modStaRep = 0
        frm.ShowDialog()
        ' modClaveIva queda en "" cuando no se eligió ninguna tabla.
        If modClaveIva <> "" Then
            ' Clears the form and re-enables the key first; the assignment below then fires
            ' TextChanged, which runs the lookup without an explicit call.
            Proceso_cancelar()
            txtCve.Text = modClaveIva.Trim
        End If
        txtCve.Focus()
    End Sub
    ''' <summary>
    ''' Runs whether or not the key was found: a missing key leaves bolExisteIva False and the
    ''' opened fields become a new record.
    ''' </summary>
    Private Sub Proceso_clave()
        Leer_Iva()
        txtCve.Enabled = False : GroupBox2.Enabled = True
        txtTas.Focus()
    End Sub
#End Region

#Region "Tasa"
    Private Sub txtTas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTas.KeyPress
        ' Sólo números, el punto decimal y teclas de control.
        If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "."c Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Normalises to four decimals, e.g. 16 becomes 16.0000; text that is not numeric is left for
    ''' Guardar to flag.
    ''' </summary>
    Private Sub txtTas_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTas.Leave
        If IsNumeric(txtTas.Text) Then txtTas.Text = Format(CDec(txtTas.Text), "#0.0000")
    End Sub
#End Region

#Region "Base de datos"
    Private Sub Leer_Iva()
        bolExisteIva = False
        ' Fields are cleared before the query so a missing key or a failed read leaves an empty
        ' form.
        txtTas.Text = "" : cmbDiot.SelectedIndex = 0 : txtDesc.Text = ""
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = @Cve"
            cmdIva = New SqlCommand(strIva, cnnBDOpe)
            cmdIva.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            darIva = cmdIva.ExecuteReader
            If darIva.Read() Then
                ' Por posición, como Leer_Iva de frmCom_Compras; un tipo DIOT nulo vale "0".
                If Not darIva.IsDBNull(1) Then txtTas.Text = Format(CDec(darIva(1)), "#0.0000")
                ' ToString of a NULL gives "", which matches no item, so the combo keeps the index
                ' 0 set above; otherwise the item whose first character equals the stored value is
                ' selected.
                Dim strDiot As String = darIva(2).ToString.Trim
                For intI As Integer = 0 To cmbDiot.Items.Count - 1
                    If Mid(cmbDiot.Items(intI).ToString, 1, 1) = strDiot Then cmbDiot.SelectedIndex = intI
                Next
                txtDesc.Text = darIva(3).ToString.Trim
                bolExisteIva = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darIva IsNot Nothing Then darIva.Close()
            ' Each database method sets ConnectionString again before Open, which lets the same
            ' connection field serve every call after this Dispose.
            cmdIva.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Ejecuta strIva con los parámetros dados. Los errores llegan al que llama.
    ''' </summary>
    Private Sub Actualiza_datos(ByVal ParamArray prmDatos() As SqlParameter)
        ' There is no Catch: an error reaches Guardar or Borrar, whose handler shows it and skips
        ' Proceso_cancelar and Registra_seguridad, so the entries stay on screen and nothing is
        ' logged.
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdIva = New SqlCommand(strIva, cnnBDOpe)
            ' Parameter names passed in must match the placeholders in the current strIva.
            cmdIva.Parameters.AddRange(prmDatos)
            cmdIva.ExecuteNonQuery()
        Finally
            cmdIva.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resultado de strIva (un SELECT COUNT(*) con @Cve) para la clave en pantalla.
    ''' </summary>
    Private Function Cuenta_registros() As Integer
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdIva = New SqlCommand(strIva, cnnBDOpe)
            cmdIva.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            ' The COUNT query always returns exactly one row, so the scalar is never empty.
            Return CInt(cmdIva.ExecuteScalar)
        Finally
            cmdIva.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Un texto vacío se graba como NULL.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        ' Blank or whitespace-only text becomes DBNull, e.g. "  " is stored as NULL.
        If strValor.Trim = "" Then Return DBNull.Value
        Return strValor.Trim
    End Function
#End Region

#Region "Barra de herramientas"
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        If txtCve.Text.Trim = "" Then
            MessageBox.Show("Capture la clave de la tabla de iva.", "Aviso!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCve.Focus() : Exit Sub
        End If
        If Not IsNumeric(txtTas.Text) Then
            ErrorProv.SetError(txtTas, "Sólo números") : txtTas.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtTas, "")
        ' Rounded to the four decimals kept by the table, e.g. 16.123456 becomes 16.1235.
        Dim decTas As Decimal = Math.Round(CDec(txtTas.Text), 4)
        Try
            If bolExisteIva Then
                strIva = "UPDATE OpeIva SET OpeIva_Por = @Por, OpeIva_Dot = @Dot, OpeIva_Des = @Des WHERE OpeIva_Clave = @Cve"
                ' strTipo and strActividad are set here for Registra_seguridad, which is called
                ' only after the write succeeds.
                strTipo = "M" : strActividad = "Modificación: Tabla de iva, "
            Else
                strIva = "INSERT INTO OpeIva (OpeIva_Clave, OpeIva_Por, OpeIva_Dot, OpeIva_Des) VALUES (@Cve, @Por, @Dot, @Des)"
                strTipo = "A" : strActividad = "Alta: Tabla de iva, "
            End If
            ' For key 1, rate 16 and a DIOT item starting with 0, the text ends in "1, 16.0000, "
            ' followed by the full item text.
            strActividad = strActividad & txtCve.Text.Trim & ", " & Format(decTas, "#0.0000") & ", " & cmbDiot.Text
            ' @Dot stores only the first character of the chosen DIOT item, the same character
            ' Leer_Iva matches on when reading back.
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim), New SqlParameter("@Por", decTas), _
                            New SqlParameter("@Dot", Mid(cmbDiot.Text, 1, 1)), New SqlParameter("@Des", ValorParametro(txtDesc.Text)))
            Proceso_cancelar()
            Registra_seguridad() : Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        ' Only a record loaded by Leer_Iva can be deleted; a new, unsaved key does nothing.
        If Not bolExisteIva Then Exit Sub
        Try
            ' One @Cve parameter serves both subqueries; their sum is above zero when any insumo
            ' or document uses this key.
            strIva = "SELECT (SELECT COUNT(*) FROM OpeIns WHERE OpeIns_Iva = @Cve) + (SELECT COUNT(*) FROM OpeDoc WHERE OpeDoc_Tiv = @Cve)"
            ' The relation check runs before the confirmation prompt, so the user is not asked
            ' about a deletion that would be refused.
            If Cuenta_registros() > 0 Then
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then Exit Sub
            strIva = "DELETE FROM OpeIva WHERE OpeIva_Clave = @Cve"
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim))
            ' Built after the delete but before Proceso_cancelar, since it reads txtCve and
            ' txtTas, which that call empties.
            strTipo = "B" : strActividad = "Borrado: Tabla de iva, " & txtCve.Text.Trim & ", " & txtTas.Text.Trim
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

    ''' <summary>
    ''' Returns the form to key entry; txtCve is enabled before Focus because a disabled control
    ''' cannot take focus.
    ''' </summary>
    Private Sub Proceso_cancelar()
        bolExisteIva = False
        txtTas.Text = "" : cmbDiot.SelectedIndex = 0 : txtDesc.Text = "" : ErrorProv.SetError(txtTas, "")
        GroupBox2.Enabled = False
        txtCve.Enabled = True : txtCve.Text = "" : txtCve.Focus()
    End Sub
#End Region

End Class
