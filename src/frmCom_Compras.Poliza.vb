' Tracks purchase-order receipts and stock for the purchase invoice form, and builds and saves the
' invoice's accounting entry (póliza). Order lines read from vwMoc go into DataViews. Registra_Cdx
' moves each line that still has an unreceived quantity into the invoice grid.
' Actualizar_OrdenDeCompra then adds the invoiced quantities to the received amounts in OpeMoc.
' For the accounting side, ValidaCtaContab checks the accounts, and Crear_PolizaContab fills
' grdCdx2 row by row through Registra_EnGrid2. Validar_Info and Actualizar_Uuid check and stamp
' those rows, and Grabar_poliza2 writes the header and lines. Almost all data passes through
' shared form fields such as strCta, strNom, decDeb, decHab, decTca, modClave and strClaveIns, so
' each caller must set them before calling the method that reads them.
Imports System
Imports System.Drawing.Printing
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Net.Mail

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
'==========================
'IMPLEMENTACION DE MENSAJERIA
'==========================
'==========================
Imports ClaseMensajeria

Partial Public Class frmCom_Compras
    Inherits System.Windows.Forms.Form

#Region "Procedimientos Generales exprofeso para este programa"

#Region "Procedimientos para ajustar a dolares cuando es reposicion"

    ''' <summary>
    ''' Loads every vwMoc row of the order modClave into dasOc and davOc. Carga_Status reads them
    ''' afterwards, relying on the filled tables still holding their rows after the DataSet's
    ''' Dispose in Finally.
    ''' </summary>
    Private Sub Leer_OrdenDeCompra2()
        'Apertura de la conexión
        Try
            ' The connection string is assigned on every call because the shared connection object
            ' is disposed at the end of each use.
            cnnBDOpeOc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeOc.Open()
            strOc = "SELECT * FROM vwMoc " & _
                  " WHERE aCve = " & PreparaStr(modClave)
            dapOc.SelectCommand = New SqlCommand(strOc, cnnBDOpeOc)
            dasOc = New DataSet
            dapOc.Fill(dasOc, "tabOc")
            datOc = dasOc.Tables("tabOc")
            'Creación del DataView con la información del DataSet
            If Not dasOc Is Nothing Then
                davOc = New DataView
                davOc = dasOc.Tables("tabOc").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Liberación de recursos
            dapOc.Dispose()
            dasOc.Dispose()
            'Cierre de la conexión
            cnnBDOpeOc.Close()
            cnnBDOpeOc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets strSta to "1" as soon as any order line has aSur (received) below aCan (ordered), and
    ''' to "0" when the lines checked so far are complete. For example, lines (aCan 10, aSur 10) and
    ''' (aCan 5, aSur 3) give "1" on the second line. An empty view leaves strSta unchanged. A row
    ''' whose comparison throws, such as one with a null value, is skipped silently and keeps the
    ''' previous value. Actualizar_StatusFac2 writes the result.
    ''' </summary>
    Private Sub Carga_Status()
        If davOc.Count > 0 Then
            For intJ = 0 To davOc.Count - 1
                Try
                    dr1 = dasOc.Tables("tabOc").Rows(intJ)
                    If dr1("aSur") < dr1("aCan") Then
                        strSta = "1"
                        Exit For
                    Else
                        strSta = "0"
                    End If
                Catch exc As Exception
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Reads the lines of the order strClave, not modClave, into dasCdxIns. The Fill uses the name
    ''' "tblcdxIns" but later lookups use "tblCdxIns". The DataSet's table collection resolves this
    ''' without regard to case because only one table matches.
    ''' </summary>
    Private Sub Leer_Cdx()
        'Apertura de la conexión
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            'Creación del DataSet
            strCdxIns = "SELECT * FROM vwMoc" & _
                    " WHERE aCve = " & PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tblcdxIns")
            'Creación del DataView con la información del DataSet
            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
            Exit Sub
        Finally
            'Liberación de recursos
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            'Cierre de la conexión
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
        ' Runs only when the read succeeded.
        Registra_Cdx()
    End Sub

    ''' <summary>
    ''' Copies each order line into the entry controls and sends only lines with a pending quantity
    ''' to Registra_EnGrid. Missing values fall back as follows: aIns becomes "", aTxt falls back to
    ''' aDes, aCan and aSur become 0, aFem becomes 1, and aUem takes the current strUco.
    ''' Registra_EnGrid reads the fields left here, so their values at the end of each pass are what
    ''' it records.
    ''' </summary>
    Private Sub Registra_Cdx()
        For intJ = 0 To davCdxIns.Count - 1
            dr3 = dasCdxIns.Tables("tblCdxIns").Rows(intJ)
            Try
                strClaveIns = dr3("aIns")
            Catch exc As Exception
                strClaveIns = ""
            End Try
            Try
                lblIns.Text = dr3("aTxt")
            Catch exc As Exception
                lblIns.Text = dr3("aDes")
            End Try
            Try
                decCan = dr3("aCan")
            Catch exc As Exception
                decCan = 0.0
            End Try
            txtCan.Text = decCan
            Try
                decFem = dr3("aFem")
            Catch exc As Exception
                decFem = 1.0
            End Try
            Try
                strUem = dr3("aUem")
            Catch exc As Exception
                strUem = strUco
            End Try
            Try
                decSur = dr3("aSur")
            Catch exc As Exception
                decSur = 0.0
            End Try
            ' The pending quantity is ordered minus received. For example, aCan 24 and aSur 12
            ' leave 12.
            decCan = decCan - decSur
            txtCan.Text = decCan

            ' A negative pending quantity is already shown in txtCan but is set to zero here, so
            ' the test below keeps that line out of the grid.
            If decCan < 0 Then
                decCan = 0.0
            End If
            ' Unlike the fields around it, aUco and aTiv are read without a fallback, so a null
            ' there raises an exception to the caller.
            lblUni.Text = dr3("aUco")
            strUco = lblUni.Text
            Try
                decUni = dr3("aUni")
            Catch exc As Exception
                decUni = 0.0
            End Try
            txtUni.Text = decUni
            '-----Calculo de la extension
            decUni = decUni * (1 - decDsc / 100)
            Try
                decExt = dr3("aExt")
            Catch exc As Exception
                decExt = 0.0
            End Try
            strTiv = dr3("aTiv")
            If decCan <> 0 Then
                ' When character 173 of modVecCom is "1" or the factor is above 1, quantities are
                ' converted to the larger unit. Using the example above with aFem 12: the pending
                ' 12 becomes 1, the discounted price 2.25 becomes 27, the shown price 2.50 becomes
                ' 30, and the received 12 becomes 1.
                If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then
                    ' Divides the text value rather than decCan. They match here, because this
                    ' branch runs only when the pending quantity was positive and not clamped.
                    decCan = CDec(txtCan.Text) / decFem
                    txtCan.Text = decCan
                    decUni = decUni * decFem
                    txtUni.Text = CDec(txtUni.Text) * decFem
                    decSur = decSur / decFem
                End If
                Registra_EnGrid()
            End If
        Next intJ
    End Sub

#End Region

