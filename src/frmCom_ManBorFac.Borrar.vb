' Lists purchase documents filtered by name, invoice, type and date range, shows the selected one
' with its lines and totals, and deletes it along with its linked records in accounting, accounts
' payable (local and corporate server) and DIOT. Load reads parameters, builds connection strings
' and lays out the form; every filter change then reruns Procesa_grid followed by Exhibe_Factura,
' which copies the selected row's key and invoice into strClave and strFactura. Proceso_borrar
' reads those fields, so Exhibe_Factura must have run for the current row first. It checks the
' audited month and each enabled payment source through the shared bolPagos flag, and runs the
' deletes only after all checks pass. Proceso_Inicial then reloads the list.
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class frmCom_ManBorFac
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set True by Leer_PrvSvrCorp only when the corporate supplier lookup throws; Proceso_borrar
    ''' stops on it before the corporate payment check and before any delete.
    ''' </summary>
    Private bolErrPrvCorp As Boolean

    ''' <summary>
    ''' Order matters: Leer_Parametros runs before strPeriodo copies modMesOpe, and Exhibe_Docs
    ''' loads the documents before Procesa_grid filters them and Exhibe_Factura reads the current
    ''' row.
    ''' </summary>
    Private Sub frmCom_Compras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Inicializa la clave del Modificador de Seguridad.
        modClaveAlm = ""
        modClaveIva = ""
        modClavePrv = ""
        modClaveIns = ""

        lblNomMes.Text = modNomMes

        Msg_Error()
        Leer_Parametros()
        strPeriodo = modMesOpe
        Carga_controles()
        Autoriza_Opciones()
        ' While bLoad is True, the filter handlers return at once, so filling the controls in
        ' Inicializar_Campos does not rerun the grid once per control.
        bLoad = True
        Inicializar_Campos()
        bLoad = False

        Exhibe_Docs()

        ' When character 55 of modVecCom is "1", subtotals are loaded up front under a wait cursor
        ' and the Calcular button is disabled.
        If Mid(modVecCom, 55, 1) = "1" Then
            Cursor.Current = Cursors.WaitCursor
            Carga_Subtotal()
            CalcularToolStripButton.Enabled = False
            Cursor.Current = Cursors.Default
        End If

        Procesa_grid()
        Exhibe_Factura()

        ' With an empty view there is nothing to delete, so Borrar is disabled. Nothing in this
        ' file enables it again.
        If davDoc.Count <= 0 Then
            BorrarToolStripButton.Enabled = False
        End If

        'Conecta con la base de datos de contabilidad.
        Conexion_a_Contabilidad()

        'Conecta con la base de datos de Cuentas por Pagar.
        Conexion_a_Cxp()
        ' The catalog name joins the license and the year, so license L and year A give
        ' "BDCxp_L_A". With pooling off, each Open creates a new physical connection.
        ' Leer_DocCxpSvrCorp and Verificar_PagosCxpServCorp use this string.
        modstrBDCxp = "BDCxp_" + mstrLicSvrCorpCxp + "_" + modAno
        strcnnBDSvrCorpCxp = "Data Source=" + mstrUrlSvrCorpCxp + ";User ID=sa;Password=" + modPswSql + ";Initial Catalog=" + modstrBDCxp + ";POOLING=FALSE"

        'Conecta con la base de datos de Compras.
        modstrBDOpe = "BDOpe_" + mstrLicSvrCorpCxp + "_" + modAno
        ' Same server and naming pattern for the operations catalog. Leer_PrvSvrCorp uses it to
        ' find the supplier by RFC.
        strcnnBDSvrCorpOpe = "Data Source=" + mstrUrlSvrCorpCxp + ";User ID=sa;Password=" + modPswSql + ";Initial Catalog=" + modstrBDOpe + ";POOLING=FALSE"

        'Conecta con la base de datos de DIOT.
        Conexion_a_Dot()

        ' Left-pads the month to two digits: "3" becomes "03", and "11" gets zero padding
        ' characters. The period combo is zero-based, so "03" selects index 2 through the implicit
        ' string-to-number conversion.
        modMesOpe = StrDup(2 - Len(modMesOpe.Trim()), "0") + modMesOpe.Trim()
        lblNomMes.Text = modNomMes
        cmbPer.SelectedIndex = Val(modMesOpe - 1)

        'Ajusta el tamaño del contenedor principal.
        Dim ResizeF As New claseResizeForm
        ' ResizeGrid works on whatever grid mGrd holds at the time, so mGrd is set before each
        ' call.
        ResizeF.ResizeForm(Me, mWidht, mHeight)

        'Ajusta el tamaño de los grids.
        mGrd = grdDoc
        ResizeF.ResizeGrid()

        mGrd = grdCdx
        ResizeF.ResizeGrid()

        'Centra el contenedor principal.
        Me.CenterToScreen()

        'Visualiza el icono de sierra.
        Dim VLogo As New claseLogoSierra
        VLogo.clase_ExhibeLogo()

        'Logo de la forma.
        Try
            PicLogo.Image = VLogo.clase_picLogo1c
        Catch ex As Exception
        End Try

        'Icono de la forma.
        Try
            Me.Icon = VLogo.clase_icon
        Catch ex As Exception
        End Try

        txtNombre.Focus()

    End Sub

    Private Sub frmCom_Compras_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        ' Parameters are read again when the form closes.
        Leer_Parametros()


    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged

        ' Each filter handler follows the same pattern: it does nothing during load, otherwise it
        ' reapplies the filters and refreshes the detail for whichever row is now current.
        If bLoad Then Exit Sub

        Procesa_grid()
        Exhibe_Factura()

    End Sub

    Private Sub txtFactura_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFactura.TextChanged

        If bLoad Then Exit Sub

        Procesa_grid()
        Exhibe_Factura()

    End Sub

    Private Sub cmbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipo.SelectedIndexChanged

        If bLoad Then Exit Sub

        Procesa_grid()
        Exhibe_Factura()

    End Sub

    Private Sub dtpFechaIni_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaIni.ValueChanged

        If bLoad Then Exit Sub

        Procesa_grid()
        Exhibe_Factura()

    End Sub

    Private Sub dtpFechaFin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaFin.ValueChanged

        If bLoad Then Exit Sub

        Procesa_grid()
        Exhibe_Factura()

    End Sub

    Private Sub grdDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.Click, grdDoc.DoubleClick
        ' Click and DoubleClick both land here. An index of -1 means no row is current, so the
        ' detail is left as it was. Select highlights the full row after the refresh.
        If grdDoc.CurrentRowIndex = -1 Then Exit Sub
        Exhibe_Factura()
        grdDoc.Select(grdDoc.CurrentRowIndex)
    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click, grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex = -1 Then Exit Sub
        grdCdx.Select(grdCdx.CurrentRowIndex)
    End Sub
    ''' <summary>
    ''' Repeats the data part of Load, without parameters, connections or layout. It runs after a
    ''' successful delete so the removed document leaves the grid and the detail moves to the new
    ''' current row.
    ''' </summary>
    Private Sub Proceso_Inicial()

        Inicializar_Campos()
        Exhibe_Docs()

        If Mid(modVecCom, 55, 1) = "1" Then
            Cursor.Current = Cursors.WaitCursor
            Carga_Subtotal()
            CalcularToolStripButton.Enabled = False
            Cursor.Current = Cursors.Default
        End If

        Procesa_grid()
        Exhibe_Factura()

        If davDoc.Count <= 0 Then
            BorrarToolStripButton.Enabled = False
        End If

    End Sub

    Private Sub Proceso_borrar()

        ' A filter or period with no match lists nothing; the invoice still shown is not listed.
        If davDoc.Count = 0 Then Exit Sub
        ' When mIntCnt is "1", the month of the row's aFec indexes modVecAud. A date in March
        ' gives intMes 3, and a "1" at character 3 blocks the delete.
        If mIntCnt = "1" Then
            intMes = Month(davDoc.Item(grdDoc.CurrentRowIndex).Item("aFec"))
            If Mid(modVecAud, intMes, 1) = "1" Then
                Beep()
                MessageBox.Show("El mes " & intMes.ToString & " está auditado." _
                + vbCr + "No se permite cancelar documentos porque" _
                + vbCr + "el mes contable está auditado.", "Movimiento no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If

        ' The second button (No) is the default, so pressing Enter does not delete. The dialog
        ' result is compared with MsgBoxResult.Yes, whose value equals DialogResult.Yes.
        Respuesta = MessageBox.Show("Desea borrar la factura " _
        + txtFac.Text.Trim _
        + vbCr + " del " + dtpFec.Text.Trim _
        + vbCr + "proveedor " _
        + txtPrv.Text.Trim _
        + " " + lblPrv.Text.Trim() _
        + " ?." + vbCr + vbCr _
        + "Este proceso:" _
        + vbCr + "1. Borra la factura de compra." _
        + vbCr + "2. Borra el documento en cuentas por pagar," _
        + vbCr + "3. Borra el documento en DIOT," _
        + vbCr + "4. Cancela la póliza contable.", "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        ' The three checks share bolPagos, and each one resets it before querying, so every test
        ' sees only its own result. A found payment or a query error stops the delete before
        ' anything is removed.
        If Respuesta = MsgBoxResult.Yes Then
            'Verifica pagos de cxp matriz.
            If modStaCnxCxp = "1" Then
                If Mid(modVecCom, 58, 1) = "1" Then
                    Verificar_PagosCxp()
                    If bolPagos Then
                        MessageBox.Show("No se permite borrar el documento " & txtFac.Text.Trim() _
                        & vbCr & "porque ya tiene pagos aplicados en CxP." _
                        & vbCr & "Si quiere darlo de baja, debe borrar los pagos.", "Proceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
            End If

            'Verifica pagos en cxp servidor corporativo.
            If Mid(modVecCom, 108, 1) = "1" Then
                ' The supplier lookup must come first: it fills strNumPrvCorp, which both the
                ' corporate payment check and Borrar_CxpSvrCorp filter on.
                Leer_PrvSvrCorp()
                If bolErrPrvCorp Then Exit Sub
                Verificar_PagosCxpServCorp()
                If bolPagos Then
                    MessageBox.Show("No se permite borrar el documento " & txtFac.Text.Trim() _
                    & vbCr & "porque ya tiene pagos aplicados en CxP Servidor Corporativo." _
                    & vbCr & "Si quiere darlo de baja, debe borrar los pagos.", "Proceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            'Verifica pagos de dot.
            If modStaCnxDot = "1" Then
                If Mid(modVecCom, 64, 1) = "1" Then
                    Verificar_PagosDot()
                    If bolPagos Then
                        MessageBox.Show("No se permite borrar el documento " & txtFac.Text.Trim() _
                        & vbCr & "porque ya tiene pagos aplicados en DIOT." _
                        & vbCr & "Si quiere darlo de baja, debe borrar los pagos.", "Proceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
            End If

            Try
                ' Each statement is placed on the adapter's DeleteCommand and copied into strDatos
                ' before the matching Actualiza_datos call.
                strDoc = "DELETE OpeDoc WHERE OpeDoc_Cve = " + PreparaStr(strClave)
                dapDoc.DeleteCommand = New SqlClient.SqlCommand(strDoc, cnnBDOpe)
                strDatos = strDoc
                Actualiza_datos()
                dapDoc.Dispose()

                ' The security log entry is of type "B", and its text is built from the invoice,
                ' date and supplier shown on screen.
                strTipo = "B"
                strActividad = "Baja: Compra , " + txtFac.Text + ", " + dtpFec.Text + txtPrv.Text _
                + "  " + lblPrv.Text.Trim()
                Registra_seguridad()

                Beep()

                'Borra documento de asociación.
                Borrar_Cdx()

                ' Both accounting steps need a non-empty strPol and an active accounting
                ' connection. Flag 43 keeps the rows but blanks the UUIDs, overwrites the
                ' association texts and zeroes its debit and credit. Flag 22 deletes both rows. If
                ' both flags are set, the update runs and then the delete.
                If Mid(modVecCom, 43, 1) = "1" Then
                    If Len(strPol) <> 0 Then
                        If modStaCnx = "1" Then
                            'Cancela la póliza contable.
                            strDoc = "UPDATE CntPol SET CntPol_Uuid = " _
                            + PreparaStr("") _
                            + " WHERE CntPol_Clave = " _
                            + PreparaStr(strPol)
                            dapDoc.DeleteCommand = New SqlClient.SqlCommand(strDoc, cnnBDCnt)
                            strDatos = strDoc
                            Actualiza_datosCnt()
                            dapDoc.Dispose()

                            'Cancela la asociación.
                            strDoc = "UPDATE CntCdx SET CntCdx_Nom = " _
                            + PreparaStr("C A N C E L A D O") + _
                            " ,CntCdx_Des = " _
                            + PreparaStr("C A N C E L A D O") + _
                            " ,CntCdx_Deb = " _
                            + PreparaStr(0) + _
                            " ,CntCdx_Hab = " _
                            + PreparaStr(0) + _
                            " ,CntCdx_Uuid = " _
                            + PreparaStr("") _
                            + " WHERE CntCdx_Clave = " _
                            + PreparaStr(strPol)
                            dapDoc.DeleteCommand = New SqlClient.SqlCommand(strDoc, cnnBDCnt)
                            strDatos = strDoc
                            Actualiza_datosCnt()
                            dapDoc.Dispose()

                        End If
                    End If
                End If
                If Mid(modVecCom, 22, 1) = "1" Then
                    If Len(strPol) <> 0 Then
                        If modStaCnx = "1" Then
                            'Borra la póliza contable.
                            strDoc = "DELETE CntPol WHERE CntPol_Clave = " + PreparaStr(strPol)
                            dapDoc.DeleteCommand = New SqlClient.SqlCommand(strDoc, cnnBDCnt)
                            strDatos = strDoc
                            Actualiza_datosCnt()
                            dapDoc.Dispose()

                            'Borra la asociación.
                            strDoc = "DELETE CntCdx WHERE CntCdx_Clave = " + PreparaStr(strPol)
                            dapDoc.DeleteCommand = New SqlClient.SqlCommand(strDoc, cnnBDCnt)
                            strDatos = strDoc
                            Actualiza_datosCnt()
                            dapDoc.Dispose()
                        End If
                    End If
                End If

                'Borra de cuentas por pagar.
                If modStaCnxCxp = "1" Then
                    If Mid(modVecCom, 58, 1) = "1" Then
                        Borrar_Cxp()
                    End If
                End If

                'Borra de cxp svrcorp.
                If Mid(modVecCom, 108, 1) = "1" Then
                    Borrar_CxpSvrCorp()
                End If

                'Borra de dot.
                If modStaCnxDot = "1" Then
                    If Mid(modVecCom, 64, 1) = "1" Then
                        Borrar_Dot()
                    End If
                End If

                'Llama al proceso inicial.
                Proceso_Inicial()

                Beep()

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            Finally
                dapDoc.Dispose()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Removes the document header, then its movements, from the corporate payables database using
    ''' the corporate supplier number found by Leer_PrvSvrCorp during this same delete. Each
    ''' statement has its own Try, so the second one still runs if the first fails.
    ''' </summary>
    Private Sub Borrar_CxpSvrCorp()

        Try
            strCxp = "DELETE CxpDoc WHERE CxpDoc_Doc = " _
            + PreparaStr(strFactura) _
            + " AND CxpDoc_Prv = " _
            + PreparaStr(strNumPrvCorp)
            dapCxp.DeleteCommand = New SqlClient.SqlCommand(strCxp, cnnBDCxp)
            strDatos = strCxp
            Actualiza_datosCxpSvrCorp()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCxp.Dispose()
        End Try

        Try
            strCxp = "DELETE CxpCdx WHERE CxpCdx_Doc = " _
                     + PreparaStr(strFactura) _
                     + " AND CxpCdx_Prv = " _
                     + PreparaStr(strNumPrvCorp)
            dapCxp.DeleteCommand = New SqlClient.SqlCommand(strCxp, cnnBDCxp)
            strDatos = strCxp
            Actualiza_datosCxpSvrCorp()
            dapCdx.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCxp.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Opens its own connection to the corporate operations database and takes the first supplier
    ''' whose RFC equals strRfc: column 0 becomes the number and column 2 the name. The outputs and
    ''' flags are reset first, so a supplier that is not found leaves bolExistePrv False. Each
    ''' GetString has its own Try, so a null or non-text column yields an empty value instead of
    ''' failing the lookup. Any other error sets bolErrPrvCorp.
    ''' </summary>
    Private Sub Leer_PrvSvrCorp()

        Try

            strNumPrvCorp = ""
            strNomPrvCorp = ""
            bolExistePrv = False
            bolErrPrvCorp = False

            cnnBDOpePrv.ConnectionString = strcnnBDSvrCorpOpe
            cnnBDOpePrv.Open()

            strProveedores = "SELECT * FROM OpePrv WHERE OpePrv_Rfc = " _
                + PreparaStr(strRfc)
            cmdProveedores = New SqlClient.SqlCommand(strProveedores, cnnBDOpePrv)
            dapProveedores.SelectCommand = New SqlClient.SqlCommand(strProveedores, cnnBDOpePrv)
            darProveedores = cmdProveedores.ExecuteReader()
            If darProveedores.HasRows Then
                If darProveedores.Read Then
                    Try
                        strNumPrvCorp = darProveedores.GetString(0).Trim
                    Catch ex As Exception
                        strNumPrvCorp = ""
                    End Try
                    Try
                        strNomPrvCorp = darProveedores.GetString(2).Trim
                    Catch ex As Exception
                        strNomPrvCorp = ""
                    End Try
                    bolExistePrv = True
                End If
            End If

        Catch ex As Exception
            bolErrPrvCorp = True
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdProveedores.Dispose()
            dapProveedores.Dispose()
            ' The reader is closed only if ExecuteReader got as far as creating it.
            If darProveedores IsNot Nothing Then darProveedores.Close()
            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try

    End Sub

    Private Sub Leer_DocCxpSvrCorp()

        ' The payables key joins the supplier number, the invoice and the fixed sequence "01".
        ' Supplier "P1" with invoice "F9" gives "P1F901".
        strClaveCxp = strNumPrvCorp + strNumFac + "01"
        Try
            bolExisteDoc = False

            cnnBDOpeDoc.ConnectionString = strcnnBDSvrCorpCxp
            cnnBDOpeDoc.Open()

            strDoc = "SELECT * FROM CxpDoc WHERE CxpDoc_Prv = " + PreparaStr(strNumPrvCorp) _
                 + " AND CxpDoc_Doc = " + PreparaStr(strNumFac) _
                 + " AND CxpDoc_Num = " + PreparaStr("01")
            cmdDoc = New SqlClient.SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlClient.SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader()
            ' Only existence matters. An error is swallowed and leaves bolExisteDoc False, the
            ' same as when no row is found.
            If darDoc.HasRows Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If

        Catch ex As Exception
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Only the existence of one matching row with aNat = "1" matters. bolPagos is set False first,
    ''' so if the query fails the error is shown and bolPagos is set True.
    ''' </summary>
    Private Sub Verificar_PagosCxp()

        Try
            bolPagos = False

            cnnBDCxpPag.ConnectionString = modstrcnnBDCxp
            cnnBDCxpPag.Open()

            ' The invoice and supplier come from the text boxes on screen, not from strFactura.
            strPag = "SELECT * FROM vwCdx WHERE aDoc = " + PreparaStr(txtFac.Text.Trim()) _
            + " AND aPrv = " + PreparaStr(txtPrv.Text) _
            + " AND aNat = " + PreparaStr("1")
            cmdPag = New SqlClient.SqlCommand(strPag, cnnBDCxpPag)
            dapPag.SelectCommand = New SqlClient.SqlCommand(strPag, cnnBDCxpPag)
            darPag = cmdPag.ExecuteReader()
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
    ''' Same test as Verificar_PagosCxp, but against the corporate payables database, filtered on
    ''' strFactura and the corporate supplier number. An error also counts as a payment found.
    ''' </summary>
    Private Sub Verificar_PagosCxpServCorp()

        Try
            bolPagos = False

            cnnBDCxpPag.ConnectionString = strcnnBDSvrCorpCxp
            cnnBDCxpPag.Open()

            strPag = "SELECT * FROM vwCdx WHERE aDoc = " + PreparaStr(strFactura) _
            + " AND aPrv = " + PreparaStr(strNumPrvCorp) _
            + " AND aNat = " + PreparaStr("1")
            cmdPag = New SqlClient.SqlCommand(strPag, cnnBDCxpPag)
            dapPag.SelectCommand = New SqlClient.SqlCommand(strPag, cnnBDCxpPag)
            darPag = cmdPag.ExecuteReader()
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
    ''' Same pattern against the DIOT database, but the row is matched on aTip = "1" rather than
    ''' aNat. An error sets bolPagos True, which blocks the delete.
    ''' </summary>
    Private Sub Verificar_PagosDot()

        Try
            bolPagos = False

            cnnBDCxpPag.ConnectionString = modstrcnnBDDot
            cnnBDCxpPag.Open()

            strPag = "SELECT * FROM vwCdx WHERE aDoc = " + PreparaStr(txtFac.Text.Trim()) _
            + " AND aPrv = " + PreparaStr(txtPrv.Text) _
            + " AND aTip = " + PreparaStr("1")
            cmdPag = New SqlClient.SqlCommand(strPag, cnnBDCxpPag)
            dapPag.SelectCommand = New SqlClient.SqlCommand(strPag, cnnBDCxpPag)
            darPag = cmdPag.ExecuteReader()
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
    ''' Removes the payables header and movements for strFactura and the supplier typed in txtPrv.
    ''' Each statement runs in its own Try so the second is tried even if the first fails.
    ''' </summary>
    Private Sub Borrar_Cxp()

        Try
            strCxp = "DELETE CxpDoc WHERE CxpDoc_Doc = " _
            + PreparaStr(strFactura) _
            + " AND CxpDoc_Prv = " _
            + PreparaStr(txtPrv.Text)
            dapCxp.DeleteCommand = New SqlClient.SqlCommand(strCxp, cnnBDCxp)
            strDatos = strCxp
            Actualiza_datosCxp()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCxp.Dispose()
        End Try

        Try
            strCxp = "DELETE CxpCdx WHERE CxpCdx_Doc = " _
                     + PreparaStr(strFactura) _
                     + " AND CxpCdx_Prv = " _
                     + PreparaStr(txtPrv.Text)
            dapCxp.DeleteCommand = New SqlClient.SqlCommand(strCxp, cnnBDCxp)
            strDatos = strCxp
            Actualiza_datosCxp()
            dapCdx.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCxp.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the DIOT document that matches the trimmed invoice and supplier shown on screen,
    ''' through Actualiza_datosDot.
    ''' </summary>
    Private Sub Borrar_Dot()

        Try
            strCxp = "DELETE DotDoc WHERE DotDoc_Doc = " _
            + PreparaStr(txtFac.Text.Trim) _
            + " AND DotDoc_Prv = " + PreparaStr(txtPrv.Text.Trim())
            dapCxp.DeleteCommand = New SqlClient.SqlCommand(strCxp, cnnBDCxp)
            strDatos = strCxp
            Actualiza_datosDot()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCxp.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every OpeMov row whose key equals strClave, so it must run while strClave still
    ''' holds the deleted document's key, before Proceso_Inicial changes the selection.
    ''' </summary>
    Private Sub Borrar_Cdx()

        Try
            strCdx = "DELETE OpeMov WHERE OpeMov_CVE = " + PreparaStr(strClave)
            dapCdx.DeleteCommand = New SqlClient.SqlCommand(strCdx, cnnBDOpe)
            strDatos = strCdx
            Actualiza_datos()
            dapCdx.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Pulls the key and invoice from the view row at the grid's current index, then loads the
    ''' header and lines, converts to dollars when radD is checked, and recalculates totals. With no
    ''' current row, or on any error, the empty Catch leaves every field holding its previous
    ''' values.
    ''' </summary>
    Private Sub Exhibe_Factura()

        Try

            strClave = davDoc.Item(grdDoc.CurrentRowIndex).Item("aCve").ToString().Trim()
            strFactura = davDoc.Item(grdDoc.CurrentRowIndex).Item("aFac").ToString().Trim()

            Leer_Factura()
            Leer_Cdx()

            'Convierte a dólares.
            If radD.Checked Then Convierte_a_Dolares()

            Calcula_total()

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' For each line, the row at the same index in table tblCdx gets its aCto replaced with decCto,
    ''' as computed by Leer_Costo_PorIva for that row's aIns. The inner Try silently keeps the old
    ''' cost when the lookup fails. The outer one reports failures in reaching the row itself and
    ''' moves on to the next line.
    ''' </summary>
    Private Sub Carga_Costo()

        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                Try
                    dr1 = dasCdx.Tables("tblCdx").Rows(intI)

                    Try
                        strClaveIns = dr1.Item("aIns")
                        Leer_Costo_PorIva()
                        dr1.Item("aCto") = decCto

                    Catch ex As Exception
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If

    End Sub

End Class
