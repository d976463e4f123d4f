''' <summary>
''' Alta, cambio y baja de selecciones. Con modAc = 0 trabaja sobre OpeSel (clave, descripción,
''' cuenta contable y su nombre); con modAc = 2 sobre OpeAcc, los grupos numéricos de la póliza de
''' compras (OpeTrc_Sel y posiciones del vector de selección de OpeIns). La clave es la posición
''' 1-100 del vector, con tres dígitos ("005").
''' </summary>
Public Class frmCom_AltaSel2

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    Private cnnBDCnt As New SqlConnection()
    Private cmdOpe As New SqlCommand()
    Private darOpe As SqlDataReader

    ''' <summary>
    ''' Copy of modAc taken at load. A value of 2 selects the OpeAcc groups, and any other value
    ''' selects the OpeSel selections.
    ''' </summary>
    Private intAc As Integer
    ''' <summary>
    ''' Table name used only by Proceso_borrar, which also builds the key column from it, for
    ''' example OpeSel_Clave.
    ''' </summary>
    Private strTabla As String
    ''' <summary>
    ''' Set by Leer_Sel when the key was found and cleared by Proceso_cancelar. It chooses between
    ''' UPDATE and INSERT and enables the delete button.
    ''' </summary>
    Private bolExisteSel As Boolean

    Private Sub frmCom_AltaSel2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' El menú asigna modAc después de crear la forma, por eso se lee aquí y no en el constructor.
        intAc = modAc
        ' Mode 2 hides the account frame because OpeAcc rows carry no account. The account checks
        ' and columns are skipped throughout for that mode.
        If intAc = 2 Then
            strTabla = "OpeAcc"
            Me.Text = "Sistema de Compras - Grupos para Póliza de Compras"
            fraCta.Visible = False
        Else
            strTabla = "OpeSel"
            Me.Text = "Sistema de Compras - Selecciones"
        End If
        ' Starts with a cleared form where only the key box is enabled.
        Proceso_cancelar()
    End Sub

#Region "Lectura"
    Private Sub Leer_Sel()
        ' Reset before the query, so a key that is not found, or a failed read, leaves the record
        ' to be saved as an insert.
        bolExisteSel = False
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            If intAc = 2 Then
                ' Selecting NULL as a second column lets both modes read columns 0 and 1 the same
                ' way. DBNull.ToString gives an empty account, so Leer_Cuenta is skipped below.
                cmdOpe = New SqlCommand("SELECT OpeAcc_Desc, NULL FROM OpeAcc WHERE OpeAcc_Clave = @Cve", cnnBDOpe)
            Else
                cmdOpe = New SqlCommand("SELECT OpeSel_Desc, OpeSel_Cta FROM OpeSel WHERE OpeSel_Clave = @Cve", cnnBDOpe)
            End If
            ' The key is matched as padded text, for example "005", as Proceso_clave left it.
            cmdOpe.Parameters.AddWithValue("@Cve", txtCve.Text)
            darOpe = cmdOpe.ExecuteReader
            If darOpe.Read Then
                txtDes.Text = darOpe(0).ToString.Trim
                txtCta.Text = darOpe(1).ToString.Trim
                bolExisteSel = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darOpe IsNot Nothing Then darOpe.Close()
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        ' Runs after the connection is closed because Leer_Cuenta reuses the shared command and
        ' reader fields. It reformats the account and fills its name label.
        If txtCta.Text <> "" Then Leer_Cuenta()
    End Sub

    ''' <summary>
    ''' Busca la cuenta en el catálogo de cuentas de BDCnt; deja su nombre en lblNomCta ("" si no
    ''' existe).
    ''' </summary>
    Private Function Leer_Cuenta() As Boolean
        ' Cleared first, so an account that is not found, or an error, leaves no stale name on
        ' screen.
        lblNomCta.Text = ""
        ' Regroups the typed digits into blocks of four before the lookup, so the text matches the
        ' spaced catalog key.
        txtCta.Text = Formato_Cuenta(txtCta.Text)
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdOpe = New SqlCommand("SELECT * FROM CntCat WHERE CntCat_Clave = @Cta", cnnBDCnt)
            cmdOpe.Parameters.AddWithValue("@Cta", txtCta.Text.Trim)
            darOpe = cmdOpe.ExecuteReader
            If darOpe.Read Then
                ' Takes column 1 of CntCat as the account name, which depends on the column order
                ' returned by SELECT *.
                lblNomCta.Text = darOpe(1).ToString.Trim
                ' Returning inside Try still runs Finally, which closes the reader and the
                ' connection.
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darOpe IsNot Nothing Then darOpe.Close()
            cmdOpe.Dispose()
            cnnBDCnt.Close()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Acepta la cuenta con o sin espacios: "1100000100020003" queda "1100 0001 0002 0003".
    ''' </summary>
    Private Function Formato_Cuenta(ByVal strCta As String) As String
        ' The loop visits positions 1, 5, 9 and 13. "12345" gives "1234 5", and an empty input
        ' skips the loop and returns "".
        Dim strDig As String = Replace(strCta, " ", "")
        Dim strRes As String = ""
        For intI As Integer = 1 To Len(strDig) Step 4
            strRes &= If(strRes = "", "", " ") & Mid(strDig, intI, 4)
        Next
        Return strRes
    End Function
#End Region

#Region "Grabar y borrar"
    ''' <summary>
    ''' Opens the connection, runs one parameterized statement and returns the first column of the
    ''' first row. Proceso_borrar uses it for COUNT(*). It has no Catch, so errors reach the
    ''' caller's handler after the connection is closed.
    ''' </summary>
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
        ' Checks run in order: key, then description, then account. The first failure marks its
        ' field and stops the save.
        If Not ValidaClave() Then Exit Sub
        If txtDes.Text.Trim = "" Then
            ErrorProv.SetError(txtDes, "Este campo requiere información") : txtDes.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtDes, "")
        ' The account is validated only outside mode 2 and only when one was typed. Leer_Cuenta
        ' also refreshes lblNomCta, whose text is saved as the account name.
        If intAc <> 2 AndAlso txtCta.Text.Trim <> "" AndAlso Not Leer_Cuenta() Then
            ErrorProv.SetError(txtCta, "No existe la cuenta contable") : txtCta.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtCta, "")

        ' An empty account is stored as NULL for both the account and its name, never as an empty
        ' string.
        Dim objCta As Object = If(txtCta.Text.Trim = "", CObj(DBNull.Value), CObj(txtCta.Text.Trim))
        Dim objNom As Object = If(txtCta.Text.Trim = "", CObj(DBNull.Value), CObj(lblNomCta.Text))
        Try
            If intAc = 2 Then
                ' The choice between UPDATE and INSERT comes from the last Leer_Sel for this key.
                If bolExisteSel Then
                    Ejecuta("UPDATE OpeAcc SET OpeAcc_Desc = @Des WHERE OpeAcc_Clave = @Cve", New SqlParameter("@Des", txtDes.Text.Trim), New SqlParameter("@Cve", txtCve.Text))
                Else
                    Ejecuta("INSERT INTO OpeAcc (OpeAcc_Clave, OpeAcc_Desc) VALUES (@Cve, @Des)", New SqlParameter("@Cve", txtCve.Text), New SqlParameter("@Des", txtDes.Text.Trim))
                End If
            Else
                If bolExisteSel Then
                    Ejecuta("UPDATE OpeSel SET OpeSel_Desc = @Des, OpeSel_Cta = @Cta, OpeSel_CtaNom = @Nom WHERE OpeSel_Clave = @Cve", New SqlParameter("@Des", txtDes.Text.Trim), New SqlParameter("@Cta", objCta), New SqlParameter("@Nom", objNom), New SqlParameter("@Cve", txtCve.Text))
                Else
                    Ejecuta("INSERT INTO OpeSel (OpeSel_Clave, OpeSel_Desc, OpeSel_Cta, OpeSel_CtaNom) VALUES (@Cve, @Des, @Cta, @Nom)", New SqlParameter("@Cve", txtCve.Text), New SqlParameter("@Des", txtDes.Text.Trim), New SqlParameter("@Cta", objCta), New SqlParameter("@Nom", objNom))
                End If
            End If
            ' strTipo and strActividad are read by Registra_seguridad. They are set only after the
            ' write succeeds, because an exception jumps to Catch. Example: "Alta: Selección, 005,
            ' Papelería".
            strTipo = If(bolExisteSel, "M", "A")
            strActividad = If(bolExisteSel, "Modificación: ", "Alta: ") & If(intAc = 2, "Grupo para póliza, ", "Selección, ") & txtCve.Text & ", " & txtDes.Text.Trim
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs after success and after error alike, so the form always returns to key entry.
        Proceso_cancelar()
    End Sub

    ''' <summary>
    ''' Una selección en uso (marcada en el vector de algún insumo o proveedor) o un grupo que usa
    ''' la tabla de aplicación contable (OpeTrc) no se borra.
    ''' </summary>
    Private Sub Proceso_borrar()
        ' Only a record that was read from the database can be deleted.
        If Not bolExisteSel Then Exit Sub
        If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then Exit Sub
        Try
            Dim intUso As Integer
            If intAc = 2 Then
                ' A group is in use while any OpeTrc row refers to its key text.
                intUso = CInt(Ejecuta("SELECT COUNT(*) FROM OpeTrc WHERE OpeTrc_Sel = @Cve", New SqlParameter("@Cve", txtCve.Text)))
            Else
                ' The key is a position in the selection strings. For "005", Val gives 5, and the
                ' query adds the OpeIns and OpePrv rows whose 5th character is '1'.
                intUso = CInt(Ejecuta("SELECT (SELECT COUNT(*) FROM OpeIns WHERE SUBSTRING(OpeIns_Sel, @Pos, 1) = '1') + (SELECT COUNT(*) FROM OpePrv WHERE SUBSTRING(OpePrv_Sel, @Pos, 1) = '1')", New SqlParameter("@Pos", CInt(Val(txtCve.Text)))))
            End If
            If intUso > 0 Then
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' Any usage count above zero has already exited, so only unused records reach the
            ' DELETE.
            Ejecuta("DELETE FROM " & strTabla & " WHERE " & strTabla & "_Clave = @Cve", New SqlParameter("@Cve", txtCve.Text))
            strTipo = "B"
            strActividad = "Borrado: " & If(intAc = 2, "Grupo para póliza, ", "Selección, ") & txtCve.Text & ", " & txtDes.Text.Trim
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Proceso_cancelar()
    End Sub

    Private Sub Proceso_cancelar()
        ' Clears the inputs, the error marks and the found flag. Only the key box stays enabled,
        ' until Proceso_clave accepts a key.
        txtCve.Text = "" : txtDes.Text = "" : txtCta.Text = "" : lblNomCta.Text = ""
        ErrorProv.SetError(txtCve, "") : ErrorProv.SetError(txtDes, "") : ErrorProv.SetError(txtCta, "")
        bolExisteSel = False
        txtCve.Enabled = True : txtDes.Enabled = False : fraCta.Enabled = False
        GuardarToolStripButton.Enabled = False : BorrarToolStripButton.Enabled = False
        txtCve.Focus()
    End Sub

    ''' <summary>
    ''' La clave es una posición del vector de 100 selecciones: de 001 a 100.
    ''' </summary>
    Private Function ValidaClave() As Boolean
        If txtCve.Text.Trim = "" Then
            ErrorProv.SetError(txtCve, "Este campo requiere información") : txtCve.Focus() : Return False
        End If
        ' Val turns the text into a number. "000" gives 0 and "101" gives 101, so both are
        ' rejected, while "001" to "100" pass.
        If Val(txtCve.Text) < 1 Or Val(txtCve.Text) > 100 Then
            ErrorProv.SetError(txtCve, "La clave debe estar entre 001 y 100") : txtCve.Focus() : Return False
        End If
        ErrorProv.SetError(txtCve, "")
        Return True
    End Function

    Private Sub Proceso_clave()
        ' Left-pads with zeros to three characters: "5" becomes "005" and "12" becomes "012".
        txtCve.Text = StrDup(3 - Len(txtCve.Text), "0") & txtCve.Text
        If Not ValidaClave() Then Exit Sub
        ' After the read, editing is enabled whether the key was found or not. Delete stays
        ' enabled only for an existing record.
        Leer_Sel()
        txtCve.Enabled = False : txtDes.Enabled = True : fraCta.Enabled = True
        GuardarToolStripButton.Enabled = True : BorrarToolStripButton.Enabled = bolExisteSel
        txtDes.Focus()
    End Sub
#End Region

#Region "Eventos"
    Private Sub txtCve_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        ' Enter on an empty key box is ignored.
        If e.KeyCode = Keys.Enter AndAlso Len(txtCve.Text) > 0 Then Proceso_clave()
    End Sub

    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Allows only digits and control keys such as Backspace. The Enter character is swallowed
        ' here because KeyDown already handles Enter.
        If Not (Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar)) Or e.KeyChar = Chr(13) Then e.Handled = True
    End Sub

    Private Sub txtCta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCta.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty account is accepted without a lookup. Otherwise Leer_Cuenta reformats the
            ' box and decides the error mark.
            If txtCta.Text.Trim = "" OrElse Leer_Cuenta() Then
                ErrorProv.SetError(txtCta, "")
            Else
                ErrorProv.SetError(txtCta, "No existe la cuenta contable")
            End If
        End If
    End Sub

    Private Sub mnuConSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConSel.Click
        ' La consulta lee modAc (ya fijado por el menú) y devuelve la clave en modClaveSel.
        modStaRep = 0
        Dim frm As New frmCom_ConsultaSelecciones
        frm.ShowDialog()
        If modClaveSel = "" Then txtCve.Focus() : Exit Sub
        ' Clears any edit in progress before loading the key that was picked in the query.
        Proceso_cancelar()
        txtCve.Text = modClaveSel
        ' Goes through the same padding, validation and read as a key typed by hand.
        Proceso_clave()
    End Sub

    Private Sub mnuConCta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConCta.Click
        ' El catálogo de cuentas devuelve la cuenta con espacios en modClaveCnt ("" = no se eligió).
        Dim frm As New frmCom_CatCtaDesMay
        frm.ShowDialog()
        ' An empty result means nothing was chosen, so the current values stay.
        If modClaveCnt = "" Then txtCta.Focus() : Exit Sub
        txtCta.Text = modClaveCnt
        ' Fills the account name. It also rewrites the account text, which is harmless when the
        ' catalog already returns it spaced.
        Leer_Cuenta()
        ErrorProv.SetError(txtCta, "")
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
