' Saves a purchase invoice's accounting rows and attaches a fiscal folio (UUID) to them, with
' supporting lookups and menu handlers on the same form. Saving goes through
' GuardarToolStripButton_Click: it checks the audited month, pads the codes and may build the
' entry. It then checks each davCdx2 account against CntCat through Leer_CtaContab2 and stamps
' UUID, RFC and exchange rate onto flagged rows through Leer_CtaContab3 before the remaining
' checks and Proceso_Grabar. The lookups share form fields (strCtaContab in, bolExisteCnt,
' strStaUuid, strDesc out), so the caller must set the key first and read the result right after
' each call. Each lookup also expects its connection to be open already.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Management


Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

#Region "Declara variables"
#End Region

    Private Sub Grabar_CdxCnt()
        Dim Com1 As SqlCommand

        Try

            cnnBDCntCdx.ConnectionString = modstrcnnBDCnt
            cnnBDCntCdx.Open()

            Dim strFecha As String = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString

            Com1 = New SqlCommand("Insert CntCdx (CntCdx_Clave,CntCdx_Cta,CntCdx_Nom,CntCdx_Des,CntCdx_Ref,CntCdx_Deb,CntCdx_Hab) values (@aClave,@aCta,@aNom,@aDes,@aRef,@aDeb,@aHab)")

            Com1.Parameters.AddWithValue("@aClave", If(strClavePol, ""))
            ' The fourth argument is the DataTable source column; Char sizes fix the width sent,
            ' e.g. 19 for the account key.
            Com1.Parameters.Add("@aCta", SqlDbType.Char, 19, "aCta")
            Com1.Parameters.Add("@aNom", SqlDbType.Char, 100, "aNom")
            Com1.Parameters.Add("@aDes", SqlDbType.Char, 150, "aDes")
            Com1.Parameters.Add("@aRef", SqlDbType.Char, 8, "aRef")
            Com1.Parameters.Add("@aDeb", SqlDbType.Decimal, 9, "aDeb")
            Com1.Parameters.Add("@aHab", SqlDbType.Decimal, 9, "aHab")


            Com1.Connection = cnnBDCntCdx
            dapCdx2.InsertCommand = Com1
            dapCdx2.Update(dasCdx2, "tblCdx2")

        Catch ex As Exception
            ' Errors are only shown to the user; the caller gets no result telling it the insert
            ' failed.
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Runs on success and failure, so the connection is closed and disposed either way and
            ' must be reopened by the next caller.
            dapCdx2.Dispose()
            cnnBDCntCdx.Close()
            cnnBDCntCdx.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Clears bolFolFis and opens the folio search dialog, which leaves its choice in mUuid. A
    ''' non-empty value is copied to txtUuid and strUuidAnt and sets bolFolFis. mUuid is not cleared
    ''' here, so a value left from before the dialog is applied the same way.
    ''' </summary>
    Private Sub ConsultarFolioFiscalUUIDCFDIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarFolioFiscalUUIDCFDIToolStripMenuItem.Click
        bolFolFis = False
        Dim frmB As New AlviLio.frmCom_ConsultarFolFis
        frmB.ShowDialog()
        If mUuid <> "" Then
            txtUuid.Text = mUuid
            strUuidAnt = mUuid
            bolFolFis = True
        End If
        txtUuid.Focus()
    End Sub

    ''' <summary>
    ''' Returns False at the first davCdx2 account missing from CntCat, closing cnnBDCnt before
    ''' returning. Otherwise it requires a 36-character UUID unless character 94 of modVecCom is
    ''' "1".
    ''' </summary>
    Private Function Validar_Info() As Boolean

        ' Each pass reads row intI; the grid's current row only follows it.
        If davCdx2.Count > 0 Then
            grdCdx2.CurrentRowIndex = 0
        End If

        ' Leer_CtaContab2 queries through cnnBDCnt but never opens it, so it is opened once here
        ' for the whole loop.
        cnnBDCnt.ConnectionString = modstrcnnBDCnt
        cnnBDCnt.Open()

        For intI = 0 To davCdx2.Count - 1

            Try

                strCtaContab = davCdx2.Item(intI).Item("aCta")
                Leer_CtaContab2()
                ' Leer_CtaContab2 catches its own query errors and leaves bolExisteCnt False, so a
                ' failed query is reported here as a missing account.
                If bolExisteCnt = False Then
                    MessageBox.Show("No existe la cuenta contable " + strCtaContab.Trim, "Error en datos...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cnnBDCnt.Close()
                    cnnBDCnt.Dispose()
                    Return False
                End If

            Catch ex As Exception
                ' An exception while reading the row, such as converting aCta, gets the same
                ' message and result as a missing account.
                MessageBox.Show("No existe la cuenta contable " + strCtaContab.Trim, "Error en datos...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
                Return False
            End Try

            grdCdx2.CurrentRowIndex = intI + 1
        Next intI

        cnnBDCnt.Close()
        cnnBDCnt.Dispose()

        Try
            strUuid = txtUuid.Text.Trim
        Catch ex As Exception
            strUuid = ""
        End Try

        ' 36 is the length of a hyphenated GUID (8-4-4-4-12). An empty box gives Len 0 and fails.
        ' If modVecCom is shorter than 94 characters, Mid returns "", which is not "1", so the
        ' UUID is still required.
        If Len(strUuid) <> 36 Then

            If Mid(modVecCom, 94, 1) <> "1" Then
                Beep()
                MessageBox.Show("Debe asignar folio fiscal Uuid_Cfdi (debe ser de 36c) ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

        End If


        Return True
    End Function

    ''' <summary>
    ''' For each davCdx2 row whose catalog account has a UUID flag of "S", writes strUuid, strRfc
    ''' and decTca into aUuidCdx, aRfcCdx and aTcCdx. Other rows keep their values. strRfc is not
    ''' set here and is used as it stands.
    ''' </summary>
    Private Sub Actualizar_Uuid()

        Try
            strUuid = txtUuid.Text.Trim
        Catch ex As Exception
            strUuid = ""
        End Try

        Try
            ' Text that cannot convert, such as an empty box, falls back to an exchange rate of 1.
            decTca = txtTca.Text
        Catch ex As Exception
            decTca = 1
        End Try

        ' Not inside a Try, so a failed Open goes back to GuardarToolStripButton_Click before any
        ' row is stamped.
        cnnBDCnt3.ConnectionString = modstrcnnBDCnt
        cnnBDCnt3.Open()

        For intI = 0 To davCdx2.Count - 1
            grdCdx2.CurrentRowIndex = intI
            strCtaContab = davCdx2.Item(intI).Item("aCta").Trim
            Leer_CtaContab3()
            If strStaUuid = "S" Then
                davCdx2.Item(intI).Item("aUuidCdx") = strUuid
                davCdx2.Item(intI).Item("aRfcCdx") = strRfc
                davCdx2.Item(intI).Item("aTcCdx") = decTca
            End If

        Next intI

        For intI = 0 To davCdx2.Count - 1
            grdCdx2.CurrentRowIndex = intI
        Next intI

        cnnBDCnt3.Close()
        cnnBDCnt3.Dispose()

    End Sub

    ''' <summary>
    ''' Looks up strCtaContab in CntCat through cnnBDCnt3, which must already be open. It first
    ''' resets strDesc to "", strStaUuid to "N" and bolExisteCnt to False, so a missing account
    ''' leaves those defaults. It reads only the first matching row.
    ''' </summary>
    Private Sub Leer_CtaContab3()
        strDesc = ""

        strStaUuid = "N"

        Try

            bolExisteCnt = False

            ' SELECT * makes the column indexes below depend on CntCat's column order: index 1 is
            ' read as the description and index 14 as the UUID flag.
            strCuenta = "SELECT * FROM CntCat WHERE CntCat_Clave = " + PreparaStr(strCtaContab)
            cmdCuenta = New SqlCommand(strCuenta, cnnBDCnt3)
            dapCuenta.SelectCommand = New SqlCommand(strCuenta, cnnBDCnt3)
            darCuenta = cmdCuenta.ExecuteReader()

            If darCuenta.HasRows Then
                If darCuenta.Read Then
                    Try
                        strDesc = darCuenta.GetString(1).Trim
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                    Try
                        ' GetString throws on DBNull or a non-string column; the catch turns that
                        ' into "N", so the row is not stamped.
                        strStaUuid = darCuenta.GetString(14)
                    Catch ex As Exception
                        strStaUuid = "N"
                    End Try
                    bolExisteCnt = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Closing the reader frees cnnBDCnt3 for the next row's query, since a connection
            ' without MARS allows only one open reader.
            cmdCuenta.Dispose()
            dapCuenta.Dispose()
            darCuenta.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Existence-only version of the catalog lookup on cnnBDCnt, used by Validar_Info. It sets only
    ''' bolExisteCnt and leaves strDesc and strStaUuid untouched.
    ''' </summary>
    Private Sub Leer_CtaContab2()

        Try

            bolExisteCnt = False

            strCuenta = "SELECT * FROM CntCat WHERE CntCat_Clave = " + PreparaStr(strCtaContab)
            cmdCuenta = New SqlCommand(strCuenta, cnnBDCnt)
            dapCuenta.SelectCommand = New SqlCommand(strCuenta, cnnBDCnt)
            darCuenta = cmdCuenta.ExecuteReader()

            If darCuenta.HasRows Then
                If darCuenta.Read Then
                    bolExisteCnt = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCuenta.Dispose()
            dapCuenta.Dispose()
            darCuenta.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Checks that the total in lblTot equals mdecTot rounded to 2 decimals and that mRfc matches
    ''' strRfc. On the first mismatch it clears txtUuid and returns False, so the folio must be
    ''' chosen again.
    ''' </summary>
    Private Function Validar_InfoUuid() As Boolean

        Try
            ' Unconvertible label text becomes 0, which passes only if mdecTot also rounds to 0.
            decTotFac = lblTot.Text
        Catch ex As Exception
            decTotFac = 0
        End Try

        ' Math.Round on a Decimal rounds half to even. For example, 1160.005 becomes 1160.00 and
        ' matches a label of 1160, while 1160.015 becomes 1160.02.
        mdecTot = Math.Round(mdecTot, 2)

        If decTotFac <> mdecTot Then
            Beep()
            grdCdx.CurrentRowIndex = 0
            MessageBox.Show("No coincide el importe de la póliza  " + Format(CDec(decTotFac), "#,##0.00").ToString + "," + Chr(13) + "con el del folio fiscal XML UUID_CFDI  " + Format(CDec(mdecTot), "#,##0.00").ToString + "", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtUuid.Text = ""
            txtUuid.Focus()
            Return False
        Else
            ErrorProv.SetError(txtUuid, "")
        End If

        If mRfc <> strRfc Then
            Beep()
            grdCdx.CurrentRowIndex = 0
            MessageBox.Show("No coincide el Rfc del beneficiario  " + strRfc + "," + Chr(13) + "con el del folio fiscal " + mRfc + "", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtUuid.Text = ""
            txtUuid.Focus()
            Return False
        Else
            ErrorProv.SetError(txtUuid, "")
        End If

        Return True
    End Function

    ''' <summary>
    ''' Shows the withholding and IEPS boxes that apply to the chosen invoice type and always clears
    ''' all three values. Index 0 shows only IEPS; 1 and 2 show ISR and IVA withholding; 3 to 6 show
    ''' only IVA withholding; 7 shows only ISR withholding. Any other index, including -1, changes
    ''' nothing.
    ''' </summary>
    Private Sub cmbTipoFac_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipoFac.SelectedIndexChanged

        Select Case cmbTipoFac.SelectedIndex

            Case 0 'Contado
                lblRetIsrTit.Visible = False
                txtRetIsr.Visible = False
                lblRetIvaTit.Visible = False
                txtRetIva.Visible = False
                lblIepsTit.Visible = True
                txtIeps.Visible = True

                txtRetIsr.Text = ""
                txtRetIva.Text = ""
                txtIeps.Text = ""

            Case 1 'Crédito
                lblRetIsrTit.Visible = True
                txtRetIsr.Visible = True
                lblRetIvaTit.Visible = True
                txtRetIva.Visible = True
                lblIepsTit.Visible = False
                txtIeps.Visible = False

                txtRetIsr.Text = ""
                txtRetIva.Text = ""
                txtIeps.Text = ""

            Case 2 'Factoraje
                lblRetIsrTit.Visible = True
                txtRetIsr.Visible = True
                lblRetIvaTit.Visible = True
                txtRetIva.Visible = True
                lblIepsTit.Visible = False
                txtIeps.Visible = False

                txtRetIsr.Text = ""
                txtRetIva.Text = ""
                txtIeps.Text = ""

            Case 3 'Gasolina
                lblRetIsrTit.Visible = False
                txtRetIsr.Visible = False
                lblRetIvaTit.Visible = True
                txtRetIva.Visible = True
                lblIepsTit.Visible = False
                txtIeps.Visible = False
                txtRetIsr.Text = ""
                txtRetIva.Text = ""
                txtIeps.Text = ""

            Case 4 'Serv. Publico
                lblRetIsrTit.Visible = False
                txtRetIsr.Visible = False
                lblRetIvaTit.Visible = True
                txtRetIva.Visible = True
                lblIepsTit.Visible = False
                txtIeps.Visible = False
                txtRetIsr.Text = ""
                txtRetIva.Text = ""
                txtIeps.Text = ""

            Case 5 'Renta
                lblRetIsrTit.Visible = False
                txtRetIsr.Visible = False
                lblRetIvaTit.Visible = True
                txtRetIva.Visible = True
                lblIepsTit.Visible = False
                txtIeps.Visible = False
                txtRetIsr.Text = ""
                txtRetIva.Text = ""
                txtIeps.Text = ""

            Case 6 'Caja
                lblRetIsrTit.Visible = False
                txtRetIsr.Visible = False
                lblRetIvaTit.Visible = True
                txtRetIva.Visible = True
                lblIepsTit.Visible = False
                txtIeps.Visible = False
                txtRetIsr.Text = ""
                txtRetIva.Text = ""
                txtIeps.Text = ""

            Case 7 'Arrendamiento
                lblRetIsrTit.Visible = True
                txtRetIsr.Visible = True
                lblRetIvaTit.Visible = False
                txtRetIva.Visible = False
                lblIepsTit.Visible = False
                txtIeps.Visible = False
                txtRetIsr.Text = ""
                txtRetIva.Text = ""
                txtIeps.Text = ""

        End Select

    End Sub

    ''' <summary>
    ''' Builds the entry concept as "F/&lt;invoice&gt;, &lt;short date&gt;, &lt;supplier&gt;". The
    ''' date format follows the current culture. For example, invoice "A12" gives "F/A12, " followed
    ''' by the date and the supplier label.
    ''' </summary>
    Private Sub Asignar_StrCon()
        strCon = "F/" + txtFac.Text.Trim + ", " + dtpFec.Value.ToShortDateString + ", " + lblPrv.Text.Trim

        ' Cut to 150 characters, the same width as the @aDes parameter in Grabar_CdxCnt.
        If Len(strCon) > 150 Then
            strCon = Mid(strCon, 1, 150)
        End If
    End Sub

    ''' <summary>
    ''' Opens its own cnnBDOpe2, reads column 0 of the first OpeDoc row matching strClave into
    ''' intCon, and closes the connection in Finally. If no row matches, intCon keeps its previous
    ''' value.
    ''' </summary>
    Private Sub Leer_Con()
        Try

            cnnBDOpe2.ConnectionString = modstrcnnBDOpe
            cnnBDOpe2.Open()

            strDoc = "SELECT * FROM OpeDoc WHERE OpeDoc_Cve = " + PreparaStr(strClave)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpe2)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpe2)
            darDoc = cmdDoc.ExecuteReader()

            If darDoc.HasRows Then
                If darDoc.Read Then
                    Try
                        intCon = darDoc.GetInt32(0)
                    Catch ex As Exception
                        ' A non-integer column makes GetInt32 throw; the string "0" then converts
                        ' implicitly to 0.
                        intCon = "0"
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()

            cnnBDOpe2.Close()
            cnnBDOpe2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads column 8 of the OpeIns row for strCveIns through cnnBDTip, which the caller must have
    ''' open. It stores the text in strTip2 and its numeric value in intTip2.
    ''' </summary>
    Private Sub Leer_Tipo()

        Try

            strTip2 = ""

            strTip = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " + PreparaStr(strCveIns)
            cmdTip = New SqlCommand(strTip, cnnBDTip)
            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDTip)
            darTip = cmdTip.ExecuteReader()

            If darTip.HasRows Then
                If darTip.Read Then
                    Try
                        strTip2 = darTip.GetString(8)
                    Catch ex As Exception
                        ' An unreadable column gives "5". No matching row leaves strTip2 as "",
                        ' and Val("") is 0, so intTip2 becomes 0 rather than 5.
                        strTip2 = "5"
                    End Try
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdTip.Dispose()
            dapTip.Dispose()
            darTip.Close()

        End Try
        Try
            intTip2 = Val(strTip2)
        Catch ex As Exception
            intTip2 = 5
        End Try
    End Sub

    ''' <summary>
    ''' Loads every OpeTip code and description as columns aCve and aDes into table "tabTip". datTip
    ''' and davTip then point at that table. Fill opens and closes cnnBDTip itself if it is closed.
    ''' </summary>
    Private Sub Leer_Tipos()

        Try

            strTipX = "SELECT OpeTip_Cve AS aCve, OpeTip_Des AS aDes FROM OpeTip"

            dapTip.SelectCommand = New SqlCommand(strTipX, cnnBDTip)
            dasTip = New DataSet

            dapTip.Fill(dasTip, "tabTip")

            datTip = dasTip.Tables("tabTip")

            If Not dasTip Is Nothing Then
                davTip = New DataView
                davTip = dasTip.Tables("tabTip").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTip.Dispose()
            dasTip.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Sets the shared report fields (modRep 15, modTip and modStaRep 0, bolUuid True) and opens
    ''' the reprint dialog. After the dialog closes it reloads the invoices. bolCalc stays False
    ''' through the dialog and the reload and is set True only afterward.
    ''' </summary>
    Private Sub FacturasToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasToolStripButton1.Click, mnuConFacDet.Click

        modRep = 15
        modTip = 0
        modStaRep = 0
        bolUuid = True
        bolCalc = False
        Dim frmB As New AlviLio.frmCom_ReimprimeFac
        frmB.ShowDialog()
        frmB.Dispose()

        Consultar_Facturas()

        ' CurrentRowIndex is -1 when the grid has no rows; otherwise the first row is selected.
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.CurrentRowIndex = 0
        End If

        bolCalc = True
        txtTipIns.Focus()
    End Sub

    ''' <summary>
    ''' Same flow as the detail button, but with modRep 10 and the purchases summary dialog; bolCalc
    ''' is left unchanged.
    ''' </summary>
    Private Sub ResumenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResumenToolStripButton.Click, mnuConFacRes.Click

        modRep = 10
        modTip = 0
        modStaRep = 0
        bolUuid = True
        Dim frmB As New AlviLio.frmCom_ConsultarCompras
        frmB.ShowDialog()
        frmB.Dispose()

        Consultar_Facturas()

        txtTipIns.Focus()

    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click

        ' mMesAud holds one character per month, indexed by the date's month; for a March date,
        ' character 3 equal to "1" blocks the save.
        If Mid(mMesAud, dtpFec.Value.Month, 1) = "1" Then
            Beep()
            MessageBox.Show("Mes auditado.  " + Chr(13) + "No se permite registrar movimientos.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        bolPol = True

        ' Left-pads with zeros to a fixed width, e.g. warehouse "7" becomes "007" and supplier
        ' "123" becomes "00123".
        txtAlm.Text = StrDup(3 - Len(txtAlm.Text.Trim), "0") + txtAlm.Text.Trim
        txtPrv.Text = StrDup(5 - Len(txtPrv.Text.Trim), "0") + txtPrv.Text.Trim

        ' The accounting entry is built before the validations below, so a later early exit leaves
        ' whatever Crear_PolizaContab produced.
        If staCnx = "1" Then
            If davCdx.Count > 0 Then
                bolDes = False
                Asignar_StrCon()
                Crear_PolizaContab()
            End If
        End If

        mUuid = txtUuid.Text

        If davCdx2.Count > 0 Then
            If Validar_Info() = False Then
                Exit Sub
            End If
        End If

        ' Runs only after Validar_Info passed, so rows are stamped only when every account exists
        ' and the UUID rule holds.
        If davCdx2.Count > 0 Then
            Actualizar_Uuid()
        End If

        If ValidaCtaContab() = False Then
            Exit Sub
        End If

        If ValidaCtaProv() = False Then
            txtPrv.Focus()
            Exit Sub
        End If

        If ValidaCampos() = False Then
            Exit Sub
        End If

        ' The DIOT payment check applies only when modStaCnxDot is "1" and character 64 of
        ' modVecCom is "1"; a document with applied payments is not saved.
        If modStaCnxDot = "1" Then
            If Mid(modVecCom, 64, 1) = "1" Then


                Verificar_PagosDot()
                If bolPagos Then
                    MessageBox.Show("No se permite borrar el documento " + txtFac.Text.Trim + Chr(13) + "porque ya tiene pagos aplicados en DIOT." + Chr(13) + "Si quiere darlo de baja, debe borrar los pagos.", "Proceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            End If
        End If

        Proceso_Grabar()

        Finalizar_grabar()
        txtIva.Text = ""
        txtDescuento.Text = ""
        ErrorProv.SetError(txtAlm, "")
        ErrorProv.SetError(txtPrv, "")

        txtFac.Enabled = True
        txtPrv.Enabled = True
        txtAlm.Text = ""
        lblAlm.Text = ""
        fra1.Enabled = False
        fra2.Enabled = False
        txtFac.Focus()

    End Sub

    ''' <summary>
    ''' Cancels the current document, clears the tax fields, reloads the grid format when staCnx is
    ''' "1", and unlocks the invoice and supplier keys for a new entry.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click

        Proceso_cancelar()
        txtIva.Text = ""
        txtDescuento.Text = ""
        If staCnx = "1" Then
            Carga_FormatoGrid2()
        End If

        txtFac.Enabled = True
        txtPrv.Enabled = True

        fra1.Enabled = False
        fra2.Enabled = False
        txtAlm.Focus()

    End Sub

End Class
