''' <summary>
''' Alta, cambio y baja de zonas (OpeZon: clave, descripción, cuenta contable, nombre de la cuenta y
''' tabla de iva, en ese orden, que frmCom_ManModCom.Leer_Zona lee por posición para la póliza de
''' compras). Al completar la clave se lee la zona: si existe, Guardar la modifica; si no, la da de
''' alta. Una zona usada en la tabla de aplicación contable (OpeTrc_Zon) o asignada a proveedores no
''' se puede borrar. Imprimir exhibe el catálogo de zonas (modRep 51, cyrZonas).
''' </summary>
Public Class frmCom_AltaZona

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    ''' <summary>
    ''' Connection to the accounting database (modstrcnnBDCnt), used only by Leer_Cuenta; cnnBDOpe
    ''' serves every other query of the form.
    ''' </summary>
    Private cnnBDCnt As New SqlConnection()
    ''' <summary>
    ''' cmdZon and darZon are shared by the database methods; each method assigns a new command to
    ''' cmdZon and disposes it in its Finally block.
    ''' </summary>
    Private cmdZon As New SqlCommand()
    Private darZon As SqlDataReader
    ''' <summary>
    ''' Holds the SQL text that Actualiza_datos and Cuenta_registros run, so callers must assign it
    ''' immediately before calling them.
    ''' </summary>
    Private strZon As String
    ''' <summary>
    ''' True only after Leer_Zona found the key in OpeZon; Guardar then runs UPDATE instead of
    ''' INSERT, and Borrar does nothing while it is False. Proceso_cancelar and each new Leer_Zona
    ''' reset it.
    ''' </summary>
    Private bolExisteZon As Boolean

    Private Sub frmCom_AltaZona_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starts with the key field enabled and the data group disabled.
        Proceso_cancelar()
    End Sub

#Region "Clave"
    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Sólo números y teclas de control.
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        ' Enter rellena con ceros a la izquierda ("1" -> "001"); al completar la longitud
        ' TextChanged lee la zona.
        If e.KeyCode = Keys.Enter And Len(txtCve.Text) > 0 Then
            txtCve.Text = StrDup(txtCve.MaxLength - Len(txtCve.Text), "0") & txtCve.Text
        End If
    End Sub
    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        ' Fires for typed digits as well as for the Enter padding, so a key typed to its full
        ' length is read without pressing Enter.
        If Len(txtCve.Text) = txtCve.MaxLength Then Proceso_clave()
    End Sub
    Private Sub Proceso_clave()
        Leer_Zona()
        ' The key is locked once read, so Guardar and Borrar act on the zone that was loaded; only
        ' Proceso_cancelar (Nuevo, or after saving or deleting) enables it again.
        txtCve.Enabled = False : GroupBox2.Enabled = True
        txtDesc.Focus()
    End Sub
#End Region

#Region "Cuenta contable y tabla de iva"
    Private Sub txtCta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCta.KeyPress
        ' Spaces are allowed because the account is stored in blocks of four digits separated by
        ' spaces.
        If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = " "c Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtCta_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCta.Leave
        ' Runs on every exit from the field, so typing the digits without spaces is enough;
        ' Leer_Cuenta regroups them and shows the account name.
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
            ' Regroups the chosen key and fills lblCta with its name from CntCat.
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
        ' Spaces are removed first, so "11000001" and "1100 00 01" regroup the same way.
        Dim strDig As String = txtCta.Text.Replace(" ", "")
        Dim strCta As String = ""
        Dim darCnt As SqlDataReader = Nothing
        lblCta.Text = ""
        ' Groups of four from the left; a length not divisible by four leaves a short last group,
        ' e.g. "110000010" becomes "1100 0001 0", which is then looked up as is.
        For intI As Integer = 1 To Len(strDig) Step 4
            strCta = strCta & IIf(strCta = "", "", " ") & Mid(strDig, intI, 4)
        Next
        txtCta.Text = strCta
        ' An empty account skips the query and leaves lblCta empty, and Guardar then saves both as
        ' NULL.
        If strCta = "" Then Return True
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdZon = New SqlCommand("SELECT * FROM CntCat WHERE CntCat_Clave = @Cta", cnnBDCnt)
            cmdZon.Parameters.AddWithValue("@Cta", strCta)
            darCnt = cmdZon.ExecuteReader
            If darCnt.Read() Then
                lblCta.Text = darCnt(1).ToString.Trim
                ' Finally still closes the reader and the connection before this value is
                ' returned.
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darCnt IsNot Nothing Then darCnt.Close()
            cmdZon.Dispose() : cnnBDCnt.Close() : cnnBDCnt.Dispose()
        End Try
        Return False
    End Function

    Private Sub txtIva_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIva.KeyPress
        If Not (Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar)) Then e.Handled = True
    End Sub
    Private Sub txtIva_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIva.TextChanged
        ' Fires on each keystroke and also when Leer_Zona or Proceso_cancelar set the text, so
        ' lblIva follows whatever key is in the box.
        Leer_Iva()
    End Sub
    ''' <summary>
    ''' Exhibe la tasa de la tabla de iva en lblIva. Falso si la tabla capturada no existe; vacía es
    ''' válida (la póliza la toma como "0").
    ''' </summary>
    Private Function Leer_Iva() As Boolean
        lblIva.Text = ""
        If txtIva.Text.Trim = "" Then Return True
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdZon = New SqlCommand("SELECT * FROM OpeIva WHERE OpeIva_Clave = @Cve", cnnBDOpe)
            cmdZon.Parameters.AddWithValue("@Cve", txtIva.Text.Trim)
            darZon = cmdZon.ExecuteReader
            If darZon.Read() Then
                ' Column 1 is the rate; e.g. 16 shows as "16.0000 %". A NULL rate still counts as
                ' an existing table, with lblIva left empty.
                If Not darZon.IsDBNull(1) Then lblIva.Text = Format(CDec(darZon(1)), "#0.0000") & " %"
                Return True
            End If
        Catch ex As Exception
            ' Errors end in Return False, so Guardar rejects the table.
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darZon IsNot Nothing Then darZon.Close()
            cmdZon.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
        Return False
    End Function
