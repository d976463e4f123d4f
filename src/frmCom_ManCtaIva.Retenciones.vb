' Handles the account-code fields of the form. Three groups of four text boxes, with suffixes y, a
' and b, each hold one account key split into four-character segments. Agregar_espacios* rebuilds
' the spaced key in the shared field strCtaContab. Verifica_Cc* then checks each parent prefix and
' the full key with Leer_CtaContab, and for keys with a deeper level it also loads child accounts
' through Leer_NivelInf; Exhibe_* fetch the name of each level into the group's label. The two
' menu handlers pick a key from a catalog dialog, fill the a or b boxes, and run verification and
' display, saving strCtaContab around calls that rewrite it, since all these methods share
' form-level fields such as strClave, strCtaContab, strCtaContabAnt and strCtaM123.
Partial Public Class frmCom_ManCtaIva
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the parameter query for strClaveCnt on the shared connection and, when a row comes
    ''' back, copies its third column into modVecAud; bolExisteRegistro ends True only after that
    ''' copy succeeds, so callers can tell a missing row or a failed read from success.
    ''' </summary>
    Private Sub Leer_ParametrosCnt()
        'Programa que lee la tabla de parametros
        'para obtener los datos de la empresa
        Try
            ' Reset first so a True left by an earlier call cannot survive an empty result or a
            ' failed read.
            bolExisteRegistro = False
            ' The connection string is assigned on every call because the Finally block closes and
            ' disposes the shared connection each time.
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strPrm = "SELECT * FROM CntPrm " & _
                   "WHERE CntPrm_Cve = " & _
                    PreparaStr(strClaveCnt)
            cmdCnt = New SqlClient.SqlCommand(strPrm, cnnBDCnt)
            dapCnt.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDCnt)
            darCnt = cmdCnt.ExecuteReader()
            ' Only the first matching row is used; GetString(2) reads the zero-based third column
            ' and throws if it is NULL or not text, which the inner Catch reports without setting
            ' bolExisteRegistro.
            If darCnt.HasRows Then
                If darCnt.Read Then
                    Try
                        modVecAud = darCnt.GetString(2)
                        bolExisteRegistro = True
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdCnt.Dispose()
            dapCnt.Dispose()
            darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Validates the y-group key level by level: each ancestor prefix of the spaced key is checked
    ''' with Leer_CtaContab, and the full key is checked last. Example: boxes 1101, 0001, blank,
    ''' blank give strClave 11010001 (length 8) and strCtaContab 1101 0001; the code checks 1101,
    ''' lists the 14-character children of 1101 0001, then checks 1101 0001 itself.
    ''' </summary>
    Private Sub Verifica_Ccy()
        strClave = (txtCc1y.Text.Trim + txtCc2y.Text.Trim + txtCc3y.Text.Trim + txtCc4y.Text.Trim).Trim
        ' With all four boxes blank nothing is looked up and focus returns to the first segment.
        If Len(strClave) = 0 Then
            txtCc1y.Focus()
            Exit Sub
        End If
        Agregar_espaciosy()
        ' The flag starts True and is cleared only for 16-character keys, which have no deeper
        ' level to list.
        bolExisteNivInf = True
        ' Case values count characters without spaces (8, 12, 16), while the Mid positions below
        ' refer to the spaced form in strCtaContab, where segments start at 1, 6, 11 and 16.
        Select Case Len(strClave)
            Case 8
                ' Leer_CtaContab works on strCtaContab, so the spaced key is saved in
                ' strCtaContabAnt, replaced by the prefix being checked, and restored right after
                ' the call.
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                ' LEFT(...,9) matches the two-segment key and LEN = 14 keeps only accounts exactly
                ' one segment deeper, that is the three-segment children.
                strNivInf = "SELECT * FROM CntCat " & _
                            "WHERE LEFT(CntCat_Clave,9) = " & _
                        PreparaStr(strCtaContab) & _
                        " AND LEN(CntCat_Clave)= " & _
                        PreparaStr("14") & _
                        ""
                Leer_NivelInf()
            ' Three segments: checks the one- and two-segment prefixes, then lists the
            ' four-segment children.
            Case 12
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strNivInf = "SELECT * FROM CntCat " & _
                            "WHERE LEFT(CntCat_Clave,14) = " & _
                        PreparaStr(strCtaContab) & _
                        " AND LEN(CntCat_Clave)= " & _
                        PreparaStr("19") & _
                        ""
                Leer_NivelInf()
            Case 16
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4) & " " & _
                                Mid(strCtaContab, 11, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt

                ' A four-segment key is the deepest level, so no child query is built and the flag
                ' records that there is none.
                bolExisteNivInf = False
            Case 19
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4) & " " & _
                                Mid(strCtaContab, 11, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4) & " " & _
                                Mid(strCtaContab, 11, 4) & " " & _
                                Mid(strCtaContab, 16, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt

                bolExisteNivInf = False

        End Select

        ' Every non-empty key ends with a check of strCtaContab as built by Agregar_espaciosy;
        ' keys of length 1, 2 or 4 get only this one check.
        Leer_CtaContab()

    End Sub

    ''' <summary>
    ''' Turns the unspaced key into the spaced catalog form by inserting a space after every four
    ''' characters, so 110100010002 becomes 1101 0001 0002. Lengths other than 1, 2, 4, 8, 12 and 16
    ''' match no Case and leave strCtaContab empty, so a partly filled segment yields an empty key.
    ''' </summary>
    Private Sub Agregar_espaciosy()
        strClave = (txtCc1y.Text.Trim + txtCc2y.Text.Trim + txtCc3y.Text.Trim + txtCc4y.Text.Trim).Trim
        strCtaContab = ""
        Select Case Len(strClave)
            Case 1, 2, 4
                strCtaContab = Mid(strClave, 1, 4)
            Case 8
                strCtaContab = Mid(strClave, 1, 4) & " " & _
                                Mid(strClave, 5, 4)
            Case 12
                strCtaContab = Mid(strClave, 1, 4) & " " & _
                                Mid(strClave, 5, 4) & " " & _
                                Mid(strClave, 9, 4)
            Case 16
                strCtaContab = Mid(strClave, 1, 4) & " " & _
                                Mid(strClave, 5, 4) & " " & _
                                Mid(strClave, 9, 4) & " " & _
                                Mid(strClave, 13, 4)
        End Select
    End Sub

    ''' <summary>
    ''' Looks up the first-segment name through sp_NomMayor and shows it in lblDescY; the following
    ''' Exhibe_*y methods do the same for two, three and four segments with sp_NomSub, sp_NomSubSub
    ''' and sp_NomSubSubSub.
    ''' </summary>
    Private Sub Exhibe_Mayory()
        strCtaContab = txtCc1y.Text
        strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
        Leer_NomCta()
        ' For strings, comparing with Nothing also matches an empty string, so both a missing and
        ' an empty name leave the label blank instead of calling Trim on Nothing.
        If strCtaM123 <> Nothing Then
            lblDescY.Text = strCtaM123.Trim
        Else : lblDescY.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub1y()
        ' The box texts are joined untrimmed with single spaces, so the key has the catalog's
        ' spaced layout only when each box holds exactly four characters.
        strCtaContab = txtCc1y.Text & " " & txtCc2y.Text
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDescY.Text = strCtaM123.Trim
        Else : lblDescY.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub2y()
        strCtaContab = txtCc1y.Text & " " & txtCc2y.Text & " " & txtCc3y.Text
        strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDescY.Text = strCtaM123.Trim
        Else : lblDescY.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub3y()
        strCtaContab = txtCc1y.Text & " " & txtCc2y.Text & " " & txtCc3y.Text & " " & txtCc4y.Text
        strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDescY.Text = strCtaM123.Trim
        Else : lblDescY.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' After the catalog dialog closes, modClaveCnt is read as the selected key; an empty value
    ''' means there is nothing to load, and focus returns to the first a box.
    ''' </summary>
    Private Sub mnuConCatCta4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConCatCta4.Click
        Try
            Dim frmCatCta As New frmCom_CatCtaDesMay
            frmCatCta.ShowDialog()
            frmCatCta.Dispose()
            If modClaveCnt = "" Then
                txtCc1a.Focus()
                Exit Sub
            Else : txtCc1a.Text = Mid(modClaveCnt, 1, 4)
                txtCc2a.Text = Mid(modClaveCnt, 6, 4)
                txtCc3a.Text = Mid(modClaveCnt, 11, 4)
                txtCc4a.Text = Mid(modClaveCnt, 16, 4)
                lblDesa.Text = ""
            End If
            strCtaContab = modClaveCnt
            ' Verifica_Cca overwrites strCtaContab, so the selected key is kept in strCtaContaba
            ' and restored before choosing which names to show.
            strCtaContaba = strCtaContab
            Verifica_Cca()
            strCtaContab = strCtaContaba
            ' Lengths here are of the spaced key (4, 9, 14, 19). Each level's Exhibe call
            ' overwrites lblDesa, so the last call decides the text; a 14-character key, for
            ' example, ends showing the three-segment name.
            Select Case Len(strCtaContab)
                Case 4
                    Exhibe_Mayora()
                Case 9
                    Exhibe_Mayora()
                    Exhibe_Sub1a()
                Case 14
                    Exhibe_Mayora()
                    Exhibe_Sub1a()
                    Exhibe_Sub2a()
                Case 19
                    Exhibe_Mayora()
                    Exhibe_Sub1a()
                    Exhibe_Sub2a()
                    Exhibe_Sub3a()
                Case Else
                    ' A key of any other length shows no name and leaves strCtaM123 empty.
                    strCtaM123 = ""
            End Select

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same level-by-level validation as Verifica_Ccy, applied to the a-group boxes, with
    ''' Agregar_espaciosa supplying the spaced key.
    ''' </summary>
    Private Sub Verifica_Cca()
        strClave = (txtCc1a.Text.Trim + txtCc2a.Text.Trim + txtCc3a.Text.Trim + txtCc4a.Text.Trim).Trim
        If Len(strClave) = 0 Then
            txtCc1a.Focus()
            Exit Sub
        End If
        Agregar_espaciosa()
        bolExisteNivInf = True
        Select Case Len(strClave)
            Case 8
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strNivInf = "SELECT * FROM CntCat " & _
                            "WHERE LEFT(CntCat_Clave,9) = " & _
                        PreparaStr(strCtaContab) & _
                        " AND LEN(CntCat_Clave)= " & _
                        PreparaStr("14") & _
                        ""
                Leer_NivelInf()
            Case 12
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                ' For three segments the children listed are the 19-character keys whose first 14
                ' characters equal the spaced key.
                strNivInf = "SELECT * FROM CntCat " & _
                            "WHERE LEFT(CntCat_Clave,14) = " & _
                        PreparaStr(strCtaContab) & _
                        " AND LEN(CntCat_Clave)= " & _
                        PreparaStr("19") & _
                        ""
                Leer_NivelInf()
            Case 16
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4) & " " & _
                                Mid(strCtaContab, 11, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt

                ' Full four-segment a key: all three prefixes are checked and no child list is
                ' loaded.
                bolExisteNivInf = False
            Case 19
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4) & " " & _
                                Mid(strCtaContab, 11, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4) & " " & _
                                Mid(strCtaContab, 11, 4) & " " & _
                                Mid(strCtaContab, 16, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt

                bolExisteNivInf = False

        End Select

        Leer_CtaContab()

    End Sub

    ''' <summary>
    ''' Builds the spaced a-group key the same way as Agregar_espaciosy; 16 characters become four
    ''' segments separated by three spaces, 19 characters in all.
    ''' </summary>
    Private Sub Agregar_espaciosa()
        strClave = (txtCc1a.Text.Trim + txtCc2a.Text.Trim + txtCc3a.Text.Trim + txtCc4a.Text.Trim).Trim
        strCtaContab = ""
        Select Case Len(strClave)
            Case 1, 2, 4
                strCtaContab = Mid(strClave, 1, 4)
            Case 8
                strCtaContab = Mid(strClave, 1, 4) & " " & _
                                Mid(strClave, 5, 4)
            Case 12
                strCtaContab = Mid(strClave, 1, 4) & " " & _
                                Mid(strClave, 5, 4) & " " & _
                                Mid(strClave, 9, 4)
            Case 16
                strCtaContab = Mid(strClave, 1, 4) & " " & _
                                Mid(strClave, 5, 4) & " " & _
                                Mid(strClave, 9, 4) & " " & _
                                Mid(strClave, 13, 4)
        End Select
    End Sub

    ''' <summary>
    ''' Shows the first-segment name for the a group in lblDesa; the menu handler calls it before
    ''' the deeper Exhibe_Sub*a methods so deeper names replace it.
    ''' </summary>
    Private Sub Exhibe_Mayora()
        strCtaContab = txtCc1a.Text
        strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)

        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDesa.Text = strCtaM123.Trim
        Else : lblDesa.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub1a()
        strCtaContab = txtCc1a.Text & " " & txtCc2a.Text
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDesa.Text = strCtaM123.Trim
        Else : lblDesa.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub2a()
        strCtaContab = txtCc1a.Text & " " & txtCc2a.Text & " " & txtCc3a.Text
        strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDesa.Text = strCtaM123.Trim
        Else : lblDesa.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub3a()
        strCtaContab = txtCc1a.Text & " " & txtCc2a.Text & " " & txtCc3a.Text & " " & txtCc4a.Text
        strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblDesa.Text = strCtaM123.Trim
        Else : lblDesa.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same catalog pick-and-show sequence as mnuConCatCta4_Click, but it fills the b boxes, keeps
    ''' the key in strCtaContabb and writes names to lblDesb.
    ''' </summary>
    Private Sub mnuConCatCta5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConCatCta5.Click
        Try
            Dim frmCatCta As New frmCom_CatCtaDesMay
            frmCatCta.ShowDialog()
            frmCatCta.Dispose()
            If modClaveCnt = "" Then
                txtCc1b.Focus()
                Exit Sub
            Else : txtCc1b.Text = Mid(modClaveCnt, 1, 4)
                txtCc2b.Text = Mid(modClaveCnt, 6, 4)
                txtCc3b.Text = Mid(modClaveCnt, 11, 4)
                txtCc4b.Text = Mid(modClaveCnt, 16, 4)
                lblDesb.Text = ""
            End If
            strCtaContab = modClaveCnt
            strCtaContabb = strCtaContab
            ' Verifica_Ccb rewrites strCtaContab, hence the copy kept just before and restored
            ' just after.
            Verifica_Ccb()
            strCtaContab = strCtaContabb
            Select Case Len(strCtaContab)
                Case 4
                    Exhibe_Mayorb()
                Case 9
                    Exhibe_Mayorb()
                    Exhibe_Sub1b()
                Case 14
                    Exhibe_Mayorb()
                    Exhibe_Sub1b()
                    Exhibe_Sub2b()
                Case 19
                    Exhibe_Mayorb()
                    Exhibe_Sub1b()
                    Exhibe_Sub2b()
                    Exhibe_Sub3b()
                Case Else
                    strCtaM123 = ""
            End Select
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' b-group copy of the level-by-level validation; Agregar_espaciosb supplies the spaced key in
    ''' strCtaContab before the prefix checks.
    ''' </summary>
    Private Sub Verifica_Ccb()
        strClave = (txtCc1b.Text.Trim + txtCc2b.Text.Trim + txtCc3b.Text.Trim + txtCc4b.Text.Trim).Trim
        If Len(strClave) = 0 Then
            txtCc1b.Focus()
            Exit Sub
        End If
        Agregar_espaciosb()
        bolExisteNivInf = True
        Select Case Len(strClave)
            Case 8
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strNivInf = "SELECT * FROM CntCat " & _
                            "WHERE LEFT(CntCat_Clave,9) = " & _
                        PreparaStr(strCtaContab) & _
                        " AND LEN(CntCat_Clave)= " & _
                        PreparaStr("14") & _
                        ""
                Leer_NivelInf()
            Case 12
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                ' Child listing for a three-segment b key: 19-character accounts sharing its first
                ' 14 characters.
                strNivInf = "SELECT * FROM CntCat " & _
                            "WHERE LEFT(CntCat_Clave,14) = " & _
                        PreparaStr(strCtaContab) & _
                        " AND LEN(CntCat_Clave)= " & _
                        PreparaStr("19") & _
                        ""
                Leer_NivelInf()
            Case 16
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4) & " " & _
                                Mid(strCtaContab, 11, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt

                bolExisteNivInf = False
            Case 19
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4) & " " & _
                                Mid(strCtaContab, 11, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt
                strCtaContabAnt = strCtaContab
                strCtaContab = Mid(strCtaContab, 1, 4) & " " & _
                                Mid(strCtaContab, 6, 4) & " " & _
                                Mid(strCtaContab, 11, 4) & " " & _
                                Mid(strCtaContab, 16, 4)
                Leer_CtaContab()
                strCtaContab = strCtaContabAnt

                bolExisteNivInf = False

        End Select

        ' Final check of the full spaced b key, made after any prefix checks and child listing.
        Leer_CtaContab()

    End Sub

End Class
