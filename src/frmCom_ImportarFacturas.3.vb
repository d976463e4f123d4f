Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmCom_ImportarFacturas
    Inherits System.Windows.Forms.Form

    Dim cnnBDCxp As SqlConnection
    Dim cnnBDOpePrv As SqlConnection
    Dim cnnBDOpePrvCorp As SqlConnection
    Dim cnnBDOpeDoc As SqlConnection
    Dim dapCdx As SqlDataAdapter
    Dim strCdx As String
    Dim davEti As DataView
    Dim davCdxIns As DataView
    Dim davDoc As DataView
    Dim dapDoc As SqlDataAdapter
    Dim strDoc As String
    Dim cmdDoc As SqlCommand
    Dim darDoc As SqlDataReader
    Dim strDatos As String
    Dim cmdDatos As SqlCommand
    Dim dapProveedores As SqlDataAdapter
    Dim cmdProveedores As SqlCommand
    Dim darProveedores As SqlDataReader
    Dim strProveedores As String
    Dim bolExisteDoc As Boolean
    Dim bolExistePrv As Boolean
    Dim bolErrCnx As Boolean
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
    Dim intLin As Integer
    Dim fs As FileStream
    Dim br As BinaryReader
    '''''Imports a otra bd
    Dim strcnnBDSvrCorpCxp As String
    Dim strcnnBDSvrCorpOpe As String
    Dim strNumPrvCorp As String
    Dim strNomPrvCorp As String
    Dim strNumFac As String
    Dim strNumPrv As String
    Dim strRfc As String
    Dim strClaveCxp As String
    Dim strFechaG As String
    Dim strFechaG2 As String
    Dim strDescripcion As String
    Dim strFecCad1 As String
    Dim strFecCad2 As String

    Friend WithEvents cmbTipoFac As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Each column is read in its own Try. A missing or DBNull column (DBNull cannot convert to
    ''' String) blanks only that field, and the rest are still read.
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

    Private Sub Crear_QRCode()
        strLinea = ""
        ' Fields are joined with "^". Case 1 with folio "F1" and company "01" starts "F1^01^...".
        ' Any other intLin leaves strLinea empty.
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
                strLinea = strLinea & ">" & strCom2
                strLinea = strLinea & "^" & strFac2
                strLinea = strLinea & "^" & strFec2
                strLinea = strLinea & "^" & strIns2
                strLinea = strLinea & "^" & strDes2
                strLinea = strLinea & "^" & strFecCad2
        End Select
        mQRCode = strLinea
        ' If the QR image is not written, Carga_Imagen still loads whatever file is at the path,
        ' or the default image.
        Try
            Call Crear_QrImage(mQRCode)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Crear_QrImage(ByVal str As String)
        Dim writer As New ZXing.BarcodeWriter
        writer.Format = ZXing.BarcodeFormat.QR_CODE
        ' The label is 150 by 150 pixels and is written in PNG format.
        writer.Options.Height = 150
        writer.Options.Width = 150
        Dim bm As Bitmap = writer.Write(str)
        bm.Save(mPathBmp & "\" & mQrCodeJpg, System.Drawing.Imaging.ImageFormat.Png)
    End Sub

    Private Sub Cargar_Imagen()
        For intI = 0 To davEti.Count
            Call Leer_Variables1()
            ' An empty folio skips the label, and the row's image column is left unchanged.
            If strFol1 <> "" Then
                intLin = 1
                Call Crear_QRCode()
                Call Carga_Imagen()
            End If
            ' A second label set per row is built only when mEti is 1.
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

    Private Sub Carga_Imagen()
        Try
            ' When the QR file is absent, the default image is loaded instead, so the row still
            ' receives an image.
            If IO.File.Exists(mPathBmp & mQrCodeJpg) Then
                fs = New FileStream(mPathBmp & mQrCodeJpg, FileMode.Open)
            Else
                fs = New FileStream("C:\SierraDocs\Imag\sierra1x.png", FileMode.Open)
            End If
            br = New BinaryReader(fs)

            Dim imgbin(fs.Length) As Byte
            ' ReadBytes returns a new array sized to the bytes read, replacing the one allocated
            ' above.
            imgbin = br.ReadBytes(fs.Length)
            Select Case intLin
                Case 1
                    ' The target row is the class field intI, so this only works when called from
                    ' inside the Cargar_Imagen loop.
                    davEti.Item(intI).Item("aJpg1") = imgbin
                Case 2
                    davEti.Item(intI).Item("aJpg2") = imgbin
            End Select

        Catch ex As Exception
        Finally
            br.Close()
            fs.Close()
        End Try
    End Sub

    Private Sub Leer_PrvSvrCorp()
        '*** Lee proveedores de la bd del server de corporativo ***
        Try
            strNumPrvCorp = ""
            strNomPrvCorp = ""
            bolExistePrv = False
            cnnBDOpePrv.ConnectionString = Me.strcnnBDSvrCorpOpe
            cnnBDOpePrv.Open()
            strProveedores = "SELECT * FROM OpePrv WHERE OpePrv_Rfc = " & PreparaStr(strRfc)
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrv)
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrv)
            darProveedores = cmdProveedores.ExecuteReader()
            ' Only the first row returned is used when several suppliers share the RFC. SELECT *
            ' is read by position: column 0 is the number and column 2 is the name.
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

    Private Sub Leer_DocCxpSvrCorp()
        ' The key is the corporate supplier number, then the invoice number, then "01". For
        ' example, supplier "P001" with invoice "A123" gives "P001A12301". Leer_PrvSvrCorp must
        ' run first, or strNumPrvCorp is "" and the key is just the invoice and "01".
        strClaveCxp = Me.strNumPrvCorp & Me.strNumFac & "01"
        Try
            bolExisteDoc = False
            cnnBDOpeDoc.ConnectionString = Me.strcnnBDSvrCorpCxp
            cnnBDOpeDoc.Open()
            ' Matches the same three parts that make up strClaveCxp. bolExisteDoc is cleared
            ' above, so a failed connection or query leaves it False, the same as "not found".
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

    Private Sub Actualiza_datosCxpSvrCorp()
        '*** Actualiza datos masivos ***
        Try
            cnnBDCxp.ConnectionString = Me.strcnnBDSvrCorpCxp
            cnnBDCxp.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDCxp)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            ' bolErrCnx is only ever set to True. None of these methods clears it, so it stays set
            ' for every later step.
            bolErrCnx = True
        Finally
            cmdDatos.Dispose()
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try
    End Sub

    Private Sub Grabar_CdxCxpSvrCorp()
        If radD.Checked Then
            ' In dollars, the description shows the total divided by the exchange rate. For
            ' example, 1850 / 18.5 gives "100 Dlls". A zero decTca raises DivideByZeroException
            ' here, outside the Try.
            strDescripcion = "F/ " & txtFac.Text.Trim & "/01 " & (decTotTot / decTca).ToString.Trim & " Dlls  "
        Else
            strDescripcion = "F/ " & txtFac.Text.Trim & "/01 "
        End If
        ' The branch id goes in front, so the 150-character cut below drops the end of the text
        ' and keeps the branch id.
        strDescripcion = Module1.mstrIdSuc & " " & strDescripcion
        If Len(strDescripcion) > 150 Then
            strDescripcion = Mid(strDescripcion, 1, 150)
        End If
        Try
            ' There is no column list, so these 15 values must stay in the column order of CxpCdx.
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
            ' The statement reaches Actualiza_datosCxpSvrCorp through strDatos. The adapter's
            ' InsertCommand is never executed here.
            strDatos = strCdx
            Call Actualiza_datosCxpSvrCorp()
        Catch ex As Exception
            bolErrCnx = True
        Finally
            dapCdx.Dispose()
        End Try
    End Sub

