' Loads purchase-form data from the databases: documents, items, VAT and IEPS rates, warehouses,
' suppliers with their city and zone, groups, customs entries, account names and invoices to copy.
' Most routines open a connection from a module connection string, run one query, copy columns
' into form fields and controls, set a bolExiste flag and release everything in Finally, showing
' any error in a message box. Routines hand keys and results to each other through shared fields
' rather than parameters, so each input field must be set before the call and its output read
' before another lookup overwrites it. Nested lookups run on separate connection objects because
' the outer reader is still open on its own connection while they execute.
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Object
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32
Partial Public Class frmCom_Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' IEPS table key of the item, written by Leer_PorIeps from column 44 (or "00" when unreadable)
    ''' and read by Leer_PorcIeps, which has no parameter of its own.
    ''' </summary>
    Dim strTabIeps As String
    ''' <summary>
    ''' Only checks whether OpeDoc has a row for strClave; bolExisteDoc is reset first, so a failed
    ''' or empty query leaves it False and nothing else is loaded.
    ''' </summary>
    Private Sub Leer_Doc()
        Try
            bolExisteDoc = False
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            ' PreparaStr quotes the key, and an empty key becomes the word NULL, which no row
            ' matches with an equals comparison, so bolExisteDoc stays False.
            strDoc = "SELECT * FROM OpeDoc WHERE OpeDoc_Cve = " & PreparaStr(strClave)

            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)

            darDoc = cmdDoc.ExecuteReader
            If darDoc.HasRows = True Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If

        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Checks whether the supplier invoice typed in txtPrv and txtFac already exists as payment
    ''' number 01 in the payables documents.
    ''' </summary>
    Private Sub Leer_DocCxp()
        ' The composite key is built before the query and kept in strClaveCxp for later use; for
        ' supplier "P7" and invoice "F100" it becomes "P7F10001".
        strClaveCxp = Me.txtPrv.Text.Trim & Me.txtFac.Text.Trim & "01"

        Try
            bolExisteDoc = False

            If Mid(modVecCom, 108, 1) = "1" Then ' --carga del servidor corporativo
                cnnBDOpeDoc.ConnectionString = mcnnBDSvrCorpCxp
            Else
                cnnBDOpeDoc.ConnectionString = modstrcnnBDCxp
            End If

            cnnBDOpeDoc.Open()
            ' The query matches the three parts as separate columns instead of the concatenated
            ' key, so padding or length of each part does not matter here.
            strDoc = "SELECT * FROM CxpDoc WHERE CxpDoc_Prv = " & PreparaStr(Me.txtPrv.Text.Trim) & " AND CxpDoc_Doc = " & PreparaStr(Me.txtFac.Text.Trim) & " AND CxpDoc_Num = " & PreparaStr("01")

            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)

            darDoc = cmdDoc.ExecuteReader
            If darDoc.HasRows = True Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If

        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same check as Leer_DocCxp but on the corporate server, keyed by strNumPrvCorp and strNumFac,
    ''' so Leer_PrvSvrCorp must have filled strNumPrvCorp first; when it is empty the supplier part
    ''' becomes NULL and no row matches.
    ''' </summary>
    Private Sub Leer_DocCxpSvrCorp()
        strClaveCxp = strNumPrvCorp & strNumFac & "01"

        Try
            bolExisteDoc = False

            ' --carga del servidor corporativo

            cnnBDOpeDoc.ConnectionString = strcnnBDSvrCorpCxp

            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM CxpDoc WHERE CxpDoc_Prv = " & PreparaStr(strNumPrvCorp) & " AND CxpDoc_Doc = " & PreparaStr(strNumFac) & " AND CxpDoc_Num = " & PreparaStr("01")

            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)

            darDoc = cmdDoc.ExecuteReader
            If darDoc.HasRows = True Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If

        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the item typed in txtTipIns plus txtIns, fills its name, unit and unit price on the
    ''' form, and when flagged looks up its VAT and IEPS rates and its stock.
    ''' </summary>
    Private Sub Leer_Ins()
        strNomIns = ""
        strClaveIns = txtTipIns.Text & txtIns.Text

        ' Copy of the key taken at entry, used later to restore strClaveIns before the IEPS
        ' lookup.
        Dim strCveInsAux As String = txtTipIns.Text & txtIns.Text

        ' Runs first so decTca is at least 1 before the dollar conversion below divides by it.
        Tipo_de_Cambio()

        Try
            bolExisteIns = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)

            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            darIns = cmdIns.ExecuteReader
            If darIns.HasRows = True Then
                If darIns.Read Then
                    Try
                        Me.lblIns.Text = darIns.GetString(1).Trim
                    Catch ex As Exception
                        Me.lblIns.Text = ""
                    End Try
                    strNomIns = Me.lblIns.Text.Trim

                    Try
                        ' Packing factor: how many consumption units one purchase unit holds; it
                        ' multiplies the unit price further down.
                        decEmp = darIns.GetDecimal(37)
                    Catch ex As Exception
                        decEmp = 1
                    End Try

                    ' A zero factor is treated as 1 so the multiplication below cannot wipe out
                    ' the price; decFem keeps the same value for later use.
                    If decEmp = 0 Then decEmp = 1
                    decFem = decEmp

                    Try
                        strUco = darIns.GetString(2).Trim
                    Catch ex As Exception
                        strUco = ""
                    End Try
                    Try
                        strUem = darIns.GetString(38).Trim
                    Catch ex As Exception
                        ' When column 38 cannot be read, the unit label already on the form is
                        ' reused as the purchase unit.
                        strUem = lblUni.Text.Trim
                    End Try
                    txtUni.Enabled = True
                    Try
                        decCtoDls = darIns.GetDecimal(22)
                    Catch ex As Exception
                        decCtoDls = 0
                    End Try

                    ' Column 4 is taken as the cost in pesos; in dollar mode it is divided by the
                    ' exchange rate, e.g. 340 with a rate of 17 gives 20.
                    Try
                        decUni = darIns.GetDecimal(4)
                        If radD.Checked = True Then
                            decUni = decUni / decTca
                        End If
                    Catch ex As Exception
                        decUni = 0
                    End Try

                    ' In dollar mode a positive dollar cost from column 22 replaces the converted
                    ' peso cost entirely.
                    If radD.Checked = True And decCtoDls > 0 Then
                        decUni = decCtoDls
                    End If

                    ' The per-unit price is shown and passed through Autoriza_Unitario before the
                    ' packing factor is applied, so that step sees the consumption-unit price.
                    txtUni.Text = Format((decUni), "#,##0.0000").ToString 'formateado con precioU del procios.xls
                    Autoriza_Unitario()

                    ' With a factor other than 1 the price is scaled to the purchase unit: a unit
                    ' price of 20 with a factor of 12 is displayed as 240.0000.
                    If decEmp <> 1 Then
                        Me.lblUni.Text = strUem 'Unidad de empaque(insumo compra)
                        decUni = decUni * decEmp
                    Else
                        Me.lblUni.Text = strUco    'Unidad de captura(de consumo)
                    End If
                    txtUni.Text = Format((decUni), "#,##0.0000").ToString 'formateado con precioU del procios.xls

                    Try
                        strTiv = darIns.GetString(14).Trim
                    Catch ex As Exception
                        strTiv = "1"   'iva normal
                    End Try
                    ' Position 3 of modVecCom switches on the tax lookups; Leer_PorIva and
                    ' Leer_PorIeps use their own connections, so they can run while darIns is
                    ' still open here.
                    If Mid(modVecCom, 3, 1) = "1" Then
                        Me.txtTabIva.Text = strTiv 'clave de tasa de iva
                        strTabIva = Me.txtTabIva.Text
                        Leer_PorIva()

                        ' Restores the key taken at entry so Leer_PorIeps reads the same item even
                        ' if an earlier call in between changed strClaveIns.
                        strClaveIns = strCveInsAux   'llave del insumo para sacar el porcentaje de ieps

                        Leer_PorIeps(strClaveIns)
                    End If
                    ' Position 23 of modVecCom switches on the stock display for the item.
                    If Mid(modVecCom, 23, 1) = "1" Then
                        Exhibe_Existencia()
                    End If

                    Try
                        ' Read after the nested lookups; it still works because Leer_PorIeps uses
                        ' local command and reader variables instead of cmdIns and darIns.
                        strVecSel = darIns.GetString(40).Trim
                    Catch ex As Exception
                        strVecSel = ""
                    End Try

                    ' Set only after every field has been filled, so a failure in the middle
                    ' leaves bolExisteIns False.
                    bolExisteIns = True
                Else
                    ' An unknown item clears the name, quantity, unit, stock and price boxes so
                    ' stale values from a previous item are not kept.
                    Me.lblIns.Text = ""
                    Me.txtCan.Text = ""
                    Me.lblUni.Text = ""
                    Me.lblExi.Text = ""
                    Me.txtUni.Text = ""
                End If
            Else
                Me.lblIns.Text = ""
                Me.txtCan.Text = ""
                Me.lblUni.Text = ""
                Me.lblExi.Text = ""
                Me.txtUni.Text = ""
            End If

        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the name of the item strInsCnt and the names of its purchase and sales ledger
    ''' accounts, without touching any form control.
    ''' </summary>
    Private Sub Leer_InsCnt()

        Try
            strNomIns = ""
            bolExisteIns = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strInsCnt)

            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            darIns = cmdIns.ExecuteReader
            If darIns.HasRows = True Then
                If darIns.Read Then
                    Try
                        strNomIns = darIns.GetString(1).Trim
                    Catch ex As Exception
                        strNomIns = ""
                    End Try

                    Try
                        strCtaCntCom = darIns.GetString(41).Trim
                    Catch ex As Exception
                        strCtaCntCom = ""
                    End Try

                    ' Leer_CtaContab reads its key from strCtaContab and returns the name in
                    ' strDesc, so each account is set, looked up and copied before the next lookup
                    ' overwrites strDesc.
                    strCtaContab = strCtaCntCom

                    ' Runs on its own connection to the accounting database, so it can execute
                    ' while darIns is still open on cnnBDOpe.
                    Leer_CtaContab()
                    strNomCtaCntCom = strDesc

                    Try
                        strCtaCntVta = darIns.GetString(42).Trim
                    Catch ex As Exception
                        strCtaCntVta = ""
                    End Try

                    strCtaContab = strCtaCntVta

                    Leer_CtaContab()
                    strNomCtaCntVta = strDesc

                End If
            End If

        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Turns the exchange rate typed in txtTca into decTca; text that does not convert gives 1, and
    ''' any value below 1 is raised to 1, e.g. "0.5" becomes 1 while "17.25" stays 17.25.
    ''' </summary>
    Private Sub Tipo_de_Cambio()
        Try
            decTca = Me.txtTca.Text
        Catch ex As Exception
            decTca = 1
        End Try
        If decTca < 1 Then decTca = 1
    End Sub
    ''' <summary>
    ''' Loads the cost and VAT rate of an item; without an argument it uses strClaveIns. It shares
    ''' cmdIns and darIns with Leer_Ins, so it must not run while that reader is open.
    ''' </summary>
    Private Sub Leer_Costo_PorIva(Optional ByVal claveIns As String = "")
        Try

            cnnBDOpe3.ConnectionString = modstrcnnBDOpe
            cnnBDOpe3.Open()

            If String.IsNullOrEmpty(claveIns) Then claveIns = strClaveIns

            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(claveIns)

            cmdIns = New SqlCommand(strIns, cnnBDOpe3)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe3)
            darIns = cmdIns.ExecuteReader
            If darIns.HasRows = True Then
                If darIns.Read Then
                    Try
                        decCto = darIns.GetDecimal(4)
                    Catch ex As Exception
                        decCto = 0
                    End Try

                    ' Leer_PorIva reads strTabIva, so the table key is stored first; a failure
                    ' reading it sets decPorIva to 0.
                    Try
                        strTabIva = darIns.GetString(14)
                        Leer_PorIva()
                    Catch ex As Exception
                        decPorIva = 0
                    End Try
                End If
            End If
        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
            cnnBDOpe3.Close()
            cnnBDOpe3.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Finds the IEPS table key of an item (strClaveIns when no argument is given) and then its
    ''' percentage through Leer_PorcIeps.
    ''' </summary>
    Private Sub Leer_PorIeps(Optional ByVal claveIns As String = "")
        ' Local variables keep this lookup from replacing cmdIns and darIns, which Leer_Ins still
        ' needs after calling this method.
        Dim cmdIeps As SqlCommand = Nothing
        Dim darIeps As SqlDataReader = Nothing
        Try

            cnnBDOpe3.ConnectionString = modstrcnnBDOpe
            cnnBDOpe3.Open()

            If String.IsNullOrEmpty(claveIns) Then claveIns = strClaveIns

            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(claveIns)

            cmdIeps = New SqlCommand(strIns, cnnBDOpe3)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe3)
            darIeps = cmdIeps.ExecuteReader
            If darIeps.HasRows = True Then
                If darIeps.Read Then
                    Try
                        strTabIeps = darIeps.GetString(44)
                    Catch ex As Exception
                        strTabIeps = "00"
                    End Try

                    ' Runs on cnnBDOpePorIva while darIeps stays open on cnnBDOpe3; decPorIeps
                    ' ends up 0 when the table key has no row.
                    Leer_PorcIeps()
                End If
            End If
        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            If cmdIeps IsNot Nothing Then cmdIeps.Dispose()
            dapIns.Dispose()
            If darIeps IsNot Nothing Then darIeps.Close()
            cnnBDOpe3.Close()
            cnnBDOpe3.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the warehouse typed in txtAlm: its name into lblAlm, its account and its descriptive
    ''' name.
    ''' </summary>
    Private Sub Leer_Almacen()
        strCtaAlm = "" ' AUNQUE NO SE ENCUENTRE EL AlMACEN
        Try
            bolExisteAlm = False
            cnnBDOpeAlm.ConnectionString = modstrcnnBDOpe
            cnnBDOpeAlm.Open()
            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = " & PreparaStr(txtAlm.Text)

            cmdAlm = New SqlCommand(strAlm, cnnBDOpeAlm)
            dapAlm.SelectCommand = New SqlCommand(strAlm, cnnBDOpeAlm)
            darAlm = cmdAlm.ExecuteReader
            If darAlm.HasRows = True Then
                If darAlm.Read Then
                    Try
                        lblAlm.Text = darAlm.GetString(1).Trim
                    Catch ex As Exception
                    End Try
                    Try
                        strCtaAlm = darAlm.GetString(2).Trim
                    Catch ex As Exception
                    End Try
                    ' strCta gets the warehouse account, or an empty string when it could not be
                    ' read, because strCtaAlm was cleared before the query.
                    strCta = strCtaAlm
                    Try
                        strNomAlm = darAlm.GetString(3).Trim
                    Catch ex As Exception
                    End Try

                    bolExisteAlm = True
                End If
            End If

        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            cmdAlm.Dispose()
            dapAlm.Dispose()
            darAlm.Close()
            cnnBDOpeAlm.Close()
            cnnBDOpeAlm.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the VAT table key typed in txtTabIva and shows its rate in lblIva with four decimals,
    ''' e.g. 16 becomes "16.0000"; strDiot defaults to "0".
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            bolExisteIva = False
            cnnBDOpeIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIva.Open()
            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(txtTabIva.Text)

            cmdIva = New SqlCommand(strIva, cnnBDOpeIva)
            dapIva.SelectCommand = New SqlCommand(strIva, cnnBDOpeIva)
            darIva = cmdIva.ExecuteReader
            If darIva.HasRows = True Then
                If darIva.Read Then
                    Try
                        ' If the rate is NULL, decPiv is set to zero.
                        decPiv = darIva.GetDecimal(1)
                        lblIva.Text = Format((decPiv), "###0.0000")
                    Catch ex As Exception
                        decPiv = 0
                        lblIva.Text = Format((decPiv), "###0.0000")
                    End Try
                    Try
                        strDiot = darIva.GetString(2)
                    Catch ex As Exception
                        strDiot = "0"
                    End Try
                    bolExisteIva = True
                End If
            End If
        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            cmdIva.Dispose()
            dapIva.Dispose()
            darIva.Close()
            cnnBDOpeIva.Close()
            cnnBDOpeIva.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Same table as Leer_Iva but keyed by strTabIva and storing the rate in decPorIva without
    ''' touching the form; Leer_Ins and Leer_Costo_PorIva set strTabIva before calling it.
    ''' </summary>
    Private Sub Leer_PorIva()
        Try
            ' Reset first so a missing row or failed query leaves a rate of 0 rather than the
            ' previous item's rate.
            decPorIva = 0


            cnnBDOpePorIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpePorIva.Open()
            strPorIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(strTabIva)

            cmdPorIva = New SqlCommand(strPorIva, cnnBDOpePorIva)
            dapPorIva.SelectCommand = New SqlCommand(strPorIva, cnnBDOpePorIva)
            darPorIva = cmdPorIva.ExecuteReader
            If darPorIva.HasRows = True Then
                If darPorIva.Read Then
                    Try
                        decPorIva = darPorIva.GetDecimal(1)
                    Catch ex As Exception
                        decPorIva = 0
                    End Try
                    Try
                        strDiot = darPorIva.GetString(2)
                    Catch ex As Exception
                        strDiot = 0
                    End Try
                End If
            End If
        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            cmdPorIva.Dispose()
            dapPorIva.Dispose()
            darPorIva.Close()
            cnnBDOpePorIva.Close()
            cnnBDOpePorIva.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reuses the connection, command and reader fields of Leer_PorIva; that works because in
    ''' Leer_Ins the VAT lookup has finished before the IEPS lookup starts.
    ''' </summary>
    Private Sub Leer_PorcIeps()
        Try  'Busca el % del ieps en la tabla de ieps "OpeIeps"

            cnnBDOpePorIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpePorIva.Open()

            decPorIeps = 0 ' Este es la variable decimal del % de Ieps

            strPorIva = "SELECT * FROM OpeIesp WHERE OpeIesp_Cve = " & PreparaStr(strTabIeps)

            cmdPorIva = New SqlCommand(strPorIva, cnnBDOpePorIva)
            dapPorIva.SelectCommand = New SqlCommand(strPorIva, cnnBDOpePorIva)
            darPorIva = cmdPorIva.ExecuteReader
            If darPorIva.HasRows = True Then
                If darPorIva.Read Then
                    Try
                        decPorIeps = darPorIva.GetDecimal(1)  'Hay que tomar en cuenta solo el 1er item de la tabla OpeIeps
                    Catch ex As Exception
                        decPorIeps = 0 'Se hizo cero para que no marque error y siga
                    End Try
                End If
            End If
        Catch Excep As System.Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            cmdPorIva.Dispose()
            dapPorIva.Dispose()
            darPorIva.Close()
            cnnBDOpePorIva.Close()
            cnnBDOpePorIva.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Prepares a value for a SQL text: for "O'Neil " it returns 'O''Neil', and for Nothing or
    ''' blanks it returns NULL without quotes.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        ' Vacío da la palabra NULL; si no, el valor entre comillas con las comillas duplicadas.
        If strValor Is Nothing OrElse strValor.Trim = "" Then Return "NULL"
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function

    ''' <summary>
    ''' Converts with the current culture, so "1,234.50" gives 1234.50 where the comma groups
    ''' thousands, and "abc" gives 0.
    ''' </summary>
    Private Function Importe(ByVal strValor As String) As Decimal
        ' Importe capturado en una caja de texto; lo que no es número vale cero.
        Try
            Return CDec(strValor)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Leer_Ciudad and Leer_Zona run after this connection is closed, so they only start once the
    ''' supplier is known to exist.
    ''' </summary>
    Private Sub Leer_Prv()
        ' Proveedor txtPrv: rfc, nombre, domicilio, ciudad, tipo de tercero, cuentas contables (pesos,
        ' complementaria en dólares y en euros), zona, días y límite de crédito.
        bolExistePrv = False : strRfc = ""
        Try
            cnnBDOpePrv.ConnectionString = modstrcnnBDOpe
            cnnBDOpePrv.Open()
            cmdProveedores = New SqlCommand("SELECT * FROM OpePrv WHERE OpePrv_Cve = @Cve", cnnBDOpePrv)
            cmdProveedores.Parameters.AddWithValue("@Cve", txtPrv.Text.Trim)
            darProveedores = cmdProveedores.ExecuteReader
            If darProveedores.Read Then
                ' Turns any column into trimmed text and a database null into an empty string, so
                ' the assignments below never see DBNull.
                Dim Cad = Function(intCol As Integer) If(darProveedores.IsDBNull(intCol), "", darProveedores.GetValue(intCol).ToString.Trim)
                strRfc = Cad(1) : lblPrv.Text = Cad(2) : lblDom.Text = Cad(3) : strCiu = Cad(5)
                ' A supplier without a third-party type is given "04".
                strTipTer = If(Cad(14) = "", "04", Cad(14))
                strCtaPrv = Cad(16) : strNomPrv = Cad(17) : strCtaPrv2 = Cad(18) : strNomPrv2 = Cad(19) : lblZon.Text = Cad(20)
                ' Credit days and credit limit become 0 when null.
                intDias = If(darProveedores.IsDBNull(24), 0, CInt(darProveedores.GetValue(24)))
                decLimCre = If(darProveedores.IsDBNull(25), 0, CDec(darProveedores.GetValue(25)))
                strCtaPrv3 = Cad(32) : strNomPrv3 = Cad(33)
                bolExistePrv = True
            End If
            darProveedores.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdProveedores.Dispose()
            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try
        ' Leer_Ciudad writes the city name into lblCiu, and the state is appended here, giving for
        ' example "CityName, StateName"; an unknown city leaves the label empty.
        If bolExistePrv Then
            Leer_Ciudad()
            If bolExisteCiu Then
                lblCiu.Text = lblCiu.Text.Trim & ", " & strEdo
            Else
                lblCiu.Text = ""
            End If
            ' Keeps the final city text in the module field modCiu as well as on the form.
            modCiu = lblCiu.Text.Trim
            ' Position 45 of modVecCom shows the zone controls and loads the zone named in lblZon,
            ' which was set from column 20 above.
            If Mid(modVecCom, 45, 1) = "1" Then
                lblZn.Visible = True : lblZon.Visible = True : lblDescZon.Visible = True
                Leer_Zona()
            End If
        End If
    End Sub

    Private Sub Leer_Ciudad()
        ' Ciudad (lblCiu) y estado (strEdo) de la clave strCiu.
        bolExisteCiu = False
        Try
            cnnBDOpeCiu.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCiu.Open()
            cmdCiudades = New SqlCommand("SELECT * FROM OpeCiu WHERE OpeCiu_Cve = @Cve", cnnBDOpeCiu)
            ' A null strCiu is sent as an empty string, which matches no city and leaves
            ' bolExisteCiu False.
            cmdCiudades.Parameters.AddWithValue("@Cve", If(strCiu, ""))
            darCiudades = cmdCiudades.ExecuteReader
            If darCiudades.Read Then
                lblCiu.Text = If(darCiudades.IsDBNull(1), "", darCiudades.GetString(1).Trim)
                strEdo = If(darCiudades.IsDBNull(2), "", darCiudades.GetString(2).Trim)
                bolExisteCiu = True
            End If
            darCiudades.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            cnnBDOpeCiu.Close()
            cnnBDOpeCiu.Dispose()
        End Try
    End Sub

    Private Sub Leer_Zona()
        ' Zona del proveedor (lblZon): descripción, cuenta de iva de la zona y si causa iva. Si no
        ' existe, la cuenta queda vacía.
        lblDescZon.Text = "" : strCta2 = "" : strDesCta2 = "" : strIvaZon = "0" : bolExisteZon = False
        Try
            cnnBDOpeZon.ConnectionString = modstrcnnBDOpe
            cnnBDOpeZon.Open()
            cmdZon = New SqlCommand("SELECT * FROM OpeZon WHERE OpeZon_Cve = @aZon", cnnBDOpeZon)
            cmdZon.Parameters.AddWithValue("@aZon", lblZon.Text.Trim)
            darZon = cmdZon.ExecuteReader
            If darZon.Read Then
                ' Unlike the supplier version, this reads columns with GetString, so a non-text
                ' column raises an error that is shown in the message box.
                Dim Cad = Function(intCol As Integer) If(darZon.IsDBNull(intCol), "", darZon.GetString(intCol).Trim)
                lblDescZon.Text = Cad(1) : strCta2 = Cad(2) : strDesCta2 = Cad(3)
                ' An empty VAT indicator is treated as "0".
                strIvaZon = If(Cad(4) = "", "0", Cad(4))
                bolExisteZon = True
            End If
            darZon.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdZon.Dispose()
            cnnBDOpeZon.Close()
            cnnBDOpeZon.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Does not open or close cnnBDOpe; it only closes its reader, so the caller can send the next
    ''' command over the same open connection.
    ''' </summary>
    Private Sub Leer_Ins2()
        ' Insumo strClaveIns de una agrupación o de un archivo, con cnnBDOpe ya abierta por quien
        ' llama: descripción, unidad, costo (en dólares si la factura es en dólares) y tabla de iva.
        ' Si no existe, la cantidad queda en cero.
        Tipo_de_Cambio()
        ' Reset first so a null cost stays 0 and an unknown item leaves empty description and
        ' unit.
        bolExisteIns = False : strDes = "" : strUni = "" : decUni = 0
        Try
            cmdIns2 = New SqlCommand("SELECT * FROM OpeIns WHERE OpeIns_Cve = @Cve", cnnBDOpe)
            cmdIns2.Parameters.AddWithValue("@Cve", If(strClaveIns, ""))
            darIns2 = cmdIns2.ExecuteReader
            If darIns2.Read Then
                strDes = If(darIns2.IsDBNull(1), "", darIns2.GetString(1).Trim)
                strUni = If(darIns2.IsDBNull(2), "", darIns2.GetString(2).Trim)
                If Not darIns2.IsDBNull(4) Then decUni = darIns2.GetDecimal(4)
                ' Unlike Leer_Ins there is no packing factor or stored dollar cost here; the peso
                ' cost is simply divided by decTca, which Tipo_de_Cambio kept at 1 or more.
                If radD.Checked Then decUni = decUni / decTca
                strTiv = If(darIns2.IsDBNull(14), "1", darIns2.GetString(14).Trim)
                bolExisteIns = True
            Else
                ' Zeroing decCan makes a line with an unknown item carry no quantity.
                decCan = 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If darIns2 IsNot Nothing AndAlso Not darIns2.IsClosed Then darIns2.Close()
            cmdIns2.Dispose()
        End Try
    End Sub

    Private Sub Leer_Grupo()
        ' Existencia de la agrupación elegida (modClaveGpo).
        bolExisteGpo = False
        Try
            cnnBDOpeCdx3.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx3.Open()
            cmdGpo = New SqlCommand("SELECT COUNT(*) FROM OpeGpo WHERE OpeGpo_Clave = @Clave", cnnBDOpeCdx3)
            cmdGpo.Parameters.AddWithValue("@Clave", If(modClaveGpo, ""))
            ' COUNT(*) returns one number, so existence is decided without opening a reader.
            bolExisteGpo = CInt(cmdGpo.ExecuteScalar()) > 0
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdGpo.Dispose()
            cnnBDOpeCdx3.Close()
            cnnBDOpeCdx3.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A new DataSet is built on each call so rows from a previously chosen group do not pile up in
    ''' davCdx3.
    ''' </summary>
    Private Sub Exhibe_Cdx3()
        ' Insumos y cantidades de la agrupación modClaveGpo (vwStk) en davCdx3.
        Try
            cnnBDOpeCdx3.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx3.Open()
            dapCdx3.SelectCommand = New SqlCommand("SELECT * FROM vwStk WHERE aGpo = @Gpo", cnnBDOpeCdx3)
            dapCdx3.SelectCommand.Parameters.AddWithValue("@Gpo", If(modClaveGpo, ""))
            dasCdx3 = New DataSet
            dapCdx3.Fill(dasCdx3, "tblCdx3")
            datCdx3 = dasCdx3.Tables("tblCdx3")
            davCdx3 = datCdx3.DefaultView
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx3.Dispose()
            cnnBDOpeCdx3.Close()
            cnnBDOpeCdx3.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' When no row matches, txtPed, dtpFei and txtAdu keep their previous values.
    ''' </summary>
    Private Sub Leer_Pedimento2()
        ' Pedimento elegido (modClavePedimento): número, fecha y aduana.
        Try
            cnnBDOpe2.ConnectionString = modstrcnnBDOpe
            cnnBDOpe2.Open()
            cmdDoc2 = New SqlCommand("SELECT OpePed_Ped, OpePed_Fec, OpePed_Adu FROM OpePed WHERE OpePed_Ped = @Ped", cnnBDOpe2)
            cmdDoc2.Parameters.AddWithValue("@Ped", modClavePedimento)
            darDoc2 = cmdDoc2.ExecuteReader
            If darDoc2.Read Then
                txtPed.Text = darDoc2.GetString(0).Trim
                ' A null date leaves dtpFei unchanged, since the date picker cannot hold a null
                ' value.
                If Not darDoc2.IsDBNull(1) Then dtpFei.Value = darDoc2.GetDateTime(1)
                txtAdu.Text = If(darDoc2.IsDBNull(2), "", darDoc2.GetString(2).Trim)
            End If
            darDoc2.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdDoc2.Dispose()
            cnnBDOpe2.Close()
            cnnBDOpe2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the accounting database connection string instead of the operations one, so it can
    ''' be used while an operations reader is open.
    ''' </summary>
    Private Sub Leer_CtaContab()
        ' Nombre (strDesc) de la cuenta contable strCtaContab en el catálogo de contabilidad.
        strDesc = "" : bolExisteCnt = False
        Try
            cnnBDCntNomCta.ConnectionString = modstrcnnBDCnt
            cnnBDCntNomCta.Open()
            cmdCuenta = New SqlCommand("SELECT CntCat_Nom FROM CntCat WHERE CntCat_Clave = @Cta", cnnBDCntNomCta)
            cmdCuenta.Parameters.AddWithValue("@Cta", If(strCtaContab, ""))
            darCuenta = cmdCuenta.ExecuteReader
            If darCuenta.Read Then
                strDesc = If(darCuenta.IsDBNull(0), "", darCuenta.GetString(0).Trim)
                bolExisteCnt = True
            End If
            darCuenta.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCuenta.Dispose()
            cnnBDCntNomCta.Close()
            cnnBDCntNomCta.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The supplier is matched by RFC, so Leer_Prv must have filled strRfc first.
    ''' </summary>
    Private Sub Leer_PrvSvrCorp()
        ' Proveedor del servidor corporativo con el rfc strRfc: su número (strNumPrvCorp) y nombre.
        strNumPrvCorp = "" : strNomPrvCorp = ""
        Try
            cnnBDOpePrvCorp.ConnectionString = strcnnBDSvrCorpOpe
            cnnBDOpePrvCorp.Open()
            cmdProveedores = New SqlCommand("SELECT OpePrv_Cve, OpePrv_Nom FROM OpePrv WHERE OpePrv_Rfc = @Rfc", cnnBDOpePrvCorp)
            cmdProveedores.Parameters.AddWithValue("@Rfc", If(strRfc, ""))
            darProveedores = cmdProveedores.ExecuteReader
            If darProveedores.Read Then
                strNumPrvCorp = darProveedores(0).ToString.Trim
                strNomPrvCorp = darProveedores(1).ToString.Trim
            End If
            ' Errors are not shown; both fields then stay empty, which Leer_DocCxpSvrCorp turns
            ' into a NULL supplier that matches no document.
            darProveedores.Close()
        Catch ex As Exception
        Finally
            cmdProveedores.Dispose()
            cnnBDOpePrvCorp.Close()
            cnnBDOpePrvCorp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' strUpc holds the complete query text built by the caller, and its first two columns are read
    ''' as the item key and name.
    ''' </summary>
    Private Sub Existe_Upc()
        ' Insumo con el código UPC de strUpc. Si existe, se pone su clave en txtTipIns y txtIns, lo
        ' que hace su lectura (txtIns_TextChanged).
        bolExisteUpc = False
        Try
            cnnBDOpeUpc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeUpc.Open()
            cmdUpc = New SqlCommand(strUpc, cnnBDOpeUpc)
            darUpc = cmdUpc.ExecuteReader
            If darUpc.Read Then
                strClaveIns = darUpc.GetString(0).Trim
                strNomIns = If(darUpc.IsDBNull(1), "", darUpc.GetString(1).Trim)
                bolExisteUpc = True
            End If
            darUpc.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdUpc.Dispose()
            cnnBDOpeUpc.Close()
            cnnBDOpeUpc.Dispose()
        End Try
        If bolExisteUpc Then
            ' The key is split as the first character for the type and the rest for the number,
            ' e.g. "A1023" becomes "A" and "1023"; the type is set first because the item read
            ' triggered by txtIns uses both boxes.
            txtTipIns.Text = Mid(strClaveIns, 1, 1)
            txtIns.Text = Mid(strClaveIns, 2)
        End If
    End Sub

    ''' <summary>
    ''' No Finally here: the two connections belong to the caller, which keeps them open across
    ''' invoices.
    ''' </summary>
    Private Sub Leer_Factura()
        ' Factura strClave de la base origen (cnnBDOpe2 y cnnBDOpeCdxIns, abiertas por
        ' Registrar_facturas): encabezado OpeDoc, renglones OpeMov e ieps por renglón OpeMov2.
        Try
            ' Fresh DataSets per invoice keep rows from the previous invoice out of the tables.
            dasDoc2 = New DataSet
            dasCdxIns = New DataSet
            dapDoc2.SelectCommand = New SqlCommand("SELECT * FROM OpeDoc WHERE OpeDoc_Cve = @Cve", cnnBDOpe2)
            dapDoc2.SelectCommand.Parameters.AddWithValue("@Cve", strClave)
            dapDoc2.Fill(dasDoc2, "OpeDoc")
            ' The table names come from this fixed array and also name the DataTables, so the
            ' results are found as dasCdxIns.Tables("OpeMov") and dasCdxIns.Tables("OpeMov2").
            For Each strTab As String In New String() {"OpeMov", "OpeMov2"}
                dapCdxIns.SelectCommand = New SqlCommand("SELECT * FROM " & strTab & " WHERE " & strTab & "_Cve = @Cve", cnnBDOpeCdxIns)
                dapCdxIns.SelectCommand.Parameters.AddWithValue("@Cve", strClave)
                dapCdxIns.Fill(dasCdxIns, strTab)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub
End Class
