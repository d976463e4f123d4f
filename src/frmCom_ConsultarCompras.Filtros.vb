' Loads documents whose aTip is "C" into the DataView davCdx bound to grdCdx, then narrows and
' totals them. Exhibe_grid must run first, because every other routine here reads davCdx or its
' table. Filter text is rebuilt from the form controls each time in shared fields (strFil*,
' strFiltro). Ejecuta_Filtro applies that text to the view, while Asigna_Filtro2 only leaves
' SQL-style text in strFiltro. Carga_Subtotal and Cargar_Grupos fill the aSub/aTot placeholder
' columns with sums of aExt from vwMov per document key, and the Leer_* routines load query
' results or look up a code typed in a text box.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class frmCom_ConsultarCompras
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Rebuilds the grid filter from the controls and applies it to davCdx, so the visible rows and
    ''' the count label always reflect the current control values.
    ''' </summary>
    Private Sub Ejecuta_Filtro()
        ' Index 0 leaves strCc empty, which means no aCc clause is added below. Index 1 filters on
        ' "0" and index 2 on "1". Any other index keeps whatever strCc held from the previous
        ' call.
        Select Case cmbCc.SelectedIndex
            Case Is = 0
                strCc = ""
            Case Is = 1
                strCc = "0"
            Case Is = 2
                strCc = "1"
        End Select

        strTip = "C"
        ' DataView filters use * as the LIKE wildcard. Single quotes in the typed name are doubled
        ' so they stay inside the literal, so typing ab gives (aNom LIKE '*ab*').
        strFilNombre = "(aNom LIKE " & "'*" & Replace(txtNombre.Text, "'", "''") & "*')"
        strFilTip = "(aTip = " & PreparaStr(strTip) & ")"
        strFilCc = "(aCc = " & PreparaStr(strCc) & ")"
        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")
        strFilFecha = "(aFec >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & " AND aFec <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString) & ")"
        ' Val takes the leading number of txtSel, so "3" or "3x" both give position 3. The clause
        ' keeps rows whose aSel has the character 1 at that 1-based position. For example, aSel
        ' "0010" with position 3 matches, and with position 2 it does not.
        strFilSel = "(SUBSTRING(aSel," & Val(txtSel.Text) & ",1) = " & PreparaStr(1) & ")"
        strFilAlo = "(aAlo = " & PreparaStr(txtAlo.Text) & ")"
        strFilGpo = "(aGpo = " & PreparaStr(txtGpo.Text) & ")"
        strFiltro = ""

        If txtNombre.Text <> "" Then
            strFiltro = strFilNombre
        End If

        ' The type clause is always appended, so strFiltro is never empty after this step and the
        ' empty-string branches below are not reached as the code stands.
        If strFiltro = "" Then
            strFiltro = strFilTip
        Else
            strFiltro = strFiltro & " AND " & strFilTip
        End If

        ' Location, aSel position and aGpo clauses are added only when their text box has text,
        ' always in this order and joined with AND.
        If txtAlo.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilAlo
            Else
                strFiltro = strFiltro & " AND " & strFilAlo
            End If
        End If
        If txtSel.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilSel
            Else
                strFiltro = strFiltro & " AND " & strFilSel
            End If
        End If
        If txtGpo.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilGpo
            Else
                strFiltro = strFiltro & " AND " & strFilGpo
            End If
        End If

        ' With cmbCc at index 0 strCc is empty, so rows of every aCc value pass.
        If strCc <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilCc
            Else
                strFiltro = strFiltro & " AND " & strFilCc
            End If
        End If

        ' The date range is always the last clause. With only a name given, the result reads name
        ' AND type AND date range.
        If strFiltro = "" Then
            strFiltro = strFilFecha
        Else
            strFiltro = strFiltro & " AND " & strFilFecha
        End If

        ' Setting RowFilter re-evaluates the view at once, so davCdx.Count is already the filtered
        ' count. The text is also kept in modStrFiltro for use outside this method.
        davCdx.RowFilter = strFiltro
        lblNumFac.Text = davCdx.Count.ToString
        modStrFiltro = strFiltro

    End Sub
    ''' <summary>
    ''' Builds the same clause set, in the same order, as Ejecuta_Filtro, but only leaves the result
    ''' in strFiltro. It does not touch davCdx or the count label.
    ''' </summary>
    Private Sub Asigna_Filtro2()
        Select Case cmbCc.SelectedIndex
            Case Is = 0
                strCc = ""
            Case Is = 1
                strCc = "0"
            Case Is = 2
                strCc = "1"
        End Select

        strTip = "C"
        ' This version is SQL for vwDoc: LIKE takes % (not *) and, like the grid filter, matches the
        ' name anywhere. It compares aFec against yyyyMMdd strings, while Ejecuta_Filtro uses the
        ' short date format.
        strFilNombre = "(aNom LIKE " & PreparaStr("%" & txtNombre.Text & "%") & ")"
        strFilTip = "(aTip = " & PreparaStr(strTip) & ")"
        strFilCc = "(aCc = " & PreparaStr(strCc) & ")"
        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")
        strFilFecha = "(aFec >= " & PreparaStr(strFecha1) & " AND aFec <= " & PreparaStr(strFecha2) & ")"
        strFilSel = "(SUBSTRING(aSel," & Val(txtSel.Text) & ",1) = " & PreparaStr(1) & ")"
        strFilAlo = "(aAlo = " & PreparaStr(txtAlo.Text) & ")"
        strFilGpo = "(aGpo = " & PreparaStr(txtGpo.Text) & ")"
        strFiltro = ""

        If txtNombre.Text <> "" Then
            strFiltro = strFilNombre
        End If

        If strFiltro = "" Then
            strFiltro = strFilTip
        Else
            strFiltro = strFiltro & " AND " & strFilTip
        End If

        If txtAlo.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilAlo
            Else
                strFiltro = strFiltro & " AND " & strFilAlo
            End If
        End If
        If txtSel.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilSel
            Else
                strFiltro = strFiltro & " AND " & strFilSel
            End If
        End If
        If txtGpo.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilGpo
            Else
                strFiltro = strFiltro & " AND " & strFilGpo
            End If
        End If

        If strCc <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilCc
            Else
                strFiltro = strFiltro & " AND " & strFilCc
            End If
        End If

        If strFiltro = "" Then
            strFiltro = strFilFecha
        Else
            strFiltro = strFiltro & " AND " & strFilFecha
        End If


    End Sub
    ''' <summary>
    ''' Takes the trimmed aCve of the grid's current row into modClave. The grid is bound to davCdx,
    ''' so the row index refers to the view's filtered and sorted order.
    ''' </summary>
    Private Sub Asigna_campos()
        modClave = davCdx(grdCdx.CurrentRowIndex).Item("aCve").ToString.Trim
    End Sub
    Private Sub Tool_tips()
        ' Chr(13) splits the tip into two lines.
        ToolTip1.SetToolTip(grdCdx, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")
    End Sub
    ''' <summary>
    ''' For each row, stores four per-key sums of aExt in aS01 to aS04, the remainder in aS05, and
    ''' the overall sum in aSub and aTot, using one connection opened for the whole loop.
    ''' </summary>
    Private Sub Cargar_Grupos()
        cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
        cnnBDOpeCdxIns.Open()
        intMax = davCdx.Count
        Call Parametros_ProgressBar()
        For intI = 0 To davCdx.Count - 1
            PBar1.PerformStep()
            ' The loop count comes from the view, but each row is taken by position from the
            ' underlying table, so with a filter active the rows updated are the first N table
            ' rows.
            dr1 = dasCdx.Tables("tabCdx").Rows.Item(intI)
            ' If aCve cannot be read, strClave keeps the previous row's key and the sums below use
            ' that key.
            Try
                strClave = dr1.Item("aCve").Trim
            Catch ex As Exception

            End Try
            ' Each pass sums aExt for this document and one of the four keys held in strGpoEsp(1)
            ' to strGpoEsp(4).
            For intJ = 1 To 4
                Select Case intJ
                    Case Is = 1
                        strGpo = strGpoEsp(1)
                    Case Is = 2
                        strGpo = strGpoEsp(2)
                    Case Is = 3
                        strGpo = strGpoEsp(3)
                    Case Is = 4
                        strGpo = strGpoEsp(4)
                End Select
                strSum = "SELECT SUM(aExt) FROM vwMov WHERE aCve = " & PreparaStr(strClave) & " AND aGpo = " & PreparaStr(strGpo)
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDOpeCdxIns)
                Dim objImp As Object
                Try
                    objImp = cmdSum.ExecuteScalar
                    ' SUM over no matching rows returns DBNull, which becomes 0, and any query
                    ' error also gives 0, so the column is always written.
                    If IsDBNull(objImp) Then
                        decSub = 0.0
                    Else
                        decSub = objImp
                    End If
                Catch ex As Exception
                    decSub = 0.0
                End Try
                Select Case intJ
                    Case Is = 1
                        dr1.Item("aS01") = decSub
                    Case Is = 2
                        dr1.Item("aS02") = decSub
                    Case Is = 3
                        dr1.Item("aS03") = decSub
                    Case Is = 4
                        dr1.Item("aS04") = decSub
                End Select
            Next
            strSum = "SELECT SUM(aExt) FROM vwMov WHERE aCve = " & PreparaStr(strClave)
            cmdSum = New SqlClient.SqlCommand(strSum, cnnBDOpeCdxIns)
            Dim objImp2 As Object
            Try
                objImp2 = cmdSum.ExecuteScalar
                If IsDBNull(objImp2) Then
                    decSub = 0.0
                Else
                    decSub = objImp2
                End If
            Catch ex As Exception
                decSub = 0.0
            End Try
            ' aS05 holds whatever the four keys do not cover. For example, a total of 1000 with
            ' 200, 300, 0 and 100 gives 400.
            dr1.Item("aS05") = decSub - (dr1.Item("aS01") + dr1.Item("aS02") + dr1.Item("aS03") + dr1.Item("aS04"))
            Try
                Try
                    ' An unreadable aIva, such as DBNull, counts as 0 and is written back as 0.
                    decIvaIns = dr1.Item("aIva")
                Catch ex As Exception
                    decIvaIns = 0
                End Try
                strSum = "SELECT SUM(aExt) FROM vwMov WHERE aCve = " & PreparaStr(strClave)
                cmdSum = New SqlClient.SqlCommand(strSum, cnnBDOpeCdxIns)
                Dim objImp3 As Object
                Try
                    objImp3 = cmdSum.ExecuteScalar
                    If IsDBNull(objImp3) Then
                        decSub = 0.0
                    Else
                        decSub = objImp3
                    End If
                Catch ex As Exception
                    decSub = 0.0
                End Try
                dr1.Item("aSub") = decSub
                dr1.Item("aIva") = decIvaIns
                ' For example, aSub 1000 and aIva 160 give aTot 1160. Any failure in this block
                ' leaves the row's aSub, aIva and aTot as they were.
                dr1.Item("aTot") = decSub + decIvaIns
            Catch ex As Exception

            End Try
        Next
        PBar1.Visible = False
        cnnBDOpeCdxIns.Close()
        cnnBDOpeCdxIns.Dispose()
    End Sub
    ''' <summary>
    ''' Works through davCdx itself, so only rows passing the current filter get totals. The
    ''' connection is opened only when the view has rows.
    ''' </summary>
    Private Sub Carga_Subtotal()
        If davCdx.Count > 0 Then
            intMax = davCdx.Count
            Call Parametros_ProgressBar()
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            For intI = 0 To davCdx.Count - 1
                PBar1.PerformStep()
                Try
                    Try
                        strClave = davCdx(intI).Item("aCve").ToString.Trim
                        ' Each tax value goes through its text, so DBNull (empty text) or
                        ' non-numeric text fails the conversion to the decimal field and is taken
                        ' as 0.
                        Try
                            decIvaIns = davCdx(intI).Item("aIva").ToString.Trim
                        Catch ex As Exception
                            decIvaIns = 0
                        End Try
                        Try
                            decIeps = davCdx(intI).Item("aIes").ToString.Trim
                        Catch ex As Exception
                            decIeps = 0
                        End Try
                        Try
                            decRetIsr = davCdx(intI).Item("aRetIsr").ToString.Trim
                        Catch ex As Exception
                            decRetIsr = 0
                        End Try
                        Try
                            decRetIva = davCdx(intI).Item("aRetIva").ToString.Trim
                        Catch ex As Exception
                            decRetIva = 0
                        End Try
                        strSum = "SELECT SUM(aExt) FROM vwMov WHERE aCve = " & PreparaStr(strClave)
                        cmdSum = New SqlClient.SqlCommand(strSum, cnnBDOpeCdxIns)
                        Dim objImp As Object
                        Try
                            objImp = cmdSum.ExecuteScalar
                            If IsDBNull(objImp) Then
                                decSub = 0.0
                            Else
                                decSub = objImp
                            End If
                        Catch ex As Exception
                            decSub = 0.0
                        End Try
                        davCdx(intI).Item("aSub") = decSub
                        davCdx(intI).Item("aIva") = decIvaIns
                        davCdx(intI).Item("aIes") = decIeps
                        davCdx(intI).Item("aRetIsr") = decRetIsr
                        ' aTot is aSub + aIva + aIes − aRetIsr − aRetIva. For example, 1000 + 160
                        ' + 0 − 100 − 106.67 gives 953.33.
                        davCdx(intI).Item("aTot") = decSub + decIvaIns + decIeps - decRetIsr - decRetIva
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
            PBar1.Visible = False
        End If

        ' The button is disabled after every run, even when the view was empty.
        CalcularToolStripButton1.Enabled = False
        lblNumFac.Text = davCdx.Count.ToString
    End Sub
    ''' <summary>
    ''' Loads the document list, creates davCdx from the table's default view and binds it to the
    ''' grid. The label is updated after the Finally block runs.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' modRep 0 uses the explicit join, and any other value reads vwDoc. Both select only
            ' type "C" documents, ordered by date, aNum and then aFac.
            Select Case modRep
                Case Is = 0
                    ' aSub and aTot arrive as 0.00 placeholders, which Carga_Subtotal and
                    ' Cargar_Grupos later overwrite.
                    strCdx = "SELECT OpeDoc.OpeDoc_Cve AS aCve, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Fac AS aFac, OpeDoc.OpeDoc_Nom AS aNom, " & _
                                   "OpeDoc.OpeDoc_Alo AS aAlo, OpeDoc.OpeDoc_Ald AS aAld, OpeDoc.OpeDoc_Fec AS aFec, OpeDoc.OpeDoc_Dsc AS aDsc, OpeDoc.OpeDoc_Tca AS aTca, " & _
                                   "OpeDoc.OpeDoc_Ies AS aIes, OpeDoc.OpeDoc_Iva AS aIva, OpeDoc.OpeDoc_Mon AS aMon, OpeDoc.OpeDoc_Ped AS aPed, OpeDoc.OpeDoc_Fei AS aFei, " & _
                                   "OpeDoc.OpeDoc_Adu AS aAdu, 0.00 AS aSub, 0.00 AS aTot, OpeDoc.OpeDoc_Tiv AS aTiv, OpePrv.OpePrv_Gpo AS aGpo, OpePrv.OpePrv_Sel AS aSel, " & _
                                   "OpeDoc.OpeDoc_Pol AS aPol, OpePrv.OpePrv_Cta AS aCta, OpePrv.OpePrv_CtaNom AS aNoc, OpeDoc.OpeDoc_Hoj AS aHoj, OpeDoc.OpeDoc_Ord AS aOrd, " & _
                                   "OpeDoc.OpeDoc_Age AS aAge, OpeDoc.OpeDoc_Cc AS aCc, OpeAge.OpeAge_Nom AS aNag, OpeAlm.OpeAlm_Desc AS aNalm " & _
                                   "FROM OpeDoc INNER JOIN OpeAlm ON OpeDoc.OpeDoc_Alo = OpeAlm.OpeAlm_Clave LEFT OUTER JOIN " & _
                                   "OpeAge ON OpeDoc.OpeDoc_Age = OpeAge.OpeAge_Cve LEFT OUTER JOIN " & _
                                   "OpePrv ON OpeDoc.OpeDoc_Num = OpePrv.OpePrv_Cve " & _
                                   "WHERE  OpeDoc.OpeDoc_Tip = " & PreparaStr("C") & _
                                   "ORDER BY OpeDoc.OpeDoc_Fec, OpeDoc.OpeDoc_Num, OpeDoc.OpeDoc_Fac"
                Case Else
                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("C") & " ORDER BY aFec, aNum, aFac"
            End Select
            dapCdx.SelectCommand = New SqlClient.SqlCommand(strCdx, cnnBDOpe)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
                ' Sin renglón nuevo: bajo Mono una rejilla de sólo lectura vacía truena al recibir el foco.
                davCdx.AllowNew = False
                grdCdx.DataSource = davCdx
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and failure alike, so the connection is closed after every load.
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
        lblNumFac.Text = davCdx.Count.ToString
    End Sub
    ''' <summary>
    ''' Fills davCdxIns from the query text in strCdxIns, which the caller must set first. Errors
    ''' are shown in a message box and leave the view from the last successful load.
    ''' </summary>
    Private Sub Leer_Cdx()
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            dapCdxIns.SelectCommand = New SqlClient.SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tblCdxIns")
            datCdxIns = dasCdxIns.Tables("tblCdxIns")
            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same load as Leer_Cdx, for strCdxIns2 into davCdxIns2, on its own connection.
    ''' </summary>
    Private Sub Leer_Cdx2()
        Try
            cnnBDOpeCdxIns2.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns2.Open()
            dapCdxIns2.SelectCommand = New SqlClient.SqlCommand(strCdxIns2, cnnBDOpeCdxIns2)
            dasCdxIns2 = New DataSet
            dapCdxIns2.Fill(dasCdxIns2, "tblCdxIns2")
            datCdxIns2 = dasCdxIns2.Tables("tblCdxIns2")
            If Not dasCdxIns2 Is Nothing Then
                davCdxIns2 = New DataView
                davCdxIns2 = dasCdxIns2.Tables("tblCdxIns2").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdxIns2.Dispose()
            dasCdxIns2.Dispose()
            cnnBDOpeCdxIns2.Close()
            cnnBDOpeCdxIns2.Dispose()
        End Try
    End Sub
    Private Sub Leer_Mov()
        Try
            ' Neither opens nor closes cnnBDOpeLeerMov itself. DataAdapter.Fill opens a closed
            ' connection and closes it afterwards, and leaves an already open one open.
            dapMov.SelectCommand = New SqlClient.SqlCommand(strMov, cnnBDOpeLeerMov)
            dasMov = New DataSet
            dapMov.Fill(dasMov, "tblMov")
            datMov = dasMov.Tables("tblMov")
            If Not dasMov Is Nothing Then
                davMov = New DataView
                davMov = dasMov.Tables("tblMov").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapMov.Dispose()
            dasMov.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' bolExisteGpo becomes True only when OpeGpo has a row for the code in txtGpo. strGpoDes then
    ''' holds that row's second column.
    ''' </summary>
    Private Sub Leer_Gpo()
        bolExisteGpo = False
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strGpo = "SELECT * FROM OpeGpo WHERE OpeGpo_Clave = " & PreparaStr(txtGpo.Text) & ""
            cmdGpo = New SqlClient.SqlCommand(strGpo, cnnBDOpe)
            dapGpo.SelectCommand = New SqlClient.SqlCommand(strGpo, cnnBDOpe)
            darGpo = cmdGpo.ExecuteReader()
            If darGpo.HasRows Then
                If darGpo.Read() Then
                    Try
                        ' A null or non-string second column gives an empty description but still
                        ' counts as found.
                        strGpoDes = darGpo.GetString(1).Trim
                    Catch ex As Exception
                        strGpoDes = ""
                    End Try
                    bolExisteGpo = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdGpo.Dispose()
            dapGpo.Dispose()
            If Not darGpo Is Nothing Then darGpo.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the code in txtSel in OpeSel and puts the second column of the first row in
    ''' strSelDes.
    ''' </summary>
    Private Sub Leer_Sel()
        bolExisteSel = False
        Try
            cnnBDOpeSel.ConnectionString = modstrcnnBDOpe
            cnnBDOpeSel.Open()
            strSel = "SELECT * FROM OpeSel WHERE OpeSel_Clave = " & PreparaStr(txtSel.Text) & ""
            cmdSel = New SqlClient.SqlCommand(strSel, cnnBDOpeSel)
            dapSel.SelectCommand = New SqlClient.SqlCommand(strSel, cnnBDOpeSel)
            darSel = cmdSel.ExecuteReader()
            ' bolExisteSel is set whenever the query returns any row. strSelDes is empty when that
            ' column is null or not a string.
            If darSel.HasRows Then
                If darSel.Read Then
                    Try
                        strSelDes = darSel.GetString(1).Trim
                    Catch ex As Exception
                        strSelDes = ""
                    End Try
                End If
                bolExisteSel = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdSel.Dispose()
            dapSel.Dispose()
            If Not darSel Is Nothing Then darSel.Close()
            cnnBDOpeSel.Close()
            cnnBDOpeSel.Dispose()
        End Try
    End Sub
End Class