#Region "Codigo para leer PrvCorp y DocCxp en el server de CORP"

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
                        ' Column 1 of OpePrv is taken as the RFC. If that read fails, strRfc stays
                        ' "" while bolExistePrv is still True.
                        strRfc = darProveedores.GetString(1).Trim
                    Catch ex As Exception
                        strRfc = ""
                    End Try
                    bolExistePrv = True
                End If
            End If
        Catch ex As Exception
            ' This is the only lookup that shows its error. The corporate lookups swallow theirs
            ' and leave their flags False.
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdProveedores.Dispose()
            dapProveedores.Dispose()
            darProveedores.Close()
            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try
    End Sub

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

    Private Sub NuevoToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NuevoToolStripButton.Click
        Call Inicializar_Campos()
        Call Exhibe_Docs()
        Call Procesa_grid()
        Call Exhibe_Factura()
    End Sub

    Private Sub InsertarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsertarToolStripButton.Click
        ' -1 means no row is selected, so nothing is passed back.
        If Me.grdDoc.CurrentRowIndex <> -1 Then
            ' mInsert and mdavFacs hand the document view to the caller once this form closes.
            mInsert = 1
            mdavFacs = Me.davDoc
            Me.Close()
        End If
    End Sub

    Private Sub ImprimirToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImprimirToolStripButton.Click
        Dim frmImp As frmCom_ImpReportes
        Cursor.Current = Cursors.WaitCursor
        Call Exhibe_Factura()
        ' modCc is rewritten from code to label. Values other than "0" and "1", including a label
        ' left by an earlier print, stay as they are.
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
        modDecTca = CDec(txtTca.Text)
        modAloDes = lblAlm.Text.Trim
        modStaRei = "R"
        mTipFacRep = cmbTipoFac.SelectedIndex.ToString
        ' An empty order number selects report 46. Otherwise report 15 is used.
        If txtPed.Text = "" Then
            modRep = 46
        Else
            modRep = 15
        End If
        Try
            ' IVA text that is not a number is treated as 0 percent.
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
        ' The reprint is logged only after the report dialog has closed.
        Module1.strActividad = "Reporte: Reimprime compra " & txtFac.Text & ", " & dtpFec.Text & ", " & txtPrv.Text & ", " & lblPrv.Text.Trim
        Module1.Registra_seguridad()
    End Sub

    Private Sub CalcularToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalcularToolStripButton.Click
        Call Carga_Subtotal()
        Call Procesa_grid()
        Call Exhibe_Factura()
        Me.txtNombre.Focus()
    End Sub

End Class
