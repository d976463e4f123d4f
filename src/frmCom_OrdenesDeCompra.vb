''' <summary>
''' Altas > Orden de compra: captura una orden de compra, encabezado en OpeOco y renglones en OpeMoc.
''' La clave OpeOco_Cve es el año de operación (modAno, 4) más el número de la orden (6), el siguiente
''' a la mayor orden del año. OpeOco_Sfa queda en "1" mientras algún renglón tenga pendiente por
''' surtir (OpeMoc_Sur menor que OpeMoc_Can) y en "0" cuando ya se surtió todo, como lo escribe
''' frmCom_Compras al recibirla. frmCom_ManModOrdCom es esta misma forma con bolModificar en True.
''' Imprimir_Orden imprime una orden (modRep 37) y guarda su PDF en mPathOrdCom.
''' </summary>
Public Class frmCom_OrdenesDeCompra

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    ''' <summary>
    ''' cmdOpe, darOpe and cnnBDOpe are shared by every reader and by Grabar_Orden. Each method
    ''' gives cmdOpe a fresh command, then disposes it and closes the connection in its Finally
    ''' block. So one of these methods must not call another while its own connection is open.
    ''' </summary>
    Private cmdOpe As New SqlCommand()
    Private darOpe As SqlDataReader
    ''' <summary>
    ''' dapOpe is used only by Leer_Orden, to fill datMoc with the lines of a stored order.
    ''' </summary>
    Private dapOpe As New SqlDataAdapter()

    Private datMoc As New DataTable     ' Renglones en pantalla
    ''' <summary>
    ''' An empty value means no stored order is loaded. In modify mode, Save does nothing until
    ''' Leer_Orden sets this. In add mode it is set at save time, from the number taken then.
    ''' </summary>
    Private strClave As String = ""     ' OpeOco_Cve de la orden que se modifica
    ''' <summary>
    ''' A new order takes modAge. Leer_Orden replaces it with OpeOco_Age. It is written only by the
    ''' INSERT, so an update never changes an order's agent.
    ''' </summary>
    Private strAge As String            ' Agente de la orden
    ''' <summary>
    ''' Leer_Ins sets this and btnAgregar reads it to compute the line's IVA. Inicializar_Renglon
    ''' resets it to 0, so an earlier item's rate is not carried to the next line.
    ''' </summary>
    Private decPorIva As Decimal        ' % de IVA del insumo del renglón
    ''' <summary>
    ''' False means a new order is captured. True means an existing order is first asked for by
    ''' number or by search, then edited.
    ''' </summary>
    Protected bolModificar As Boolean   ' True en frmCom_ManModOrdCom

    Private Sub frmCom_OrdenesDeCompra_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' These column names match the aliases in Leer_Orden's SELECT, so SqlDataAdapter.Fill puts
        ' each stored field in the matching column.
        datMoc.Columns.Add("aIns", GetType(String))
        datMoc.Columns.Add("aDes", GetType(String))
        datMoc.Columns.Add("aCan", GetType(Decimal))
        datMoc.Columns.Add("aUni", GetType(Decimal))
        ' aExt is an expression column, so it is never written and follows aCan and aUni by
        ' itself. For example, aCan 3 and aUni 12.50 give 37.50. It is null when either factor is
        ' null.
        datMoc.Columns.Add("aExt", GetType(Decimal), "aCan * aUni")
        datMoc.Columns.Add("aIva", GetType(Decimal))
        datMoc.Columns.Add("aTxt", GetType(String))
        ' aSur is the quantity already received. Added rows start at 0 and loaded rows take
        ' OpeMoc_Sur, with NULL read as 0. Grabar_Orden writes it back unchanged.
        datMoc.Columns.Add("aSur", GetType(Decimal))
        ' With AutoGenerateColumns off, only the designer's columns are shown, bound to these
        ' names.
        grdMoc.AutoGenerateColumns = False
        grdMoc.DataSource = datMoc
        ' The search button and the received column only make sense for stored orders, so they
        ' appear only in modify mode.
        BuscarToolStripButton.Visible = bolModificar
        colSur.Visible = bolModificar
        Inicializar_Campos()
    End Sub

