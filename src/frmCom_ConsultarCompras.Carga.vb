' Drives the purchases report window: the load handler adapts the window to the report code in
' modRep, and the remaining routines read titles, audit invoice VAT and begin a group and
' warehouse report. The audit writes a text file through file number 1. Grabar_ErrorPed appends to
' that same open file, and Exhibe_reporte opens the finished file in Notepad. Most values pass
' between routines through form-level fields rather than parameters, so the order of the calls
' matters.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Math
Imports System.Text

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmCom_ConsultarCompras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the load steps in a fixed order: combo and filters first, then the grid, optional
    ''' subtotals, the grid processing and tooltips, and only then the changes that depend on the
    ''' report code. bLoad is True only while Inicializar_filtros runs and is back to False before
    ''' the grid is shown.
    ''' </summary>
    Private Sub frmCom_ConsultarCompras_Load( _
            ByVal sender As System.Object, _
            ByVal e As System.EventArgs) _
            Handles MyBase.Load
        ' Picks the Program Files folder that Exhibe_reporte later joins with strDirUti to find
        ' notepad.exe. On an AMD64 process it uses the x86 folder; on any other value, or when the
        ' variable is missing, it uses the plain programfiles variable.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If

        ' Both keys start empty each time the window loads, so no key from an earlier session
        ' carries into the new filters.
        modClaveIns = ""
        modClave = ""

        Cargar_CmbTip()
        bLoad = True
        Inicializar_filtros()
        bLoad = False
        Exhibe_grid()
        ' Subtotals are loaded only when character 55 of modVecCom is "1". The wait cursor covers
        ' that load only.
        If Mid(modVecCom, 55, 1) = "1" Then
            Cursor.Current = Cursors.WaitCursor
            Carga_Subtotal()
            Cursor.Current = Cursors.Default
        End If
        Procesa_grid()
        Tool_tips()
        ' Sort, group and selection descriptions start empty; later grouping or selection choices
        ' fill them.
        modStrSort = ""
        strGpoDes = ""
        strSelDes = ""
        modNomGpo = ""
        ' When modStaRep is 1 the Insert button stays disabled for the whole session.
        If modStaRep = 1 Then
            InsertarToolStripButton.Enabled = False
        End If
        ' Dg is the grid's first table style, so each case below can switch column-header sorting.
        ' Only report 10 turns it on.
        Dg = grdCdx.TableStyles(0)
        ' Each report code sets the window title and shows or hides the option frames for that
        ' report. A code without a case here keeps the title and frame visibility set in the
        ' designer.
        Select Case modRep
            Case 10
                Me.Text = "Sistema de Compras - Imprimir Facturas de Compra por Importe"
                Dg.AllowSorting = True
                fraOrd.Visible = False
                fraOrd2.Visible = False
                fraRes.Visible = False
                FraGpoSel.Visible = False
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                fraAlm.Visible = True
                fraCc.Visible = True
                GroupBox3.Visible = False
            Case 11
                Me.Text = "Sistema de Compras - Imprimir Facturas de Compra por Proveedor"
                ' For report 11 the special-report frame and its two check boxes appear only when
                ' character 92 of modVecCom is "1".
                If Mid(modVecCom, 92, 1) = "1" Then
                    fraRepEsp.Visible = True
                    chkEspPrvDocGpo.Visible = True
                    chkEspGpoAlm.Visible = True
                Else
                    fraRepEsp.Visible = False
                End If
                Dg.AllowSorting = False
                fraOrd.Visible = True
                fraOrd2.Visible = False
                fraSel.Visible = True
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
                ToolTip1.SetToolTip(txtGpo, "Clic derecho para consultar grupos." & Chr(13) & "Grupo de proveedores.")
                ToolTip1.SetToolTip(txtSel, "Clic derecho para consultar selecciones." & Chr(13) & "Selección de proveedores.")
                GroupBox3.Visible = False
            Case 12
                Me.Text = "Sistema de Compras - Imprimir Facturas de Compra por Fecha"
                Dg.AllowSorting = False
                fraOrd.Visible = False
                fraOrd2.Visible = False
                FraGpoSel.Visible = False
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
                GroupBox3.Visible = False
            Case 13
                Me.Text = "Sistema de Compras - Imprimir Facturas de Compra por Insumo"
                Dg.AllowSorting = False
                fraOrd.Visible = True
                fraOrd2.Visible = False
                fraSel.Visible = True
                fraTip.Visible = False
                fraUpc.Visible = False
                fraIns.Visible = True
                ToolTip1.SetToolTip(grdCdx, "")
                ToolTip1.SetToolTip(txtGpo, "Clic derecho para consultar grupos." & Chr(13) & "Grupos de insumos.")
                GroupBox3.Visible = False
            Case 14
                Me.Text = "Sistema de Compras - Imprimir Facturas de Compra por Factura"
                Dg.AllowSorting = False
                fraOrd.Visible = False
                fraOrd2.Visible = False
                fraSel.Visible = False
                FraGpoSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                fraRes.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
                fraIva.Visible = True
                AuditarToolStripButton1.Visible = True
                GroupBox3.Visible = False
            Case 20
                Me.Text = "Sistema de Compras - Imprimir Proveedores por Insumo"
                Dg.AllowSorting = False
                fraOrd.Visible = True
                fraSel.Visible = True
                fraOrd2.Visible = False
                fraRes.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                fraNombre.Visible = False
                GroupBox2.Visible = False
                GroupBox3.Visible = False
            Case 21
                Me.Text = "Sistema de Compras - Imprimir Insumos por Proveedor"
                Dg.AllowSorting = False
                fraOrd.Visible = True
                fraOrd2.Visible = False
                fraRes.Visible = False
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                fraNombre.Visible = False
                GroupBox2.Visible = False
                GroupBox3.Visible = False
            Case 22
                Me.Text = "Sistema de Compras - Imprimir Compras por Grupo"
                Dg.AllowSorting = False
                fraRes.Visible = False
                FraGpoSel.Visible = False
                fraNombre.Visible = False
                fraOrd.Visible = False
                fraOrd2.Visible = True
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
                GroupBox2.Visible = False
                GroupBox3.Visible = False
                chkImpuestos.Visible = True
            Case 23
                Me.Text = "Sistema de Compras - Imprimir Compras por Tipo"
                Dg.AllowSorting = False
                fraRes.Visible = False
                FraGpoSel.Visible = False
                fraNombre.Visible = False
                fraOrd.Visible = False
                fraOrd2.Visible = True
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
                GroupBox2.Visible = False
                GroupBox3.Visible = True
            Case 24
                Me.Text = "Sistema de Compras - Imprimir Cambios en Costos"
                Dg.AllowSorting = False
                fraRes.Visible = True
                chkRes.Text = "Cambios"
                ToolTip1.SetToolTip(chkRes, "Exhibe sólo los insumos con cambios")
                FraGpoSel.Visible = True
                fraNombre.Visible = False
                fraOrd.Visible = True
                fraOrd2.Visible = False
                fraSel.Visible = True
                fraTip.Visible = True
                fraUpc.Visible = True
                ToolTip1.SetToolTip(grdCdx, "")
                GroupBox3.Visible = False
            Case 26
                Me.Text = "Sistema de Compras - Imprimir último cambio en costos"
                Dg.AllowSorting = False
                fraRes.Visible = True
                chkRes.Text = "Cambios"
                ToolTip1.SetToolTip(chkRes, "Exhibe sólo los insumos con cambios")
                FraGpoSel.Visible = True
                fraNombre.Visible = False
                fraOrd.Visible = True
                fraOrd2.Visible = False
                fraSel.Visible = True
                fraTip.Visible = True
                fraUpc.Visible = True
                fraFec.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
                GroupBox3.Visible = False
            Case 38
                Me.Text = "Sistema de Compras - Imprimir Compras por Tipo de Iva"
                Dg.AllowSorting = False
                fraRes.Visible = False
                FraGpoSel.Visible = False
                fraNombre.Visible = False
                fraOrd.Visible = False
                fraOrd2.Visible = False
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
                GroupBox2.Visible = False
                GroupBox3.Visible = False

        End Select

        lblNomMes.Text = modNomMes
        ' Keeps the code of the report that was just set up in modRepAnt, so later code can
        ' compare it against modRep.
        modRepAnt = modRep

        ' Fills positions 1 to 4 of strGpoEsp with fixed group codes. Position 0 is not set here.
        strGpoEsp(1) = "013"
        strGpoEsp(2) = "014"
        strGpoEsp(3) = "012"
        strGpoEsp(4) = "016"

        Verifica_Version()


        'Call para que se ajuste la pantalla a la resolución del monitor.
        Dim clase_resize As New claseResizeForm()
        ' Scales the form to mWidht and mHeight. ResizeGrid takes no argument, and mGrd is
        ' assigned grdCdx just before it is called, so that assignment has to stay ahead of the
        ' call.
        clase_resize.ResizeForm(Me, mWidht, mHeight)
        Dim Clase_LogoSierra As claseLogoSierra

        mGrd = grdCdx
        clase_resize.ResizeGrid()

        CenterToScreen()

        Clase_LogoSierra = New claseLogoSierra()
        Clase_LogoSierra.clase_ExhibeLogo()

        ' If the logo or icon cannot be loaded, the error is swallowed and the form keeps its
        ' designer image and icon; loading still finishes.
        Try
            PicLogo.Image = Clase_LogoSierra.clase_picLogo1c
        Catch ex As Exception

        End Try

        Try
            Me.Icon = Clase_LogoSierra.clase_icon
        Catch ex As Exception

        End Try

        txtNombre.Focus()
    End Sub

    ''' <summary>
    ''' Opens cnnBDOpe once and runs one OpeTip lookup for each key from 0 to 4. Each lookup stores
    ''' the trimmed second column of the row into mT1 through mT5, then the connection is closed and
    ''' disposed.
    ''' </summary>
    Private Sub Leer_Tit()
        cnnBDOpe.ConnectionString = modstrcnnBDOpe
        cnnBDOpe.Open()
        For intI = 0 To 4
            ' Clearing strTipDes on every pass means a key with no row, a null column or a failed
            ' query gives an empty title, not the title from the previous key.
            strTipDes = ""
            Try
                strGpo = "SELECT * FROM OpeTip " & _
                    "WHERE OpeTip_Cve = " & PreparaStr(intI.ToString)
                cmdGpo = New SqlCommand(strGpo, cnnBDOpe)
                dapGpo.SelectCommand = New SqlCommand(strGpo, cnnBDOpe)
                darGpo = cmdGpo.ExecuteReader()

                If darGpo.HasRows Then
                    If darGpo.Read() Then
                        Try
                            ' Reads column index 1. A null or non-text value raises an exception
                            ' here, which is caught and turns into an empty title.
                            strTipDes = darGpo.GetString(1).Trim
                        Catch ex As Exception
                            strTipDes = ""
                        End Try
                    End If
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            Finally
                cmdGpo.Dispose()
                dapGpo.Dispose()
                ' The reader must be closed on every pass, because SqlClient allows only one open
                ' reader per connection by default. Without this, the next ExecuteReader on
                ' cnnBDOpe would fail.
                If darGpo IsNot Nothing Then darGpo.Close()
            End Try

            ' Maps the loop index to the title fields: 0 goes to mT1, 1 to mT2, and so on up to 4
            ' to mT5.
            Select Case intI
                Case 0
                    mT1 = strTipDes
                Case 1
                    mT2 = strTipDes
                Case 2
                    mT3 = strTipDes
                Case 3
                    mT4 = strTipDes
                Case 4
                    mT5 = strTipDes
            End Select
        Next
        cnnBDOpe.Close()
        cnnBDOpe.Dispose()
    End Sub

    ''' <summary>
    ''' For every purchase document, compares the total VAT stored on the document with the VAT
    ''' summed over its items. Each mismatch becomes a line in ErrorIva.txt, and at the end the file
    ''' is either opened or a success message is shown.
    ''' </summary>
    Private Sub Auditar_Pedidos()
        Dim objIvaDoc As Object
        Dim objIvaMov As Object

        strArch = strPathDocs & "\" & "ErrorIva.txt"
        Try
            ' Deletes any earlier ErrorIva.txt so the file starts fresh. If no file exists, the
            ' error is ignored.
            Kill(strArch)
        Catch ex As Exception

        End Try

        'CREACION DEL ARCHIVO
        FileOpen(1, strArch, OpenMode.Output, OpenAccess.Default)
        Try
        ' Writes two header blocks: first the title with the date range, then a blank line and the
        ' column header. Each is closed with PrintLine.
        For intJ = 1 To 2
            Select Case intJ
                Case 1
                    strFechaG = Me.dtpFechaIni.Value.ToShortDateString _
                        & " al " & Me.dtpFechaFin.Value.ToShortDateString

                    strLinea = "DOCUMENTOS CON DIFERENCIA: IVA TOTAL DEL DOCUMENTO vs SUMA IVA DE INSUMOS " & strFechaG
                Case 2
                    PrintLine(1)
                    strLinea = "Folio        Fecha       Prv  Nombre del proveedor              IvaDoc    IvaIns       Dif"
            End Select
            Try
                Print(1, strLinea)
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
            PrintLine(1)
        Next
        strMsg = "Compras por factura"
        ' strMsg and strCdx are set before Leer_Facturas is called, and the rows are then read
        ' from davCdx. The "C" filter limits the audit to purchase documents.
        strCdx = "SELECT * FROM vwDoc " & _
            "WHERE aTip = " & PreparaStr("C")
        Leer_Facturas()
        'Ordena información
        davCdx.Sort = "aNum, aFec, aFac"

        bolError = False

        ' The document count sets the progress bar range, and the bar moves one step for each row
        ' in the loop below.
        intMax = davCdx.Count
        Parametros_ProgressBar()
        ' A separate connection, cnnBDSum, carries the two sum queries for each document. It is
        ' closed in the Finally block even if the loop fails.
        cnnBDSum.ConnectionString = modstrcnnBDOpe
        cnnBDSum.Open()

        For intJ = 0 To davCdx.Count - 1
            PBar1.PerformStep()
            dr1 = davCdx(intJ).Row
            ' A missing or null field falls back to a default instead of stopping the audit: blank
            ' text, today's date, an exchange rate of 0, or currency "0". A null field fails on
            ' Trim or on the conversion, and that failure is caught.
            Try
                strClave = dr1("aCve").Trim
            Catch ex As Exception
                strClave = ""
            End Try
            Try
                strFac = dr1("aFac").Trim
            Catch ex As Exception
                strFac = ""
            End Try
            Try
                strNum = dr1("aNum")
            Catch ex As Exception
                strNum = ""
            End Try
            Try
                strNomPrv = dr1("aNom").Trim
            Catch ex As Exception
                strNomPrv = ""
            End Try
            Try
                datFecha = dr1("aFec")
            Catch ex As Exception
                datFecha = Now.Date
            End Try
            Try
                decTc = dr1("aTca")
            Catch ex As Exception
                decTc = 0
            End Try
            Try
                strMon = dr1("aMon")
            Catch ex As Exception
                strMon = "0"
            End Try
            'Calcular el total de la compra por clave:
            strSum = "SELECT SUM(aIva) FROM vwDoc " & _
                "WHERE aCve = @aCve"
            cmdSum = New SqlCommand(strSum, cnnBDSum)
            cmdSum.Parameters.AddWithValue("@aCve", strClave)
            'Procesa datos del resultset
            Try
                objIvaDoc = cmdSum.ExecuteScalar
                ' SUM returns NULL when no row has that key, and ExecuteScalar hands that back as
                ' DBNull, which is counted as 0. A failed query also counts as 0.
                If IsDBNull(objIvaDoc) Then
                    decIvaDoc = 0
                Else
                    decIvaDoc = objIvaDoc
                End If
            Catch ex As Exception
                decIvaDoc = 0
            End Try

            'Calcular suma de importes 
            strSum = "SELECT SUM(aIva) FROM vwMov " & _
                "WHERE aCve = @aCve"
            cmdSum = New SqlCommand(strSum, cnnBDSum)
            cmdSum.Parameters.AddWithValue("@aCve", strClave)
            'Procesa datos del resultset
            Try
                objIvaMov = cmdSum.ExecuteScalar
                If IsDBNull(objIvaMov) Then
                    decIvaMov = 0
                Else
                    decIvaMov = objIvaMov
                End If
            Catch ex As Exception
                decIvaMov = 0
            End Try
            ' Only a document with currency "1" and a non-zero rate has its VAT divided by aTca
            ' before the comparison. For example, a document VAT of 1600 with aTca 20 becomes 80
            ' and is compared with the item sum. A rate of 0 skips the division.
            If strMon = "1" AndAlso decTc <> 0 Then
                decIvaDoc = decIvaDoc / decTc
            End If
            ' Both amounts and their difference are rounded to 2 decimals, so only differences of
            ' at least one cent are reported. For example, 80.004 against 80.00 rounds to 80.00
            ' against 80.00, a difference of 0, so no line is written.
            decIvaDoc = Round(decIvaDoc, 2)
            decIvaMov = Round(decIvaMov, 2)
            decIvaDif = decIvaDoc - decIvaMov
            decIvaDif = Round(decIvaDif, 2)
            If decIvaDif <> 0 Then
                ' Grabar_ErrorPed builds its line from this row's fields and writes it to file 1,
                ' which is still open at this point.
                Grabar_ErrorPed()
                bolError = True
            End If
        Next
        Finally
            ' The error file is closed before Exhibe_reporte tries to open it in Notepad.
            FileClose(1)
            cnnBDSum.Close()
            cnnBDSum.Dispose()
        End Try

        PBar1.Visible = False
        ' The file is shown only if at least one document did not match. Otherwise the message
        ' reports how many documents were checked and the date range.
        If bolError = True Then
            Beep()
            Exhibe_reporte()
        Else
            MessageBox.Show("El Iva de los " & davCdx.Count.ToString & _
                " documentos del " & Me.dtpFechaIni.Value.ToShortDateString _
                & " al " & Me.dtpFechaFin.Value.ToShortDateString _
                & " son correctos.", "Fin de Proceso.......", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Makes strPathDocs the current folder, checks with Dir that the file exists, and opens it in
    ''' Notepad. WaitForExit blocks this window until Notepad is closed.
    ''' </summary>
    Private Sub Exhibe_reporte()
        ChDir(strPathDocs)
        strRep = strArch
        'Valida si existe el reporte
        Dim strExiste As String = ""
        strExiste = Dir(strArch, FileAttribute.Normal)
        If strExiste = "" Then
            MessageBox.Show("No existe el reporte.." & strArch,
                "Compras...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            Try
                proLoc = New Process
                proLoc.StartInfo.FileName = strPF & strDirUti & "\notepad.exe"
                proLoc.StartInfo.Arguments = strRep
                proLoc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                proLoc.Start()
                proLoc.WaitForExit()
                proLoc.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds one fixed-layout line from the current document's fields and writes it to file number
    ''' 1. The caller must already have that file open.
    ''' </summary>
    Private Sub Grabar_ErrorPed()
        ' Supplier names are cut or padded to 30 characters. For example, "ACME" becomes "ACME"
        ' followed by 26 spaces.
        If Len(strNomPrv) > 30 Then
            Try
                strNomPrv = Mid(strNomPrv, 1, 30)
            Catch ex As Exception
                strNomPrv = StrDup(30, " ")
            End Try
        Else
            Try
                strNomPrv = strNomPrv.Trim & StrDup(30 - Len(strNomPrv), " ")
            Catch ex As Exception
                strNomPrv = StrDup(30, " ")
            End Try
        End If
        'Ajustar folio a 12 dígitos
        Try
            ' Right-aligns the folio in 12 characters, so "4521" gets 8 leading spaces. A folio
            ' longer than 12 makes StrDup throw, and the folio is replaced by 12 spaces.
            strFac = StrDup(12 - Len(strFac.Trim), " ") & strFac.Trim
        Catch ex As Exception
            strFac = StrDup(12, " ")
        End Try
        strLinea = ""
        strLinea = strLinea & strFac & ","
        strLinea = strLinea & datFecha.ToShortDateString & ","
        strLinea = strLinea & strNum & ","
        strLinea = strLinea & strNomPrv & ","
        ' Each amount is right-aligned in 9 characters; for example, "80.5" gets 5 leading spaces.
        ' Max(0, ...) keeps longer amounts whole instead of failing.
        strLinea = strLinea & StrDup(Max(0, 9 - Len(decIvaDoc.ToString.Trim)), " ") & decIvaDoc.ToString.Trim & ","
        strLinea = strLinea & StrDup(Max(0, 9 - Len(decIvaMov.ToString.Trim)), " ") & decIvaMov.ToString.Trim & ","
        strLinea = strLinea & StrDup(Max(0, 9 - Len(decIvaDif.ToString.Trim)), " ") & decIvaDif.ToString.Trim

        Try
            Print(1, strLinea)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        PrintLine(1)
    End Sub

    ''' <summary>
    ''' Prepares the group and warehouse report: loads titles, clears modFiltros, sets the message
    ''' and loads purchases. It then builds in strFiltro a row filter that keeps a row when any of
    ''' Alm01 through Alm16 is non-zero. For example, a row where only Alm07 is 5 passes the filter.
    ''' </summary>
    Private Sub Reporte_EspGpoAlm()
        Cursor.Current = Cursors.WaitCursor
        Cargar_Titulos()
        modFiltros = ""
        strMsg = "Compras por Grupo - Almacén"
        Cursor.Current = Cursors.WaitCursor
        Cargar_Compras()
        strFiltro = "(Alm01 <> " & PreparaStr(0) & " OR Alm02 <> " & PreparaStr(0) & " " & _
            "OR Alm03 <> " & PreparaStr(0) & " OR Alm04 <> " & PreparaStr(0) & " " & _
            "OR Alm05 <> " & PreparaStr(0) & " OR Alm06 <> " & PreparaStr(0) & " " & _
            "OR Alm07 <> " & PreparaStr(0) & " OR Alm08 <> " & PreparaStr(0) & " " & _
            "OR Alm09 <> " & PreparaStr(0) & " OR Alm10 <> " & PreparaStr(0) & " " & _
            "OR Alm11 <> " & PreparaStr(0) & " OR Alm12 <> " & PreparaStr(0) & " " & _
            "OR Alm13 <> " & PreparaStr(0) & " OR Alm14 <> " & PreparaStr(0) & " " & _
            "OR Alm15 <> " & PreparaStr(0) & " OR Alm16 <> " & PreparaStr(0) & _
            ")"
    End Sub
End Class
