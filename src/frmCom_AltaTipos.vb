' Lets the user find an operation type in the OpeTip table by its key, edit its description and
' link it to an accounting account of up to four segments. The account is checked against a
' separate accounting database, and the change is saved with an UPDATE plus an audit entry. Typing
' the key to full length loads the row and splits its stored account into four boxes. Each box,
' once full, looks up the name for its level, and Enter on an empty box runs Verifica_Cc to check
' that the account exists and has no sub-accounts. Handlers share state through form fields
' (strCtaContab, strDesc, the bolExiste flags) and module variables such as modClaveTip and
' modClaveCnt, which the lookup dialogs fill. Each database routine opens its connection, runs one
' statement built with PreparaStr, and closes and disposes the connection in Finally.
#Region "Imports"
Imports System.Data
Imports System.Data.SqlClient
Imports ClassActualizaSeeker
#End Region


Public Class frmCom_AltaTipos
    Inherits System.Windows.Forms.Form

    Private claExhibeLogo As New claseExhibeLogo

#Region "Campos"
    ' Definición de campos
    Dim cnnBDCntNomCta As New SqlConnection
    ''' <summary>
    ''' A multiple declaration with As New gives each name its own SqlConnection: cnnBDOpe for
    ''' OpeTip, cnnBDCnt for catalog and parameter reads, cnnBDCnt2 for the sub-account check in
    ''' Leer_NivelInf.
    ''' </summary>
    Dim cnnBDOpe, cnnBDCnt, cnnBDCnt2 As New SqlConnection
    Dim dapTip As New SqlDataAdapter
    Dim cmdTip As New SqlCommand
    Dim darTip As SqlDataReader
    Dim dasTip As New DataSet
    Dim davTip As New DataView
    Dim datTip As New DataTable
    Dim strTip As String
    Dim dapCnt As New SqlDataAdapter
    Dim darCnt As SqlDataReader
    Dim cmdCnt As New SqlCommand
    Dim dapCuenta As New SqlDataAdapter
    Dim cmdCuenta As New SqlCommand
    Dim darCuenta As SqlDataReader
    Dim strCuenta As String
    Dim dapNivInf As New SqlDataAdapter
    Dim cmdNivInf As New SqlCommand
    Dim darNivInf As SqlDataReader
    Dim strNivInf As String
    Dim cmdNomCta As New SqlCommand
    Dim strDatos As String
    Dim cmdDatos As New SqlCommand
    Dim dr1, dr2 As DataRow
    ''' <summary>
    ''' Each flag is reset at the start of the reader that sets it, so its value always reflects the
    ''' last query run, not an earlier one.
    ''' </summary>
    Dim bolExisteTip, bolExisteRegistro, bolExisteCnt, bolExisteNivInf As Boolean
    Dim intMensaje As Integer, Respuesta As Object
    Dim bolError As Boolean
    Dim strTemporal As String
    ''' <summary>
    ''' Eleven slots (0 to 10); Msg_Error fills 0 to 7 at load.
    ''' </summary>
    Dim MsgErr(10) As String
    Dim intI, intJ As Integer
    ''' <summary>
    ''' strCtaContab holds the account key with single spaces between segments, e.g. "0001 0002 0003
    ''' 0004". Every handler reads and overwrites it, so its value depends on which handler ran
    ''' last.
    ''' </summary>
    Dim staCnx, strPrm, strCtaContab, strCtaM123, strDesc, strNomCta, strClave, strCtaContabAnt, strCveCnt As String
    ''' <summary>
    ''' Key of the CntPrm row that Leer_ParametrosCnt reads.
    ''' </summary>
    Dim strClaveCnt As String = "0001"
    Dim claRegSeg As New claseRegistraSeguridad
#End Region
#Region "intInicializa_pantalla"
    Private Sub frmPru_AltaGrupo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' modClaveTip is cleared here so that an empty value after the type lookup dialog means
        ' nothing was chosen. The combo is filled before the connection test.
        modClaveTip = "" : strTip = "" : Msg_Error() : Inicializar_camposTxt() : ActivarInactivar_campos(False) : Cargar_CmbTip()
        Conexion_a_Contabilidad()

        ' Index 0 is selected only when vwTipos gave at least one row.
        If cmbTip.Items.Count > 0 Then cmbTip.SelectedIndex = 0
        Dim cdLogoSierra As claseLogoSierra
        Dim cls As New claseResizeForm

        ' mWidht and mHeight are module values; the form is scaled first and then centered, so
        ' centering uses the new size.
        cls.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()

        cdLogoSierra = New claseLogoSierra
        cdLogoSierra.clase_ExhibeLogo()

        ' Logo and icon failures are swallowed so a missing image never stops the form from
        ' opening.
        Try
            PicLogo.Image = cdLogoSierra.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = cdLogoSierra.clase_icon
        Catch ex As Exception
        End Try

        txtCve.Focus()
    End Sub
    Private Sub frmPru_AltaGrupo_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Clears the entry fields once the form has closed.
        Inicializar_camposTxt()
        txtCve.Focus()
    End Sub
