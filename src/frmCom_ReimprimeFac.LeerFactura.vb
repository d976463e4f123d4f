' Loads a purchase or entry document and its lines from the session's operation database so they
' can be shown again. Leer_Factura fills the header controls and several form fields from the
' OpeDoc row whose key is strClave. Leer_Cdx loads that document's movement lines into grdCdx, and
' Verifica_Empaque can rescale them to package units first. Exhibe_Docs lists documents of type
' "C" in grdDoc, and Carga_Subtotal then fills each listed row's subtotal and total from vwMov.
' Every query uses modstrcnnBDOpe, so strClave must be set before Leer_Factura, Leer_Cdx or
' Carga_RegsFactura run, and Carga_Subtotal overwrites strClave.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource


Partial Public Class frmCom_ReimprimeFac
    Inherits System.Windows.Forms.Form
#Region "Area de declaraciones"

    ''' <summary>
    ''' Reads the header by column position from SELECT *, so the column order of OpeDoc decides
    ''' which value lands in which control. Each column is read inside its own Try: a NULL or
    ''' wrong-typed value makes the Get call throw, and only that field falls back to its default
    ''' while the others still load. Only the first matching row is used. bolExisteCiu is set only
    ''' when a row was actually read.
    ''' </summary>
    Private Sub Leer_Factura()

        'Se arman las cadenas para la conexión
        'a la base de datos de operación
        ' La base de operación es la de la sesión (BDOpe, modstrcnnBDOpe): no se rearma aquí.
        'modstrBDOpe = "BDOpe_" & modClaveLicencia & "_" & modAno
        ' There is one operation database per license key and year. With POOLING=FALSE every Open
        ' creates a new physical connection, and Close really ends it.
        'modstrcnnBDOpe = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & modstrBDOpe & ";POOLING=FALSE"
        ' Cleared first so that a document without an order, or one that is not found, does not
        ' keep the previous document's order.
        mIdOrdCom = ""

        ' Errors from opening the connection or running the query show a message. The Finally
        ' block still releases the reader and the connection.
        Try


            'se abre la conexión a la base de datos de facturas
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strDoc = "SELECT * FROM OpeDoc WHERE OpeDoc_Cve = " & PreparaStr(strClave)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpe)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpe)
            'Cargar el datareader con los registros 
            'existentes en la tabla 
            darDoc = cmdDoc.ExecuteReader

            ' When no document matches, the header controls keep whatever values they already had.
            ' Only mIdOrdCom was cleared above, and bolExisteCiu is left unchanged.
            If darDoc.HasRows = True Then 'si encontró elementos
                If darDoc.Read Then       ' leer la primera fila de la tabla.  Obtener datatable
                    'cuando la base de datos este en sql recuperar el registro con el lector
                    Try
                        ' Column 2 holds the document type: "C" shows Compra and any other value
                        ' shows Entrada. A NULL throws inside GetString and also shows Compra.
                        strTip = darDoc.GetString(2).Trim
                        If strTip = "C" Then
                            cmbTip.Text = "Compra"
                        Else
                            cmbTip.Text = "Entrada"
                        End If
                    Catch ex As Exception
                        cmbTip.Text = "Compra"
                    End Try

                    Try
                        lblPrv.Text = darDoc.GetString(5)
                    Catch ex As Exception
                        lblPrv.Text = ""
                    End Try
                    Try
                        ' Leer_Prv sits in the same Try as the assignment, so it runs only when
                        ' the supplier column reads without error. Any exception raised by
                        ' Leer_Prv also clears txtPrv.
                        txtPrv.Text = darDoc.GetString(3).Trim
                        Leer_Prv()
                    Catch ex As Exception
                        txtPrv.Text = ""
                    End Try
                    Try
                        txtFac.Text = darDoc.GetString(4).Trim
                    Catch ex As Exception
                        txtFac.Text = ""
                    End Try
                    Try
                        ' Leer_Almacen follows the same pattern as Leer_Prv: it runs only after
                        ' txtAlm is filled, and a failure inside it clears txtAlm.
                        txtAlm.Text = darDoc.GetString(6).Trim
                        Leer_Almacen()
                    Catch ex As Exception
                        txtAlm.Text = ""
                    End Try
                    Try
                        ' The document date falls back to today when column 8 is NULL.
                        dtpFec.Text = darDoc.GetDateTime(8).ToShortDateString
                    Catch ex As Exception
                        dtpFec.Text = Today.ToShortDateString
                    End Try
                    Try
                        ' Option Strict is off, so the decimal in column 10 is converted to text
                        ' implicitly. A NULL leaves the rate at "1".
                        txtTca.Text = darDoc.GetDecimal(10)
                    Catch ex As Exception
                        txtTca.Text = "1"
                    End Try

                    ' The rate is held at 1 or more: a stored 0 or 0.5 becomes 1, and 17.5 stays
                    ' 17.5 and shows as "17.50000". This floor also keeps the division of the IVA
                    ' total by decTca further down from dividing by zero.
                    decTca = CDec(txtTca.Text)
                    If decTca < 1 Then
                        decTca = 1
                    End If
                    txtTca.Text = Format(decTca, "###0.00000")
                    Try
                        lblIva.Text = darDoc.GetDecimal(12)
                    Catch ex As Exception
                        lblIva.Text = "0"
                    End Try
                    ' The value from column 12 is rounded for display to four decimals, for
                    ' example 0.16 shows as "0.1600".
                    lblIva.Text = Format(CDec(lblIva.Text), "###0.0000")
                    ' The currency frame is enabled only while the radio button is chosen and is
                    ' disabled again right after, so the currency stays read-only on the form.
                    fraMon.Enabled = True
                    Try
                        strMon = darDoc.GetString(14)
                        ' The value is compared without trimming, so only an exact "0" selects
                        ' radP. Any other text selects radD, and a NULL falls back to radP.
                        If strMon = "0" Then
                            radP.Checked = True
                        Else
                            radD.Checked = True
                        End If
                    Catch ex As Exception
                        radP.Checked = True
                    End Try
                    fraMon.Enabled = False

                    Try
                        lblIeps.Text = Format(darDoc.GetDecimal(11), "#,##0.00").ToString
                    Catch ex As Exception
                        lblIeps.Text = "0"
                    End Try
                    ' The number is parsed back from the formatted text, so decTotIeps and
                    ' mdecIeps carry the two-decimal rounded amount. For example, 1234.567 becomes
                    ' "1,234.57" and then 1234.57.
                    decTotIeps = CDec(lblIeps.Text)
                    mdecIeps = decTotIeps

                    Try
                        txtIva.Text = darDoc.GetDecimal(13)
                    Catch ex As Exception
                        txtIva.Text = "0"
                    End Try
                    decTotIva = CDec(txtIva.Text)
                    ' For documents in the other currency, the stored IVA total is divided by the
                    ' exchange rate. For example, 1,750.00 with a rate of 17.5 shows as 100.00.
                    If radD.Checked = True Then
                        decTotIva = decTotIva / decTca
                    End If


                    txtIva.Text = Format(decTotIva, "#,##0.00")
                    Try
                        ' Columns 15 to 17 hold the import data (number, date, customs office).
                        ' The date also seeds dtpFecCad below.
                        txtPed.Text = darDoc.GetString(15)
                    Catch ex As Exception
                        txtPed.Text = ""
                    End Try

                    Try
                        dtpFei.Text = darDoc.GetDateTime(16).ToShortDateString
                    Catch ex As Exception
                        dtpFei.Text = Today.ToShortDateString
                    End Try
                    dtpFecCad.Text = dtpFei.Text
                    Try
                        txtAdu.Text = darDoc.GetString(17)
                    Catch ex As Exception
                        txtAdu.Text = ""
                    End Try

                    Try
                        txtTabIva.Text = darDoc.GetString(18)
                    Catch ex As Exception
                        txtTabIva.Text = ""
                    End Try

                    Try
                        lblPol.Text = darDoc.GetString(19)
                    Catch ex As Exception
                        lblPol.Text = ""
                    End Try
                    ' The value in lblPol is copied into the shared field modClavePol, so other
                    ' code on the form can see it.
                    modClavePol = lblPol.Text
                    chkIva.Enabled = False

                    Try
                        ' Columns 23, 25 and 26 fill modCc, decLimCre and mIdOrdCom. Each falls
                        ' back to "0", 0 or "" when its value is NULL.
                        modCc = darDoc.GetString(23)
                    Catch ex As Exception
                        modCc = "0"
                    End Try
                    Try
                        decLimCre = darDoc.GetDecimal(25)
                    Catch ex As Exception
                        decLimCre = 0
                    End Try
                    Try
                        mIdOrdCom = darDoc.GetString(26).Trim
                    Catch ex As Exception
                        mIdOrdCom = ""
                    End Try

                    Try
                        ' The ISR and IVA withholdings from columns 53 and 54 default to 0 and are
                        ' shown with two decimals.
                        decTotRetIsr = darDoc.GetDecimal(53)
                    Catch ex As Exception
                        decTotRetIsr = 0
                    End Try
                    lblRetIsr.Text = Format(decTotRetIsr, "#,##0.00").ToString

                    Try
                        decTotRetIva = darDoc.GetDecimal(54)
                    Catch ex As Exception
                        decTotRetIva = 0
                    End Try
                    lblRetIva.Text = Format(decTotRetIva, "#,##0.00").ToString

                    Try
                        mTipFac = darDoc.GetString(55)
                    Catch ex As Exception
                        mTipFac = "0"
                    End Try
                    ' The stored invoice type text becomes the combo's index, and the default "0"
                    ' selects the first item. Text that is not a number, or an index out of range,
                    ' throws to the outer Catch, so bolExisteCiu is not set.
                    cmbTipoFac.SelectedIndex = CInt(mTipFac)

                    bolExisteCiu = True

                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            ' The reader is closed before its connection is closed. The Nothing check covers
            ' failures that happen before ExecuteReader ever assigned it.
            If darDoc IsNot Nothing Then darDoc.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the lines of document strClave with item, import-declaration, cost-center, supplier
    ''' and city data joined in. aExt is quantity times unit price and aExc is quantity times cost,
    ''' for example 24 × 10 = 240. The columns filled with '-', zeros or an empty image hold fixed
    ''' values rather than data from the database. The WHERE on OpeMov_Cve keeps only rows that have
    ''' a movement, even though the outer joins are arranged around OpeDoc.
    ''' </summary>
    Private Sub Leer_Cdx()
        Try
            'Asignación de la connection string general de 
            'la base de datos de Precios de Partes
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe

            'se abre la conexión a la base de datos
            cnnBDOpeCdxIns.Open()

            'Consulta a la tabla 
            strCdxIns = "SELECT " & _
                                "OpeMov.OpeMov_Con AS aCon, " & _
                                "OpeMov.OpeMov_Cve AS aCve, " & _
                                "OpeMov.OpeMov_Ins AS aIns, " & _
                                "OpeIns.OpeIns_Des AS aDes, " & _
                                "OpeMov.OpeMov_Can AS aCan, " & _
                                "OpeIns.OpeIns_Uco AS aUco, " & _
                                "OpeMov.OpeMov_Uni AS aUni, " & _
                                "OpeMov.OpeMov_Cto AS aCto, " & _
                                "OpeMov.OpeMov_Can * OpeMov.OpeMov_Uni AS aExt, " & _
                                "OpeMov.OpeMov_Can * OpeMov.OpeMov_Cto AS aExc, " & _
                                "OpeIns.OpeIns_Iva AS aTiv, " & _
                                "OpeDoc.OpeDoc_Num AS aNum, " & _
                                "OpeDoc.OpeDoc_Nom AS aNom, " & _
                                "OpeDoc.OpeDoc_Fec AS aFec, " & _
                                "OpeDoc.OpeDoc_Tca AS aTca, " & _
                                "OpeDoc.OpeDoc_Tip AS aTip, " & _
                                "OpeDoc.OpeDoc_Fac AS aFac, " & _
                                "OpeDoc.OpeDoc_Alo AS aAlo, " & _
                                "OpeDoc.OpeDoc_Ald AS aAld, " & _
                                "OpeMov.OpeMov_Iva AS aIva, " & _
                                "OpePrv.OpePrv_Rfc AS aRfc, " & _
                                "OpePrv.OpePrv_Dom AS aDom, " & _
                                "OpePrv.OpePrv_Col AS aCol, " & _
                                "OpeCiu.OpeCiu_Ciu AS aCiu, " & _
                                "OpePrv.OpePrv_Cp AS aCp, " & _
                                "OpePrv.OpePrv_Fol AS aFol, " & _
                                "OpePrv.OpePrv_Cur AS aCur, " & _
                                "OpeDoc.OpeDoc_Mon AS aMon, " & _
                                "OpeIns.OpeIns_Gpo AS aGpo, " & _
                                "OpeIns.OpeIns_Sel AS aSel, " & _
                                "MONTH(OpeDoc.OpeDoc_Fec) AS aMes, " & _
                                "OpeIns.OpeIns_Tip AS aTii, " & _
                                "OpeIns.OpeIns_Pco AS aPco, " & _
                                "OpeMov.OpeMov_Pes AS aPes, " & _
                                "0.0000 AS aPun, " & _
                                "OpeDoc.OpeDoc_Hoj AS aHoj, " & _
                                "OpeDoc.OpeDoc_Ord AS aOrd, " & _
                                "OpeDoc.OpeDoc_Age AS aAge, " & _
                                "OpeCc.OpeCc_Nom AS aCc, " & _
                                "OpeDoc.OpeDoc_Ped AS aDPed, " & _
                                "OpeDoc.OpeDoc_Fei AS aDFei, " & _
                                "OpeDoc.OpeDoc_Adu AS aDAdu, " & _
                                "OpeIns.OpeIns_Ped AS aIPed, " & _
                                "OpePed.OpePed_Fec AS aIFec, " & _
                                "OpePed.OpePed_Adu AS aIAdu, " & _
                                "OpeMov.OpeMov_Txt AS aTxt, " & _
                                "OpeDoc.OpeDoc_FeCadOri AS aCadOri, " & _
                                "OpeDoc.OpeDoc_FeSelDig AS aSelDig, " & _
                                "OpeDoc.OpeDoc_FeFec AS aFeFec, " & _
                                "OpeDoc.OpeDoc_FeNumCer AS aFeNumCer, " & _
                                "OpeDoc.OpeDoc_FeNumApr AS aFeNumApr, " & _
                                "OpeDoc.OpeDoc_FeAnoApr AS aFeAnoApr, " & _
                                "CAST('' AS Image) AS aJpg, " & _
                                "OpeDoc.OpeDoc_Uuid AS aUuid, " & _
                                "OpeDoc.OpeDoc_FecCert AS aFecCert, " & _
                                "OpeDoc.OpeDoc_Qrc AS aQrc, " & _
                                "OpeDoc.OpeDoc_CadOriCerSat AS aCadOriCerSat, " & _
                                "OpeDoc.OpeDoc_SelloSat AS aSelloSat, " & _
                                "OpeDoc.OpeDoc_CertSat AS aCertSat, " & _
                                "OpeDoc.OpeDoc_Iva AS aIvaDoc, " & _
                                "OpeIns.OpeIns_CatSat AS aCveSat, " & _
                                "OpeIns.OpeIns_UniSat AS aUniSat, " & _
                                "'-' AS aDesCveSat, " & _
                                "'-' AS aDesUniSat, " & _
                                "'-' AS aTraslados, " & _
                                "'-' AS aBase, " & _
                                "'-' AS aImpuesto, " & _
                                "'-' AS aTipoFactor, " & _
                                "'-' AS aTasaOcuota, " & _
                                "'-' AS aImporte, " & _
                                "0.000000 AS aIsrTasaCuota, " & _
                                "0.000000 AS aIvaTasaCuota, " & _
                                "0.00 AS aIsrRet, " & _
                                "0.00 AS aIvaRet, " & _
                                "OpeIns.OpeIns_CtaPredial AS aCtaPred, " & _
                                "OpeDoc.OpeDoc_RetIsr AS aRetIsr, " & _
                                "OpeDoc.OpeDoc_RetIva AS aRetIva, " & _
                                "OpeIns.OpeIns_Upc AS aUpc, " & _
                                "OpeIns.OpeIns_Uem AS aUem, " & _
                                "OpeIns.OpeIns_Emp AS aFem " & _
                            "FROM    OpeCiu RIGHT OUTER JOIN " & _
                                    "OpeMov LEFT OUTER JOIN " & _
                                    "OpeIns ON OpeMov.OpeMov_Ins = OpeIns.OpeIns_Cve LEFT OUTER JOIN " & _
                                    "OpePed ON OpeIns.OpeIns_Ped = OpePed.OpePed_Ped LEFT OUTER JOIN " & _
                                    "OpeCc RIGHT OUTER JOIN " & _
                                    "OpeDoc ON OpeCc.OpeCc_Cve = OpeDoc.OpeDoc_Cc ON OpeMov.OpeMov_Cve = OpeDoc.OpeDoc_Cve LEFT OUTER JOIN " & _
                                    "OpePrv ON " & _
                                    "OpeDoc.OpeDoc_Num = OpePrv.OpePrv_Cve ON OpeCiu.OpeCiu_Cve = OpePrv.OpePrv_Ciu " & _
                            "WHERE OpeMov.OpeMov_Cve = " & PreparaStr(strClave)

            'Crear nuevo dataadapter y asignar propiedades
            dapCdxIns.SelectCommand = New SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            ' CommandTimeout is measured in seconds, so large documents get mTimeOut seconds
            ' rather than the default.
            dapCdxIns.SelectCommand.CommandTimeout = mTimeOut
            'Llenar (Fill) el dataset 
            dasCdxIns = New DataSet
            'Crear nueva tabla
            dapCdxIns.Fill(dasCdxIns, "tblcdxIns")

            if Not dasCdxIns Is Nothing then                   'Si el dataset tiene información
                'Crear nuevo dataview
                davCdxIns = New DataView
                'asignar el default dataview a una tabla del dataset
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView

                ' The package adjustment runs on davCdxIns before it is bound, so the grid shows
                ' the converted quantities and prices from the start.
                Verifica_Empaque
                'asignar el Datasource al grdPed
                grdCdx.DataSource = davCdxIns
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs only when character 173 of modVecCom (counting from 1) is "1". A shorter string makes
    ''' Mid return an empty string, and nothing changes. Each line's quantity is divided by its
    ''' package factor aFem, and the unit price is recalculated so the line total stays the same.
    ''' </summary>
    Private Sub Verifica_Empaque()
        If Mid(modVecCom, 173, 1) = "1" Then       'prender o apagar (Inverso del prender )
            For intI = 0 To davCdxIns.Count - 1
                ' A NULL factor keeps the default 1, which leaves the line unchanged. A factor
                ' that cannot be converted becomes 0, so the division below throws and is skipped,
                ' and the quantity stays as it was.
                decFem = 1
                Try
                    If Not IsDBNull(davCdxIns(intI).Item("aFem")) Then
                        Try
                            decFem = CDec(davCdxIns(intI).Item("aFem"))
                        Catch ex As Exception
                            decFem = 0
                        End Try
                    End If
                Catch ex As Exception
                    decFem = 1
                End Try
                Try
                    ' Example: aCan 24 with aFem 12 becomes 2 packages. When the division fails,
                    ' the quantity is left as it was.
                    davCdxIns(intI).Item("aCan") = davCdxIns(intI).Item("aCan") / decFem
                Catch ex As Exception
                End Try
                ' The unit label switches to aUem only when the factor is above 1, meaning the
                ' line is really counted in packages.
                If decFem > 1 Then
                    Try
                        davCdxIns(intI).Item("aUco") = davCdxIns(intI).Item("aUem")
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        davCdxIns(intI).Item("aUco") = davCdxIns(intI).Item("aUco")
                    Catch ex As Exception
                    End Try
                End If
                Try
                    ' aExt was not changed, so the new unit price is the package price. For
                    ' example, aExt 240 divided by aCan 2 gives 120. A zero quantity throws here,
                    ' and the old price is kept.
                    davCdxIns(intI).Item("aUni") = davCdxIns(intI).Item("aExt") / davCdxIns(intI).Item("aCan")
                Catch ex As Exception
                End Try
            Next intI
        End If
    End Sub

    ''' <summary>
    ''' Lists every document of type "C" together with its warehouse, agent and supplier data. The
    ''' INNER JOIN on OpeAlm leaves out documents whose warehouse code has no OpeAlm row. aSub and
    ''' aTot start at 0.00 and are filled later by Carga_Subtotal.
    ''' </summary>
    Private Sub Exhibe_Docs()

        Try

            'Asignación de la connection string 
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe


            'se abre la conexión a la base de datos
            cnnBDOpeDoc.Open()

            'Consulta a la tabla 
            strDoc = "SELECT   OpeDoc.OpeDoc_Cve AS aCve, OpeDoc.OpeDoc_Tip AS aTip, " & _
                                "OpeDoc.OpeDoc_Num AS aNum, OpeDoc.OpeDoc_Fac AS aFac, " & _
                                "OpeDoc.OpeDoc_Nom AS aNom, OpeDoc.OpeDoc_Alo AS aAlo, " & _
                                "OpeDoc.OpeDoc_Ald AS aAld, OpeDoc.OpeDoc_Fec AS aFec, " & _
                                "OpeDoc.OpeDoc_Dsc AS aDsc, OpeDoc.OpeDoc_Tca AS aTca, " & _
                                "OpeDoc.OpeDoc_Ies AS aIes, OpeDoc.OpeDoc_Iva AS aIva, " & _
                                "OpeDoc.OpeDoc_Mon AS aMon, OpeDoc.OpeDoc_Ped AS aPed, " & _
                                "OpeDoc.OpeDoc_Fei AS aFei, OpeDoc.OpeDoc_Adu AS aAdu, " & _
                                "0.00 AS aSub, 0.00 AS aTot, " & _
                                "OpeDoc.OpeDoc_Tiv AS aTiv, OpePrv.OpePrv_Gpo AS aGpo, " & _
                                "OpePrv.OpePrv_Sel AS aSel, OpeDoc.OpeDoc_Pol AS aPol, " & _
                                "OpePrv.OpePrv_Cta AS aCta, OpePrv.OpePrv_CtaNom AS aNoc, " & _
                                "OpeDoc.OpeDoc_Hoj AS aHoj, OpeDoc.OpeDoc_Ord AS aOrd, " & _
                                "OpeDoc.OpeDoc_Age AS aAge, OpeDoc.OpeDoc_Cc AS aCc, " & _
                                "OpeAge.OpeAge_Nom AS aNag, OpeAlm.OpeAlm_Desc AS aNalm, " & _
                                "OpeDoc.OpeDoc_FePed AS aFePed, OpeDoc.OpeDoc_FeFei AS aFeFei, " & _
                                "OpeDoc.OpeDoc_FeAdu AS aFeAdu, " & _
                                "OpeDoc.OpeDoc_FeCadOri AS aCadOri, " & _
                                "OpeDoc.OpeDoc_FeSelDig AS aSelDig, " & _
                                "OpeDoc.OpeDoc_FeFec AS aFeFec, " & _
                                "OpeDoc.OpeDoc_FeNumCer AS aFeNumCer, " & _
                                "OpeDoc.OpeDoc_FeNumApr AS aFeNumApr, " & _
                                "OpeDoc.OpeDoc_FeAnoApr AS aFeAnoApr, " & _
                                "OpeDoc.OpeDoc_FeSer AS aFeSer, OpeDoc.OpeDoc_FeImp AS aFeImp, " & _
                                "OpeDoc.OpeDoc_FeSta AS aFeSta, OpeDoc.OpeDoc_FeCanc AS aFeCanc, " & _
                                "OpeDoc.OpeDoc_Uuid AS aUuid, " & _
                                "OpeDoc.OpeDoc_FecCert AS aFecCert, " & _
                                "OpeDoc.OpeDoc_Qrc AS aQrc, " & _
                                "OpeDoc.OpeDoc_CadOriCerSat AS aCadOriCerSat, " & _
                                "OpeDoc.OpeDoc_SelloSat AS aSelloSat, " & _
                                "OpeDoc.OpeDoc_CertSat AS aCertSat, " & _
                                "0.00 AS aSubFac, 0.00 AS aSubNc, " & _
                                "0.00 AS aIvaDif, 0.00 AS aTotFacNc, " & _
                                "OpeDoc.OpeDoc_RegFis AS aRegFis, " & _
                                "OpeDoc.OpeDoc_ForPag AS aForPag, " & _
                                "OpeDoc.OpeDoc_MetPag AS aMetPag, " & _
                                "OpeDoc.OpeDoc_CtaPag AS aCtaPag, " & _
                                "OpeDoc.OpeDoc_NumSuc AS aNumSuc, " & _
                                "OpeDoc.OpeDoc_StaRem AS aStaRem, " & _
                                "OpeDoc.OpeDoc_StaPagRem AS aStaPagRem, " & _
                                "OpeDoc.OpeDoc_FacPagRem AS aFacPagRem, " & _
                                "OpeDoc.OpeDoc_FecPagRem AS aFecPagRem, " & _
                                "OpeDoc.OpeDoc_SubTot AS aSubTot, " & _
                                "OpeDoc.OpeDoc_RetIsr AS aRetIsr, " & _
                                "OpeDoc.OpeDoc_RetIva AS aRetIva, " & _
                                "OpeDoc.OpeDoc_TipFac AS aTipFac, " & _
                                "OpeDoc.OpeDoc_Cms AS aCms, " & _
                                "0 AS aNumPag, 0.00 AS aSumPag, 0.00 AS aSalPag, " & _
                                "OpeDoc.OpeDoc_Ies AS aIep " & _
                         "FROM      OpeDoc INNER JOIN " & _
                                    "OpeAlm ON OpeDoc.OpeDoc_Alo = OpeAlm.OpeAlm_Clave LEFT OUTER JOIN " & _
                                    "OpeAge ON OpeDoc.OpeDoc_Age = OpeAge.OpeAge_Cve LEFT OUTER JOIN " & _
                                    "OpePrv ON OpeDoc.OpeDoc_Num = OpePrv.OpePrv_Cve " & _
                         "WHERE OpeDoc.OpeDoc_Tip = " & PreparaStr("C")

            'Crear nuevo dataadapter y asignar propiedades
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)

            'Llenar (Fill) el dataset 
            dasDoc = New DataSet
            'Crear nueva tabla
            dapDoc.Fill(dasDoc, "tabDoc")
            'Asignar los valores de la tabla llenada al dataset al datatable
            datDoc = dasDoc.Tables("tabDoc")


            if Not dasDoc Is Nothing then                   'Si el dataset tiene información
                'Crear nuevo dataview
                davDoc = New DataView
                'asignar el default dataview a una tabla del dataset
                davDoc = dasDoc.Tables("tabDoc").DefaultView

                ' Sorting the view by date, supplier number and invoice sets the order of the grid
                ' rows only. The row order in the underlying table stays the same.
                davDoc.Sort = "aFec, aNum, aFac"

                'asignar el Datasource al grdDoc
                grdDoc.DataSource = davDoc
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapDoc.Dispose()
            dasDoc.dispose()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try

        ' Shows the number of rows currently visible through davDoc.
        lblNumFac.Text = davDoc.Count.ToString
    End Sub

    ''' <summary>
    ''' For each listed document, adds up aExt from vwMov to get aSub, then sets aTot to aSub + aIva
    ''' + aIep, with NULL counted as 0. For example, 1,000 + 160 + 0 gives 1,160. Rows are read from
    ''' the table by index, up to the view's count. Every row is covered only while the view shows
    ''' all rows of the table.
    ''' </summary>
    Private Sub Carga_Subtotal()
        If davDoc.Count > 0 Then

            intMax = davDoc.Count
            ' intMax is set to the row count before Parametros_ProgressBar runs, and PBar1 moves
            ' one step for each row.
            Parametros_ProgressBar()

            'Asignación de la connection string general de 
            'la base de datos de documentos
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe

            'se abre la conexión a la base de datos
            cnnBDOpeCdxIns.Open()

            ' A single connection stays open for the whole loop and is closed after the last row.
            Dim objValor As Object
            For intI = 0 To davDoc.Count - 1
                PBar1.PerformStep()
                Try
                    dr1 = dasDoc.Tables("tabDoc").Rows(intI)
                    Try
                        ' strClave is overwritten on each pass. After the loop it holds the key of
                        ' the last row processed.
                        strClave = dr1.Item("aCve")
                        strSum = "SELECT SUM(aExt) FROM vwMov WHERE aCve = " & PreparaStr(strClave)
                        cmdSum = New SqlCommand(strSum, cnnBDOpeCdxIns)


                        Try
                            objValor = cmdSum.ExecuteScalar
                            ' SUM over a document with no lines returns NULL, which becomes a
                            ' subtotal of 0. A failed query also gives 0.
                            If IsDBNull(objValor) Then
                                decSub = 0
                            Else
                                decSub = objValor
                            End If
                        Catch ex As Exception
                            decSub = 0
                        End Try
                        dr1.Item("aSub") = decSub
                        ' The row is updated in the DataTable, so the bound grid shows the new
                        ' subtotal and total without another query.
                        dr1.Item("aTot") = decSub + If(IsDBNull(dr1.Item("aIva")), 0D, dr1.Item("aIva")) + If(IsDBNull(dr1.Item("aIep")), 0D, dr1.Item("aIep"))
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
    End Sub

    ''' <summary>
    ''' Loads every vwMov line for strClave into davCdxIns without binding it to any grid. The
    ''' connection is never opened here: Fill opens a closed connection itself and closes it again
    ''' when it finishes.
    ''' </summary>
    Private Sub Carga_RegsFactura()

        Try
            'Consulta a la tabla 
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            strCdxIns = "SELECT * FROM vwMov WHERE aCve = " & PreparaStr(strClave)

            'Crear nuevo dataadapter y asignar propiedades
            dapCdxIns.SelectCommand = New SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            ' Uses the same timeout in seconds as Leer_Cdx.
            dapCdxIns.SelectCommand.CommandTimeout = mTimeOut
            'Llenar (Fill) el dataset 
            dasCdxIns = New DataSet
            'Crear nueva tabla
            dapCdxIns.Fill(dasCdxIns, "tabCdxIns")
            'Asignar los valores de la tabla llenada al dataset al datatable
            datCdxIns = dasCdxIns.Tables("tabCdxIns")

            if Not dasCdxIns Is Nothing then                   'Si el dataset tiene información
                'Crear nuevo dataview
                davCdxIns = New DataView
                'asignar el default dataview a una tabla del dataset
                davCdxIns = dasCdxIns.Tables("tabCdxIns").DefaultView


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' The filter is applied to davDoc first, so rebinding shows only the documents that pass it.
    ''' </summary>
    Private Sub Procesa_grid()
        Ejecuta_Filtro()
        grdDoc.DataSource = davDoc
    End Sub

#End Region

End Class
