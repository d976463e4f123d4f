Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    'Variables para contabilidad

#End Region

    ''' <summary>
    ''' Writes the invoice's tax breakdown to DotDoc under a key made of "0" plus the trimmed
    ''' supplier and invoice texts, so supplier "P1" and invoice "F9" give "0P1F9". Amounts come
    ''' from the form totals when chkIva is unchecked, or from the four-slot arrays decSubDot and
    ''' decIvaDot when it is checked. Leer_DocDot then decides between INSERT and UPDATE.
    ''' </summary>
    Private Sub Grabar_Diot()
        'Se identifica el Tipo
        strTip = "0"

        'Se forma la clave
        strClave = strTip + txtPrv.Text.Trim + txtFac.Text.Trim

        'Leer factura de credito de DotDoc. Si existe => UPDATE, No Existe => INSERT
        Leer_DocDot()
        ' This line and the amount conversions below run before the Try, so an unreadable date or
        ' amount throws out of Grabar_Diot before anything is written.
        strFechaG = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString

        ' Every amount is zeroed first so values from an earlier save cannot carry over. decDed,
        ' the IvaNa fields, decIvaRet, decOtrRet and decIvaDevDsc are never set further down, so
        ' this method always writes them as 0.
        Inicializar_VariablesDiot()


        'Se inicializan variables de base de datos

        If chkIva.Checked = False Then
            '16%
            Select Case strDiot
                ' strDiot is compared with numbers, which Option Strict Off allows. Each case
                ' fills one column group, and strTipTer picks between the plain set ("04") and the
                ' Im set ("05"). Any other strDiot or strTipTer leaves every amount at zero.
                Case 0
                    Select Case strTipTer
                        Case "04"
                            ' CDec throws on text that is not a number, and the error leaves the
                            ' method with nothing saved.
                            decVa15 = CDec(lblSub.Text)
                            decIva15 = CDec(txtIva.Text)
                            decVaTot = CDec(lblSub.Text)
                            decIvaTot = CDec(txtIva.Text)
                        Case "05"
                            decVaIm15 = CDec(lblSub.Text)
                            decIvaIm15 = CDec(txtIva.Text)
                            decVaImTot = CDec(lblSub.Text)
                            decIvaImTot = CDec(txtIva.Text)
                    End Select
                Case 1
                    Select Case strTipTer
                        Case "04"
                            decVa10 = CDec(lblSub.Text)
                            decIva10 = CDec(txtIva.Text)
                            decVaTot = CDec(lblSub.Text)
                            decIvaTot = CDec(txtIva.Text)
                        Case "05"
                            decVaIm10 = CDec(lblSub.Text)
                            decIvaIm10 = CDec(txtIva.Text)
                            decVaImTot = CDec(lblSub.Text)
                            decIvaImTot = CDec(txtIva.Text)
                    End Select
                Case 2
                    Select Case strTipTer
                        Case "04"
                            decVa0 = CDec(lblSub.Text)
                            decIva0 = CDec(txtIva.Text)
                            decVaTot = CDec(lblSub.Text)
                            decIvaTot = CDec(txtIva.Text)
                        Case "05"
                            decVaIm0 = CDec(lblSub.Text)
                            decIvaIm0 = CDec(txtIva.Text)
                            decVaImTot = CDec(lblSub.Text)
                            decIvaImTot = CDec(txtIva.Text)
                    End Select
                Case 3
                    Select Case strTipTer
                        Case "04"
                            decVaEx = CDec(lblSub.Text)
                            decIvaEx = CDec(txtIva.Text)
                            decVaTot = CDec(lblSub.Text)
                            decIvaTot = CDec(txtIva.Text)
                        Case "05"
                            decVaImEx = CDec(lblSub.Text)
                            decIvaImEx = CDec(txtIva.Text)
                            decVaImTot = CDec(lblSub.Text)
                            decIvaImTot = CDec(txtIva.Text)
                    End Select
            End Select
        Else

            decVaTot = 0
            decIvaTot = 0

            ' Only indexes 0 to 3 are read. Index 0 goes to the 15 fields, 1 to the 10 fields, 2
            ' to the 0 fields and 3 to the Ex fields, and zero subtotals are skipped. With
            ' strTipTer "04", decSubDot {100, 0, 50, 0} and decIvaDot {16, 0, 0, 0} give decVa15
            ' 100, decIva15 16, decVa0 50, decVaTot 150 and decIvaTot 16.
            For intJ = 0 To 3
                If decSubDot(intJ) = 0 Then
                Else

                    Select Case intJ
                        Case 0
                            Select Case strTipTer
                                Case "04"
                                    decVa15 = decSubDot(intJ)
                                    decIva15 = decIvaDot(intJ)
                                Case "05"
                                    decVaIm15 = decSubDot(intJ)
                                    decIvaIm15 = decIvaDot(intJ)
                            End Select
                        Case 1
                            Select Case strTipTer
                                Case "04"
                                    decVa10 = decSubDot(intJ)
                                    decIva10 = decIvaDot(intJ)
                                Case "05"
                                    decVaIm10 = decSubDot(intJ)
                                    decIvaIm10 = decIvaDot(intJ)
                            End Select
                        Case 2
                            Select Case strTipTer
                                Case "04"
                                    decVa0 = decSubDot(intJ)
                                    decIva0 = decIvaDot(intJ)
                                Case "05"
                                    decVaIm0 = decSubDot(intJ)
                                    decIvaIm0 = decIvaDot(intJ)
                            End Select
                        Case 3
                            Select Case strTipTer
                                Case "04"
                                    decVaEx = decSubDot(intJ)
                                    decIvaEx = decIvaDot(intJ)
                                Case "05"
                                    decVaImEx = decSubDot(intJ)
                                    decIvaImEx = decIvaDot(intJ)
                            End Select
                    End Select
                    ' Any strTipTer other than "05" adds into the plain totals. An unrecognised
                    ' type therefore still fills decVaTot and decIvaTot while the column groups
                    ' above stay zero.
                    If strTipTer = "05" Then
                        decVaImTot = decVaImTot + decSubDot(intJ)
                        decIvaImTot = decIvaImTot + decIvaDot(intJ)
                    Else
                        decVaTot = decVaTot + decSubDot(intJ)
                        decIvaTot = decIvaTot + decIvaDot(intJ)
                    End If
                End If
            Next
        End If

        Try
            If bolExisteDoc = False Then
                'Si no existe UPDATE DOTDOC
                strDot = "INSERT INTO DotDoc VALUES (" + PreparaStr(strClave) + "," + PreparaStr(strTip) + "," + PreparaStr(txtPrv.Text.Trim) + "," + PreparaStr(txtFac.Text.Trim) + "," + PreparaStr(strFechaG) + "," + PreparaStr(decDed) + "," + PreparaStr(decVa15) + "," + PreparaStr(decIva15) + "," + PreparaStr(decIvaNa15) + "," + PreparaStr(decVa10) + "," + PreparaStr(decIva10) + "," + PreparaStr(decIvaNa10) + "," + PreparaStr(decVa0) + "," + PreparaStr(decIva0) + "," + PreparaStr(decIvaNa0) + "," + PreparaStr(decVaEx) + "," + PreparaStr(decIvaEx) + "," + PreparaStr(decIvaNaEx) + "," + PreparaStr(decVaTot) + "," + PreparaStr(decIvaTot) + "," + PreparaStr(decIvaNaTot) + "," + PreparaStr(decIvaRet) + "," + PreparaStr(decOtrRet) + "," + PreparaStr(decVaIm15) + "," + PreparaStr(decIvaIm15) + "," + PreparaStr(decIvaNaIm15) + "," + PreparaStr(decVaIm10) + "," + PreparaStr(decIvaIm10) + "," + PreparaStr(decIvaNaIm10) + "," + PreparaStr(decVaIm0) + "," + PreparaStr(decIvaIm0) + "," + PreparaStr(decIvaNaIm0) + "," + PreparaStr(decVaImEx) + "," + PreparaStr(decIvaImEx) + "," + PreparaStr(decIvaNaImEx) + "," + PreparaStr(decVaImTot) + "," + PreparaStr(decIvaImTot) + "," + PreparaStr(decIvaNaImTot) + "," + PreparaStr(decIvaDevDsc) + "," + PreparaStr("COM") + "," + PreparaStr(strClavePol) + ")"
                ' The INSERT lists its values by position, so their order must match the DotDoc
                ' columns. It also stores "COM" and whatever strClavePol holds at this moment, so
                ' the entry key has to be set before this runs. The statement reaches
                ' Actualiza_datosDot through strDatos.
                dapDot.InsertCommand = New SqlCommand(strDot, cnnBDDot)
                strDatos = strDot
                Actualiza_datosDot()
            Else
                'Actualizar DotDoc
                strDot = "UPDATE DotDoc SET DotDoc_Prv = " + PreparaStr(txtPrv.Text.Trim) + " ,DotDoc_Doc = " + PreparaStr(txtFac.Text.Trim) + " ,DotDoc_Fec = " + PreparaStr(strFechaG) + " ,DotDoc_Ded = " + PreparaStr(decDed) + " ,DotDoc_Va15 = " + PreparaStr(decVa15) + " ,DotDoc_Iva15 = " + PreparaStr(decIva15) + " ,DotDoc_IvaNa15 = " + PreparaStr(decIvaNa15) + " ,DotDoc_Va10 = " + PreparaStr(decVa10) + " ,DotDoc_Iva10 = " + PreparaStr(decIva10) + " ,DotDoc_IvaNa10 = " + PreparaStr(decIvaNa10) + " ,DotDoc_Va0 = " + PreparaStr(decVa0) + " ,DotDoc_Iva0 = " + PreparaStr(decIva0) + " ,DotDoc_IvaNa0 = " + PreparaStr(decIvaNa0) + " ,DotDoc_VaEx = " + PreparaStr(decVaEx) + " ,DotDoc_IvaEx = " + PreparaStr(decIvaEx) + " ,DotDoc_IvaNaEx = " + PreparaStr(decIvaNaEx) + " ,DotDoc_VaTot = " + PreparaStr(decVaTot) + " ,DotDoc_IvaTot = " + PreparaStr(decIvaTot) + " ,DotDoc_IvaNaTot = " + PreparaStr(decIvaNaTot) + " ,DotDoc_IvaRet = " + PreparaStr(decIvaRet) + " ,DotDoc_OtrRet = " + PreparaStr(decOtrRet) + " ,DotDoc_VaIm15 = " + PreparaStr(decVaIm15) + " ,DotDoc_IvaIm15 = " + PreparaStr(decIvaIm15) + " ,DotDoc_IvaNaIm15 = " + PreparaStr(decIvaNaIm15) + " ,DotDoc_VaIm10 = " + PreparaStr(decVaIm10) + " ,DotDoc_IvaIm10 = " + PreparaStr(decIvaIm10) + " ,DotDoc_IvaNaIm10 = " + PreparaStr(decIvaNaIm10) + " ,DotDoc_VaIm0 = " + PreparaStr(decVaIm0) + " ,DotDoc_IvaIm0 = " + PreparaStr(decIvaIm0) + " ,DotDoc_IvaNaIm0 = " + PreparaStr(decIvaNaIm0) + " ,DotDoc_VaImEx = " + PreparaStr(decVaImEx) + " ,DotDoc_IvaImEx = " + PreparaStr(decIvaImEx) + " ,DotDoc_IvaNaImEx = " + PreparaStr(decIvaNaImEx) + " ,DotDoc_VaImTot = " + PreparaStr(decVaImTot) + " ,DotDoc_IvaImTot = " + PreparaStr(decIvaImTot) + " ,DotDoc_IvaNaImTot = " + PreparaStr(decIvaNaImTot) + " ,DotDoc_IvaDevDsc = " + PreparaStr(decIvaDevDsc) + " WHERE DotDoc_Cve = " + PreparaStr(strClave)
                ' The UPDATE finds the row by strClave and rewrites its supplier, invoice, date
                ' and amounts. It sets nothing from strTip, "COM" or strClavePol, so those keep
                ' the values first inserted.
                dapDot.InsertCommand = New SqlCommand(strDot, cnnBDDot)
                strDatos = strDot
                Actualiza_datosDot()
            End If
        Catch myerror As Exception
            MessageBox.Show(myerror.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' dapDot is a field, and it is disposed here after either branch and after a failure
            ' alike.
            dapDot.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Sets bolExisteDoc when DotDoc already has a row for this supplier, invoice and strTip. It
    ''' matches on those three columns rather than on strClave.
    ''' </summary>
    Private Sub Leer_DocDot()
        Try
            ' Resetting the flag first means any error below leaves it False, which sends
            ' Grabar_Diot down the INSERT branch.
            bolExisteDoc = False
            cnnBDDotDoc.ConnectionString = modstrcnnBDDot
            cnnBDDotDoc.Open()
            'Clave del documento
            strDoc = "SELECT * FROM DotDoc WHERE DotDoc_Prv = " + PreparaStr(txtPrv.Text.Trim) + " AND DotDoc_Doc = " + PreparaStr(txtFac.Text.Trim) + " AND DotDoc_Tip = " + PreparaStr(strTip)
            cmdDoc = New SqlCommand(strDoc, cnnBDDotDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDDotDoc)
            darDoc = cmdDoc.ExecuteReader
            ' HasRows and Read together make the flag True only when a row was actually read.
            If darDoc.HasRows Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If
        Catch myerror As Exception
            MessageBox.Show(myerror.Message.ToString)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()
            cnnBDDotDoc.Close()
            cnnBDDotDoc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Zeroes every amount Grabar_Diot can write to DotDoc, including the Im and Na fields. A
    ''' column added to those statements needs a matching reset here.
    ''' </summary>
    Private Sub Inicializar_VariablesDiot()
        decDed = 0
        decVa15 = 0
        decIva15 = 0
        decIvaNa15 = 0
        decVa10 = 0
        decIva10 = 0
        decIvaNa10 = 0
        decVa0 = 0
        decIva0 = 0
        decIvaNa0 = 0
        decVaEx = 0
        decIvaEx = 0
        decIvaNaEx = 0
        decVaTot = 0
        decIvaTot = 0
        decIvaNaTot = 0
        decIvaRet = 0
        decOtrRet = 0

        decVaIm15 = 0
        decIvaIm15 = 0
        decIvaNaIm15 = 0
        decVaIm10 = 0
        decIvaIm10 = 0
        decIvaNaIm10 = 0
        decVaIm0 = 0
        decIvaIm0 = 0
        decIvaNaIm0 = 0
        decVaImEx = 0
        decIvaImEx = 0
        decIvaNaImEx = 0
        decVaImTot = 0
        decIvaImTot = 0
        decIvaNaImTot = 0

        decIvaDevDsc = 0
    End Sub
    ''' <summary>
    ''' Clears only indexes 0 to 3 of the five-slot arrays, the same range Grabar_Diot reads, so
    ''' index 4 keeps its value.
    ''' </summary>
    Private Sub Inicializar_SubDot()
        For intJ = 0 To 3
            decSubDot(intJ) = 0
            decIvaDot(intJ) = 0
        Next
    End Sub
    ''' <summary>
    ''' Creates a new CntPol entry with a freshly generated folio, then writes its lines through
    ''' Grabar_CdxCnt2. If an exception reaches the outer Catch, bolErrorPol becomes True and
    ''' strClavePol holds no key afterwards.
    ''' </summary>
    Private Sub Grabar_poliza2()
        Try
            mUuid = txtUuid.Text
        Catch
            mUuid = ""
        End Try

        Try
            ' The flag is cleared here so that the check before Grabar_CdxCnt2 reflects only this
            ' run.
            bolErrorPol = False
            'Mes de operacion
            strMesOpe = StrDup((2 - Len(intMes.ToString.Trim)), "0") + intMes.ToString.Trim

            'Leer IncFolio Siguiente
            Selecciona_strIncFolio()

            ' The folio procedure is chosen from the two-digit month in strMesOpe, and a month
            ' outside 1 to 12 keeps the previous strIncFolio. The folio is padded to six digits,
            ' and the key joins modTipo, month and folio, so month 3 and folio 42 give modTipo
            ' followed by "03000042". A folio longer than six digits makes StrDup throw, which
            ' lands in the outer Catch.
            Genera_folio()

            'Folio a 6 digitos
            strFolio = StrDup((6 - Len(intFolio.ToString.Trim)), "0") + intFolio.ToString.Trim

            'Fecha del documento
            strFechaG = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString

            'Mes de Operacion
            modMesOpe = StrDup((2 - Len(modMesOpe.Trim)), "0") + modMesOpe.Trim
            'Formar la clave de poliza
            strClavePol = modTipo + strMesOpe + strFolio

            'Leer tipopolbd
            Leer_TipPol()
            ' A rate that is not a number falls back to the text "1.00000", which Option Strict
            ' Off converts to Decimal.
            Try
                decTca = CDec(txtTca.Text)
            Catch ex As Exception
                decTca = "1.00000"
            End Try
            ' "05" marks the entry "E", and every other value, including an empty one, marks it
            ' "N".
            Select Case strTipTer
                Case "04"
                    strNalExt = "N"
                Case "05"
                    strNalExt = "E"
                Case Else
                    strNalExt = "N"
            End Select
            ' Seventeen values by position, with empty strings for the columns left blank. The
            ' text has no @ parameters, and Actualiza_DatosCnt adds prmDatos only when it is not
            ' Nothing, which its own cleanup ensures after each earlier call. If the insert fails,
            ' Actualiza_DatosCnt clears strClavePol and shows the error without throwing.
            strPol = "INSERT INTO CntPol VALUES (" + PreparaStr(strClavePol) + "," + PreparaStr(modTipo) + "," + PreparaStr(modMesOpe) + "," + PreparaStr(strFolio) + "," + PreparaStr(strFechaG) + "," + PreparaStr("COM") + "," + PreparaStr("") + "," + PreparaStr("") + "," + PreparaStr("") + "," + PreparaStr("") + "," + PreparaStr("") + "," + PreparaStr("") + "," + PreparaStr(mUuid) + "," + PreparaStr(strDescPol) + "," + PreparaStr(decTca) + "," + PreparaStr("") + "," + PreparaStr(strNalExt) + ")"
            dapPol.InsertCommand = New SqlCommand(strPol, cnnBDCnt)
            strDatos = strPol
            Actualiza_DatosCnt()

            ' Actualiza_DatosCnt does not set bolErrorPol. Grabar_CdxCnt2 tags every line with
            ' strClavePol as it stands after the insert.
            If bolErrorPol = False Then
                Grabar_CdxCnt2()
            End If

        Catch ex As Exception
            ' This handler covers errors thrown directly in this method, such as the StrDup count.
            ' Errors caught inside the called methods do not reach it.
            bolErrorPol = True
            strClavePol = ""
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapPol.Dispose()
        End Try

    End Sub

End Class
