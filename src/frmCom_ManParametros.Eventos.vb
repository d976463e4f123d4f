' Runs the parameters window. On load it reads and shows the saved parameters, connects to
' accounting, sizes and centres the form, and applies the logo and icon. Saving writes the
' parameters, compares single-character flags in modVecCom against strVecSeg, and logs the
' differences through Registra_seguridad before closing. Lookup dialogs return their choice
' through module-level variables (modClaveTipPol, modClaveAlm, modClaveIva), which the handlers
' copy into the text boxes. The bLoad flag keeps change handlers quiet until the loaded values are
' on screen.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Management
Partial Public Class frmCom_ManParametros
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

#End Region

#Region "Events"
    Private Sub frmPru_Parametros_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        intColor = 0
        ' Parameters must be read before Exhibe_parametros can show them. bLoad is cleared only
        ' afterwards, so the handlers that exit on bLoad do not run lookups for the values being
        ' filled in.
        Leer_Parametros()
        Exhibe_parametros()
        bLoad = False
        Conexion_a_Contabilidad()
        With Me
            Dim mForma As New claseResizeForm
            mForma.ResizeForm(Me, mWidht, mHeight)
            Me.CenterToScreen()

            Dim mLogo As New claseLogoSierra
            mLogo.clase_ExhibeLogo()
            ' Each image assignment has its own Try, so a missing logo or icon does not stop the
            ' form from loading.
            Try
                Me.PicLogo.Image = mLogo.clase_picLogo1c
            Catch ex As Exception

            End Try
            Try
                Me.Icon = mLogo.clase_icon
            Catch ex As Exception

            End Try
        End With
        ' If character 40 of mVecAutPdv is not "1", the box is unchecked and disabled, so the user
        ' cannot turn it on.
        If Mid(mVecAutPdv, 40, 1) = "1" Then
            Me.chkEnvWhat.Checked = True
        Else
            Me.chkEnvWhat.Checked = False
            Me.chkEnvWhat.Enabled = False
        End If

        Me.txtAlmCom.Focus()
    End Sub
    Private Sub GuardarToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Try
            Grabar_parametros()
            strMsg = ""
            ' Each check compares one fixed character position in modVecCom and strVecSeg and
            ' appends a label plus the new character. For example, if position 10 differs and
            ' modVecCom holds "1" there, strMsg gains ", CnxCnt1".
            If Mid(modVecCom, 10, 1) <> Mid(strVecSeg, 10, 1) Then
                strMsg = strMsg & ", CnxCnt" & Mid(modVecCom, 10, 1)
            End If
            If Mid(modVecCom, 50, 1) <> Mid(strVecSeg, 50, 1) Then
                strMsg = strMsg & ", NoCnt" & Mid(modVecCom, 50, 1)
            End If
            If Mid(modVecCom, 59, 1) <> Mid(strVecSeg, 59, 1) Then
                strMsg = strMsg & ", CnxCxp" & Mid(modVecCom, 59, 1)
            End If
            If Mid(modVecCom, 58, 1) <> Mid(strVecSeg, 58, 1) Then
                strMsg = strMsg & ", SiCxp" & Mid(modVecCom, 58, 1)
            End If
            If Mid(modVecCom, 22, 1) <> Mid(strVecSeg, 22, 1) Then
                strMsg = strMsg & ", BorPol" & Mid(modVecCom, 22, 1)
            End If
            If Mid(modVecCom, 43, 1) <> Mid(strVecSeg, 43, 1) Then
                strMsg = strMsg & ", CancPol" & Mid(modVecCom, 43, 1)
            End If
            If Mid(modVecCom, 64, 1) <> Mid(strVecSeg, 64, 1) Then
                strMsg = strMsg & ", SiDiot" & Mid(modVecCom, 64, 1)
            End If
            If Mid(modVecCom, 71, 1) <> Mid(strVecSeg, 71, 1) Then
                strMsg = strMsg & ", SiModIva" & Mid(modVecCom, 71, 1)
            End If
            If Mid(modVecCom, 72, 1) <> Mid(strVecSeg, 72, 1) Then
                strMsg = strMsg & ", SiPolMC" & Mid(modVecCom, 72, 1)
            End If
            If Mid(modVecCom, 73, 1) <> Mid(strVecSeg, 73, 1) Then
                strMsg = strMsg & ", SiDscPr" & Mid(modVecCom, 73, 1)
            End If
            If Mid(modVecCom, 45, 1) <> Mid(strVecSeg, 45, 1) Then
                strMsg = strMsg & ", PolTabZon" & Mid(modVecCom, 45, 1)
            End If
            If Mid(modVecCom, 74, 1) <> Mid(strVecSeg, 74, 1) Then
                strMsg = strMsg & ", PolTabApl" & Mid(modVecCom, 74, 1)
            End If
            If Mid(modVecCom, 94, 1) <> Mid(strVecSeg, 94, 1) Then
                strMsg = strMsg & ", NoValFF" & Mid(modVecCom, 94, 1)
            End If

            ' Registra_seguridad takes no arguments, so the entry type and text are set in these
            ' shared variables just before the call.
            strTipo = "M"
            strActividad = "Modificación parámetros " & strMsg
            Try
                ' Keeps the activity text to 200 characters: a 230-character message keeps its
                ' first 200, then trailing spaces are trimmed.
                If Len(strActividad) > 200 Then
                    strActividad = Mid(strActividad, 1, 200).Trim
                End If
            Catch ex As Exception

            End Try
            Registra_seguridad()

        Catch ex As Exception
            ' On any error the message is shown and the form stays open with the user's edits.
            MessageBox.Show(ex.Message.ToString)
            Exit Sub
        End Try
        ' The form closes only when saving and logging did not throw.
        Me.Close()
    End Sub
    Private Sub DatosToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatosToolStripButton.Click
        ' The wait cursor is set only around opening the modal general-data dialog.
        Cursor.Current = Cursors.WaitCursor
        Dim f As New frmCom_ManDatGrl
        f.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub txtTp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTp.TextChanged
        If bLoad = True Then Exit Sub
        ' Validation waits until the text reaches MaxLength. With a MaxLength of 2, the first
        ' keystroke does nothing and the second triggers the check.
        If Len(Me.txtTp.Text) <> Me.txtTp.MaxLength Then Exit Sub
        If Me.txtTp.Text = "  " Then
            Beep()
            ErrorProv.SetError(Me.txtTp, "No existe el tipo de póliza")
            Me.txtTp.Text = ""
            Me.txtTp.Focus()
            Exit Sub
        End If
        ErrorProv.SetError(Me.txtTp, "")
        ' Without the accounting connection flag set to "1", no lookup runs and modTipo is not
        ' updated.
        If staCnx <> "1" Then Exit Sub
        ' Leer_TipPol sets bolExisteTipPol and fills lblTipPol from the current text.
        Leer_TipPol()
        ' Changing the text raises TextChanged again. The length is still MaxLength, so the lookup
        ' repeats with the upper-case key.
        Me.txtTp.Text = (Me.txtTp.Text).ToUpper
        If bolExisteTipPol = False Then
            Beep()
            ErrorProv.SetError(Me.txtTp, "No existe el tipo de póliza")
            Me.txtTp.Text = ""
            Me.txtTp.Focus()
            Exit Sub
        Else
            modTipo = Me.txtTp.Text
            ErrorProv.SetError(Me.txtTp, "")
            Me.txtAlmCom.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub txtTp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTp.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.txtAlmCom.Focus()
        End If
    End Sub
    Private Sub txtTp_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTp.KeyUp
        ' Escape or Up arrow moves focus back to txtAdu.
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Up Then
            Me.txtAdu.Focus()
        End If
    End Sub
    Private Sub cmnuConTipPol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuConTipPol.Click
        Dim f As New frmCom_ConsultarTipPol
        f.ShowDialog()
        ' An empty key means the dialog was closed without choosing a type.
        If modClaveTipPol = "" Then
            Me.txtTp.Focus()
            Exit Sub
        End If
        ' Assigning the text fires txtTp_TextChanged, which validates the chosen key before
        ' modTipo is set here.
        Me.txtTp.Text = modClaveTipPol
        modTipo = Me.txtTp.Text
        Me.txtAlmCom.Focus()
    End Sub
    Private Sub chkIntCnt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIntCnt.CheckedChanged
        If bLoad = True Then Exit Sub

        If Me.chkIntCnt.Checked = True Then
        End If

    End Sub
    Private Sub txtIva0_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIva0.LostFocus
        Try
            ' Normalises the rate to two decimals, so "16" becomes "16.00". Text that is not a
            ' number is replaced with 16.00.
            Me.txtIva0.Text = Format(CDec(Me.txtIva0.Text), "###0.00")
        Catch ex As Exception
            Me.txtIva0.Text = Format(16, "###0.00")
        End Try

    End Sub
    Private Sub txtIva1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIva1.LostFocus
        Try
            Me.txtIva1.Text = Format(CDec(Me.txtIva1.Text), "###0.00")
        Catch ex As Exception
            ' Text that is not a number falls back to 1.00.
            Me.txtIva1.Text = Format(1, "###0.00")
        End Try

    End Sub
    Private Sub mnuConAlm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConAlm.Click
        Dim fConAlm As New frmCom_ConsultaAlmacen
        fConAlm.ShowDialog()
        If modClaveAlm = "" Then
            Me.txtAlmCom.Focus()
        Else
            ' strAlmacen carries the key into Leer_Almacen, and the label shows whatever that call
            ' leaves in strAlmacen.
            Me.txtAlmCom.Text = modClaveAlm
            strAlmacen = Me.txtAlmCom.Text
            Leer_Almacen()
            Me.lblAlmCom.Text = strAlmacen
            Me.txtAlmVta.Focus()
        End If
    End Sub

    Private Sub mnuConAlmVta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAlmVta.Click
        Dim fConAlm As New frmCom_ConsultaAlmacen
        fConAlm.ShowDialog()
        If modClaveAlm = "" Then
            Me.txtAlmVta.Focus()
        Else
            Me.txtAlmVta.Text = modClaveAlm
            ' Same flow as the purchase warehouse, but the key goes to the sales warehouse box and
            ' focus moves on to txtTca.
            strAlmacen = Me.txtAlmVta.Text
            Leer_Almacen()
            Me.lblAlmVta.Text = strAlmacen
            Me.txtTca.Focus()
        End If
    End Sub
    Private Sub mnuConIva_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConIva.Click
        Dim fConIva As New frmCom_ConsultarIvas
        fConIva.ShowDialog()
        If modClaveIva = "" Then
            Me.txtTabIva.Focus()
        Else
            Me.txtTabIva.Text = modClaveIva
            ' The chosen key is placed in txtTabIva before Leer_Iva runs.
            Leer_Iva()
            Me.txtTabIva.Focus()
        End If
    End Sub