#End Region

#Region "Base de datos"
    Private Sub Leer_Zona()
        bolExisteZon = False
        ' The previous data is cleared first, so a key not in OpeZon leaves an empty form for a
        ' new zone with bolExisteZon False.
        txtDesc.Text = "" : txtCta.Text = "" : lblCta.Text = "" : txtIva.Text = ""
        Dim strIva As String = ""
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strZon = "SELECT * FROM OpeZon WHERE OpeZon_Cve = @Cve"
            cmdZon = New SqlCommand(strZon, cnnBDOpe)
            cmdZon.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            darZon = cmdZon.ExecuteReader
            If darZon.Read() Then
                ' Por posición, como frmCom_ManModCom.Leer_Zona.
                txtDesc.Text = darZon(1).ToString.Trim
                txtCta.Text = darZon(2).ToString.Trim
                lblCta.Text = darZon(3).ToString.Trim
                strIva = darZon(4).ToString.Trim
                ' Only a row actually read marks the zone as existing.
                bolExisteZon = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darZon IsNot Nothing Then darZon.Close()
            cmdZon.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
        ' Con la conexión ya cerrada, porque TextChanged lee OpeIva.
        txtIva.Text = strIva
    End Sub
    ''' <summary>
    ''' Ejecuta strZon con los parámetros dados. Los errores llegan al que llama.
    ''' </summary>
    Private Sub Actualiza_datos(ByVal ParamArray prmDatos() As SqlParameter)
        ' Parameters come from the caller: Guardar passes @Cve, @Des, @Cta, @Nom and @Iva, and
        ' Borrar passes only @Cve.
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdZon = New SqlCommand(strZon, cnnBDOpe)
            cmdZon.Parameters.AddRange(prmDatos)
            ' With no Catch here, an error skips the clearing and the security log in the caller,
            ' which shows the message from its own Catch.
            cmdZon.ExecuteNonQuery()
        Finally
            cmdZon.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resultado de strZon (un SELECT COUNT(*) con @Cve) para la clave en pantalla.
    ''' </summary>
    Private Function Cuenta_registros() As Integer
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdZon = New SqlCommand(strZon, cnnBDOpe)
            cmdZon.Parameters.AddWithValue("@Cve", txtCve.Text.Trim)
            ' ExecuteScalar returns the single value of the SELECT; in Borrar that is the sum of
            ' both counts.
            Return CInt(cmdZon.ExecuteScalar)
        Finally
            cmdZon.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Un texto vacío se graba como NULL.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        ' e.g. "   " and "" both become DBNull.Value; any other text is saved trimmed.
        If strValor.Trim = "" Then Return DBNull.Value
        Return strValor.Trim
    End Function
#End Region

