''' <summary>
''' Mantenimiento > Borrar > Ordenes de compra: borra una orden de compra (OpeOco) con sus renglones
''' (OpeMoc) y deja la baja en la bitácora de seguridad. La orden se indica por su número del año de
''' operación (modAno) o con Buscar (frmCom_ConsultarOrdCom). No se borra una orden que ya tiene algo
''' surtido (recibido en una compra): esas entradas quedarían sin su orden.
''' </summary>
Public Class frmCom_ManBorOrdCom

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    ''' <summary>
    ''' Each database method reopens cnnBDOpe with modstrcnnBDOpe and closes it in its Finally, so
    ''' no connection stays open between calls.
    ''' </summary>
    Private cmdOpe As New SqlCommand()
    Private darOpe As SqlDataReader
    Private dapOpe As New SqlDataAdapter()

    ''' <summary>
    ''' Holds the lines of the order on screen. Both Suma and the grid read this table, and each
    ''' read or reset replaces it.
    ''' </summary>
    Private datMoc As New DataTable
    Private strClave As String = ""     ' OpeOco_Cve de la orden en pantalla
    Private Respuesta As DialogResult

    Private Sub frmCom_ManBorOrdCom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Only the grid's own columns are shown, so they must bind to the aliases of the line
        ' query, such as aIns, aSur and aExt.
        grdMoc.AutoGenerateColumns = False
        Inicializar_Campos()
    End Sub

    Private Sub Inicializar_Campos()
        strClave = ""
        lblAno.Text = modAno
        txtOc.Text = ""
        lblFec.Text = "" : lblPrv.Text = "" : lblAlm.Text = "" : lblMon.Text = "" : lblSub.Text = ""
        datMoc = New DataTable
        grdMoc.DataSource = datMoc
        BorrarToolStripButton.Enabled = False
        Me.ActiveControl = txtOc
    End Sub

    ''' <summary>
    ''' strCve is the full key: four year characters, then the six-digit number. The key, subtotal
    ''' and Borrar button are set only after the connection closes, and only when the header row was
    ''' found.
    ''' </summary>
    Private Sub Leer_Orden(ByVal strCve As String)
        Dim bolExisteOrden As Boolean = False
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdOpe = New SqlCommand("SELECT OpeOco_Fec, OpeOco_Num, OpePrv_Nom, OpeOco_Alm, OpeAlm_Desc, OpeOco_Mon FROM OpeOco " & _
                "LEFT OUTER JOIN OpePrv ON OpePrv_Cve = OpeOco_Num LEFT OUTER JOIN OpeAlm ON OpeAlm_Clave = OpeOco_Alm " & _
                "WHERE OpeOco_Cve = @Cve", cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", strCve)
            darOpe = cmdOpe.ExecuteReader
            If darOpe.Read Then
                bolExisteOrden = True
                lblFec.Text = If(darOpe.IsDBNull(0), "", darOpe.GetDateTime(0).ToShortDateString)
                lblPrv.Text = darOpe.GetValue(1).ToString.Trim & " " & darOpe.GetValue(2).ToString.Trim
                lblAlm.Text = darOpe.GetValue(3).ToString.Trim & " " & darOpe.GetValue(4).ToString.Trim
                ' A currency code of 0 shows Pesos. Any other value, including an empty one, shows
                ' Dólares.
                lblMon.Text = If(darOpe.GetValue(5).ToString.Trim = "0", "Pesos", "Dólares")
            End If
            ' The reader is closed before the adapter runs its own query on the same connection.
            darOpe.Close()
            datMoc = New DataTable
            If bolExisteOrden Then
                ' COALESCE makes a line with no supplied quantity count as 0 in the delete check.
                ' aExt is quantity times unit price.
                dapOpe.SelectCommand = New SqlCommand("SELECT OpeMoc_Ins AS aIns, OpeIns_Des AS aDes, OpeMoc_Can AS aCan, COALESCE(OpeMoc_Sur, 0) AS aSur, " & _
                    "OpeMoc_Uni AS aUni, OpeMoc_Can * OpeMoc_Uni AS aExt FROM OpeMoc LEFT OUTER JOIN OpeIns ON OpeIns_Cve = OpeMoc_Ins " & _
                    "WHERE OpeMoc_Cve = @Cve ORDER BY OpeMoc_Con", cnnBDOpe)
                dapOpe.SelectCommand.Parameters.AddWithValue("@Cve", strCve)
                dapOpe.Fill(datMoc)
            End If
            grdMoc.DataSource = datMoc
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darOpe IsNot Nothing Then darOpe.Close()
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        If bolExisteOrden Then
            strClave = strCve
            lblAno.Text = Mid(strCve, 1, 4)
            txtOc.Text = Mid(strCve, 5, 6)
            ' With lines of 3 × 12.50 and 2 × 5, aExt sums to 47.50, which shows as "47.50". A
            ' total of 1250 would show as "1,250.00".
            lblSub.Text = Format(Suma("aExt"), "#,##0.00")
            BorrarToolStripButton.Enabled = True
        Else
            ' Resetting also clears strClave, so Borrar stays disabled after a key that is not
            ' found.
            MessageBox.Show("No existe la orden de compra " & Mid(strCve, 5, 6) & " de " & Mid(strCve, 1, 4) & ".", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Inicializar_Campos()
        End If
    End Sub

    ''' <summary>
    ''' Sums a column of datMoc. It returns 0 when the column is absent, as after a reset, or when
    ''' there are no rows and SUM yields DBNull.
    ''' </summary>
    Private Function Suma(ByVal strCol As String) As Decimal
        Dim objSuma As Object
        If Not datMoc.Columns.Contains(strCol) Then Return 0
        objSuma = datMoc.Compute("SUM(" & strCol & ")", "")
        If IsDBNull(objSuma) Then Return 0 Else Return objSuma
    End Function

    Private Sub txtOc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOc.KeyDown
        If e.KeyCode = Keys.Enter And txtOc.Text.Trim <> "" Then
            e.SuppressKeyPress = True
            ' The number is padded with zeros on the left to six characters, so "42" becomes
            ' "000042", and it is prefixed with modAno to form the key.
            txtOc.Text = StrDup(6 - Len(txtOc.Text.Trim), "0") & txtOc.Text.Trim
            Leer_Orden(modAno & txtOc.Text)
        End If
    End Sub

    Private Sub BuscarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuscarToolStripButton.Click
        ' modFac = 0: todas las órdenes, no sólo las pendientes de surtir.
        modStaRep = 0
        modFac = 0
        Dim frm As New frmCom_ConsultarOrdCom
        frm.ShowDialog()
        frm.Dispose()
        ' The search form leaves modClave. When it is empty, no order is read.
        If modClave <> "" Then Leer_Orden(modClave)
    End Sub

    ''' <summary>
    ''' Borra renglones y encabezado en una transacción y registra la baja en la bitácora.
    ''' </summary>
    Private Sub BorrarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarToolStripButton.Click
        Dim trnOpe As SqlTransaction = Nothing
        Dim bolBorrada As Boolean = False
        If strClave = "" Then Exit Sub
        ' Any line with a supplied quantity above zero blocks the delete. The check uses the lines
        ' as they were read, not a fresh query.
        If Suma("aSur") > 0 Then
            MessageBox.Show("No se permite borrar la orden de compra " & Mid(strClave, 5, 6) _
            & vbCr & "porque ya tiene insumos surtidos en compras.", "Proceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' El botón por omisión es No, así que Enter no borra.
        Respuesta = MessageBox.Show("Desea borrar la orden de compra " & Mid(strClave, 5, 6) & " de " & Mid(strClave, 1, 4) _
        & vbCr & "del " & lblFec.Text & vbCr & "proveedor " & lblPrv.Text & " ?", "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
        If Respuesta <> DialogResult.Yes Then Exit Sub
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            trnOpe = cnnBDOpe.BeginTransaction()
            ' The lines are deleted first, then the header, in one transaction, so either both are
            ' removed or neither is.
            cmdOpe = New SqlCommand("DELETE FROM OpeMoc WHERE OpeMoc_Cve = @Cve", cnnBDOpe, trnOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", strClave)
            cmdOpe.ExecuteNonQuery()
            cmdOpe = New SqlCommand("DELETE FROM OpeOco WHERE OpeOco_Cve = @Cve", cnnBDOpe, trnOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", strClave)
            cmdOpe.ExecuteNonQuery()
            trnOpe.Commit()
            ' Set only after Commit, so the log entry and the reset below happen only for a
            ' committed delete.
            bolBorrada = True
        Catch ex As Exception
            Try
                ' trnOpe is Nothing if Open or BeginTransaction failed. The inner Try swallows
                ' that failure so the original error is the one shown.
                trnOpe.Rollback()
            Catch ex2 As Exception
            End Try
            MessageBox.Show("Error al borrar la orden de compra: " & ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            cnnBDOpe.Close()
        End Try
        If Not bolBorrada Then Exit Sub
        Try
            strTipo = "B"
            ' The log text reads the labels, so it must be built before Inicializar_Campos clears
            ' them.
            strActividad = "Baja: Orden de compra, " & Mid(strClave, 5, 6) & ", " & lblFec.Text & ", " & lblPrv.Text
            Registra_seguridad()
        Catch ex As Exception
            ' A logging error is only shown. The delete is already committed and is not undone.
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Beep()
        Inicializar_Campos()
    End Sub

    Private Sub SalirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalirToolStripButton.Click
        Me.Close()
    End Sub

End Class
