''' <summary>
''' Selector del CFDI (XML) de la compra, tomado de la carpeta de XML de compras que usa
''' frmCom_ManModCom (strPathCfdCom, armada igual con modCnx, modNomSvrSql y modAno). Omite los
''' UUID ya registrados en OpeDoc. Al elegir deja mUuid (UUID del TimbreFiscalDigital), mRfc (RFC
''' del emisor), mdecTot (Total) y mFile (nombre del archivo dentro de la carpeta) y se cierra; si
''' se cierra sin elegir, mUuid queda en "".
''' </summary>
Public Class frmCom_ConsultarFolFis

    'Variables para conexion
    Private cnnBDOpe As New SqlConnection()
    Private cmdDoc As New SqlCommand()
    Private darDoc As SqlDataReader
    Private strDoc As String

    Private datXml As New DataTable("tblXml")
    Private davXml As New DataView()
    Private strPathCfdCom As String
    Private colUsados As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    Private Sub frmCom_ConsultarFolFis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sin elección el folio queda vacío.
        mUuid = ""
        ' La misma carpeta que arma frmCom_ManModCom al cargar: la local en modos 0 y 2, la del
        ' servidor en modo 1.
        If Val(modCnx) = 1 Then
            strPathCfdCom = "\\" & modNomSvrSql & "\c\\SierraDocs\FE\Compras\Cfd\" & modAno
        Else
            strPathCfdCom = Mid(CurDir, 1, 2) & "\SierraDocs\FE\Compras\Cfd\" & modAno
        End If
        lblCarpeta.Text = "Carpeta: " & strPathCfdCom
        grdXml.AutoGenerateColumns = False
        Leer_Usados()
        Leer_Xmls()
        CenterToScreen()
        txtBuscar.Focus()
    End Sub

    '--- UUID ya registrados en compras
    Private Sub Leer_Usados()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strDoc = "SELECT OpeDoc_Uuid FROM OpeDoc WHERE OpeDoc_Uuid IS NOT NULL"
            cmdDoc = New SqlCommand(strDoc, cnnBDOpe)
            darDoc = cmdDoc.ExecuteReader
            While darDoc.Read
                If Not darDoc.IsDBNull(0) Then
                    If darDoc.GetString(0).Trim <> "" Then colUsados.Add(darDoc.GetString(0).Trim)
                End If
            End While
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If darDoc IsNot Nothing Then darDoc.Close()
            cmdDoc.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    '--- Lee los XML de la carpeta y carga en el grid los CFDI timbrados no usados
    Private Sub Leer_Xmls()
        datXml.Columns.Add("aUuid", GetType(String))
        datXml.Columns.Add("aRfc", GetType(String))
        datXml.Columns.Add("aNom", GetType(String))
        datXml.Columns.Add("aFec", GetType(String))
        datXml.Columns.Add("aTot", GetType(Decimal))
        datXml.Columns.Add("aFile", GetType(String))
        davXml = datXml.DefaultView
        grdXml.DataSource = davXml

        Try
            If Not Directory.Exists(strPathCfdCom) Then
                MessageBox.Show("No existe la carpeta de XML de compras" & Chr(13) & strPathCfdCom, "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            For Each strArch As String In Directory.GetFiles(strPathCfdCom, "*.xml")
                Leer_Cfdi(strArch)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Agrega un renglón por CFDI: Comprobante (Fecha, Total), Emisor (Rfc, Nombre) y
    ''' TimbreFiscalDigital (UUID). Acepta los atributos de la versión 3.2 en minúsculas. Un archivo
    ''' que no es CFDI, no está timbrado o cuyo UUID ya se usó se omite.
    ''' </summary>
    Private Sub Leer_Cfdi(ByVal strArch As String)
        Dim xmlDoc As New System.Xml.XmlDocument()
        Dim xmlCom As System.Xml.XmlElement
        Dim xmlEmi As System.Xml.XmlElement = Nothing
        Dim xmlTim As System.Xml.XmlElement = Nothing
        Dim strUuid As String
        Dim decTot As Decimal
        Dim drXml As DataRow

        Try
            ' Por bytes: Load(String) toma el nombre como URI y pierde la carpeta "\\servidor\c\..." (modo 1) bajo Mono.
            xmlDoc.Load(New MemoryStream(File.ReadAllBytes(strArch)))
            xmlCom = xmlDoc.DocumentElement
            If xmlCom Is Nothing OrElse xmlCom.LocalName <> "Comprobante" Then Exit Sub
            For Each xmlNodo As System.Xml.XmlElement In xmlCom.GetElementsByTagName("*")
                If xmlNodo.LocalName = "Emisor" And xmlEmi Is Nothing Then xmlEmi = xmlNodo
                If xmlNodo.LocalName = "TimbreFiscalDigital" And xmlTim Is Nothing Then xmlTim = xmlNodo
            Next
            If xmlTim Is Nothing Then Exit Sub
            strUuid = Atributo(xmlTim, "UUID")
            If strUuid = "" Or colUsados.Contains(strUuid) Then Exit Sub

            Decimal.TryParse(Atributo(xmlCom, "Total"), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, decTot)
            drXml = datXml.NewRow()
            drXml("aUuid") = strUuid
            drXml("aRfc") = If(xmlEmi Is Nothing, "", Atributo(xmlEmi, "Rfc"))
            drXml("aNom") = If(xmlEmi Is Nothing, "", Atributo(xmlEmi, "Nombre"))
            drXml("aFec") = Mid(Atributo(xmlCom, "Fecha"), 1, 10)
            drXml("aTot") = decTot
            drXml("aFile") = Path.GetFileName(strArch)
            datXml.Rows.Add(drXml)
        Catch ex As Exception
            ' Un XML mal formado no es un CFDI de compra: se omite.
        End Try
    End Sub

    '--- Valor de un atributo, p. ej. "Total" o, en CFDI 3.2, "total"
    Private Function Atributo(ByVal xmlNodo As System.Xml.XmlElement, ByVal strNombre As String) As String
        Dim strValor As String = xmlNodo.GetAttribute(strNombre)
        If strValor = "" Then strValor = xmlNodo.GetAttribute(LCase(Mid(strNombre, 1, 1)) & Mid(strNombre, 2))
        Return strValor.Trim
    End Function

    '--- Filtra por RFC, nombre del emisor o UUID
    Private Sub txtBuscar_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBuscar.TextChanged
        Dim strFiltro As String = FiltroLike(txtBuscar.Text.Trim)
        Try
            If strFiltro = "" Then
                davXml.RowFilter = ""
            Else
                davXml.RowFilter = "aRfc LIKE '%" & strFiltro & "%' OR aNom LIKE '%" & strFiltro & "%' OR aUuid LIKE '" & strFiltro & "%'"
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub txtBuscar_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuscar.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        ElseIf e.KeyCode = Keys.Down Then
            grdXml.Focus()
        End If
    End Sub

    Private Sub grdXml_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdXml.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            Seleccionar()
        End If
    End Sub

    Private Sub grdXml_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdXml.CellDoubleClick
        If e.RowIndex >= 0 Then Seleccionar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Seleccionar()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Close()
    End Sub

    '--- Regresa el CFDI del renglón actual y cierra
    Private Sub Seleccionar()
        If grdXml.CurrentRow Is Nothing Then Beep() : Exit Sub
        Try
            Dim drvXml As DataRowView = CType(grdXml.CurrentRow.DataBoundItem, DataRowView)
            mUuid = drvXml("aUuid").ToString
            mRfc = drvXml("aRfc").ToString
            mdecTot = CDec(drvXml("aTot"))
            mFile = drvXml("aFile").ToString
        Catch ex As Exception
            mUuid = ""
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Close()
        End Try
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
