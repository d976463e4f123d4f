' Saves purchase invoices for this form: a hand-entered invoice is validated, then Proceso_Grabar
' writes the accounting policy, the invoice, the payable, the DIOT record and the order or
' remission updates, in that order. Invoices can also be copied in bulk from another operation
' database, and line items loaded from a comma-separated file. The toolbar handlers print, sort,
' map supplier codes, audit the month and attach the CFDI folio. The steps pass data through
' form-level fields that the Leer_* helpers fill and later steps read (strClave, strClaveIns,
' decCan, decUni, the bolExiste* flags), so the call order matters. Each step opens its own
' connection and closes it in Finally, except the bulk import, which keeps four connections open
' across its loop.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frmCom_Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the pending rows of tblCdxIns into the grid one at a time. It takes the count from
    ''' davCdxIns but reads rows from the table by index, so the view must list the table's rows in
    ''' the same order and unfiltered. Each row sets the shared fields that Registra_EnGrid reads.
    ''' </summary>
    Private Sub Registra_Cdx2()
        For intJ = 0 To davCdxIns.Count - 1
            dr3 = dasCdxIns.Tables("tblCdxIns").Rows(intJ)
            strClaveIns = dr3.Item("aIns")
            lblIns.Text = dr3.Item("aTxt")
            ' Assigning a DBNull column to a Decimal throws, so a null quantity is read as 0. The
            ' same pattern below supplies defaults for the other optional columns.
            Try
                decCan = dr3.Item("aCan")
            Catch exCan As Exception
                decCan = 0
            End Try
            txtCan.Text = decCan

            Try
                ' A factor of 1 leaves quantity and price unchanged when the conversion below
                ' divides and multiplies by it.
                decFem = dr3.Item("aFem")
            Catch exFem As Exception
                decFem = 1
            End Try

            Try
                ' strUco is only assigned from aUco further down, so this fallback takes the unit
                ' of the previous row (or the earlier value of strUco on the first row).
                strUem = dr3.Item("aUem")
            Catch exUem As Exception
                strUem = strUco
            End Try


            Try
                ' Already supplied quantity is subtracted. For example, aCan 10 and aSur 4 leave 6
                ' pending; a negative result is clamped to 0, and the row is then skipped.
                decSur = dr3.Item("aSur")
            Catch exSur As Exception
                decSur = 0
            End Try
            decCan = decCan - decSur
            txtCan.Text = decCan
            If decCan < 0 Then
                decCan = 0
            End If

            lblUni.Text = dr3.Item("aUco")
            strUco = lblUni.Text

            Try
                decUni = dr3.Item("aUni")
            Catch exUni As Exception
                decUni = 0
            End Try
            txtUni.Text = decUni
            ' With the flag at position 125 of modVecCom set, the unit cost comes from the insumo
            ' record through Leer_Ins3 instead of aUni. If the insumo is not found, Leer_Ins3
            ' zeroes decCan, so the row is not registered.
            If Mid(modVecCom, 125, 1) = "1" Then
                Leer_Ins3()
                txtUni.Text = decUni
            Else
                Try
                    decExt = dr3.Item("aExt")
                Catch exLein As Exception
                    decExt = 0
                End Try
            End If
            strTiv = dr3.Item("aTiv")

            If decCan <> 0 Then
                ' Quantity is divided and the unit price multiplied by the factor, so the
                ' extension stays the same. For example, quantity 12 and price 2.5 with factor 6
                ' become quantity 2 and price 15, still 30. The values come from the text boxes,
                ' which hold the pending quantity and the unit cost set above.
                If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then
                    decCan = CDec(txtCan.Text) / decFem
                    txtCan.Text = decCan
                    decUni = CDec(txtUni.Text) * decFem
                    txtUni.Text = decUni
                    decSur = decSur / decFem
                End If
                ' Only rows with a nonzero pending quantity reach the grid.
                Registra_EnGrid()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads insumo strClaveIns from OpeIns with its own connection and sets bolExisteIns. On a
    ''' hit, decUni takes the column at ordinal 4 of SELECT *, so the result depends on OpeIns
    ''' column order. On a miss, the description, quantity, unit and price fields are cleared.
    ''' </summary>
    Private Sub Leer_Ins3()
        Try
            bolExisteIns = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @Cve"
            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            cmdIns.Parameters.AddWithValue("@Cve", strClaveIns)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand.Parameters.AddWithValue("@Cve", strClaveIns)
            darIns = cmdIns.ExecuteReader()

            If darIns.HasRows Then
                If darIns.Read() Then
                    Try
                        ' GetDecimal throws on a null or non-decimal value, which here means the
                        ' insumo has no cost and decUni becomes 0.
                        decUni = darIns.GetDecimal(4)
                    Catch exSinCosto As Exception
                        decUni = 0
                    End Try

                    bolExisteIns = True
                Else
                    strDes = ""
                    decCan = 0
                    strUni = ""
                    decUni = 0
                End If
            Else
                strDes = ""
                decCan = 0
                strUni = ""
                decUni = 0
            End If

        Catch ex As Exception
            ' The error is only shown; the caller continues with whatever decUni holds.
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The connection is closed and disposed here, so callers must not expect cnnBDOpe to
            ' stay open after this call.
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only if every check passes. Each failed check sets the ErrorProvider text and
    ''' leaves through Exit Function, which returns False. The accounting-account checks run only
    ''' when modStaCnx is "1".
    ''' </summary>
    Private Function Validar_CtaContab_AlmCliPrv() As Boolean
        Leer_Almacen()
        If bolExisteAlm = True Then
            ErrorProv.SetError(txtAlm, "")
            If modStaCnx = "1" Then
                ' Len gives a nonzero number when an account is assigned, and VB converts that to
                ' True.
                If Len(strCtaAlm) Then
                    ErrorProv.SetError(txtAlm, "")
                Else
                    Beep()
                    ErrorProv.SetError(txtAlm, "El almacén no tiene asignada cuenta contable")
                    txtAlm.Focus()
                    Exit Function
                End If
            End If
        Else
            Beep()
            ErrorProv.SetError(txtAlm, "No existe el almacen")
            Exit Function
        End If

        ' The invoice number is checked here without trimming, unlike ValidaCampos.
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Debe indicar un número de factura.")
            Exit Function
        Else
            ErrorProv.SetError(txtFac, "")
        End If

        Leer_Prv()
        If bolExistePrv = True Then
            If modStaCnx = "1" Then
                ErrorProv.SetError(txtPrv, "")
                If Len(strCtaPrv) Then
                    ErrorProv.SetError(txtPrv, "")
                    ' A peso invoice (radP) is refused if the supplier has a complementary
                    ' account; a dollar invoice (radD) further down requires one.
                    If radP.Checked = True Then
                        If Len(strCtaPrv2) Then
                            Beep()
                            ErrorProv.SetError(txtPrv, "El proveedor tiene asignada cuenta contable complementaria.")
                            System.Windows.Forms.MessageBox.Show("El proveedor tiene asignada cuenta contable complementaria," + vbCr + "o no es proveedor en moneda nacional.", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            txtPrv.Focus()
                            bolStaErr = True
                            Exit Function
                        Else
                            ErrorProv.SetError(txtPrv, "")
                        End If
                    End If
                Else
                    Beep()
                    ErrorProv.SetError(txtPrv, "El proveedor no tiene asignada cuenta contable")
                    System.Windows.Forms.MessageBox.Show("El proveedor no tiene asignada cuenta contable", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtPrv.Focus()
                    bolStaErr = True
                    Exit Function
                End If

                If radD.Checked = True Then
                    If Len(strCtaPrv2) Then
                        ErrorProv.SetError(txtPrv, "")
                    Else
                        ErrorProv.SetError(txtPrv, "El proveedor no tiene asignada cuenta contable complementaria")
                        System.Windows.Forms.MessageBox.Show("El proveedor no tiene asignada cuenta contable complementaria," + vbCr + "o no es proveedor en dólares.", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        txtPrv.Focus()
                        bolStaErr = True
                        Exit Function
                    End If
                End If
            End If
        Else
            Beep()
            ErrorProv.SetError(txtPrv, "No existe el proveedor")
            Exit Function
        End If

        ' With the accounting link on, an IVA account must also be configured.
        If modStaCnx = "1" Then
            If Len(modCtaIvaF) = 0 Then
                System.Windows.Forms.MessageBox.Show("No hay asignada cuenta de iva", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                bolStaErr = True
                Exit Function
            End If
        End If

        Return True
    End Function


    ''' <summary>
    ''' Copies every invoice listed in mdavFacs from the source database (modstrcnnBDOpe2) into this
    ''' one. The two target connections and two source connections stay open for the whole loop;
    ''' Grabar_Fac uses cnnBDOpe for its transaction and cnnBDOpeDoc for the duplicate check.
    ''' </summary>
    Private Sub Registrar_facturas()

        cnnBDOpe.ConnectionString = modstrcnnBDOpe
        cnnBDOpe.Open()
        cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
        cnnBDOpeDoc.Open()
        cnnBDOpe2.ConnectionString = modstrcnnBDOpe2
        cnnBDOpe2.Open()
        cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe2
        cnnBDOpeCdxIns.Open()

        ' The progress bar takes one step per listed invoice, including blank keys that are
        ' skipped.
        intMax = mdavFacs.Count
        Parametros_ProgressBar()

        ' intKont counts only invoices that Grabar_Fac committed; duplicates and failed copies are
        ' not counted, hence the message "X de N".
        intKont = 0

        For intI = 0 To mdavFacs.Count - 1
            PBar1.PerformStep()
            Try
                ' A null or missing key makes the late-bound Trim throw, and that is treated as an
                ' empty key that is skipped.
                strClave = mdavFacs.Item(intI)("aCve").Trim()
            Catch ex As Exception
                strClave = ""
            End Try
            If strClave <> "" Then
                Leer_Factura()
                Grabar_Fac()
            End If
        Next

        Beep()
        PBar1.Visible = False

        ' If the loop throws, these closes are never reached; ImportarToolStripButton1_Click then
        ' closes the four connections itself.
        cnnBDOpe.Close()
        cnnBDOpe.Dispose()
        cnnBDOpeDoc.Close()
        cnnBDOpeDoc.Dispose()
        cnnBDOpe2.Close()
        cnnBDOpe2.Dispose()
        cnnBDOpeCdxIns.Close()
        cnnBDOpeCdxIns.Dispose()

        strTipo = "P"
        strActividad = "Alta automática: Importación Compras " & intKont.ToString() & " de " & mdavFacs.Count.ToString & " facturas."
        ' Mid cuts the audit text to its first 200 characters.
        strActividad = Mid(strActividad, 1, 200)
        Registra_seguridad()
        Beep()
        System.Windows.Forms.MessageBox.Show("Fueron registradas " & intKont.ToString() & " de " & mdavFacs.Count.ToString & " facturas.")

    End Sub