#End Region

#Region "intInicializar_camposTxt"
    ''' <summary>
    ''' lblDesc is cleared along with the boxes so no account name from the previous type remains
    ''' visible.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        txtCve.Text = "" : txtDesc.Text = ""
        ErrorProv.SetError(txtCve, "") : ErrorProv.SetError(txtDesc, "")

        txtCc1.Text = "" : txtCc2.Text = "" : txtCc3.Text = "" : txtCc4.Text = "" : lblDesc.Text = ""
        lblDesc.Text = ""
    End Sub
    ''' <summary>
    ''' txtCve is not touched here; callers enable it themselves, as Proceso_cancelar does.
    ''' </summary>
    Private Sub ActivarInactivar_campos(ByVal bolValor As Boolean)
        txtDesc.Enabled = bolValor : fraCta.Enabled = bolValor : GuardarToolStripButton.Enabled = bolValor : NuevoToolStripButton.Enabled = bolValor
    End Sub
#End Region

#Region "intEventos_dentro_de_la_pantalla"
    Private Sub txtCve_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCve.TextChanged
        ' The lookup fires only once the key reaches MaxLength, so partial keys never query the
        ' database. On success the key box locks and editing moves to the description and account.
        If Len(txtCve.Text) = txtCve.MaxLength Then
            Proceso_claveTip()
            If bolExisteTip = False Then
                txtCve.Enabled = True : txtDesc.Enabled = False : fraCta.Enabled = False
                ErrorProv.SetError(txtCve, "No existe el tipo.  Sólo de 0 a 4.")
                Beep() : txtCve.Focus()
            Else
                txtCve.Enabled = False : txtDesc.Enabled = True : fraCta.Enabled = True
                ErrorProv.SetError(txtCve, "") : txtDesc.Focus()
            End If
        End If
    End Sub
    Private Sub txtCve_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCve.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(txtCve.Text) <> 0 Then
                ' With a one-character key the repeat count is 1 - 1 = 0, so nothing is prefixed
                ' and the text stays as typed.
                txtCve.Text = StrDup(1 - Len(txtCve.Text), "0") & txtCve.Text
            Else
                txtCve.Focus()
            End If
        End If
    End Sub
    Private Sub txtCve_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCve.KeyPress
        ' Enter, Tab and Esc are marked handled so they add no character; KeyDown and KeyUp still
        ' see them. Char.IsNumber also accepts non-ASCII numeric characters, not only 0 to 9.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then : e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtDesc_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesc.KeyUp
        ' Up arrow or Esc in the description discards the edit and returns to the key box, same as
        ' Proceso_cancelar.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            Proceso_cancelar()
        End If
    End Sub

    Private Sub mnuConTip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConTip.Click
        Dim frmCom_ConsultaTipos As New frmCom_ConsultaTipos
        frmCom_ConsultaTipos.ShowDialog()
        ' The dialog reports its choice through modClaveTip. That variable is cleared only at
        ' load, so this handler acts on whatever value it holds after the dialog closes.
        If modClaveTip = "" Then
            txtCve.Focus()
        Else
            txtCve.Text = modClaveTip
            Proceso_claveTip()
            If bolExisteTip = False Then
                txtCve.Enabled = True : txtDesc.Enabled = False : fraCta.Enabled = False
                ErrorProv.SetError(txtCve, "No existe el tipo.  Sólo de 0 a 4.")
                Beep() : txtCve.Focus()
            Else
                txtCve.Enabled = False : txtDesc.Enabled = True : fraCta.Enabled = True
                ErrorProv.SetError(txtCve, "") : txtDesc.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc1.TextChanged
        ' At four digits, sp_NomMayor is asked for the name of the main account. A found name also
        ' enables the New button.
        If Len(txtCc1.Text) = txtCc1.MaxLength Then
            strCtaContab = txtCc1.Text
            strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
            Leer_NomCta()

            ' VB string comparison treats Nothing and "" as equal, so both "no row" and "empty
            ' name" go to the error branch.
            If strCtaM123 <> vbNullString Then
                lblDesc.Text = strCtaM123.Trim
                NuevoToolStripButton.Enabled = True
                txtCc2.Focus()
            Else
                MessageBox.Show("No existe la cuenta de mayor " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc1.SelectAll()
                txtCc1.Focus()
            End If
        End If
    End Sub
    Private Sub txtCc1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc1.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter moves on only with a complete four-digit first segment; otherwise focus stays
            ' in the box.
            If Len(txtCc1.Text) = 4 Then
                txtCc2.Focus()
            Else
                txtCc1.Focus()
            End If
        End If
    End Sub
    Private Sub txtCc1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc1.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then : e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtCc2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2.TextChanged
        If Len(txtCc2.Text) = txtCc2.MaxLength Then
            ' The lookup key is the first two segments joined by one space, e.g. "0001 0002",
            ' which is the form stored in the catalog.
            strCtaContab = txtCc1.Text & " " & txtCc2.Text
            strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
            Leer_NomCta()
            If strCtaM123 <> vbNullString Then
                lblDesc.Text = strCtaM123.Trim
                txtCc3.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Clearing the box before SelectAll leaves it empty for a new entry, unlike the
                ' first segment, which keeps its text selected.
                txtCc2.Text = ""
                txtCc2.SelectAll()
                txtCc2.Focus()
            End If
        End If
    End Sub
    Private Sub txtCc2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2.KeyDown
        Dim Tamano As Integer
        If e.KeyCode = Keys.Enter Then
            Tamano = Len(txtCc2.Text)
            Select Case Tamano
                Case 0
                    ' Enter on an empty second segment means the user picked a main account. It is
                    ' read only to get its name for the refusal message, and focus stays here.
                    strCtaContab = txtCc1.Text : Leer_CtaContab()
                    MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & Chr(13) & "La cuenta " & txtCc1.Text & " " & strDesc & Chr(13) & "es una cuenta de mayor. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtCc2.Focus()
                Case 1, 2, 3
                    ' Short entries are zero-padded on the left to four digits, e.g. "7" becomes
                    ' "0007". The padded text reaches full length, so its TextChanged lookup runs.
                    txtCc2.Text = StrDup(4 - Len(txtCc2.Text), "0") & txtCc2.Text
                Case txtCc2.MaxLength
                    txtCc3.Focus()
            End Select
        End If
    End Sub
    Private Sub txtCc2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc2.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then : e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtCc2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2.KeyUp
        ' Up arrow or Esc steps focus back one segment; the same pattern repeats for segments
        ' three and four.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc1.Focus()
        End If
    End Sub
    Private Sub txtCc2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2.GotFocus
        ' Prevents entering the second segment before the first.
        If Len(txtCc1.Text) = 0 Then
            txtCc1.Focus()
        End If
    End Sub

    Private Sub txtCc3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3.TextChanged
        If Len(txtCc3.Text) = txtCc3.MaxLength Then
            strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text
            strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
            Leer_NomCta()
            If strCtaM123 <> vbNullString Then
                lblDesc.Text = strCtaM123.Trim
                txtCc4.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc3.Text = ""
                txtCc3.SelectAll()
                txtCc3.Focus()
            End If
        End If
    End Sub
    Private Sub txtCc3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3.KeyDown
        Dim Tamano As Integer
        If e.KeyCode = Keys.Enter Then
            Tamano = Len(txtCc3.Text)
            Select Case Tamano
                Case 0
                    ' With the third segment empty and two full segments, strClave has 8
                    ' characters. Verifica_Cc then sets bolExisteNivInf from whether any
                    ' three-segment child exists, and bolExisteCnt from whether the two-segment
                    ' account itself exists.
                    Verifica_Cc()
                    If bolExisteNivInf = False Then
                        If Not bolExisteCnt Then
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtCc2.Text = ""
                            txtCc2.Focus()
                        End If
                    Else
                        ' A parent account with children is refused, because only last-level
                        ' accounts may take movements.
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtCc3.Focus()
                    End If
                Case 1, 2, 3
                    txtCc3.Text = StrDup(4 - Len(txtCc3.Text), "0") & txtCc3.Text
                Case txtCc3.MaxLength
                    txtCc4.Focus()
            End Select
        End If
    End Sub
    Private Sub txtCc3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc3.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then : e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtCc3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc2.Focus()
        End If
    End Sub
    Private Sub txtCc3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3.GotFocus
        ' Redirects focus to the first incomplete earlier segment. An incomplete first segment
        ' also clears segment two so it is retyped after the first.
        If Len(txtCc2.Text) = 0 Then
            If Len(txtCc1.Text) = 0 Then : txtCc1.Focus()
            ElseIf Len(txtCc1.Text) = 4 Then : txtCc2.Focus()
            Else : txtCc2.Text = "" : txtCc2.Focus()
            End If
        Else
            If Len(txtCc1.Text) = 4 Then : txtCc3.Focus()
            Else : txtCc2.Text = "" : txtCc2.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4.TextChanged
        If Len(txtCc4.Text) = txtCc4.MaxLength Then
            ' At the fourth segment the found name is also kept in strDesc, which the messages in
            ' Verifica_Cc callers show.
            strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text & " " & txtCc4.Text
            strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)
            Leer_NomCta()
            If strCtaM123 <> vbNullString Then
                lblDesc.Text = strCtaM123.Trim
                strDesc = strCtaM123.Trim
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc4.Text = ""
                txtCc4.SelectAll()
                txtCc4.Focus()
            End If
        End If
    End Sub
    Private Sub txtCc4_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4.KeyDown
        Dim Tamano As Integer
        If e.KeyCode = Keys.Enter Then
            Tamano = Len(txtCc4.Text)
            Select Case Tamano
                Case 0
                    ' With the fourth segment empty, strClave usually has 12 characters. The check
                    ' then looks for four-segment children of the three-segment account.
                    Verifica_Cc()
                    If bolExisteNivInf = False Then
                        If Not bolExisteCnt Then
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtCc4.Text = ""
                            txtCc4.Focus()
                        End If
                    Else
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtCc4.Focus()
                    End If
                Case 1, 2, 3
                    txtCc4.Text = StrDup(4 - Len(txtCc4.Text), "0") & txtCc4.Text
                Case txtCc4.MaxLength
                    ' A complete four-segment account has no deeper level, so Verifica_Cc only
                    ' reads the account and shows its name.
                    Verifica_Cc()
            End Select
        End If
    End Sub
    Private Sub txtCc4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc4.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then : e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            ' Passes the accepted key to the form's own OnKeyPress, which raises the form's
            ' KeyPress event for this character.
            MyBase.OnKeyPress(e)
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtCc4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc3.Focus()
        End If
    End Sub
    Private Sub txtCc4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4.GotFocus
        ' Focus is redirected only when segment three is empty, to the first empty earlier
        ' segment; a filled segment three lets focus stay.
        If Len(txtCc3.Text) = 0 Then
            If Len(txtCc2.Text) = 0 Then
                If Len(txtCc1.Text) = 0 Then
                    txtCc1.Focus()
                Else
                    txtCc2.Focus()
                End If
            Else
                txtCc3.Focus()
            End If
        End If
    End Sub
