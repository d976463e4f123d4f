' Loads purchase invoices, item types, groups and daily purchase documents from SQL Server into
' DataViews, then fills the form's grids, combo box and date pickers. Several shared connections
' are opened either by the method that uses them or by its caller. Leer_Almacen and Leer_Uem
' depend on cnnBDOpe already being open, Leer_strAlmRep on cnnBDOpeAlmRep (Cargar_Titulos opens
' it) and Carga_RegsFactura on cnnBDOpeCdxIns. Carga_Subtotal2 fills in subtotal, tax and total
' for each invoice row already loaded by Leer_Facturas. Cargar_Compras starts from the group list
' that Exhibe_grid2 produces, which has one zeroed column for each of 16 warehouses.
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class frmCom_ConsultarCompras
    Inherits System.Windows.Forms.Form

    Private Sub Leer_Facturas()

        'Llena Facturas 

        Try

            ' Runs the query already built in strCdx, so that text must be set before this method
            ' is called. The resulting view davCdx is what Carga_Subtotal2 later updates row by
            ' row.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpe)
            dapCdx.SelectCommand.CommandTimeout = mTimeOut
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")

            If dasCdx IsNot Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
                ' Sin renglón nuevo: bajo Mono una rejilla de sólo lectura vacía truena al recibir el foco.
                davCdx.AllowNew = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            ' The connection is closed and disposed in every case, so later methods must set its
            ' ConnectionString again before they open it.
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

    Private Sub Limite_Fechas()

        'Actualizar Dtp Limites 

        Try

            cnnBDOpeFec.ConnectionString = modstrcnnBDOpe
            cnnBDOpeFec.Open()

            strFec = "SELECT MIN(OpeDoc_Fec) FROM OpeDoc"

            cmdFec = New SqlCommand(strFec, cnnBDOpeFec)

            Try
                ' MIN returns DBNull when OpeDoc has no rows, and the assignment to a date then
                ' fails. The catch falls back to today's date, so both pickers still get valid
                ' limits.
                datFecha1 = cmdFec.ExecuteScalar()
            Catch ex As Exception
                datFecha1 = Today
            End Try

            strFec = "SELECT MAX(OpeDoc_Fec) FROM OpeDoc"

            cmdFec = New SqlCommand(strFec, cnnBDOpeFec)

            Try
                datFecha2 = cmdFec.ExecuteScalar()
            Catch ex As Exception
                datFecha2 = Today
            End Try

            ' Both pickers get the same range, from the first to the last document date, and then
            ' start at the two ends of that range.
            dtpFechaIni.MinDate = datFecha1
            dtpFechaIni.MaxDate = datFecha2

            dtpFechaFin.MinDate = datFecha1
            dtpFechaFin.MaxDate = datFecha2

            dtpFechaIni.Text = datFecha1.ToShortDateString
            dtpFechaFin.Text = datFecha2.ToShortDateString

        Catch ex As Exception

        Finally
            cnnBDOpeFec.Close()
            cnnBDOpeFec.Dispose()
        End Try


    End Sub

    Private Sub Carga_Subtotal2()

        'Actualiza Subtotal, Iva y Total en el Grid Facturas

        Dim obj1 As Object

        ' With an empty view nothing is queried, the Calcular button stays enabled, and the label
        ' below shows 0.
        If davCdx.Count > 0 Then
            intMax = davCdx.Count
            ' intMax is the row count, so one PerformStep for each row fills the bar exactly.
            Parametros_ProgressBar()

            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()

            For intI = 0 To davCdx.Count - 1
                PBar1.PerformStep()

                ' Each row is made the grid's current row, and its values are then read through
                ' CurrentRowIndex. This keeps the grid cursor and the view index moving together.
                grdCdx.UnSelect(intI)
                grdCdx.CurrentRowIndex = intI

                Try

                    Try
                        strClave = davCdx.Item(grdCdx.CurrentRowIndex)("aCve").ToString.Trim

                        Try
                            ' aIva arrives as text and is converted implicitly. A blank or
                            ' non-numeric value raises an error, which is caught and replaced by
                            ' zero.
                            decIvaIns = davCdx.Item(grdCdx.CurrentRowIndex)("aIva").ToString
                        Catch ex As Exception
                            decIvaIns = 0
                        End Try

                        strSum = "SELECT SUM(aExt) FROM vwMov WHERE aCve = @Cve"

                        cmdSum = New SqlCommand(strSum, cnnBDOpeCdxIns)
                        cmdSum.Parameters.AddWithValue("@Cve", ParametroStr(strClave))

                        Try

                            ' The invoice subtotal is the sum of aExt over its lines in vwMov. An
                            ' invoice with no lines returns DBNull, which becomes 0.
                            obj1 = cmdSum.ExecuteScalar()

                            If IsDBNull(obj1) Then
                                decSub = 0
                                ' The jump reaches the same write-back a normal result gets, so an
                                ' invoice without lines still has its columns rewritten with a
                                ' subtotal of 0.
                                GoTo Siguiente2
                            Else
                                decSub = obj1
                            End If

                        Catch ex As Exception
                            decSub = 0
                        End Try
