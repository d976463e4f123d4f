' Builds QR-code images for the rows of davEti and records supplier invoices in a corporate
' payables database. Label fields come from the form (Asignar_Variables1/2) or from a davEti row
' (Leer_Variables1/2) and are held in shared fields. Crear_QRCode joins them into a payload, and
' Crear_QrImage writes that payload as an image file. Carga_Imagen then copies the file's bytes
' into the row's aJpg1 or aJpg2 column, with intI choosing the row and intLin the column. For
' payables, Leer_Rfc finds the supplier's RFC locally, and the corporate lookups map that RFC to a
' corporate supplier number and name. The Grabar methods then insert the document and its detail
' row through Actualiza_datosCxpSvrCorp, which runs whatever SQL is in strDatos.
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports System.Data
Imports CrystalDecisions.Shared
Imports System.IO
Imports System.Drawing
Imports AlviLio.clases
Imports System.Drawing.Printing

Partial Public Class frmCom_ReimprimeFac
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Captures the first label's fields from the form and from the grid's current row. Each field
    ''' has its own Try, so a field that throws becomes empty without stopping the rest.
    ''' </summary>
    Private Sub Asignar_Variables1()
        Try
            strEmp1 = modNombreEmpresa
        Catch exc As Exception
            strEmp1 = ""
        End Try

        Try
            strCom1 = mNombreComercial
        Catch exc As Exception
            strCom1 = ""
        End Try

        Try
            strFac1 = txtFac.Text
        Catch exc As Exception
            strFac1 = ""
        End Try

        Try
            strFec1 = dtpFec.Text
        Catch exc As Exception
            strFec1 = ""
        End Try

        ' Reads from the davCdxIns row at grdCdx's current row index. With no current row the
        ' lookup throws, and the field is left empty.
        Try
            strIns1 = davCdxIns.Item(grdCdx.CurrentRowIndex).Item("aIns").ToString.Trim
        Catch EXC As Exception
            strIns1 = ""
        End Try

        Try
            strDes1 = davCdxIns.Item(grdCdx.CurrentRowIndex).Item("aTxt").ToString.Trim
        Catch EXC As Exception
            strDes1 = ""
        End Try

        Try
            strFol1 = strFol
        Catch exc As Exception
            strFol1 = ""
        End Try

        Try
            strFecCad1 = dtpFecCad.Text
        Catch exc As Exception
            strFecCad1 = ""
        End Try

        Try
            strUpc1 = davCdxIns.Item(grdCdx.CurrentRowIndex).Item("aUpc").ToString.Trim
        Catch EXC As Exception
            strUpc1 = ""
        End Try
    End Sub

    ''' <summary>
    ''' Fills the second label's fields from the same sources as Asignar_Variables1, except the
    ''' expiry date, which it does not set.
    ''' </summary>
    Private Sub Asignar_Variables2()
        Try
            strEmp2 = modNombreEmpresa
        Catch exc As Exception
            strEmp2 = ""
        End Try
        Try
            strCom2 = mNombreComercial
        Catch exc As Exception
            strCom2 = ""
        End Try
        Try
            strFac2 = txtFac.Text
        Catch exc As Exception
            strFac2 = ""
        End Try
        Try
            strFec2 = dtpFec.Text
        Catch exc As Exception
            strFec2 = ""
        End Try
        Try
            strIns2 = davCdxIns.Item(grdCdx.CurrentRowIndex).Item("aIns").ToString.Trim
        Catch exc As Exception
            strIns2 = ""
        End Try
        Try
            strDes2 = davCdxIns.Item(grdCdx.CurrentRowIndex).Item("aTxt").ToString.Trim
        Catch exc As Exception
            strDes2 = ""
        End Try
        Try
            strFol2 = strFol
        Catch exc As Exception
            strFol2 = ""
        End Try
        Try
            strUpc2 = davCdxIns.Item(grdCdx.CurrentRowIndex).Item("aUpc").ToString.Trim
        Catch exc As Exception
            strUpc2 = ""
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the first label's fields from davEti row intI, so intI must be set before the call.
    ''' Any missing or unconvertible column leaves that field empty.
    ''' </summary>
    Private Sub Leer_Variables1()
        Try
            strEmp1 = davEti.Item(intI).Item("aEmp1")
        Catch exc As Exception
            strEmp1 = ""
        End Try

        Try
            strCom1 = davEti.Item(intI).Item("aCom1")
        Catch exc As Exception
            strCom1 = ""
        End Try

        Try
            strFac1 = davEti.Item(intI).Item("aFac1")
        Catch exc As Exception
            strFac1 = ""
        End Try

        Try
            strFec1 = davEti.Item(intI).Item("aFec1")
        Catch exc As Exception
            strFec1 = ""
        End Try

        Try
            strIns1 = davEti.Item(intI).Item("aIns1")
        Catch exc As Exception
            strIns1 = ""
        End Try

        Try
            strDes1 = davEti.Item(intI).Item("aDes1")
        Catch EXC As Exception
            strDes1 = ""
        End Try

        Try
            strFol1 = davEti.Item(intI).Item("aFol1")
        Catch exc As Exception
            strFol1 = ""
        End Try

        Try
            strFecCad1 = davEti.Item(intI).Item("aFecCad1")
        Catch exc As Exception
            strFecCad1 = ""
        End Try

        ' Stores the UPC in the shared strUpc rather than strUpc1, so strUpc always holds
        ' whichever label was read last. This matches Crear_QRCode, which is called right after
        ' each read.
        Try
            strUpc = CStr(davEti.Item(intI).Item("aUpc1").Trim())
        Catch exc As Exception
            strUpc = ""
        End Try
    End Sub

    ''' <summary>
    ''' Same as Leer_Variables1 but reads the columns with suffix 2 into the second label's fields.
    ''' </summary>
    Private Sub Leer_Variables2()
        Try
            strEmp2 = davEti.Item(intI).Item("aEmp2")
        Catch exc As Exception
            strEmp2 = ""
        End Try

        Try
            strCom2 = davEti.Item(intI).Item("aCom2")
        Catch exc As Exception
            strCom2 = ""
        End Try

        Try
            strFac2 = davEti.Item(intI).Item("aFac2")
        Catch exc As Exception
            strFac2 = ""
        End Try

        Try
            strFec2 = davEti.Item(intI).Item("aFec2")
        Catch exc As Exception
            strFec2 = ""
        End Try

        Try
            strIns2 = davEti.Item(intI).Item("aIns2")
        Catch exc As Exception
            strIns2 = ""
        End Try

        Try
            strDes2 = davEti.Item(intI).Item("aDes2")
        Catch EXC As Exception
            strDes2 = ""
        End Try

        Try
            strFol2 = davEti.Item(intI).Item("aFol2")
        Catch exc As Exception
            strFol2 = ""
        End Try


        Try
            strFecCad2 = davEti.Item(intI).Item("aFecCad2")
        Catch exc As Exception
            strFecCad2 = ""
        End Try

        Try
            strUpc = CStr(davEti.Item(intI).Item("aUpc2").Trim())
        Catch exc As Exception
            strUpc = ""
        End Try
    End Sub

    ''' <summary>
    ''' Builds the QR payload in strLinea and hands it to Crear_QrImage. With chkUpc checked the
    ''' payload is only strUpc. Otherwise intLin picks label 1 or 2, and that label's fields are
    ''' joined with "^" in this order: folio, company, commercial name, invoice, date, ins,
    ''' description, expiry. For example, folio F1, company A, invoice 77 and the other fields empty
    ''' give "F1^A^^77^^^^".
    ''' </summary>
    Private Sub Crear_QRCode()
        Dim ok As Boolean = True

        strLinea = ""
        Dim chk As Boolean = chkUpc.Checked
        Select Case chk
            Case False
                ' An intLin other than 1 or 2 leaves strLinea empty.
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
            Case ok
                strLinea = strUpc
        End Select

        mQRCode = strLinea
        ' Any error while drawing or saving the image is swallowed. Carga_Imagen then loads
        ' whatever file already sits at the QR path, or the fallback image if there is none.
        Try
            Crear_QrImage(CStr(mQRCode))
        Catch exc As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Encodes str as a 150x150 QR code and saves it as PNG at mPathBmp\mQrCodeJpg. Each call
    ''' overwrites the previous image, which is why Carga_Imagen must read the file before the next
    ''' call.
    ''' </summary>
    Public Sub Crear_QrImage(ByVal str As String)
        Dim qrCode As New ZXing.BarcodeWriter
        qrCode.Format = ZXing.BarcodeFormat.QR_CODE
        qrCode.Options.Height = 150
        qrCode.Options.Width = 150
        Dim bmp As Bitmap
        bmp = qrCode.Write(str)

        bmp.Save(mPathBmp & "\" & mQrCodeJpg, System.Drawing.Imaging.ImageFormat.Png)
        ' The bitmap exists only in memory once saved. Disposing it releases its GDI resources on
        ' every call.
        bmp.Dispose()
    End Sub

    ''' <summary>
    ''' Walks davEti by the shared index intI, which Leer_Variables and Carga_Imagen also read. A
    ''' label is imaged only when its folio is non-empty. The second label of a row is considered
    ''' only when mEti is 1.
    ''' </summary>
    Private Sub Cargar_Imagen()
        For intI = 0 To davEti.Count
            Leer_Variables1()
            If strFol1 <> "" Then
                'crea  qr para cntmp1 y cargar jpg en cntmp1_qr para enviar a impresora
                intLin = 1
                Crear_QRCode()
                Carga_Imagen()
            End If

            If mEti = 1 Then
                Leer_Variables2()
                If strFol2 <> "" Then
                    'crea  qr para cntmp1 y cargar jpg en cntmp1_qr para enviar a impresora
                    intLin = 2
                    Crear_QRCode()
                    Carga_Imagen()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the image file's bytes into davEti row intI: into aJpg1 when intLin is 1, or into
    ''' aJpg2 when intLin is 2. Any failure is ignored, and that column keeps its earlier value.
    ''' </summary>
    Private Sub Carga_Imagen()
        Try

            ' Falls back to a fixed image when no QR file exists, so the row still gets a picture.
            If File.Exists(mPathBmp & "\" & mQrCodeJpg) Then
                fs = New FileStream(mPathBmp & "\" & mQrCodeJpg, FileMode.Open)    'pathbmp
            Else
                fs = New FileStream("C:\SierraDocs\Imag\sierra1x.png", FileMode.Open)
            End If

            br = New BinaryReader(fs)
            Dim b(fs.Length) As Byte
            b = br.ReadBytes((fs.Length))

            Select Case intLin
                Case 1
                    davEti.Item(intI).Item("aJpg1") = b
                Case 2
                    davEti.Item(intI).Item("aJpg2") = b
            End Select

        Catch
        Finally
            ' Neither image may exist (no QR file and no fallback): nothing was opened then.
            br?.Close()
            fs?.Close()
        End Try
    End Sub

#Region "Cxp"

    ''' <summary>
    ''' Looks up the supplier in the corporate operations database by strRfc, which Leer_Rfc sets.
    ''' From the first matching row it takes column 0 as the corporate number and column 2 as the
    ''' name. bolExistePrv reports whether a row was found.
    ''' </summary>
    Private Sub Leer_PrvSvrCorp()
        ' The outputs are cleared first, so a failed connection or query leaves them empty and
        ' bolExistePrv False.
        Try
            strNumPrvCorp = ""
            strNomPrvCorp = ""
            bolExistePrv = False

            cnnBDOpePrv.ConnectionString = strcnnBDSvrCorpOpe
            cnnBDOpePrv.Open()
            strProveedores = "SELECT * FROM OpePrv " & _
            "WHERE OpePrv_Rfc = " & PreparaStr(strRfc)
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrv)
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrv)
            darProveedores = cmdProveedores.ExecuteReader()
            If darProveedores.HasRows = True Then
                If darProveedores.Read() Then
                    Try
                        strNumPrvCorp = darProveedores.GetString(0).Trim()
                    Catch exc As Exception
                        strNumPrvCorp = ""
                    End Try

                    Try
                        strNomPrvCorp = darProveedores.GetString(2).Trim()
                    Catch exc As Exception
                        strNomPrvCorp = ""
                    End Try

                    bolExistePrv = True
                End If
            End If

        Catch EXC As Exception

        Finally
            cmdProveedores.Dispose()
            dapProveedores.Dispose()
            If darProveedores IsNot Nothing Then darProveedores.Close()

            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets bolExisteDoc when CxpDoc already holds a row for this corporate supplier, invoice
    ''' number and sequence "01". It needs strNumPrvCorp from a prior supplier lookup.
    ''' </summary>
    Private Sub Leer_DocCxpSvrCorp() 'Para confirmar si existe documentos mismo # a grabar
        ' The key is supplier number, then invoice number, then "01". For example, supplier P9 and
        ' invoice 77 give P977 01 written together as "P97701".
        strClaveCxp = strNumPrvCorp & strNumFac & "01"
        Try
            bolExisteDoc = False

            cnnBDOpeDoc.ConnectionString = strcnnBDSvrCorpCxp
            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM CxpDoc " & _
                     "WHERE CxpDoc_Prv = " & PreparaStr(strNumPrvCorp) & _
                     " AND CxpDoc_Doc = " & PreparaStr(strNumFac) & _
                     " AND CxpDoc_Num = " & PreparaStr("01")

            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader()

            If darDoc.HasRows = True Then
                If darDoc.Read() Then
                    bolExisteDoc = True
                End If
            End If

        Catch EXC As Exception

        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            If darDoc IsNot Nothing Then darDoc.Close()

            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the payable document into the corporate CxpDoc table and then its detail row. The
    ''' due date is the invoice date plus intDias when intDias is positive, or the invoice date
    ''' itself otherwise; both dates are written as yyyyMMdd.
    ''' </summary>
    Private Sub Grabar_DocCxpSvrCorp()
        bolErrCnx = False
        modTipCxp = "001"
        strClaveCxp = strNumPrvCorp & txtFac.Text.Trim & "01"
        datFecFac = dtpFec.Text
        strFechaG = Format(datFecFac.Date, "yyyyMMdd").ToString
        If intDias > 0 Then
            datVen = datFecFac.Date.AddDays(intDias)
        Else
            datVen = datFecFac.Date
        End If
        strFechaG2 = Format(datVen.Date, "yyyyMMdd").ToString

        ' When the peso option is not selected, the total is converted with the exchange rate. For
        ' example, 100 at decTca 20 is stored as 2000, and decTotTot keeps the converted value for
        ' Grabar_CdxCxpSvrCorp.
        If radP.Checked = False Then
            decTotTot = decTotTot * decTca      'si factura es en dolar dpeems grabar en pesos decTca
        End If
        Try
            strDoc = "INSERT INTO CxpDoc VALUES (" & PreparaStr(strClaveCxp) & "," & PreparaStr(txtFac.Text.Trim) & "," & PreparaStr("01") & "," _
            & PreparaStr(strNumPrvCorp) & "," & PreparaStr(strNomPrvCorp) & "," & PreparaStr(CStr(decTotTot)) & "," & PreparaStr(CStr(decLimCre)) & "," _
            & PreparaStr(strFechaG) & "," & PreparaStr(strFechaG2) & "," & PreparaStr(CStr(CDec(txtTca.Text))) _
                         & "," & PreparaStr(modTipCxp) & "," & PreparaStr(modClavePol) & "," & PreparaStr("COM") & ")"

            ' The adapter command is only built here; the statement itself runs through strDatos
            ' in Actualiza_datosCxpSvrCorp.
            dapDoc.InsertCommand = New SqlCommand(strDoc, cnnBDCxp)
            strDatos = strDoc
            Actualiza_datosCxpSvrCorp()
        Catch ex As Exception
            bolErrCnx = True

        Finally
            dapDoc.Dispose()

        End Try

        ' Runs only when the document insert succeeded.
        If Not bolErrCnx Then Grabar_CdxCxpSvrCorp()
    End Sub

    ''' <summary>
    ''' Opens the corporate payables connection, runs the statement in strDatos as a non-query, and
    ''' closes the connection again. A failure sets bolErrCnx, and callers rely on that flag because
    ''' no exception reaches them.
    ''' </summary>
    Private Sub Actualiza_datosCxpSvrCorp()
        Try
            cnnBDCxp.ConnectionString = strcnnBDSvrCorpCxp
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
    ''' Inserts the detail row for the document keyed by strClaveCxp. It must run after
    ''' Grabar_DocCxpSvrCorp, which sets the key, the dates, the tipo and the converted total.
    ''' </summary>
    Private Sub Grabar_CdxCxpSvrCorp()
        If radD.Checked Then
            ' Divides the converted total back by the rate to show the dollar amount. For example,
            ' 2000 / 20 gives "100 Dlls".
            strDescripcion = "F/ " & txtFac.Text.Trim & "/01 " & (decTotTot / decTca).ToString.Trim & " Dlls  "
        Else
            strDescripcion = "F/ " & txtFac.Text.Trim & "/01 "
        End If
        strDescripcion = mstrIdSuc & " " & strDescripcion
        ' The description, including the branch prefix, is cut to 150 characters.
        If Len(strDescripcion) > 150 Then
            strDescripcion = Mid(strDescripcion, 1, 150)
        End If

        Try
            strCdx = "INSERT INTO CxpCdx VALUES (" & PreparaStr(strClaveCxp) & "," & PreparaStr(txtFac.Text.Trim) & "," & PreparaStr("01") & "," _
            & PreparaStr(strNumPrvCorp) & "," & PreparaStr(strNomPrvCorp) & "," & PreparaStr("0") & "," & PreparaStr(CStr(0)) & "," & PreparaStr(CStr(decTotTot)) _
            & "," & PreparaStr(strFechaG) _
                & "," & PreparaStr(strFechaG2) & "," & PreparaStr(strDescripcion) & "," & PreparaStr(CStr(CDec(txtTca.Text))) _
                & "," & PreparaStr(modTipCxp) & "," & PreparaStr(modClavePol) _
                & "," & PreparaStr("") & ")"

            dapCdx.InsertCommand = New SqlCommand(strCdx, cnnBDCxp)
            strDatos = strCdx
            Actualiza_datosCxpSvrCorp()
        Catch ex As Exception
            bolErrCnx = True
        Finally
            dapCdx.Dispose()
        End Try
    End Sub

#End Region

#Region "Diot"

    ''' <summary>
    ''' Reads the supplier's RFC (column 1) from the local operations database by the key strNumPrv.
    ''' This fills strRfc for the corporate lookups. Unlike the corporate lookups, it shows any
    ''' error in a message box.
    ''' </summary>
    Private Sub Leer_Rfc()
        Try
            bolExistePrv = False
            strRfc = ""

            cnnBDOpePrv.ConnectionString = modstrcnnBDOpe
            cnnBDOpePrv.Open()
            strProveedores = "SELECT * FROM OpePrv " & _
            "WHERE OpePrv_Cve = " & PreparaStr(strNumPrv)
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrv)
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrv)
            darProveedores = cmdProveedores.ExecuteReader()
            If darProveedores.HasRows = True Then
                If darProveedores.Read() Then
                    Try
                        strRfc = darProveedores.GetString(1).Trim()
                    Catch exc As Exception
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
    ''' Same lookup as Leer_PrvSvrCorp, but it runs on the separate cnnBDOpePrvCorp connection
    ''' object.
    ''' </summary>
    Private Sub Leer_PrvSvrCorp2()
        Try
            strNumPrvCorp = ""
            strNomPrvCorp = ""
            bolExistePrv = False

            cnnBDOpePrvCorp.ConnectionString = strcnnBDSvrCorpOpe
            cnnBDOpePrvCorp.Open()
            strProveedores = "SELECT * FROM OpePrv " & _
            "WHERE OpePrv_Rfc = " & PreparaStr(strRfc)
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrvCorp)
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrvCorp)
            darProveedores = cmdProveedores.ExecuteReader()
            If darProveedores.HasRows = True Then
                If darProveedores.Read() Then
                    Try
                        strNumPrvCorp = darProveedores.GetString(0).Trim()
                    Catch exc As Exception
                        strNumPrvCorp = ""
                    End Try

                    Try
                        strNomPrvCorp = darProveedores.GetString(2).Trim()
                    Catch exc As Exception
                        strNomPrvCorp = ""
                    End Try

                    bolExistePrv = True
                End If
            End If

        Catch EXC As Exception

        Finally
            cmdProveedores.Dispose()
            dapProveedores.Dispose()
            darProveedores.Close()

            cnnBDOpePrvCorp.Close()
            cnnBDOpePrvCorp.Dispose()
        End Try
    End Sub

#End Region

End Class