#End Region

#Region "Proceso_claveTip()"
    Private Sub Proceso_claveTip()
        ' Fields are enabled before the read. If the type is missing, the callers disable the
        ' description and account again.
        ActivarInactivar_campos(True) : Leer_Grupo()
    End Sub
    Private Sub Leer_Grupo()
        Try
            bolExisteTip = False
            ' The shared connection is closed and disposed at the end of every routine, so each
            ' routine sets the connection string and opens it again.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strTip = "SELECT * FROM OpeTip WHERE OpeTip_Cve = " & PreparaStr(txtCve.Text)
            cmdTip = New SqlCommand(strTip, cnnBDOpe)
            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDOpe)
            darTip = cmdTip.ExecuteReader
            If darTip.HasRows Then
                If darTip.Read Then
                    ' Columns are read by position: 1 description, 3 account key, 4 account name.
                    ' Each read has its own Try, so a null column leaves that field blank without
                    ' stopping the rest.
                    Try : txtDesc.Text = darTip.GetString(1).Trim : Catch exc As Exception : End Try
                    Try : strCtaContab = darTip.GetString(3).Trim : Catch exc As Exception : strCtaContab = "" : End Try
                    modClaveCnt = strCtaContab
                    ' The stored key is cut at positions 1, 6, 11 and 16, skipping the separating
                    ' spaces. For a two-segment key "0001 0002", Mid past the end returns "", so
                    ' boxes three and four stay empty. Each box that reaches full length raises
                    ' its TextChanged lookup.
                    Try : txtCc1.Text = Mid(modClaveCnt, 1, 4) : Catch exc As Exception : txtCc1.Text = "" : End Try
                    Try : txtCc2.Text = Mid(modClaveCnt, 6, 4) : Catch exc As Exception : txtCc2.Text = "" : End Try
                    Try : txtCc3.Text = Mid(modClaveCnt, 11, 4) : Catch exc As Exception : txtCc3.Text = "" : End Try
                    Try : txtCc4.Text = Mid(modClaveCnt, 16, 4) : Catch exc As Exception : txtCc4.Text = "" : End Try
                    Try : strNomCta = darTip.GetString(4).Trim : Catch exc As Exception : strNomCta = "" : End Try
                    modNomCta = strNomCta
                    ' Set after the four boxes are filled, so the stored name replaces whatever
                    ' names their lookups showed.
                    lblDesc.Text = strNomCta
                    bolExisteTip = True
                End If
            End If
            ' Exit Sub inside Try still runs Finally, so the reader and connection are closed on
            ' every path.
            Exit Sub
        Catch SqlEx As Exception
            MessageBox.Show(SqlEx.Message.ToString)
        Finally
            cmdTip.Dispose() : dapTip.Dispose()
            ' The reader is closed only if ExecuteReader produced one, since a failure before it
            ' leaves darTip unset.
            If darTip IsNot Nothing Then darTip.Close()
            cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    Private Sub Proceso_grabar()
        If Not ValidaDesc() Then txtDesc.Focus() : Exit Sub
        strCveCnt = ""

        ' Empty segments still get their separators, e.g. "0001 0002" & " " & "" & " " & "" gives
        ' "0001 0002  "; PreparaStr trims it to '0001 0002' before it goes into the SQL.
        strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text & " " & txtCc4.Text

        Try
            ' Only an existing type is written; when bolExisteTip is False nothing is saved and
            ' the form is simply reset.
            If bolExisteTip = True Then
                strTip = "UPDATE OpeTip SET OpeTip_Des = " & PreparaStr(txtDesc.Text) & " ,OpeTip_CtaCnt = " & PreparaStr(strCtaContab) & " ,OpeTip_CtaDes = " & PreparaStr(lblDesc.Text) & " WHERE OpeTip_Cve = " & PreparaStr(txtCve.Text)
                dapTip.UpdateCommand = New SqlCommand(strTip, cnnBDOpe)
                strDatos = strTip
                ' Actualiza_datos reports its own errors and does not rethrow; it sets bolError. The audit entry
                ' below is written only when the update succeeded.
                Actualiza_datos()
                ' strTipo "M" marks a modification; strTipo and strActividad are set before
                ' Registra_seguridad is called.
                If Not bolError Then strTipo = "M" : strActividad = "Modificación: Tipo, " & txtCve.Text & ", " & txtDesc.Text.Trim : Registra_seguridad() : Beep()
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTip.Dispose()
        End Try
        ' Runs on success and failure alike, so the form always returns to an empty key entry
        ' after a save attempt.
        Proceso_cancelar()
    End Sub
    Private Sub Proceso_cancelar()
        Inicializar_camposTxt() : ActivarInactivar_campos(False) : txtCve.Enabled = True : txtCve.Focus()
    End Sub
    ''' <summary>
    ''' Runs whatever statement the caller left in strTip and only records whether it returned rows.
    ''' </summary>
    Private Sub Existe_Grupo()
        Try
            bolExisteTip = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdTip = New SqlCommand(strTip, cnnBDOpe)
            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDOpe)
            darTip = cmdTip.ExecuteReader
            If darTip.HasRows Then
                bolExisteTip = True
            End If
            Exit Sub
        Catch SqlEx As Exception
            MessageBox.Show(SqlEx.Message.ToString)
        Finally
            cmdTip.Dispose() : dapTip.Dispose() : darTip.Close() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    Private Sub Actualiza_datos()
        ' Reset first so the caller sees only the outcome of this statement.
        bolError = False
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch exc As Exception
            bolError = True
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
    End Sub
    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub
    Private Function ValidaDesc() As Boolean
        ' A description is refused when it is empty or starts with a space.
        If txtDesc.Text = "" Or Len(txtDesc.Text) = 0 Or Mid(txtDesc.Text, 1, 1) = " " Then
            Beep() : ErrorProv.SetError(txtDesc, MsgErr(0)) : Return False
        End If
        ErrorProv.SetError(txtDesc, "") : Return True
    End Function
    ''' <summary>
    ''' Turns a value into a SQL literal. Blank or all-space input gives the bare word NULL;
    ''' otherwise single quotes are doubled and the trimmed text is quoted, e.g. "AB'C " becomes
    ''' 'AB''C'. A Nothing argument fails at .Trim.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then : Return "NULL" 'Cuando existe un espacio en blanco agrega null
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function
    Private Sub Exhibe_mensaje()
        ' Case 1 asks for confirmation and keeps the answer in Respuesta for the caller; case 2
        ' only informs.
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
#End Region


#Region "Carga y lee el combo"
    Private Sub Cargar_CmbTip()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' datTip and davTip both point at the same filled table, and Carga_CmbTip reads rows
            ' from it after the adapter and dataset are disposed.
            strTip = "SELECT * FROM vwTipos "

            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDOpe)
            dasTip = New DataSet()
            dapTip.Fill(dasTip, "tblTip")
            datTip = dasTip.Tables("tblTip")

            If Not dasTip Is Nothing Then : davTip = New DataView()
                davTip = dasTip.Tables("tblTip").DefaultView()
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally : dapTip.Dispose() : dasTip.Dispose() : cnnBDOpe.Close() : cnnBDOpe.Dispose()
        End Try
        ' Called after Finally, so it runs even if the fill failed.
        Carga_CmbTip()
    End Sub
    Private Sub Carga_CmbTip()
        cmbTip.Items.Clear()
        ' Rows are read by index from the table behind the view, and the "ades" column of each row
        ' becomes one combo item. A row that fails is skipped silently.
        For intI = 0 To davTip.Count - 1
            Try
                dr1 = dasTip.Tables("tblTip").Rows(intI)
                cmbTip.Items.Add(dr1("ades")) 'Agregado al combo
            Catch ex As Exception
            End Try
        Next
    End Sub
#End Region

#Region "intAmbiente"
    Private Sub Conexion_a_Contabilidad()
        ' An empty string from the test means the accounting database answered; any message marks
        ' the interface inactive and colors the status red.
        If PruebaConexion_BDCnt() <> "" Then
            lblMsgBD.ForeColor = Color.Red : lblMsgBD.Text = "Interfase a Contabilidad Inactivada.  " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "Sin conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Inactivada.  " & Chr(13) & modstrBDCnt)
            staCnx = "0" : modIntCnx = 0 : mIntCnt = 0 : lblBDCnt.ForeColor = Color.Red
        Else
            lblMsgBD.ForeColor = Color.Blue : lblMsgBD.Text = "Interfase a Contabilidad Activada.  " & modstrBDCnt & " con conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Activada." & Chr(13) & "Con conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Activada.  " & Chr(13) & modstrBDCnt)
            staCnx = "1" : modIntCnx = 1 : mIntCnt = 1 : lblBDCnt.ForeColor = Color.Green
        End If

        ' The tenth character of modVecCom set to "0" overrides a successful test and forces the
        ' interface inactive, as the message says, from parameters.
        If Mid(modVecCom, 10, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red : lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "La conexión a la Base de Datos está " & Chr(13) & "inactivada en forma manual." & Chr(13) & "Opción en parámetros.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Inactivada.  " & Chr(13) & modstrBDCnt)
            staCnx = "0" : modIntCnx = 0 : mIntCnt = 0 : lblBDCnt.ForeColor = Color.Red
        End If
        ' Publishes the final state to the module so other forms can read it.
        modStaCnx = staCnx
    End Sub
    Public Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        ' The test is skipped and counts as success when the connection is already open. Otherwise
        ' it opens and then closes and disposes, so no connection stays open after the test.
        If cnnBDCnt.State <> ConnectionState.Open Then
            Try
                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open()
                Return ""
            Catch ex As Exception
                Return ex.Message
            Finally
                cnnBDCnt.Close() : cnnBDCnt.Dispose()
            End Try
        End If
        Return ""
    End Function
#End Region

#Region "Leer la tabla de parámetros de la BDCnt"
    Private Sub Leer_ParametrosCnt()
        Try
            bolExisteRegistro = False

            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()

            ' Reads the parameter row whose key is strClaveCnt; its third column (ordinal 2) is
            ' copied to modVecAud.
            strPrm = "SELECT * FROM CntPrm WHERE CntPrm_Cve = " & PreparaStr(strClaveCnt)
            cmdCnt = New SqlCommand(strPrm, cnnBDCnt)
            dapCnt.SelectCommand = New SqlCommand(strPrm, cnnBDCnt)
            darCnt = cmdCnt.ExecuteReader

            If darCnt.HasRows Then
                If darCnt.Read Then
                    Try : modVecAud = darCnt.GetString(2) : bolExisteRegistro = True : Catch ex As Exception : MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error) : End Try
                End If
            End If
        Catch SqlEx As Exception
            MessageBox.Show(SqlEx.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally : cmdCnt.Dispose() : dapCnt.Dispose() : darCnt.Close() : cnnBDCnt.Close() : cnnBDCnt.Dispose()
        End Try
    End Sub
#End Region

#Region "Leer la tabla de cuentas de la BDCnt"

    Private Sub Leer_CtaContab()
        ' Cleared before the query so a missing account leaves both names empty instead of keeping
        ' the previous account's name.
        strDesc = "" : modNomCta = ""
        Try
            bolExisteCnt = False

            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()

            ' Exact match on the spaced key in strCtaContab, so callers must set it in catalog
            ' form, e.g. "0001 0002", before calling.
            strCuenta = "SELECT * FROM CntCat WHERE CntCat_Clave = " & PreparaStr(strCtaContab)
            cmdCuenta = New SqlCommand(strCuenta, cnnBDCnt)
            dapCuenta.SelectCommand = New SqlCommand(strCuenta, cnnBDCnt)
            darCuenta = cmdCuenta.ExecuteReader

            If darCuenta.HasRows Then
                If darCuenta.Read Then
                    strDesc = darCuenta.GetString(1).Trim : modNomCta = strDesc : bolExisteCnt = True
                End If
            End If
            Exit Sub
        Catch SqlEx As Exception
            MessageBox.Show(SqlEx.Message.ToString)
        Finally
            cmdCuenta.Dispose() : dapCuenta.Dispose()
            If darCuenta IsNot Nothing Then darCuenta.Close()
            cnnBDCnt.Close() : cnnBDCnt.Dispose()
        End Try
    End Sub
#End Region
#Region "Verifica Cc"
    ''' <summary>
    ''' strClave is the key without spaces, and its length gives the level: 8 for two segments, 12
    ''' for three, 16 for four. For each level the parent accounts are read in turn. strCtaContab is
    ''' restored after each read. lblDesc ends with the account's own name when it exists.
    ''' </summary>
    Private Sub Verifica_Cc()
        ' strClave drops all spaces, so its length counts only digits; Agregar_espacios then
        ' rebuilds strCtaContab from the boxes.
        strClave = (txtCc1.Text.Trim & txtCc2.Text.Trim & txtCc3.Text.Trim & txtCc4.Text.Trim).Trim
        If Len(strClave) = 0 Then txtCc1.Focus() : Exit Sub
        Agregar_espacios() : lblDesc.Text = ""
        ' Starts True; only the 8, 12 and 16 branches clear it. Any other length, such as a lone
        ' main account of 4, is reported by the callers as having subaccounts.
        bolExisteNivInf = True

        Select Case Len(strClave)
            Case 8
                strCtaContabAnt = strCtaContab : strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab() : lblDesc.Text = strDesc : strCtaContab = strCtaContabAnt
                ' Children of a two-segment account are keys whose first nine characters equal
                ' "XXXX XXXX" and whose total length is 14, i.e. "XXXX XXXX XXXX". The length is
                ' passed as the quoted literal '14', which SQL Server converts for the comparison.
                strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,9) = " & PreparaStr(strCtaContab) & " AND LEN(CntCat_Clave)= " & PreparaStr("14") & ""
                Leer_NivelInf()
            Case 12
                strCtaContabAnt = strCtaContab : strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab() : lblDesc.Text = strDesc : strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab : strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                Leer_CtaContab() : lblDesc.Text = strDesc : strCtaContab = strCtaContabAnt
                ' Same test one level down: first 14 characters equal the three-segment key and
                ' total length 19, the size of a four-segment key.
                strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,14) = " & PreparaStr(strCtaContab) & " AND LEN(CntCat_Clave)= " & PreparaStr("19") & ""
                Leer_NivelInf()
            Case 16
                strCtaContabAnt = strCtaContab : strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab() : lblDesc.Text = strDesc : strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab : strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                Leer_CtaContab() : lblDesc.Text = strDesc : strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab : strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4) & " " & Mid(strCtaContab, 11, 4)
                ' Four segments is the deepest level, so no child query is run and the flag is
                ' cleared directly.
                Leer_CtaContab() : lblDesc.Text = strDesc : strCtaContab = strCtaContabAnt : bolExisteNivInf = False
        End Select
        ' Final read of the full key, so bolExisteCnt and strDesc describe the entered account
        ' itself, not its last parent read above.
        Leer_CtaContab()
        If bolExisteCnt Then lblDesc.Text = strDesc
    End Sub
    Private Sub Agregar_espacios()
        strClave = (txtCc1.Text.Trim & txtCc2.Text.Trim & txtCc3.Text.Trim & txtCc4.Text.Trim).Trim
        strCtaContab = ""

        Select Case Len(strClave)
            ' Lengths 1, 2 and 4 keep up to the first four digits; 8, 12 and 16 get one space
            ' every four digits, e.g. "0001000200030004" becomes "0001 0002 0003 0004". Any other
            ' length leaves strCtaContab empty.
            Case 1, 2, 4
                strCtaContab = Mid(strClave, 1, 4)
            Case 8
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4)
            Case 12
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4) & " " & Mid(strClave, 9, 4)
            Case 16
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4) & " " & Mid(strClave, 9, 4) & " " & Mid(strClave, 13, 4)
        End Select
    End Sub
    ''' <summary>
    ''' Sets bolExisteNivInf only from whether strNivInf returns any row; the caller must set
    ''' strNivInf first.
    ''' </summary>
    Private Sub Leer_NivelInf()
        Try
            bolExisteNivInf = False
            cnnBDCnt2.ConnectionString = modstrcnnBDCnt
            cnnBDCnt2.Open()
            cmdNivInf = New SqlCommand(strNivInf, cnnBDCnt2)
            dapNivInf.SelectCommand = New SqlCommand(strNivInf, cnnBDCnt2)
            darNivInf = cmdNivInf.ExecuteReader
            If darNivInf.HasRows Then
                bolExisteNivInf = True
            End If
            Exit Sub
        Catch SqlEx As Exception
            MessageBox.Show(SqlEx.Message.ToString)
        Finally : cmdNivInf.Dispose() : dapNivInf.Dispose()
            If darNivInf IsNot Nothing Then darNivInf.Close()
            cnnBDCnt2.Close() : cnnBDCnt2.Dispose()
        End Try
    End Sub
    Private Sub Leer_NomCta()
        Try
            ' Set to Nothing first, so a failed query or missing row both leave it as Nothing,
            ' which callers test for.
            strCtaM123 = Nothing
            cnnBDCntNomCta.ConnectionString = modstrcnnBDCnt
            cnnBDCntNomCta.Open()
            cmdNomCta = New SqlCommand(strNomCta, cnnBDCntNomCta)
            ' ExecuteScalar returns the first column of the first row that the stored procedure
            ' returns, or Nothing when there is no row.
            strCtaM123 = CStr(cmdNomCta.ExecuteScalar)
            Exit Sub
        Catch SqlEx As Exception
            MessageBox.Show(SqlEx.Message.ToString)
        Finally : cmdNomCta.Dispose() : cnnBDCntNomCta.Close() : cnnBDCntNomCta.Dispose()
        End Try
    End Sub
    Private Sub ConsultarCatalogoDeCuentasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarCatalogoDeCuentasToolStripMenuItem.Click
        Dim obj As New frmCom_CatCtaDesMay
        obj.ShowDialog()
        ' The catalog dialog reports its choice through modClaveCnt. Leer_Grupo also writes that
        ' variable, so a value loaded earlier can still be present here.
        If modClaveCnt = "" Then
            txtCc1.Focus()
        Else
            ' The chosen key is split at positions 1, 6, 11 and 16. Each filled box raises its own
            ' name lookup, and Verifica_Cc then reads the account and checks for children.
            txtCc1.Text = Mid(modClaveCnt, 1, 4)
            txtCc2.Text = Mid(modClaveCnt, 6, 4)
            txtCc3.Text = Mid(modClaveCnt, 11, 4)
            txtCc4.Text = Mid(modClaveCnt, 16, 4)
            strCtaContab = modClaveCnt : Verifica_Cc()
            txtCc1.Focus()
        End If
    End Sub
#End Region

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Try
            Proceso_grabar()
            Cargar_CmbTip()
            ' Reselects the first entry of the reloaded combo. If the combo is empty this
            ' assignment throws, and the empty Catch absorbs the exception.
            cmbTip.SelectedIndex = 0
        Catch ex As Exception
        End Try
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Try
            ' The form is reset twice and the key box re-enabled and focused, so the user can
            ' enter a new key even if the first reset raised an error.
            Proceso_cancelar()
        Catch ex As Exception
        End Try

        txtCve.Enabled = True
        Proceso_cancelar()
        txtCve.Focus()
    End Sub
End Class
