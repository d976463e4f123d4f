' Handles field validation and lookups for a parameters form, plus a check of whether the
' accounting interface is usable. LostFocus, KeyDown, KeyPress and TextChanged handlers pad codes,
' filter keystrokes and reformat numbers, then call the Leer_ routines when a code is complete.
' Each Leer_ routine opens its own connection, runs a one-row parameterized query and reports the
' outcome only through a shared flag (bolExisteIva, bolExisteCli, bolExistePrv, bolExisteIns,
' bolExisteRegistro) or a label. Conexion_a_Contabilidad chains a connection probe, the audit
' vector read by Leer_ParametrosCnt and a manual switch in modVecCom. Several checkbox handlers
' test bLoad so they only react to user changes.
Option Strict Off
Option Explicit On
Imports System
Imports System.Text
Imports System.Drawing.Printing

Imports VB = Microsoft.VisualBasic

Partial Public Class frmCom_ManParametros2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up the tax row whose key is in txtTabIva. It sets bolExisteIva and shows the rate from
    ''' the second column in lblIva, for example 0.16 shown as "0.1600".
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            ' The flag is reset first, so a failed connection, failed query or missing row all
            ' leave it False.
            bolExisteIva = False

            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strIva = "SELECT * FROM OpeIva " & _
                     "WHERE OpeIva_Clave = @Clave"

            cmdIva = New SqlClient.SqlCommand(strIva, cnnBDOpe)
            ' A blank key box is sent as a database null rather than as an empty string.
            cmdIva.Parameters.AddWithValue("@Clave", ValorParametro(txtTabIva.Text))
            dapIva.SelectCommand = New SqlClient.SqlCommand(strIva, cnnBDOpe)
            dapIva.SelectCommand.Parameters.AddWithValue("@Clave", ValorParametro(txtTabIva.Text))
            darIva = cmdIva.ExecuteReader

            If darIva.HasRows Then
                If darIva.Read Then
                    Try
                        ' A non-decimal or null second column is swallowed here. lblIva keeps its
                        ' previous text, yet the row still counts as existing.
                        decIva = darIva.GetDecimal(1)
                        lblIva.Text = Format(decIva, "###0.0000")
                    Catch excep As Exception
                    End Try
                    bolExisteIva = True
                End If
            End If

        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString)
        Finally
            ' Cleanup runs on every path. The reader is checked because the query may never have
            ' run, and the connection is closed and disposed after each lookup.
            cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Turns text into a quoted SQL literal, or the bare word NULL when it is blank. Quotes are
    ''' doubled before trimming, so "O'Neil " becomes 'O''Neil'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String

        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If

    End Function

    ''' <summary>
    ''' Turns text into a command parameter value: trimmed text, or DBNull.Value when it is empty or
    ''' only spaces. All the lookup routines here use it.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object

        If strValor.Trim = "" Then
            ValorParametro = DBNull.Value
        Else
            ValorParametro = strValor.Trim
        End If

    End Function

    Private Sub txtAlmCom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlmCom.LostFocus
        ' Left-pads the warehouse code with zeros to three characters, so "7" becomes "007". The
        ' label then shows whatever strAlmacen holds after Leer_Almacen returns.
        txtAlmCom.Text = StrDup(3 - Len(txtAlmCom.Text), "0") & txtAlmCom.Text
        strAlmacen = Me.txtAlmCom.Text
        Leer_Almacen()
        lblAlmCom.Text = strAlmacen
    End Sub

    Private Sub txtAlmVta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlmVta.LostFocus
        ' Same three-digit zero padding and lookup as the purchases warehouse box, for the sales
        ' warehouse.
        txtAlmVta.Text = StrDup(3 - Len(txtAlmVta.Text), "0") & txtAlmVta.Text
        strAlmacen = Me.txtAlmVta.Text
        Leer_Almacen()
        lblAlmVta.Text = strAlmacen
    End Sub

    Private Sub txtTca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTca.LostFocus

        Try
            ' Normalizes the exchange rate to five decimals, for example "17.5" becomes
            ' "17.50000".
            txtTca.Text = Format(CDec(txtTca.Text), "###0.00000")
        Catch excepcion As Exception
            ' Text that is empty or not a number falls back to a rate of 1, not 0.
            txtTca.Text = Format(1, "###0.00000")
        End Try

    End Sub

    Private Sub txtTabIva_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.LostFocus
        ' An empty tax key defaults to "1" before the lookup, so Leer_Iva always receives a key.
        If Len(txtTabIva.Text) = 0 Then
            txtTabIva.Text = "1"
        End If

        Leer_Iva()
    End Sub

    ''' <summary>
    ''' Tests whether the accounting database is reachable. It returns an empty string on success,
    ''' or when cnnBDCnt is already open, and otherwise the exception message.
    ''' </summary>
    Public Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String

        If cnnBDCnt.State = ConnectionState.Open Then
            PruebaConexion_BDCnt = ""
            Exit Function
        End If

        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            PruebaConexion_BDCnt = ""
        Catch excepcion As Exception
            PruebaConexion_BDCnt = excepcion.Message
        Finally
            ' The connection is only a probe. It is closed and disposed even after a successful
            ' Open, and later routines reopen it themselves.
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Decides whether the accounting interface is active and shows the result in lblMsgBD, the
    ''' tooltips and lblBDCnt. Three checks run in order and each later one can only switch the
    ''' interface off: reachability, then the audit flag for the current month, then the manual
    ''' switch.
    ''' </summary>
    Private Sub Conexion_a_Contabilidad()
        If PruebaConexion_BDCnt() <> "" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada.  " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "Sin conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox2, "Conexión a Contabilidad Inactivada.  " & Chr(13) & modstrBDCnt)
            ' staCnx, modIntCnx and mIntCnt are always set together, to "0"/0/0 for inactive and
            ' "1"/1/1 for active.
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            lblBDCnt.ForeColor = Color.Red
        Else
            lblMsgBD.ForeColor = Color.Blue
            lblMsgBD.Text = "Interfase a Contabilidad Activada.  " & modstrBDCnt & " con conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Activada." & Chr(13) & "Con conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox2, "Conexión a Contabilidad Activada.  " & Chr(13) & modstrBDCnt)
            staCnx = "1"
            modIntCnx = 1
            mIntCnt = 1
            lblBDCnt.ForeColor = Color.Green

            ' Only reached when the probe succeeded. It loads modVecAud, which the audit test just
            ' below reads.
            Leer_ParametrosCnt()

            ' modVecAud holds one character per month. With modMesOpe = 3 and modVecAud beginning
            ' "001", the third character is "1", so the month is treated as audited and the
            ' interface is turned off.
            If Mid(modVecAud, modMesOpe, 1) = "1" Then
                lblMsgBD.ForeColor = Color.Red
                lblMsgBD.Text = "Interfase a Contabilidad Inactivada. a " & modstrBDCnt & " sin conexión."
                ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "Si hay conexión a la Base de Datos, " & Chr(13) & "pero no se permiten movimientos porque" & Chr(13) & "el mes contable está auditado.")
                ToolTip1.SetToolTip(PictureBox2, "Conexión a Contabilidad Inactivada. Mes auditadol. " & Chr(13) & modstrBDCnt)
                staCnx = "0"
                modIntCnx = 0
                mIntCnt = 0
                lblBDCnt.ForeColor = Color.Red
            End If
        End If

        ' The tenth character of modVecCom is a manual switch. A "0" there turns the interface off
        ' whatever the earlier checks found.
        If Mid(modVecCom, 10, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "La conexión a la Base de Datos está " & Chr(13) & "inactivada en forma manual." & Chr(13) & "Opción en parámetros.")
            ToolTip1.SetToolTip(PictureBox2, "Conexión a Contabilidad Inactivada. Manual. " & Chr(13) & modstrBDCnt)
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            lblBDCnt.ForeColor = Color.Red
        End If

        ' Publishes the final state only after all three checks, so other code sees the combined
        ' result.
        modStaCnx = staCnx

    End Sub

    ''' <summary>
    ''' Reads the accounting parameter row for strClaveCnt and copies its third column into
    ''' modVecAud. bolExisteRegistro is set only when that copy succeeds.
    ''' </summary>
    Private Sub Leer_ParametrosCnt()

        Try

            bolExisteRegistro = False

            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()

            strPrm = "SELECT * FROM CntPrm " & _
                     "WHERE CntPrm_Cve = @Clave"

            cmdCnt = New SqlClient.SqlCommand(strPrm, cnnBDCnt)
            cmdCnt.Parameters.AddWithValue("@Clave", ValorParametro(strClaveCnt))
            dapCnt.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDCnt)
            dapCnt.SelectCommand.Parameters.AddWithValue("@Clave", ValorParametro(strClaveCnt))
            darCnt = cmdCnt.ExecuteReader

            If darCnt.HasRows Then
                If darCnt.Read Then
                    Try
                        ' If the read fails, modVecAud keeps its previous value, and the month
                        ' check in Conexion_a_Contabilidad then uses that older vector.
                        modVecAud = darCnt.GetString(2)
                        bolExisteRegistro = True
                    Catch excepcion As Exception
                        MessageBox.Show(excepcion.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If

        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdCnt.Dispose()
            dapCnt.Dispose()
            If darCnt IsNot Nothing Then darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try


    End Sub

    Private Sub chkCancPol_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCancPol.CheckedChanged
        ' bLoad is set while the form fills its controls, so the exclusion below applies only to
        ' user clicks.
        If bLoad = True Then Exit Sub

        ' Cancelling and deleting are mutually exclusive. Unchecking the other box fires its
        ' handler, which does nothing because that box is now unchecked.
        If chkCancPol.Checked Then
            chkBorPol.Checked = False
        End If
    End Sub

    Private Sub chkBorPol_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBorPol.CheckedChanged
        If bLoad = True Then Exit Sub

        If chkBorPol.Checked Then
            chkCancPol.Checked = False
        End If
    End Sub

    Private Sub chkDiot_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDiot.CheckedChanged
        If bLoad = True Then Exit Sub

        ' Enabling the option requires a reachable DIOT database. On failure the box is unchecked
        ' again, which re-enters this handler without triggering another probe.
        If Me.chkDiot.Checked = True Then
            If PruebaConexion_BDDot() <> "" Then
                chkDiot.Checked = False
                MessageBox.Show("No hay conexión a la base de datos DIOT", "No autorizado...", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same probe as PruebaConexion_BDCnt, against the DIOT connection and its connection string.
    ''' </summary>
    Public Function PruebaConexion_BDDot(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String

        If cnnBDDot.State = ConnectionState.Open Then
            PruebaConexion_BDDot = ""
            Exit Function
        End If

        Try
            cnnBDDot.ConnectionString = modstrcnnBDDot
            cnnBDDot.Open()
            PruebaConexion_BDDot = ""
        Catch excepcion As Exception
            PruebaConexion_BDDot = excepcion.Message
        Finally
            cnnBDDot.Close()
            cnnBDDot.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Together with the next two handlers, keeps this rule: chkTabApl2 needs chkTabApl, and
    ''' chkTabApl3 excludes both. Unchecking chkTabApl therefore also clears chkTabApl2.
    ''' </summary>
    Private Sub chkTabApl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTabApl.CheckedChanged
        If chkTabApl.Checked Then
            chkTabApl3.Checked = False
        Else
            chkTabApl2.Checked = False
        End If
    End Sub

    Private Sub chkTabApl2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTabApl2.CheckedChanged
        If chkTabApl2.Checked Then
            ' Checking this box forces the parent on. The parent's own handler then clears
            ' chkTabApl3 as well.
            chkTabApl.Checked = True
            chkTabApl3.Checked = False
        End If
    End Sub

    Private Sub chkTabApl3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTabApl3.CheckedChanged
        If chkTabApl3.Checked Then
            ' Clearing chkTabApl also fires its handler, which clears chkTabApl2 a second time
            ' through that route.
            chkTabApl.Checked = False
            chkTabApl2.Checked = False
        End If
    End Sub

    Private Sub txtIsrRet_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIsrRet.LostFocus
        Try
            ' Withholding rates are kept to six decimals. Input that is not a number becomes
            ' 0.000000.
            txtIsrRet.Text = Format(CDec(txtIsrRet.Text), "#0.000000")
        Catch excepcion As Exception
            txtIsrRet.Text = Format(0, "#0.000000")
        End Try
    End Sub

    Private Sub txtIvaRet_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIvaRet.LostFocus
        Try
            txtIvaRet.Text = Format(CDec(txtIvaRet.Text), "#0.000000")
        Catch excepcion As Exception
            txtIvaRet.Text = Format(0, "#0.000000")
        End Try
    End Sub

    Private Sub txtIdeCli_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIdeCli.TextChanged
        ' The lookup runs only when the box holds exactly MaxLength characters. That happens
        ' either by typing or by the zero padding that Enter applies in the KeyDown handler.
        If Len(txtIdeCli.Text) = txtIdeCli.MaxLength Then
            Leer_Cli2()
            If bolExisteCli = False Then
                Beep()
                ErrorProv.SetError(txtIdeCli, "No existe el cliente")
                ' Focus stays here while the client is unknown, and ErrorProv shows the message
                ' next to the box.
                txtIdeCli.Focus()
                Exit Sub
            End If

            ErrorProv.SetError(txtIdeCli, "")
            ' A valid client moves focus to the supplier box. The supplier handler moves it back
            ' here, so the two boxes alternate.
            txtIdePrv.Focus()
        End If

    End Sub

    Private Sub txtIdeCli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIdeCli.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' Enter left-pads the client code to five digits, so "12" becomes "00012". The text
            ' change can then start the lookup above.
            txtIdeCli.Text = StrDup(5 - Len(txtIdeCli.Text), "0") & txtIdeCli.Text
        End If

    End Sub

    Private Sub txtIdeCli_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdeCli.KeyPress

        ' Enter, Tab and Escape characters are swallowed, after KeyDown has already acted on
        ' Enter. Digits and control keys such as Backspace pass through, and every other character
        ' is rejected.
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then

        Else
            e.Handled = True
        End If

    End Sub

    Private Sub txtIdePrv_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIdePrv.TextChanged
        ' Same rule as the client box: the lookup runs only when the text fills MaxLength, and a
        ' missing supplier keeps focus here.
        If Len(txtIdePrv.Text) = txtIdePrv.MaxLength Then
            Leer_Prv2()
            If bolExistePrv = False Then
                Beep()
                ErrorProv.SetError(txtIdePrv, "No existe el proveedor")
                txtIdePrv.Focus()
                Exit Sub
            End If

            ErrorProv.SetError(txtIdePrv, "")
            txtIdeCli.Focus()
        End If

    End Sub

    Private Sub txtIdePrv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIdePrv.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pads the supplier code to five digits on Enter, as the client box does.
            txtIdePrv.Text = StrDup(5 - Len(txtIdePrv.Text), "0") & txtIdePrv.Text
        End If
    End Sub

    Private Sub txtIdePrv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdePrv.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then

        Else
            e.Handled = True
        End If

    End Sub

    Private Sub ConsultarClientesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultarClientesToolStripMenuItem.Click
        ' The search dialog returns its choice in modClaveCli. An empty value means nothing was
        ' chosen.
        Dim frm As New frmCom_ConsultaClientes

        frm.ShowDialog()
        If modClaveCli = "" Then
            txtIdeCli.Focus()
        Else
            ' Assigning the code fires txtIdeCli_TextChanged, which checks the client again when
            ' the code fills the box.
            txtIdeCli.Text = modClaveCli
            txtIdePrv.Focus()
        End If

    End Sub

    Private Sub ConsultarProveedoresToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultarProveedoresToolStripMenuItem.Click
        Dim frm As New frmCom_ConsultaProveedores

        ' The supplier search dialog reports its choice through modClavePrv, read once the modal
        ' dialog closes.
        frm.ShowDialog()

        If modClavePrv = "" Then
            txtIdePrv.Focus()
        Else
            txtIdePrv.Text = modClavePrv
            txtIdeCli.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks only whether a client with the key in txtIdeCli exists. No column is read, and the
    ''' result is left in bolExisteCli.
    ''' </summary>
    Private Sub Leer_Cli2()

        Try

            bolExisteCli = False

            ' Uses its own connection object but the same operations connection string as the tax
            ' and supplier lookups.
            cnnBDOpeCli.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCli.Open()

            strCli = "SELECT * FROM OpeCli " & _
                     "WHERE OpeCli_Cve = @Clave"

            cmdCli = New SqlClient.SqlCommand(strCli, cnnBDOpeCli)
            cmdCli.Parameters.AddWithValue("@Clave", ValorParametro(txtIdeCli.Text))
            dapCli.SelectCommand = New SqlClient.SqlCommand(strCli, cnnBDOpeCli)
            dapCli.SelectCommand.Parameters.AddWithValue("@Clave", ValorParametro(txtIdeCli.Text))
            darCli = cmdCli.ExecuteReader

            If darCli.HasRows Then
                If darCli.Read Then
                    bolExisteCli = True
                End If
            End If

        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            If darCli IsNot Nothing Then darCli.Close()
            cnnBDOpeCli.Close()
            cnnBDOpeCli.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Supplier counterpart of Leer_Cli2. It sets bolExistePrv from the key in txtIdePrv.
    ''' </summary>
    Private Sub Leer_Prv2()

        Try

            bolExistePrv = False

            cnnBDOpePrv.ConnectionString = modstrcnnBDOpe
            cnnBDOpePrv.Open()

            strPrv = "SELECT * FROM OpePrv " & _
                     "WHERE OpePrv_Cve = @Clave"

            cmdPrv = New SqlClient.SqlCommand(strPrv, cnnBDOpePrv)
            cmdPrv.Parameters.AddWithValue("@Clave", ValorParametro(txtIdePrv.Text))
            dapPrv.SelectCommand = New SqlClient.SqlCommand(strPrv, cnnBDOpePrv)
            dapPrv.SelectCommand.Parameters.AddWithValue("@Clave", ValorParametro(txtIdePrv.Text))
            darPrv = cmdPrv.ExecuteReader

            If darPrv.HasRows Then
                If darPrv.Read Then
                    bolExistePrv = True
                End If
            End If

        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString)
        Finally
            cmdPrv.Dispose()
            dapPrv.Dispose()
            If darPrv IsNot Nothing Then darPrv.Close()
            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try

    End Sub

    Private Sub txtPorDes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorDes.LostFocus
        Try
            ' Discount, surcharge, freight, other and ISR percentages here and below all keep four
            ' decimals. Unparsable text becomes 0.0000.
            txtPorDes.Text = Format(CDec(txtPorDes.Text), "#0.0000")
        Catch excepcion As Exception
            txtPorDes.Text = Format(0, "#0.0000")
        End Try
    End Sub

    Private Sub txtPorRecRes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorRecRes.LostFocus
        Try
            txtPorRecRes.Text = Format(CDec(txtPorRecRes.Text), "#0.0000")
        Catch excepcion As Exception
            txtPorRecRes.Text = Format(0, "#0.0000")
        End Try
    End Sub

    Private Sub txtPorFle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorFle.LostFocus
        Try
            txtPorFle.Text = Format(CDec(txtPorFle.Text), "#0.0000")
        Catch excepcion As Exception
            txtPorFle.Text = Format(0, "#0.0000")
        End Try
    End Sub

    Private Sub txtPorOut_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorOut.LostFocus
        Try
            txtPorOut.Text = Format(CDec(txtPorOut.Text), "#0.0000")
        Catch excepcion As Exception
            txtPorOut.Text = Format(0, "#0.0000")
        End Try
    End Sub

    Private Sub txtPorRetIsr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorRetIsr.LostFocus
        Try
            txtPorRetIsr.Text = Format(CDec(txtPorRetIsr.Text), "#0.0000")
        Catch excepcion As Exception
            txtPorRetIsr.Text = Format(0, "#0.0000")
        End Try
    End Sub

    ''' <summary>
    ''' Input type box accepts digits only. Its value is checked in TextChanged.
    ''' </summary>
    Private Sub txtTipIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipIns.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtTipIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipIns.TextChanged
        Dim intOpc As Integer

        ' Validated once the box is full. Val reads leading digits, so "3" gives 3 and only 0, 1
        ' and 3 are accepted; "2", for example, gets the error.
        If Len(txtTipIns.Text) = txtTipIns.MaxLength Then
            Select Case Val(txtTipIns.Text)
                Case 0
                    intOpc = 1
                Case 1
                    intOpc = 1
                Case 3
                    intOpc = 1
                Case Else
                    intOpc = 0
            End Select

            ' intOpc is an Integer used as a condition, where any non-zero value counts as true.
            If intOpc Then
                ErrorProv.SetError(txtTipIns, "")
                txtIns.Focus()
            Else
                ErrorProv.SetError(txtTipIns, "Tipo inválido.  Autorizado solo 0, 1 y 3")
                txtTipIns.Focus()
            End If

        End If
    End Sub

    Private Sub txtIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter on an empty supply code does nothing, so an empty code is never padded.
            If Len(txtIns.Text) = 0 Then
                txtIns.Focus()
                Exit Sub
            End If

            ' Pads the supply code to five digits, so "42" becomes "00042".
            txtIns.Text = StrDup(5 - Len(txtIns.Text), "0") & txtIns.Text
        End If
    End Sub

    Private Sub txtIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIns.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then

        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIns.TextChanged
        ' A full supply code triggers Leer_Ins, which combines it with the type digit. On success
        ' focus moves to the client box.
        If Len(txtIns.Text) = txtIns.MaxLength Then
            Leer_Ins()
            If bolExisteIns = False Then
                ErrorProv.SetError(txtIns, "No existe el insumo")
                Beep()
                txtIns.Focus()
                Exit Sub
            End If

            ErrorProv.SetError(txtIns, "")
            txtIdeCli.Focus()
        End If
    End Sub

    Private Sub Leer_Ins()

        ' The stored key is the type digit followed by the code, so type "1" and code "00042" give
        ' "100042".
        strClaveIns = txtTipIns.Text & txtIns.Text

        Try

            bolExisteIns = False

            cnnBDOpeIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIns.Open()

            strIns = "SELECT * FROM OpeIns " & _
                     "WHERE OpeIns_Cve = @Clave"

            cmdIns = New SqlClient.SqlCommand(strIns, cnnBDOpeIns)
            cmdIns.Parameters.AddWithValue("@Clave", ValorParametro(strClaveIns))
            dapIns.SelectCommand = New SqlClient.SqlCommand(strIns, cnnBDOpeIns)
            dapIns.SelectCommand.Parameters.AddWithValue("@Clave", ValorParametro(strClaveIns))
            darIns = cmdIns.ExecuteReader

            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        ' The description comes from the second column. A read failure is
                        ' swallowed, so the supply still counts as existing and lblIns keeps its
                        ' previous text.
                        lblIns.Text = darIns.GetString(1).Trim
                    Catch excepcion As Exception
                    End Try
                    bolExisteIns = True
                End If
            End If

        Catch excepcion As Exception
            MessageBox.Show(excepcion.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()
            cnnBDOpeIns.Close()
            cnnBDOpeIns.Dispose()
        End Try

    End Sub

    Private Sub ConsultarInsumosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultarInsumosToolStripMenuItem.Click
        ' modTip is set before the search dialog opens. The value 4 is passed to
        ' frmCom_ConsultaInsumos through this shared field.
        modTip = 4

        Dim frm As New frmCom_ConsultaInsumos

        frm.ShowDialog()

        If modClaveIns = "" Then
            txtIns.Focus()
        Else
            ' Splits the returned key back into its parts: the first character is the type, the
            ' rest is the code. Setting the type first lets its validation run before the code
            ' lookup starts.
            txtTipIns.Text = Mid(modClaveIns, 1, 1)
            txtIns.Text = Mid(modClaveIns, 2)
        End If

    End Sub

    Private Sub txtLicSvrCorpCxp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLicSvrCorpCxp.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Len(txtLicSvrCorpCxp.Text) <> 0 Then
                ' Enter pads a non-empty license number to six digits, so "45" becomes "000045".
                txtLicSvrCorpCxp.Text = StrDup(6 - Len(txtLicSvrCorpCxp.Text), "0") & txtLicSvrCorpCxp.Text
            End If

            ' A number that is all zeros, for example "0" padded to "000000", is cleared, so zero
            ' is stored as empty.
            If txtLicSvrCorpCxp.Text = "000000" Then
                txtLicSvrCorpCxp.Text = ""
            End If

            txtIdSuc.Focus()
        End If
    End Sub

    Private Sub txtLicSvrCorpCxp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLicSvrCorpCxp.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then

        Else
            e.Handled = True
        End If
    End Sub

    Private Sub chkEnviar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnviar.CheckedChanged

        ' Checking the box by hand asks for an access code. Any other entry, including cancelling
        ' the prompt, unchecks the box again. While bLoad is True the stored value is kept without
        ' a prompt.
        If chkEnviar.Checked Then
            If bLoad = False Then
                Dim strClave As String = InputBox("Para uso exclusivo de Orvalia...", "Clave de acceso...", "", -1, -1)

                If strClave <> "CLAVE_DE_ACCESO" Then
                    Beep()
                    MessageBox.Show("Contraseña inválida", "No autorizado...", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)

                    chkEnviar.Checked = False
                Else
                End If

            Else
            End If
        Else
        End If

    End Sub

End Class
