''' <summary>
''' Tabla para la aplicación contable (OpeTrc): para cada zona (OpeZon) y grupo para póliza de
''' compras (OpeAcc) la cuenta de cargo con su nombre, una segunda cuenta y un importe.
''' frmCom_ManModCom.Cargar_vwTrc la lee para armar la póliza de compras. Las cuentas se validan
''' contra el catálogo de cuentas de contabilidad (CntCat de BDCnt). Un renglón por zona y grupo;
''' OpeTrc_Clave es su consecutivo (IDENTITY).
''' </summary>
Public Class frmCom_AltaTabRef2

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    ''' <summary>
    ''' Separate connection to the accounting database, used only by Leer_Cuenta.
    ''' </summary>
    Private cnnBDCnt As New SqlConnection()
    ''' <summary>
    ''' Command and reader shared by every method. Each method replaces them and closes them before
    ''' returning.
    ''' </summary>
    Private cmdOpe As New SqlCommand()
    Private darOpe As SqlDataReader
    ''' <summary>
    ''' Adapter that fills the grid. Its SelectCommand is set anew on every Cargar_Grid.
    ''' </summary>
    Private dapTrc As New SqlDataAdapter()
    ''' <summary>
    ''' Recreated on each load, so a reload after a save does not add rows onto the old table.
    ''' </summary>
    Private dasTrc As New DataSet
    ''' <summary>
    ''' View bound to the grid and also handed to the report, so printing shows what the grid lists.
    ''' </summary>
    Private davTrc As New DataView

    ''' <summary>
    ''' True when a row exists for the current zone and group. It chooses between UPDATE and INSERT
    ''' and enables delete.
    ''' </summary>
    Private bolExisteTrc As Boolean

    Private Sub frmCom_AltaTabRef2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid is filled first, then the form is cleared for key entry.
        Cargar_Grid()
        Proceso_cancelar()
    End Sub

#Region "Lectura"
    ''' <summary>
    ''' Los renglones con los mismos nombres de columna que frmCom_ManModCom.Cargar_vwTrc; es también
    ''' la fuente del reporte (modRep 52, cyrTabRef).
    ''' </summary>
    Private Sub Cargar_Grid()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' The LEFT OUTER JOINs keep OpeTrc rows whose zone or group is missing, showing them
            ' with blank descriptions. Rows are ordered by zone, then group.
            dapTrc.SelectCommand = New SqlCommand("SELECT OpeTrc.OpeTrc_Clave AS aCve, OpeTrc.OpeTrc_Zon AS aZon, OpeZon.OpeZon_Des AS aDzo, OpeTrc.OpeTrc_Sel AS aSel, OpeAcc.OpeAcc_Desc AS aDse, OpeTrc.OpeTrc_Cta AS aCta, OpeTrc.OpeTrc_Nom AS aNom, OpeTrc.OpeTrc_Imp AS aImp, OpeTrc.OpeTrc_Ct2 AS aCt2, OpeTrc.OpeTrc_Nc2 AS aNc2 FROM OpeTrc LEFT OUTER JOIN OpeZon ON OpeTrc.OpeTrc_Zon = OpeZon.OpeZon_Cve LEFT OUTER JOIN OpeAcc ON OpeTrc.OpeTrc_Sel = OpeAcc.OpeAcc_Clave ORDER BY OpeTrc.OpeTrc_Zon, OpeTrc.OpeTrc_Sel", cnnBDOpe)
            dasTrc = New DataSet
            dapTrc.Fill(dasTrc, "tabTri")
            davTrc = dasTrc.Tables("tabTri").DefaultView
            grdTrc.DataSource = davTrc
            ' The titles are assigned by column position, so they must follow the ten columns of
            ' the SELECT. The first title is blank because the aCve column is hidden.
            Dim strTit() As String = {"", "Zona", "Descripción", "Grupo", "Descripción", "Cuenta", "Nombre", "Importe", "Cuenta 2", "Nombre 2"}
            For intI As Integer = 0 To grdTrc.Columns.Count - 1
                grdTrc.Columns(intI).HeaderText = strTit(intI)
            Next
            grdTrc.Columns("aCve").Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTrc.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ejecuta una consulta de BDOpe con parámetros y regresa el primer renglón (Nothing si no hay).
    ''' </summary>
    Private Function Leer_Renglon(ByVal strSql As String, ByVal ParamArray prmDatos() As SqlParameter) As Object()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand(strSql, cnnBDOpe)
            cmdOpe.Parameters.AddRange(prmDatos)
            darOpe = cmdOpe.ExecuteReader
            If darOpe.Read Then
                ' The array is sized to the query's columns. GetValues fills it and keeps database
                ' nulls as DBNull.
                Dim objRen(darOpe.FieldCount - 1) As Object
                darOpe.GetValues(objRen)
                Return objRen
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darOpe IsNot Nothing Then darOpe.Close()
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        ' Reached both when there are no rows and after an error, so callers treat a failed read
        ' as not found.
        Return Nothing
    End Function

    Private Sub Leer_Trc()
        ' The row is identified by zone and group, not by the OpeTrc_Clave consecutive.
        Dim objRen() As Object = Leer_Renglon("SELECT OpeTrc_Cta, OpeTrc_Nom, OpeTrc_Ct2, OpeTrc_Nc2, OpeTrc_Imp FROM OpeTrc WHERE OpeTrc_Zon = @Zon AND OpeTrc_Sel = @Sel", New SqlParameter("@Zon", txtZon.Text), New SqlParameter("@Sel", txtSel.Text))
        bolExisteTrc = objRen IsNot Nothing
        If bolExisteTrc Then
            txtCta.Text = objRen(0).ToString.Trim : lblNom.Text = objRen(1).ToString.Trim
            txtCt2.Text = objRen(2).ToString.Trim : lblNc2.Text = objRen(3).ToString.Trim
            ' A null amount shows as 0. For example, 1234.5 is shown as "1,234.50".
            txtImp.Text = Format(If(IsDBNull(objRen(4)), 0D, CDec(objRen(4))), "#,##0.00")
        Else
            ' A new row starts with a zero amount.
            txtImp.Text = "0.00"
        End If
    End Sub

    ''' <summary>
    ''' Busca la cuenta del cuadro en CntCat (BDCnt) y deja su nombre en la etiqueta; la cuenta
    ''' puede teclearse con o sin espacios.
    ''' </summary>
    Private Function Leer_Cuenta(ByVal txtCuenta As TextBox, ByVal lblCuenta As Label) As Boolean
        ' Regroups the digits into blocks of four and writes them back into the box.
        ' "1100000100020003" becomes "1100 0001 0002 0003".
        Dim strDig As String = Replace(txtCuenta.Text, " ", "")
        txtCuenta.Text = ""
        For intI As Integer = 1 To Len(strDig) Step 4
            txtCuenta.Text &= If(intI = 1, "", " ") & Mid(strDig, intI, 4)
        Next
        ' Cleared so a failed lookup leaves no previous name in the label.
        lblCuenta.Text = ""
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdOpe = New SqlCommand("SELECT * FROM CntCat WHERE CntCat_Clave = @Cta", cnnBDCnt)
            cmdOpe.Parameters.AddWithValue("@Cta", txtCuenta.Text)
            darOpe = cmdOpe.ExecuteReader
            If darOpe.Read Then
                ' Column 1 of CntCat is taken as the account name, which depends on the column
                ' order returned by SELECT *.
                lblCuenta.Text = darOpe(1).ToString.Trim
                Return True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darOpe IsNot Nothing Then darOpe.Close()
            cmdOpe.Dispose()
            cnnBDCnt.Close()
        End Try
        Return False
    End Function
