' Handles a form's accounting-account entry. Each key is typed in four text boxes of up to four
' characters, joined into a space-separated key such as "1234 5678 9012 3456", and looked up level
' by level to show account names. The helpers pass no arguments and return no values. They
' communicate through shared fields: strClave holds the joined digits and strCtaContab the working
' key. strNomCta or strNivInf holds the query text, and strCtaM123 receives the name that
' Leer_NomCta reads back. Because of this, each field must be set before the reader that consumes
' it is called. Saving stores the main key and its label as parameters and logs an audit entry.
Partial Public Class frmCom_ManCtaIva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds strCtaContab from the "b" boxes in four-character groups. Example: boxes "1234" and
    ''' "5678" give strClave "12345678" (length 8) and strCtaContab "1234 5678". Lengths not listed,
    ''' such as 6, leave strCtaContab empty.
    ''' </summary>
    Private Sub Agregar_espaciosb()
        strClave = (Me.txtCc1b.Text.Trim + Me.txtCc2b.Text.Trim + Me.txtCc3b.Text.Trim + Me.txtCc4b.Text.Trim).Trim
        strCtaContab = ""
        Select Case Len(strClave)
            Case 1, 2, 4
                strCtaContab = Mid(strClave, 1, 4)
            Case 8
                strCtaContab = Mid(strClave, 1, 4) + " " + Mid(strClave, 5, 4)
            Case 12
                strCtaContab = Mid(strClave, 1, 4) + " " + Mid(strClave, 5, 4) + " " + Mid(strClave, 9, 4)
            Case 16
                strCtaContab = Mid(strClave, 1, 4) + " " + Mid(strClave, 5, 4) + " " + Mid(strClave, 9, 4) + " " + Mid(strClave, 13, 4)
        End Select
    End Sub
    ''' <summary>
    ''' Shows the name of the top-level account for the "b" key. The sibling Exhibe_Sub*b methods
    ''' repeat this with two, three or four segments and a matching procedure. All of them write the
    ''' same lblDesb label, so calling several in order leaves the deepest level's name.
    ''' </summary>
    Private Sub Exhibe_Mayorb()
        strCtaContab = Me.txtCc1b.Text
        strNomCta = "EXEC sp_NomMayor " + PreparaStr(strCtaContab)
        Leer_NomCta()
        ' In Visual Basic, comparing a String with Nothing treats Nothing as "", so an empty
        ' result also clears the label.
        If strCtaM123 <> Nothing Then
            Me.lblDesb.Text = strCtaM123.Trim
        Else
            Me.lblDesb.Text = ""
        End If
    End Sub
    Private Sub Exhibe_Sub1b()
        strCtaContab = Me.txtCc1b.Text + " " + Me.txtCc2b.Text
        strNomCta = "EXEC sp_NomSub " + PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Me.lblDesb.Text = strCtaM123.Trim
        Else
            Me.lblDesb.Text = ""
        End If
    End Sub
    Private Sub Exhibe_Sub2b()
        strCtaContab = Me.txtCc1b.Text + " " + Me.txtCc2b.Text + " " + Me.txtCc3b.Text
        strNomCta = "EXEC sp_NomSubSub " + PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Me.lblDesb.Text = strCtaM123.Trim
        Else
            Me.lblDesb.Text = ""
        End If
    End Sub
    Private Sub Exhibe_Sub3b()
        strCtaContab = Me.txtCc1b.Text + " " + Me.txtCc2b.Text + " " + Me.txtCc3b.Text + " " + Me.txtCc4b.Text
        strNomCta = "EXEC sp_NomSubSubSub " + PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Me.lblDesb.Text = strCtaM123.Trim
        Else
            Me.lblDesb.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens the account catalog dialog modally, then reads modClaveCnt after the dialog closes. An
    ''' empty value returns focus to the first "c" box.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click
        Try
            Dim frm As New frmCom_CatCtaDesMay
            frm.ShowDialog()
            frm.Dispose()
            If modClaveCnt = "" Then
                Me.txtCc1c.Focus()
            Else
                ' modClaveCnt is in spaced form, so groups start at characters 1, 6, 11 and 16.
                ' For example, "1234 5678" fills the first two boxes, and the others get "".
                Me.txtCc1c.Text = Mid(modClaveCnt, 1, 4)
                Me.txtCc2c.Text = Mid(modClaveCnt, 6, 4)
                Me.txtCc3c.Text = Mid(modClaveCnt, 11, 4)
                Me.txtCc4c.Text = Mid(modClaveCnt, 16, 4)
                Me.lblDesb2.Text = ""
                strCtaContab = modClaveCnt
                ' Verifica_Ccc overwrites strCtaContab, so the key is saved in strCtaContabc and
                ' restored afterwards.
                strCtaContabc = strCtaContab
                Verifica_Ccc()
                strCtaContab = strCtaContabc
                ' The spaced length gives the depth: 4, 9, 14 or 19 characters mean one to four
                ' levels. Each level's name replaces the previous one in lblDesb2.
                Select Case Len(strCtaContab)
                    Case 4
                        Exhibe_Mayorc()
                    Case 9
                        Exhibe_Mayorc()
                        Exhibe_Sub1c()
                    Case 14
                        Exhibe_Mayorc()
                        Exhibe_Sub1c()
                        Exhibe_Sub2c()
                    Case 19
                        Exhibe_Mayorc()
                        Exhibe_Sub1c()
                        Exhibe_Sub2c()
                        Exhibe_Sub3c()
                    Case Else
                        strCtaM123 = ""
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
    ''' <summary>
    ''' Validates the "c" key by reading every ancestor level through Leer_CtaContab and then the
    ''' full key itself. For two- and three-level keys it also queries the accounts one level below.
    ''' For deeper keys it sets bolExisteNivInf to False, and that query is not run. An empty key
    ''' only moves focus.
    ''' </summary>
    Private Sub Verifica_Ccc()
        strClave = (Me.txtCc1c.Text.Trim + Me.txtCc2c.Text.Trim + Me.txtCc3c.Text.Trim + Me.txtCc4c.Text.Trim).Trim
        If Len(strClave) <> 0 Then
            Agregar_espaciosc()
            bolExisteNivInf = True
            Select Case Len(strClave)
                Case 8
                    ' Each ancestor lookup temporarily swaps strCtaContab for the truncated key
                    ' and restores it from strCtaContabAnt, so the final Leer_CtaContab sees the
                    ' full key.
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    ' With key "1234 5678" (9 characters), this selects catalog rows whose first 9
                    ' characters match and whose key is 14 characters long, that is, the direct
                    ' children.
                    strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,9) = " + PreparaStr(strCtaContab) + " AND LEN(CntCat_Clave)= " + PreparaStr("14") + ""
                    Leer_NivelInf()
                Case 12
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    ' Positions 1 and 6 pick the first two groups of the spaced key: "1234 5678
                    ' 9012" gives "1234 5678".
                    strCtaContab = Mid(strCtaContab, 1, 4) + " " + Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,14) = " + PreparaStr(strCtaContab) + " AND LEN(CntCat_Clave)= " + PreparaStr("19") + ""
                    Leer_NivelInf()
                Case 16
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) + " " + Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) + " " + Mid(strCtaContab, 6, 4) + " " + Mid(strCtaContab, 11, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    bolExisteNivInf = False
                Case 19
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) + " " + Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) + " " + Mid(strCtaContab, 6, 4) + " " + Mid(strCtaContab, 11, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) + " " + Mid(strCtaContab, 6, 4) + " " + Mid(strCtaContab, 11, 4) + " " + Mid(strCtaContab, 16, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    bolExisteNivInf = False
            End Select
            Leer_CtaContab()
        Else
            Me.txtCc1c.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same grouping as Agregar_espaciosb, but it reads the "c" boxes and feeds Verifica_Ccc.
    ''' </summary>
    Private Sub Agregar_espaciosc()
        strClave = (Me.txtCc1c.Text.Trim + Me.txtCc2c.Text.Trim + Me.txtCc3c.Text.Trim + Me.txtCc4c.Text.Trim).Trim
        strCtaContab = ""
        Select Case Len(strClave)
            Case 1, 2, 4
                strCtaContab = Mid(strClave, 1, 4)
            Case 8
                strCtaContab = Mid(strClave, 1, 4) + " " + Mid(strClave, 5, 4)
            Case 12
                strCtaContab = Mid(strClave, 1, 4) + " " + Mid(strClave, 5, 4) + " " + Mid(strClave, 9, 4)
            Case 16
                strCtaContab = Mid(strClave, 1, 4) + " " + Mid(strClave, 5, 4) + " " + Mid(strClave, 9, 4) + " " + Mid(strClave, 13, 4)
        End Select
    End Sub
    ''' <summary>
    ''' Mirrors the "b" display methods but writes to lblDesb2. The Sub1c to Sub3c variants likewise
    ''' rely on being called from the shallowest level to the deepest.
    ''' </summary>
    Private Sub Exhibe_Mayorc()
        strCtaContab = Me.txtCc1c.Text
        strNomCta = "EXEC sp_NomMayor " + PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Me.lblDesb2.Text = strCtaM123.Trim
        Else
            Me.lblDesb2.Text = ""
        End If
    End Sub
    Private Sub Exhibe_Sub1c()
        strCtaContab = Me.txtCc1c.Text + " " + Me.txtCc2c.Text
        strNomCta = "EXEC sp_NomSub " + PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Me.lblDesb2.Text = strCtaM123.Trim
        Else
            Me.lblDesb2.Text = ""
        End If
    End Sub
    Private Sub Exhibe_Sub2c()
        strCtaContab = Me.txtCc1c.Text + " " + Me.txtCc2c.Text + " " + Me.txtCc3c.Text
        strNomCta = "EXEC sp_NomSubSub " + PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Me.lblDesb2.Text = strCtaM123.Trim
        Else
            Me.lblDesb2.Text = ""
        End If
    End Sub
    Private Sub Exhibe_Sub3c()
        strCtaContab = Me.txtCc1c.Text + " " + Me.txtCc2c.Text + " " + Me.txtCc3c.Text + " " + Me.txtCc4c.Text
        strNomCta = "EXEC sp_NomSubSubSub " + PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            Me.lblDesb2.Text = strCtaM123.Trim
        Else
            Me.lblDesb2.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Resets the form through Proceso_Inicializar and disables saving.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(sender As Object, e As EventArgs) Handles NuevoToolStripButton.Click
        Proceso_Inicializar()
        Me.GuardarToolStripButton.Enabled = False
        Me.txtCc1.Focus()
    End Sub

    Private Sub GuardarToolStripButton_Click(sender As Object, e As EventArgs) Handles GuardarToolStripButton.Click
        Try
            ' Joins the main boxes with spaces and trims the result, so empty lower boxes leave no
            ' trailing spaces. For example, "1234", "5678", "" and "" give "1234 5678".
            modCtaIva = (Me.txtCc1.Text + " " + Me.txtCc2.Text + " " + Me.txtCc3.Text + " " + Me.txtCc4.Text).Trim
            ' The saved name is whatever lblDesc currently shows, so it reflects the last lookup.
            modNomCtaIva = Me.lblDesc.Text
            Grabar_parametros()
            ' The audit entry records type "M" together with the saved key.
            strTipo = "M"
            strActividad = "Modificación: Cuenta de Iva. " + modCtaIva
            Registra_seguridad()
            ' Closes the form only when bolExisteRegistro is set. Otherwise the user stays on the
            ' first box to correct the entry.
            If bolExisteRegistro Then Me.Close() Else Me.txtCc1.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub
End Class