#Region "Inicializar"
    Private Sub Inicializar_Campos()
        ' Clear removes the rows but keeps the columns added in Load.
        datMoc.Clear()
        strClave = ""
        strAge = modAge
        lblAno.Text = modAno
        dtpFec.Value = Today
        txtPrv.Text = "" : lblPrv.Text = ""
        ' If() turns a Nothing modAlmCom into "" before Trim, so no warehouse default means an
        ' empty field.
        txtAlm.Text = If(modAlmCom, "").Trim : lblAlm.Text = ""
        radP.Checked = True
        txtTca.Text = Format(modTca, "0.0000")
        Inicializar_Renglon()
        Calcula_Total()
        If bolModificar Then
            ' Se pide primero la orden; el resto se habilita al leerla.
            txtOc.Text = ""
            ' This disables everything except the order number. Because txtOc is not read-only,
            ' the user can type the number, and txtOc_Leave then loads that order.
            ActivarInactivar_Campos(False)
            Me.ActiveControl = txtOc
        Else
            ' In add mode this number is only a preview. Save takes the number again at the moment
            ' of saving.
            txtOc.Text = Siguiente_Folio()
            ' The default warehouse is looked up so its name shows before the user edits anything.
            If txtAlm.Text <> "" Then Leer_Alm()
            Me.ActiveControl = txtPrv
        End If
    End Sub

    Private Sub Inicializar_Renglon()
        txtIns.Text = "" : lblIns.Text = "" : txtCan.Text = "" : txtUni.Text = "" : txtTxt.Text = ""
        decPorIva = 0
    End Sub

    Private Sub ActivarInactivar_Campos(ByVal bolValor As Boolean)
        ' txtOc is read-only exactly when the other fields are enabled. Once an order is loaded,
        ' its number cannot be changed until Nuevo resets the form.
        txtOc.ReadOnly = bolValor
        dtpFec.Enabled = bolValor : txtPrv.Enabled = bolValor : txtAlm.Enabled = bolValor
        fraMon.Enabled = bolValor : fraIns.Enabled = bolValor : GuardarToolStripButton.Enabled = bolValor
    End Sub
#End Region