#Region "Procedimientos para ajustar a dolares cuando no hay TCA"

    ''' <summary>
    ''' Converts each line in dasCdxIns to dollars: aUni is divided by the line's aTca and aExt is
    ''' recomputed as aUni times aCan. For example, aUni 200 with aTca 20 becomes 10, and with aCan
    ''' 3 aExt becomes 30. Rows that fail show their error and the loop continues.
    ''' </summary>
    Private Sub Convierte_a_Dolares()
        If davCdxIns.Count > 0 Then
            For intI = 0 To davCdxIns.Count - 1
                Try
                    dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                    strClaveIns = dr1("aIns")
                    decTca = dr1("aTca")
                    ' A rate below 1, including 0, is raised to 1. This avoids dividing by zero
                    ' and never raises prices.
                    If decTca < 1.0 Then
                        decTca = 1.0
                    End If
                    dr1("aUni") = dr1("aUni") / decTca
                    dr1("aExt") = dr1("aUni") * dr1("aCan")
                Catch exc As Exception
                    MessageBox.Show(exc.Message.ToString)
                End Try
            Next intI
        End If
    End Sub

#End Region

#Region "Procedimientos para actualizar el Status del Doc en el Movimiento"

    ''' <summary>
    ''' For each invoice line in davCdx, fetches the quantity already received in OpeMoc, adds the
    ''' invoiced quantity, and writes the sum back. For example, 4 received plus 6 invoiced stores
    ''' 10. modClave must already hold the order key, because both Leer_decSur and Actualiza_OC
    ''' filter on it.
    ''' </summary>
    Private Sub Actualizar_OrdenDeCompra()
        For intJ = 0 To davCdx.Count - 1
            dr3 = dasCdx.Tables("tblCdx").Rows(intJ)
            strClaveIns = dr3("aIns")
            Try
                decCan = dr3("aCan")
            Catch exc As Exception
                decCan = 0.0
            End Try
            Leer_decSur()
            decCan = decSur + decCan
            Actualiza_OC()
        Next intJ
    End Sub




    ''' <summary>
    ''' Sets the order header's OpeOco_Sfa to "0" for the order in lblOc. The statement is built in
    ''' strOc, copied to strDatos and executed by Actualiza_datos on its own connection.
    ''' </summary>
    Private Sub Actualizar_StatusFac()
        ' Both branches give the same key: strAnoPre followed by the order number in lblOc. When
        ' modAno equals strAnoPre, the first branch produces the same text.
        If modAno = strAnoPre Then
            modClave = modAno + lblOc.Text
        Else
            modClave = strAnoPre + lblOc.Text
        End If
        strFechaG = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString

        Try
            strOc = "UPDATE OpeOco SET OpeOco_Sfa = " & PreparaStr("0") & _
              " WHERE OpeOco_Cve = " & PreparaStr(modClave)
            dapOc.UpdateCommand = New SqlCommand(strOc, cnnBDOpe)

            strDatos = strOc
            Actualiza_datos()
            '_________________________________
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Liberación de recursos
            dapOc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same as Actualizar_StatusFac, but it writes strSta. Carga_Status must have run first so that
    ''' strSta reflects whether any line is still pending.
    ''' </summary>
    Private Sub Actualizar_StatusFac2()
        If modAno = strAnoPre Then
            modClave = modAno + lblOc.Text
        Else
            modClave = strAnoPre + lblOc.Text
        End If
        strFechaG = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString

        Try
            strOc = "UPDATE OpeOco SET OpeOco_Sfa = " & PreparaStr(strSta) & _
              " WHERE OpeOco_Cve = " & PreparaStr(modClave)
            dapOc.UpdateCommand = New SqlCommand(strOc, cnnBDOpe)

            strDatos = strOc
            Actualiza_datos()
            '_________________________________
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Liberación de recursos
            dapOc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Stores decCan as the received quantity of one order line, identified by modClave and
    ''' strClaveIns. Actualizar_OrdenDeCompra has already made decCan the new cumulative total, so
    ''' the value replaces the old one rather than adding to it.
    ''' </summary>
    Private Sub Actualiza_OC()
        Try
            strOc = "UPDATE OpeMoc SET OpeMoc_Sur = " & PreparaStr(decCan) & _
              " WHERE OpeMoc_Cve = " & PreparaStr(modClave) & _
              " AND OpeMoc_Ins = " & PreparaStr(strClaveIns)
            dapOc.UpdateCommand = New SqlCommand(strOc, cnnBDOpe)

            strDatos = strOc
            Actualiza_datos()
            '_________________________________
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Liberación de recursos
            dapOc.Dispose()
        End Try
    End Sub

#End Region

#Region "Procedimientos para obtener el surtido de la OC"

    ''' <summary>
    ''' decSur is reset first, so a missing row, a null value or a failed read all leave 0 received.
    ''' The reader does the work; the adapter only gets its SelectCommand assigned.
    ''' </summary>
    Private Sub Leer_decSur()
        decSur = 0.0
        '----Establece lectura
        Try
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM OpeMoc " _
                    & " WHERE OpeMoc_Cve = " & PreparaStr(modClave) _
                    & " AND OpeMoc_Ins = " & PreparaStr(strClaveIns)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader
            If darDoc.HasRows = True Then
                If darDoc.Read Then
                    Try
                        ' Takes column ordinal 5 of SELECT *, so the value depends on OpeMoc's
                        ' column order. A null or a non-decimal column throws and is caught as 0.
                        decSur = darDoc.GetDecimal(5)
                    Catch exc As Exception
                        decSur = 0.0
                    End Try
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            'Liberación de recursos
            cmdDoc.Dispose()
            dapDoc.Dispose()
            darDoc.Close()
            'Cierre de la conexión
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub

#End Region

