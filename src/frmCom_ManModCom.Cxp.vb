' Saves a purchase invoice entered on the form: item lines are written into the detail grid's
' view, and saving may convert amounts to pesos, check or create an accounting voucher, write the
' document, and for credit purchases insert or update the payables rows in CxpDoc and CxpCdx. Each
' database helper opens its connection from a stored connection string, runs one command built as
' text, and closes and disposes the connection in Finally. State passes between methods through
' form fields: Leer_DocCxp sets bolExisteDoc and strClave for Modificar_Cxp, Grabar_DocCxp sets
' strClaveCxp, strFechaG and strFechaG2 for Grabar_CdxCxp, and Actualiza_datosCxp reports failure
' in bolErrCxp. The database helpers show errors in a message box instead of raising them.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the current item into davCdx, appending a row when bolNuevoCdx is True and otherwise
    ''' overwriting the selected row, then recalculates totals and sets bolNuevoCdx back to True so
    ''' the next entry is a new row unless a caller changes it.
    ''' </summary>
    Private Sub Registra_EnGrid()

        Call Tipo_de_Cambio()

        decCan = Math.Round(decCan, 4)
        decUni = Math.Round(decUni, 4)
        decExt = decCan * decUni
        decExt = Math.Round(decExt, 4)

        Try
            lblUni.Text = strUco
        Catch ex As Exception

        End Try
        ' When flag position 173 of modVecCom is "1" or decFem exceeds 1, quantity is multiplied
        ' and unit price divided by decFem, so the extension keeps its value: 2 units at 30 with
        ' decFem 12 become 24 at 2.5, still 60.
        If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then
            decCan = (CDec(txtCan.Text) * decFem)
            decUni = (CDec(txtUni.Text) / decFem)
        Else

            ' With Option Strict Off the text box values are converted to Decimal implicitly.
            decCan = txtCan.Text
            decUni = txtUni.Text
        End If
        ' The extension stored in the row comes from the adjusted quantity and price, without
        ' rounding.
        decExt = decUni * decCan
        If bolNuevoCdx Then
            Try
                Dim dvwNvo As DataRowView
                ' AddNew gives a pending DataRowView; EndEdit commits it to the view's table.
                dvwNvo = davCdx.AddNew
                dvwNvo.BeginEdit()

                dvwNvo("aIns") = strClaveIns.Trim
                dvwNvo("aTxt") = lblIns.Text.Trim
                dvwNvo("aCan") = decCan
                dvwNvo("aUco") = lblUni.Text.Trim
                dvwNvo("aUni") = decUni
                dvwNvo("aExt") = decExt
                dvwNvo("aTiv") = strTiv
                ' IVA is a percentage of the extension: an extension of 60 with decIvaIns 16 gives
                ' 9.6.
                dvwNvo("aIva") = decExt * decIvaIns / 100
                dvwNvo("aPes") = 0
                dvwNvo.EndEdit()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Else
            Try
                ' The grid's current row index is used as the position in davCdx, so the row
                ' changed is the one selected in grdCdx.
                davCdx(grdCdx.CurrentRowIndex())("aIns") = strClaveIns.Trim
                davCdx(grdCdx.CurrentRowIndex())("aTxt") = lblIns.Text.Trim
                davCdx(grdCdx.CurrentRowIndex())("aCan") = decCan
                davCdx(grdCdx.CurrentRowIndex())("aUco") = lblUni.Text.Trim
                davCdx(grdCdx.CurrentRowIndex())("aUni") = decUni
                davCdx(grdCdx.CurrentRowIndex())("aExt") = decExt
                davCdx(grdCdx.CurrentRowIndex())("aTiv") = strTiv
                davCdx(grdCdx.CurrentRowIndex())("aIva") = decExt * decIvaIns / 100
                davCdx(grdCdx.CurrentRowIndex())("aPes") = 0
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If

        ' Totals are recalculated after the row is written so they include the new or edited line.
        Call Calcula_total()
        Call Calcula_TotalExt()

        bolNuevoCdx = True

    End Sub

    ''' <summary>
    ''' Runs the save in order: peso conversion when radD is checked, resolving the voucher key,
    ''' Grabar_Doc, payables, then Diot. The voucher is checked against the accounting database only
    ''' when staCnx is "1" and davCdx2 has rows; otherwise strClavePol takes modClavePol or both
    ''' keys are cleared.
    ''' </summary>
    Private Sub Proceso_Grabar()

        If radD.Checked Then
            Call Convierte_a_Pesos()
        End If

        If staCnx = "1" Then
            If davCdx2.Count > 0 Then

                ' A voucher key that is not found in vwPol is cleared so it is not reused. A query
                ' error sets bolPol True, so the key is kept.
                Call Verificar_Poliza()

                If bolPol = False Then
                    strClavePol = ""
                    modClavePol = ""
                End If

                ' With no voucher key, flag position 72 decides whether to offer creating one,
                ' with No as the default button; declining, or the flag being off, clears both
                ' keys so the document is saved without a voucher.
                If modClavePol = "" Then
                    If Mid(modVecCom, 72, 1) = "1" Then
                        Respuesta = MessageBox.Show("Esta factura no tiene asignado número de póliza." & Chr(13) & _
                        "Desea crear la póliza contable?", "Confirmar!", MessageBoxButtons.YesNo, _
                        MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

                        If Respuesta = vbYes Then
                            Call Calcula_TotalExt()
                            Call Grabar_poliza2()
                        Else
                            strClavePol = ""
                            modClavePol = ""
                        End If
                    Else
                        strClavePol = ""
                        modClavePol = ""
                    End If
                Else
                    ' For an existing voucher, after Grabar_poliza the CFD XML file named mFile is
                    ' moved into the Xml subfolder of strPathCfdCom by copying it and deleting the
                    ' source; any file error is ignored.
                    Call Grabar_poliza()

                    'Inserta el xml del CFD en el directorio de Xml

                    Try
                        strFue = strPathCfdCom & "\" & mFile
                        strDes = strPathCfdCom & "\Xml\" & mFile
                        strArchX = strPathCfdCom & "\" & mFile
                        FileCopy(strFue, strDes)
                        Kill(strArchX)
                    Catch ex As Exception

                    End Try

                End If
            Else
                If modClavePol = "" Then
                    strClavePol = ""
                    modClavePol = ""
                Else
                    strClavePol = modClavePol
                End If
            End If
        Else
            If modClavePol = "" Then
                strClavePol = ""
                modClavePol = ""
            Else
                strClavePol = modClavePol
            End If
        End If

        ' Every branch above has settled strClavePol before this call, so the document is written
        ' with the resolved voucher key.
        Call Grabar_Doc()

        ' Payables are written only for credit purchases with staCnxCxp "1"; Leer_DocCxp decides
        ' between updating the existing document and inserting a new one.
        If chkCre.Checked = True Then
            If staCnxCxp = "1" Then
                Call Leer_DocCxp()
                If bolExisteDoc Then
                    Call Modificar_Cxp()
                Else
                    Call Grabar_DocCxp()
                End If
            End If
        End If

        ' Flag position 64 of modVecCom enables the Diot record.
        If Mid(modVecCom, 64, 1) = "1" Then
            Call Grabar_Diot()
        End If

        Beep()

    End Sub

    ''' <summary>
    ''' Looks in vwCdx, in the database given by modstrcnnBDDot, for a type "1" row of this invoice
    ''' and supplier; the result comes from the reader, and dapPag only receives a select command
    ''' before being disposed.
    ''' </summary>
    Private Sub Verificar_PagosDot()
        Try

            bolPagos = False

            cnnBDCxpPag.ConnectionString = modstrcnnBDDot
            cnnBDCxpPag.Open()
            strPag = "SELECT * FROM vwCdx WHERE aDoc = " + PreparaStr(txtFac.Text.Trim) + " AND " & _
                        "aPrv = " + PreparaStr(txtPrv.Text) + " AND aTip = " + PreparaStr("1")

            cmdPag = New SqlCommand(strPag, cnnBDCxpPag)
            dapPag.SelectCommand = New SqlCommand(strPag, cnnBDCxpPag)
            darPag = cmdPag.ExecuteReader
            ' bolPagos is True when a vwCdx row of type "1" exists for this invoice and
            ' supplier, or when the query fails.
            If darPag.HasRows Then
                If darPag.Read Then
                    bolPagos = True
                End If
            End If

        Catch ex As Exception
            bolPagos = True
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPag.Dispose()
            dapPag.Dispose()
            If darPag IsNot Nothing Then darPag.Close()
            cnnBDCxpPag.Close()
            cnnBDCxpPag.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as Verificar_PagosDot, but against vwPol in the modstrcnnBDCnt database,
    ''' matching aCve to modClavePol; both reuse cnnBDCxpPag, cmdPag and darPag.
    ''' </summary>
    Private Sub Verificar_Poliza()
        Try

            bolPol = False

            cnnBDCxpPag.ConnectionString = modstrcnnBDCnt
            cnnBDCxpPag.Open()
            strPag = "SELECT * FROM vwPol WHERE aCve = " + PreparaStr(modClavePol)

            cmdPag = New SqlCommand(strPag, cnnBDCxpPag)
            dapPag.SelectCommand = New SqlCommand(strPag, cnnBDCxpPag)
            darPag = cmdPag.ExecuteReader
            If darPag.HasRows Then
                If darPag.Read Then
                    bolPol = True
                End If
            End If

        Catch ex As Exception
            bolPol = True
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPag.Dispose()
            dapPag.Dispose()
            If darPag IsNot Nothing Then darPag.Close()
            cnnBDCxpPag.Close()
            cnnBDCxpPag.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the payables document and its movements for this supplier and invoice with number
    ''' "01"; the two deletes are in separate Try blocks, so the second runs even when the first
    ''' reports an error. Each DELETE is executed from strDatos by Actualiza_datosCxp, not through
    ''' the adapter command assigned before it.
    ''' </summary>
    Private Sub Borrar_Cxp()
        Try
            strCxp = "DELETE CxpDoc WHERE CxpDoc_Prv = " & PreparaStr(txtPrv.Text.Trim) & " AND " & _
                        "CxpDoc_Doc = " & PreparaStr(txtFac.Text.Trim) & " AND " & _
                        "CxpDoc_Num = " & PreparaStr("01")
            dapCxp.DeleteCommand = New SqlCommand(strCxp, cnnBDCxp)
            strDatos = strCxp
            Actualiza_datosCxp()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCxp.Dispose()
        End Try

        Try
            strCxp = "DELETE CxpCdx WHERE CxpCdx_Prv = " & PreparaStr(txtPrv.Text.Trim) & " AND " & _
                        "CxpCdx_Doc = " & PreparaStr(txtFac.Text.Trim) & " AND " & _
                        "CxpCdx_Num = " & PreparaStr("01")
            dapCxp.DeleteCommand = New SqlCommand(strCxp, cnnBDCxp)
            strDatos = strCxp
            Actualiza_datosCxp()
            dapCdx.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCxp.Dispose()
        End Try

    End Sub

    Private Sub Grabar_DocCxp()

        modTipCxp = "001"
        ' The payables key joins supplier, invoice and "01": supplier "P01" and invoice "A123"
        ' give "P01A12301".
        strClaveCxp = txtPrv.Text.Trim + txtFac.Text.Trim + "01"
        strFechaG = Format(dtpFec.Value.Date, "yyyyMMdd").ToString

        'Finanzas Abr2010
        If intDias > 0 Then
            ' The due date is the invoice date plus intDias, or the invoice date itself when
            ' intDias is zero or negative; intDias 30 puts it 30 days later. Both dates are stored
            ' as yyyyMMdd text.
            datVen = dtpFec.Value.AddDays(intDias)
        Else
            datVen = dtpFec.Value
        End If

        strFechaG2 = Format(datVen.Date, "yyyyMMdd").ToString

        Dim bolOk As Boolean = False
        Try
            strDoc = "INSERT INTO CxpDoc VALUES (" & _
                    PreparaStr(strClaveCxp) & "," & _
                    PreparaStr(txtFac.Text.Trim) & "," & _
                    PreparaStr("01") & "," & _
                    PreparaStr(txtPrv.Text.Trim) & "," & _
                    PreparaStr(lblPrv.Text.Trim) & "," & _
                    PreparaStr(decTotTot) & "," & _
                    PreparaStr(decLimCre) & "," & _
                    PreparaStr(strFechaG) & "," & _
                    PreparaStr(strFechaG2) & "," & _
                    PreparaStr(CDec(txtTca.Text)) & "," & _
                    PreparaStr(modTipCxp) & "," & _
                    PreparaStr(strClavePol) & "," & _
                    PreparaStr("COM") & ")"

            dapDoc.InsertCommand = New SqlCommand(strDoc, cnnBDCxp)
            strDatos = strDoc

            Actualiza_datosCxp()
            ' bolOk becomes True only when the INSERT ran without error, and stays False if
            ' building it throws, for example on a non-numeric txtTca, so the movement row is
            ' inserted only after its header row was written.
            bolOk = Not bolErrCxp
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapDoc.Dispose()
        End Try

        If Not bolOk Then Exit Sub
        Call Grabar_CdxCxp()

    End Sub

    ''' <summary>
    ''' Inserts the movement row for the document Grabar_DocCxp just wrote, reusing its strClaveCxp,
    ''' strFechaG and strFechaG2, so it must run after that method. The description reads "F/
    ''' A123/01 " followed by the supplier name for invoice A123.
    ''' </summary>
    Private Sub Grabar_CdxCxp()

        strDescripcion = "F/ " + txtFac.Text.Trim + "/01 " + lblPrv.Text.Trim

        Try
            strCdx = "INSERT INTO CxpCdx VALUES (" & _
                        PreparaStr(strClaveCxp) & "," & _
                        PreparaStr(txtFac.Text.Trim) & "," & _
                        PreparaStr("01") & "," & _
                        PreparaStr(txtPrv.Text.Trim) & "," & _
                        PreparaStr(lblPrv.Text.Trim) & "," & _
                        PreparaStr("0") & "," & _
                        PreparaStr(0) & "," & _
                        PreparaStr(decTotTot) & "," & _
                        PreparaStr(strFechaG) & "," & _
                        PreparaStr(strFechaG2) & "," & _
                        PreparaStr(strDescripcion) & "," & _
                        PreparaStr(CDec(txtTca.Text)) & "," & _
                        PreparaStr(modTipCxp) & "," & _
                        PreparaStr(strClavePol) & "," & _
                        PreparaStr("") & ")"

            dapCdx.InsertCommand = New SqlCommand(strCdx, cnnBDCxp)
            strDatos = strCdx
            Actualiza_datosCxp()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Updates the existing header and its nature "0" movement, both found by strClave from
    ''' Leer_DocCxp, with the new total and dates; other movements of the same key are left
    ''' unchanged. strFechaG is not set here, so it must already hold the document date.
    ''' </summary>
    Private Sub Modificar_Cxp()

        'Finanzas Abr2010
        If intDias > 0 Then
            datVen = dtpFec.Value.AddDays(intDias)
        Else
            datVen = dtpFec.Value
        End If
        strFechaG2 = Format(datVen.Date, "yyyyMMdd").ToString

        strDoc = "UPDATE CxpDoc SET " & _
              "CxpDoc_Imp = " & PreparaStr(decTotTot) & " ," & _
              "CxpDoc_Fec = " & PreparaStr(strFechaG) & " ," & _
              "CxpDoc_Ven = " & PreparaStr(strFechaG2) & _
              " WHERE CxpDoc_Cve = " & PreparaStr(strClave)

        dapDoc.UpdateCommand = New SqlCommand(strDoc, cnnBDCxp)
        strDatos = strDoc

        Actualiza_datosCxp()

        strDoc = "UPDATE CxpCdx SET " & _
          "CxpCdx_Deb = " & PreparaStr(0) & " ," & _
          "CxpCdx_Hab = " & PreparaStr(decTotTot) & " ," & _
          "CxpCdx_Fec = " & PreparaStr(strFechaG) & " ," & _
          "CxpCdx_Ven = " & PreparaStr(strFechaG2) & _
          " WHERE CxpCdx_Cve = " & PreparaStr(strClave) & _
          " AND CxpCdx_Nat = " & PreparaStr("0")

        dapDoc.UpdateCommand = New SqlCommand(strDoc, cnnBDCxp)
        strDatos = strDoc

        Actualiza_datosCxp()

    End Sub

    ''' <summary>
    ''' Matches on supplier and invoice only, not on the number "01"; the first column of the first
    ''' row becomes strClave. A failure to read that column is ignored, which still sets
    ''' bolExisteDoc but keeps the previous strClave. A query error leaves bolExisteDoc False, so
    ''' Proceso_Grabar then inserts.
    ''' </summary>
    Private Sub Leer_DocCxp()
        Try
            'Verifica si el documento ya existe
            bolExisteDoc = False

            cnnBDOpeDoc.ConnectionString = modstrcnnBDCxp
            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM CxpDoc WHERE CxpDoc_Prv = " + _
                     PreparaStr(txtPrv.Text.Trim) + " AND CxpDoc_Doc = " + PreparaStr(txtFac.Text.Trim)

            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader
            If darDoc.HasRows Then
                If darDoc.Read Then

                    Try
                        strClave = darDoc.GetString(0).Trim

                    Catch ex As Exception

                    End Try
                    bolExisteDoc = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Reset on every call to Actualiza_datosCxp and read by Grabar_DocCxp to decide whether to
    ''' continue.
    ''' </summary>
    Private bolErrCxp As Boolean

    ''' <summary>
    ''' Executes the text in strDatos as a non-query on a newly opened connection each call; the
    ''' adapter commands that callers assign are not what runs here.
    ''' </summary>
    Private Sub Actualiza_datosCxp()

        bolErrCxp = False
        Try
            cnnBDCxp.ConnectionString = modstrcnnBDCxp
            cnnBDCxp.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDCxp)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception
            ' Errors are shown and not rethrown; bolErrCxp records them for the caller.
            bolErrCxp = True
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Resets the form for the next invoice: clears fields, hides the delete, save and clear
    ''' buttons, reloads the grid format, enables saving only if davCdx still has rows, loads the
    ''' second grid when staCnx is "1", and returns focus to the invoice box.
    ''' </summary>
    Private Sub Finalizar_grabar()

        Cursor.Current = Cursors.WaitCursor
        Call Inicializar_Campos()
        Call Exhibe_Parametros()

        Me.btnBorrar.Visible = False
        Me.btnGrabar.Visible = False
        Me.btnLimpiar.Visible = False
        Call Carga_FormatoCdx()
        If davCdx.Count > 0 Then
            Call ActivarInactivar_Grabar(True)
        Else
            Call ActivarInactivar_Grabar(False)
        End If
        If staCnx = "1" Then
            Call Carga_FormatoGrid2()
        End If
        Cursor.Current = Cursors.Default
        txtFac.Focus()

    End Sub

End Class