#Region "Lecturas"
    ''' <summary>
    ''' Siguiente número de orden del año de operación: la mayor OpeOco_Cve que empieza con modAno,
    ''' más uno, a seis dígitos ("000001" si el año no tiene órdenes).
    ''' </summary>
    Private Function Siguiente_Folio() As String
        ' If the year has no orders or the query fails, intNum stays 0 and the function returns
        ' "000001".
        Dim intNum As Integer = 0
        Dim objMax As Object
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' The LIKE pattern matches keys that start with the year. MAX compares strings, which
            ' matches numeric order because the number is zero-padded. For example, a key ending
            ' in 000010 beats one ending in 000009.
            cmdOpe = New SqlCommand("SELECT MAX(OpeOco_Cve) FROM OpeOco WHERE OpeOco_Cve LIKE @Ano", cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Ano", modAno & "%")
            objMax = cmdOpe.ExecuteScalar
            ' Mid is 1-based, so characters 5 to 10 are the six-digit number after the four-digit
            ' year. For a key ending in 000010, Val gives 10 and the function returns "000011".
            If objMax IsNot Nothing AndAlso Not IsDBNull(objMax) Then intNum = Val(Mid(objMax.ToString, 5, 6))
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        ' The "000000" format pads to six digits. A value above 999999 would come out with seven
        ' digits.
        Return Format(intNum + 1, "000000")
    End Function

    ''' <summary>
    ''' Primera columna del renglón que strSql lee con @Cve; Nothing si la clave no existe.
    ''' </summary>
    Private Function Leer_Descripcion(ByVal strSql As String, ByVal strCve As String) As String
        ' strDes stays Nothing when no row matches and also when the query throws. Callers treat
        ' Nothing as "does not exist", so a failed query reads as a missing key.
        Dim strDes As String = Nothing
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand(strSql, cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", strCve)
            darOpe = cmdOpe.ExecuteReader
            ' Only the first row is used. A NULL column becomes "", not Nothing, so it still
            ' counts as existing.
            If darOpe.Read Then strDes = darOpe.GetValue(0).ToString.Trim
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' darOpe is a field, so it may still point to an earlier, already closed reader if
            ' ExecuteReader failed. Closing a closed reader does nothing.
            If darOpe IsNot Nothing Then darOpe.Close()
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        Return strDes
    End Function

    Private Function Leer_Prv() As Boolean
        ' The label shows the name, or a not-found message. Save uses the return value to refuse
        ' an unknown supplier.
        Dim strNom As String = Leer_Descripcion("SELECT OpePrv_Nom FROM OpePrv WHERE OpePrv_Cve = @Cve", txtPrv.Text)
        lblPrv.Text = If(strNom, "No existe el proveedor")
        Return strNom IsNot Nothing
    End Function

    Private Function Leer_Alm() As Boolean
        Dim strNom As String = Leer_Descripcion("SELECT OpeAlm_Desc FROM OpeAlm WHERE OpeAlm_Clave = @Cve", txtAlm.Text)
        lblAlm.Text = If(strNom, "No existe el almacén")
        Return strNom IsNot Nothing
    End Function

    ''' <summary>
    ''' Lee el insumo de txtIns: su descripción, su costo (propuesto como precio si no hay uno) y el % de
    ''' IVA de su tabla (OpeIns_Iva en OpeIva).
    ''' </summary>
    Private Function Leer_Ins() As Boolean
        Dim bolExisteIns As Boolean = False
        Dim strTabIva As String = ""
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand("SELECT OpeIns_Des, OpeIns_Pco, OpeIns_Iva FROM OpeIns WHERE OpeIns_Cve = @Cve", cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", txtIns.Text)
            darOpe = cmdOpe.ExecuteReader
            If darOpe.Read Then
                bolExisteIns = True
                lblIns.Text = darOpe.GetValue(0).ToString.Trim
                ' The item's cost is proposed only when no price is typed, so a price typed or
                ' brought back by a double-click is kept. The insumo menu clears txtUni first, so
                ' a newly chosen item gets its own cost.
                If txtUni.Text = "" And Not darOpe.IsDBNull(1) Then txtUni.Text = Format(darOpe.GetDecimal(1), "0.0000")
                ' When no text has been typed, the line text defaults to the item description.
                If txtTxt.Text = "" Then txtTxt.Text = lblIns.Text
                strTabIva = darOpe.GetValue(2).ToString.Trim
            Else
                lblIns.Text = "No existe el insumo"
            End If
            ' The reader is closed before the IVA query because the connection can have only one
            ' open reader at a time.
            darOpe.Close()
            ' The rate is reset to 0 here, so an item with no IVA table, an unknown table or an
            ' unknown item gives 0%.
            decPorIva = 0
            If strTabIva <> "" Then
                cmdOpe = New SqlCommand("SELECT OpeIva_Por FROM OpeIva WHERE OpeIva_Clave = @Cve", cnnBDOpe)
                cmdOpe.Parameters.AddWithValue("@Cve", strTabIva)
                darOpe = cmdOpe.ExecuteReader
                ' The rate is a percentage. btnAgregar divides it by 100, so 16 means 16%.
                If darOpe.Read AndAlso Not darOpe.IsDBNull(0) Then decPorIva = darOpe.GetDecimal(0)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darOpe IsNot Nothing Then darOpe.Close()
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        Return bolExisteIns
    End Function

    ''' <summary>
    ''' Modificación: carga la orden strCve (encabezado de OpeOco y renglones de OpeMoc).
    ''' </summary>
    Private Sub Leer_Orden(ByVal strCve As String)
        Dim bolExisteOrden As Boolean = False
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand("SELECT * FROM OpeOco WHERE OpeOco_Cve = @Cve", cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", strCve)
            darOpe = cmdOpe.ExecuteReader
            If darOpe.Read Then
                bolExisteOrden = True
                ' A NULL date leaves the picker at whatever it showed before.
                If Not IsDBNull(darOpe("OpeOco_Fec")) Then dtpFec.Value = darOpe("OpeOco_Fec")
                txtPrv.Text = darOpe("OpeOco_Num").ToString.Trim
                txtAlm.Text = darOpe("OpeOco_Alm").ToString.Trim
                ' Moneda "0" pesos; cualquier otra, dólares.
                If darOpe("OpeOco_Mon").ToString.Trim = "0" Then radP.Checked = True Else radD.Checked = True
                If Not IsDBNull(darOpe("OpeOco_Tca")) Then txtTca.Text = Format(darOpe("OpeOco_Tca"), "0.0000")
                strAge = darOpe("OpeOco_Age").ToString.Trim
            End If
            ' The header reader must be closed before the adapter runs on the same connection.
            darOpe.Close()
            If bolExisteOrden Then
                ' The LEFT JOIN keeps lines whose item no longer exists in OpeIns, with aDes null.
                ' ORDER BY OpeMoc_Con keeps the stored order of the lines. aExt is not selected
                ' because datMoc computes it.
                dapOpe.SelectCommand = New SqlCommand("SELECT OpeMoc_Ins AS aIns, OpeIns_Des AS aDes, OpeMoc_Can AS aCan, OpeMoc_Uni AS aUni, " & _
                    "OpeMoc_Iva AS aIva, OpeMoc_Txt AS aTxt, COALESCE(OpeMoc_Sur, 0) AS aSur " & _
                    "FROM OpeMoc LEFT OUTER JOIN OpeIns ON OpeIns_Cve = OpeMoc_Ins WHERE OpeMoc_Cve = @Cve ORDER BY OpeMoc_Con", cnnBDOpe)
                dapOpe.SelectCommand.Parameters.AddWithValue("@Cve", strCve)
                ' Fill appends rows, so the table is cleared first. Otherwise a second order would
                ' be added to the first.
                datMoc.Clear()
                dapOpe.Fill(datMoc)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darOpe IsNot Nothing Then darOpe.Close()
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        ' This runs after the Finally block because Leer_Prv and Leer_Alm reopen cnnBDOpe, which
        ' must be closed by then.
        If bolExisteOrden Then
            strClave = strCve
            ' The key is split back into the year, characters 1 to 4, and the six-digit number,
            ' characters 5 to 10.
            lblAno.Text = Mid(strCve, 1, 4)
            txtOc.Text = Mid(strCve, 5, 6)
            Leer_Prv()
            Leer_Alm()
            Calcula_Total()
            ActivarInactivar_Campos(True)
            Me.ActiveControl = txtPrv
        Else
            MessageBox.Show("No existe la orden de compra " & Mid(strCve, 5, 6) & " de " & Mid(strCve, 1, 4) & ".", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtOc.SelectAll()
        End If
    End Sub
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Enter pasa al siguiente campo; en el texto del renglón, agrega el renglón.
    ''' </summary>
    Private Sub frmCom_OrdenesDeCompra_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter AndAlso TypeOf Me.ActiveControl Is TextBox Then
            ' SuppressKeyPress stops the Enter key from also reaching the TextBox.
            e.SuppressKeyPress = True
            If Me.ActiveControl Is txtTxt Then
                btnAgregar.PerformClick()
            ElseIf Me.ActiveControl Is txtOc Then
                ' Calling the Leave handler directly loads the order without moving focus. After a
                ' successful load txtOc is read-only, so the real Leave that follows exits at
                ' once.
                txtOc_Leave(txtOc, EventArgs.Empty)
            Else
                ' SelectNextControl moves forward through tab stops, including nested controls,
                ' and wraps at the end.
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            End If
        End If
    End Sub

    Private Sub txtOc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOc.Leave
        ' The handler does nothing in add mode, after an order is loaded, or when the field is
        ' blank.
        If Not bolModificar Or txtOc.ReadOnly Or txtOc.Text.Trim = "" Then Exit Sub
        txtOc.Text = StrDup(6 - Len(txtOc.Text.Trim), "0") & txtOc.Text.Trim
        ' The key always uses the operation year. For example, typing 42 looks up modAno &
        ' "000042".
        Leer_Orden(modAno & txtOc.Text)
    End Sub

    Private Sub txtPrv_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrv.Leave
        ' On a single-line If, every statement after Then is conditional. So Exit Sub runs only
        ' when the field is blank.
        If txtPrv.Text.Trim = "" Then lblPrv.Text = "" : Exit Sub
        ' "42" se completa a "00042".
        txtPrv.Text = StrDup(5 - Len(txtPrv.Text.Trim), "0") & txtPrv.Text.Trim
        Leer_Prv()
    End Sub

    Private Sub txtAlm_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlm.Leave
        If txtAlm.Text.Trim = "" Then lblAlm.Text = "" : Exit Sub
        ' The warehouse key is left-padded to three characters, so "7" becomes "007".
        txtAlm.Text = StrDup(3 - Len(txtAlm.Text.Trim), "0") & txtAlm.Text.Trim
        Leer_Alm()
    End Sub

    Private Sub txtIns_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIns.Leave
        If txtIns.Text.Trim = "" Then lblIns.Text = "" : Exit Sub
        ' Tipo (1) más número (5): "142" se completa a "100042".
        If Len(txtIns.Text.Trim) < 6 Then txtIns.Text = Mid(txtIns.Text.Trim, 1, 1) & StrDup(6 - Len(txtIns.Text.Trim), "0") & Mid(txtIns.Text.Trim, 2)
        Leer_Ins()
    End Sub

    ''' <summary>
    ''' Agrega el renglón; si el insumo ya está en la orden, reemplaza su renglón (frmCom_Compras surte
    ''' la orden por insumo). Lo surtido de un renglón que se reemplaza se conserva.
    ''' </summary>
    Private Sub btnAgregar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAgregar.Click
        Dim drMoc As DataRow = Nothing
        Dim drRen As DataRow
        Dim decCan, decUni As Decimal
        ' Leer_Ins runs again even when the label already shows the item. This refreshes the
        ' description and sets decPorIva for this item, even when the fields came from a
        ' double-click.
        If txtIns.Text.Trim = "" OrElse Not Leer_Ins() Then
            MessageBox.Show("No existe el insumo " & txtIns.Text, "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtIns.Focus()
            Exit Sub
        End If
        ' Numero turns blank or non-numeric text into 0. A price of 0 is accepted, but the
        ' quantity must be positive.
        decCan = Numero(txtCan.Text)
        decUni = Numero(txtUni.Text)
        If decCan <= 0 Then
            MessageBox.Show("Indique la cantidad.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtCan.Focus()
            Exit Sub
        End If
        ' The loop searches by item key, so each item appears at most once in the table.
        For Each drRen In datMoc.Rows
            If drRen("aIns").ToString = txtIns.Text Then drMoc = drRen
        Next
        ' A new row gets aSur = 0 before it is added, so Grabar_Orden never compares a null
        ' received quantity.
        If drMoc Is Nothing Then
            drMoc = datMoc.NewRow
            drMoc("aSur") = 0
            datMoc.Rows.Add(drMoc)
        End If
        drMoc("aIns") = txtIns.Text
        drMoc("aDes") = lblIns.Text
        drMoc("aCan") = decCan
        drMoc("aUni") = decUni
        ' Each line's IVA is rounded to cents on its own. For example, 3 × 12.50 × 16 / 100 =
        ' 6.00. The total IVA is the sum of these rounded amounts.
        drMoc("aIva") = Math.Round(decCan * decUni * decPorIva / 100, 2)
        drMoc("aTxt") = txtTxt.Text.Trim
        ' This clears the line fields and decPorIva, ready for the next item.
        Inicializar_Renglon()
        Calcula_Total()
        txtIns.Focus()
    End Sub

    Private Sub btnQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitar.Click
        If grdMoc.CurrentRow Is Nothing Then Exit Sub
        ' Removing a row also drops its OpeMoc line at the next save, together with its received
        ' quantity.
        datMoc.Rows.Remove(CType(grdMoc.CurrentRow.DataBoundItem, DataRowView).Row)
        Calcula_Total()
    End Sub

    ''' <summary>
    ''' Doble clic: pasa el renglón a los campos para cambiarlo con Agregar.
    ''' </summary>
    Private Sub grdMoc_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdMoc.CellDoubleClick
        ' A row index of -1 is the header. When the line frame is disabled, a row cannot be
        ' brought back for editing.
        If e.RowIndex < 0 Or Not fraIns.Enabled Then Exit Sub
        Dim drMoc As DataRow = CType(grdMoc.Rows(e.RowIndex).DataBoundItem, DataRowView).Row
        txtIns.Text = drMoc("aIns").ToString
        lblIns.Text = drMoc("aDes").ToString
        txtCan.Text = Format(drMoc("aCan"), "0.0000")
        txtUni.Text = Format(drMoc("aUni"), "0.0000")
        txtTxt.Text = drMoc("aTxt").ToString
        txtCan.Focus()
    End Sub

    Private Function Numero(ByVal strNum As String) As Decimal
        ' IsNumeric follows the current culture, like CDec. Anything it rejects becomes 0.
        If IsNumeric(strNum) Then Return CDec(strNum) Else Return 0
    End Function

    Private Sub Calcula_Total()
        Dim decSub As Decimal = 0, decIva As Decimal = 0
        Dim drMoc As DataRow
        For Each drMoc In datMoc.Rows
            ' The nulls are skipped, so a loaded line with a NULL quantity or price adds nothing.
            If Not IsDBNull(drMoc("aExt")) Then decSub += drMoc("aExt")
            If Not IsDBNull(drMoc("aIva")) Then decIva += drMoc("aIva")
        Next
        ' For example, a subtotal of 1234.5 is shown as "1,234.50".
        lblSub.Text = Format(decSub, "#,##0.00")
        lblIva.Text = Format(decIva, "#,##0.00")
        lblTot.Text = Format(decSub + decIva, "#,##0.00")
    End Sub

    ' Menús contextuales de las claves: el selector deja la clave en modClavePrv / modClaveAlm /
    ' modClaveIns ("" si no se eligió).
    Private Sub mnuConPrv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConPrv.Click
        modStaRep = 0
        Dim frm As New frmCom_ConsultaProveedores
        frm.ShowDialog()
        frm.Dispose()
        ' The selector leaves the chosen key in a shared variable. Both statements after Then run
        ' only when a key was chosen.
        If modClavePrv <> "" Then txtPrv.Text = modClavePrv : Leer_Prv()
    End Sub

    Private Sub mnuConAlm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAlm.Click
        modStaRep = 0
        Dim frm As New frmCom_ConsultaAlmacen
        frm.ShowDialog()
        frm.Dispose()
        If modClaveAlm <> "" Then txtAlm.Text = modClaveAlm : Leer_Alm()
    End Sub

    Private Sub mnuConIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIns.Click
        ' modTip: tipo del insumo tecleado (primer carácter), 4 si no hay, como en frmCom_Compras.
        modStaRep = 0
        ' Val of a non-digit first character gives 0.
        If txtIns.Text.Trim = "" Then modTip = 4 Else modTip = Val(Mid(txtIns.Text.Trim, 1, 1))
        Dim frm As New frmCom_ConsultaInsumos
        frm.ShowDialog()
        frm.Dispose()
        If modClaveIns <> "" Then
            txtIns.Text = modClaveIns
            ' The price and text are cleared so that Leer_Ins fills them from the newly chosen
            ' item.
            txtUni.Text = "" : txtTxt.Text = ""
            Leer_Ins()
            txtCan.Focus()
        End If
    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Inicializar_Campos()
    End Sub

    Private Sub BuscarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuscarToolStripButton.Click
        ' modFac = 0: todas las órdenes, no sólo las pendientes de surtir.
        modStaRep = 0
        modFac = 0
        Dim frm As New frmCom_ConsultarOrdCom
        frm.ShowDialog()
        frm.Dispose()
        ' The key comes back whole, year included, so Leer_Orden loads it as given.
        If modClave <> "" Then Leer_Orden(modClave)
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Me.Close()
    End Sub
#End Region

#Region "Grabar"
    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' In modify mode with no order loaded, Save does nothing.
        If bolModificar And strClave = "" Then Exit Sub
        ' The supplier and warehouse are checked again at save time, because their labels may be
        ' stale after edits.
        If Not Leer_Prv() Then
            MessageBox.Show("No existe el proveedor " & txtPrv.Text, "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPrv.Focus()
            Exit Sub
        End If
        If Not Leer_Alm() Then
            MessageBox.Show("No existe el almacén " & txtAlm.Text, "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtAlm.Focus()
            Exit Sub
        End If
        ' An order must have at least one line before it can be saved.
        If datMoc.Rows.Count = 0 Then
            MessageBox.Show("La orden no tiene renglones.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtIns.Focus()
            Exit Sub
        End If
        If Not bolModificar Then
            ' El número se toma al grabar, por si otra terminal ya usó el que se mostraba.
            txtOc.Text = Siguiente_Folio()
            strClave = modAno & txtOc.Text
        End If
        ' Grabar_Orden shows its own error message and rolls back. Here the save simply stops with
        ' the form intact.
        If Not Grabar_Orden() Then Exit Sub

        Try
            ' The audit entry is written after the commit, so a failure here is only reported and
            ' the saved order stays.
            strTipo = If(bolModificar, "M", "A")
            strActividad = If(bolModificar, "Modificación: ", "Alta: ") & "Orden de compra, " & Mid(strClave, 5, 6) & ", " & dtpFec.Text & ", " & txtPrv.Text & " " & lblPrv.Text.Trim
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Beep()
        If MessageBox.Show("Orden de compra " & Mid(strClave, 5, 6) & " grabada." & vbCr & "¿Desea imprimirla?", "Orden de compra", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' An empty strRei prints the order as an original, not a reprint.
            Imprimir_Orden(strClave, "")
        End If
        ' Clearing the form gives a fresh number in add mode, and asks for the next order in
        ' modify mode.
        Inicializar_Campos()
    End Sub

    ''' <summary>
    ''' Graba encabezado y renglones en una transacción. Los renglones se reescriben completos, cada uno
    ''' con lo que ya tenía surtido.
    ''' </summary>
    Private Function Grabar_Orden() As Boolean
        Dim trnOpe As SqlTransaction = Nothing
        Dim drMoc As DataRow
        Dim strSfa As String = "0"
        For Each drMoc In datMoc.Rows
            ' A single pending line is enough to mark the order as pending. For example, aCan 10
            ' with aSur 4 gives "1". If the quantity is lowered to 3 while 4 were received, that
            ' line no longer counts as pending.
            If drMoc("aSur") < drMoc("aCan") Then strSfa = "1"
        Next
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' The header and all lines are written in one transaction, so they are saved together
            ' or not at all.
            trnOpe = cnnBDOpe.BeginTransaction()
            If bolModificar Then
                cmdOpe = New SqlCommand("UPDATE OpeOco SET OpeOco_Num = @Num, OpeOco_Fec = @Fec, OpeOco_Tca = @Tca, OpeOco_Mon = @Mon, " & _
                    "OpeOco_Sfa = @Sfa, OpeOco_Alm = @Alm WHERE OpeOco_Cve = @Cve", cnnBDOpe, trnOpe)
            Else
                ' Sta, Req and Age are written only on insert. An update leaves them as they are.
                cmdOpe = New SqlCommand("INSERT INTO OpeOco (OpeOco_Cve, OpeOco_Num, OpeOco_Fec, OpeOco_Tca, OpeOco_Mon, OpeOco_Sta, OpeOco_Sfa, OpeOco_Alm, OpeOco_Age, OpeOco_Req) " & _
                    "VALUES (@Cve, @Num, @Fec, @Tca, @Mon, @Sta, @Sfa, @Alm, @Age, @Req)", cnnBDOpe, trnOpe)
                ' Estatus "0" vigente; Req "0": orden de compra, no requisición.
                cmdOpe.Parameters.AddWithValue("@Sta", "0")
                cmdOpe.Parameters.AddWithValue("@Req", "0")
                cmdOpe.Parameters.AddWithValue("@Age", If(strAge, ""))
            End If
            ' SqlClient binds parameters by name, so these shared parameters serve both the UPDATE
            ' and the INSERT text.
            cmdOpe.Parameters.AddWithValue("@Cve", strClave)
            cmdOpe.Parameters.AddWithValue("@Num", txtPrv.Text)
            ' .Date drops the time of day from the picker value.
            cmdOpe.Parameters.AddWithValue("@Fec", dtpFec.Value.Date)
            cmdOpe.Parameters.AddWithValue("@Tca", Numero(txtTca.Text))
            ' Currency "0" is pesos and "1" is dollars, which matches how Leer_Orden reads
            ' OpeOco_Mon.
            cmdOpe.Parameters.AddWithValue("@Mon", If(radP.Checked, "0", "1"))
            cmdOpe.Parameters.AddWithValue("@Sfa", strSfa)
            cmdOpe.Parameters.AddWithValue("@Alm", txtAlm.Text)
            cmdOpe.ExecuteNonQuery()

            ' The lines are replaced wholesale: all are deleted, then datMoc's rows are inserted
            ' in table order. Each row carries its aSur, so received quantities survive the
            ' rewrite.
            cmdOpe = New SqlCommand("DELETE FROM OpeMoc WHERE OpeMoc_Cve = @Cve", cnnBDOpe, trnOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", strClave)
            cmdOpe.ExecuteNonQuery()
            For Each drMoc In datMoc.Rows
                cmdOpe = New SqlCommand("INSERT INTO OpeMoc (OpeMoc_Cve, OpeMoc_Ins, OpeMoc_Can, OpeMoc_Sur, OpeMoc_Uni, OpeMoc_Iva, OpeMoc_Txt) " & _
                    "VALUES (@Cve, @Ins, @Can, @Sur, @Uni, @Iva, @Txt)", cnnBDOpe, trnOpe)
                cmdOpe.Parameters.AddWithValue("@Cve", strClave)
                cmdOpe.Parameters.AddWithValue("@Ins", drMoc("aIns"))
                cmdOpe.Parameters.AddWithValue("@Can", drMoc("aCan"))
                cmdOpe.Parameters.AddWithValue("@Sur", drMoc("aSur"))
                cmdOpe.Parameters.AddWithValue("@Uni", drMoc("aUni"))
                cmdOpe.Parameters.AddWithValue("@Iva", drMoc("aIva"))
                cmdOpe.Parameters.AddWithValue("@Txt", drMoc("aTxt"))
                cmdOpe.ExecuteNonQuery()
            Next
            trnOpe.Commit()
            ' Assigning the function name returns True. Any failure leaves the default, False.
            Grabar_Orden = True
        Catch ex As Exception
            Try
                ' Rollback has its own Try, so a failure there does not hide the original error
                ' shown below. This includes trnOpe still being Nothing when Open failed.
                trnOpe.Rollback()
            Catch ex2 As Exception
            End Try
            MessageBox.Show("Error al grabar la orden de compra: " & ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
    End Function
#End Region

#Region "Imprimir"
    ''' <summary>
    ''' Imprime la orden strCve por frmCom_ImpReportes (modRep 37, mReq 0: OrdenDeCompra&lt;modForFac&gt;.rpt)
    ''' con sus renglones de vwMoc; frmCom_ImpReportes guarda el PDF en mPathOrdCom\&lt;año&gt;\ (si no hay
    ''' ruta se usa modPathPdf\OrdenesDeCompra\). strRei: "" original, "R" reimpresión.
    ''' </summary>
    Friend Shared Sub Imprimir_Orden(ByVal strCve As String, ByVal strRei As String)
        ' The method is Shared, so other forms can print without an instance. It uses its own
        ' local connection, not the form's field.
        Dim cnnBDOpe As New SqlConnection(modstrcnnBDOpe)
        ' Fill opens and closes the connection by itself. vwMoc returns one row per line, ordered
        ' by aCon.
        Dim dapOrd As New SqlDataAdapter("SELECT * FROM vwMoc WHERE aCve = @Cve ORDER BY aCon", cnnBDOpe)
        Dim datOrd As New DataTable
        Dim drOrd As DataRow
        Dim decSub As Decimal = 0, decIva As Decimal = 0
        Dim claImpTxt As New claseImporteAtexto
        Try
            dapOrd.SelectCommand.Parameters.AddWithValue("@Cve", strCve)
            dapOrd.Fill(datOrd)
            ' With no lines, the method returns before showing anything. Finally still disposes
            ' the adapter.
            If datOrd.Rows.Count = 0 Then
                MessageBox.Show("La orden de compra " & Mid(strCve, 5, 6) & " no tiene renglones que imprimir.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            For Each drOrd In datOrd.Rows
                If Not IsDBNull(drOrd("aExt")) Then decSub += drOrd("aExt")
                If Not IsDBNull(drOrd("aIva")) Then decIva += drOrd("aIva")
            Next
            drOrd = datOrd.Rows(0)
            ' The amount in words is the rounded sum of the view's line amounts plus IVA, for
            ' example 100.00 + 16.00 = 116.00.
            claImpTxt.Clase_DblImporte = Math.Round(decSub + decIva, 2)
            ' The currency is taken from the first row, so all lines are assumed to share the
            ' header's currency.
            If drOrd("aMon").ToString.Trim = "0" Then
                modMoneda = "PESOS"
                claImpTxt.Clase_StrMoneda = "P"
                claImpTxt.Clase_ConvierteImporteAtexto()
                modImptxt = claImpTxt.Clase_StrImporte & " M.N.)"
            Else
                modMoneda = "DOLARES"
                claImpTxt.Clase_StrMoneda = "D"
                claImpTxt.Clase_ConvierteImporteAtexto()
                modImptxt = claImpTxt.Clase_StrImporte & " DLLS)"
            End If
            ' These shared values must all be set before frmCom_ImpReportes opens. Values left
            ' from an earlier report would otherwise carry over.
            modDecIva = decIva
            modStaRei = strRei
            modMsgTra = ""
            mReq = 0
            mMail = ""
            mAlm = drOrd("aAlm").ToString.Trim
            mAgente = modNombreUsuarioAcceso
            ' Nombre del PDF: <orden> <aaaammdd> <proveedor>.pdf
            mFac = Mid(strCve, 5, 6)
            ' The date is formatted as yyyyMMdd for the file name, or "" when it is NULL.
            mFec = If(IsDBNull(drOrd("aFec")), "", Format(drOrd("aFec"), "yyyyMMdd"))
            mCli = drOrd("aNom").ToString.Trim
            ' The default path is stored in mPathOrdCom, so later calls reuse it.
            If mPathOrdCom = "" Then mPathOrdCom = modPathPdf & "\OrdenesDeCompra\"
            Try
                ' The folder is named after today's year, not the order's year. CreateDirectory
                ' does nothing if the folder already exists, and errors are ignored so printing
                ' still goes ahead.
                Directory.CreateDirectory(mPathOrdCom & Today.Year.ToString)
            Catch ex As Exception
            End Try
            modRep = 37
            modDataView = datOrd.DefaultView
            Dim frm As New frmCom_ImpReportes
            frm.ShowDialog()
            frm.Dispose()

            ' The print is recorded in the audit log only after the report dialog closes.
            strTipo = "R"
            strActividad = "Reporte: Orden de compra, " & Mid(strCve, 5, 6) & ", " & drOrd("aNum").ToString.Trim & " " & drOrd("aNom").ToString.Trim
            Registra_seguridad()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Finally disposes the adapter and closes the connection even when the method exits
            ' early.
            dapOrd.Dispose()
            cnnBDOpe.Close()
        End Try
    End Sub
#End Region

End Class
