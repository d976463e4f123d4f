' Handles keyboard entry and validation for three parallel sets of account-code boxes: the
' unsuffixed set, the x set and the y set. Each set has up to four segments, and each segment
' accepts digits only. On Enter, a short segment is left-padded with zeros. When a segment reaches
' MaxLength, the joined code is looked up through a stored procedure chosen by depth, and focus
' then advances or the segment is rejected. All handlers share the form fields strCtaContab,
' strNomCta, strCtaM123, strDesc, bolExisteNivInf and bolExisteCnt, so each lookup overwrites the
' last one. GotFocus handlers push focus back to the earliest empty segment, which keeps entry
' moving left to right.
Partial Public Class frmCom_ManCtaIva
    Inherits System.Windows.Forms.Form

#Region "Subutinas y Funciones Asignacion de la cuenta de clientes"

    ''' <summary>
    ''' Enter in the second segment acts on its length. An empty box means the user stopped at the
    ''' major account, and that is rejected. One to three digits are padded to four. A full box
    ''' moves on to the third segment, and other lengths do nothing.
    ''' </summary>
    Private Sub txtCc2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select Case Len(txtCc2.Text)
                Case 0
                    ' strCtaContab is set to the major account alone before Leer_CtaContab runs.
                    ' strDesc is read right after that call to name the account in the message.
                    strCtaContab = txtCc1.Text
                    Leer_CtaContab()
                    MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & _
                                    Chr(13) & "La cuenta " & txtCc1.Text & " " & strDesc & _
                                    Chr(13) & "es una cuenta de mayor. ", "Cuenta contable no autorizada", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtCc2.Focus()
                Case 1, 2, 3
                    ' Example: "7" becomes "0007". Assigning Text raises TextChanged, so when
                    ' MaxLength is 4 the padded value triggers the same lookup as typing all four
                    ' digits.
                    txtCc2.Text = StrDup(4 - Len(txtCc2.Text), "0") & txtCc2.Text
                ' Select Case tests in order, so this case only matches a full box when MaxLength
                ' is greater than 3.
                Case txtCc2.MaxLength
                    txtCc3.Focus()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Key filter used by the segment boxes. Enter, Tab and Escape are swallowed so they insert
    ''' nothing into the text. Enter is acted on in KeyDown and Escape in KeyUp instead.
    ''' </summary>
    Private Sub txtCc2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc2.KeyPress
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                ' Digits and control characters such as Backspace get through, and everything else
                ' is dropped. Char.IsNumber also accepts non-ASCII numeric characters, not only 0
                ' to 9.
                If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub

    Private Sub txtCc2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2.KeyUp
        ' Up arrow or Escape steps back one segment. Forward moves come only from Enter or from a
        ' segment being filled.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc1.Focus()
        End If

    End Sub

    Private Sub txtCc2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2.GotFocus
        ' The second segment cannot hold focus while the major account is empty.
        If Len(txtCc1.Text) = 0 Then
            txtCc1.Focus()
        End If

    End Sub
    ''' <summary>
    ''' The lookup fires as soon as the third segment reaches MaxLength, whether the digits were
    ''' typed or produced by the zero padding in KeyDown.
    ''' </summary>
    Private Sub txtCc3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3.TextChanged
        If Len(txtCc3.Text) = txtCc3.MaxLength Then
            ' Segments are joined with single spaces, so "1101", "0001" and "0002" give "1101 0001
            ' 0002". The procedure name grows with depth: sp_NomSubSub here, sp_NomSubSubSub for
            ' four segments.
            strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text
            strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
            ' strNomCta is set before Leer_NomCta, and strCtaM123 is read after it. Every lookup
            ' in this form goes through these same fields.
            Leer_NomCta()


            ' In VB, <> Nothing on a String also treats an empty string as Nothing, so a blank
            ' name counts as a missing account.
            If strCtaM123 <> Nothing Then
                lblDesc.Text = strCtaM123.Trim
                ' On success the name is shown in lblDesc, but strDesc is left alone at this
                ' depth.
                txtCc4.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Clearing the text raises TextChanged again, but the empty box fails the
                ' MaxLength test, so no second lookup or message follows.
                txtCc3.Text = ""
                txtCc3.SelectAll()
                txtCc3.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter on the third segment: empty means the user wants to stop at the two-segment account, 1
    ''' to 3 digits are padded, and a full box advances to the fourth.
    ''' </summary>
    Private Sub txtCc3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select Case Len(txtCc3.Text)
                Case 0
                    ' After Verifica_Cc, bolExisteNivInf and bolExisteCnt choose the outcome. With
                    ' no lower level and no account, the second segment is cleared for retyping.
                    ' With lower levels, the user must go deeper. With no lower level and an
                    ' existing account, nothing happens.
                    Verifica_Cc()

                    If Not (bolExisteNivInf) Then
                        If Not (bolExisteCnt) Then
                            ' The message shows strCtaContab and strDesc as they stand after
                            ' Verifica_Cc.
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' The second segment is cleared here, not the empty third, and its
                            ' GotFocus keeps the user there.
                            txtCc2.Text = ""
                            txtCc2.Focus()
                        End If
                    Else
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtCc3.Focus()
                    End If

                Case 1, 2, 3
                    ' Example: "42" becomes "0042", and the resulting TextChanged runs the
                    ' three-segment lookup.
                    txtCc3.Text = StrDup(4 - Len(txtCc3.Text), "0") & txtCc3.Text
                Case txtCc3.MaxLength
                    txtCc4.Focus()
            End Select
        End If
    End Sub

    Private Sub txtCc3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc3.KeyPress
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Up arrow or Escape returns to the second segment.
    ''' </summary>
    Private Sub txtCc3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc2.Focus()
        End If

    End Sub


    ''' <summary>
    ''' Focus is redirected to the first segment that is not ready. If the first segment is empty,
    ''' focus goes there. If the first segment is not exactly four characters, the second is cleared
    ''' and focused. If the second is empty, it is focused.
    ''' </summary>
    Private Sub txtCc3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3.GotFocus
        If Len(txtCc2.Text) = 0 Then
            If Len(txtCc1.Text) = 0 Then
                txtCc1.Focus()
            Else
                ' Example: txtCc1 = "110" with txtCc2 empty clears txtCc2 and focuses it. txtCc1 =
                ' "1101" focuses txtCc2 without clearing it.
                If Len(txtCc1.Text) = 4 Then
                    txtCc2.Focus()
                Else
                    txtCc2.Text = ""
                    txtCc2.Focus()
                End If
            End If
        Else
            ' With the second segment filled, the major account must still be exactly four
            ' characters before the third segment may keep focus.
            If Len(txtCc1.Text) = 4 Then
                txtCc3.Focus()
            Else
                txtCc2.Text = ""
                txtCc2.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Last segment: a full box looks up the four-part code with sp_NomSubSubSub. On success, the
    ''' name goes to both lblDesc and strDesc, and focus stays here because there is no fifth
    ''' segment.
    ''' </summary>
    Private Sub txtCc4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4.TextChanged
        If Len(txtCc4.Text) = txtCc4.MaxLength Then
            strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text & " " & txtCc4.Text
            strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)

            Leer_NomCta()

            If strCtaM123 <> Nothing Then
                lblDesc.Text = strCtaM123.Trim
                ' strDesc is set only at this depth, so later messages that read it show the
                ' four-segment name.
                strDesc = strCtaM123.Trim
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Clearing re-raises TextChanged at length 0, which skips the lookup.
                txtCc4.Text = ""
                txtCc4.SelectAll()
                txtCc4.Focus()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Enter on the fourth segment: empty checks whether the three-segment account may take
    ''' movements, short values are padded, and a full box runs Verifica_Cc.
    ''' </summary>
    Private Sub txtCc4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select Case Len(txtCc4.Text)
                Case 0
                    ' Same flag logic as the third segment, but a missing account clears the
                    ' fourth segment rather than an earlier one.
                    Verifica_Cc()

                    If Not (bolExisteNivInf) Then
                        If Not (bolExisteCnt) Then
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
                    ' A full fourth segment runs Verifica_Cc directly. This branch reads none of
                    ' the flags afterwards.
                    Verifica_Cc()
            End Select
        End If
    End Sub

    Private Sub txtCc4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc4.KeyPress
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                ' Allowed characters are also passed to the form's own OnKeyPress, which raises
                ' the form's KeyPress event with the same arguments. e.Handled stays False, so the
                ' character still reaches the box.
                If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                    MyBase.OnKeyPress(e)
                Else
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Up arrow or Escape returns to the third segment.
    ''' </summary>
    Private Sub txtCc4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc3.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Redirects only when the third segment is empty, sending focus to the earliest empty segment
    ''' or to the third. With the third filled, focus stays here whatever the earlier lengths are.
    ''' </summary>
    Private Sub txtCc4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4.GotFocus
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
    ''' <summary>
    ''' The x set mirrors the first set with its own boxes and Verifica_Ccx, but it never writes
    ''' lblDesc. A full major account is looked up with sp_NomMayor.
    ''' </summary>
    Private Sub txtCc1x_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc1x.TextChanged
        If Len(txtCc1x.Text) = txtCc1x.MaxLength Then
            strCtaContab = txtCc1x.Text
            strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
            Leer_NomCta()

            If strCtaM123 <> Nothing Then
                txtcc2x.Focus()
            Else
                ' A missing major account keeps its text and selects it, so the next keystroke
                ' replaces it. Deeper segments clear their text instead.
                MessageBox.Show("No existe la cuenta de mayor " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc1x.SelectAll()
                txtCc1x.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter advances only with exactly four characters; the test uses the literal 4 rather than
    ''' MaxLength. Otherwise focus stays in the box.
    ''' </summary>
    Private Sub txtCc1x_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc1x.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(txtCc1x.Text) = 4 Then
                txtcc2x.Focus()
            Else
                txtCc1x.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter as the other segment boxes.
    ''' </summary>
    Private Sub txtCc1x_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc1x.KeyPress
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub
    Private Sub txtCc2x_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2x.TextChanged
        ' txtcc2x and txtCc2x name the same control, because VB identifiers ignore case.
        If Len(txtcc2x.Text) = txtcc2x.MaxLength Then
            strCtaContab = txtCc1x.Text & " " & txtcc2x.Text
            ' Example: "2001" and "0003" are joined into "2001 0003" and looked up with sp_NomSub.
            strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
            Leer_NomCta()

            If strCtaM123 <> Nothing Then
                txtcc3x.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtcc2x.Text = ""
                txtcc2x.SelectAll()
                txtcc2x.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc2x_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2x.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc1x.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the second-segment Enter handling of the first set: empty rejects a
    ''' major-account-only entry, 1 to 3 digits are padded, and a full box advances.
    ''' </summary>
    Private Sub txtCc2x_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2x.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select Case Len(txtcc2x.Text)
                Case 0
                    strCtaContab = txtCc1x.Text
                    ' Leer_CtaContab runs with strCtaContab set to the x major account, and
                    ' strDesc is read after it for the message.
                    Leer_CtaContab()
                    MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & _
                                    Chr(13) & "La cuenta " & txtCc1x.Text & " " & strDesc & _
                                    Chr(13) & "es una cuenta de mayor. ", "Cuenta contable no autorizada", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtcc2x.Focus()
                Case 1, 2, 3
                    ' Padding triggers TextChanged, which runs the two-segment lookup when the
                    ' result reaches MaxLength.
                    txtcc2x.Text = StrDup(4 - Len(txtcc2x.Text), "0") & txtcc2x.Text
                Case txtcc2x.MaxLength
                    txtcc3x.Focus()
            End Select
        End If
    End Sub

    Private Sub txtCc2x_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc2x.KeyPress
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The second x segment cannot keep focus while the x major account is empty.
    ''' </summary>
    Private Sub txtCc2x_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2x.GotFocus
        If Len(txtCc1x.Text) = 0 Then
            txtCc1x.Focus()
        End If

    End Sub
    ''' <summary>
    ''' The third x segment is looked up with sp_NomSubSub on a full box, and success moves straight
    ''' to the fourth x segment.
    ''' </summary>
    Private Sub txtCc3x_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3x.TextChanged
        If Len(txtcc3x.Text) = txtcc3x.MaxLength Then
            strCtaContab = txtCc1x.Text & " " & txtcc2x.Text & " " & txtcc3x.Text
            strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
            Leer_NomCta()

            If strCtaM123 <> Nothing Then
                txtcc4x.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Clearing re-raises TextChanged with an empty box, so no repeated lookup occurs.
                txtcc3x.Text = ""
                txtcc3x.SelectAll()
                txtcc3x.Focus()
            End If

        End If
    End Sub

    Private Sub txtCc3x_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3x.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtcc2x.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Enter on the third x segment follows the first set's rules, but the check goes through
    ''' Verifica_Ccx.
    ''' </summary>
    Private Sub txtCc3x_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3x.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select Case Len(txtcc3x.Text)
                Case 0
                    Verifica_Ccx()

                    If Not (bolExisteNivInf) Then
                        If Not (bolExisteCnt) Then
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' A missing two-segment account clears the second x segment and sends
                            ' the user back to it.
                            txtcc2x.Text = ""
                            txtcc2x.Focus()
                        End If
                    Else
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtcc3x.Focus()
                    End If

                Case 1, 2, 3
                    ' Example: "5" becomes "0005".
                    txtcc3x.Text = StrDup(4 - Len(txtcc3x.Text), "0") & txtcc3x.Text
                Case txtcc3x.MaxLength
                    txtcc4x.Focus()
            End Select
        End If
    End Sub

    Private Sub txtCc3x_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc3x.KeyPress
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Same redirect chain as txtCc3_GotFocus, applied to the x boxes.
    ''' </summary>
    Private Sub txtCc3x_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3x.GotFocus
        If Len(txtcc2x.Text) = 0 Then
            If Len(txtCc1x.Text) = 0 Then
                txtCc1x.Focus()
            Else
                If Len(txtCc1x.Text) = 4 Then
                    txtcc2x.Focus()
                Else
                    txtcc2x.Text = ""
                    txtcc2x.Focus()
                End If
            End If
        Else
            If Len(txtCc1x.Text) = 4 Then
                txtcc3x.Focus()
            Else
                txtcc2x.Text = ""
                txtcc2x.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' On success, the last x segment stores the name only in strDesc, with no label update and no
    ''' focus change.
    ''' </summary>
    Private Sub txtCc4x_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4x.TextChanged
        If Len(txtcc4x.Text) = txtcc4x.MaxLength Then
            strCtaContab = txtCc1x.Text & " " & txtcc2x.Text & " " & txtcc3x.Text & " " & txtcc4x.Text
            strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)

            Leer_NomCta()

            If strCtaM123 <> Nothing Then
                strDesc = strCtaM123.Trim
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The fourth box is cleared on a missing account, and the empty text stops the
                ' handler from looping.
                txtcc4x.Text = ""
                txtcc4x.SelectAll()
                txtcc4x.Focus()

            End If

        End If
    End Sub

    Private Sub txtCc4x_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4x.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtcc3x.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The empty case checks the three-segment x account through Verifica_Ccx. The full case calls
    ''' Verifica_Ccx without reading the flags.
    ''' </summary>
    Private Sub txtCc4x_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4x.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select Case Len(txtcc4x.Text)
                Case 0
                    Verifica_Ccx()

                    If Not (bolExisteNivInf) Then
                        If Not (bolExisteCnt) Then
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtcc4x.Text = ""
                            txtcc4x.Focus()
                        End If
                    Else
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtcc4x.Focus()
                    End If

                Case 1, 2, 3
                    txtcc4x.Text = StrDup(4 - Len(txtcc4x.Text), "0") & txtcc4x.Text
                Case txtcc4x.MaxLength
                    Verifica_Ccx()
            End Select
        End If
    End Sub

    Private Sub txtCc4x_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc4x.KeyPress
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                ' Allowed keys are forwarded to the form's OnKeyPress, as in txtCc4_KeyPress.
                If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                    MyBase.OnKeyPress(e)
                Else
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Redirects only while the third x segment is empty, choosing the earliest empty earlier
    ''' segment.
    ''' </summary>
    Private Sub txtCc4x_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4x.GotFocus
        If Len(txtcc3x.Text) = 0 Then
            If Len(txtcc2x.Text) = 0 Then
                If Len(txtCc1x.Text) = 0 Then
                    txtCc1x.Focus()
                Else
                    txtcc2x.Focus()
                End If
            Else
                txtcc3x.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' The y set repeats the x logic with its own boxes and Verifica_Ccy. A full major account is
    ''' looked up with sp_NomMayor.
    ''' </summary>
    Private Sub txtCc1y_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc1y.TextChanged
        If Len(txtCc1y.Text) = txtCc1y.MaxLength Then
            strCtaContab = txtCc1y.Text
            strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
            Leer_NomCta()

            If strCtaM123 <> Nothing Then
                txtCc2y.Focus()
            Else
                ' The text is kept and selected on failure, so typing overwrites the rejected
                ' major account.
                MessageBox.Show("No existe la cuenta de mayor " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc1y.SelectAll()
                txtCc1y.Focus()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter advances only when exactly four characters are present.
    ''' </summary>
    Private Sub txtCc1y_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc1y.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(txtCc1y.Text) = 4 Then
                txtCc2y.Focus()
            Else
                txtCc1y.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc1y_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc1y.KeyPress
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub
    ''' <summary>
    ''' A full second y segment is joined as "major sub" and looked up with sp_NomSub.
    ''' </summary>
    Private Sub txtCc2y_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2y.TextChanged
        If Len(txtCc2y.Text) = txtCc2y.MaxLength Then
            strCtaContab = txtCc1y.Text & " " & txtCc2y.Text
            strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
            Leer_NomCta()

            If strCtaM123 <> Nothing Then
                txtCc3y.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc2y.Text = ""
                txtCc2y.SelectAll()
                txtCc2y.Focus()

            End If
        End If
    End Sub

    ''' <summary>
    ''' An empty second y segment rejects a major-account-only entry, a short value is padded to
    ''' four digits, and a full box advances.
    ''' </summary>
    Private Sub txtCc2y_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2y.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select Case Len(txtCc2y.Text)
                Case 0
                    strCtaContab = txtCc1y.Text
                    ' strDesc is read after Leer_CtaContab to name the y major account in the
                    ' message.
                    Leer_CtaContab()
                    MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & _
                                    Chr(13) & "La cuenta " & txtCc1y.Text & " " & strDesc & _
                                    Chr(13) & "es una cuenta de mayor. ", "Cuenta contable no autorizada", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtCc2y.Focus()
                Case 1, 2, 3
                    txtCc2y.Text = StrDup(4 - Len(txtCc2y.Text), "0") & txtCc2y.Text
                Case txtCc2y.MaxLength
                    txtCc3y.Focus()
            End Select
        End If
    End Sub

    Private Sub txtCc2y_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc2y.KeyPress
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub

    Private Sub txtCc2y_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2y.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc1y.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Focus returns to the y major account while it is empty.
    ''' </summary>
    Private Sub txtCc2y_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2y.GotFocus
        If Len(txtCc1y.Text) = 0 Then
            txtCc1y.Focus()
        End If

    End Sub
    ''' <summary>
    ''' A full third y segment runs the sp_NomSubSub lookup and then moves on to txtCc4y.
    ''' </summary>
    Private Sub txtCc3y_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3y.TextChanged
        If Len(txtCc3y.Text) = txtCc3y.MaxLength Then
            strCtaContab = txtCc1y.Text & " " & txtCc2y.Text & " " & txtCc3y.Text
            strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
            Leer_NomCta()


            If strCtaM123 <> Nothing Then
                txtCc4y.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtCc3y.Text = ""
                txtCc3y.SelectAll()
                txtCc3y.Focus()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Empty Enter checks the two-segment y account through Verifica_Ccy and then the same two
    ''' flags.
    ''' </summary>
    Private Sub txtCc3y_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3y.KeyDown
        If e.KeyCode = Keys.Enter Then
            Select Case Len(txtCc3y.Text)
                Case 0
                    Verifica_Ccy()

                    If Not (bolExisteNivInf) Then
                        If Not (bolExisteCnt) Then
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            ' A missing account clears the second y segment and returns focus
                            ' there.
                            txtCc2y.Text = ""
                            txtCc2y.Focus()
                        End If
                    Else
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtCc3y.Focus()
                    End If

                Case 1, 2, 3
                    ' Example: "12" becomes "0012", which then fires the three-segment lookup.
                    txtCc3y.Text = StrDup(4 - Len(txtCc3y.Text), "0") & txtCc3y.Text
                Case txtCc3y.MaxLength
                    txtCc4y.Focus()
            End Select
        End If
    End Sub

    Private Sub txtCc3y_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc3y.KeyPress
        Select Case e.KeyChar
            Case Chr(13), Chr(9), Chr(27)
                e.Handled = True
            Case Else
                If Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
                    e.Handled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Up arrow or Escape moves back from the third y segment to the second.
    ''' </summary>
    Private Sub txtCc3y_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3y.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc2y.Focus()
        End If

    End Sub

#End Region
End Class