#Region "Procedimientos para manipular los parámetros de la interfase a Contabilidad"

    ''' <summary>
    ''' Shows whether the accounting interface is usable and sets staCnx, modIntCnx and mIntCnt
    ''' together to "1"/1 or "0"/0. The connection test decides first. A "0" at character 10 of
    ''' modVecCom then forces the inactive state even if the test passed, and the " m " text marks
    ''' that manual case. modStaCnx receives the final value, and ValidaCtaContab relies on it.
    ''' </summary>
    Private Sub Conexion_a_Contabilidad()
        ' Prueba Con bases de datos Opcionales
        If PruebaConexion_BDCnt("", "", "") <> "" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada." & "  " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & _
            "Sin conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox2, "Conexión a Contabilidad Inactivada. " & " " & Chr(13) & modstrBDCnt)
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            lblBDCnt.ForeColor = Color.Red
        Else
            lblMsgBD.ForeColor = Color.Green
            lblMsgBD.Text = "Interfase a Contabilidad Activada." & "  " & modstrBDCnt & " con conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Activada." & Chr(13) & _
            "Con conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox2, "Conexión a Contabilidad Activada. " & " " & Chr(13) & modstrBDCnt)
            staCnx = "1"
            modIntCnx = 1
            mIntCnt = 1
            lblBDCnt.ForeColor = Color.Green
        End If
        If Mid(modVecCom, 10, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & _
             "La conexión a la Base de Datos está " & Chr(13) & _
             "inactivada en forma manual." & Chr(13) & _
            "Opción en parámetros.")
            ToolTip1.SetToolTip(PictureBox2, "Conexión a Contabilidad Inactivada. " & " " & Chr(13) & modstrBDCnt)
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            lblBDCnt.ForeColor = Color.Red
        End If
        modStaCnx = staCnx
    End Sub

    ''' <summary>
    ''' Same pattern for the payables database. Only staCnxCxp is set, and character 59 of modVecCom
    ''' is the manual switch that overrides a successful test.
    ''' </summary>
    Private Sub Conexion_a_Cxp()
        ' Prueba Con bases de datos Opcionales
        If PruebaConexion_BDCxp("", "", "") <> "" Then
            lblMsgBDCxp.ForeColor = Color.Red
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Inactivada." & "  " & modstrBDCxp & " sin conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Inactivada." & Chr(13) & _
            "Sin conexión a la Base de Datos.")
            ToolTip2.SetToolTip(PictureBox1, "Conexión a Cuentas por Pagar Inactivada.  " & Chr(13) & modstrBDCxp)
            staCnxCxp = "0"
            lblBDCxp.ForeColor = Color.Red
        Else
            lblMsgBDCxp.ForeColor = Color.Green
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Activada." & "  " & modstrBDCxp & " con conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Activada." & Chr(13) & _
            "Con conexión a la Base de Datos.")
            ToolTip2.SetToolTip(PictureBox1, "Conexión a Cuentas por Pagar Activada. " & Chr(13) & modstrBDCxp)
            staCnxCxp = "1"
            lblBDCxp.ForeColor = Color.Green
        End If
        If Mid(modVecCom, 59, 1) = "0" Then
            lblMsgBDCxp.ForeColor = Color.Red
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Inactivada. m " & modstrBDCxp & " sin conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Inactivada." & Chr(13) & _
             "La conexión a la Base de Datos está " & Chr(13) & _
             "inactivada en forma manual." & Chr(13) & _
            "Opción en parámetros.")
            ToolTip2.SetToolTip(PictureBox1, "Conexión a Cuentas por Pagar Inactivada. Manual. " & Chr(13) & modstrBDCxp)
            staCnxCxp = "0"
            lblBDCxp.ForeColor = Color.Red
        End If
    End Sub

    ''' <summary>
    ''' Reads the CntPrm row strClaveCnt and takes its third column (ordinal 2) as modVecAud.
    ''' bolExisteRegistro becomes True only when a row was read and that column converted to a
    ''' string. Open and read errors are shown and leave it False.
    ''' </summary>
    Private Sub Leer_ParametrosCnt()
        Try
            bolExisteRegistro = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strPrm = "SELECT * FROM CntPrm" _
                   & " WHERE CntPrm_Cve = " & PreparaStr(strClaveCnt)
            cmdCnt = New SqlCommand(strPrm, cnnBDCnt)
            dapCnt.SelectCommand = New SqlCommand(strPrm, cnnBDCnt)
            darCnt = cmdCnt.ExecuteReader
            If darCnt.HasRows = True Then
                If darCnt.Read = True Then
                    Try
                        modVecAud = darCnt.GetString(2)
                        bolExisteRegistro = True
                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Liberación de recursos
            cmdCnt.Dispose()
            dapCnt.Dispose()
            darCnt.Close()
            'Cierre de la conexión
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

#End Region

#Region "Procedimientos para manipular la autorización de la impresora "

    ''' <summary>
    ''' Fills ctrlMenu slots 1 to 6 with menu items; slot 0 stays empty. Autoriza_Opciones addresses
    ''' these slots by the same numbers, up to intMaxOpc.
    ''' </summary>
    Private Sub Carga_controles()
        ctrlMenu(1) = mnuAltIns
        ctrlMenu(2) = mnuAltAlm
        ctrlMenu(3) = mnuAltIva
        ctrlMenu(4) = mnuModFacCom
        ctrlMenu(5) = mnuAltPrv
        ctrlMenu(6) = mnuConOrdCom

    End Sub

    ''' <summary>
    ''' For each menu slot, picks the character of modOpciones that allows it. For example, slot 4
    ''' is enabled only if character 47 is "1". Slot 6 also needs character 13 of modAutorizaciones;
    ''' otherwise it is disabled directly. The loop uses the shared field intJ because
    ''' Autoriza_opcion reads intJ and intAut instead of taking parameters.
    ''' </summary>
    Private Sub Autoriza_Opciones()
        For intJ = 1 To intMaxOpc
            Select Case intJ
                Case 1
                    intAut = 3
                    Autoriza_opcion()
                Case 2
                    intAut = 5
                    Autoriza_opcion()
                Case 3
                    intAut = 7
                    Autoriza_opcion()
                Case 4
                    intAut = 47
                    Autoriza_opcion()
                Case 5
                    intAut = 4
                    Autoriza_opcion()
                Case 6
                    If Mid(modAutorizaciones, 13, 1) = "1" Then
                        intAut = 2
                        Autoriza_opcion()
                    Else
                        ctrlMenu(intJ).Enabled = False
                    End If
            End Select
        Next intJ

        ' MenuItem7 is shown only when character 133 of modVecCom is "1".
        If Mid(modVecCom, 133, 1) = "1" Then
            MenuItem7.Visible = True
        Else
            MenuItem7.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Enables ctrlMenu(intJ) when character intAut of modOpciones is "1". If modOpciones is
    ''' shorter than intAut, Mid returns an empty string and the item is disabled.
    ''' </summary>
    Private Sub Autoriza_opcion()
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub

#End Region

#Region "Procedimientos para manipular las existencias "

    ''' <summary>
    ''' Computes stock on hand for the product typed in txtTipIns and txtIns as initial physical
    ''' count plus entries minus exits. For example, 10 + 30 - 15 gives 25. strClave is set before
    ''' the calculations because both filter on it. When conversion applies with decFem 12, 25
    ''' becomes 2.0833. A zero factor throws on the decimal division and shows 0.
    ''' </summary>
    Private Sub Exhibe_Existencia()
        strClaveIns = txtTipIns.Text & txtIns.Text
        strFilIns = "(aIns = " & PreparaStr(strClaveIns) & ")"
        strMov = "SELECT * FROM vwMov WHERE " & strFilIns
        Leer_Mov()
        ' The sort only orders the view; the sums below are computed on the table and are not
        ' affected by it.
        davMov.Sort = "aFec, aNum, aFac"
        strClave = strClaveIns

        Calcular_InvFisicoInicial()
        Calcular_EntradasSalidas()
        decIni = decCanInvFisicoInicial
        decExi = decIni + decEnt - decSal
        If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then
            Try
                decExi = decExi / decFem
            Catch exc As Exception
                decExi = 0.0
            End Try
        End If
        lblExi.Text = Format(decExi, "##0.0000")
    End Sub

    ''' <summary>
    ''' Fills dasMov and davMov with the query the caller placed in strMov. mTimeOut overrides the
    ''' command's default timeout for potentially large movement reads.
    ''' </summary>
    Private Sub Leer_Mov()
        'Apertura de la conexión
        Try
            cnnBDOpeMov.ConnectionString = modstrcnnBDOpe
            cnnBDOpeMov.Open()
            'Creación del DataSet
            dapMov.SelectCommand = New SqlCommand(strMov, cnnBDOpeMov)
            dapMov.SelectCommand.CommandTimeout = mTimeOut
            dasMov = New DataSet
            dapMov.Fill(dasMov, "tblMov")
            datMov = dasMov.Tables("tblMov")
            'Creación del DataView con la información del DataSet
            If Not dasMov Is Nothing Then
                davMov = New DataView
                davMov = dasMov.Tables("tblMov").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Liberación de recursos
            dapMov.Dispose()
            dasMov.Dispose()
            'Cierre de la conexión
            cnnBDOpeMov.Close()
            cnnBDOpeMov.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The initial count is keyed by warehouse code plus product (txtAlm plus strClave). Only the
    ''' first row's Ini is used. No row, a null value or a failed read all give 0.
    ''' </summary>
    Private Sub Calcular_InvFisicoInicial()
        'Apertura de la conexión
        Try
            cnnBDOpeIni.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIni.Open()
            'Creación del DataSet
            strIni = "SELECT * FROM vwIfi2 " & _
                    " WHERE aCve = " & PreparaStr(txtAlm.Text & strClave)
            dapIni.SelectCommand = New SqlCommand(strIni, cnnBDOpeIni)
            dasIni = New DataSet
            dapIni.Fill(dasIni, "tblIni")
            datIni = dasIni.Tables("tblIni")
            'Creación del DataView con la información del DataSet
            If Not dasIni Is Nothing Then
                davIni = New DataView
                davIni = dasIni.Tables("tblIni").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'Liberación de recursos
            dapIni.Dispose()
            dasIni.Dispose()
            'Cierre de la conexión
            cnnBDOpeIni.Close()
            cnnBDOpeIni.Dispose()
        End Try
        '---------------------------------------------
        Try
            dr2 = dasIni.Tables("tblIni").Rows(0)
            decCanInvFisicoInicial = dr2("Ini")
        Catch exc As Exception
            decCanInvFisicoInicial = 0.0
        End Try
    End Sub

    ''' <summary>
    ''' Sums aCan over the movements loaded by Leer_Mov, once with the entry filter and once with
    ''' the exit filter. When no row matches, Compute returns DBNull, the conversion to Decimal
    ''' throws, and the total becomes 0.
    ''' </summary>
    Private Sub Calcular_EntradasSalidas()
        '------------------
        Filtro_Entrada()
        Try
            decEnt = datMov.Compute("SUM(aCan)", strFiltro)
        Catch exc As Exception
            decEnt = 0.0
        End Try
        Filtro_Salida()
        Try
            decSal = datMov.Compute("SUM(aCan)", strFiltro)
        Catch exc As Exception
            decSal = 0.0
        End Try
    End Sub