#End Region

#Region "Functions"
    ''' <summary>
    ''' Looks up the policy type whose key equals txtTp.Text with a parameterised query on a fresh
    ''' connection built from modstrcnnBDCnt. If a row comes back, its second column becomes
    ''' lblTipPol's text and bolExisteTipPol is set. Any error is shown in a message box, and the
    ''' flag stays False, so the caller treats the type as missing.
    ''' </summary>
    Private Sub Leer_TipPol()
        Try
            bolExisteTipPol = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strTipPol = "SELECT * FROM CntTipPol WHERE CntTipPol_Clave = @Clave"
            cmdTipPol = New SqlCommand(strTipPol, cnnBDCnt)
            cmdTipPol.Parameters.AddWithValue("@Clave", txtTp.Text)
            dapTipPol.SelectCommand = New SqlCommand(strTipPol, cnnBDCnt)
            dapTipPol.SelectCommand.Parameters.AddWithValue("@Clave", txtTp.Text)
            darTipPol = cmdTipPol.ExecuteReader()

            If darTipPol.HasRows Then
                If darTipPol.Read Then
                    lblTipPol.Text = darTipPol.GetString(1)
                    bolExisteTipPol = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdTipPol.Dispose()
            dapTipPol.Dispose()
            ' The reader is closed only when it exists. The connection is always closed and
            ' disposed, so each lookup opens its own connection.
            If darTipPol IsNot Nothing Then darTipPol.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

#End Region

End Class
