''' <summary>
''' Selector de presupuestos/remisiones pendientes de un proveedor (OpePre con renglones OpeMpr por
''' surtir), para recibirlos en la factura de frmCom_Compras.Consultar_Presupuestos. El proveedor
''' llega en mNumPrv. Al cerrar:
''' - un documento: mMulRem = 0, modClave = OpePre_Cve, mPrv, mHoj (OpePre_Hoj) y mMailRem
'''   (OpePre_Ord);
''' - varios marcados: mMulRem = 1 y mdavDoc con los marcados (columnas aMr = 1, aCve, aHoj, aOrd);
''' - sin elección: mMulRem = 0 y modClave = "".
''' modAlmRem no se toca: es el almacén de remisiones de los parámetros.
''' </summary>
Public Class frmCom_ConsultarPresupuestos

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    Private dapPre As New SqlDataAdapter()
    Private dasPre As New DataSet()
    Private davPre As New DataView()
    Private strPre As String

    Private Sub frmCom_ConsultarPresupuestos_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sin elección no se carga nada.
        modClave = "" : mMulRem = 0 : mHoj = "" : mMailRem = ""
        lblPrv.Text = "Proveedor: " & mNumPrv
        grdPre.AutoGenerateColumns = False
        Leer_Presupuestos()
        CenterToScreen()
        grdPre.Focus()
    End Sub

    '--- Carga los documentos del proveedor con algún renglón por surtir
    Private Sub Leer_Presupuestos()
        Dim datPre As DataTable
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strPre = "SELECT OpePre.OpePre_Cve AS aCve, OpePre.OpePre_Fec AS aFec, OpePre.OpePre_Num AS aNum, OpePre.OpePre_Hoj AS aHoj, OpePre.OpePre_Ord AS aOrd, " & _
                     "(SELECT SUM(OpeMpr.OpeMpr_Can * OpeMpr.OpeMpr_Uni) FROM OpeMpr WHERE OpeMpr.OpeMpr_Cve = OpePre.OpePre_Cve) AS aImp " & _
                     "FROM OpePre WHERE OpePre.OpePre_Num = @Prv " & _
                     "AND EXISTS (SELECT * FROM OpeMpr WHERE OpeMpr.OpeMpr_Cve = OpePre.OpePre_Cve AND OpeMpr.OpeMpr_Can > COALESCE(OpeMpr.OpeMpr_Sur, 0)) " & _
                     "ORDER BY OpePre.OpePre_Cve"
            dapPre.SelectCommand = New SqlCommand(strPre, cnnBDOpe)
            dapPre.SelectCommand.Parameters.AddWithValue("@Prv", If(mNumPrv, "").Trim)
            dasPre = New DataSet()
            dapPre.Fill(dasPre, "tblPre")
            datPre = dasPre.Tables("tblPre")
            ' Marca de selección: 1 = recibir. Entera, porque frmCom_Compras la lee en un Integer.
            datPre.Columns.Add("aMr", GetType(Integer))
            For Each drPre As DataRow In datPre.Rows
                drPre("aMr") = 0
            Next
            davPre = datPre.DefaultView
            grdPre.DataSource = davPre
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapPre.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    '--- Marca o desmarca el documento del renglón
    Private Sub Marcar(ByVal intRen As Integer)
        If intRen < 0 Or intRen >= grdPre.Rows.Count Then Exit Sub
        Dim drvPre As DataRowView = CType(grdPre.Rows(intRen).DataBoundItem, DataRowView)
        If CInt(drvPre("aMr")) = 1 Then
            drvPre("aMr") = 0
        Else
            drvPre("aMr") = 1
        End If
        drvPre.EndEdit()
    End Sub

    Private Sub grdPre_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPre.CellClick
        If e.RowIndex >= 0 And e.ColumnIndex = colMr.Index Then Marcar(e.RowIndex)
    End Sub

    Private Sub grdPre_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdPre.CellDoubleClick
        ' El doble clic en otra columna elige sólo ese documento.
        If e.RowIndex >= 0 And e.ColumnIndex <> colMr.Index Then
            Elegir_Uno(CType(grdPre.Rows(e.RowIndex).DataBoundItem, DataRowView))
            Close()
        End If
    End Sub

    Private Sub grdPre_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdPre.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Aceptar()
        ElseIf e.KeyCode = Keys.Space Then
            e.Handled = True
            If grdPre.CurrentRow IsNot Nothing Then Marcar(grdPre.CurrentRow.Index)
        End If
    End Sub

    '--- Filtra por documento, remisión u orden
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim strFiltro As String = FiltroLike(txtBuscar.Text.Trim)
        Try
            If strFiltro = "" Then
                davPre.RowFilter = ""
            Else
                davPre.RowFilter = "aCve LIKE '%" & strFiltro & "%' OR aHoj LIKE '%" & strFiltro & "%' OR aOrd LIKE '%" & strFiltro & "%'"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Aceptar()
        ElseIf e.KeyCode = Keys.Down Then
            grdPre.Focus()
        End If
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Aceptar()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

    ''' <summary>
    ''' Sin marcas toma el renglón actual; con una marca, ese documento; con varias, los deja en
    ''' mdavDoc (mMulRem = 1). Un solo documento va por el camino de modClave, que además lee el
    ''' encabezado del presupuesto.
    ''' </summary>
    Private Sub Aceptar()
        Dim davMr As DataView
        If dasPre.Tables("tblPre") Is Nothing Then Beep() : Exit Sub
        Try
            davMr = New DataView(dasPre.Tables("tblPre"), "aMr = 1", "aCve", DataViewRowState.CurrentRows)
            Select Case davMr.Count
                Case 0
                    If grdPre.CurrentRow Is Nothing Then Beep() : Exit Sub
                    Elegir_Uno(CType(grdPre.CurrentRow.DataBoundItem, DataRowView))
                Case 1
                    Elegir_Uno(davMr(0))
                Case Else
                    modClave = ""
                    mPrv = davMr(0)("aNum").ToString.Trim
                    mdavDoc = davMr
                    mMulRem = 1
            End Select
            Close()
        Catch ex As Exception
            modClave = "" : mMulRem = 0
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Close()
        End Try
    End Sub

    '--- Regresa un solo documento
    Private Sub Elegir_Uno(ByVal drvPre As DataRowView)
        mMulRem = 0
        modClave = drvPre("aCve").ToString.Trim
        mPrv = drvPre("aNum").ToString.Trim
        mHoj = drvPre("aHoj").ToString.Trim
        mMailRem = drvPre("aOrd").ToString.Trim
    End Sub

    ''' <summary>
    ''' Prepara un texto para LIKE de DataView: duplica la comilla y encierra entre corchetes los
    ''' comodines, p. ej. 50% queda 50[%].
    ''' </summary>
    Private Function FiltroLike(ByVal strValor As String) As String
        Dim strRes As String = ""
        For Each c As Char In strValor
            Select Case c
                Case "*"c, "%"c, "["c, "]"c : strRes &= "[" & c & "]"
                Case "'"c : strRes &= "''"
                Case Else : strRes &= c
            End Select
        Next
        Return strRes
    End Function
End Class