#Region "Grabar la factura"

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' Mes auditado, póliza (con la interfase contable), cuentas de la póliza y folio fiscal,
        ' cuentas contables, datos de la factura; luego se graba y la forma queda para otra factura.
        If Mid(mMesAud, dtpFec.Value.Month, 1) = "1" Then
            ' Reached when the character of mMesAud at the month number of dtpFec is "1"; for
            ' example, a March date checks the third character.
            Beep()
            MessageBox.Show("Mes auditado.  " & Chr(13) & "No se permite registrar movimientos.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Warehouse and supplier are left-padded with zeros to 3 and 5 characters, for example "7"
        ' becomes "007" and "12" becomes "00012". Longer entries make StrDup receive a negative
        ' count and fail.
        txtAlm.Text = StrDup(3 - Len(txtAlm.Text.Trim), "0") & txtAlm.Text.Trim
        If Len(txtPrv.Text.Trim) > 0 Then txtPrv.Text = StrDup(5 - Len(txtPrv.Text.Trim), "0") & txtPrv.Text.Trim
        mUuid = txtUuid.Text.Trim
        ' The policy is only built when the accounting link is on and the invoice has rows.
        If staCnx = "1" AndAlso davCdx.Count > 0 Then
            ' El concepto escrito con el botón Concepto (bolDes) se conserva.
            If bolDes = False Then Asignar_StrCon()
            Crear_PolizaContab()
        End If
        ' The policy lines (davCdx2) are validated and the folio updated before ValidaCtaContab
        ' and ValidaCampos run.
        If davCdx2.Count > 0 Then
            If Validar_Info() = False Then Exit Sub
            Actualizar_Uuid()
        End If
        If ValidaCtaContab() = False Then Exit Sub
        If ValidaCampos() = False Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        ' bolError is cleared here because Proceso_Grabar and Grabar_Doc only ever set it.
        bolError = False
        Proceso_Grabar()
        Cursor.Current = Cursors.Default
        ' After a failure the form keeps its data so the user can retry, and no audit entry is
        ' written.
        If bolError Then Exit Sub
        strTipo = "A"
        ' strClavePol is set by Proceso_Grabar (empty when no policy was written), so the policy
        ' number is appended only when one exists.
        strActividad = Mid("Alta: Compra " & txtFac.Text.Trim & ", " & dtpFec.Text & ", " & txtPrv.Text.Trim & " " & lblPrv.Text.Trim & If(strClavePol = "", "", ", póliza " & strClavePol), 1, 200)
        Try
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        Inicializar_Pantalla()
    End Sub

    Private Function ValidaCampos() As Boolean
        ' Almacén y proveedor existentes, número de factura, tabla de iva y renglones; la factura
        ' no debe existir ya para el proveedor (clave tipo + proveedor + factura).
        Leer_Almacen()
        If Not bolExisteAlm Then
            Beep() : ErrorProv.SetError(txtAlm, "No existe el almacén")
            MessageBox.Show("No existe el almacén " & txtAlm.Text, "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Leer_Prv()
        If Not bolExistePrv Then
            Beep() : ErrorProv.SetError(txtPrv, "No existe el proveedor")
            MessageBox.Show("No existe el proveedor " & txtPrv.Text, "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        If Len(txtFac.Text.Trim) = 0 Then
            Beep() : ErrorProv.SetError(txtFac, "Debe indicar un número de factura.")
            MessageBox.Show("Debe indicar un número de factura.", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' The IVA table is only required when chkIva is off; with it on, IVA is taken per insumo.
        If chkIva.Checked = False Then
            Leer_Iva()
            If Not bolExisteIva Then
                Beep() : ErrorProv.SetError(txtTabIva, "No existe la tabla de iva")
                Return False
            End If
        End If
        ' An invoice with no rows is refused without a message.
        If davCdx.Count = 0 Then Return False
        ' This key (movement type + supplier + invoice) remains in strClave, and Grabar_Doc writes
        ' it as OpeDoc_Cve and OpeMov_Cve.
        strClave = strTipoMov & txtPrv.Text.Trim & txtFac.Text.Trim
        Leer_Doc()
        If bolExisteDoc Then
            MessageBox.Show("La factura " & txtFac.Text.Trim & ", del proveedor" & Chr(13) & txtPrv.Text.Trim & " " & lblPrv.Text.Trim & Chr(13) & "ya existe en la Base de Datos.", "Alta no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    Private Sub Proceso_Grabar()
        ' Póliza contable (con la interfase), factura, documento por pagar (a crédito), DIOT
        ' (posición 64) y lo surtido de la orden de compra o de las remisiones recibidas.
        strClavePol = ""
        If staCnx = "1" AndAlso davCdx2.Count > 0 Then
            Grabar_poliza2()
            ' A policy failure stops everything before the invoice is written.
            If bolErrorPol Then bolError = True : Exit Sub
        End If
        Grabar_Doc()
        ' If the invoice transaction rolled back, no payable, DIOT or order update is written.
        If bolError Then Exit Sub
        If chkCre.Checked AndAlso staCnxCxp = "1" Then
            ' The payable is only created if Leer_DocCxp does not find it already.
            Leer_DocCxp()
            If Not bolExisteDoc Then Grabar_DocCxp()
        End If
        If Mid(modVecCom, 64, 1) = "1" Then Grabar_Diot()
        If lblOc.Text.Trim <> "" Then
            ' intOcRem 0 means the invoice receives a purchase order. Its key is rebuilt as the
            ' four-character year prefix taken in Proceso_CargarOrdenDeCompra followed by the
            ' order number in lblOc; otherwise remissions are marked.
            If intOcRem = 0 Then
                modClave = strAnoPre & lblOc.Text.Trim
                Actualizar_OrdenDeCompra()
                Leer_OrdenDeCompra2()
                Carga_Status()
                Actualizar_StatusFac2()
            Else
                Actualizar_Presupuestos()
            End If
        End If
        Beep()
    End Sub

    Private Sub Grabar_Doc()
        ' Factura en la base de operación, en una transacción: encabezado (OpeDoc), renglones
        ' (OpeMov), ieps por renglón de los insumos con tasa de ieps (OpeMov2) y último costo de
        ' cada insumo (OpeIns_Pco, OpeIns_Fec y, en dólares, OpeIns_Cdl). Importes en pesos: en
        ' dólares se multiplican por el tipo de cambio, como los leen ManModCom y ReimprimeFac.
        Tipo_de_Cambio()
        ' decT converts dollar amounts to pesos; every other currency option is written with
        ' factor 1.
        Dim decT As Decimal = If(radD.Checked, decTca, 1D)
        ' VB sizes the array with upper bound davCdx.Count, which leaves one spare slot after the
        ' last row.
        Dim decIepsRen(davCdx.Count) As Decimal
        ' The IEPS per row is computed before the transaction opens, only when the invoice has an
        ' IEPS total. For example, quantity 10 at price 5.00 in dollars, an exchange rate of 20
        ' and an 8% rate give 10 × 5 × 20 × 8 / 100 = 80.0000.
        If mdecIeps <> 0 Then
            For intRen As Integer = 0 To davCdx.Count - 1
                Leer_PorIeps(davCdx(intRen)("aIns").ToString.Trim)
                decIepsRen(intRen) = Math.Round(CDec(davCdx(intRen)("aCan")) * CDec(davCdx(intRen)("aUni")) * decT * decPorIeps / 100, 4)
            Next
        End If
        Dim trnDoc As SqlTransaction = Nothing
        Try
            cnnBDOpeCom.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCom.Open()
            ' Header, rows, IEPS rows and cost updates share this transaction: either all are
            ' committed, or the Catch rolls them all back.
            trnDoc = cnnBDOpeCom.BeginTransaction()
            cmdCompras = New SqlCommand("INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Alo, OpeDoc_Ald, OpeDoc_Fec, OpeDoc_Dsc, OpeDoc_Tca, " & _
                "OpeDoc_Ies, OpeDoc_Piv, OpeDoc_Iva, OpeDoc_Mon, OpeDoc_Ped, OpeDoc_Fei, OpeDoc_Adu, OpeDoc_Tiv, OpeDoc_Pol, OpeDoc_Hoj, OpeDoc_Ord, OpeDoc_Cc, " & _
                "OpeDoc_LimCre, OpeDoc_Uuid, OpeDoc_SubTot, OpeDoc_RetIsr, OpeDoc_RetIva, OpeDoc_TipFac) VALUES (@p0, 'C', @p1, @p2, @p3, @p4, @p4, @p5, @p6, @p7, " & _
                "@p8, @p9, @p10, @p11, @p12, @p13, @p14, @p15, @p16, @p17, @p18, @p19, @p20, @p21, @p22, @p23, @p24, @p25)", cnnBDOpeCom, trnDoc)
            ' The 26 arguments follow @p0 to @p25 in order; the warehouse (@p4) fills both
            ' OpeDoc_Alo and OpeDoc_Ald. The currency is written as "0" for pesos, "1" for dollars
            ' and "2" otherwise. The IVA percent is 0 when IVA goes per insumo, and an unselected
            ' invoice type is written as "0".
            Ejecutar_Sql(cmdCompras, strClave, txtPrv.Text.Trim, txtFac.Text.Trim, lblPrv.Text.Trim, txtAlm.Text.Trim, dtpFec.Value.Date, decDescuento, decTca, _
                mdecIeps * decT, If(chkIva.Checked, 0D, decPiv), decTotIva * decT, If(radP.Checked, "0", If(radD.Checked, "1", "2")), txtPed.Text.Trim, dtpFei.Value.Date, _
                txtAdu.Text.Trim, txtTabIva.Text.Trim, strClavePol, strNumRem, lblOc.Text.Trim, If(chkCre.Checked, "1", "0"), decLimCre, txtUuid.Text.Trim, _
                decTotSub * decT, decTotRetIsr * decT, decTotRetIva * decT, If(cmbTipoFac.SelectedIndex < 0, "0", cmbTipoFac.SelectedIndex.ToString))
            ' @p3 is used twice, so the stored cost equals the unit price in pesos.
            cmdCompras = New SqlCommand("INSERT INTO OpeMov (OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Cto, OpeMov_Iva, OpeMov_Pes, OpeMov_Txt) " & _
                "VALUES (@p0, @p1, @p2, @p3, @p3, @p4, @p5, @p6)", cnnBDOpeCom, trnDoc)
            cmdIns = New SqlCommand("INSERT INTO OpeMov2 (OpeMov2_Cve, OpeMov2_Ins, OpeMov2_Ieps, OpeMov2_Fec) VALUES (@p0, @p1, @p2, @p3)", cnnBDOpeCom, trnDoc)
            ' OpeIns_Cdl is only overwritten when the invoice is in dollars (@p2 = '1'), and then
            ' with the original dollar price.
            cmdIns2 = New SqlCommand("UPDATE OpeIns SET OpeIns_Pco = @p0, OpeIns_Fec = @p1, OpeIns_Cdl = CASE WHEN @p2 = '1' THEN @p3 ELSE OpeIns_Cdl END WHERE OpeIns_Cve = @p4", cnnBDOpeCom, trnDoc)
            For intRen = 0 To davCdx.Count - 1
                Dim drvRen As DataRowView = davCdx(intRen)
                strClaveIns = drvRen("aIns").ToString.Trim
                ' Price in pesos rounded to 4 decimals; for example, 12.3456 dollars at 19.5 gives
                ' 240.7392.
                decUni = Math.Round(CDec(drvRen("aUni")) * decT, 4)
                Ejecutar_Sql(cmdCompras, strClave, strClaveIns, drvRen("aCan"), decUni, Math.Round(CDec(drvRen("aIva")) * decT, 4), drvRen("aPes"), drvRen("aTxt").ToString.Trim)
                If decIepsRen(intRen) <> 0 Then Ejecutar_Sql(cmdIns, strClave, strClaveIns, decIepsRen(intRen), dtpFec.Value.Date)
                ' Comment rows (modComent) and zero-price rows do not change the insumo's last
                ' cost and date.
                If strClaveIns <> modComent And decUni > 0 Then Ejecutar_Sql(cmdIns2, decUni, dtpFec.Value.Date, If(radD.Checked, "1", "0"), CDec(drvRen("aUni")), strClaveIns)
            Next
            trnDoc.Commit()
        Catch ex As Exception
            bolError = True
            ' The transaction is null if the connection failed to open, in which case there is
            ' nothing to roll back.
            If trnDoc IsNot Nothing Then trnDoc.Rollback()
            MessageBox.Show("No se grabó la factura: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDOpeCom.Close()
            cnnBDOpeCom.Dispose()
        End Try
    End Sub

    Private Sub Grabar_DocCxp()
        ' Documento por pagar de la factura a crédito (CxpDoc) y su cargo (CxpCdx naturaleza "0"),
        ' en pesos, con vencimiento a los días de crédito del proveedor.
        Dim decT As Decimal = If(radD.Checked, decTca, 1D)
        modTipCxp = "001"
        ' The payable key is supplier + invoice + "01"; for example, supplier "00012" and invoice
        ' "A55" give "00012A5501".
        strClaveCxp = txtPrv.Text.Trim & txtFac.Text.Trim & "01"
        ' A zero or negative credit term makes the invoice due on its own date.
        datVen = dtpFec.Value.Date.AddDays(If(intDias > 0, intDias, 0))
        strDescripcion = "F/ " & txtFac.Text.Trim & "/01 " & lblPrv.Text.Trim
        Try
            cnnBDCxp.ConnectionString = modstrcnnBDCxp
            cnnBDCxp.Open()
            Ejecutar_Sql(New SqlCommand("INSERT INTO CxpDoc (CxpDoc_Cve, CxpDoc_Doc, CxpDoc_Num, CxpDoc_Prv, CxpDoc_Nom, CxpDoc_Imp, CxpDoc_Lim, CxpDoc_Fec, CxpDoc_Ven, CxpDoc_Tca, CxpDoc_Tip, CxpDoc_Pol, CxpDoc_Ori) " & _
                "VALUES (@p0, @p1, '01', @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, 'COM')", cnnBDCxp), _
                strClaveCxp, txtFac.Text.Trim, txtPrv.Text.Trim, lblPrv.Text.Trim, decTotTot * decT, decLimCre, dtpFec.Value.Date, datVen, decTca, modTipCxp, strClavePol)
            ' The charge is recorded with nature "0", a debit of 0 and the full amount in the
            ' credit column, the same peso total as the document.
            Ejecutar_Sql(New SqlCommand("INSERT INTO CxpCdx (CxpCdx_Cve, CxpCdx_Doc, CxpCdx_Num, CxpCdx_Prv, CxpCdx_Nom, CxpCdx_Nat, CxpCdx_Deb, CxpCdx_Hab, CxpCdx_Fec, CxpCdx_Ven, CxpCdx_Des, CxpCdx_Tca, CxpCdx_Tip, CxpCdx_Pol, CxpCdx_Ref) " & _
                "VALUES (@p0, @p1, '01', @p2, @p3, '0', 0, @p4, @p5, @p6, @p7, @p8, @p9, @p10, '')", cnnBDCxp), _
                strClaveCxp, txtFac.Text.Trim, txtPrv.Text.Trim, lblPrv.Text.Trim, decTotTot * decT, dtpFec.Value.Date, datVen, strDescripcion, decTca, modTipCxp, strClavePol)
        Catch ex As Exception
            ' A failure here is only shown. The invoice is already committed, bolError stays
            ' False, and Proceso_Grabar carries on with the DIOT and order steps.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try
    End Sub

    Private Sub Grabar_Diot()
        ' Compra para la DIOT (DotDoc) en pesos: valor de los actos e iva por tasa (strDiot: 0 16%,
        ' 1 10%, 2 0%, 3 exento; por insumo si el iva va por insumo), nacional (04) o de
        ' importación (05); las demás columnas en cero.
        Dim decT As Decimal = If(radP.Checked, 1D, decTca)
        ' The strTasa entries become column suffixes, index 4 being the total. strImp picks the
        ' import column set ("Im") when the third-party type is "05".
        Dim strTasa() As String = {"15", "10", "0", "Ex", "Tot"}, strImp As String = If(strTipTer = "05", "Im", "")
        Dim decVa(4) As Decimal, decIv(4) As Decimal
        For intTas As Integer = 0 To 3
            ' With IVA per insumo, decSubDot and decIvaDot already hold the subtotal and IVA split
            ' by rate index 0 to 3.
            If chkIva.Checked Then decVa(intTas) = decSubDot(intTas) * decT : decIv(intTas) = decIvaDot(intTas) * decT
        Next
        ' Otherwise the whole subtotal and IVA go to the one rate index in strDiot; Val returns 0
        ' for empty or non-numeric text, which selects index 0.
        If Not chkIva.Checked Then decVa(CInt(Val(strDiot))) = decTotSub * decT : decIv(CInt(Val(strDiot))) = decTotIva * decT
        decVa(4) = decVa(0) + decVa(1) + decVa(2) + decVa(3) : decIv(4) = decIv(0) + decIv(1) + decIv(2) + decIv(3)
        Dim lstCol As New List(Of String)(New String() {"DotDoc_Cve", "DotDoc_Tip", "DotDoc_Prv", "DotDoc_Doc", "DotDoc_Fec", "DotDoc_Ori", "DotDoc_Pol", "DotDoc_Ded", "DotDoc_IvaRet", "DotDoc_OtrRet", "DotDoc_IvaDevDsc"})
        Dim lstVal As New List(Of Object)(New Object() {"0" & txtPrv.Text.Trim & txtFac.Text.Trim, "0", txtPrv.Text.Trim, txtFac.Text.Trim, dtpFec.Value.Date, "COM", strClavePol, 0D, 0D, 0D, 0D})
        ' 2 sets × 5 rates × 3 kinds add 30 columns to the 11 fixed ones. Only the set that
        ' matches strImp gets amounts, and the IvaNa columns are always 0. For example, a national
        ' invoice at index 0 with subtotal 1000 and IVA 160 in pesos fills DotDoc_Va15 and
        ' DotDoc_VaTot with 1000 and DotDoc_Iva15 and DotDoc_IvaTot with 160.
        For Each strIm As String In New String() {"", "Im"}
            For intTas As Integer = 0 To 4
                For Each strCol As String In New String() {"Va", "Iva", "IvaNa"}
                    lstCol.Add("DotDoc_" & strCol & strIm & strTasa(intTas))
                    lstVal.Add(If(strIm <> strImp Or strCol = "IvaNa", 0D, If(strCol = "Va", decVa(intTas), decIv(intTas))))
                Next
            Next
        Next
        Try
            cnnBDDot.ConnectionString = modstrcnnBDDot
            cnnBDDot.Open()
            ' The placeholder list is generated from the column count, @p0 to @p40, so it always
            ' matches lstCol and lstVal.
            Ejecutar_Sql(New SqlCommand("INSERT INTO DotDoc (" & String.Join(", ", lstCol.ToArray) & ") VALUES (@p" & String.Join(", @p", Enumerable.Range(0, lstCol.Count).Select(Function(intP) intP.ToString).ToArray) & ")", cnnBDDot), lstVal.ToArray)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDDot.Close()
            cnnBDDot.Dispose()
        End Try
    End Sub

    Private Sub Actualizar_Presupuestos()
        ' Presupuestos o remisiones recibidos en la factura (modClave, o los marcados en mdavDoc):
        ' sus renglones quedan surtidos y el documento facturado con esta factura.
        Try
            cnnBDOpePre.ConnectionString = modstrcnnBDOpe
            cnnBDOpePre.Open()
            ' Both statements share @p0. Each row of the document is marked as fully supplied
            ' (supplied = quantity), and the document is flagged and stamped with the invoice
            ' number.
            cmdPre = New SqlCommand("UPDATE OpeMpr SET OpeMpr_Sur = OpeMpr_Can WHERE OpeMpr_Cve = @p0; UPDATE OpePre SET OpePre_Sfa = '0', OpePre_Fac = @p1 WHERE OpePre_Cve = @p0", cnnBDOpePre)
            ' With mMulRem = 1, the loop visits every row of mdavDoc and updates those marked aMr
            ' = 1 (none if mdavDoc is empty). Otherwise it runs once, for modClave, if that is
            ' set.
            For intDoc As Integer = 0 To If(mMulRem = 1, mdavDoc.Count - 1, 0)
                If mMulRem <> 1 Then
                    If modClave <> "" Then Ejecutar_Sql(cmdPre, modClave, txtFac.Text.Trim)
                ElseIf CInt(mdavDoc(intDoc)("aMr")) = 1 Then
                    Ejecutar_Sql(cmdPre, mdavDoc(intDoc)("aCve").ToString.Trim, txtFac.Text.Trim)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdPre.Dispose()
            cnnBDOpePre.Close()
            cnnBDOpePre.Dispose()
        End Try
    End Sub

#End Region

#Region "Órdenes de compra, remisiones e importación"

    Private Function ValidaFactura() As Boolean
        ' Para recibir una orden de compra o remisiones: número de factura indicado y que no exista
        ' ya para el proveedor.
        If Len(txtFac.Text.Trim) = 0 Then
            Beep() : ErrorProv.SetError(txtFac, "Debe indicar un número de factura.") : txtFac.Focus()
            Return False
        End If
        ErrorProv.SetError(txtFac, "")
        ' Same key as ValidaCampos, so a duplicate caught here would also be refused on save.
        strClave = strTipoMov & txtPrv.Text.Trim & txtFac.Text.Trim
        Leer_Doc()
        If bolExisteDoc Then
            MessageBox.Show("La factura " & txtFac.Text.Trim & ", del proveedor" & Chr(13) & txtPrv.Text.Trim & " " & lblPrv.Text.Trim & Chr(13) & "ya existe en la Base de Datos.", "Alta no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFac.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub Proceso_CargarOrdenDeCompra()
        ' Orden de compra modClave: su proveedor (txtPrv_TextChanged revisa la factura duplicada),
        ' almacén, moneda y tipo de cambio, y sus renglones pendientes de surtir en grdCdx.
        strClave = modClave
        Leer_OrdenDeCompra2()
        Carga_FormatoCdx()
        ' Setting txtPrv triggers txtPrv_TextChanged, which can set bolExisteDoc on a duplicate
        ' invoice. It is cleared first, and loading stops if it comes back True. If the supplier
        ' is already in the box, no change event fires and the flag stays False.
        bolExisteDoc = False
        If davOc.Count = 0 Then Exit Sub
        ' This year prefix is what Proceso_Grabar later prepends to lblOc to rebuild the order
        ' key.
        strAnoPre = Mid(modClave, 1, 4)
        strPrv = davOc(0)("aNum").ToString.Trim
        If txtPrv.Text.Trim <> strPrv Then txtPrv.Text = strPrv
        If bolExisteDoc Then Exit Sub
        If davOc(0)("aAlm").ToString.Trim <> "" Then txtAlm.Text = davOc(0)("aAlm").ToString.Trim
        If davOc(0)("aMon").ToString.Trim = "1" Then radD.Checked = True Else radP.Checked = True
        ' A null rate leaves the current exchange rate in txtTca.
        If Not IsDBNull(davOc(0)("aTca")) Then txtTca.Text = Format(CDec(davOc(0)("aTca")), "###0.00000")
        ' strClave is set back to the order key here, after the supplier change, because Leer_Cdx
        ' reads the rows for strClave.
        strClave = modClave
        Leer_Cdx()
        Calcula_total()
        Calcula_TotalExt()
    End Sub

    Private Sub ImportarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportarToolStripButton1.Click
        ' Importar facturas de otra base de operación: frmCom_ImportarFacturas pide la instancia de
        ' origen (modstrcnnBDOpe2) y deja las facturas elegidas en mdavFacs; aquí se registran.
        mInsert = 0
        Dim frmImp As New frmCom_ImportarFacturas
        frmImp.ShowDialog()
        If mInsert = 1 AndAlso mdavFacs.Count > 0 Then
            Try
                Registrar_facturas()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Closes the four import connections when Registrar_facturas threw before reaching
                ' its own closes.
                For Each cnnImp As SqlConnection In New SqlConnection() {cnnBDOpe, cnnBDOpeDoc, cnnBDOpe2, cnnBDOpeCdxIns}
                    cnnImp.Close()
                Next
            End Try
        End If
        mInsert = 0
        Verificar_Pendientes()
    End Sub

    Private Sub Grabar_Fac()
        ' Copia en esta base la factura leída de la base origen (OpeDoc, OpeMov y OpeMov2) si aún
        ' no existe; intKont cuenta las registradas.
        Dim trnFac As SqlTransaction = Nothing
        Try
            ' Nothing was read from the source for this key, so there is nothing to copy.
            If dasDoc2.Tables("OpeDoc").Rows.Count = 0 Then Exit Sub
            cmdDoc = New SqlCommand("SELECT COUNT(*) FROM OpeDoc WHERE OpeDoc_Cve = @Cve", cnnBDOpeDoc)
            cmdDoc.Parameters.AddWithValue("@Cve", strClave)
            ' The duplicate check runs on cnnBDOpeDoc, outside the copy transaction on cnnBDOpe.
            If CInt(cmdDoc.ExecuteScalar()) > 0 Then Exit Sub
            trnFac = cnnBDOpe.BeginTransaction()
            ' Copies every row of the three tables, header first, into target tables with the same
            ' names. Leer_Factura must therefore load only this invoice's rows into OpeMov and
            ' OpeMov2.
            For Each datFac As DataTable In New DataTable() {dasDoc2.Tables("OpeDoc"), dasCdxIns.Tables("OpeMov"), dasCdxIns.Tables("OpeMov2")}
                For Each drFac As DataRow In datFac.Rows
                    Dim lstCol As New List(Of String)
                    cmdIns = New SqlCommand("", cnnBDOpe, trnFac)
                    For Each colFac As DataColumn In datFac.Columns
                        ' The column named table + "_Con" (for example OpeDoc_Con) is left out of
                        ' the insert.
                        If colFac.ColumnName <> datFac.TableName & "_Con" Then
                            ' Parameters are named by position. Byte-array columns are typed
                            ' VarBinary explicitly so the binary value is sent as such.
                            Dim prmFac As SqlParameter = cmdIns.Parameters.AddWithValue("@p" & lstCol.Count.ToString, drFac(colFac))
                            If colFac.DataType Is GetType(Byte()) Then prmFac.SqlDbType = SqlDbType.VarBinary
                            lstCol.Add(colFac.ColumnName)
                        End If
                    Next
                    ' For example, columns OpeDoc_Cve, OpeDoc_Con and OpeDoc_Tip produce "INSERT
                    ' INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip) VALUES (@p0, @p1)".
                    cmdIns.CommandText = "INSERT INTO " & datFac.TableName & " (" & String.Join(", ", lstCol.ToArray) & ") VALUES (" & _
                        String.Join(", ", lstCol.Select(Function(strCol, intP) "@p" & intP.ToString).ToArray) & ")"
                    cmdIns.ExecuteNonQuery()
                Next
            Next
            trnFac.Commit()
            ' Counted only after the commit succeeds.
            intKont += 1
        Catch ex As Exception
            If trnFac IsNot Nothing Then trnFac.Rollback()
            MessageBox.Show("Factura " & strClave & ": " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDoc.Dispose()
        End Try
    End Sub

    Private Sub Parametros_ProgressBar()
        ' Barra de avance de 0 a intMax.
        PBar1.Visible = True : PBar1.Minimum = 0 : PBar1.Maximum = intMax : PBar1.Value = 0 : PBar1.Step = 1
    End Sub

    Private Sub ImportarArchivoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportarArchivoToolStripMenuItem.Click, MenuItem7.Click
        ' Renglones de un archivo de texto separado por comas: factura, fecha, proveedor, cliente,
        ' insumo, cantidad, unitario, pedimento, uuid. Factura, proveedor, pedimento y uuid se
        ' toman del primer renglón cuando la forma no los tiene.
        opfExplorador = New OpenFileDialog
        opfExplorador.Filter = "Archivos de texto (*.txt;*.csv)|*.txt;*.csv|Todos (*.*)|*.*"
        If opfExplorador.ShowDialog() <> DialogResult.OK Then Exit Sub
        strDelim = ","
        Cursor.Current = Cursors.WaitCursor
        Try
            For Each strLinea In File.ReadAllLines(opfExplorador.FileName)
                ' Appending 8 commas guarantees at least 9 fields, so indexes 0 to 8 exist even on
                ' short lines; extra fields are ignored.
                Dim strCampo() As String = Split(strLinea & StrDup(8, strDelim), strDelim)
                strFolAr = strCampo(0).Trim : strFecAr = strCampo(1).Trim : strPrvAr = strCampo(2).Trim : strCliAr = strCampo(3).Trim
                strInsAr = strCampo(4).Trim : decCanAr = Importe(strCampo(5)) : decUniAr = Importe(strCampo(6)) : strPedAr = strCampo(7).Trim : strUuidAr = strCampo(8).Trim
                ' Lines without an insumo, such as blank lines, are skipped.
                If strInsAr = "" Then Continue For
                If txtFac.Text.Trim = "" Then txtFac.Text = strFolAr
                If txtPed.Text.Trim = "" Then txtPed.Text = strPedAr
                If txtUuid.Text.Trim = "" Then txtUuid.Text = strUuidAr
                ' An unparseable date keeps datFecAr from the previous line.
                If IsDate(strFecAr) Then datFecAr = CDate(strFecAr)
                If txtPrv.Text.Trim = "" And strPrvAr <> "" Then txtPrv.Text = StrDup(5 - Len(strPrvAr), "0") & strPrvAr
                ' Leer_Ins2 runs with cnnBDOpe open, which is opened and closed again for each
                ' line.
                cnnBDOpe.ConnectionString = modstrcnnBDOpe
                cnnBDOpe.Open()
                strClaveIns = strInsAr
                Leer_Ins2()
                cnnBDOpe.Close()
                ' Lines whose insumo is not found are dropped silently.
                If bolExisteIns Then
                    decCan = decCanAr : decUni = decUniAr
                    Definir_DecIvaIns(strClaveIns)
                    Registra_EnGridExp()
                End If
            Next
        Catch ex As Exception
            ' An error stops the remaining lines; rows already added stay in the grid.
            cnnBDOpe.Close()
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Verificar_Impresion()
        Cursor.Current = Cursors.Default
        Focus_Insumo()
    End Sub

#End Region

#Region "Botones y menús"

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' Imprime la factura capturada (frmCom_ImpReportes, modRep 15, formato por tipo de factura):
        ' los renglones llevan los datos del encabezado, como los de vwMov.
        If davCdx.Count = 0 Then Exit Sub
        Cursor.Current = Cursors.WaitCursor
        Tipo_de_Cambio()
        ' ToTable copies the view in its current sort, so the header fields added below do not
        ' touch the grid's table.
        Dim datImp As DataTable = davCdx.ToTable
        For Each drImp As DataRow In datImp.Rows
            drImp("aCve") = strTipoMov & txtPrv.Text.Trim & txtFac.Text.Trim : drImp("aTip") = "C" : drImp("aNum") = txtPrv.Text.Trim
            drImp("aNom") = lblPrv.Text.Trim : drImp("aFac") = txtFac.Text.Trim : drImp("aFec") = dtpFec.Value.Date : drImp("aTca") = decTca
            drImp("aAlo") = txtAlm.Text.Trim : drImp("aRfc") = strRfc : drImp("aDom") = lblDom.Text.Trim : drImp("aCiu") = lblCiu.Text.Trim
            drImp("aMon") = If(radP.Checked, "0", If(radD.Checked, "1", "2")) : drImp("aUuid") = txtUuid.Text.Trim
            ' The extension is quantity × price in the invoice's own currency, not converted.
            drImp("aExt") = CDec(drImp("aCan")) * CDec(drImp("aUni"))
        Next
        ' Every currency option other than pesos is labeled DOLARES.
        modMoneda = If(radP.Checked, "PESOS", "DOLARES")
        modDecIva = decTotIva : modDecTca = decTca : modAloDes = lblAlm.Text.Trim : modDecPorcIva = decPiv
        modStaRei = "" : modClavePol = "" : mInf = 0 : modCc = If(chkCre.Checked, "CREDITO", "CONTADO")
        mTipFacRep = If(cmbTipoFac.SelectedIndex < 0, "0", cmbTipoFac.SelectedIndex.ToString)
        mFac = txtFac.Text.Trim : mFec = Format(dtpFec.Value.Date, "dd-MM-yyyy") : mCli = lblPrv.Text.Trim
        modRep = 15
        modDataView = datImp.DefaultView
        Dim frmImp As New frmCom_ImpReportes
        frmImp.ShowDialog()
        frmImp.Dispose()
        Cursor.Current = Cursors.Default
        strTipo = "R"
        strActividad = Mid("Reporte: Compra " & txtFac.Text.Trim & ", " & dtpFec.Text & ", " & txtPrv.Text.Trim & " " & lblPrv.Text.Trim, 1, 200)
        Try
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub ConceptoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConceptoToolStripButton.Click
        ' Concepto de la aplicación contable: se escribe en txtDes y btnDes lo aplica.
        txtDes.Text = strCon : txtDes.Visible = True : btnDes.Visible = True
        txtDes.Focus()
    End Sub

    Private Sub DescuentoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DescuentoToolStripButton.Click
        ' Descuento a prorratear en los renglones: se escribe en txtDscPro y btnCalc lo aplica.
        txtDscPro.Text = "" : txtDscPro.Visible = True : btnCalc.Visible = True
        txtDscPro.Focus()
    End Sub

    Private Sub ComentarioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComentarioToolStripMenuItem.Click, MenuItem5.Click
        ' Renglón de comentario: el insumo de comentarios (modComent) con el texto libre que se
        ' escriba en lblIns; Enter en la cantidad lo registra.
        txtTipIns.Text = Mid(modComent, 1, 1)
        txtIns.Text = Mid(modComent, 2)
        lblIns.Text = "" : lblIns.Enabled = True
        lblIns.Focus()
    End Sub

    Private Sub InsumoToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsumoToolStripButton1.Click, NombreToolStripButton1.Click
        ' Ordena los renglones por insumo o por descripción; cada clic invierte el orden.
        If sender Is InsumoToolStripButton1 Then
            ' Each click flips the flag: True sorts ascending, False descending.
            bolCve = Not bolCve : davCdx.Sort = "aIns" & If(bolCve, "", " DESC")
        Else
            bolNom = Not bolNom : davCdx.Sort = "aTxt" & If(bolNom, "", " DESC")
        End If
    End Sub

    Private Sub AsignarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AsignarToolStripButton1.Click
        ' Asigna el insumo en captura a la clave con que lo factura el proveedor (OpeTab: rfc del
        ' proveedor y su clave -> insumo).
        strClaveIns = txtTipIns.Text.Trim & txtIns.Text.Trim
        ' The insumo key (type + code) must be exactly 6 characters, and a supplier RFC must be
        ' loaded.
        If Len(strClaveIns) <> 6 Or strRfc = "" Then
            Beep()
            MessageBox.Show("Debe indicar el proveedor y el insumo.", "Asignar insumo...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        strCveIns = InputBox("Clave del proveedor " & strRfc & " para el insumo " & strClaveIns & " " & lblIns.Text.Trim, "Asignar insumo a clave del proveedor").Trim
        If strCveIns = "" Then Exit Sub
        Try
            cnnBDOpeS.ConnectionString = modstrcnnBDOpe
            cnnBDOpeS.Open()
            ' Delete then insert, in one batch, replaces any earlier mapping of this supplier
            ' code.
            Ejecutar_Sql(New SqlCommand("DELETE OpeTab WHERE OpeTab_Rfc = @p0 AND OpeTab_Cve = @p1; INSERT INTO OpeTab (OpeTab_Rfc, OpeTab_Cve, OpeTab_Ins) VALUES (@p0, @p1, @p2)", cnnBDOpeS), strRfc, strCveIns, strClaveIns)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDOpeS.Close()
            cnnBDOpeS.Dispose()
        End Try
    End Sub

    Private Sub AuditarToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuditarToolStripButton1.Click
        ' Compras del mes de la fecha que no están registradas en cuentas por pagar del servidor
        ' corporativo (proveedor buscado por rfc).
        Dim datAudCom As New DataTable, strFalta As String = ""
        Cursor.Current = Cursors.WaitCursor
        Try
            cnnBDOpeAud.ConnectionString = modstrcnnBDOpe
            cnnBDOpeAud.Open()
            dapAud.SelectCommand = New SqlCommand("SELECT OpeDoc.OpeDoc_Fac, OpePrv.OpePrv_Rfc FROM OpeDoc INNER JOIN OpePrv ON OpeDoc.OpeDoc_Num = OpePrv.OpePrv_Cve " & _
                "WHERE OpeDoc.OpeDoc_Tip = 'C' AND YEAR(OpeDoc.OpeDoc_Fec) = @Ano AND MONTH(OpeDoc.OpeDoc_Fec) = @Mes ORDER BY OpeDoc.OpeDoc_Fec", cnnBDOpeAud)
            dapAud.SelectCommand.Parameters.AddWithValue("@Ano", dtpFec.Value.Year)
            dapAud.SelectCommand.Parameters.AddWithValue("@Mes", dtpFec.Value.Month)
            dapAud.Fill(datAudCom)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapAud.Dispose()
            cnnBDOpeAud.Close()
            cnnBDOpeAud.Dispose()
        End Try
        ' For each purchase of the month, the supplier is looked up by RFC on the corporate
        ' server, and Leer_DocCxpSvrCorp sets bolExisteDoc.
        For Each drAud As DataRow In datAudCom.Rows
            strNumFac = drAud(0).ToString.Trim : strRfc = drAud(1).ToString.Trim
            Leer_PrvSvrCorp()
            Leer_DocCxpSvrCorp()
            If Not bolExisteDoc Then strFalta &= strNumFac & "  " & strRfc & Chr(13)
        Next
        Cursor.Current = Cursors.Default
        MessageBox.Show(If(strFalta = "", "Las " & datAudCom.Rows.Count.ToString & " compras del mes están registradas en el servidor corporativo.", _
            "Compras no registradas en el servidor corporativo:" & Chr(13) & strFalta), "Auditar compras", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' The loop overwrote strRfc, so the form's supplier is read again.
        Leer_Prv()
    End Sub

    Private Sub ConsultarFolioFiscalUUIDCFDIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarFolioFiscalUUIDCFDIToolStripMenuItem.Click
        ' Folio fiscal de un CFDI de la carpeta de compras (frmCom_ConsultarFolFis deja mUuid, mRfc,
        ' mdecTot y mFile).
        bolFolFis = False
        Dim frmFF As New frmCom_ConsultarFolFis
        frmFF.ShowDialog()
        ' Setting txtUuid runs txtUuid_TextChanged, which clears bolFolFis, so the flag is set
        ' only after the assignment.
        If mUuid <> "" Then
            txtUuid.Text = mUuid
            bolFolFis = True
        Else
            ' No folio chosen: mUuid returns to the folio already typed.
            mUuid = txtUuid.Text.Trim
        End If
        txtUuid.Focus()
    End Sub

    Private Sub ConsultarXMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarXMLToolStripMenuItem.Click, ConsultarToolStripButton.Click, mnuConXml.Click
        ' Exhibe el XML (CFDI) del folio fiscal elegido: el archivo mFile de la carpeta de CFD de
        ' compras (o de su carpeta Xml). Sin folio elegido se pide primero.
        If Not bolFolFis Then ConsultarFolioFiscalUUIDCFDIToolStripMenuItem_Click(sender, e)
        If Not bolFolFis OrElse String.IsNullOrEmpty(mFile) Then Exit Sub
        ' A null folder is treated as empty. The file is looked for in the CFD folder first and
        ' then in its Xml subfolder.
        strArchX = Path.Combine(If(strPathCfdCom, ""), mFile)
        If Not File.Exists(strArchX) Then strArchX = Path.Combine(If(strPathCfdCom, ""), "Xml", mFile)
        Try
            MessageBox.Show(File.ReadAllText(strArchX), "XML " & mFile, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnZro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZro.Click
        ' Folio fiscal en ceros, para una compra sin CFDI.
        txtUuid.Text = "00000000-0000-0000-0000-000000000000"
    End Sub

    Private Sub txtUuid_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUuid.TextChanged
        ' El folio capturado es el que validan ValidaCtaContab y Validar_Info. Completo (36
        ' caracteres) se avisa si ya está en otra póliza (CntCdx).
        mUuid = txtUuid.Text.Trim
        ' A typed folio no longer matches the chosen file mFile, so the XML view asks for a folio
        ' again.
        bolFolFis = False
        ' Only a complete 36-character folio with the accounting link on is looked up, and the
        ' folio written by btnZro is skipped.
        If Len(mUuid) = 36 AndAlso staCnx = "1" AndAlso mUuid <> StrDup(8, "0") & "-0000-0000-0000-" & StrDup(12, "0") Then
            strUuid = mUuid
            Leer_Asignacion()
            If bolAsig Then
                Beep()
                MessageBox.Show("El folio fiscal " & strUuid & Chr(13) & "ya está asignado en la póliza " & strCvePol, "Folio fiscal asignado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    Private Sub txtUuid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUuid.KeyDown
        If e.KeyCode = Keys.Enter Then Focus_Insumo()
    End Sub

    Private Sub txtDsc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDsc.LostFocus
        ' Porcentaje de descuento de los renglones que se capturan (decDsc).
        decDsc = Importe(txtDsc.Text)
        txtDsc.Text = Format(decDsc, "##0.00")
    End Sub

    Private Sub txtDsc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDsc.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtDsc_LostFocus(sender, e)
            Focus_Insumo()
        End If
    End Sub

    Private Sub txtRetIsr_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRetIsr.KeyDown, txtRetIva.KeyDown
        ' Retención de isr o de iva capturada a mano: formato y nuevo total.
        If e.KeyCode = Keys.Enter Then
            CType(sender, TextBox).Text = Format(Importe(CType(sender, TextBox).Text), "#,##0.00")
            ' The total is recalculated only if ValidaCtaContab accepts the amounts.
            If ValidaCtaContab() Then ReCalcular()
            txtIva.Focus()
        End If
    End Sub

    Private Sub chkUpc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpc.CheckedChanged
        ' Captura de insumos por código UPC (txtUpc) o por tipo y clave.
        Focus_Insumo()
    End Sub

    Private Sub cmbTipoFac_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipoFac.SelectedIndexChanged
        ' Tipo de factura: 0 contado, 1 crédito, 2 factoraje, 3 gasolina, 4 serv. público, 5 renta,
        ' 6 caja, 7 arrendamiento. Muestra las retenciones que aplican (isr: 1, 2 y 7; iva: 1 a 6;
        ' ieps sólo en 0), las pone en cero y recalcula.
        Dim intTip As Integer = cmbTipoFac.SelectedIndex
        If intTip < 0 Or intTip > 7 Then Exit Sub
        Dim bolIsr As Boolean = (intTip = 1 Or intTip = 2 Or intTip = 7), bolIva As Boolean = (intTip >= 1 And intTip <= 6)
        lblRetIsrTit.Visible = bolIsr : txtRetIsr.Visible = bolIsr : lblRetIvaTit.Visible = bolIva : txtRetIva.Visible = bolIva
        lblIepsTit.Visible = (intTip = 0) : txtIeps.Visible = (intTip = 0)
        ' The retentions and IEPS are cleared on every type change, so amounts typed for the
        ' previous type are discarded.
        txtRetIsr.Text = "" : txtRetIva.Text = "" : txtIeps.Text = "" : mdecIeps = 0
        If davCdx.Count > 0 Then
            Calcula_total()
            Calcula_TotalExt()
        End If
    End Sub

    Private Sub Registra_Upc()
        ' Registra una unidad del insumo leído por su código UPC.
        decCan = 1
        txtCan.Text = Format(decCan, "##0.0000")
        ' The IVA of the insumo read from the UPC is set before Proceso_Registrar registers the
        ' row.
        Definir_DecIvaIns(txtTipIns.Text & txtIns.Text)
        Proceso_Registrar()
    End Sub

    Private Function Valida_Asignacion_Seleccion2() As Boolean
        ' El insumo debe estar en un grupo de la póliza de compras (algún "1" en OpeIns_Sel); si
        ' no, se asigna en frmCom_AsignarGpo y se vuelve a capturar.
        If InStr(strVecSel, "1") > 0 Then Return True
        Beep()
        MessageBox.Show("El insumo " & txtTipIns.Text & txtIns.Text & " no está asignado a un grupo de la póliza de compras.", "Asignar grupo...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Dim frmAG As New frmCom_AsignarGpo
        frmAG.ShowDialog()
        ' False is returned even after the dialog, so the caller must capture the insumo again.
        Return False
    End Function

    Private Function Valida_Asignacion_CtaInsumo() As Boolean
        ' El insumo debe tener asignada una cuenta contable de compras (OpeIns_CtaCom) que exista.
        strInsCnt = txtTipIns.Text & txtIns.Text
        ' Leer_InsCnt fills strCtaCntCom and strNomCtaCntCom; an empty account name means the
        ' assigned account was not found.
        Leer_InsCnt()
        If strCtaCntCom = "" Or strNomCtaCntCom = "" Then
            Beep()
            MessageBox.Show("El insumo " & strInsCnt & " no tiene asignada cuenta contable de compras.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

#End Region

End Class