#End Region

#Region "Grabar y borrar"
    ''' <summary>
    ''' Runs one parameterized statement with no Catch, so errors reach the caller's handler after
    ''' the connection is closed.
    ''' </summary>
    Private Sub Ejecuta(ByVal strSql As String, ByVal ParamArray prmDatos() As SqlParameter)
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand(strSql, cnnBDOpe)
            cmdOpe.Parameters.AddRange(prmDatos)
            cmdOpe.ExecuteNonQuery()
        Finally
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub

    ''' <summary>
    ''' La póliza lee la cuenta y su nombre de cada renglón, así que la primera cuenta es
    ''' obligatoria; la segunda puede quedar vacía (NULL).
    ''' </summary>
    Private Sub Proceso_grabar()
        ' Unlike the second account, the first is always looked up. Saving stops unless it is
        ' found, and the lookup refreshes lblNom, whose text is saved.
        If Not Leer_Cuenta(txtCta, lblNom) Then
            ErrorProv.SetError(txtCta, "No existe la cuenta contable") : txtCta.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtCta, "")
        ' The second account is checked only when one was typed.
        If txtCt2.Text.Trim <> "" AndAlso Not Leer_Cuenta(txtCt2, lblNc2) Then
            ErrorProv.SetError(txtCt2, "No existe la cuenta contable") : txtCt2.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtCt2, "")
        ' Checked before CDec converts it below. For example, "abc" is rejected here and never
        ' reaches CDec.
        If Not IsNumeric(txtImp.Text) Then
            ErrorProv.SetError(txtImp, "Sólo números") : txtImp.Focus() : Exit Sub
        End If
        ErrorProv.SetError(txtImp, "")

        Try
            ' One parameter array serves both UPDATE and INSERT because both use the same seven
            ' names. An empty second account is stored as NULL together with its name.
            Dim prmDatos() As SqlParameter = {New SqlParameter("@Zon", txtZon.Text), New SqlParameter("@Sel", txtSel.Text), _
                New SqlParameter("@Cta", txtCta.Text), New SqlParameter("@Nom", lblNom.Text), _
                New SqlParameter("@Ct2", If(txtCt2.Text.Trim = "", CObj(DBNull.Value), CObj(txtCt2.Text))), _
                New SqlParameter("@Nc2", If(txtCt2.Text.Trim = "", CObj(DBNull.Value), CObj(lblNc2.Text))), _
                New SqlParameter("@Imp", CDec(txtImp.Text))}
            ' OpeTrc_Clave is left out of the INSERT. Per the summary above, the database assigns
            ' it.
            If bolExisteTrc Then
                Ejecuta("UPDATE OpeTrc SET OpeTrc_Cta = @Cta, OpeTrc_Nom = @Nom, OpeTrc_Ct2 = @Ct2, OpeTrc_Nc2 = @Nc2, OpeTrc_Imp = @Imp WHERE OpeTrc_Zon = @Zon AND OpeTrc_Sel = @Sel", prmDatos)
                strTipo = "M" : strActividad = "Modificación: "
            Else
                Ejecuta("INSERT INTO OpeTrc (OpeTrc_Zon, OpeTrc_Sel, OpeTrc_Cta, OpeTrc_Nom, OpeTrc_Ct2, OpeTrc_Nc2, OpeTrc_Imp) VALUES (@Zon, @Sel, @Cta, @Nom, @Ct2, @Nc2, @Imp)", prmDatos)
                strTipo = "A" : strActividad = "Alta: "
            End If
            ' Audit text, for example "Alta: Tabla aplicación contable, 001, 005, 1100 0001 0002
            ' 0003". It is set only after the write succeeds.
            strActividad &= "Tabla aplicación contable, " & txtZon.Text & ", " & txtSel.Text & ", " & txtCta.Text
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Reloads the grid and clears the form even after an error, so the grid always shows the
        ' current table.
        Cargar_Grid()
        Proceso_cancelar()
    End Sub

    Private Sub Proceso_borrar()
        ' Only a row read by Leer_Trc can be deleted. The delete button is disabled otherwise.
        If Not bolExisteTrc Then Exit Sub
        If MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) <> DialogResult.Yes Then Exit Sub
        Try
            Ejecuta("DELETE FROM OpeTrc WHERE OpeTrc_Zon = @Zon AND OpeTrc_Sel = @Sel", New SqlParameter("@Zon", txtZon.Text), New SqlParameter("@Sel", txtSel.Text))
            strTipo = "B"
            strActividad = "Borrado: Tabla aplicación contable, " & txtZon.Text & ", " & txtSel.Text
            Registra_seguridad()
            Beep()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Cargar_Grid()
        Proceso_cancelar()
    End Sub

    Private Sub Proceso_cancelar()
        txtZon.Text = "" : txtSel.Text = "" : lblDesZon.Text = "" : lblDesSel.Text = ""
        txtCta.Text = "" : lblNom.Text = "" : txtCt2.Text = "" : lblNc2.Text = "" : txtImp.Text = ""
        ' Clears the error marks on all five inputs.
        For Each ctl As Control In New Control() {txtZon, txtSel, txtCta, txtCt2, txtImp}
            ErrorProv.SetError(ctl, "")
        Next
        bolExisteTrc = False
        ' The account frame stays disabled until Proceso_clave accepts a zone and a group.
        txtZon.Enabled = True : txtSel.Enabled = True : fraCta.Enabled = False
        GuardarToolStripButton.Enabled = False : BorrarToolStripButton.Enabled = False
        txtZon.Focus()
    End Sub

    ''' <summary>
    ''' Con zona y grupo existentes lee el renglón (si no existe será un alta) y habilita las cuentas.
    ''' </summary>
    Private Sub Proceso_clave()
        ' Relies on Leer_Zona and Leer_Grupo having run just before, because an empty description
        ' label means that lookup failed.
        If lblDesZon.Text = "" Then ErrorProv.SetError(txtZon, "No existe la zona") : txtZon.Focus() : Exit Sub
        If lblDesSel.Text = "" Then ErrorProv.SetError(txtSel, "No existe el grupo") : txtSel.Focus() : Exit Sub
        Leer_Trc()
        txtZon.Enabled = False : txtSel.Enabled = False : fraCta.Enabled = True
        GuardarToolStripButton.Enabled = True : BorrarToolStripButton.Enabled = bolExisteTrc
        txtCta.Focus()
    End Sub

    Private Sub Leer_Zona()
        ' Pads to three digits, so "7" becomes "007", matching how keys are stored.
        txtZon.Text = StrDup(3 - Len(txtZon.Text), "0") & txtZon.Text
        ' Column 1 of OpeZon is taken as the zone description, which depends on the column order
        ' returned by SELECT *.
        Dim objRen() As Object = Leer_Renglon("SELECT * FROM OpeZon WHERE OpeZon_Cve = @Zon", New SqlParameter("@Zon", txtZon.Text))
        lblDesZon.Text = If(objRen Is Nothing, "", objRen(1).ToString.Trim)
        ErrorProv.SetError(txtZon, If(objRen Is Nothing, "No existe la zona", ""))
    End Sub

    Private Sub Leer_Grupo()
        txtSel.Text = StrDup(3 - Len(txtSel.Text), "0") & txtSel.Text
        Dim objRen() As Object = Leer_Renglon("SELECT OpeAcc_Desc FROM OpeAcc WHERE OpeAcc_Clave = @Sel", New SqlParameter("@Sel", txtSel.Text))
        lblDesSel.Text = If(objRen Is Nothing, "", objRen(0).ToString.Trim)
        ErrorProv.SetError(txtSel, If(objRen Is Nothing, "No existe el grupo", ""))
    End Sub
#End Region

#Region "Eventos"
    Private Sub txtZon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtZon.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Len(txtZon.Text) > 0 Then
            Leer_Zona()
            ' Focus moves to the group box only when the zone exists.
            If lblDesZon.Text <> "" Then txtSel.Focus()
        End If
    End Sub

    Private Sub txtSel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSel.KeyDown
        If e.KeyCode = Keys.Enter AndAlso Len(txtSel.Text) > 0 Then
            ' Looks up a zone that was typed but never confirmed with Enter, so Proceso_clave sees
            ' its description.
            If lblDesZon.Text = "" AndAlso txtZon.Text <> "" Then Leer_Zona()
            Leer_Grupo()
            Proceso_clave()
        End If
    End Sub

    ''' <summary>
    ''' Allows only digits and control keys in both key boxes. The Enter character is swallowed
    ''' because KeyDown handles Enter.
    ''' </summary>
    Private Sub txtClave_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtZon.KeyPress, txtSel.KeyPress
        If Not (Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar)) Or e.KeyChar = Chr(13) Then e.Handled = True
    End Sub

    Private Sub txtCta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCta.KeyDown, txtCt2.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim txtCuenta As TextBox = CType(sender, TextBox)
        ' The sender picks which label receives the name. An empty box is accepted without a
        ' lookup, and a valid box moves focus to the next control.
        If txtCuenta.Text.Trim = "" OrElse Leer_Cuenta(txtCuenta, If(txtCuenta Is txtCta, lblNom, lblNc2)) Then
            ErrorProv.SetError(txtCuenta, "")
            Me.SelectNextControl(txtCuenta, True, True, True, True)
        Else
            ErrorProv.SetError(txtCuenta, "No existe la cuenta contable")
        End If
    End Sub

    Private Sub mnuConSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConSel.Click
        ' La consulta de grupos para póliza es frmCom_ConsultaSelecciones con modAc = 2.
        modStaRep = 0 : modAc = 2
        Dim frm As New frmCom_ConsultaSelecciones
        frm.ShowDialog()
        ' Put back to 0 after the dialog closes, so the shared value is not left at 2 for other
        ' forms.
        modAc = 0
        If modClaveSel = "" Then txtSel.Focus() : Exit Sub
        ' The chosen group is looked up again. Proceso_clave still stops if no zone has been found
        ' yet.
        txtSel.Text = modClaveSel
        Leer_Grupo()
        Proceso_clave()
    End Sub

    Private Sub mnuConCta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConCta.Click
        ' El catálogo de cuentas devuelve la cuenta con espacios en modClaveCnt ("" = no se eligió).
        Dim txtCuenta As TextBox = If(cmsCta.SourceControl Is txtCt2, txtCt2, txtCta)
        Dim frm As New frmCom_CatCtaDesMay
        frm.ShowDialog()
        If modClaveCnt = "" Then txtCuenta.Focus() : Exit Sub
        txtCuenta.Text = modClaveCnt
        Leer_Cuenta(txtCuenta, If(txtCuenta Is txtCta, lblNom, lblNc2))
        ErrorProv.SetError(txtCuenta, "")
    End Sub

    Private Sub grdTrc_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdTrc.CellDoubleClick
        ' A double-click on the header row gives a negative RowIndex and is ignored.
        If e.RowIndex < 0 Then Exit Sub
        ' Clears first, so values and error marks from the previous row do not remain.
        Proceso_cancelar()
        txtZon.Text = grdTrc.Rows(e.RowIndex).Cells("aZon").Value.ToString.Trim
        txtSel.Text = grdTrc.Rows(e.RowIndex).Cells("aSel").Value.ToString.Trim
        ' Zone and group are looked up again in the database instead of using the grid's
        ' descriptions. This fills the labels that Proceso_clave checks.
        Leer_Zona()
        Leer_Grupo()
        Proceso_clave()
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Proceso_cancelar()
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        Proceso_grabar()
    End Sub

    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        Proceso_borrar()
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        ' The report reads the same DataView as the grid. Report 52 is selected, and no filter
        ' text is passed.
        modDataView = davTrc
        modRep = 52
        modFiltros = ""
        Dim frm As New frmCom_ImpReportes
        frm.ShowDialog()
        ' The audit entry is recorded after the report dialog closes.
        strTipo = "R" : strActividad = "Reporte: Tabla para aplicación contable"
        Registra_seguridad()
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Me.Close()
    End Sub
#End Region

End Class