Siguiente2:
                        davCdx.Item(grdCdx.CurrentRowIndex)("aSub") = decSub
                        davCdx.Item(grdCdx.CurrentRowIndex)("aIva") = decIvaIns
                        ' Total is subtotal plus tax. For example, lines adding up to 100.00 with
                        ' an aIva of 16.00 give aSub 100, aIva 16 and aTot 116.
                        davCdx.Item(grdCdx.CurrentRowIndex)("aTot") = (decSub + decIvaIns)

                    Catch ex As Exception

                    End Try

                Catch ex2 As Exception
                    MessageBox.Show(ex2.Message.ToString)
                End Try

            Next

            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()

            ' After a full pass the button is disabled. Changing the cost-centre filter or the
            ' first special-report box enables it again.
            CalcularToolStripButton1.Enabled = False
            PBar1.Visible = False

        End If

        'Actualizar Lista de Facturas
        lblNumFac.Text = davCdx.Count.ToString

    End Sub

    Private Sub Leer_Almacen()

        'Lee los Almacenes existentes 

        Try

            ' The flag and strNomAlm keep their results for the caller. The flag is cleared first,
            ' so a missing or failed lookup reads as "not found".
            bolExisteAlm = False

            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = @Clave"

            cmdAlm = New SqlCommand(strAlm, cnnBDOpe)
            cmdAlm.Parameters.AddWithValue("@Clave", ParametroStr(strAlmX))
            dapAlm.SelectCommand = New SqlCommand(strAlm, cnnBDOpe)
            dapAlm.SelectCommand.Parameters.AddWithValue("@Clave", ParametroStr(strAlmX))
            ' Only the reader is executed, on cnnBDOpe, which the caller must already have opened.
            ' The warehouse name is read from the second column by position.
            darAlm = cmdAlm.ExecuteReader()

            If ((darAlm.HasRows) AndAlso (darAlm.Read())) = True Then

                Try
                    strNomAlm = darAlm.GetString(1).Trim
                Catch ex As Exception
                End Try

                bolExisteAlm = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)

        Finally
            cmdAlm.Dispose()
            dapAlm.Dispose()
            darAlm.Close()
        End Try

    End Sub
    Private Sub Carga_RegsFactura()

        'Llena Grid Registros de Factura 

        Try

            ' Loads every line of the invoice whose key is in strClave. A blank key becomes NULL
            ' through ParametroStr, and the comparison then matches nothing.
            strCdxIns = "SELECT * FROM vwMov WHERE aCve = @Cve"

            dapCdxIns.SelectCommand = New SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dapCdxIns.SelectCommand.Parameters.AddWithValue("@Cve", ParametroStr(strClave))
            dapCdxIns.SelectCommand.CommandTimeout = mTimeOut
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tabCdxIns")
            datCdxIns = dasCdxIns.Tables("tabCdxIns")

            If dasCdxIns IsNot Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tabCdxIns").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
        End Try

    End Sub

    Private Sub Cargar_CmbTip()

        'Carga Combo de Tipos de Insumos

        Try

            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            ' Reads every item type. Carga_CmbTip then copies the descriptions into the combo box.
            strTip = "SELECT * FROM vwTipos "

            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDOpe)

            dasTip = New DataSet
            dapTip.Fill(dasTip, "tblTip")

            datTip = dasTip.Tables("tblTip")

            If dasTip IsNot Nothing Then

                davTip = New DataView
                davTip = dasTip.Tables("tblTip").DefaultView

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dapTip.Dispose()
            dasTip.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

        ' Runs even when the query failed, so the combo box is rebuilt from whatever davTip holds
        ' at that point.
        Carga_CmbTip()

    End Sub

    Private Sub Carga_CmbTip()

        cmbTip.Items.Clear()

        For intI = 0 To davTip.Count - 1

            Try
                dr1 = dasTip.Tables("tblTip").Rows(intI)
                ' A row that fails to read is skipped. The combo index then stops matching the row
                ' index for the rows that follow.
                cmbTip.Items.Add(dr1("ades"))
            Catch ex As Exception
            End Try

        Next

        cmbTip.Items.Add("Todos")

    End Sub

    Private Sub Inicializar_filtros()

        chkSinMov.Visible = False

        ' Verificar_mRepEsp runs before the boxes are cleared, and clearing them fires their
        ' handlers, which call it again. The value left at the end therefore reflects the cleared
        ' boxes.
        mRepEsp = 0
        Verificar_mRepEsp()

        CalcularToolStripButton1.Enabled = True

        cmbCc.SelectedIndex = 0
        chkEspPrvDocGpo.Checked = False
        chkEspGpoAlm.Checked = False

        strClaveIns = ""
        txtTip.Text = ""
        txtIns.Text = ""
        txtNombre.Text = ""
        txtGpo.Text = ""
        txtSel.Text = ""
        txtAlo.Text = ""

        modGpo = ""
        modNomGpo = ""

        strNomAlm = ""
        chkUpc.Checked = False

        ' modTip is used as the combo index, so it must fall within the items that Carga_CmbTip
        ' loaded.
        cmbTip.SelectedIndex = modTip

        chkRes.Checked = False
        rad1.Checked = True

        ' Runs last so the date pickers reopen on the full range of document dates.
        Limite_Fechas()

    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String

        ' A blank value returns the bare word NULL with no quotes, so it can be inserted straight
        ' into SQL text.
        If strValor.Trim = "" Then
            Return "NULL"
        End If

        'Función que Acota una Cadena de Valores para Insertarse en un Statement
        strValor = Replace(strValor, "'", "''")
        ' Single quotes are doubled before the value is trimmed and wrapped. For example, ab'c
        ' becomes 'ab''c'.
        strValor = "'" + strValor.Trim + "'"

        Return strValor

    End Function

    Private Function ParametroStr(ByVal strValor As String) As Object

        'Valor de Parámetro para un Statement (Vacío es NULL)
        If strValor.Trim = "" Then
            ' A blank value becomes a database NULL. Any other value is trimmed, so "  A1 " is
            ' sent as "A1".
            Return DBNull.Value
        End If

        Return strValor.Trim

    End Function

    Private Sub Parametros_ProgressBar()

        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1

    End Sub

    ''' <summary>
    ''' The item key is the one-character type followed by the item code, the same split that
    ''' mnuIns_Click produces.
    ''' </summary>
    Private Sub Leer_ClaveIns()

        'Lee la tabla de Insumos Abuscando Insumo 

        strClaveIns = txtTip.Text + txtIns.Text

        Try

            bolExisteIns = False

            ' Unlike Leer_Uem, this lookup opens and closes cnnBDOpe itself, and sets only
            ' bolExisteIns.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @Cve"

            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            cmdIns.Parameters.AddWithValue("@Cve", ParametroStr(strClaveIns))
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand.Parameters.AddWithValue("@Cve", ParametroStr(strClaveIns))
            darIns = cmdIns.ExecuteReader()

            If ((darIns.HasRows) AndAlso (darIns.Read())) = True Then
                bolExisteIns = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)

        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try


    End Sub

    Private Sub Leer_Uem()

        'Lee la tabla de Insumos Abuscando Insumo 
        Try

            ' The unit and factor are reset first, so an item that is missing or has unreadable
            ' values leaves an empty unit and a factor of 0.
            strUem = ""
            decFem = 0

            bolExisteIns = False

            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @Cve"

            ' Uses cnnBDOpe as it is, so the caller must have opened it and must close it
            ' afterwards.
            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            cmdIns.Parameters.AddWithValue("@Cve", ParametroStr(strClaveIns))
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand.Parameters.AddWithValue("@Cve", ParametroStr(strClaveIns))
            darIns = cmdIns.ExecuteReader()

            If ((darIns.HasRows) AndAlso (darIns.Read())) = True Then

                Try
                    ' Columns are read by position, with the unit at 38 and the factor at 37. Each
                    ' read has its own fallback.
                    strUem = darIns.GetString(38).Trim
                Catch ex As Exception
                    strUem = ""
                End Try

                Try
                    decFem = darIns.GetDecimal(37)
                Catch ex As Exception
                    decFem = 0
                End Try

                bolExisteIns = True

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)

        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()

        End Try

    End Sub


    Private Sub mnuIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIns.Click

        ' These module values are set before the dialog opens, and modClaveIns is read after the
        ' dialog closes.
        modTip = 1
        modStaRep = 0
        Dim frmConIns As New frmCom_ConsultaInsumos
        frmConIns.ShowDialog()

        ' An empty key means nothing was chosen, so focus returns to the item box and the fields
        ' are left as they were.
        If modClaveIns = "" Then
            txtIns.Focus()
            Exit Sub
        End If

        ' The first character of the chosen key goes to the type box and the rest to the item box.
        ' For example, A123 becomes A and 123.
        txtTip.Text = Mid(modClaveIns, 1, 1)
        txtIns.Text = Mid(modClaveIns, 2)


        strClaveIns = txtTip.Text + txtIns.Text

        txtGpo.Focus()

    End Sub

    Private Sub cmbCc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCc.SelectedIndexChanged

        ' While bLoad is set, a change of selection does not process the grid, so the grid is not
        ' recalculated during loading.
        If Not bLoad Then
            Procesa_grid()
            CalcularToolStripButton1.Enabled = True
        End If

    End Sub

    Private Sub Verificar_mRepEsp()

        'Determina el Tipo de Reporte Especial

        If chkEspPrvDocGpo.Checked Then
            mRepEsp = 1
        Else
            If chkEspGpoAlm.Checked Then
                mRepEsp = 2
            Else
                mRepEsp = 0
            End If
        End If

    End Sub

    Private Sub chkEspSel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEspPrvDocGpo.CheckedChanged

        If chkEspPrvDocGpo.Checked Then
            mRepEsp = 1
            ' Clearing the other box fires its handler. That handler sees the box unchecked and
            ' only recomputes mRepEsp, so the two boxes stay mutually exclusive.
            chkEspGpoAlm.Checked = False
        End If

        Verificar_mRepEsp()
        CalcularToolStripButton1.Enabled = True

    End Sub

    Private Sub chkEspGpo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEspGpoAlm.CheckedChanged

        If chkEspGpoAlm.Checked Then
            mRepEsp = 2
            chkEspPrvDocGpo.Checked = False
        End If

        Verificar_mRepEsp()

    End Sub

    Private Sub Cargar_Titulos()

        cnnBDOpeAlmRep.ConnectionString = modstrcnnBDOpe
        cnnBDOpeAlmRep.Open()

        For intJ = 1 To 16
            ' Pads the position to two digits. For example, 7 gets one leading zero and becomes
            ' "07", while 12 gets none.
            strJ = (StrDup(2 - Len(intJ.ToString), "0")) + intJ.ToString
            ' Reads the row for this position and returns its title in strTitRep. A missing row
            ' leaves the title empty.
            Leer_strAlmRep()

            Select Case intJ
                Case 1
                    mT01 = strTitRep
                Case 2
                    mT02 = strTitRep
                Case 3
                    mT03 = strTitRep
                Case 4
                    mT04 = strTitRep
                Case 5
                    mT05 = strTitRep
                Case 6
                    mT06 = strTitRep
                Case 7
                    mT07 = strTitRep
                Case 8
                    mT08 = strTitRep
                Case 9
                    mT09 = strTitRep
                Case 10
                    mT10 = strTitRep
                Case 11
                    mT11 = strTitRep
                Case 12
                    mT12 = strTitRep
                Case 13
                    mT13 = strTitRep
                Case 14
                    mT14 = strTitRep
                Case 15
                    mT15 = strTitRep
                Case 16
                    mT16 = strTitRep
            End Select

        Next

        cnnBDOpeAlmRep.Close()
        cnnBDOpeAlmRep.Dispose()

    End Sub

    Private Sub Leer_strAlmRep()

        'Lee los Almacenes existentes 

        Try

            ' All three results are cleared first, so positions with no OpeRep row produce empty
            ' text.
            bolExisteAlm = False
            strTitRep = ""
            strAlmRep = ""

            strAlm = "SELECT * FROM OpeRep WHERE OpeRep_Pos = @Pos"

            cmdAlm = New SqlCommand(strAlm, cnnBDOpeAlmRep)
            cmdAlm.Parameters.AddWithValue("@Pos", ParametroStr(strJ))
            dapAlm.SelectCommand = New SqlCommand(strAlm, cnnBDOpeAlmRep)
            dapAlm.SelectCommand.Parameters.AddWithValue("@Pos", ParametroStr(strJ))
            darAlm = cmdAlm.ExecuteReader()

            If ((darAlm.HasRows) AndAlso (darAlm.Read())) = True Then

                Try
                    ' The second column is the warehouse code and the third is the title, both
                    ' read by position.
                    strAlmRep = darAlm.GetString(1).Trim
                Catch ex As Exception
                    strAlmRep = ""
                End Try

                Try
                    strTitRep = darAlm.GetString(2).Trim
                Catch ex As Exception
                    strTitRep = ""
                End Try

                bolExisteAlm = True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)

        Finally
            cmdAlm.Dispose()
            dapAlm.Dispose()
            darAlm.Close()
        End Try

    End Sub

    Private Sub Exhibe_grid2()

        Try

            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            ' Builds one row per group with 16 warehouse columns and a total, all starting at
            ' zero, so that values can be filled in later.
            strCdx2 = "SELECT OpeGpo_Clave AS aIns, OpeGpo_Desc AS aDes, 0.0000 AS Alm01, 0.0000 AS Alm02, " _
                    + "0.0000 AS Alm03, 0.0000 AS Alm04, 0.0000 AS Alm05, 0.0000 AS Alm06, " _
                    + "0.0000 AS Alm07, 0.0000 AS Alm08, 0.0000 AS Alm09, 0.0000 AS Alm10, " _
                    + "0.0000 AS Alm11, 0.0000 AS Alm12, 0.0000 AS Alm13, 0.0000 AS Alm14, " _
                    + "0.0000 AS Alm15, 0.0000 AS Alm16, 0.0000 AS aTot " _
                    + "FROM OpeGpo"

            dapCdx2.SelectCommand = New SqlCommand(strCdx2, cnnBDOpe)

            dasCdx2 = New DataSet

            dapCdx2.Fill(dasCdx2, "tabCdx2")

            datCdx2 = dasCdx2.Tables("tabCdx2")

            If dasCdx2 IsNot Nothing Then

                davCdx2 = New DataView
                davCdx2 = dasCdx2.Tables("tabCdx2").DefaultView

                grdCdx2.DataSource = davCdx2

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dapCdx2.Dispose()
            dasCdx2.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

    Private Sub Exhibe_grid3()

        'Llena Registros 

        Dim bolSw As Boolean

        bolSw = True

        ' Dates become yyyyMMdd literals quoted by PreparaStr and compared with OpeDoc_Fec as
        ' text.
        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")

        strFilFecha = "(OpeDoc_Fec >= " + PreparaStr(strFecha1) + " AND OpeDoc_Fec <= " + PreparaStr(strFecha2) + ")"

        Try

            cnnBDOpeCdx3.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx3.Open()

            ' bolSw is always True, so the second Case runs when the detail box is checked.
            Select Case chkDet.Checked

                Case False

                    ' Without detail, documents of type C are grouped by date and type, giving one
                    ' row per day, ordered by date.
                    strCdx3 = "SELECT TOP (100) PERCENT OpeDoc_Fec AS aFec, ' ' AS aRef, '-' AS aFac, OpeDoc_Tip AS aTip, " _
                            + "0.00 AS a1, 0.00 AS a2, 0.00 AS a3, 0.00 AS a4, 0.00 AS a5 " _
                            + "FROM OpeDoc " _
                            + "GROUP BY OpeDoc_Fec, OpeDoc_Tip " _
                            + "HAVING OpeDoc_Tip = " + PreparaStr("C") + " AND " + strFilFecha + " " _
                            + "ORDER BY aFec"

                Case bolSw

                    ' With detail, rows are also split by concept, invoice and key, and no ORDER
                    ' BY is given.
                    strCdx3 = "SELECT TOP (100) PERCENT OpeDoc_Fec AS aFec, OpeDoc_Cve AS aCve, OpeDoc_Con AS aRef, OpeDoc_Fac AS aFac, OpeDoc_Tip AS aTip, " _
                    + "0.00 AS a1, 0.00 AS a2, 0.00 AS a3, 0.00 AS a4, 0.00 AS a5 " _
                    + "FROM OpeDoc " _
                    + "GROUP BY OpeDoc_Fec, OpeDoc_Tip, OpeDoc_Con, OpeDoc_Fac, OpeDoc_Cve " _
                    + "HAVING OpeDoc_Tip = " + PreparaStr("C") + " AND " + strFilFecha

            End Select

            dapCdx3.SelectCommand = New SqlCommand(strCdx3, cnnBDOpeCdx3)

            dasCdx3 = New DataSet

            dapCdx3.Fill(dasCdx3, "tabCdx3")

            datCdx3 = dasCdx3.Tables("tabCdx3")

            If dasCdx3 IsNot Nothing Then

                davCdx3 = New DataView
                davCdx3 = dasCdx3.Tables("tabCdx3").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            dapCdx3.Dispose()
            dasCdx3.Dispose()
            cnnBDOpeCdx3.Close()
            cnnBDOpeCdx3.Dispose()
        End Try

    End Sub

    Private Sub Cargar_Compras()

        'Carga el total de compras por grupo 

        'Leer Grupos y Crear Arreglo de Compras 

        Exhibe_grid2() 'Lee los Grupos

        ' Exhibe_grid2 runs first, and its group view sets both the loop length and the progress
        ' bar maximum.
        If davCdx2.Count > 0 Then

            intMax = davCdx2.Count

            Parametros_ProgressBar()

            strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
            strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")

            ' This filter uses the column name aFec, not OpeDoc_Fec, so it is meant for queries
            ' that expose the date under that alias.
            strFilFecha = "(aFec >= " + PreparaStr(strFecha1) + " AND aFec <= " + PreparaStr(strFecha2) + ")"

            ' Three connections stay open for the whole loop and are closed only after it ends.
            ' Calcular_Almacenes runs inside the loop while they are open.
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()

            cnnBDOpeAlmRep.ConnectionString = modstrcnnBDOpe
            cnnBDOpeAlmRep.Open()

            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            For intI = 0 To davCdx2.Count - 1

                PBar1.PerformStep()

                Try

                    dr4 = dasCdx2.Tables("tabCdx2").Rows(intI)

                    Try

                        ' strGpo and strDes are set for each group before Calcular_Almacenes is
                        ' called.
                        strGpo = dr4("aIns")
                        strDes = dr4("aDes")

                        ' When character 95 of modVecCom is "1", only groups whose description has
                        ' "*" at character 80 are processed. Otherwise every group is.
                        If Mid(modVecCom, 95, 1) = "1" Then

                            Try
                                ' Mid returns an empty string for a description shorter than 80
                                ' characters, so such groups are skipped when the filter is on.
                                strOk = Mid(strDes, 80, 1)
                            Catch ex As Exception
                                strOk = ""
                            End Try

                            If strOk = "*" Then
                                Calcular_Almacenes()
                            End If

                        Else

                            Calcular_Almacenes()

                        End If

                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString)

                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try

            Next

            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()

            cnnBDOpeAlmRep.Close()
            cnnBDOpeAlmRep.Dispose()

            cnnBDOpe.Close()
            cnnBDOpe.Dispose()

            PBar1.Visible = False

        End If


    End Sub


End Class
