' Moves one purchasing-parameters record between module-level variables and this form's controls,
' and writes it back to the OpePrm table. Exhibe_parametros fills the text boxes and check boxes
' from the variables, reading modVecCom one character per option, where "1" means checked.
' Grabar_parametros goes the other way: it copies the controls into the same variables, rewrites
' modVecCom in place, and sends one parameterized UPDATE for the row keyed by strClave. It then
' calls Exhibe_parametros so the screen shows the stored, formatted values. Actualiza_datos runs
' whatever SQL text is in strDatos, and both database paths share cnnBDOpe and cmdDatos and
' dispose them when they finish.
Imports System.Data.SqlClient
Partial Public Class frmCom_ManParametros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only reads module variables and writes controls, apart from the lookups it triggers. Every
    ''' position it reads from modVecCom is also written by Grabar_parametros, so the two lists must
    ''' stay in step.
    ''' </summary>
    Private Sub Exhibe_parametros()
        ' "#0.00" keeps at least one integer digit and exactly two decimals, so 16 shows as
        ' "16.00" and 0.5 as "0.50".
        txtIva0.Text = Format(mIva0, "#0.00")
        txtIva1.Text = Format(mIva1, "#0.00")
        txtIva2.Text = Format(mIva2, "#0.00")
        txtIva3.Text = Format(mIva3, "#0.00")
        ' modComent holds one leading character followed by up to five more. For example, "A12345"
        ' splits into "A" and "12345", and Grabar_parametros joins the two boxes back in the same
        ' order.
        txtTipIns.Text = Mid(modComent, 1, 1)
        txtIns.Text = Mid(modComent, 2, 5)
        txtAlmCom.Text = modAlmCom
        ' strAlmacen is used both ways: it carries the code into Leer_Almacen, and whatever it
        ' holds after the call becomes the label text. It must be set again before each call.
        strAlmacen = txtAlmCom.Text
        Call Leer_Almacen()
        lblAlmCom.Text = strAlmacen
        txtAlmVta.Text = modAlmVta
        ' The same shared variable is reused for the sales warehouse. This works only because the
        ' purchase label was already copied out on the line above.
        strAlmacen = txtAlmVta.Text
        Call Leer_Almacen()
        lblAlmVta.Text = strAlmacen
        ' Five decimals are shown for the rate, so 17.5 appears as "17.50000".
        txtTca.Text = Format(modTca, "###0.00000")
        ' The Mid function returns an empty string when the position lies past the end of
        ' modVecCom. A short vector therefore leaves this and every later flag unchecked instead
        ' of raising an error.
        If Mid(modVecCom, 1, 1) = "1" Then
            chkForCve.Checked = True
        Else
            chkForCve.Checked = False
        End If
        txtTabIva.Text = Mid(modVecCom, 2, 1)
        ' A missing or empty position 2 is shown as table "1". The box then holds "1", so the next
        ' save writes "1" into that position.
        If Len(txtTabIva.Text) = 0 Then
            txtTabIva.Text = "1"
        End If
        ' Leer_Iva runs only after the table number, or its default, has been placed in txtTabIva.
        Call Leer_Iva()
        If Mid(modVecCom, 3, 1) = "1" Then
            chkIva.Checked = True
        Else
            chkIva.Checked = False
        End If
        ' Only "0" selects radP. Any other character, including an empty result from a short
        ' vector, selects radD.
        If Mid(modVecCom, 4, 1) = "0" Then
            radP.Checked = True
        Else
            radD.Checked = True
        End If
        txtAdu.Text = modAdu
        If Mid(modVecCom, 5, 1) = "1" Then
            chkAutIva.Checked = True
        Else
            chkAutIva.Checked = False
        End If
        If Mid(modVecCom, 6, 1) = "1" Then
            chkAutTca.Checked = True
        Else
            chkAutTca.Checked = False
        End If
        If Mid(modVecCom, 7, 1) = "1" Then
            chkAutMon.Checked = True
        Else
            chkAutMon.Checked = False
        End If
        If Mid(modVecCom, 8, 1) = "1" Then
            chkAutPco.Checked = True
        Else
            chkAutPco.Checked = False
        End If
        If Mid(modVecCom, 9, 1) = "1" Then
            chkExhFac.Checked = True
        Else
            chkExhFac.Checked = False
        End If
        If Mid(modVecCom, 10, 1) = "1" Then
            chkIntCnt.Checked = True
        Else
            chkIntCnt.Checked = False
        End If
        txtTp.Text = modTipo
        ' The lookup for txtTp runs only when staCnx is "1". Otherwise the box shows modTipo
        ' without the lookup.
        If staCnx = "1" Then
            Call Leer_TipPol()
        End If
        If Mid(modVecCom, 11, 1) = "1" Then
            chkPed.Checked = True
        Else
            chkPed.Checked = False
        End If
        If Mid(modVecCom, 15, 1) = "1" Then
            chkFacZro.Checked = True
        Else
            chkFacZro.Checked = False
        End If
        If Mid(modVecCom, 16, 1) = "1" Then
            chkInsZro.Checked = True
        Else
            chkInsZro.Checked = False
        End If
        If Mid(modVecCom, 21, 1) = "1" Then
            chkSolImp.Checked = True
        Else
            chkSolImp.Checked = False
        End If
        If Mid(modVecCom, 22, 1) = "1" Then
            chkBorPol.Checked = True
        Else
            chkBorPol.Checked = False
        End If
        If Mid(modVecCom, 23, 1) = "1" Then
            chkExhExi.Checked = True
        Else
            chkExhExi.Checked = False
        End If
        If Mid(modVecCom, 28, 1) = "1" Then
            chkEnvMai.Checked = True
        Else
            chkEnvMai.Checked = False
        End If
        If Mid(modVecCom, 43, 1) = "1" Then
            chkCancPol.Checked = True
        Else
            chkCancPol.Checked = False
        End If
        If Mid(modVecCom, 44, 1) = "1" Then
            chkRegPru.Checked = True
        Else
            chkRegPru.Checked = False
        End If
        If Mid(modVecCom, 45, 1) = "1" Then
            chkTabApl.Checked = True
        Else
            chkTabApl.Checked = False
        End If
        If Mid(modVecCom, 46, 1) = "1" Then
            chkDls.Checked = True
        Else
            chkDls.Checked = False
        End If
        If Mid(modVecCom, 47, 1) = "1" Then
            chkAltIns.Checked = True
        Else
            chkAltIns.Checked = False
        End If
        If Mid(modVecCom, 48, 1) = "1" Then
            chkPosb.Checked = True
        Else
            chkPosb.Checked = False
        End If
        If Mid(modVecCom, 50, 1) = "1" Then
            chkAplCon.Checked = True
        Else
            chkAplCon.Checked = False
        End If
        If Mid(modVecCom, 51, 1) = "1" Then
            chkExhPol.Checked = True
        Else
            chkExhPol.Checked = False
        End If
        If Mid(modVecCom, 52, 1) = "1" Then
            chkImpPol.Checked = True
        Else
            chkImpPol.Checked = False
        End If
        If Mid(modVecCom, 53, 1) = "1" Then
            chkDescuento.Checked = True
        Else
            chkDescuento.Checked = False
        End If
        If Mid(modVecCom, 55, 1) = "1" Then
            chkCalc.Checked = True
        Else
            chkCalc.Checked = False
        End If
        If Mid(modVecCom, 58, 1) = "1" Then
            chkCre.Checked = True
        Else
            chkCre.Checked = False
        End If
        If Mid(modVecCom, 59, 1) = "1" Then
            chkIntCxp.Checked = True
        Else
            chkIntCxp.Checked = False
        End If
        If Mid(modVecCom, 62, 1) = "1" Then
            chkModCre.Checked = True
        Else
            chkModCre.Checked = False
        End If
        If Mid(modVecCom, 63, 1) = "1" Then
            chkSie.Checked = True
        Else
            chkSie.Checked = False
        End If
        If Mid(modVecCom, 64, 1) = "1" Then
            chkDiot.Checked = True
        Else
            chkDiot.Checked = False
        End If
        If Mid(modVecCom, 71, 1) = "1" Then
            chkPerModIva.Checked = True
        Else
            chkPerModIva.Checked = False
        End If
        If Mid(modVecCom, 72, 1) = "1" Then
            chkCrePol.Checked = True
        Else
            chkCrePol.Checked = False
        End If
        If Mid(modVecCom, 73, 1) = "1" Then
            chkDscPro.Checked = True
        Else
            chkDscPro.Checked = False
        End If
        If Mid(modVecCom, 74, 1) = "1" Then
            chkTabApl2.Checked = True
        Else
            chkTabApl2.Checked = False
        End If
        If Mid(modVecCom, 76, 1) = "1" Then
            chkTabApl3.Checked = True
        Else
            chkTabApl3.Checked = False
        End If
        If Mid(modVecCom, 77, 1) = "1" Then
            chkModTxt.Checked = True
        Else
            chkModTxt.Checked = False
        End If
        If Mid(modVecCom, 92, 1) = "1" Then
            chkRepEsp.Checked = True
        Else
            chkRepEsp.Checked = False
        End If
        If Mid(modVecCom, 94, 1) = "1" Then
            chkNoValImpFolFis.Checked = True
        Else
            chkNoValImpFolFis.Checked = False
        End If
        If Mid(modVecCom, 95, 1) = "1" Then
            chkIncTodGpo.Checked = True
        Else
            chkIncTodGpo.Checked = False
        End If
        If Mid(modVecCom, 96, 1) = "1" Then
            chkTipFac.Checked = True
        Else
            chkTipFac.Checked = False
        End If
        If Mid(modVecCom, 98, 1) = "1" Then
            chkNoFecEST.Checked = True
        Else
            chkNoFecEST.Checked = False
        End If
        If Mid(modVecCom, 108, 1) = "1" Then
            chkGrabDocSvrCorpCxp.Checked = True
        Else
            chkGrabDocSvrCorpCxp.Checked = False
        End If
        If Mid(modVecCom, 121, 1) = "1" Then
            chkReFolFis.Checked = True
        Else
            chkReFolFis.Checked = False
        End If
        If Mid(modVecCom, 134, 1) = "1" Then
            chkNoUpc.Checked = True
        Else
            chkNoUpc.Checked = False
        End If
        If Mid(modVecCom, 146, 1) = "1" Then
            chkHabRem.Checked = True
        Else
            chkHabRem.Checked = False
        End If
        If Mid(modVecCom, 148, 1) = "1" Then
            chkEnviar.Checked = True
        Else
            chkEnviar.Checked = False
        End If
        If Mid(modVecCom, 168, 1) = "1" Then
            chkConsIns.Checked = True
        Else
            chkConsIns.Checked = False
        End If
        If Mid(modVecCom, 169, 1) = "1" Then
            chkNoIniCom.Checked = True
        Else
            chkNoIniCom.Checked = False
        End If
        If Mid(modVecCom, 170, 1) = "1" Then
            chkNoRes.Checked = True
        Else
            chkNoRes.Checked = False
        End If
        If Mid(modVecCom, 171, 1) = "1" Then
            chkEnvWhat.Checked = True
        Else
            chkEnvWhat.Checked = False
        End If
        If Mid(modVecCom, 172, 1) = "1" Then
            chkFmtDes.Checked = True
        Else
            chkFmtDes.Checked = False
        End If
        If Mid(modVecCom, 173, 1) = "1" Then
            chkEmp.Checked = True
        Else
            chkEmp.Checked = False
        End If

        ' The stored value is a count starting at 1 and is mapped to a zero-based index, so "3"
        ' selects the third item. Saving stores the item's text, so the item at index k must read
        ' k+1 for the value to round-trip.
        cmbDias.SelectedIndex = CInt(modDias) - 1
        ' Val turns an empty or non-numeric mTipFac into 0, which selects the first item. Saving
        ' writes the index back as text, so the value round-trips.
        cmbTipoFac.SelectedIndex = CInt(Val(mTipFac))
        ' Six decimals are shown, so 10.6667 appears as "10.666700".
        txtIsrRet.Text = Format(mdecPorRetIsr, "#0.000000")
        txtIvaRet.Text = Format(mdecPorRetIva, "#0.000000")
    End Sub

    ''' <summary>
    ''' Runs the SQL already placed in strDatos, with no parameters, against the operations
    ''' database.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            ' The Finally block disposes the shared connection, so the connection string is set
            ' again before every Open.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch myerror As Exception
            ' The error is shown here and not rethrown, so the caller continues as if the
            ' statement had run.
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cmdDatos IsNot Nothing Then
                cmdDatos.Dispose()
            End If
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Procedimiento para grabar y actualizar los parámetros: pasa la pantalla a las variables del
    ''' módulo, arma modVecCom con las casillas (una posición por opción) y graba el renglón strClave
    ''' de OpePrm. Tomado de frmCom_ManParametros2.Grabar_parametros, con los controles que sólo tiene
    ''' esta pantalla (chkEnvWhat 171, chkFmtDes 172, chkEmp 173, teléfono y correo del remitente).
    ''' </summary>
    Private Sub Grabar_parametros()
        ' The two boxes are joined without padding. If the first box holds more than one
        ' character, every later character in modComent shifts on the next display.
        modComent = txtTipIns.Text + txtIns.Text
        modAlmCom = txtAlmCom.Text
        modAlmVta = txtAlmVta.Text
        ' Como en ManParametros2, una tasa en blanco o no numérica detiene la grabación aquí.
        modTca = CType(txtTca.Text, Decimal)
        ' These conversions run after modComent, modAlmCom, modAlmVta and modTca are already
        ' overwritten. A failure here leaves those variables changed, while modVecCom and the
        ' database stay untouched.
        mIva0 = CType(txtIva0.Text, Decimal)
        mIva1 = CType(txtIva1.Text, Decimal)
        mIva2 = CType(txtIva2.Text, Decimal)
        mIva3 = CType(txtIva3.Text, Decimal)
        modAdu = txtAdu.Text

        ' Las posiciones que no se escriben aquí conservan su valor.
        Mid(modVecCom, 1, 1) = If(chkForCve.Checked, "1", "0")
        ' La posición 2 es el número de tabla de iva; vacía, conserva el valor anterior.
        Mid(modVecCom, 2, 1) = txtTabIva.Text
        ' The Mid statement overwrites characters in place and never changes the string's length.
        ' Each write here has length 1, so positions not listed, such as 12 to 14 or 17 to 20,
        ' pass through unchanged.
        Mid(modVecCom, 3, 1) = If(chkIva.Checked, "1", "0")
        ' Moneda: radP (pesos) guarda "0", radD (dólares) "1".
        Mid(modVecCom, 4, 1) = If(radP.Checked, "0", "1")
        Mid(modVecCom, 5, 1) = If(chkAutIva.Checked, "1", "0")
        Mid(modVecCom, 6, 1) = If(chkAutTca.Checked, "1", "0")
        Mid(modVecCom, 7, 1) = If(chkAutMon.Checked, "1", "0")
        Mid(modVecCom, 8, 1) = If(chkAutPco.Checked, "1", "0")
        Mid(modVecCom, 9, 1) = If(chkExhFac.Checked, "1", "0")
        Mid(modVecCom, 10, 1) = If(chkIntCnt.Checked, "1", "0")
        Mid(modVecCom, 11, 1) = If(chkPed.Checked, "1", "0")
        Mid(modVecCom, 15, 1) = If(chkFacZro.Checked, "1", "0")
        Mid(modVecCom, 16, 1) = If(chkInsZro.Checked, "1", "0")
        Mid(modVecCom, 21, 1) = If(chkSolImp.Checked, "1", "0")
        Mid(modVecCom, 22, 1) = If(chkBorPol.Checked, "1", "0")
        Mid(modVecCom, 23, 1) = If(chkExhExi.Checked, "1", "0")
        Mid(modVecCom, 28, 1) = If(chkEnvMai.Checked, "1", "0")
        Mid(modVecCom, 43, 1) = If(chkCancPol.Checked, "1", "0")
        Mid(modVecCom, 44, 1) = If(chkRegPru.Checked, "1", "0")
        Mid(modVecCom, 45, 1) = If(chkTabApl.Checked, "1", "0")
        Mid(modVecCom, 46, 1) = If(chkDls.Checked, "1", "0")
        Mid(modVecCom, 47, 1) = If(chkAltIns.Checked, "1", "0")
        Mid(modVecCom, 48, 1) = If(chkPosb.Checked, "1", "0")
        Mid(modVecCom, 50, 1) = If(chkAplCon.Checked, "1", "0")
        Mid(modVecCom, 51, 1) = If(chkExhPol.Checked, "1", "0")
        Mid(modVecCom, 52, 1) = If(chkImpPol.Checked, "1", "0")
        Mid(modVecCom, 53, 1) = If(chkDescuento.Checked, "1", "0")
        Mid(modVecCom, 55, 1) = If(chkCalc.Checked, "1", "0")
        Mid(modVecCom, 58, 1) = If(chkCre.Checked, "1", "0")
        Mid(modVecCom, 59, 1) = If(chkIntCxp.Checked, "1", "0")
        Mid(modVecCom, 62, 1) = If(chkModCre.Checked, "1", "0")
        Mid(modVecCom, 63, 1) = If(chkSie.Checked, "1", "0")
        Mid(modVecCom, 64, 1) = If(chkDiot.Checked, "1", "0")
        Mid(modVecCom, 71, 1) = If(chkPerModIva.Checked, "1", "0")
        Mid(modVecCom, 72, 1) = If(chkCrePol.Checked, "1", "0")
        Mid(modVecCom, 73, 1) = If(chkDscPro.Checked, "1", "0")
        Mid(modVecCom, 74, 1) = If(chkTabApl2.Checked, "1", "0")
        Mid(modVecCom, 76, 1) = If(chkTabApl3.Checked, "1", "0")
        Mid(modVecCom, 77, 1) = If(chkModTxt.Checked, "1", "0")
        Mid(modVecCom, 92, 1) = If(chkRepEsp.Checked, "1", "0")
        Mid(modVecCom, 94, 1) = If(chkNoValImpFolFis.Checked, "1", "0")
        Mid(modVecCom, 95, 1) = If(chkIncTodGpo.Checked, "1", "0")
        Mid(modVecCom, 96, 1) = If(chkTipFac.Checked, "1", "0")
        Mid(modVecCom, 98, 1) = If(chkNoFecEST.Checked, "1", "0")
        Mid(modVecCom, 108, 1) = If(chkGrabDocSvrCorpCxp.Checked, "1", "0")
        Mid(modVecCom, 121, 1) = If(chkReFolFis.Checked, "1", "0")
        Mid(modVecCom, 134, 1) = If(chkNoUpc.Checked, "1", "0")
        Mid(modVecCom, 146, 1) = If(chkHabRem.Checked, "1", "0")
        Mid(modVecCom, 148, 1) = If(chkEnviar.Checked, "1", "0")
        Mid(modVecCom, 168, 1) = If(chkConsIns.Checked, "1", "0")
        Mid(modVecCom, 169, 1) = If(chkNoIniCom.Checked, "1", "0")
        Mid(modVecCom, 170, 1) = If(chkNoRes.Checked, "1", "0")
        Mid(modVecCom, 171, 1) = If(chkEnvWhat.Checked, "1", "0")
        Mid(modVecCom, 172, 1) = If(chkFmtDes.Checked, "1", "0")
        ' Every index written here is read at the same index in Exhibe_parametros, so a flag saved
        ' and then redisplayed keeps its state. Change an index in both places or in neither.
        Mid(modVecCom, 173, 1) = If(chkEmp.Checked, "1", "0")

        ' The combo item's text is stored, not its index, which is why Exhibe_parametros subtracts
        ' 1 when restoring it.
        modDias = cmbDias.SelectedItem.ToString()
        ' The selected index is stored as text, for example "2", and is turned back into an index
        ' with Val on display.
        mTipFac = cmbTipoFac.SelectedIndex.ToString()

        Try
            ' Blank or non-numeric withholding rates do not stop the save. They become 0 and 0 is
            ' written.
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

        Try
            ' Each of these rates falls back to a fixed value when its box cannot be converted:
            ' 100 here, then 4, 4, 6 and 1.25. The fallback is what gets written to the table.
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

        ' El nombre comercial ocupa las posiciones 10 a 89 de strVecVarios, rellenado a 80.
        Try
            mNombreComercial = txtNomCom.Text.Trim()
            ' The name is padded to exactly 80 characters, so "ACME" gains 76 spaces. A trimmed
            ' name longer than 80 makes the count negative, StrDup throws, and the catch stores 80
            ' spaces.
            mNombreComercial = mNombreComercial + StrDup(80 - Len(mNombreComercial), " ")
        Catch ex As Exception
            mNombreComercial = StrDup(80, " ")
        End Try
        Try
            ' If this replacement fails, the error is ignored and strVecVarios is saved as it was.
            Mid(strVecVarios, 10, 80) = mNombreComercial
        Catch ex As Exception

        End Try

        ' These five values are trimmed before saving, so leading or trailing spaces typed in the
        ' boxes are not stored.
        mstrIdSuc = txtIdSuc.Text.Trim()
        mstrLicSvrCorpCxp = txtLicSvrCorpCxp.Text.Trim()
        mstrUrlSvrCorpCxp = txtUrlSvrCorpCxp.Text.Trim()
        mTelRem = txtTelRem.Text.Trim()
        mEmaRem = txtEma.Text.Trim()

        Try
            ' The connection string is set again for the same reason as in Actualiza_datos: the
            ' connection is disposed at the end of each call.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strPrm = "UPDATE OpePrm SET OpePrm_Alc = @Alc, OpePrm_Alv = @Alv, OpePrm_Tca = @Tca, OpePrm_Adu = @Adu" & _
                ", OpePrm_TipPol = @TipPol, OpePrm_VecCom = @VecCom, OpePrm_VecFac = @VecFac, OpePrm_Coment = @Coment" & _
                ", OpePrm_Sug = @Sug, OpePrm_TipFac = @TipFac, OpePrm_RetIsr = @RetIsr, OpePrm_RetIva = @RetIva" & _
                ", OpePrm_IdeCli = @IdeCli, OpePrm_IdePrv = @IdePrv, OpePrm_PorcDesp = @PorcDesp, OpePrm_PorcRecRes = @PorcRecRes" & _
                ", OpePrm_PorcFlet = @PorcFlet, OpePrm_PrmVarios = @PrmVarios, OpePrm_IdSuc = @IdSuc, OpePrm_UrlSvrCxp = @UrlSvrCxp" & _
                ", OpePrm_LicSvrCxp = @LicSvrCxp, OpePrm_PorOut = @PorOut, OpePrm_PorRetIsr = @PorRetIsr" & _
                ", OpePrm_Iva0 = @Iva0, OpePrm_Iva1 = @Iva1, OpePrm_Iva2 = @Iva2, OpePrm_Iva3 = @Iva3" & _
                ", OpePrm_TelRem = @TelRem, OpePrm_EmaRem = @EmaRem WHERE OpePrm_Cve = @Cve"
            cmdDatos = New SqlCommand(strPrm, cnnBDOpe)
            With cmdDatos.Parameters
                ' Text values pass through ParametroStr, while decimal values, strVecVarios and
                ' strClave go to AddWithValue as they are.
                .AddWithValue("@Alc", ParametroStr(modAlmCom))
                .AddWithValue("@Alv", ParametroStr(modAlmVta))
                .AddWithValue("@Tca", modTca)
                .AddWithValue("@Adu", ParametroStr(modAdu))
                .AddWithValue("@TipPol", ParametroStr(modTipo))
                .AddWithValue("@VecCom", ParametroStr(modVecCom))
                .AddWithValue("@VecFac", ParametroStr(modVecFac))
                .AddWithValue("@Coment", ParametroStr(modComent))
                .AddWithValue("@Sug", ParametroStr(modDias))
                .AddWithValue("@TipFac", ParametroStr(mTipFac))
                .AddWithValue("@RetIsr", mdecPorRetIsr)
                .AddWithValue("@RetIva", mdecPorRetIva)
                .AddWithValue("@IdeCli", ParametroStr(mCveIdeCli))
                .AddWithValue("@IdePrv", ParametroStr(mCveIdePrv))
                .AddWithValue("@PorcDesp", mdecPorDes)
                .AddWithValue("@PorcRecRes", mdecPorRecRes)
                .AddWithValue("@PorcFlet", mdecPorFle)
                .AddWithValue("@PrmVarios", strVecVarios)
                .AddWithValue("@IdSuc", ParametroStr(mstrIdSuc))
                .AddWithValue("@UrlSvrCxp", ParametroStr(mstrUrlSvrCorpCxp))
                .AddWithValue("@LicSvrCxp", ParametroStr(mstrLicSvrCorpCxp))
                .AddWithValue("@PorOut", mdecPorOut)
                .AddWithValue("@PorRetIsr", mdecPorRetIsrResico)
                .AddWithValue("@Iva0", mIva0)
                .AddWithValue("@Iva1", mIva1)
                .AddWithValue("@Iva2", mIva2)
                .AddWithValue("@Iva3", mIva3)
                .AddWithValue("@TelRem", ParametroStr(mTelRem))
                .AddWithValue("@EmaRem", ParametroStr(mEmaRem))
                ' strClave selects the single row to update. If no row matches, the UPDATE affects
                ' zero rows and raises no error.
                .AddWithValue("@Cve", strClave)
            End With
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' Passed on, so the caller shows it, writes no audit entry and keeps the form open.
            Throw New Exception("Error al actualizar datos: " & ex.Message, ex)
        Finally
            ' The Finally block also runs when the catch rethrows, so the command and connection
            ' are released on both paths.
            If cmdDatos IsNot Nothing Then
                cmdDatos.Dispose()
            End If
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
        ' Redisplay happens only after a successful UPDATE. It replaces what was typed with the
        ' stored, formatted values, so an unreadable withholding rate reappears as "0.000000".
        Exhibe_parametros()
        ' The beep marks a completed save and is not reached when the UPDATE fails.
        Beep()
    End Sub
End Class
