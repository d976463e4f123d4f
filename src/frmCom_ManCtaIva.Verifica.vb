' Checks account codes typed into groups of four text boxes against the CntCat chart of accounts
' in a SQL Server database. Codes are built as up to four four-character segments joined by single
' spaces, and the string length shows the depth: 4, 9, 14 or 19 characters. Leer_NomCta runs a
' stored procedure and leaves the name in strCtaM123. Leer_CtaContab and Leer_NivelInf query
' CntCat and set strDesc, bolExisteCnt and bolExisteNivInf. These results travel between methods
' only through shared form fields, so a caller must read each one before the next lookup
' overwrites it.
Imports System.Data.SqlClient
Imports System.Data
Imports ControlTextBoxString

Partial Public Class frmCom_ManCtaIva
    Inherits System.Windows.Forms.Form

#Region "Subrutinas para verificar la información en las cuentas contables"

    ''' <summary>
    ''' Sends focus back when an earlier segment is missing. With both earlier boxes empty it goes
    ''' to the first box. With only the first box filled it goes to the second box, and the second
    ''' box is cleared first unless the first holds exactly 4 characters. With the second box
    ''' filled, a first box of any length other than 4 also clears the second box and focuses it.
    ''' </summary>
    Private Sub txtCc3y_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3y.GotFocus
        If Len(txtCc2y.Text) = 0 Then
            If Len(txtCc1y.Text) = 0 Then
                txtCc1y.Focus()
            Else
                If Len(txtCc1y.Text) = 4 Then
                    txtCc2y.Focus()
                Else
                    txtCc2y.Text = ""
                    txtCc2y.Focus()
                End If
            End If
        Else
            If Len(txtCc1y.Text) = 4 Then
                txtCc3y.Focus()
            Else
                txtCc2y.Text = ""
                txtCc2y.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc4y_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4y.TextChanged
        ' The lookup runs only once the last box is full. For example "1105", "0001", "0002",
        ' "0003" become "1105 0001 0002 0003" for sp_NomSubSubSub.
        If Len(txtCc4y.Text) = txtCc4y.MaxLength Then
            strCtaContab = txtCc1y.Text & " " & txtCc2y.Text & " " & txtCc3y.Text & " " & txtCc4y.Text
            strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)
            Leer_NomCta()
            ' In VB, comparing a String with Nothing treats Nothing as "", so a lookup that
            ' returns an empty name is also reported as missing.
            If strCtaM123 <> Nothing Then
                strDesc = strCtaM123.Trim
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                ' Clearing the box raises TextChanged again, but at length 0 the lookup is
                ' skipped, so the handler does not loop.
                txtCc4y.Text = ""
                txtCc4y.SelectAll()
                txtCc4y.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc4y_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4y.KeyDown
        ' Only Enter acts. An empty box checks the account built from the earlier segments, a
        ' partial entry is zero-padded, and a full box checks the complete account.
        If e.KeyCode = Keys.Enter Then
            Select Case Len(txtCc4y.Text)
                Case 0
                    Verifica_Ccy()
                    ' Verifica_Ccy is expected to leave bolExisteNivInf and bolExisteCnt set for
                    ' this check.
                    If bolExisteNivInf Then
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & _
                                "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & _
                                   Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        txtCc4y.Focus()
                    Else
                        If bolExisteCnt = False Then
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            txtCc4y.Text = ""
                            txtCc4y.Focus()
                        End If
                    End If
                Case 1, 2, 3
                    ' Left-pads to four digits: "42" becomes StrDup(2, "0") & "42" = "0042". If
                    ' that fills MaxLength, the TextChanged lookup runs.
                    txtCc4y.Text = StrDup(4 - Len(txtCc4y.Text), "0") & txtCc4y.Text
                Case txtCc4y.MaxLength
                    Verifica_Ccy()
            End Select
        End If
    End Sub

    Private Sub txtCc4y_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc4y.KeyPress
        ' Return, Tab and Escape count as control characters, so they must be tested before the
        ' IsControl branch, or they would be typed into the box.
        If e.KeyChar = ChrW(Keys.Return) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            ' Handled stays False here, so digits and editing keys such as Backspace reach the
            ' box.
            MyBase.OnKeyPress(e)
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtCc4y_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4y.KeyUp
        ' Up arrow or Escape steps back to the third segment.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc3y.Focus()
        End If
    End Sub

    Private Sub txtCc4y_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4y.GotFocus
        ' Only acts when the third box is empty. It moves focus to the second box's successor or
        ' earlier: the first box if it is empty, the second box if that is empty, otherwise the
        ' third.
        If Len(txtCc3y.Text) = 0 Then
            If Len(txtCc2y.Text) = 0 Then
                If Len(txtCc1y.Text) = 0 Then
                    txtCc1y.Focus()
                Else
                    txtCc2y.Focus()
                End If
            Else
                txtCc3y.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The caller must set strNomCta first. ExecuteScalar returns the first column of the first
    ''' row, or Nothing when there are no rows. An error shows its message and leaves strCtaM123 as
    ''' Nothing, which callers read as "account not found".
    ''' </summary>
    Private Sub Leer_NomCta()
        Try
            ' The connection string is set before every Open because the Finally block disposes
            ' the connection at the end of each call.
            cnnBDCntNomCta.ConnectionString = modstrcnnBDCnt
            cnnBDCntNomCta.Open()
            cmdNomCta = New SqlCommand(strNomCta, cnnBDCntNomCta)
            strCtaM123 = cmdNomCta.ExecuteScalar
        Catch ex As Exception
            strCtaM123 = Nothing
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdNomCta.Dispose()
            cnnBDCntNomCta.Close()
            cnnBDCntNomCta.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up strCtaContab as an exact CntCat_Clave. strDesc and bolExisteCnt are reset first, so
    ''' a miss or an error leaves "" and False.
    ''' </summary>
    Private Sub Leer_CtaContab()
        strDesc = ""
        Try
            bolExisteCnt = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strCuenta = "SELECT * " & _
                        "FROM CntCat " & _
                        "WHERE CntCat_Clave = " & PreparaStr(strCtaContab)
            cmdCuenta = New SqlCommand(strCuenta, cnnBDCnt)
            dapCuenta.SelectCommand = New SqlCommand(strCuenta, cnnBDCnt)
            darCuenta = cmdCuenta.ExecuteReader
            If darCuenta.HasRows Then
                If darCuenta.Read Then
                    ' The second column of the CntCat row is taken as the account description.
                    strDesc = darCuenta.GetString(1).Trim
                    bolExisteCnt = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCuenta.Dispose()
            dapCuenta.Dispose()
            If darCuenta IsNot Nothing Then darCuenta.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' strClave holds the digits without spaces, so lengths 8, 12 and 16 mean two, three and four
    ''' segments. Each parent prefix is looked up in turn and its name is shown in lblDesc. For two
    ''' or three segments, CntCat is then searched for children one level down. The final lookup
    ''' sets strDesc and bolExisteCnt for the full account.
    ''' </summary>
    Private Sub Verifica_Cc()
        strClave = (txtCc1.Text.Trim & txtCc2.Text.Trim & txtCc3.Text.Trim & txtCc4.Text.Trim).Trim
        If Len(strClave) <> 0 Then
            Agregar_espacios()
            lblDesc.Text = ""
            ' Starts True so a single-segment code, which matches no Case, is treated as having
            ' subaccounts.
            bolExisteNivInf = True
            Select Case Len(strClave)
                Case 8
                    ' Leer_CtaContab reads strCtaContab, so the full formatted code is saved here
                    ' and restored after each prefix lookup.
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    ' Each level overwrites the label, and the final lookup below puts
                    ' back the full account's own name when it exists.
                    lblDesc.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    ' For "1105 0001" this matches keys whose first 9 characters are "1105 0001"
                    ' and whose length is 14, that is direct children such as "1105 0001 0002".
                    strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,9) = " & PreparaStr(strCtaContab) & " AND LEN(CntCat_Clave)= " & PreparaStr("14") & ""
                    Leer_NivelInf()
                Case 12
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    lblDesc.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    ' In the spaced form, characters 1-4 are segment one, character 5 is a space
                    ' and 6-9 are segment two. For "1105 0001 0002" this gives "1105 0001".
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    lblDesc.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,14) = " & PreparaStr(strCtaContab) & " AND LEN(CntCat_Clave)= " & PreparaStr("19") & ""
                    Leer_NivelInf()
                Case 16
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    lblDesc.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    lblDesc.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4) & " " & Mid(strCtaContab, 11, 4)
                    Leer_CtaContab()
                    lblDesc.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    ' Four segments is the deepest level, so no child query runs and the flag is
                    ' cleared.
                    bolExisteNivInf = False
            End Select
            ' Runs with the restored full code, so strDesc and bolExisteCnt describe the whole
            ' account, not its last prefix.
            Leer_CtaContab()
            If bolExisteCnt Then lblDesc.Text = strDesc
        Else
            txtCc1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Applies the same level-by-level checks as Verifica_Cc to the x boxes but writes no label.
    ''' Callers read strDesc, bolExisteCnt and bolExisteNivInf afterward.
    ''' </summary>
    Private Sub Verifica_Ccx()
        strClave = (txtCc1x.Text.Trim & txtcc2x.Text.Trim & txtcc3x.Text.Trim & txtcc4x.Text.Trim).Trim
        If Len(strClave) <> 0 Then
            Agregar_espaciosx()
            bolExisteNivInf = True
            Select Case Len(strClave)
                Case 8
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,9) = " & PreparaStr(strCtaContab) & " AND LEN(CntCat_Clave)= " & PreparaStr("14") & ""
                    Leer_NivelInf()
                Case 12
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,14) = " & PreparaStr(strCtaContab) & " AND LEN(CntCat_Clave)= " & PreparaStr("19") & ""
                    Leer_NivelInf()
                Case 16
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4) & " " & Mid(strCtaContab, 11, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    bolExisteNivInf = False
                Case 19
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4) & " " & Mid(strCtaContab, 11, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4) & " " & Mid(strCtaContab, 11, 4) & " " & Mid(strCtaContab, 16, 4)
                    Leer_CtaContab()
                    strCtaContab = strCtaContabAnt
                    bolExisteNivInf = False

            End Select
            Leer_CtaContab()
        Else
            txtCc1x.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Turns the unspaced digits into the spaced key form. For example "110500010002" (length 12)
    ''' becomes "1105 0001 0002". Lengths 1, 2 and 4 copy up to the first four characters, and any
    ''' other length not listed leaves strCtaContab empty.
    ''' </summary>
    Private Sub Agregar_espacios()
        strClave = (txtCc1.Text.Trim & txtCc2.Text.Trim & txtCc3.Text.Trim & txtCc4.Text.Trim).Trim
        strCtaContab = ""
        Select Case Len(strClave)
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
    Private Sub Agregar_espaciosx()
        ' Same formatting, read from the x boxes.
        strClave = (txtCc1x.Text.Trim & txtcc2x.Text.Trim & txtcc3x.Text.Trim & txtcc4x.Text.Trim).Trim
        strCtaContab = ""
        Select Case Len(strClave)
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
    ''' The caller must set strNivInf first. The flag becomes True only when the query returns at
    ''' least one row. On an error the message is shown and the flag stays False.
    ''' </summary>
    Private Sub Leer_NivelInf()
        Try
            bolExisteNivInf = False
            cnnBDCnt2.ConnectionString = modstrcnnBDCnt
            cnnBDCnt2.Open()
            cmdNivInf = New SqlCommand(strNivInf, cnnBDCnt2)
            dapNivInf.SelectCommand = New SqlCommand(strNivInf, cnnBDCnt2)
            darNivInf = cmdNivInf.ExecuteReader
            If darNivInf.HasRows Then bolExisteNivInf = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdNivInf.Dispose()
            dapNivInf.Dispose()
            If darNivInf IsNot Nothing Then darNivInf.Close()
            cnnBDCnt2.Close()
            cnnBDCnt2.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Each display routine picks the stored procedure for its depth: sp_NomMayor for one segment,
    ''' sp_NomSub for two, sp_NomSubSub for three, sp_NomSubSubSub for four. The name goes to the
    ''' label, or the label is cleared, and strCtaM123 is left for the caller.
    ''' </summary>
    Private Sub Exhibe_Mayor()
        strCtaContab = txtCc1.Text
        strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDesc.Text = strCtaM123.Trim
        Else
            lblDesc.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub1()
        strCtaContab = txtCc1.Text & " " & txtCc2.Text
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDesc.Text = strCtaM123.Trim
        Else
            lblDesc.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub2()
        strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text
        strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDesc.Text = strCtaM123.Trim
        Else
            lblDesc.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub3()
        strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text & " " & txtCc4.Text
        strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDesc.Text = strCtaM123.Trim
        Else
            lblDesc.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' The x variants build the code from the x boxes and write to lblDescX instead.
    ''' </summary>
    Private Sub Exhibe_Mayorx()
        strCtaContab = txtCc1x.Text
        strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDescX.Text = strCtaM123.Trim
        Else
            lblDescX.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub1x()
        strCtaContab = txtCc1x.Text & " " & txtcc2x.Text
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDescX.Text = strCtaM123.Trim
        Else
            lblDescX.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub2x()
        strCtaContab = txtCc1x.Text & " " & txtcc2x.Text & " " & txtcc3x.Text
        strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDescX.Text = strCtaM123.Trim
        Else
            lblDescX.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub3x()
        strCtaContab = txtCc1x.Text & " " & txtcc2x.Text & " " & txtcc3x.Text & " " & txtcc4x.Text
        strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDescX.Text = strCtaM123.Trim
        Else
            lblDescX.Text = ""
        End If
    End Sub

    Private Function ValidaCtaContab() As Boolean
        ' All four boxes are joined here. Trim drops the trailing spaces of empty boxes, so
        ' "1105" alone gives length 4. A gap such as an empty second box gives length 10 and falls
        ' to Case Else.
        strCtaContab = (txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text & " " & txtCc4.Text).Trim
        ' The levels are shown from the top down, and each call overwrites strCtaM123, so only the
        ' deepest level's lookup decides existence. For "1105 0001 0002" (length 14) the
        ' sp_NomSubSub result is the one tested below.
        Select Case Len(strCtaContab)
            Case 4
                Exhibe_Mayor()
            Case 9
                Exhibe_Mayor()
                Exhibe_Sub1()
            Case 14
                Exhibe_Mayor()
                Exhibe_Sub1()
                Exhibe_Sub2()
            Case 19
                Exhibe_Mayor()
                Exhibe_Sub1()
                Exhibe_Sub2()
                Exhibe_Sub3()
            Case Else
                ' "" compares equal to Nothing below, so a code with gaps or odd lengths is
                ' rejected as nonexistent.
                strCtaM123 = ""
        End Select
        If strCtaM123 = Nothing Then
            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            bolExisteRegistro = False
            Return False
        Else
            ' Verifica_Cc fills strDesc, used in the message, and bolExisteNivInf. The account is
            ' accepted only if it exists and has no deeper subaccounts, and bolExisteRegistro
            ' mirrors the result.
            Verifica_Cc()
            If bolExisteNivInf Then
                MessageBox.Show("Sólo se permiten cuentas contables de último nivel." & Chr(13) & _
                                "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & _
                                   Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                bolExisteRegistro = False
                Return False
            Else
                bolExisteRegistro = True
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds a SQL literal. A blank value becomes the unquoted keyword NULL. Otherwise single
    ''' quotes are doubled, outer spaces are trimmed and the value is wrapped in quotes, so " 12'3 "
    ''' becomes "'12''3'". Inner spaces, as in "1105 0001", are kept.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function

    Public Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", _
                             Optional ByVal Password As String = "", _
                             Optional ByVal DataSource As String = "") As String
        ' An already open connection counts as success without a new test. Otherwise the
        ' connection is opened and always closed again, returning "" on success or the error text.
        If cnnBDCnt.State <> ConnectionState.Open Then
            Try
                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open()
                Return ""
            Catch ex As Exception
                Return ex.Message
            Finally
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
            End Try
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' First sets the status fields to 1 or 0 from the connection test, along with the label colors
    ''' and tooltips.
    ''' </summary>
    Private Sub Conexion_a_Contabilidad()
        If PruebaConexion_BDCnt() <> "" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada.  " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "Sin conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Inactivada.  " & Chr(13) & modstrBDCnt)
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            lblBDCnt.ForeColor = Color.Red
        Else
            lblMsgBD.ForeColor = Color.Blue
            lblMsgBD.Text = "Interfase a Contabilidad Activada.  " & modstrBDCnt & " con conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Activada." & Chr(13) & "Con conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Activada.  " & Chr(13) & modstrBDCnt)
            staCnx = "1"
            modIntCnx = 1
            mIntCnt = 1
            lblBDCnt.ForeColor = Color.Green
        End If

        ' A "0" in the tenth character of modVecCom turns the link off whatever the test found, as
        ' the tooltip text states, a manual setting from parameters.
        If Mid(modVecCom, 10, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."

            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "La conexión a la Base de Datos está " & Chr(13) & "inactivada en forma manual." & Chr(13) & "Opción en parámetros.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Inactivada.  " & Chr(13) & modstrBDCnt)

            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            lblBDCnt.ForeColor = Color.Red
        End If

        ' Copied last, so modStaCnx reflects the manual override too.
        modStaCnx = staCnx

    End Sub
#End Region

End Class