#Region "Barra de herramientas"
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' Checks run in the order key, description, account, iva table; the first failure focuses
        ' its field and nothing is written.
        If txtCve.Text.Trim = "" Then
            MessageBox.Show("Capture la clave de la zona.", "Aviso!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCve.Focus() : Exit Sub
        End If
        If txtDesc.Text.Trim = "" Then
            ErrorProv.SetError(txtDesc, "Este campo requiere información") : txtDesc.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtDesc, "")
        ' Called again instead of trusting the last Leave, so lblCta holds the catalog name that
        ' is saved as OpeZon_CtaNom.
        If Not Leer_Cuenta() Then
            MessageBox.Show("No existe la cuenta contable " & txtCta.Text, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtCta.Focus() : Exit Sub
        End If
        If Not Leer_Iva() Then
            MessageBox.Show("No existe la tabla de iva " & txtIva.Text, "Aviso!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtIva.Focus() : Exit Sub
        End If
        Try
            ' The mode comes from the last Leer_Zona on this key.
            If bolExisteZon Then
                strZon = "UPDATE OpeZon SET OpeZon_Des = @Des, OpeZon_Cta = @Cta, OpeZon_CtaNom = @Nom, OpeZon_Iva = @Iva WHERE OpeZon_Cve = @Cve"
                strTipo = "M" : strActividad = "Modificación: Zona, "
            Else
                strZon = "INSERT INTO OpeZon (OpeZon_Cve, OpeZon_Des, OpeZon_Cta, OpeZon_CtaNom, OpeZon_Iva) VALUES (@Cve, @Des, @Cta, @Nom, @Iva)"
                strTipo = "A" : strActividad = "Alta: Zona, "
            End If
            ' Built before Proceso_cancelar clears txtDesc, because Registra_seguridad runs
            ' afterwards and reads strTipo and strActividad.
            strActividad = strActividad & txtCve.Text.Trim & ", " & txtDesc.Text.Trim
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim), New SqlParameter("@Des", txtDesc.Text.Trim), _
                            New SqlParameter("@Cta", ValorParametro(txtCta.Text)), New SqlParameter("@Nom", ValorParametro(lblCta.Text)), _
                            New SqlParameter("@Iva", ValorParametro(txtIva.Text)))
            ' Reached only if the write succeeded; after a failed write the data stays on screen
            ' for correction and nothing is logged.
            Proceso_cancelar()
            Registra_seguridad() : Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        ' There is nothing to delete until an existing zone has been read.
        If Not bolExisteZon Then Exit Sub
        Try
            ' One scalar for both references: e.g. 2 rows in OpeTrc and 0 in OpePrv give 2, which
            ' blocks the deletion.
            strZon = "SELECT (SELECT COUNT(*) FROM OpeTrc WHERE OpeTrc_Zon = @Cve) + (SELECT COUNT(*) FROM OpePrv WHERE OpePrv_Zon = @Cve)"
            ' A total of zero is required before the confirmation is even asked.
            If Cuenta_registros() > 0 Then
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then Exit Sub
            ' strZon is replaced here because it still holds the count query run just above.
            strZon = "DELETE FROM OpeZon WHERE OpeZon_Cve = @Cve"
            Actualiza_datos(New SqlParameter("@Cve", txtCve.Text.Trim))
            ' Captured before Proceso_cancelar clears the description.
            strTipo = "B" : strActividad = "Borrado: Zona, " & txtCve.Text.Trim & ", " & txtDesc.Text.Trim
            Proceso_cancelar()
            Registra_seguridad() : Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' El reporte recibe todas las zonas por modDataView.
        Dim dapZon As New SqlDataAdapter()
        Dim datZon As New DataTable("tblZon")
        Cursor.Current = Cursors.WaitCursor
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            dapZon.SelectCommand = New SqlCommand("SELECT * FROM OpeZon ORDER BY OpeZon_Cve", cnnBDOpe)
            dapZon.Fill(datZon)
            ' Closed before the report dialog opens, so the connection is not held while the
            ' report is shown; closing again in Finally is allowed for a closed SqlConnection.
            cnnBDOpe.Close()
            ' frmCom_ImpReportes takes its rows, report number and filter text from these globals,
            ' so they must be set before ShowDialog.
            modDataView = datZon.DefaultView
            modRep = 51
            modFiltros = ""
            Dim frm As New frmCom_ImpReportes
            frm.ShowDialog()
            ' Logged after the report dialog closes; an error before this point skips the log.
            strTipo = "R" : strActividad = "Reporte: Catálogo de zonas"
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapZon.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        ' Discards unsaved changes without asking and returns to key entry.
        Proceso_cancelar()
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Me.Close()
    End Sub

    Private Sub Proceso_cancelar()
        bolExisteZon = False
        ' Emptying txtIva also triggers Leer_Iva, which returns True without querying.
        txtDesc.Text = "" : txtCta.Text = "" : lblCta.Text = "" : txtIva.Text = "" : lblIva.Text = ""
        ErrorProv.SetError(txtDesc, "") : ErrorProv.SetError(txtCta, "")
        GroupBox2.Enabled = False
        ' The key is cleared last, and an empty key is shorter than MaxLength, so TextChanged does
        ' not read a zone.
        txtCve.Enabled = True : txtCve.Text = "" : txtCve.Focus()
    End Sub
#End Region

End Class
