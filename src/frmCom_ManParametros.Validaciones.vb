' Normalizes and checks the entries of a parameters form when each field loses focus or reaches
' its length limit. Codes are left-padded with zeros and looked up in operations tables for
' warehouse, VAT, client, supplier and input, and a found name or rate is shown in a label. Each
' lookup sets a form-level connection string, opens it, runs a parameterized reader, sets an
' existence flag, and closes and disposes everything in Finally. Numeric boxes are reformatted to
' fixed decimals, falling back to a default. Checkbox handlers enforce exclusion rules, and the
' accounting interface is switched on or off from a connection test, a monthly audit flag and a
' manual switch.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Math
Imports System.Convert

Partial Public Class frmCom_ManParametros
    Inherits System.Windows.Forms.Form

#Region " Leer Tablas "

    ''' <summary>
    ''' Uses strAlmacen both ways: on entry it holds the warehouse code, and on exit it holds the
    ''' trimmed column 1 of the matching row, or "" when no row matches. If opening or querying
    ''' fails, it keeps the code, so callers show the code itself.
    ''' </summary>
    Private Sub Leer_Almacen()
        Try
            ' Reset first so that any failure path leaves the warehouse reported as missing.
            bolExisteAlm = False
            ' Finally closes and disposes this same connection object, so the string is set again
            ' before every Open.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = @Clave"
            cmdAlm = New SqlCommand(strAlm, cnnBDOpe)
            ' A blank code becomes DBNull, and the equality test against a null parameter matches
            ' no row, so the warehouse is reported as missing.
            cmdAlm.Parameters.AddWithValue("@Clave", ParametroStr(strAlmacen))
            dapAlm.SelectCommand = New SqlCommand(strAlm, cnnBDOpe)
            dapAlm.SelectCommand.Parameters.AddWithValue("@Clave", ParametroStr(strAlmacen))
            darAlm = cmdAlm.ExecuteReader()

            If darAlm.HasRows Then
                ' Only the first matching row is read.
                If darAlm.Read() Then
                    Try
                        ' Ordinal 1 depends on the column order returned by SELECT *. A DBNull or
                        ' non-string value there throws and blanks the name, but the row still
                        ' counts as found.
                        strAlmacen = darAlm.GetString(1).Trim
                    Catch ex As Exception
                        strAlmacen = ""
                    End Try
                    bolExisteAlm = True
                End If
            Else
                ' No matching row, so the caller's label is emptied.
                strAlmacen = ""
            End If
        Catch ex As Exception
            ' The error is shown, and strAlmacen keeps the code it held on entry.
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdAlm.Dispose()
            dapAlm.Dispose()
            If darAlm IsNot Nothing Then darAlm.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the VAT key in txtTabIva and, on a match, stores column 1 in decIva and shows it
    ''' with four decimals, so 0.16 displays as "0.1600". When there is no match, decIva and lblIva
    ''' keep their previous values and only bolExisteIva stays False.
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            bolExisteIva = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = @Clave"
            cmdIva = New SqlCommand(strIva, cnnBDOpe)
            cmdIva.Parameters.AddWithValue("@Clave", ParametroStr(txtTabIva.Text))
            dapIva.SelectCommand = New SqlCommand(strIva, cnnBDOpe)
            dapIva.SelectCommand.Parameters.AddWithValue("@Clave", ParametroStr(txtTabIva.Text))
            darIva = cmdIva.ExecuteReader()

            If darIva.HasRows Then
                If darIva.Read() Then
                    Try
                        ' GetDecimal throws if the column is not a decimal type. That error is
                        ' swallowed, so the row still counts as found but the rate keeps its old
                        ' value.
                        decIva = darIva.GetDecimal(1)
                        lblIva.Text = Format(decIva, "###0.0000")
                    Catch ex As Exception
                    End Try
                    bolExisteIva = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a quoted SQL literal. Text that is blank after trimming returns the bare word NULL.
    ''' Otherwise single quotes are doubled before trimming, so " ab'c " becomes "'ab''c'".
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        End If

        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Returns Object so that AddWithValue receives either DBNull for blank text or the trimmed
    ''' string, for example "  12 " becomes "12".
    ''' </summary>
    Private Function ParametroStr(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            Return System.DBNull.Value
        End If

        Return strValor.Trim
    End Function

#End Region

#Region " Validacion Format "

    ''' <summary>
    ''' Left-pads the purchase warehouse code to three characters, so "7" becomes "007" and an empty
    ''' box becomes "000", then shows the looked-up name.
    ''' </summary>
    Private Sub txtAlmCom_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlmCom.LostFocus
        txtAlmCom.Text = StrDup(3 - Len(txtAlmCom.Text), "0") & txtAlmCom.Text
        ' strAlmacen is the shared input and output of Leer_Almacen, so it must hold the code
        ' before the call.
        strAlmacen = txtAlmCom.Text
        Leer_Almacen()
        lblAlmCom.Text = strAlmacen
    End Sub

    ''' <summary>
    ''' Same flow for the sales warehouse. It shares strAlmacen with the purchase field, so only the
    ''' label set right after each call is reliable.
    ''' </summary>
    Private Sub txtAlmVta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlmVta.LostFocus
        txtAlmVta.Text = StrDup(3 - Len(txtAlmVta.Text), "0") & txtAlmVta.Text
        strAlmacen = txtAlmVta.Text
        Leer_Almacen()
        lblAlmVta.Text = strAlmacen
    End Sub

    ''' <summary>
    ''' Reformats to five decimals, so "17.5" becomes "17.50000". Empty or non-numeric text falls
    ''' back to "1.00000", and CDec parses using the current culture.
    ''' </summary>
    Private Sub txtTca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTca.LostFocus
        Try
            txtTca.Text = Format(CDec(txtTca.Text), "###0.00000")
        Catch ex As Exception
            txtTca.Text = Format(1, "###0.00000")
        End Try
    End Sub

    Private Sub txtTabIva_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.LostFocus
        ' An empty VAT key defaults to "1", so leaving the field blank always looks up key 1.
        If Len(txtTabIva.Text) = 0 Then
            txtTabIva.Text = "1"
        End If

        Leer_Iva()
    End Sub

    ''' <summary>
    ''' Returns "" when the accounting database can be opened, or the exception message otherwise.
    ''' An already open connection counts as success and is left untouched. Otherwise Finally closes
    ''' and disposes the connection after the test, and this runs before the Return value is handed
    ''' back.
    ''' </summary>
    Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If cnnBDCnt.State = ConnectionState.Open Then
            Return ""
        End If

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
    End Function

    ''' <summary>
    ''' Applies three checks in order, and each later check can only switch the interface off: the
    ''' connection test, the audit flag for the operating month, and the manual switch. staCnx,
    ''' modIntCnx and mIntCnt always change together, as "1"/1/1 or "0"/0/0.
    ''' </summary>
    Private Sub Conexion_a_Contabilidad()
        Dim ResConexion As String

        ResConexion = PruebaConexion_BDCnt()

        If ResConexion <> "" Then
            lblMsgBD.ForeColor = System.Drawing.Color.Red

            lblMsgBD.Text = "Interfase a Contabilidad Inactivada.  " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "Sin conexión a la Base de Datos.")
            ToolTip1.SetToolTip(Me.PictureBox2, "Conexión a Contabilidad Inactivada.  " & Chr(13) & modstrBDCnt)
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            Me.lblBDCnt.ForeColor = Color.Red

        Else
            lblMsgBD.ForeColor = System.Drawing.Color.Blue

            lblMsgBD.Text = "Interfase a Contabilidad Activada.  " & modstrBDCnt & " con conexión."
            ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad Activada." & Chr(13) & "Con conexión a la Base de Datos.")
            ToolTip1.SetToolTip(Me.PictureBox2, "Conexión a Contabilidad Activada.  " & Chr(13) & modstrBDCnt)
            staCnx = "1"
            modIntCnx = 1
            mIntCnt = 1
            Me.lblBDCnt.ForeColor = Color.Green

            'Revisar auditoria Contabilidad
            Leer_ParametrosCnt()
            ' Mid is 1-based, so with modMesOpe = 3 the third character of modVecAud is tested,
            ' and "1" means the month is audited and movements are blocked. modMesOpe must be at
            ' least 1 because Mid rejects a lower start. If the parameters read failed, the
            ' modVecAud value from before is tested.
            If Mid(modVecAud, modMesOpe, 1) = "1" Then
                lblMsgBD.ForeColor = System.Drawing.Color.Red

                lblMsgBD.Text = "Interfase a Contabilidad Inactivada. a " & modstrBDCnt & " sin conexión."
                ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "Si hay conexión a la Base de Datos, " & Chr(13) & "pero no se permiten movimientos porque" & Chr(13) & "el mes contable está auditado.")
                ToolTip1.SetToolTip(Me.PictureBox2, "Conexión a Contabilidad Inactivada. Mes auditadol. " & Chr(13) & modstrBDCnt)
                staCnx = "0"
                modIntCnx = 0
                mIntCnt = 0
                Me.lblBDCnt.ForeColor = Color.Red
            End If
        End If

        ' Tested whatever the connection result was, so a "0" in position 10 of modVecCom
        ' overrides a working connection. If the string is shorter than ten characters, Mid
        ' returns "" and the switch-off does not apply.
        If Mid(modVecCom, 10, 1) = "0" Then
            lblMsgBD.ForeColor = System.Drawing.Color.Red

            lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "La conexión a la Base de Datos está " & Chr(13) & "inactivada en forma manual." & Chr(13) & "Opción en parámetros.")
            ToolTip1.SetToolTip(Me.PictureBox2, "Conexión a Contabilidad Inactivada. Manual. " & Chr(13) & modstrBDCnt)
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            Me.lblBDCnt.ForeColor = Color.Red
        End If
        ' Publishes the final state only after all three checks have run.
        modStaCnx = staCnx
    End Sub

    ''' <summary>
    ''' Reads the CntPrm row for strClaveCnt and takes column 2 as the per-month audit string.
    ''' bolExisteRegistro becomes True only when that string is read.
    ''' </summary>
    Private Sub Leer_ParametrosCnt()
        Try
            bolExisteRegistro = False

            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()

            strPrm = "SELECT * FROM CntPrm WHERE CntPrm_Cve = @Clave"
            cmdCnt = New SqlCommand(strPrm, cnnBDCnt)
            cmdCnt.Parameters.AddWithValue("@Clave", ParametroStr(strClaveCnt))
            dapCnt.SelectCommand = New SqlCommand(strPrm, cnnBDCnt)
            dapCnt.SelectCommand.Parameters.AddWithValue("@Clave", ParametroStr(strClaveCnt))
            darCnt = cmdCnt.ExecuteReader()

            If darCnt.HasRows Then
                If darCnt.Read() Then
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
            If darCnt IsNot Nothing Then darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Policy cancel and policy delete exclude each other. Checking one clears the other, while
    ''' unchecking clears nothing, so both may be off. Clearing the other box fires its handler,
    ''' which sees it unchecked and does nothing. bLoad skips the rule while saved values are being
    ''' loaded.
    ''' </summary>
    Private Sub chkCancPol_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCancPol.CheckedChanged
        If bLoad Then Exit Sub
        If chkCancPol.Checked Then
            chkBorPol.Checked = False
        End If
    End Sub

    Private Sub chkBorPol_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBorPol.CheckedChanged
        If bLoad Then Exit Sub
        If chkBorPol.Checked Then
            chkCancPol.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The DIOT option can be switched on only if its database opens. Unchecking the box re-enters
    ''' this handler, which then finds it unchecked and exits.
    ''' </summary>
    Private Sub chkDiot_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDiot.CheckedChanged
        If bLoad Then Exit Sub
        If chkDiot.Checked = True Then
            If PruebaConexion_BDDot() <> "" Then
                chkDiot.Checked = False
                MessageBox.Show("No hay conexión a la base de datos DIOT", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as the accounting test: "" means success, and an already open connection is not
    ''' tested again.
    ''' </summary>
    Function PruebaConexion_BDDot(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If cnnBDDot.State = ConnectionState.Open Then
            Return ""
        End If

        Try
            cnnBDDot.ConnectionString = modstrcnnBDDot
            cnnBDDot.Open()
            Return ""
        Catch ex As Exception
            Return ex.Message
        Finally
            cnnBDDot.Close()
            cnnBDDot.Dispose()
        End Try
    End Function

#End Region

#Region "Tabla de Aplicacion de Facturacion"

    ''' <summary>
    ''' Option 2 depends on option 1, so losing option 1 also drops option 2. There is no bLoad
    ''' guard, so these rules also run while values are loaded.
    ''' </summary>
    Private Sub chkTabApl_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTabApl.CheckedChanged
        If chkTabApl.Checked Then
            chkTabApl3.Checked = False
        Else
            chkTabApl2.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Forcing option 1 on re-enters chkTabApl_CheckedChanged, which already clears option 3. The
    ''' explicit clear that follows repeats that.
    ''' </summary>
    Private Sub chkTabApl2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTabApl2.CheckedChanged
        If chkTabApl2.Checked Then
            chkTabApl.Checked = True
            chkTabApl3.Checked = False
        End If
    End Sub

    Private Sub chkTabApl3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTabApl3.CheckedChanged
        ' Option 3 excludes both others. Unchecking option 1 also clears option 2.
        If chkTabApl3.Checked Then
            ' Unchecking option 1 here re-enters its handler, which clears option 2 before the
            ' next line does.
            chkTabApl.Checked = False
            chkTabApl2.Checked = False
        End If
    End Sub

#End Region

#Region " Datos fiscales "

    ''' <summary>
    ''' Withholding rates are kept to six decimals, so "10.6667" becomes "10.666700". Invalid or
    ''' empty text becomes "0.000000".
    ''' </summary>
    Private Sub txtIsrRet_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIsrRet.LostFocus
        Try
            txtIsrRet.Text = Format(CDec(txtIsrRet.Text), "#0.000000")
        Catch ex As Exception
            txtIsrRet.Text = Format(0, "#0.000000")
        End Try
    End Sub

    Private Sub txtIvaRet_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIvaRet.LostFocus
        Try
            txtIvaRet.Text = Format(CDec(txtIvaRet.Text), "#0.000000")
        Catch ex As Exception
            txtIvaRet.Text = Format(0, "#0.000000")
        End Try

    End Sub

#End Region

#Region " Cliente y Proveedor "

    ''' <summary>
    ''' The lookup runs only when the text fills MaxLength, whether by typing, by the Enter padding
    ''' or by a value set from the query dialog. A found client clears the error and moves focus to
    ''' the supplier. A missing one beeps, flags the box and keeps focus there.
    ''' </summary>
    Private Sub txtIdeCli_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIdeCli.TextChanged
        If Len(txtIdeCli.Text) = txtIdeCli.MaxLength Then
            Leer_Cli2()
            If Not bolExisteCli Then
                Beep()
                Me.ErrorProv.SetError(Me.txtIdeCli, "No existe el cliente")
                txtIdeCli.Focus()
                Exit Sub
            End If
            Me.ErrorProv.SetError(Me.txtIdeCli, "")
            txtIdePrv.Focus()
        End If
    End Sub

    Private Sub txtIdeCli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIdeCli.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pads to five characters, so "42" becomes "00042". Setting Text fires TextChanged,
            ' which may start the lookup.
            txtIdeCli.Text = StrDup(5 - Len(txtIdeCli.Text), "0") & txtIdeCli.Text
        End If
    End Sub

    Private Sub txtIdeCli_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdeCli.KeyPress
        ' permite enter, TAB, ESC
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            ' Enter, Tab and Escape are marked handled, so the box does not receive them as
            ' characters. Enter padding is done in KeyDown instead.
            e.Handled = True
        Else
            '/* rechaza todo lo que no 
            ' sean números* /
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                Return
            End If
            ' cancela la pulsación
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the client field. A found supplier sends focus back to the client box.
    ''' </summary>
    Private Sub txtIdePrv_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIdePrv.TextChanged
        If Len(txtIdePrv.Text) = txtIdePrv.MaxLength Then
            Leer_Prv2()
            If Not bolExistePrv Then
                Beep()
                Me.ErrorProv.SetError(Me.txtIdePrv, "No existe el proveedor")
                txtIdePrv.Focus()
                Exit Sub
            End If
            Me.ErrorProv.SetError(Me.txtIdePrv, "")
            txtIdeCli.Focus()
        End If
    End Sub

    Private Sub txtIdePrv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIdePrv.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtIdePrv.Text = StrDup(5 - Len(txtIdePrv.Text), "0") & txtIdePrv.Text
        End If

    End Sub

    Private Sub txtIdePrv_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIdePrv.KeyPress
        ' permite enter, TAB, ESC
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            '/* rechaza todo lo que no 
            ' sean números* /
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                Return
            End If
            ' cancela la pulsación
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The dialog returns its choice in modClaveCli, and "" means nothing was picked. Setting the
    ''' text can fire the client lookup.
    ''' </summary>
    Private Sub ConsultarClientesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultarClientesToolStripMenuItem.Click
        Dim MFrmCon As New frmCom_ConsultaClientes
        MFrmCon.ShowDialog()

        If modClaveCli = "" Then
            txtIdeCli.Focus()
        Else
            txtIdeCli.Text = modClaveCli
            txtIdePrv.Focus()
        End If
    End Sub

    Private Sub ConsultarProveedoresToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultarProveedoresToolStripMenuItem.Click
        Dim MFrmCon As New frmCom_ConsultaProveedores
        MFrmCon.ShowDialog()

        If modClavePrv = "" Then
            txtIdePrv.Focus()
        Else
            txtIdePrv.Text = modClavePrv
            txtIdeCli.Focus()
        End If
    End Sub

#End Region

#Region " Validacion "

    ''' <summary>
    ''' Checks existence only, using its own connection. bolExisteCli is True only when a row is
    ''' read.
    ''' </summary>
    Private Sub Leer_Cli2()
        Try

            bolExisteCli = False
            cnnBDOpeCli.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCli.Open()

            strCli = "SELECT * FROM OpeCli WHERE OpeCli_Cve = @Clave"

            cmdCli = New SqlCommand(strCli, cnnBDOpeCli)
            cmdCli.Parameters.AddWithValue("@Clave", ParametroStr(txtIdeCli.Text))
            dapCli.SelectCommand = New SqlCommand(strCli, cnnBDOpeCli)
            dapCli.SelectCommand.Parameters.AddWithValue("@Clave", ParametroStr(txtIdeCli.Text))
            darCli = cmdCli.ExecuteReader()

            If darCli.HasRows Then
                If darCli.Read() Then
                    bolExisteCli = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCli.Dispose()
            dapCli.Dispose()
            If darCli IsNot Nothing Then darCli.Close()
            cnnBDOpeCli.Close()
            cnnBDOpeCli.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same existence check for suppliers, on a separate connection.
    ''' </summary>
    Private Sub Leer_Prv2()
        Try

            bolExistePrv = False
            cnnBDOpePrv.ConnectionString = modstrcnnBDOpe
            cnnBDOpePrv.Open()

            strPrv = "SELECT * FROM OpePrv WHERE OpePrv_Cve = @Clave"

            cmdPrv = New SqlCommand(strPrv, cnnBDOpePrv)
            cmdPrv.Parameters.AddWithValue("@Clave", ParametroStr(txtIdePrv.Text))
            dapPrv.SelectCommand = New SqlCommand(strPrv, cnnBDOpePrv)
            dapPrv.SelectCommand.Parameters.AddWithValue("@Clave", ParametroStr(txtIdePrv.Text))
            darPrv = cmdPrv.ExecuteReader()

            If darPrv.HasRows Then
                If darPrv.Read() Then
                    bolExistePrv = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdPrv.Dispose()
            dapPrv.Dispose()
            If darPrv IsNot Nothing Then darPrv.Close()
            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try
    End Sub

#End Region

#Region "Formateo de decimales"

    ''' <summary>
    ''' Percentage fields are kept to four decimals, so "3" becomes "3.0000". Invalid text becomes
    ''' "0.0000".
    ''' </summary>
    Private Sub txtPorDes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorDes.LostFocus
        Try
            txtPorDes.Text = Format(CDec(txtPorDes.Text), "#0.0000")
        Catch ex As Exception
            txtPorDes.Text = Format(0, "#0.0000")
        End Try
    End Sub

    Private Sub txtPorRecRes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorRecRes.LostFocus
        Try
            txtPorRecRes.Text = Format(CDec(txtPorRecRes.Text), "#0.0000")
        Catch ex As Exception
            txtPorRecRes.Text = Format(0, "#0.0000")
        End Try
    End Sub

    Private Sub txtPorFle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorFle.LostFocus
        Try
            txtPorFle.Text = Format(CDec(txtPorFle.Text), "#0.0000")
        Catch ex As Exception
            txtPorFle.Text = Format(0, "#0.0000")
        End Try
    End Sub

    Private Sub txtPorOut_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorOut.LostFocus
        Try
            txtPorOut.Text = Format(CDec(txtPorOut.Text), "#0.0000")
        Catch ex As Exception
            txtPorOut.Text = Format(0, "#0.0000")
        End Try
    End Sub

    Private Sub txtPorRetIsr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorRetIsr.LostFocus
        Try
            txtPorRetIsr.Text = Format(CDec(txtPorRetIsr.Text), "#0.0000")
        Catch ex As Exception
            txtPorRetIsr.Text = Format(0, "#0.0000")
        End Try
    End Sub

#End Region

#Region " Tabla de Insumos "

    ''' <summary>
    ''' Same key filter as the client code: only digits and control keys reach the text.
    ''' </summary>
    Private Sub txtTipIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipIns.KeyPress
        ' permite enter, TAB, ESC
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                Return
            End If
            ' cancela la pulsación
            e.Handled = True
        End If
    End Sub

    Private Sub txtTipIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipIns.TextChanged
        If Len(txtTipIns.Text) = txtTipIns.MaxLength Then
            ' Val reads the digits, and only types 0, 1 and 3 are accepted. A valid type moves
            ' focus to the input code, while an invalid one keeps focus and shows the error.
            Select Case Val(txtTipIns.Text)
                Case 0, 1, 3
                    ErrorProv.SetError(Me.txtTipIns, "")
                    txtIns.Focus()
                Case Else
                    ErrorProv.SetError(Me.txtTipIns, "Tipo inválido.  Autorizado solo 0, 1 y 3")
                    txtTipIns.Focus()
            End Select
        End If
    End Sub

    Private Sub txtIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' An empty code stays empty and keeps focus. Anything else is padded to five
            ' characters, which fires TextChanged.
            If Len(txtIns.Text) = 0 Then
                txtIns.Focus()
            Else
                txtIns.Text = StrDup(5 - Len(txtIns.Text), "0") & txtIns.Text
            End If
        End If
    End Sub

    Private Sub txtIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIns.KeyPress
        ' permite enter, TAB, ESC
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                Return
            End If
            ' cancela la pulsación
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' A full-length code triggers the lookup. A found input moves focus to the client field.
    ''' </summary>
    Private Sub txtIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIns.TextChanged
        If Len(txtIns.Text) = txtIns.MaxLength Then
            Leer_Ins()
            If Not bolExisteIns Then
                ErrorProv.SetError(Me.txtIns, "No existe el insumo")
                Beep()
                txtIns.Focus()
            Else
                ErrorProv.SetError(Me.txtIns, "")
                txtIdeCli.Focus()
            End If
        End If
    End Sub

    Private Sub Leer_Ins()
        ' The key is the type digit followed by the code, so "1" and "00042" give "100042".
        strClaveIns = txtTipIns.Text & txtIns.Text
        Try
            bolExisteIns = False
            cnnBDOpeIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIns.Open()

            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @Clave"
            cmdIns = New SqlCommand(strIns, cnnBDOpeIns)
            cmdIns.Parameters.AddWithValue("@Clave", ParametroStr(strClaveIns))
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpeIns)
            dapIns.SelectCommand.Parameters.AddWithValue("@Clave", ParametroStr(strClaveIns))
            darIns = cmdIns.ExecuteReader()

            If darIns.HasRows Then
                If darIns.Read() Then
                    Try
                        ' On a match the label shows column 1. When nothing matches, lblIns keeps
                        ' its previous text.
                        lblIns.Text = darIns.GetString(1).Trim
                    Catch ex As Exception
                    End Try
                    bolExisteIns = True
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()
            cnnBDOpeIns.Close()
            cnnBDOpeIns.Dispose()
        End Try
    End Sub

    Private Sub ConsultarInsumosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConsultarInsumosToolStripMenuItem.Click
        ' modTip is set to 4 before the dialog opens.
        modTip = 4
        Dim MFrmCon As New frmCom_ConsultaInsumos
        MFrmCon.ShowDialog()

        If modClaveIns = "" Then
            txtIns.Focus()
        Else
            ' The returned key is split back apart, so "100042" gives type "1" and code "00042".
            ' Setting the type first runs its validation, and setting the code then starts the
            ' lookup.
            txtTipIns.Text = Mid(modClaveIns, 1, 1)
            txtIns.Text = Mid(modClaveIns, 2)
        End If
    End Sub

#End Region

End Class
