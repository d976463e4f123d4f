' Fills the purchases query form's subtotal columns with SQL Server sums, split by supply type per
' date and by warehouse, and keeps the form's buttons and filters in step. Cargar_Compras3 builds
' the date filter strFilFecha, and Calcular_Almacenes later reuses it. Calcular_Almacenes and
' Asignar_decSub communicate through the shared fields intJ, decSub and dr4, so they must run in
' that order within one loop pass. Verifica_Version recreates a view and two stored procedures in
' the operations database, one statement per Actualiza_BDOpe call. The toolbar buttons run the
' same reload sequence, and the Calculate button stays disabled after use until chkAlm changes.
Imports System.Data.SqlClient

Partial Public Class frmCom_ConsultarCompras
    Inherits System.Windows.Forms.Form

    Private Sub Cargar_Compras3()
        'Para llenar los subtotales por clasificación (tipo de insumo)
        Dim bolN As Boolean

        bolN = True

        Exhibe_grid3()

        ' With no rows in davCdx3 nothing runs, and the connection is never opened.
        If davCdx3.Count > 0 Then

            intMax = davCdx3.Count
            Parametros_ProgressBar()

            ' Dates become eight-digit year-month-day text, so comparing them as strings gives the
            ' same order as comparing them as dates.
            strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
            strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")

            ' strFilFecha is a shared field; Calcular_Almacenes appends it to its warehouse query,
            ' so this must run before that method.
            strFilFecha = "(aFec >= " + PreparaStr(strFecha1) + " AND aFec <= " + PreparaStr(strFecha2) + ")"

            cnnBDSum.ConnectionString = modstrcnnBDOpe
            cnnBDSum.Open()

            For intI = 0 To davCdx3.Count - 1
                PBar1.PerformStep()
                datFecha = davCdx3(intI).Item("aFec")
                strFechaG = Format(datFecha.Date, "yyyyMMdd").ToString

                ' Each pass fills one of the five columns a1 to a5, with intJ 0 going to a1 and 4
                ' going to a5; a type code above 4 is never summed.
                For intJ = 0 To 4   'OJO: Debe de ser el máximo número de tipo de almacenes

                    ' bolN is always True, so Case Not bolN matches an unchecked box and gives a
                    ' sum by date and classification from vwCla, while Case bolN gives a sum by
                    ' movement key and type from vwClaTip.
                    Select Case chkDet.Checked
                        Case Not bolN
                            strSum = "SELECT SUM(aTot) from vwCla WHERE " + _
                            "aCla = " + PreparaStr(intJ.ToString) + " AND aFec = " + PreparaStr(strFechaG)
                            strRef = ""
                        Case bolN
                            'Ejecutar primero para verificar que no haya un string vacío
                            Try
                                ' Trim on a missing or null key throws; the catch turns that into
                                ' an empty key.
                                strCve = davCdx3(intI).Item("aCve").Trim
                            Catch ex As Exception
                                strCve = ""
                            End Try

                            If strCve = "" Then
                                'OJO: El 800-02-005 no tenía capturada una clave en el movimiento
                                strSum = CStr(0)

                            Else
                                strSum = "SELECT SUM(aTot) from vwClaTip WHERE " + _
                                         "aCve = " + PreparaStr(strCve) + " AND aTip = " + PreparaStr(intJ.ToString)
                            End If
                    End Select

                    cmdSum = New SqlCommand(strSum, cnnBDSum)
                    ' A null SUM (no matching rows) or any query failure stores 0, so every cell
                    ' gets a number.
                    Try
                        Dim ok As Object
                        ok = cmdSum.ExecuteScalar
                        If IsDBNull(ok) Then
                            decSub = 0
                        Else
                            decSub = ok
                        End If

                    Catch ex As Exception
                        decSub = 0
                    End Try

                    Select Case intJ
                        Case 0
                            davCdx3(intI).Item("a1") = decSub
                        Case 1
                            davCdx3(intI).Item("a2") = decSub
                        Case 2
                            davCdx3(intI).Item("a3") = decSub
                        Case 3
                            davCdx3(intI).Item("a4") = decSub
                        Case 4
                            davCdx3(intI).Item("a5") = decSub
                    End Select

                Next

            Next

            cnnBDSum.Close()
            cnnBDSum.Dispose()

            PBar1.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Each of warehouses 1 to 16 gets a column in dr4, and only warehouses that exist add to the
    ''' row total aTot.
    ''' </summary>
    Private Sub Calcular_Almacenes()
        'Para calcular los totales por almacén 
        decTot = 0  'Inicializar total
        ' intJ is the shared field that Asignar_decSub reads, so the loop variable also selects
        ' the target column.
        For intJ = 1 To 16
            ' Pads to two digits: for 1, Len is 1, so one "0" is added and the result is "01"; for
            ' 12, none is added and the result stays "12".
            strJ = StrDup(2 - Len(intJ.ToString), "0") + intJ.ToString  'Le agrega un 0 a la izquierda, principalmente para el almacén 01
            Leer_strAlmRep()
            strAlmX = strAlmRep
            Leer_Almacen()

            ' bolExisteAlm is read after Leer_Almacen runs; a missing warehouse still gets its
            ' column set, with 0.
            If bolExisteAlm Then

                strSum = "SELECT SUM(aExt) FROM vwMov WHERE " + _
                                "aGpo = " + PreparaStr(strGpo) + " AND " + _
                                "aAlo = " + PreparaStr(strAlmRep) + " AND " + _
                                "aTip = " + PreparaStr("C") + " AND " + _
                                strFilFecha

                ' Runs on cnnBDOpeCdxIns without opening it, so the caller must already have that
                ' connection open.
                cmdSum = New SqlCommand(strSum, cnnBDOpeCdxIns)
                Try
                    Dim ok As Object
                    ok = cmdSum.ExecuteScalar
                    If IsDBNull(ok) Then
                        decSub = 0
                    Else
                        decSub = ok
                    End If

                Catch ex As Exception
                    decSub = 0
                End Try
                ' For example, sums of 100 and 50 for two existing warehouses give a decTot of
                ' 150, and warehouses that don't exist add nothing.
                decTot += decSub
            Else
                decSub = 0
            End If
            Asignar_decSub()
        Next

        ' If aTot can't hold decTot, the catch tries to store 0 there instead.
        Try
            dr4.Item("aTot") = decTot
        Catch ex As Exception
            dr4.Item("aTot") = 0
        End Try

    End Sub

    ''' <summary>
    ''' Copies decSub into the AlmNN column of dr4 that matches intJ; values outside 1 to 16 change
    ''' nothing.
    ''' </summary>
    Private Sub Asignar_decSub()

        Select Case intJ
            Case 1
                dr4.Item("Alm01") = decSub
            Case 2
                dr4.Item("Alm02") = decSub
            Case 3
                dr4.Item("Alm03") = decSub
            Case 4
                dr4.Item("Alm04") = decSub
            Case 5
                dr4.Item("Alm05") = decSub
            Case 6
                dr4.Item("Alm06") = decSub
            Case 7
                dr4.Item("Alm07") = decSub
            Case 8
                dr4.Item("Alm08") = decSub
            Case 9
                dr4.Item("Alm09") = decSub
            Case 10
                dr4.Item("Alm10") = decSub
            Case 11
                dr4.Item("Alm11") = decSub
            Case 12
                dr4.Item("Alm12") = decSub
            Case 13
                dr4.Item("Alm13") = decSub
            Case 14
                dr4.Item("Alm14") = decSub
            Case 15
                dr4.Item("Alm15") = decSub
            Case 16
                dr4.Item("Alm16") = decSub
        End Select

    End Sub

    Private Sub chkAlm_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlm.CheckedChanged
        'Para actualizar la versión en la base de datos de Operación cuando el almacén ha cambiado 
        CalcularToolStripButton1.Enabled = True  'debe de estar aquí porque no funciona en el otro chk
    End Sub

    ''' <summary>
    ''' Each statement runs separately through the shared strVersion field, so a failure in one
    ''' doesn't stop the next.
    ''' </summary>
    Private Sub Verifica_Version()
        strVersion = "DROP VIEW vwCla"
        ' If vwCla does not exist the drop fails, and Actualiza_BDOpe only beeps and records
        ' bolError before the create runs.
        Actualiza_BDOpe()

        ' The view sums quantity times unit price per date, supply type and document type, and
        ' keeps only type "C" documents.
        strVersion = "CREATE VIEW vwCla" + _
        " AS SELECT Top (100) PERCENT" + _
        " OpeDoc.OpeDoc_Fec AS aFec, OpeIns.OpeIns_Tip AS aCla," + _
        " SUM(OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni) AS aTot," + _
        " OpeDoc.OpeDoc_Tip AS aTip" + _
        " FROM OpeMov INNER JOIN" + _
        " OpeDoc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve INNER JOIN" + _
        " OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve" + _
        " GROUP BY OpeIns.OpeIns_Tip, OpeDoc.OpeDoc_Tip, OpeDoc.OpeDoc_Fec" + _
        " HAVING OpeDoc.OpeDoc_Tip = " + PreparaStr("C") + _
        "ORDER BY aTot DESC"

        Actualiza_BDOpe()

        ' Per-day summary for one warehouse and up to two document types: the count of distinct
        ' invoices, the subtotal, the IVA, and aTot as subtotal plus IVA. If the procedure already
        ' exists, the create fails and only bolError records it.
        strVersion = "CREATE PROCEDURE [dbo].[sp_ComFecResAlm] @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Alm as varchar(3), @Tip1 as varchar(1), @Tip2 as varchar(1) AS SELECT    dbo.OpeDoc.OpeDoc_Fec AS aFec, COUNT(DISTINCT dbo.OpeDoc.OpeDoc_Fac) AS aFac, SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, dbo.OpeDoc.OpeDoc_Tip, dbo.OpeDoc.OpeDoc_Alo " & _
        "INTO      #vwResFec FROM      dbo.OpeMov INNER JOIN dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve WHERE    (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal) and dbo.OpeDoc.OpeDoc_Alo = @Alm GROUP BY  dbo.OpeDoc.OpeDoc_Fec, dbo.OpeDoc.OpeDoc_Tip, dbo.OpeDoc.OpeDoc_Alo HAVING   (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip =@Tip2) SELECT   #vwResFec.aFec, #vwResFec.aFac, #vwResFec.aSub, #vwResFec.aIva, #vwResFec.aSub + #vwResFec.aIva AS aTot FROM     #vwResFec ORDER BY #vwResFec.aFec"

        Actualiza_BDOpe()

        ' Per-invoice version of the same summary, with the document number, name and movement
        ' count, ordered by invoice.
        strVersion = "CREATE PROCEDURE [dbo].[sp_ComFacResAlm] @FechaInicio as varchar(8), @FechaFinal as varchar(8), @Alm as varchar(3), @Tip1 as varchar(1), @Tip2 as varchar(1) AS SELECT    dbo.OpeDoc.OpeDoc_Fac AS aFac, dbo.OpeDoc.OpeDoc_Fec AS aFec, dbo.OpeDoc.OpeDoc_Num AS aNum, dbo.OpeDoc.OpeDoc_Nom AS aNom, COUNT(dbo.OpeMov.OpeMov_Ins) AS aIns, dbo.OpeDoc.OpeDoc_Tip AS aTip, SUM(dbo.OpeMov.OpeMov_Can * dbo.OpeMov.OpeMov_Uni) AS aSub, SUM(dbo.OpeMov.OpeMov_Iva) AS aIva, dbo.OpeDoc.OpeDoc_Alo " & _
        "INTO      #vwResFac FROM      dbo.OpeMov INNER JOIN dbo.OpeDoc ON dbo.OpeMov.OpeMov_Cve = dbo.OpeDoc.OpeDoc_Cve WHERE    (dbo.OpeDoc.OpeDoc_Fec >= @FechaInicio) and (dbo.OpeDoc.OpeDoc_Fec <= @FechaFinal)  and dbo.OpeDoc.OpeDoc_Alo = @Alm GROUP BY dbo.OpeDoc.OpeDoc_Nom, dbo.OpeDoc.OpeDoc_Tip, dbo.OpeDoc.OpeDoc_Fac, dbo.OpeDoc.OpeDoc_Num, dbo.OpeDoc.OpeDoc_Fec, dbo.OpeDoc.OpeDoc_Alo HAVING  (dbo.OpeDoc.OpeDoc_Tip = @Tip1) or (dbo.OpeDoc.OpeDoc_Tip =@Tip2) SELECT   aFac, aFec, aNum, aNom, aIns, aSub, aIva, aSub + aIva AS aTot FROM     #vwResFac ORDER BY #vwResFac.aFac"

        Actualiza_BDOpe()
    End Sub

    ''' <summary>
    ''' Opens a fresh connection for each statement and disposes of it afterwards; errors are not
    ''' raised, and callers can only check bolError.
    ''' </summary>
    Private Sub Actualiza_BDOpe()
        'Para hacer actualización en la base de datos de Operación que hace el query de Resumen por almacén más rápido
        Try
            ' The connection string is set again on every call because the Finally block disposes
            ' of cnnBDOpe.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdVersion = New SqlCommand(strVersion, cnnBDOpe)
            dapVersion.InsertCommand = New SqlCommand(strVersion, cnnBDOpe)
            cmdVersion.ExecuteNonQuery()
            bolError = False 'No hubo error
        Catch ex As Exception
            Beep()
            bolError = True 'Hubo error
        Finally
            dapVersion.Dispose()
            cmdVersion.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

    Private Sub chkRes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRes.CheckedChanged
        Dim bolN As Boolean

        bolN = True

        ' Only reports 11 and 13 tie txtAlo to the summary checkbox; other values of modRep leave
        ' it alone.
        Select Case modRep

            Case 11, 13
                ' Cuando se usa "Alm" hay que quitar el txtAlo.Text

                Select Case chkRes.Checked
                    ' As in Cargar_Compras3, Not bolN matches an unchecked box; checking it clears
                    ' and locks the warehouse text box.
                    Case Not bolN
                        txtAlo.Enabled = True
                    Case bolN
                        txtAlo.Text = ""
                        txtAlo.Enabled = False
                End Select
        End Select
    End Sub

    Private Sub chkClaFec_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkClaFec.CheckedChanged

        Dim bolS As Boolean

        bolS = True

        ' The detail option is shown only while classification by date is checked.
        Select Case chkClaFec.Checked
            Case Not bolS
                chkDet.Visible = False
            Case bolS
                chkDet.Visible = True
        End Select

    End Sub

    Private Sub NuevoToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor

        ' Filters are reset before the grid is shown and the subtotals loaded, so the results
        ' reflect the current filter values.
        Inicializar_filtros()
        Exhibe_grid()
        Carga_Subtotal()
        Procesa_grid()

        Cursor.Current = Cursors.Default
    End Sub

    Private Sub InsertarToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        ' If Asigna_campos throws, Close is skipped and the error is ignored, so the form stays
        ' open with nothing reported.
        Try
            Asigna_campos()
            Me.Close()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub CalcularToolStripButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CalcularToolStripButton1.Click

        Cursor.Current = Cursors.WaitCursor

        Inicializar_filtros()
        Exhibe_grid()
        Carga_Subtotal()
        Procesa_grid()
        ' Disabled after a run so the same calculation isn't repeated until chkAlm changes.
        CalcularToolStripButton1.Enabled = False

        Cursor.Current = Cursors.Default
    End Sub


End Class
