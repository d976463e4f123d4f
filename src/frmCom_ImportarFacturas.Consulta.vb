' Lists purchase documents (OpeDoc rows of type "C") from a source database and lets the user
' filter them by supplier name, invoice prefix and date range. The selection goes back to the
' caller through module variables: modClave on double-click, or mInsert and mdavFacs from the
' Insertar button. Load runs Inicializar_Campos, Exhibe_Docs, Procesa_grid and Exhibe_Factura in
' that order, because each step needs the view or the fields the previous one set. Other helpers
' look up suppliers and payables on corporate-server databases, insert a CxpCdx row, and render QR
' images into the label view davEti. Most of these methods pass data through class-level fields
' such as intI, intLin and the str*1/str*2 groups rather than through parameters, so the order of
' calls matters.
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmCom_ImportarFacturas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each connection field gets its connection string just before it is opened, and the Finally
    ''' block of the method that used it closes and disposes it.
    ''' </summary>
    Dim cnnBDCxp As SqlConnection
    Dim cnnBDOpePrv As SqlConnection
    Dim cnnBDOpePrvCorp As SqlConnection
    Dim cnnBDOpeDoc As SqlConnection
    Dim dapCdx As SqlDataAdapter
    Dim strCdx As String
    ''' <summary>
    ''' Label rows: Leer_Variables1/2 read row intI, and Carga_Imagen writes the QR image bytes back
    ''' into columns aJpg1 and aJpg2 of that same row.
    ''' </summary>
    Dim davEti As DataView
    ''' <summary>
    ''' Lines of the invoice currently shown, set by Exhibe_Factura; the print button hands this
    ''' view to the report through Module1.modDataView.
    ''' </summary>
    Dim davCdxIns As DataView
    ''' <summary>
    ''' View over table tabDoc that grdDoc is bound to, so the grid's CurrentRowIndex indexes this
    ''' view in its current sort and filter order.
    ''' </summary>
    Dim davDoc As DataView
    Dim dapDoc As SqlDataAdapter
    Dim strDoc As String
    Dim cmdDoc As SqlCommand
    Dim darDoc As SqlDataReader
    ''' <summary>
    ''' SQL text that Actualiza_datosCxpSvrCorp executes; the caller must assign it before calling.
    ''' </summary>
    Dim strDatos As String
    Dim cmdDatos As SqlCommand
    Dim dapProveedores As SqlDataAdapter
    Dim cmdProveedores As SqlCommand
    Dim darProveedores As SqlDataReader
    Dim strProveedores As String
    Dim bolExisteDoc As Boolean
    Dim bolExistePrv As Boolean
    ''' <summary>
    ''' Set to True by the corporate insert methods when they fail; nothing in this class resets it
    ''' to False.
    ''' </summary>
    Dim bolErrCnx As Boolean
    ''' <summary>
    ''' Row index shared by the Cargar_Imagen loop with Leer_Variables1/2 and Carga_Imagen, which
    ''' all address davEti.Item(intI).
    ''' </summary>
    Dim intI As Integer
    Dim decTca As Decimal
    Dim decTotIva As Decimal
    Dim decTotTot As Decimal
    Dim strEmp1 As String
    Dim strCom1 As String
    Dim strFac1 As String
    Dim strFec1 As String
    Dim strIns1 As String
    Dim strDes1 As String
    Dim strFol1 As String
    Dim strEmp2 As String
    Dim strCom2 As String
    Dim strFac2 As String
    Dim strFec2 As String
    Dim strIns2 As String
    Dim strDes2 As String
    Dim strFol2 As String
    Dim strLinea As String
    ''' <summary>
    ''' Selects which label (1 or 2) Crear_QRCode encodes and which image column Carga_Imagen fills.
    ''' </summary>
    Dim intLin As Integer
    Dim fs As FileStream
    Dim br As BinaryReader
    '''''Imports a otra bd
    Dim strcnnBDSvrCorpCxp As String
    ''' <summary>
    ''' Together with strcnnBDSvrCorpCxp, supplies the connection strings for the corporate Ope and
    ''' Cxp lookups and for the insert.
    ''' </summary>
    Dim strcnnBDSvrCorpOpe As String
    ''' <summary>
    ''' Filled from columns 0 and 2 of the corporate OpePrv row; both stay empty when no supplier
    ''' matches or the query fails.
    ''' </summary>
    Dim strNumPrvCorp As String
    Dim strNomPrvCorp As String
    Dim strNumFac As String
    Dim strNumPrv As String
    ''' <summary>
    ''' Filled by Leer_Rfc from column 1 of the source OpePrv row, then used as the lookup key on
    ''' the corporate server.
    ''' </summary>
    Dim strRfc As String
    ''' <summary>
    ''' Supplier number + invoice + "01"; for example, supplier "P7" and invoice "A12" give
    ''' "P7A1201".
    ''' </summary>
    Dim strClaveCxp As String
    Dim strFechaG As String
    Dim strFechaG2 As String
    Dim strDescripcion As String
    Dim strFecCad1 As String
    Dim strFecCad2 As String

    Friend WithEvents cmbTipoFac As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Copies the second-label columns of davEti row intI into the str*2 fields. A missing column,
    ''' or a null value that cannot be assigned to String, yields "" for that field alone, and the
    ''' remaining columns are still read.
    ''' </summary>
    Private Sub Leer_Variables2()
        Try
            strEmp2 = davEti.Item(intI).Item("aEmp2")
        Catch ex As Exception
            strEmp2 = ""
        End Try
        Try
            strCom2 = davEti.Item(intI).Item("aCom2")
        Catch ex As Exception
            strCom2 = ""
        End Try
        Try
            strFac2 = davEti.Item(intI).Item("aFac2")
        Catch ex As Exception
            strFac2 = ""
        End Try
        Try
            strFec2 = davEti.Item(intI).Item("aFec2")
        Catch ex As Exception
            strFec2 = ""
        End Try
        Try
            strIns2 = davEti.Item(intI).Item("aIns2")
        Catch ex As Exception
            strIns2 = ""
        End Try
        Try
            strDes2 = davEti.Item(intI).Item("aDes2")
        Catch ex As Exception
            strDes2 = ""
        End Try
        Try
            strFol2 = davEti.Item(intI).Item("aFol2")
        Catch ex As Exception
            strFol2 = ""
        End Try
        Try
            strFecCad2 = davEti.Item(intI).Item("aFecCad2")
        Catch ex As Exception
            strFecCad2 = ""
        End Try
    End Sub

    ''' <summary>
    ''' Joins the fields of label intLin with "^" in the order folio, company, buyer, invoice, date,
    ''' instance, description, expiry date; for example "F9^E^C^A1^d^I^D^x". Any intLin other than 1
    ''' or 2 produces an empty string. Errors while writing the image are swallowed, so the file on
    ''' disk may still be the one from an earlier call.
    ''' </summary>
    Private Sub Crear_QRCode()
        strLinea = ""
        Select Case intLin
            Case 1
                strLinea = strLinea & strFol1
                strLinea = strLinea & "^" & strEmp1
                strLinea = strLinea & "^" & strCom1
                strLinea = strLinea & "^" & strFac1
                strLinea = strLinea & "^" & strFec1
                strLinea = strLinea & "^" & strIns1
                strLinea = strLinea & "^" & strDes1
                strLinea = strLinea & "^" & strFecCad1
            Case 2
                strLinea = strLinea & strFol2
                strLinea = strLinea & "^" & strEmp2
                strLinea = strLinea & "^" & strCom2
                strLinea = strLinea & "^" & strFac2
                strLinea = strLinea & "^" & strFec2
                strLinea = strLinea & "^" & strIns2
                strLinea = strLinea & "^" & strDes2
                strLinea = strLinea & "^" & strFecCad2
        End Select
        ' mQRCode keeps the last encoded text after this method returns.
        mQRCode = strLinea
        Try
            Call Crear_QrImage(mQRCode)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Renders str as a 150x150 QR code with ZXing and saves it, PNG-encoded, to
    ''' mPathBmp\mQrCodeJpg, replacing any earlier file; the Using block disposes the bitmap after
    ''' the save.
    ''' </summary>
    Public Sub Crear_QrImage(ByVal str As String)
        Dim writer As New ZXing.BarcodeWriter
        writer.Format = ZXing.BarcodeFormat.QR_CODE
        writer.Options.Height = 150
        writer.Options.Width = 150
        Using bm As Bitmap = writer.Write(str)
            bm.Save(mPathBmp & "\" & mQrCodeJpg, System.Drawing.Imaging.ImageFormat.Png)
        End Using
    End Sub

    ''' <summary>
    ''' For each davEti row, encodes label 1 when its folio is not empty; label 2 is encoded only
    ''' when mEti equals 1 and its own folio is not empty. Each image is stored in the row before
    ''' the next one overwrites the shared file.
    ''' </summary>
    Private Sub Cargar_Imagen()
        For intI = 0 To davEti.Count
            Call Leer_Variables1()
            If strFol1 <> "" Then
                intLin = 1
                Call Crear_QRCode()
                Call Carga_Imagen()
            End If
            If mEti = 1 Then
                Call Leer_Variables2()
                If strFol2 <> "" Then
                    intLin = 2
                    Call Crear_QRCode()
                    Call Carga_Imagen()
                End If
            End If
        Next intI
    End Sub

    ''' <summary>
    ''' Reads the image file written by Crear_QrImage completely into a byte array and stores it in
    ''' aJpg1 or aJpg2 of row intI, according to intLin. Any exception is swallowed and leaves the
    ''' row unchanged.
    ''' </summary>
    Private Sub Carga_Imagen()
        Try
            If IO.File.Exists(mPathBmp & "\" & mQrCodeJpg) Then
                fs = New FileStream(mPathBmp & "\" & mQrCodeJpg, FileMode.Open)
            Else
                ' Fixed fallback picture, used when no file exists at the QR path.
                fs = New FileStream("C:\SierraDocs\Imag\sierra1x.png", FileMode.Open)
            End If
            br = New BinaryReader(fs)

            Dim imgbin(fs.Length) As Byte
            ' ReadBytes returns a new array that replaces the one dimensioned above; its length
            ' equals the number of bytes actually read.
            imgbin = br.ReadBytes(fs.Length)
            Select Case intLin
                Case 1
                    davEti.Item(intI).Item("aJpg1") = imgbin
                Case 2
                    davEti.Item(intI).Item("aJpg2") = imgbin
            End Select

        Catch ex As Exception
        Finally
            ' fs and br are fields reused on every call, so they are closed here in
            ' reader-then-stream order.
            br.Close()
            fs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Finds the supplier whose RFC equals strRfc in the corporate Ope database. From the first
    ''' matching row it takes column 0 as the number and column 2 as the name, and sets
    ''' bolExistePrv. The outputs are reset first, so any failure, which is swallowed silently,
    ''' leaves them empty and False. SELECT * means the column positions follow the table's layout.
    ''' </summary>
    Private Sub Leer_PrvSvrCorp()
        '*** Lee proveedores de la bd del server de corporativo ***
        Try
            strNumPrvCorp = ""
            strNomPrvCorp = ""
            bolExistePrv = False
            cnnBDOpePrv.ConnectionString = Me.strcnnBDSvrCorpOpe
            cnnBDOpePrv.Open()
            ' PreparaStr turns an empty RFC into NULL, and under SQL Server's default ANSI_NULLS
            ' setting "= NULL" matches no row, so the supplier is reported as not found.
            strProveedores = "SELECT * FROM OpePrv WHERE OpePrv_Rfc = " & PreparaStr(strRfc)
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrv)
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrv)
            darProveedores = cmdProveedores.ExecuteReader()
            If darProveedores.HasRows Then
                If darProveedores.Read Then
                    Try
                        strNumPrvCorp = darProveedores.GetString(0).Trim
                    Catch ex As Exception
                        strNumPrvCorp = ""
                    End Try
                    Try
                        strNomPrvCorp = darProveedores.GetString(2).Trim
                    Catch ex As Exception
                        strNomPrvCorp = ""
                    End Try
                    bolExistePrv = True
                End If
            End If
        Catch ex As Exception
        Finally
            cmdProveedores.Dispose()
            dapProveedores.Dispose()
            darProveedores.Close()
            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds strClaveCxp, then sets bolExisteDoc when the corporate CxpDoc table already holds a
    ''' row with supplier strNumPrvCorp, document strNumFac and number "01". It depends on
    ''' strNumPrvCorp having been filled by a corporate supplier lookup first.
    ''' </summary>
    Private Sub Leer_DocCxpSvrCorp()
        ' Computed before the Try, so the key is set even when the query fails;
        ' Grabar_CdxCxpSvrCorp inserts this same key.
        strClaveCxp = Me.strNumPrvCorp & Me.strNumFac & "01"
        Try
            bolExisteDoc = False
            cnnBDOpeDoc.ConnectionString = Me.strcnnBDSvrCorpCxp
            cnnBDOpeDoc.Open()
            Me.strDoc = "SELECT * FROM CxpDoc WHERE CxpDoc_Prv = " & PreparaStr(Me.strNumPrvCorp) & _
                " AND CxpDoc_Doc = " & PreparaStr(strNumFac) & _
                " AND CxpDoc_Num = " & PreparaStr("01")
            Me.cmdDoc = New SqlCommand(Me.strDoc, Me.cnnBDOpeDoc)
            Me.dapDoc.SelectCommand = New SqlCommand(Me.strDoc, Me.cnnBDOpeDoc)
            Me.darDoc = Me.cmdDoc.ExecuteReader()
            If Me.darDoc.HasRows Then
                If Me.darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If
        Catch ex As Exception
        Finally
            Me.cmdDoc.Dispose()
            Me.dapDoc.Dispose()
            Me.darDoc.Close()
            Me.cnnBDOpeDoc.Close()
            Me.cnnBDOpeDoc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Executes strDatos as a non-query on the corporate Cxp database, opening and disposing
    ''' cnnBDCxp on every call; a failure sets bolErrCnx without showing any message.
    ''' </summary>
    Private Sub Actualiza_datosCxpSvrCorp()
        '*** Actualiza datos masivos ***
        Try
            cnnBDCxp.ConnectionString = Me.strcnnBDSvrCorpCxp
            cnnBDCxp.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDCxp)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            bolErrCnx = True
        Finally
            cmdDatos.Dispose()
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Builds the movement description and inserts one CxpCdx row on the corporate Cxp database.
    ''' The INSERT has no column list, so the order of the values must match the table's column
    ''' order.
    ''' </summary>
    Private Sub Grabar_CdxCxpSvrCorp()
        If radD.Checked Then
            ' For dollar invoices the description shows decTotTot divided by the exchange rate;
            ' for example, invoice "A1" with total 2000 and rate 20 gives "F/ A1/01 100 Dlls  ".
            strDescripcion = "F/ " & txtFac.Text.Trim & "/01 " & (decTotTot / decTca).ToString.Trim & " Dlls  "
        Else
            strDescripcion = "F/ " & txtFac.Text.Trim & "/01 "
        End If
        ' The branch id is prefixed first, and the whole text is then cut to its first 150
        ' characters.
        strDescripcion = Module1.mstrIdSuc & " " & strDescripcion
        If Len(strDescripcion) > 150 Then
            strDescripcion = Mid(strDescripcion, 1, 150)
        End If
        Try
            ' Every value passes through PreparaStr, so numbers are converted to text and quoted,
            ' and an empty text becomes NULL.
            strCdx = "INSERT INTO CxpCdx VALUES (" & PreparaStr(strClaveCxp) & "," & _
            PreparaStr(Me.txtFac.Text.Trim) & "," & _
            PreparaStr("01") & "," & _
            PreparaStr(strNumPrvCorp) & "," & _
            PreparaStr(strNomPrvCorp) & "," & _
            PreparaStr("0") & "," & _
            PreparaStr(0) & "," & _
            PreparaStr(decTotTot) & "," & _
            PreparaStr(strFechaG) & "," & _
            PreparaStr(strFechaG2) & "," & _
            PreparaStr(strDescripcion) & "," & _
            PreparaStr(CDec(txtTca.Text)) & "," & _
            PreparaStr(modTipCxp) & "," & _
            PreparaStr(modClavePol) & "," & _
            PreparaStr("") & _
            ")"
            dapCdx.InsertCommand = New SqlCommand(strCdx, cnnBDCxp)
            ' The insert actually runs through strDatos in Actualiza_datosCxpSvrCorp, on cnnBDCxp
            ' with the corporate Cxp connection string.
            strDatos = strCdx
            Call Actualiza_datosCxpSvrCorp()
        Catch ex As Exception
            bolErrCnx = True
        Finally
            ' dapCdx is disposed here; Exhibe_Factura creates a new adapter every time it runs.
            dapCdx.Dispose()
        End Try
    End Sub

#Region "Codigo para leer PrvCorp y DocCxp en el server de CORP"

    ''' <summary>
    ''' Reads supplier strNumPrv from the source database (modstrcnnBDOpe2) and takes column 1 of
    ''' the first row as its RFC; that RFC is the key the corporate lookups use. Unlike the
    ''' corporate lookups, a failure here is shown in a message box.
    ''' </summary>
    Private Sub Leer_Rfc()
        '*** Lee proveedores ***
        Try
            bolExistePrv = False
            strRfc = ""
            cnnBDOpePrv.ConnectionString = modstrcnnBDOpe2
            cnnBDOpePrv.Open()
            strProveedores = "SELECT * FROM OpePrv WHERE OpePrv_Cve = " & PreparaStr(strNumPrv)
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrv)
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrv)
            darProveedores = cmdProveedores.ExecuteReader()
            If darProveedores.HasRows Then
                If darProveedores.Read Then
                    Try
                        strRfc = darProveedores.GetString(1).Trim
                    Catch ex As Exception
                        strRfc = ""
                    End Try
                    bolExistePrv = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdProveedores.Dispose()
            dapProveedores.Dispose()
            darProveedores.Close()
            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup as Leer_PrvSvrCorp, but it uses its own connection field, cnnBDOpePrvCorp.
    ''' </summary>
    Private Sub Leer_PrvSvrCorp2()
        '*** Lee proveedores de la bd del server de corporativo ***
        Try
            strNumPrvCorp = ""
            strNomPrvCorp = ""
            bolExistePrv = False
            cnnBDOpePrvCorp.ConnectionString = Me.strcnnBDSvrCorpOpe
            cnnBDOpePrvCorp.Open()
            strProveedores = "SELECT * FROM OpePrv WHERE OpePrv_Rfc = " & PreparaStr(strRfc)
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrvCorp)
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrvCorp)
            darProveedores = cmdProveedores.ExecuteReader()
            If darProveedores.HasRows Then
                If darProveedores.Read Then
                    Try
                        strNumPrvCorp = darProveedores.GetString(0).Trim
                    Catch ex As Exception
                        strNumPrvCorp = ""
                    End Try
                    Try
                        strNomPrvCorp = darProveedores.GetString(2).Trim
                    Catch ex As Exception
                        strNomPrvCorp = ""
                    End Try
                    bolExistePrv = True
                End If
            End If
        Catch ex As Exception
        Finally
            cmdProveedores.Dispose()
            dapProveedores.Dispose()
            darProveedores.Close()
            cnnBDOpePrvCorp.Close()
            cnnBDOpePrvCorp.Dispose()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Clears the fields, re-queries all documents, reapplies the filter and shows the current
    ''' invoice. Because bLoad is False here, the filter changes made by Inicializar_Campos first
    ''' run Procesa_grid on the previous view; the Procesa_grid call below then filters the new one.
    ''' </summary>
    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Call Inicializar_Campos()
        Call Exhibe_Docs()
        Call Procesa_grid()
        Call Exhibe_Factura()
    End Sub

    ''' <summary>
    ''' Acts only when a row is selected: it sets mInsert to 1, hands over the whole view (with its
    ''' current filter) through mdavFacs, and closes. Load sets mInsert to 0, so closing any other
    ''' way leaves it at 0.
    ''' </summary>
    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        If Me.grdDoc.CurrentRowIndex <> -1 Then
            mInsert = 1
            mdavFacs = Me.davDoc
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the invoice display, fills the module variables that the report form reads, shows
    ''' frmCom_ImpReportes modally, and then records a security log entry describing the reprint.
    ''' </summary>
    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Dim frmImp As frmCom_ImpReportes
        Cursor.Current = Cursors.WaitCursor
        Call Exhibe_Factura()
        ' Exhibe_Factura has just reset modCc to the stored code, so "0" and "1" are mapped
        ' freshly each time; any other code is passed through unchanged.
        Select Case modCc
            Case "0"
                modCc = "CONTADO"
            Case "1"
                modCc = "CREDITO"
        End Select
        If radP.Checked = True Then         'PESOS
            modMoneda = "PESOS"
        Else
            modMoneda = "DOLARES"
        End If
        modDecIva = decTotIva
        Try
            modDecTca = CDec(txtTca.Text)
        Catch ex As Exception
            modDecTca = 0
        End Try
        modAloDes = lblAlm.Text.Trim
        modStaRei = "R"
        mTipFacRep = cmbTipoFac.SelectedIndex.ToString
        ' Report 46 is used when the pedimento field is empty, and report 15 otherwise.
        If txtPed.Text = "" Then
            modRep = 46
        Else
            modRep = 15
        End If
        Try
            modDecPorcIva = CDec(lblIva.Text)
        Catch ex As Exception
            modDecPorcIva = 0
        End Try

        Module1.modDataView = Me.davCdxIns
        frmImp = New frmCom_ImpReportes
        frmImp.ShowDialog()
        frmImp.Dispose()
        Cursor.Current = Cursors.Default
        Module1.strTipo = "R"
        Module1.strActividad = "Reporte: Reimprime compra " & txtFac.Text & ", " & dtpFec.Text & ", " & txtPrv.Text & ", " & lblPrv.Text.Trim
        Module1.Registra_seguridad()
    End Sub

    ''' <summary>
    ''' Computes the subtotal and total of every document, reapplies the filter, and redisplays the
    ''' selected invoice with the new values.
    ''' </summary>
    Private Sub CalcularToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularToolStripButton.Click
        Call Carga_Subtotal()
        Call Procesa_grid()
        Call Exhibe_Factura()
        Me.txtNombre.Focus()
    End Sub


#Region "Consulta de las facturas a importar"

    Dim bLoad As Boolean = True   ' InitializeComponent cambia los filtros antes de la carga
    Dim strClave As String
    Dim strFiltro As String
    Dim dasDoc As DataSet
    Dim cnnBDOpeCdxIns As SqlConnection
    Dim decTotSub, decTotIeps, decTotRetIsr, decTotRetIva As Decimal
    ''' <summary>
    ''' Converts the invoice total into words in Exhibe_Factura.
    ''' </summary>
    Dim claImpTxt As New claseImporteAtexto

    Private Sub frmCom_ImportarFacturas_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Selecciona la instancia (base de datos de origen) de las facturas a importar.
        ' Sin instancia se toma la base de datos de la empresa, como frmCom_Instancia en blanco.
        mInsert = 0
        Dim frmIns As New frmCom_Instancia
        frmIns.ShowDialog()
        frmIns.Dispose()
        If modstrcnnBDOpe2 = "" Then modstrcnnBDOpe2 = modstrcnnBDOpe

        ' bLoad stops Filtro_Changed from calling Procesa_grid while Inicializar_Campos changes
        ' the filters; on the first load davDoc is still Nothing at that point.
        bLoad = True
        Inicializar_Campos()
        bLoad = False
        Exhibe_Docs()
        Procesa_grid()
        Exhibe_Factura()
        ' Exhibe_Docs always queries type "C", so the type selector stays disabled.
        cmbTipo.Enabled = False

        ' ResizeGrid works on whatever grid mGrd points to, so mGrd must be assigned before each
        ' call.
        Dim oResizeForm As New claseResizeForm
        oResizeForm.ResizeForm(Me, mWidht, mHeight)
        mGrd = Me.grdDoc
        oResizeForm.ResizeGrid()
        mGrd = Me.grdCdx
        oResizeForm.ResizeGrid()
        Me.CenterToScreen()

        Dim oLogoSierra As New claseLogoSierra
        oLogoSierra.clase_ExhibeLogo()
        ' Failures while setting the logo or the icon are ignored, and the form opens without
        ' them.
        Try
            Me.PicLogo.Image = oLogoSierra.clase_picLogo1c
            Me.Icon = oLogoSierra.clase_icon
        Catch ex As Exception
        End Try
        txtNombre.Focus()
    End Sub

    Private Sub Filtro_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged, txtFactura.TextChanged, cmbTipo.SelectedIndexChanged, dtpFechaIni.ValueChanged, dtpFechaFin.ValueChanged
        ' Los filtros se aplican sólo después de la carga
        If bLoad = False Then
            ' Every keystroke or date change refilters the view.
            Procesa_grid()
        End If
    End Sub

    Private Sub grdDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.Click
        If grdDoc.CurrentRowIndex = -1 Then Exit Sub
        Exhibe_Factura()
        ' Re-highlights the clicked row after the invoice panel has been refreshed.
        grdDoc.Select(grdDoc.CurrentRowIndex)
    End Sub

    Private Sub grdDoc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.DoubleClick
        ' Regresa la clave de la factura en modClave y cierra
        If grdDoc.CurrentRowIndex = -1 Then Exit Sub
        ' The index is valid in davDoc because the grid is bound to that view, so it follows the
        ' same sort and filter.
        modClave = davDoc.Item(grdDoc.CurrentRowIndex)("aCve").ToString.Trim()
        Me.Close()
    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click, grdCdx.DoubleClick
        If grdCdx.CurrentRowIndex = -1 Then Exit Sub
        grdCdx.Select(grdCdx.CurrentRowIndex)
    End Sub

    Private Sub Exhibe_Moneda() Handles radP.CheckedChanged, radD.CheckedChanged
        ' Pesos en azul, dólares en verde
        Dim colMon As Color = IIf(radP.Checked, Color.Blue, Color.Green)
        lblMon.Text = IIf(radP.Checked, "Pesos", "Dólares")
        lblMon.ForeColor = colMon
        lblImporteTexto.ForeColor = colMon
        ' The caption and its back color repeat the currency and color chosen above.
        grdCdx.CaptionText = "Factura  en  " & lblMon.Text
        grdCdx.CaptionBackColor = colMon
    End Sub

    Private Sub Inicializar_Campos()
        ' Limpia la factura y pone el periodo de la primera a la última compra de la base de origen
        mdecIeps = 0
        mIdOrdCom = ""
        cmbEti.SelectedIndex = 0
        ' The array is typed Label, so every control listed in it must be a Label for this loop to
        ' run.
        For Each lbl As Label In New Label() {txtAlm, lblAlm, txtTabIva, lblIva, txtTca, txtPed, txtAdu, txtFac, txtPrv, lblPrv, _
                                             lblDom, lblCiu, lblPorIva, lblSub, txtIva, lblTot, lblReg, dtpFec, dtpFei, lblPol, lblImporteTexto}
            lbl.Text = ""
        Next
        Exhibe_Moneda()
        ' Today is kept as both limits when the query fails or the table has no dates.
        Dim datFecha1 As Date = Today, datFecha2 As Date = Today
        cnnBDOpeDoc = New SqlConnection
        Try
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe2
            cnnBDOpeDoc.Open()
            cmdDoc = New SqlCommand("SELECT MIN(OpeDoc_Fec), MAX(OpeDoc_Fec) FROM OpeDoc", cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader
            ' MIN and MAX over an empty table still return one row, with NULLs, so the DBNull
            ' check on column 0 keeps the defaults.
            If darDoc.Read AndAlso Not darDoc.IsDBNull(0) Then
                datFecha1 = darDoc.GetDateTime(0).Date
                datFecha2 = darDoc.GetDateTime(1).Date
            End If
            darDoc.Close()
        Catch ex As Exception
        Finally
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
        ' Once bLoad is False, these assignments fire Filtro_Changed.
        dtpFechaIni.Value = datFecha1
        dtpFechaFin.Value = datFecha2
        cmbTipo.SelectedIndex = 0
    End Sub

    Private Sub Exhibe_Docs()
        ' Exhibe en el grid las compras de la base de datos de origen
        cnnBDOpeDoc = New SqlConnection
        Try
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe2
            ' The INNER JOIN keeps only documents whose warehouse exists in OpeAlm. The LEFT JOINs
            ' keep documents that have no supplier or no city, leaving those columns null. aSub
            ' and aTot start at 0.00 and are filled by Carga_Subtotal.
            strDoc = "SELECT OpeDoc.OpeDoc_Cve AS aCve, OpeDoc.OpeDoc_Tip AS aTip, OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Fac AS aFac, " & _
                     "OpeDoc.OpeDoc_Nom AS aNom, OpeDoc.OpeDoc_Alo AS aAlo, OpeAlm.OpeAlm_Desc AS aNalm, OpeDoc.OpeDoc_Fec AS aFec, " & _
                     "OpeDoc.OpeDoc_Tca AS aTca, OpeDoc.OpeDoc_Ies AS aIep, OpeDoc.OpeDoc_Piv AS aPiv, OpeDoc.OpeDoc_Iva AS aIva, " & _
                     "OpeDoc.OpeDoc_Mon AS aMon, OpeDoc.OpeDoc_Ped AS aPed, OpeDoc.OpeDoc_Fei AS aFei, OpeDoc.OpeDoc_Adu AS aAdu, " & _
                     "OpeDoc.OpeDoc_Tiv AS aTiv, OpeDoc.OpeDoc_Pol AS aPol, OpeDoc.OpeDoc_Cc AS aCc, OpeDoc.OpeDoc_RetIsr AS aRetIsr, " & _
                     "OpeDoc.OpeDoc_RetIva AS aRetIva, OpeDoc.OpeDoc_TipFac AS aTipFac, OpePrv.OpePrv_Dom AS aDom, " & _
                     "OpeCiu.OpeCiu_Ciu AS aCiu, OpeCiu.OpeCiu_Edo AS aEdo, 0.00 AS aSub, 0.00 AS aTot " & _
                     "FROM OpeDoc INNER JOIN OpeAlm ON OpeDoc.OpeDoc_Alo = OpeAlm.OpeAlm_Clave " & _
                     "LEFT OUTER JOIN OpePrv ON OpeDoc.OpeDoc_Num = OpePrv.OpePrv_Cve " & _
                     "LEFT OUTER JOIN OpeCiu ON OpePrv.OpePrv_Ciu = OpeCiu.OpeCiu_Cve " & _
                     "WHERE OpeDoc.OpeDoc_Tip = @Tip"
            ' Fill opens the closed connection by itself and closes it again when it finishes.
            dapDoc = New SqlDataAdapter(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand.Parameters.AddWithValue("@Tip", "C")
            dasDoc = New DataSet
            dapDoc.Fill(dasDoc, "tabDoc")
            davDoc = dasDoc.Tables("tabDoc").DefaultView
            ' Grid row indexes follow this sort: date, then supplier, then invoice.
            davDoc.Sort = "aFec, aNum, aFac"
            grdDoc.DataSource = davDoc
            ' This count is taken before any filter is applied; Procesa_grid updates it.
            lblNumFac.Text = davDoc.Count.ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub

    Private Sub Procesa_grid()
        ' Filtra por nombre, factura y periodo, y asigna el datasource
        Dim ciInv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        ' The invoice filter is a prefix match, and the date range is half-open up to the day
        ' after the end date, so a range of one day covers all of that day. The dates use
        ' invariant MM/dd/yyyy because DataView # literals are read that way, and single quotes
        ' are doubled.
        strFiltro = "(aFac LIKE '" & Replace(txtFactura.Text.Trim, "'", "''") & "*')" _
            & " AND (aFec >= #" & dtpFechaIni.Value.Date.ToString("MM/dd/yyyy", ciInv) & "#" _
            & " AND aFec < #" & dtpFechaFin.Value.Date.AddDays(1).ToString("MM/dd/yyyy", ciInv) & "#)"
        If txtNombre.Text <> "" Then
            ' The name filter matches anywhere in aNom and is placed before the other conditions.
            strFiltro = "(aNom LIKE '*" & Replace(txtNombre.Text, "'", "''") & "*') AND " & strFiltro
        End If
        davDoc.RowFilter = strFiltro
        ' The filter is also exposed through modStrFiltro.
        modStrFiltro = strFiltro
        lblNumFac.Text = davDoc.Count.ToString
        grdDoc.DataSource = davDoc
    End Sub

    Private Sub Carga_Subtotal()
        ' Carga subtotal (suma de aExt) y total (+ iva + ieps) de cada documento
        If davDoc.Count <= 0 Then Exit Sub
        PBar1.Minimum = 0
        ' The maximum is the table's full row count, because the loop below covers every row and
        ' not just the filtered ones.
        PBar1.Maximum = dasDoc.Tables("tabDoc").Rows.Count
        PBar1.Value = 0
        PBar1.Step = 1
        PBar1.Visible = True
        cnnBDOpeCdxIns = New SqlConnection
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe2
            cnnBDOpeCdxIns.Open()
            ' One parameterized command is reused for every row; only the @Cve value changes.
            Dim cmdSum As New SqlCommand("SELECT SUM(aExt) FROM vwMov WHERE aCve = @Cve", cnnBDOpeCdxIns)
            cmdSum.Parameters.AddWithValue("@Cve", "")
            For Each dr As DataRow In dasDoc.Tables("tabDoc").Rows
                PBar1.PerformStep()
                cmdSum.Parameters("@Cve").Value = dr("aCve")
                Dim objValor As Object = cmdSum.ExecuteScalar
                ' A document with no movements gets a NULL sum, which is stored as 0.
                dr("aSub") = If(IsDBNull(objValor), 0D, CDec(objValor))
                ' Nulls count as 0; for example, subtotal 100 with IVA 16 and no IEPS gives 116.
                dr("aTot") = dr("aSub") + If(IsDBNull(dr("aIva")), 0D, dr("aIva")) + If(IsDBNull(dr("aIep")), 0D, dr("aIep"))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
            PBar1.Visible = False
        End Try
    End Sub

    Private Sub Exhibe_Factura()
        ' Exhibe encabezado, renglones, totales e importe con letra de la factura seleccionada
        Dim drvDoc As DataRowView
        ' Both lambdas read drvDoc, which is assigned just below, so they are valid only after
        ' that assignment.
        Dim Valor = Function(strCol As String) If(IsDBNull(drvDoc(strCol)), 0D, CDec(drvDoc(strCol)))
        Dim Texto = Function(strCol As String) drvDoc(strCol).ToString.Trim
        cnnBDOpeCdxIns = New SqlConnection
        Try
            ' If there is no selected row (index -1) or the view is empty, this throws, the Catch
            ' swallows it, and the panel keeps its previous values.
            drvDoc = davDoc.Item(grdDoc.CurrentRowIndex)
            strClave = Texto("aCve")
            cmbTip.Text = IIf(Texto("aTip") = "C", "Compra", "Entrada")
            txtPrv.Text = Texto("aNum")
            lblPrv.Text = Texto("aNom")
            lblDom.Text = Texto("aDom")
            lblCiu.Text = Texto("aCiu") & ", " & Texto("aEdo")
            modCiu = lblCiu.Text
            txtFac.Text = Texto("aFac")
            txtAlm.Text = Texto("aAlo")
            lblAlm.Text = Texto("aNalm")
            dtpFec.Text = CDate(drvDoc("aFec")).ToShortDateString
            decTca = Valor("aTca")
            ' A rate below 1, including a missing one, becomes 1, so the dollar conversions below
            ' never divide by zero.
            If decTca < 1 Then decTca = 1
            txtTca.Text = Format(decTca, "###0.00000")
            lblIva.Text = Format(Valor("aPiv"), "###0.0000")
            lblPorIva.Text = Format(Valor("aPiv"), "###0.00")
            fraMon.Enabled = True
            ' aMon empty or "0" means pesos. The frame is enabled only long enough to set the
            ' radio button, which also fires Exhibe_Moneda.
            If Texto("aMon") = "" Or Texto("aMon") = "0" Then radP.Checked = True Else radD.Checked = True
            fraMon.Enabled = False
            decTotIeps = Valor("aIep")
            mdecIeps = decTotIeps
            decTotIva = Valor("aIva")
            ' For dollar invoices the IVA is converted with the rate; for example, 320 at rate 20
            ' becomes 16.
            If radD.Checked Then decTotIva = decTotIva / decTca
            txtPed.Text = Texto("aPed")
            dtpFei.Text = If(IsDBNull(drvDoc("aFei")), Today, CDate(drvDoc("aFei"))).ToShortDateString
            dtpFecCad.Text = dtpFei.Text
            txtAdu.Text = Texto("aAdu")
            txtTabIva.Text = Texto("aTiv")
            lblPol.Text = Texto("aPol")
            modClavePol = lblPol.Text
            modCc = IIf(Texto("aCc") = "", "0", Texto("aCc"))
            decTotRetIsr = Valor("aRetIsr")
            decTotRetIva = Valor("aRetIva")
            Try
                cmbTipoFac.SelectedIndex = CInt(Texto("aTipFac"))
            Catch ex As Exception
                cmbTipoFac.SelectedIndex = 0
            End Try
            chkIva.Enabled = False

            ' Renglones de la factura (en dólares si la factura es en dólares)
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe2
            dapCdx = New SqlDataAdapter("SELECT * FROM vwMov WHERE aCve = @Cve", cnnBDOpeCdxIns)
            dapCdx.SelectCommand.Parameters.AddWithValue("@Cve", strClave)
            dapCdx.SelectCommand.CommandTimeout = mTimeOut
            Dim dasCdxIns As New DataSet
            dapCdx.Fill(dasCdxIns, "tblCdxIns")
            decTotSub = 0
            Dim decCan As Decimal = 0
            For Each dr As DataRow In dasCdxIns.Tables("tblCdxIns").Rows
                If radD.Checked Then
                    ' The unit price is converted to dollars and the extension recomputed; for
                    ' example, aUni 200 at rate 20 becomes 10, and with aCan 3 aExt becomes 30.
                    dr("aUni") = dr("aUni") / decTca
                    dr("aExt") = dr("aUni") * dr("aCan")
                End If
                ' The subtotal comes from quantity times unit price, not from the stored aExt.
                decTotSub = decTotSub + CDec(dr("aCan")) * CDec(dr("aUni"))
                decCan = decCan + CDec(dr("aCan"))
            Next
            davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
            grdCdx.DataSource = davCdxIns
            ' The total quantity is shown rounded to whole units.
            lblEti.Text = Format(Math.Round(decCan, 0), "####")

            ' Totales
            decTotSub = Math.Round(decTotSub, 2)
            decTotIva = Math.Round(decTotIva, 2)
            ' For example, subtotal 100, IVA 16, IEPS 0 and retentions 10 and 10.67 give 85.33.
            decTotTot = Math.Round(decTotSub + decTotIva + decTotIeps - decTotRetIsr - decTotRetIva, 2)
            mdecRetIsr = decTotRetIsr
            mdecRetIva = decTotRetIva
            lblReg.Text = davCdxIns.Count.ToString
            lblSub.Text = Format(decTotSub, "#,##0.00")
            txtIva.Text = Format(decTotIva, "#,##0.00")
            lblRetIsr.Text = Format(decTotRetIsr, "#,##0.00")
            lblRetIva.Text = Format(decTotRetIva, "#,##0.00")
            lblTot.Text = Format(decTotTot, "#,##0.00")

            ' Convierte a texto
            claImpTxt.Clase_DblImporte = Convert.ToDouble(decTotTot)
            claImpTxt.Clase_StrImporte = ""
            If radP.Checked Then claImpTxt.Clase_StrMoneda = "P" Else claImpTxt.Clase_StrMoneda = "D"
            claImpTxt.Clase_ConvierteImporteAtexto()
            modImptxt = claImpTxt.Clase_StrImporte
            If radP.Checked Then modImptxt = modImptxt & " M.N.)" Else modImptxt = modImptxt & " DLLS)"
            lblImporteTexto.Text = modImptxt
        Catch ex As Exception
        Finally
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as Leer_Variables2, for the first-label columns of davEti row intI.
    ''' </summary>
    Private Sub Leer_Variables1()
        Try
            strEmp1 = davEti.Item(intI).Item("aEmp1")
        Catch ex As Exception
            strEmp1 = ""
        End Try
        Try
            strCom1 = davEti.Item(intI).Item("aCom1")
        Catch ex As Exception
            strCom1 = ""
        End Try
        Try
            strFac1 = davEti.Item(intI).Item("aFac1")
        Catch ex As Exception
            strFac1 = ""
        End Try
        Try
            strFec1 = davEti.Item(intI).Item("aFec1")
        Catch ex As Exception
            strFec1 = ""
        End Try
        Try
            strIns1 = davEti.Item(intI).Item("aIns1")
        Catch ex As Exception
            strIns1 = ""
        End Try
        Try
            strDes1 = davEti.Item(intI).Item("aDes1")
        Catch ex As Exception
            strDes1 = ""
        End Try
        Try
            strFol1 = davEti.Item(intI).Item("aFol1")
        Catch ex As Exception
            strFol1 = ""
        End Try
        Try
            strFecCad1 = davEti.Item(intI).Item("aFecCad1")
        Catch ex As Exception
            strFecCad1 = ""
        End Try
    End Sub

    ''' <summary>
    ''' Blank or whitespace-only text becomes the bare literal NULL; anything else has its single
    ''' quotes doubled and is trimmed and quoted, so "ab'c " becomes 'ab''c'. Numeric arguments are
    ''' converted to String on the way in, and a Nothing argument throws at Trim.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        ' Prepara el string (campo) que se va a grabar o a leer
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return ("'" & strValor.Trim & "'")
        End If
    End Function

#End Region

End Class