#End Region

#End Region

#Region "Aplicación contable (póliza de compras)"

    ''' <summary>
    ''' An already open connection is reported as working and left untouched. Otherwise the test
    ''' opens it, and Finally closes and disposes it even after the Return, so the test never leaves
    ''' it open.
    ''' </summary>
    Private Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        ' "" si la base de contabilidad abre; si no, el mensaje del error.
        If cnnBDCnt.State = ConnectionState.Open Then Return ""
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            Return ""
        Catch ex As Exception
            Return ex.Message
        Finally
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Function

    Private Function PruebaConexion_BDCxp(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        ' "" si la base de cuentas por pagar abre; si no, el mensaje del error.
        If cnnBDCxp.State = ConnectionState.Open Then Return ""
        Try
            cnnBDCxp.ConnectionString = modstrcnnBDCxp
            cnnBDCxp.Open()
            Return ""
        Catch ex As Exception
            Return ex.Message
        Finally
            cnnBDCxp.Close()
            cnnBDCxp.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Closes the form when the entry type modTipo is not in CntTipPol, so no entry can be built
    ''' without it.
    ''' </summary>
    Private Sub Validar_TipoDePoliza()
        ' Sin el tipo de póliza de compras (modTipo) no se puede crear la aplicación contable.
        Leer_TipPol()
        If Not bolExisteTipPol Then
            MessageBox.Show("No existe el tipo de póliza, " & modTipo & vbCr & "para crear su aplicación contable." & vbCr & "PC = Póliza de compras." & vbCr & "Debe darlo de alta.", "Opción no autorizada...", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' A type that exists but has a null description still counts as existing and gets the default
    ''' text. Any error leaves bolExisteTipPol False and the description empty. Finally closes and
    ''' disposes cnnBDCnt, so callers must reopen it afterwards.
    ''' </summary>
    Private Sub Leer_TipPol()
        ' Tipo de póliza modTipo (CntTipPol) y su descripción (strDescPol).
        bolExisteTipPol = False : strDescPol = ""
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            cmdTipPol = New SqlCommand("SELECT CntTipPol_Des FROM CntTipPol WHERE CntTipPol_Clave = @Tip", cnnBDCnt)
            cmdTipPol.Parameters.AddWithValue("@Tip", If(modTipo, ""))
            darTipPol = cmdTipPol.ExecuteReader
            If darTipPol.Read Then
                strDescPol = If(darTipPol.IsDBNull(0), "POLIZA DE COMPRAS", darTipPol.GetString(0).Trim)
                bolExisteTipPol = True
            End If
            darTipPol.Close()
        Catch ex As Exception
            strDescPol = ""
        Finally
            cmdTipPol.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' No matching row makes ExecuteScalar return Nothing; that becomes "" and Val turns it into 0.
    ''' A non-numeric key also gives 0. The resulting number is used as a character position in the
    ''' product's group vector. For example, key "7" means Crear_PolizaContab_Cuentas tests
    ''' Mid(strVecSel, 7, 1).
    ''' </summary>
    Private Sub Determinar_SelFletes()
        ' Grupo de insumos que son fletes (intClaveSel): la selección (OpeSel) de la cuenta de
        ' fletes modCtaFle; 0 = sin fletes.
        intClaveSel = 0 : strClaveSel = ""
        Try
            cnnBDOpeSel.ConnectionString = modstrcnnBDOpe
            cnnBDOpeSel.Open()
            cmdSel = New SqlCommand("SELECT OpeSel_Clave FROM OpeSel WHERE OpeSel_Cta = @Cta", cnnBDOpeSel)
            cmdSel.Parameters.AddWithValue("@Cta", If(modCtaFle, "").Trim)
            strClaveSel = If(cmdSel.ExecuteScalar(), "").ToString.Trim
            intClaveSel = Val(strClaveSel)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdSel.Dispose()
            cnnBDOpeSel.Close()
            cnnBDOpeSel.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The date text follows the current culture's short date format.
    ''' </summary>
    Private Sub Asignar_StrCon()
        ' Concepto de la póliza: factura, fecha y proveedor (150 caracteres a lo más).
        strCon = Mid("F/" & txtFac.Text.Trim & ", " & dtpFec.Value.ToShortDateString & ", " & lblPrv.Text.Trim, 1, 150)
    End Sub

    ''' <summary>
    ''' Every check applies only when modStaCnx is "1", and the first failure returns False after
    ''' marking and focusing the control involved. Leer_Almacen and Leer_Prv run first because the
    ''' checks read the account fields they leave, such as strCtaAlm and the three supplier
    ''' accounts.
    ''' </summary>
    Private Function ValidaCtaContab() As Boolean
        ' Con la interfase contable: cuentas del almacén y del proveedor según la moneda (pesos,
        ' complementaria en dólares o en euros), cuenta de iva sobre compras, de descuentos y el
        ' folio fiscal (posición 94 de modVecCom lo dispensa).
        Leer_Almacen()
        If bolExisteAlm Then
            ErrorProv.SetError(txtAlm, "")
            If modStaCnx = "1" AndAlso Len(strCtaAlm) = 0 Then
                Beep() : ErrorProv.SetError(txtAlm, "El Almacén no tiene asignada cuenta contable") : txtAlm.Focus()
                Return False
            End If
        End If
        Leer_Prv()
        If bolExistePrv Then
            ErrorProv.SetError(txtPrv, "")
            ' Only the supplier account for the currency selected by radP, radD or radE is
            ' required. For example, a dollar invoice fails when strCtaPrv2 is empty, even if the
            ' peso account exists.
            If modStaCnx = "1" AndAlso ((radP.Checked And Len(strCtaPrv) = 0) Or (radD.Checked And Len(strCtaPrv2) = 0) Or (radE.Checked And Len(strCtaPrv3) = 0)) Then
                Beep() : ErrorProv.SetError(txtPrv, "El proveedor no tiene asignada cuenta contable complementaria")
                MessageBox.Show("El proveedor no tiene asignada cuenta contable complementaria," & Chr(13) & "o no es proveedor en dólares.", "No se permite registrar...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtPrv.Focus()
                Return False
            End If
        End If
        If modStaCnx = "1" Then
            ' When character 45 of modVecCom is "1", the VAT account comes from the zone (as in
            ' Crear_PolizaContab_Cuentas), so modCtaIva is not required.
            If Mid(modVecCom, 45, 1) <> "1" AndAlso Len(modCtaIva) = 0 Then
                MessageBox.Show("No hay asignada cuenta de iva sobra compras." & Chr(13) & "Dar de alta en: " & Chr(13) & "Mantenimiento - Definir cuentas para aplicación contable.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If Mid(modVecCom, 53, 1) = "1" AndAlso Len(modCtaComPrv) = 0 Then
                MessageBox.Show("No hay asignada cuenta de descuentos sobre compra", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            ' This check tests mUuid, which Grabar_poliza2 sets from txtUuid. Validar_Info repeats
            ' the check on txtUuid itself.
            If Len(mUuid) <> 36 AndAlso Mid(modVecCom, 94, 1) <> "1" Then
                Beep() : ErrorProv.SetError(txtUuid, "Debe asignar Folio Fiscal UUID_CFDI") : txtUuid.Focus()
                Return False
            End If
            ErrorProv.SetError(txtUuid, "")
        End If
        Return True
    End Function

    Private Sub Crear_PolizaContab()
        ' Aplicación contable de la factura en grdCdx2: por la tabla de cuentas por zona y grupo
        ' (posición 74 de modVecCom) o por las cuentas del almacén, iva y proveedor.
        If Mid(modVecCom, 74, 1) = "1" Then
            ' The order matters here. Calcular_TotPorSel fills decSel, Cargar_TotalPorCta copies
            ' decSel into aImp for the supplier's zone, and Crear_PolizaContab_Tabla posts the
            ' rows whose aImp is not zero.
            Leer_Zona()
            Calcular_TotPorSel()
            Cargar_TotalPorCta()
            Crear_PolizaContab_Tabla()
        Else
            Crear_PolizaContab_Cuentas()
        End If
    End Sub

    ''' <summary>
    ''' A product with no row or an empty vector gets 100 zeros, so later group searches treat it as
    ''' belonging to no group.
    ''' </summary>
    Private Sub Leer_InsSel(ByVal strCveIns As String)
        ' Vector de grupos (OpeIns_Sel) del insumo, con cnnBDOpeSel abierta por quien llama.
        Try
            cmdSel = New SqlCommand("SELECT OpeIns_Sel FROM OpeIns WHERE OpeIns_Cve = @Cve", cnnBDOpeSel)
            cmdSel.Parameters.AddWithValue("@Cve", strCveIns)
            strVecSel = If(cmdSel.ExecuteScalar(), "").ToString.Trim
            If strVecSel = "" Then strVecSel = StrDup(100, "0")
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdSel.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Groups are numbered from 1 because InStr is 1-based. For example, vector "0010..." puts the
    ''' line into group 3, and aCan 4 times aUni 12.50 adds 50 to decSel(3). Only the first "1"
    ''' counts, even if the product belongs to several groups.
    ''' </summary>
    Private Sub Calcular_TotPorSel()
        ' Importe de los renglones por grupo: cada renglón suma en el primer grupo (posición de
        ' OpeIns_Sel en "1") al que pertenece su insumo.
        Array.Clear(decSel, 0, decSel.Length)
        If davCdx.Count = 0 Then Exit Sub
        Try
            cnnBDOpeSel.ConnectionString = modstrcnnBDOpe
            cnnBDOpeSel.Open()
            For intRen As Integer = 0 To davCdx.Count - 1
                Leer_InsSel(davCdx(intRen)("aIns").ToString.Trim)
                Dim intGpo As Integer = InStr(strVecSel, "1")
                ' Positions beyond 100 and a missing "1" (InStr returns 0) are ignored, which
                ' keeps the index within 1 to 100.
                If intGpo > 0 And intGpo <= 100 Then decSel(intGpo) += CDec(davCdx(intRen)("aCan")) * CDec(davCdx(intRen)("aUni"))
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cnnBDOpeSel.Close()
            cnnBDOpeSel.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads every OpeTrc account with its zone and group descriptions, then overwrites aImp only
    ''' in memory. Rows of the zone in lblZon take decSel at their aSel group. Other zones, a
    ''' non-numeric aSel or an index outside decSel give 0.
    ''' </summary>
    Private Sub Cargar_TotalPorCta()
        ' Cuentas por zona y grupo (OpeTrc); cada una toma el importe de su grupo si es de la zona
        ' del proveedor.
        Try
            cnnBDOpeTri.ConnectionString = modstrcnnBDOpe
            cnnBDOpeTri.Open()
            strTri = "SELECT OpeTrc.OpeTrc_Clave AS aCve, OpeTrc.OpeTrc_Zon AS aZon, OpeZon.OpeZon_Des AS aDzo, OpeTrc.OpeTrc_Sel AS aSel, OpeAcc.OpeAcc_Desc AS aDse, OpeTrc.OpeTrc_Cta AS aCta, OpeTrc.OpeTrc_Nom AS aNom, OpeTrc.OpeTrc_Imp AS aImp, OpeTrc.OpeTrc_Ct2 AS aCt2, OpeTrc.OpeTrc_Nc2 AS aNc2 FROM OpeTrc INNER JOIN OpeZon ON OpeTrc.OpeTrc_Zon = OpeZon.OpeZon_Cve INNER JOIN OpeAcc ON OpeTrc.OpeTrc_Sel = OpeAcc.OpeAcc_Clave "
            dapTri.SelectCommand = New SqlCommand(strTri, cnnBDOpeTri)
            dasTri = New DataSet
            dapTri.Fill(dasTri, "tabTri")
            davTri = dasTri.Tables("tabTri").DefaultView
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTri.Dispose()
            cnnBDOpeTri.Close()
            cnnBDOpeTri.Dispose()
        End Try
        For intRen As Integer = 0 To davTri.Count - 1
            dr6 = dasTri.Tables("tabTri").Rows(intRen)
            Try
                dr6("aImp") = If(dr6("aZon").ToString.Trim = lblZon.Text.Trim, decSel(CInt(dr6("aSel"))), 0)
            Catch ex As Exception
                dr6("aImp") = 0
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Carga_FormatoGrid2 must run before any Registra_EnGrid2, and Tipo_de_Cambio refreshes decTca
    ''' before it is used.
    ''' </summary>
    Private Sub Crear_PolizaContab_Tabla()
        ' Póliza por tabla: cada grupo con importe se carga a la cuenta del almacén, el iva a la de
        ' la zona, el proveedor se abona con el total y la complementaria en dólares o euros con la
        ' diferencia cambiaria; al final las retenciones.
        Carga_FormatoGrid2()
        Tipo_de_Cambio()
        bolNuevoCdx = True : modConcContab = "" : strRef = ""
        Asignar_StrCon()
        Dim decT As Decimal = If(radP.Checked, 1D, decTca)
        ' Each debit row also records decHab, so decHab is cleared first to keep the debit rows
        ' free of a credit amount.
        decHab = 0
        For intRen As Integer = 0 To davTri.Count - 1
            Try
                dr6 = dasTri.Tables("tabTri").Rows(intRen)
                If CDec(dr6("aImp")) <> 0 Then
                    strCta = strCtaAlm : strNom = strNomAlm : decDeb = Math.Round(CDec(dr6("aImp")) * decT, 2)
                    Registra_EnGrid2()
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Next
        ' Unlike the group amounts, the converted VAT amount is not rounded to two decimals.
        strCta = strCta2 : strNom = strDesCta2 : decDeb = Importe(txtIva.Text) * decT
        Registra_EnGrid2()
        strCta = strCtaPrv : strNom = strNomPrv : decDeb = 0 : decHab = Importe(lblTot.Text)
        Registra_EnGrid2()
        ' Gives the peso adjustment for a foreign-currency invoice. For example, a total of 1,000
        ' at rate 17.5 gives decSub 17,500 and decDif 16,500. The supplier credit of 1,000 plus
        ' the complementary credit of 16,500 equals the 17,500 in pesos.
        decTot = decHab : decSub = decHab * decTca : decDif = decSub - decHab
        ' In a single-line If, every statement after Then, including those after colons, runs only
        ' when the condition holds.
        If radD.Checked Then strCta = strCtaPrv2 : strNom = strNomPrv2 : decHab = decDif : Registra_EnGrid2()
        If radE.Checked Then strCta = strCtaPrv3 : strNom = strNomPrv3 : decHab = decDif : Registra_EnGrid2()
        Poliza_Retenciones()
        Calcula_total2()
    End Sub

    ''' <summary>
    ''' Carga_FormatoGrid2 and Tipo_de_Cambio prepare the empty grid and decTca. decT is 1 for pesos
    ''' and decTca otherwise.
    ''' </summary>
    Private Sub Crear_PolizaContab_Cuentas()
        ' Póliza por cuentas: almacén (subtotal más descuento menos fletes), fletes, iva (o el de la
        ' zona), ieps, proveedor (total), complementaria en dólares o euros (la diferencia),
        ' descuento y retenciones. Lo que no es en pesos se convierte con el tipo de cambio.
        Carga_FormatoGrid2()
        Tipo_de_Cambio()
        strCtaIva = modCtaIva : strNomIva = modNomCtaIva
        bolNuevoCdx = True : modConcContab = "" : strRef = ""
        Dim decT As Decimal = If(radP.Checked, 1D, decTca)
        decDif = 0 : decFletes = 0
        ' Freight is the sum of the lines whose product has a "1" at position intClaveSel of its
        ' group vector. It is skipped when Determinar_SelFletes found no group (0) or the invoice
        ' has no lines.
        If intClaveSel <> 0 AndAlso davCdx.Count > 0 Then
            Try
                cnnBDOpeSel.ConnectionString = modstrcnnBDOpe
                cnnBDOpeSel.Open()
                For intRen As Integer = 0 To davCdx.Count - 1
                    Leer_InsSel(davCdx(intRen)("aIns").ToString.Trim)
                    If Mid(strVecSel, intClaveSel, 1) = "1" Then decFletes += CDec(davCdx(intRen)("aCan")) * CDec(davCdx(intRen)("aUni"))
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            Finally
                cnnBDOpeSel.Close()
                cnnBDOpeSel.Dispose()
            End Try
            If Not radP.Checked Then decFletes *= decTca
        End If
        strCta = strCtaAlm : strNom = strNomAlm : decHab = 0
        ' Freight is taken out of the warehouse debit so it can be posted to its own account
        ' below. The discount is added back because it is credited separately further down.
        decDeb = Importe(lblSub.Text) * decT + decDescuento - decFletes
        Registra_EnGrid2()
        ' decDif accumulates every debit and then subtracts the supplier credit. What remains is
        ' posted to the complementary dollar or euro account.
        decDif = decDeb
        If decFletes <> 0 Then
            strCta = modCtaFle : strNom = modNomCtaFle : decDeb = decFletes
            Registra_EnGrid2()
            decDif += decFletes
        End If
        If Mid(modVecCom, 45, 1) = "1" Then
            Leer_Zona()
            strCta = strCta2 : strNom = strDesCta2
        Else
            strCta = strCtaIva : strNom = strNomIva
        End If
        decDeb = Importe(txtIva.Text) * decT
        ' Both the row and the decDif addition run only when the VAT amount is not zero.
        If decDeb <> 0 Then Registra_EnGrid2() : decDif += decDeb
        ' A positive IEPS amount also enables its entry box and shows its title.
        If mdecIeps > 0 Then
            txtIeps.Enabled = True : lblIepsTit.Visible = True
            strCta = mCtaIeps : strNom = mNomCtaIeps : decDeb = Math.Round(Importe(txtIeps.Text) * decT, 2)
            If decDeb <> 0 Then Registra_EnGrid2() : decDif += decDeb
        End If
        strCta = strCtaPrv : strNom = strNomPrv : decDeb = 0 : decHab = Importe(lblTot.Text)
        Registra_EnGrid2()
        decDif -= decHab
        ' Captures the index the next row will take, which is the complementary dollar or euro row
        ' added just after, so it can be corrected at the end.
        Dim intCom As Integer = davCdx2.Count
        If radD.Checked Then strCta = strCtaPrv2 : strNom = strNomPrv2 : decHab = decDif : Registra_EnGrid2()
        If radE.Checked Then strCta = strCtaPrv3 : strNom = strNomPrv3 : decHab = decDif : Registra_EnGrid2()
        If decDescuento <> 0 Then strCta = modCtaComPrv : strNom = modNomComPrv : decHab = decDescuento : Registra_EnGrid2()
        Poliza_Retenciones()
        Calcula_total2()
        ' The dollar or euro line also leaves out the discount and the retentions, credited apart.
        If Not radP.Checked Then davCdx2(intCom)("aHab") = CDec(davCdx2(intCom)("aHab")) + decDebe - decHaber : Calcula_total2()
    End Sub

    ''' <summary>
    ''' decDeb is cleared so every retention row is a credit only. Case 0 clears both retention
    ''' fields, and cases 3 to 6 clear the income-tax one, so later readers of these fields see
    ''' zero.
    ''' </summary>
    Private Sub Poliza_Retenciones()
        ' Abonos de las retenciones según el tipo de factura: 0 normal sin retenciones; 1, 2 y 7
        ' isr (y 1, 2 iva) convertidos; 3 a 5 iva; 6 iva de la cuenta de outsourcing.
        decDeb = 0
        Dim decT As Decimal = If(radP.Checked, 1D, decTca)
        Select Case cmbTipoFac.SelectedIndex
            Case 0
                mdecRetIsr = 0 : mdecRetIva = 0
            Case 1, 2, 7
                ' Income-tax retention is converted and rounded. Type 7 posts only this one,
                ' because the VAT line below excludes index 7.
                If mdecRetIsr > 0 Then strCta = mCtaIsrRetC : strNom = mNomCtaIsrRetC : decHab = Math.Round(mdecRetIsr * decT, 2) : Registra_EnGrid2()
                If mdecRetIva > 0 And cmbTipoFac.SelectedIndex <> 7 Then strCta = mCtaIvaRetC : strNom = mNomCtaIvaRetC : decHab = mdecRetIva * decT : Registra_EnGrid2()
            ' In these types, the VAT retention is rounded but not converted by the exchange rate.
            Case 3, 4, 5, 6
                mdecRetIsr = 0
                If mdecRetIva > 0 Then
                    strCta = If(cmbTipoFac.SelectedIndex = 6, mCtaIvaRetOut, mCtaIvaRetC)
                    strNom = If(cmbTipoFac.SelectedIndex = 6, mNomCtaIvaRetOut, mNomCtaIvaRetC)
                    decHab = Math.Round(mdecRetIva, 2)
                    Registra_EnGrid2()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Takes all its values from shared fields, which keep their last values between calls. Every
    ''' caller therefore sets both decDeb and decHab, not only the side it posts. EndEdit commits
    ''' the new row to tblCdx2, so Calcula_total2 and the save routines see it.
    ''' </summary>
    Private Sub Registra_EnGrid2()
        ' Renglón de la póliza con strCta, strNom, strCon, decDeb, decHab y strRef.
        Try
            Dim drvPol As DataRowView = davCdx2.AddNew
            drvPol("aCta") = If(strCta, "").Trim : drvPol("aNom") = If(strNom, "").Trim : drvPol("aDes") = If(strCon, "").Trim
            drvPol("aDeb") = decDeb : drvPol("aHab") = decHab : drvPol("aRef") = If(strRef, "").Trim
            drvPol.EndEdit()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
        bolNuevoCdx = True
    End Sub

    ''' <summary>
    ''' Clear removes the rows of any earlier entry, so rebuilding the entry does not append to the
    ''' old one. Filling the existing table keeps its columns for the new rows.
    ''' </summary>
    Private Sub Carga_FormatoGrid2()
        ' Póliza vacía (vwPolCdx) en grdCdx2.
        Try
            dasCdx2.Clear()
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strCdx2 = "SELECT * FROM vwPolCdx WHERE aCve='0000000000'"
            dapCdx2.SelectCommand = New SqlCommand(strCdx2, cnnBDCnt)
            dapCdx2.Fill(dasCdx2, "tblCdx2")
            davCdx2 = dasCdx2.Tables("tblCdx2").DefaultView
            grdCdx2.DataSource = davCdx2
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx2.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' decDebe and decHaber are shared with Crear_PolizaContab_Cuentas, which uses their difference
    ''' to balance the complementary row.
    ''' </summary>
    Private Sub Calcula_total2()
        ' Sumas del debe y del haber de la póliza.
        decDebe = 0 : decHaber = 0
        For intRen As Integer = 0 To davCdx2.Count - 1
            decDebe += CDec(davCdx2(intRen)("aDeb")) : decHaber += CDec(davCdx2(intRen)("aHab"))
        Next
        lblReg2.Text = davCdx2.Count.ToString
        lblDebe.Text = Format(decDebe, "#,##0.00")
        lblHaber.Text = Format(decHaber, "#,##0.00")
    End Sub

    ''' <summary>
    ''' Stops at the first account missing from the catalog. A connection or query error also
    ''' returns False, so the entry is never treated as valid on failure.
    ''' </summary>
    Private Function Validar_Info() As Boolean
        ' Cada cuenta de la póliza debe existir en el catálogo (CntCat); el folio fiscal debe ser de
        ' 36 caracteres (posición 94 de modVecCom lo dispensa).
        Try
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            ' A single command is reused for every row; only the parameter value changes each
            ' time.
            cmdCuenta = New SqlCommand("SELECT COUNT(*) FROM CntCat WHERE CntCat_Clave = @Cta", cnnBDCnt)
            cmdCuenta.Parameters.Add("@Cta", SqlDbType.VarChar, 19)
            For intRen As Integer = 0 To davCdx2.Count - 1
                strCtaContab = davCdx2(intRen)("aCta").ToString.Trim
                cmdCuenta.Parameters("@Cta").Value = strCtaContab
                If CInt(cmdCuenta.ExecuteScalar()) = 0 Then
                    MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Error en datos...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            Return False
        Finally
            cmdCuenta.Dispose()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
        strUuid = txtUuid.Text.Trim
        If Len(strUuid) <> 36 AndAlso Mid(modVecCom, 94, 1) <> "1" Then
            Beep()
            MessageBox.Show("Debe asignar folio fiscal Uuid_Cfdi (debe ser de 36c) ", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rows whose account does not exist get Nothing from ExecuteScalar, which becomes "" and is
    ''' left unstamped. A separate connection, cnnBDCnt3, is used for this lookup.
    ''' </summary>
    Private Sub Actualizar_Uuid()
        ' Folio fiscal, rfc y tipo de cambio en los renglones de la póliza cuya cuenta los pide
        ' (CntCat_ReqUuid = S).
        Tipo_de_Cambio()
        Try
            cnnBDCnt3.ConnectionString = modstrcnnBDCnt
            cnnBDCnt3.Open()
            cmdCuenta = New SqlCommand("SELECT CntCat_ReqUuid FROM CntCat WHERE CntCat_Clave = @Cta", cnnBDCnt3)
            cmdCuenta.Parameters.Add("@Cta", SqlDbType.VarChar, 19)
            For intRen As Integer = 0 To davCdx2.Count - 1
                cmdCuenta.Parameters("@Cta").Value = davCdx2(intRen)("aCta").ToString.Trim
                If If(cmdCuenta.ExecuteScalar(), "").ToString.Trim = "S" Then
                    davCdx2(intRen)("aUuidCdx") = txtUuid.Text.Trim : davCdx2(intRen)("aRfcCdx") = strRfc : davCdx2(intRen)("aTcCdx") = decTca
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCuenta.Dispose()
            cnnBDCnt3.Close()
            cnnBDCnt3.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The folio procedure name carries the invoice month. For example, March calls
    ''' dbo.sp_Folio03Cnt, and type PC with folio 42 gives key PC03000042. Both the header step and
    ''' Grabar_CdxCnt2 raise bolErrorPol, so callers check it after this runs.
    ''' </summary>
    Private Sub Grabar_poliza2()
        ' Póliza nueva: siguiente folio del tipo modTipo en el mes de la factura (sp_FolioNNCnt),
        ' encabezado en CntPol y renglones de grdCdx2 en CntCdx. Clave = tipo + mes + folio.
        Dim strMes As String = Format(dtpFec.Value.Month, "00")
        bolErrorPol = False
        mUuid = txtUuid.Text.Trim
        Try
            cnnBDCntfolio.ConnectionString = modstrcnnBDCnt
            cnnBDCntfolio.Open()
            cmdFolio = New SqlCommand("dbo.sp_Folio" & strMes & "Cnt", cnnBDCntfolio)
            cmdFolio.CommandType = CommandType.StoredProcedure
            cmdFolio.Parameters.AddWithValue("@Tip", If(modTipo, ""))
            ' CInt throws if the procedure returns no value, which takes the Catch path:
            ' bolErrorPol is set and the key is cleared.
            intFolio = CInt(cmdFolio.ExecuteScalar())
            cnnBDCntfolio.Close()
            strFolio = Format(intFolio, "000000")
            strClavePol = modTipo & strMes & strFolio
            ' Leer_TipPol refreshes strDescPol for the header. It closes and disposes cnnBDCnt
            ' itself, which is why the connection is opened only after this call.
            Leer_TipPol()
            strNalExt = If(strTipTer = "05", "E", "N")
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            ' The key uses the invoice month, while CntPol_Mes stores modMesOpe. The source is
            ' fixed as 'COM'.
            Ejecutar_Sql(New SqlCommand("INSERT INTO CntPol (CntPol_Clave, CntPol_Tip, CntPol_Mes, CntPol_Fol, CntPol_Fec, CntPol_Ori, CntPol_Uuid, CntPol_DescPol, CntPol_Tca, CntPol_NalExt) " & _
                "VALUES (@p0, @p1, @p2, @p3, @p4, 'COM', @p5, @p6, @p7, @p8)", cnnBDCnt), strClavePol, modTipo, modMesOpe, strFolio, dtpFec.Value.Date, mUuid, strDescPol, decTca, strNalExt)
            cnnBDCnt.Close()
            Grabar_CdxCnt2()
        Catch ex As Exception
            bolErrorPol = True
            strClavePol = ""
            MessageBox.Show(ex.Message.ToString)
        Finally
            cnnBDCntfolio.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes each grid row under strClavePol, which Grabar_poliza2 must set first. Ejecutar_Sql
    ''' rebuilds the parameters on every row, so one command serves the whole loop.
    ''' </summary>
    Private Sub Grabar_CdxCnt2()
        ' Renglones de la póliza (grdCdx2) en CntCdx con la clave strClavePol.
        Try
            cnnBDCntCdx.ConnectionString = modstrcnnBDCnt
            cnnBDCntCdx.Open()
            cmdCdx2 = New SqlCommand("INSERT INTO CntCdx (CntCdx_Clave, CntCdx_Cta, CntCdx_Nom, CntCdx_Des, CntCdx_Ref, CntCdx_Deb, CntCdx_Hab, CntCdx_Uuid, CntCdx_Rfc, CntCdx_Tc) " & _
                "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9)", cnnBDCntCdx)
            For intRen As Integer = 0 To davCdx2.Count - 1
                Dim drvPol As DataRowView = davCdx2(intRen)
                Ejecutar_Sql(cmdCdx2, strClavePol, drvPol("aCta"), drvPol("aNom"), drvPol("aDes"), drvPol("aRef"), drvPol("aDeb"), drvPol("aHab"), drvPol("aUuidCdx"), drvPol("aRfcCdx"), drvPol("aTcCdx"))
            Next
        Catch ex As Exception
            bolErrorPol = True
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdCdx2.Dispose()
            cnnBDCntCdx.Close()
            cnnBDCntCdx.Dispose()
        End Try
    End Sub

    Private Function Ejecutar_Sql(ByVal cmd As SqlCommand, ByVal ParamArray prm() As Object) As Integer
        ' Ejecuta cmd (conexión abierta por quien llama) con los valores prm como @p0, @p1, ...;
        ' Nothing se graba como NULL.
        cmd.Parameters.Clear()
        For intP As Integer = 0 To prm.Length - 1
            cmd.Parameters.AddWithValue("@p" & intP.ToString, If(prm(intP), DBNull.Value))
        Next
        Return cmd.ExecuteNonQuery()
    End Function

    ''' <summary>
    ''' Errors are shown here and not rethrown, so the Catch blocks of the status and receipt update
    ''' methods that call this do not see them.
    ''' </summary>
    Private Sub Actualiza_datos()
        ' Ejecuta strDatos en la base de operación.
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    Private Sub Filtro_Entrada()
        ' Movimientos que son entradas del insumo strClave al almacén.
        strFilTip = "(aTip = 'C' OR aTip = 'E' OR aTip = 'N' OR aTip = 'R' OR aTip = 'I' OR aTip = 'G')"
        Prepara_Filtro()
    End Sub

    Private Sub Filtro_Salida()
        ' Movimientos que son salidas del insumo strClave del almacén.
        strFilTip = "(aTip = 'F' OR aTip = 'S' OR aTip = 'D' OR aTip = 'T' OR aTip = 'V' OR aTip = 'M' OR aTip = 'K' OR aTip = 'P')"
        Prepara_Filtro()
    End Sub

    ''' <summary>
    ''' The warehouse condition is built every time but appended only when txtAlm is not empty. An
    ''' empty box therefore sums movements across all warehouses.
    ''' </summary>
    Private Sub Prepara_Filtro()
        ' Insumo, tipos de movimiento y, si se indicó, almacén.
        strFilAlm = "(aAlo = " & PreparaStr(txtAlm.Text) & ")"
        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
        strFiltro = strFilIns & " AND " & strFilTip & If(txtAlm.Text = "", "", " AND " & strFilAlm)
    End Sub

    ''' <summary>
    ''' NULL received quantities count as 0. An order or request counts once if any of its lines is
    ''' below the ordered quantity. bolPedPen is True when either count is above zero. Visual
    ''' Basic's relaxed delegate conversion lets this parameterless Sub handle the Click event.
    ''' </summary>
    Private Sub Verificar_Pendientes() Handles ActualizarToolStripButton1.Click
        ' Órdenes de compra (lblOcPen) y presupuestos o remisiones (lblPedPen) con renglones
        ' pendientes de surtir.
        Try
            cnnBDOpeOc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeOc.Open()
            cmdOc = New SqlCommand("SELECT (SELECT COUNT(DISTINCT OpeMoc_Cve) FROM OpeMoc WHERE COALESCE(OpeMoc_Sur, 0) < OpeMoc_Can), " & _
                "(SELECT COUNT(DISTINCT OpeMpr_Cve) FROM OpeMpr WHERE COALESCE(OpeMpr_Sur, 0) < OpeMpr_Can)", cnnBDOpeOc)
            darOc = cmdOc.ExecuteReader
            If darOc.Read Then
                lblOcPen.Text = darOc(0).ToString
                lblPedPen.Text = darOc(1).ToString
            End If
            darOc.Close()
            bolPedPen = Val(lblOcPen.Text) + Val(lblPedPen.Text) > 0
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdOc.Dispose()
            cnnBDOpeOc.Close()
            cnnBDOpeOc.Dispose()
        End Try
    End Sub

#End Region

End Class
