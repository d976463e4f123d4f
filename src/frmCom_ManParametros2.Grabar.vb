' Stores the parameter screen's values and reads a warehouse record for this form.
' Grabar_parametros copies text boxes into shared variables and writes each check box as one "1"
' or "0" character at a fixed position of modVecCom. It also places the trade name inside
' strVecVarios, then builds one UPDATE on OpePrm keyed by strClave and calls Actualiza_datos and
' Exhibe_parametros. Leer_Almacen looks up OpeAlm by the key in strAlmacen, puts the row's second
' column into strAlmacen and sets bolExisteAlm. Both methods work through form and module
' variables rather than parameters.
Partial Public Class frmCom_ManParametros2
    Inherits System.Windows.Forms.Form

#Region "Otros Metodos"
    Private Sub Grabar_parametros()
        'Procedimiento para grabar y actualizar los parametros'
        modComent = txtTipIns.Text + txtIns.Text
        modAlmCom = txtAlmCom.Text
        modAlmVta = txtAlmVta.Text
        ' These conversions run outside any Try, so non-numeric text raises here and leaves the
        ' method before anything is saved, although the warehouse fields above are already
        ' assigned.
        modTca = CType(txtTca.Text, Decimal)
        mIva0 = CType(txtIva0.Text, Decimal)
        mIva1 = CType(txtIva1.Text, Decimal)
        mIva2 = CType(txtIva2.Text, Decimal)
        mIva3 = CType(txtIva3.Text, Decimal)

        ' The Mid statement replaces characters in place and never changes the string's length.
        ' modVecCom must therefore already be at least 170 characters long, the highest position
        ' written below. Positions are 1-based, so this sets the first character.
        If chkForCve.Checked Then
            Mid(modVecCom, 1, 1) = "1"
        Else
            Mid(modVecCom, 1, 1) = "0"
        End If

        ' Only the first character of txtTabIva is stored. If the box is empty, the Mid statement
        ' replaces nothing and position 2 keeps its previous value.
        Mid(modVecCom, 2, 1) = txtTabIva.Text

        If chkIva.Checked Then
            Mid(modVecCom, 3, 1) = "1"
        Else
            Mid(modVecCom, 3, 1) = "0"
        End If

        ' This flag is inverted compared with the others: the radP option writes "0" and the
        ' alternative writes "1".
        If radP.Checked Then
            Mid(modVecCom, 4, 1) = "0"
        Else
            Mid(modVecCom, 4, 1) = "1"
        End If

        If chkAutIva.Checked Then
            Mid(modVecCom, 5, 1) = "1"
        Else
            Mid(modVecCom, 5, 1) = "0"
        End If

        modAdu = txtAdu.Text

        If chkAutTca.Checked Then
            Mid(modVecCom, 6, 1) = "1"
        Else
            Mid(modVecCom, 6, 1) = "0"
        End If

        If chkAutMon.Checked Then
            Mid(modVecCom, 7, 1) = "1"
        Else
            Mid(modVecCom, 7, 1) = "0"
        End If

        If chkAutPco.Checked Then
            Mid(modVecCom, 8, 1) = "1"
        Else
            Mid(modVecCom, 8, 1) = "0"
        End If

        If chkExhFac.Checked Then
            Mid(modVecCom, 9, 1) = "1"
        Else
            Mid(modVecCom, 9, 1) = "0"
        End If
        If chkIntCnt.Checked Then
            Mid(modVecCom, 10, 1) = "1"
        Else
            Mid(modVecCom, 10, 1) = "0"
        End If

        If chkPed.Checked Then
            Mid(modVecCom, 11, 1) = "1"
        Else
            Mid(modVecCom, 11, 1) = "0"
        End If

        ' Positions are not contiguous. For example, 12 to 14 and 17 to 20 are skipped here, so
        ' characters already in those gaps are kept as they are.
        If chkFacZro.Checked Then
            Mid(modVecCom, 15, 1) = "1"
        Else
            Mid(modVecCom, 15, 1) = "0"
        End If

        If chkInsZro.Checked Then
            Mid(modVecCom, 16, 1) = "1"
        Else
            Mid(modVecCom, 16, 1) = "0"
        End If
        If chkSolImp.Checked Then
            Mid(modVecCom, 21, 1) = "1"
        Else
            Mid(modVecCom, 21, 1) = "0"
        End If
        If chkBorPol.Checked Then
            Mid(modVecCom, 22, 1) = "1"
        Else
            Mid(modVecCom, 22, 1) = "0"
        End If

        If chkExhExi.Checked Then
            Mid(modVecCom, 23, 1) = "1"
        Else
            Mid(modVecCom, 23, 1) = "0"
        End If
        If chkEnvMai.Checked Then
            Mid(modVecCom, 28, 1) = "1"
        Else
            Mid(modVecCom, 28, 1) = "0"
        End If
        If chkCancPol.Checked Then
            Mid(modVecCom, 43, 1) = "1"
        Else
            Mid(modVecCom, 43, 1) = "0"
        End If
        If chkRegPru.Checked Then
            Mid(modVecCom, 44, 1) = "1"
        Else
            Mid(modVecCom, 44, 1) = "0"
        End If

        If chkTabApl.Checked Then
            Mid(modVecCom, 45, 1) = "1"
        Else
            Mid(modVecCom, 45, 1) = "0"
        End If

        If chkDls.Checked Then
            Mid(modVecCom, 46, 1) = "1"
        Else
            Mid(modVecCom, 46, 1) = "0"
        End If

        If chkAltIns.Checked Then
            Mid(modVecCom, 47, 1) = "1"
        Else
            Mid(modVecCom, 47, 1) = "0"
        End If

        If chkPosb.Checked Then
            Mid(modVecCom, 48, 1) = "1"
        Else
            Mid(modVecCom, 48, 1) = "0"
        End If
        If chkAplCon.Checked Then
            Mid(modVecCom, 50, 1) = "1"
        Else
            Mid(modVecCom, 50, 1) = "0"
        End If
        If chkExhPol.Checked Then
            Mid(modVecCom, 51, 1) = "1"
        Else
            Mid(modVecCom, 51, 1) = "0"
        End If
        If chkImpPol.Checked Then
            Mid(modVecCom, 52, 1) = "1"
        Else
            Mid(modVecCom, 52, 1) = "0"
        End If

        If chkDescuento.Checked Then
            Mid(modVecCom, 53, 1) = "1"
        Else
            Mid(modVecCom, 53, 1) = "0"
        End If

        If chkCalc.Checked Then
            Mid(modVecCom, 55, 1) = "1"
        Else
            Mid(modVecCom, 55, 1) = "0"
        End If


        If chkCre.Checked Then
            Mid(modVecCom, 58, 1) = "1"
        Else
            Mid(modVecCom, 58, 1) = "0"
        End If


        If chkIntCxp.Checked Then
            Mid(modVecCom, 59, 1) = "1"
        Else
            Mid(modVecCom, 59, 1) = "0"
        End If

        If chkModCre.Checked Then
            Mid(modVecCom, 62, 1) = "1"
        Else
            Mid(modVecCom, 62, 1) = "0"
        End If

        If chkSie.Checked Then
            Mid(modVecCom, 63, 1) = "1"
        Else
            Mid(modVecCom, 63, 1) = "0"
        End If

        If chkDiot.Checked Then
            Mid(modVecCom, 64, 1) = "1"
        Else
            Mid(modVecCom, 64, 1) = "0"
        End If

        If chkPerModIva.Checked Then
            Mid(modVecCom, 71, 1) = "1"
        Else
            Mid(modVecCom, 71, 1) = "0"
        End If

        If chkCrePol.Checked Then
            Mid(modVecCom, 72, 1) = "1"
        Else
            Mid(modVecCom, 72, 1) = "0"
        End If

        If chkDscPro.Checked Then
            Mid(modVecCom, 73, 1) = "1"
        Else
            Mid(modVecCom, 73, 1) = "0"
        End If

        If chkTabApl2.Checked Then
            Mid(modVecCom, 74, 1) = "1"
        Else
            Mid(modVecCom, 74, 1) = "0"
        End If

        If chkTabApl3.Checked Then
            Mid(modVecCom, 76, 1) = "1"
        Else
            Mid(modVecCom, 76, 1) = "0"
        End If

        If chkModTxt.Checked Then
            Mid(modVecCom, 77, 1) = "1"
        Else
            Mid(modVecCom, 77, 1) = "0"
        End If

        If chkRepEsp.Checked Then
            Mid(modVecCom, 92, 1) = "1"
        Else
            Mid(modVecCom, 92, 1) = "0"
        End If

        If chkNoValImpFolFis.Checked Then
            Mid(modVecCom, 94, 1) = "1"
        Else
            Mid(modVecCom, 94, 1) = "0"
        End If

        If chkIncTodGpo.Checked Then
            Mid(modVecCom, 95, 1) = "1"
        Else
            Mid(modVecCom, 95, 1) = "0"
        End If

        ' This requires an item to be selected in cmbDias. With no selection, SelectedItem is
        ' Nothing and ToString raises.
        modDias = cmbDias.SelectedItem.ToString()

        If chkTipFac.Checked Then
            Mid(modVecCom, 96, 1) = "1"
        Else
            Mid(modVecCom, 96, 1) = "0"
        End If

        ' The index is saved as text rather than the item, so the order of cmbTipoFac's items
        ' defines the stored value. With no selection it becomes "-1".
        mTipFac = cmbTipoFac.SelectedIndex.ToString()

        If chkNoFecEST.Checked Then
            Mid(modVecCom, 98, 1) = "1"
        Else
            Mid(modVecCom, 98, 1) = "0"
        End If

        If chkGrabDocSvrCorpCxp.Checked Then
            Mid(modVecCom, 108, 1) = "1"
        Else
            Mid(modVecCom, 108, 1) = "0"
        End If

        If chkReFolFis.Checked Then
            Mid(modVecCom, 121, 1) = "1"
        Else
            Mid(modVecCom, 121, 1) = "0"
        End If


        If chkNoUpc.Checked Then
            Mid(modVecCom, 134, 1) = "1"
        Else
            Mid(modVecCom, 134, 1) = "0"
        End If

        If chkHabRem.Checked Then
            Mid(modVecCom, 146, 1) = "1"
        Else
            Mid(modVecCom, 146, 1) = "0"
        End If

        If chkEnviar.Checked Then
            Mid(modVecCom, 148, 1) = "1"
        Else
            Mid(modVecCom, 148, 1) = "0"
        End If

        If chkConsIns.Checked Then
            Mid(modVecCom, 168, 1) = "1"
        Else
            Mid(modVecCom, 168, 1) = "0"
        End If

        If chkNoIniCom.Checked Then
            Mid(modVecCom, 169, 1) = "1"
        Else
            Mid(modVecCom, 169, 1) = "0"
        End If

        If chkNoRes.Checked Then
            Mid(modVecCom, 170, 1) = "1"
        Else
            Mid(modVecCom, 170, 1) = "0"
        End If

        ' Unlike the IVA rates above, a failed conversion here does not stop the save. It falls
        ' back to 0.
        Try
            mdecPorRetIsr = CType(txtIsrRet.Text, Decimal)
        Catch ex As Exception
            mdecPorRetIsr = 0
        End Try

        Try
            mdecPorRetIva = CType(txtIvaRet.Text, Decimal)
        Catch ex As Exception
            mdecPorRetIva = 0
        End Try



        mCveIdeCli = txtIdeCli.Text
        mCveIdePrv = txtIdePrv.Text


        ' Each Try supplies its own fallback when the text is not a valid number: 100 here, 4 for
        ' the next two, 6 for txtPorOut and 1.25 for txtPorRetIsr.
        Try
            mdecPorDes = CType(txtPorDes.Text, Decimal)
        Catch ex As Exception
            mdecPorDes = 100
        End Try


        Try
            mdecPorRecRes = CType(txtPorRecRes.Text, Decimal)
        Catch ex As Exception
            mdecPorRecRes = 4
        End Try

        Try
            mdecPorFle = CType(txtPorFle.Text, Decimal)
        Catch ex As Exception
            mdecPorFle = 4
        End Try


        Try
            mdecPorOut = CType(txtPorOut.Text, Decimal)
        Catch ex As Exception
            mdecPorOut = 6
        End Try

        Try
            mdecPorRetIsrResico = CType(txtPorRetIsr.Text, Decimal)
        Catch ex As Exception
            mdecPorRetIsrResico = 1.25D
        End Try


        Try
            mNombreComercial = txtNomCom.Text.Trim()
            ' This pads the trimmed name with spaces to exactly 80 characters, for example "ABC"
            ' plus 77 spaces. A name longer than 80 gives StrDup a negative count, which raises,
            ' so the catch stores 80 spaces instead.
            mNombreComercial = mNombreComercial + StrDup(80 - Len(mNombreComercial), " ")
        Catch ex As Exception
            mNombreComercial = StrDup(80, " ")
        End Try

        Try
            ' This overwrites the 80 characters starting at position 10 of strVecVarios. Any error
            ' here is swallowed and strVecVarios stays unchanged. If strVecVarios ends before
            ' position 89, only the part up to its end is replaced.
            Mid(strVecVarios, 10, 80) = mNombreComercial
        Catch ex As Exception

        End Try

        Try
            mstrIdSuc = txtIdSuc.Text.Trim()
        Catch ex As Exception
            mstrIdSuc = ""
        End Try


        Try
            mstrLicSvrCorpCxp = txtLicSvrCorpCxp.Text.Trim()
        Catch ex As Exception
            mstrLicSvrCorpCxp = ""
        End Try


        Try
            mstrUrlSvrCorpCxp = txtUrlSvrCorpCxp.Text.Trim()
        Catch ex As Exception
            mstrUrlSvrCorpCxp = ""
        End Try


        ' Every value goes through PreparaStr except PrmVarios. For that column, single quotes are
        ' doubled inline and the surrounding quotes are added here.
        Try
            strPrm = "UPDATE OpePrm SET OpePrm_Alc = " + PreparaStr(modAlmCom) + _
            " ,OpePrm_Alv = " + PreparaStr(modAlmVta) + _
            " ,OpePrm_Tca = " + PreparaStr(CStr(modTca)) + _
            " ,OpePrm_Adu = " + PreparaStr(modAdu) + _
            " ,OpePrm_TipPol = " + PreparaStr(modTipo) + _
            " ,OpePrm_VecCom = " + PreparaStr(modVecCom) + _
            " ,OpePrm_VecFac = " + PreparaStr(modVecFac) + _
            " ,OpePrm_Coment = " + PreparaStr(modComent) + _
            " ,OpePrm_Sug = " + PreparaStr(modDias) + _
            " ,OpePrm_TipFac = " + PreparaStr(mTipFac) + _
            " ,OpePrm_RetIsr = " + PreparaStr(CStr(mdecPorRetIsr)) + _
            " ,OpePrm_RetIva = " + PreparaStr(CStr(mdecPorRetIva)) + _
            " ,OpePrm_IdeCli = " + PreparaStr(mCveIdeCli) + _
            " ,OpePrm_IdePrv = " + PreparaStr(mCveIdePrv) + _
            " ,OpePrm_PorcDesp = " + PreparaStr(CStr(mdecPorDes)) + _
            " ,OpePrm_PorcRecRes = " + PreparaStr(CStr(mdecPorRecRes)) + _
            " ,OpePrm_PorcFlet = " + PreparaStr(CStr(mdecPorFle)) + _
            " ,OpePrm_PrmVarios = '" + Replace(strVecVarios, "'", "''") + "'" + _
            " ,OpePrm_IdSuc = " + PreparaStr(mstrIdSuc) + _
            " ,OpePrm_UrlSvrCxp = " + PreparaStr(mstrUrlSvrCorpCxp) + _
            " ,OpePrm_LicSvrCxp = " + PreparaStr(mstrLicSvrCorpCxp) + _
               " ,OpePrm_PorOut = " + PreparaStr(CStr(mdecPorOut)) + _
                " ,OpePrm_PorRetIsr = " + PreparaStr(CStr(mdecPorRetIsrResico)) + _
                " ,OpePrm_Iva0 = " + PreparaStr(CStr(mIva0)) + _
                " ,OpePrm_Iva1 = " + PreparaStr(CStr(mIva1)) + _
                " ,OpePrm_Iva2 = " + PreparaStr(CStr(mIva2)) + _
                " ,OpePrm_Iva3 = " + PreparaStr(CStr(mIva3)) + _
                " WHERE OpePrm_Cve = " + PreparaStr(strClave)
            ' The adapter's UpdateCommand and strDatos both receive the finished statement before
            ' Actualiza_datos runs. Exhibe_parametros then runs after it.
            dapOpe.UpdateCommand = New SqlClient.SqlCommand(strPrm, cnnBDOpe)
            strDatos = strPrm
            Actualiza_datos()
            Exhibe_parametros()
            Beep()
        Finally
            ' The Finally disposes dapOpe whether or not the update succeeds. There is no Catch,
            ' so an error propagates to the caller and the Beep below is skipped. On success the
            ' user hears two beeps.
            dapOpe.Dispose()
        End Try

        Beep()

    End Sub

    ''' <summary>
    ''' strAlmacen is used both as the input key and as the output: on return it holds the looked-up
    ''' value, or "" when no row exists.
    ''' </summary>
    Private Sub Leer_Almacen()
        'Procedimiento para leer el almacen de la base de datos'
        Dim existe As Boolean
        Try
            ' The flag is reset first, so it is True only when a row was actually read during this
            ' call.
            bolExisteAlm = False
            ' The connection string is set before each Open because the connection is closed and
            ' disposed in the Finally every time.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = " + PreparaStr(strAlmacen)
            cmdAlm = New SqlClient.SqlCommand(strAlm, cnnBDOpe)
            dapAlm.SelectCommand = New SqlClient.SqlCommand(strAlm, cnnBDOpe)
            darAlm = cmdAlm.ExecuteReader()
            existe = darAlm.HasRows()
            If existe Then
                ' Only the first matching row is read.
                If darAlm.Read() Then
                    Try
                        ' GetString(1) takes the second column of the SELECT * result, so it
                        ' depends on the table's column order. A value that cannot be read as a
                        ' string, such as a null, becomes "" while bolExisteAlm is still set.
                        strAlmacen = darAlm.GetString(1).Trim()
                    Catch exR As Exception
                        strAlmacen = ""
                    End Try

                    bolExisteAlm = True
                End If
            Else
                strAlmacen = ""
            End If
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so the caller continues with
            ' bolExisteAlm still False.
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdAlm.Dispose()
            dapAlm.Dispose()
            ' The reader is closed before the connection, and only when it was created, because
            ' the query may fail before ExecuteReader returns.
            If darAlm IsNot Nothing Then darAlm.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
#End Region

End Class
