' Loads a stored purchase or entry document into this form and runs single update statements
' against several databases. Leer_Factura reads the OpeDoc header row for strClave and fills the
' controls, calling Leer_Prv (which calls Leer_Ciudad) and Leer_Almacen along the way. Exhibe_Doc
' and Leer_Cdx load vwMov movement rows into the grid, and Convierte_a_Pesos rescales prices in
' the set Exhibe_Doc loaded. The routines share form-level fields (strClave, strClaveIns,
' strTabIva, decTca, decPorIva, the bolExiste flags) rather than parameters, so each caller must
' set the input field before the call and read the output field after it. Each routine opens its
' own connection and closes and disposes it in Finally.
Imports System.Data.SqlClient

Partial Public Class frmCom_ManBorFac
    Inherits System.Windows.Forms.Form

#Region " Procedimientos Privados "

    ''' <summary>
    ''' Multiplies the unit price aUni of each row of tblCdx in dasCdx by the exchange rate decTca.
    ''' The row count comes from davCdx, but rows are taken by position from the underlying table.
    ''' Each call multiplies again, so a second call on the same data applies the rate twice.
    ''' </summary>
    Private Sub Convierte_a_Pesos()
        '-------------------------------------
        '
        ' Conversión de dólares a pesos
        '
        '-------------------------------------
        If davCdx.Count > 0 Then
            ' With a count of 3, intI runs 0, 1, 2, so rows 0 to 2 are converted.
            For intI = 0 To davCdx.Count - 1
                Try
                    dr1 = dasCdx.Tables("tblCdx").Rows(intI)

                    Try
                        ' strClaveIns ends up holding the item key of the last row read. A row
                        ' whose key or price cannot be read is skipped with a message, and the
                        ' loop continues.
                        strClaveIns = dr1("aIns")
                        ' For example, aUni 10 with decTca 17.5 becomes 175. The new value is
                        ' written into the DataRow, so a grid bound to this table shows it.
                        dr1("aUni") = dr1("aUni") * decTca
                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString)
                    End Try

                Catch exc As Exception
                    MessageBox.Show(exc.Message.ToString)
                End Try

            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs the statement already held in strDatos against the operations database through
    ''' cnnBDOpe. The caller must set strDatos first. A failure is only shown in a message box and
    ''' not rethrown, so the caller cannot tell whether the statement ran.
    ''' </summary>
    Private Sub Actualiza_datos()
        '--------------------------
        ' Procedimiento que actualiza
        ' los datos en las tablas
        '--------------------------
        Try
            ' The connection string is assigned on every call because the connection object is
            ' disposed in Finally at the end of each run.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same as Actualiza_datos, but runs strDatos through cnnBDCxp with the modstrcnnBDCxp
    ''' connection string.
    ''' </summary>
    Private Sub Actualiza_datosCxp()
        '--------------------------
        ' Procedimiento que actualiza
        ' los datos en las tablas Cxp
        '--------------------------
        Try
            cnnBDCxp.ConnectionString = modstrcnnBDCxp
            cnnBDCxp.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDCxp)
            cmdDatos.ExecuteNonQuery()

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs strDatos through cnnBDCxp using strcnnBDSvrCorpCxp as the connection string. Unlike the
    ''' sibling routines, the error text is built from the VB Err object's number and description.
    ''' </summary>
    Private Sub Actualiza_datosCxpSvrCorp()
        '--------------------------
        ' Procedimiento que actualiza
        ' los datos en las tablas Cxp
        '--------------------------
        Try
            cnnBDCxp.ConnectionString = strcnnBDSvrCorpCxp
            cnnBDCxp.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDCxp)
            cmdDatos.ExecuteNonQuery()

        Catch exc As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs strDatos with the modstrcnnBDDot connection string. It reuses the cnnBDCxp connection
    ''' object, so it must not run while another routine has that object open.
    ''' </summary>
    Private Sub Actualiza_datosDot()
        '--------------------------
        ' Procedimiento que actualiza
        ' los datos en las tablas Dot
        '--------------------------
        Try
            cnnBDCxp.ConnectionString = modstrcnnBDDot
            cnnBDCxp.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDCxp)
            cmdDatos.ExecuteNonQuery()

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the other update routines, but runs strDatos through cnnBDCnt with the
    ''' modstrcnnBDCnt connection string.
    ''' </summary>
    Private Sub Actualiza_datosCnt()
        '--------------------------
        ' Procedimiento que actualiza
        ' los datos en las tablas Cnt
        '--------------------------
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDCnt)
            cmdDatos.ExecuteNonQuery()

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces strClave with an 18-character run of zeros, loads the vwMov rows for that key into
    ''' dasCdx, and binds grdCdx to the table's default view. Because strClave is a form field, any
    ''' routine called afterwards sees this new key.
    ''' </summary>
    Private Sub Exhibe_Doc()
        '----------------------------------
        '
        ' Lectura de Historial del documento
        '
        '----------------------------------

        strClave = StrDup(18, "0")
        ' The key is set before this Try, so it stays changed even if the query fails.
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            ' PreparaStr builds the key literal that is concatenated into the SQL text. The key is
            ' not passed as a parameter.
            strCdx = "SELECT * FROM vwMov WHERE aCve = " & PreparaStr(strClave)

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpe)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblCdx")
            datCdx = dasCdx.Tables("tblCdx")
            If dasCdx IsNot Nothing Then
                davCdx = New DataView
                ' davCdx is the view Convierte_a_Pesos later counts when converting prices.
                davCdx = dasCdx.Tables("tblCdx").DefaultView
                grdCdx.DataSource = davCdx
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Only checks whether an OpeDoc row with key strClave exists and reports the result in
    ''' bolExisteDoc. No column values are read.
    ''' </summary>
    Private Sub Leer_Doc()
        '---------------------------
        '
        ' Lectura de Documentos
        '
        '---------------------------
        Try
            ' The flag is cleared first, so a failed query or a missing row both leave it False.
            bolExisteDoc = False
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()

            strDoc = "SELECT * FROM OpeDoc WHERE OpeDoc_Cve = " & PreparaStr(strClave)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader
            If darDoc.HasRows Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the OpeIns row whose key is strClaveIns. It stores column 4 in decCto and column 14
    ''' in strTabIva, then calls Leer_PorIva to set decPorIva. If no row matches, decCto and
    ''' decPorIva keep whatever values they had before.
    ''' </summary>
    Private Sub Leer_Costo_PorIva()
        '---------------------------
        '
        ' Lectura de Procentaje de Iva de ingreso
        '
        '---------------------------
        Try

            cnnBDOpePorIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpePorIva.Open()

            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)
            cmdIns = New SqlCommand(strIns, cnnBDOpePorIva)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpePorIva)
            darIns = cmdIns.ExecuteReader

            If darIns.HasRows Then
                If darIns.Read Then

                    Try
                        ' A null or non-decimal cost makes GetDecimal throw, and the cost falls
                        ' back to 0.
                        decCto = darIns.GetDecimal(4)
                    Catch exc As Exception
                        decCto = 0
                    End Try

                    Try
                        ' If the VAT table key cannot be read, Leer_PorIva is skipped and the
                        ' percentage is set to 0 in the Catch.
                        strTabIva = darIns.GetString(14)
                        ' Leer_PorIva opens cnnBDOpeIva, a different connection object from
                        ' cnnBDOpePorIva, so it can run while this reader is still open.
                        Leer_PorIva()
                    Catch exc As Exception
                        decPorIva = 0
                    End Try

                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
            cnnBDOpePorIva.Close()
            cnnBDOpePorIva.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the warehouse typed in txtAlm. It shows column 1 in lblAlm, copies that text to
    ''' modAloDes, and sets bolExisteAlm when a row is found.
    ''' </summary>
    Private Sub Leer_Almacen()
        Try
            bolExisteAlm = False
            cnnBDOpeAlm.ConnectionString = modstrcnnBDOpe
            cnnBDOpeAlm.Open()

            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = " & PreparaStr(txtAlm.Text)
            cmdAlm = New SqlCommand(strAlm, cnnBDOpeAlm)
            dapAlm.SelectCommand = New SqlCommand(strAlm, cnnBDOpeAlm)
            darAlm = cmdAlm.ExecuteReader

            If darAlm.HasRows Then
                If darAlm.Read Then
                    ' If the name cannot be read, lblAlm keeps its previous text, that text is
                    ' copied to modAloDes, and the warehouse still counts as found.
                    Try
                        lblAlm.Text = darAlm.GetString(1).Trim
                    Catch exc As Exception
                    End Try
                    modAloDes = lblAlm.Text
                    bolExisteAlm = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdAlm.Dispose()
            dapAlm.Dispose()
            darAlm.Close()
            cnnBDOpeAlm.Close()
            cnnBDOpeAlm.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the VAT table keyed by txtTabIva. It stores column 1 in decPiv and shows it in
    ''' lblIva with four decimals. For example, 16 becomes "16.0000".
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

            If darIva.HasRows Then
                If darIva.Read Then
                    Try
                        decPiv = darIva.GetDecimal(1)
                        lblIva.Text = Format(decPiv, "###0.0000")
                    Catch exc As Exception

                    End Try

                    ' The flag is set whenever a row exists, even when the rate could not be read
                    ' and lblIva kept its old text.
                    bolExisteIva = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdIva.Dispose()
            dapIva.Dispose()
            darIva.Close()
            cnnBDOpeIva.Close()
            cnnBDOpeIva.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the VAT percentage for the table key in strTabIva into decPorIva, without touching any
    ''' label. If no row matches, decPorIva keeps its previous value. It shares cnnBDOpeIva with
    ''' Leer_Iva, so the two must not run nested.
    ''' </summary>
    Private Sub Leer_PorIva()
        '----------------------------------
        '
        '   Calcula el iva de cada partida
        '
        '----------------------------------
        Try
            cnnBDOpeIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIva.Open()
            strPorIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(strTabIva)
            cmdPorIva = New SqlCommand(strPorIva, cnnBDOpeIva)
            dapPorIva.SelectCommand = New SqlCommand(strPorIva, cnnBDOpeIva)
            darPorIva = cmdPorIva.ExecuteReader
            If darPorIva.HasRows Then
                If darPorIva.Read Then
                    Try
                        decPorIva = darPorIva.GetDecimal(1)
                    Catch exc As Exception
                        decPorIva = 0
                    End Try

                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            cmdPorIva.Dispose()
            dapPorIva.Dispose()
            darPorIva.Close()
            cnnBDOpeIva.Close()
            cnnBDOpeIva.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Looks up the supplier typed in txtPrv. It stores the tax id in strRfc, shows the address in
    ''' lblDom, takes the city key into strCiu, and then resolves the city through Leer_Ciudad. The
    ''' combined city text is copied to modCiu.
    ''' </summary>
    Private Sub Leer_Prv()
        '---------------------------
        '
        ' Lectura de Proveedor
        '
        '---------------------------
        Try
            bolExistePrv = False
            cnnBDOpePrv.ConnectionString = modstrcnnBDOpe
            cnnBDOpePrv.Open()

            strProveedores = "SELECT * FROM OpePrv WHERE OpePrv_Cve = " & PreparaStr(txtPrv.Text.ToString)
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrv)
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrv)
            darProveedores = cmdProveedores.ExecuteReader

            If darProveedores.HasRows Then
                If darProveedores.Read Then

                    Try
                        strRfc = CType(darProveedores.GetString(1).Trim, String)
                    Catch exc As Exception
                        strRfc = ""
                    End Try

                    Try
                        lblDom.Text = CType(darProveedores.GetString(3).Trim, String)
                    Catch exc As Exception
                        lblDom.Text = ""
                    End Try

                    Try
                        strCiu = CType(darProveedores.GetString(5).Trim, String)
                    Catch exc As Exception
                        strCiu = ""
                    End Try

                    ' Leer_Ciudad reads the strCiu just set, on its own connection object, while
                    ' this supplier reader is still open.
                    Leer_Ciudad()
                    ' If the city is not found, lblCiu is cleared.
                    If bolExisteCiu Then
                        ' Leer_Ciudad has already put the city name in lblCiu. For example,
                        ' "CityA" with strEdo "StateB" becomes "CityA, StateB".
                        lblCiu.Text = lblCiu.Text.Trim & ", " & strEdo
                    Else
                        lblCiu.Text = ""
                    End If
                    modCiu = lblCiu.Text.Trim
                    bolExistePrv = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdProveedores.Dispose()
            dapProveedores.Dispose()
            darProveedores.Close()
            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the city key in strCiu. It puts column 1 in lblCiu and column 2 in strEdo, and sets
    ''' bolExisteCiu when a row is found. On no match, both fields keep their previous values, which
    ''' is why Leer_Prv clears lblCiu itself.
    ''' </summary>
    Private Sub Leer_Ciudad()
        '-------------------------
        '
        ' Lectura de ciudades y estados
        '
        '-------------------------
        Try
            bolExisteCiu = False
            cnnBDOpeCiu.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCiu.Open()

            strCiudades = "SELECT * FROM OpeCiu WHERE OpeCiu_Cve = " & PreparaStr(strCiu)
            cmdCiudades = New SqlCommand(strCiudades, cnnBDOpeCiu)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDOpeCiu)
            darCiudades = cmdCiudades.ExecuteReader

            If darCiudades.HasRows Then
                If darCiudades.Read Then

                    Try
                        lblCiu.Text = darCiudades.GetString(1).Trim
                    Catch exc As Exception
                        lblCiu.Text = ""
                    End Try

                    Try
                        strEdo = darCiudades.GetString(2).Trim
                    Catch exc As Exception
                        strEdo = ""
                    End Try

                    bolExisteCiu = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            darCiudades.Close()
            cnnBDOpeCiu.Close()
            cnnBDOpeCiu.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Main loader for a stored document. It reads the OpeDoc row for strClave and fills the form
    ''' controls column by column, giving each column its own fallback, so one bad column does not
    ''' stop the others.
    ''' </summary>
    Private Sub Leer_Factura()

        ' strPol is cleared first, so it stays empty when the document does not exist.
        strPol = ""

        Try

            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strDoc = "SELECT * FROM OpeDoc WHERE OpeDoc_Cve = " & PreparaStr(strClave)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpe)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpe)
            darDoc = cmdDoc.ExecuteReader

            If darDoc.HasRows Then
                If darDoc.Read Then
                    Try
                        strTip = darDoc.GetString(2).Trim

                        ' Only "C" and "E" are mapped. Any other code leaves cmbTip unchanged,
                        ' while an unreadable column sets it to "Compra".
                        Select Case strTip
                            Case Is = "C"
                                cmbTip.Text = "Compra"
                            Case Is = "E"
                                cmbTip.Text = "Entrada"
                        End Select

                    Catch exc As Exception
                        cmbTip.Text = "Compra"
                    End Try

                    ' If this read fails, the label is cleared and the fields below are still
                    ' read.
                    Try
                        lblPrv.Text = darDoc.GetString(5)
                    Catch exc As Exception
                        lblPrv.Text = ""
                    End Try
                    Try
                        txtPrv.Text = darDoc.GetString(3).Trim
                        ' Runs the supplier and city lookups inside this read. Those lookups use
                        ' their own connection objects while this reader stays open on cnnBDOpe.
                        Leer_Prv()
                        ' This copy happens before Leer_Almacen runs below, so at this point
                        ' modAloDes gets the warehouse label left from before. Leer_Almacen then
                        ' overwrites it.
                        modAloDes = lblAlm.Text
                    Catch exc As Exception
                        txtPrv.Text = ""
                    End Try

                    Try
                        txtFac.Text = darDoc.GetString(4).Trim
                    Catch exc As Exception
                        txtFac.Text = ""
                    End Try

                    Try
                        txtAlm.Text = darDoc.GetString(6).Trim
                        Leer_Almacen()
                    Catch exc As Exception
                        txtAlm.Text = ""
                    End Try

                    Try
                        dtpFec.Text = darDoc.GetDateTime(8).ToShortDateString
                    Catch exc As Exception
                        dtpFec.Text = Today.ToShortDateString
                    End Try

                    Try
                        ' The decimal is converted implicitly to text here and converted back to
                        ' Decimal just below.
                        txtTca.Text = darDoc.GetDecimal(10)
                    Catch exc As Exception
                        txtTca.Text = "1"
                    End Try

                    ' A missing, zero or below-one rate is forced to 1. This keeps the division by
                    ' decTca further down from dividing by zero. For example, 17.5 stays 17.5 and
                    ' is shown as "17.50000".
                    decTca = CType(txtTca.Text, Decimal)
                    If decTca < 1 Then
                        decTca = 1
                    End If
                    txtTca.Text = Format(decTca, "###0.00000")

                    Try
                        lblIva.Text = darDoc.GetDecimal(12)
                    Catch exc As Exception
                        lblIva.Text = "0"
                    End Try

                    ' The Decimal round trip normalises the label to four decimals. For example,
                    ' 16 is shown as "16.0000".
                    lblIva.Text = Format(CType(lblIva.Text, Decimal), "###0.0000")

                    ' The currency frame is enabled only while a radio button is set and is
                    ' disabled again afterwards, so the currency shown stays read-only for the
                    ' user.
                    fraMon.Enabled = True
                    Try
                        strMon = darDoc.GetString(14)
                        Select Case strMon
                            ' Code "0" selects radP. Any other value selects radD. An unreadable
                            ' column also falls back to radP.
                            Case Is = "0"
                                radP.Checked = True
                            Case Else
                                radD.Checked = True
                        End Select
                    Catch exc As Exception
                        radP.Checked = True
                    End Try

                    fraMon.Enabled = False

                    Try
                        txtIva.Text = darDoc.GetDecimal(13)
                    Catch exc As Exception
                        txtIva.Text = "0"
                    End Try

                    decTotIva = CType(txtIva.Text, Decimal)
                    ' When the document is in dollars, the stored VAT total is divided by the
                    ' rate. For example, 350 with decTca 17.5 is shown as "20.00".
                    If radD.Checked Then
                        decTotIva = decTotIva / decTca
                    End If
                    txtIva.Text = Format(decTotIva, "#,##0.00")

                    Try
                        txtPed.Text = darDoc.GetString(15)
                    Catch exc As Exception
                        txtPed.Text = ""
                    End Try

                    Try

                        dtpFei.Text = darDoc.GetDateTime(16).ToShortDateString
                    Catch exc As Exception
                        dtpFei.Text = Today.ToShortDateString
                    End Try

                    Try
                        txtAdu.Text = darDoc.GetString(17)
                    Catch exc As Exception
                        txtAdu.Text = ""
                    End Try

                    Try
                        txtTabIva.Text = darDoc.GetString(18)
                    Catch exc As Exception
                        txtTabIva.Text = ""
                    End Try

                    Try
                        strPol = darDoc.GetString(19)
                    Catch exc As Exception
                        strPol = ""
                    End Try

                    chkIva.Enabled = False

                    bolExisteCiu = True
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the vwMov rows for strClave into a separate data set, dasCdxIns, with the command
    ''' timeout taken from mTimeOut. It calls Verifica_Empaque and then binds grdCdx to that view
    ''' instead of davCdx. Convierte_a_Pesos works only on dasCdx and davCdx, not on this set.
    ''' </summary>
    Private Sub Leer_Cdx()
        '----------------------------------
        '
        ' Lectura de Historial del documento
        '
        '----------------------------------

        Try

            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()

            strCdxIns = "SELECT * FROM vwMov WHERE aCve = " & PreparaStr(strClave)

            dapCdxIns.SelectCommand = New SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dapCdxIns.SelectCommand.CommandTimeout = mTimeOut

            dasCdxIns = New DataSet
            ' The table is filled as "tblcdxIns" and read below as "tblCdxIns". DataSet table
            ' lookup ignores case when only one table matches, so both names find the same table.
            dapCdxIns.Fill(dasCdxIns, "tblcdxIns")
            If dasCdxIns IsNot Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
                ' Runs after davCdxIns is assigned and before the grid is bound to it.
                Verifica_Empaque()
                grdCdx.DataSource = davCdxIns
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try

    End Sub

#End Region

End Class
