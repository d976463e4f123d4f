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

    Private Sub Leer_OrdenDeCompra2()
        'Apertura de la conexión
        Try
            cnnBDOpeOc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeOc.Open()
            ' All order lines for modClave. Carga_Status scans these rows.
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

    Private Sub Carga_Status()
        If davOc.Count > 0 Then
            For intJ = 0 To davOc.Count - 1
                Try
                    ' Reads the rows loaded by Leer_OrdenDeCompra2, so that must run first.
                    dr1 = dasOc.Tables("tabOc").Rows(intJ)
                    ' A single line with less received than ordered marks the whole order "1" and
                    ' stops the scan. It stays "0" only if every readable line is fully received.
                    ' With no rows, strSta keeps its previous value.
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
            ' The table is added as "tblcdxIns" and read back as "tblCdxIns". Table lookup ignores
            ' case when only one table matches.
            dapCdxIns.Fill(dasCdxIns, "tblcdxIns")
            'Creación del DataView con la información del DataSet
            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            'Liberación de recursos
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            'Cierre de la conexión
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
        ' Runs even if the read failed, using whatever davCdxIns already held.
        Registra_Cdx()
    End Sub

    Private Sub Registra_Cdx()
        For intJ = 0 To davCdxIns.Count - 1
            dr3 = dasCdxIns.Tables("tblCdxIns").Rows(intJ)
            Try
                ' Casting a null column throws, so each Try supplies a default instead.
                strClaveIns = dr3("aIns")
            Catch exc As Exception
                strClaveIns = ""
            End Try
            Try
                lblIns.Text = dr3("aTxt")
            Catch exc As Exception
                ' Falls back to the description when aTxt is null.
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
                ' A null factor means one purchase unit equals one base unit.
                decFem = 1.0
            End Try
            Try
                strUem = dr3("aUem")
            Catch exc As Exception
                ' strUco still holds the previous row's unit at this point, because it is only set
                ' from aUco further down.
                strUem = strUco
            End Try
            Try
                decSur = dr3("aSur")
            Catch exc As Exception
                decSur = 0.0
            End Try
            ' Pending quantity is ordered minus already received, e.g. aCan 10 and aSur 4 leave 6.
            ' txtCan shows this difference before it is clamped, so it can read negative for an
            ' over-received line.
            decCan = decCan - decSur
            txtCan.Text = decCan

            If decCan < 0 Then
                decCan = 0.0
            End If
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
            ' Only lines with something still pending reach the grid. Fully received or
            ' over-received lines were clamped to zero above and are skipped.
            If decCan <> 0 Then
                ' When flag 173 is on or the factor exceeds 1, quantities are divided by decFem
                ' and the price multiplied by it, so the extension keeps its value. With 24
                ' pending, decFem 12 and price 2, this gives 2 units at 24.
                If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then
                    decCan = CDec(txtCan.Text) / decFem
                    txtCan.Text = decCan
                    decUni = CDec(txtUni.Text) * decFem
                    txtUni.Text = decUni
                    decSur = decSur / decFem
                End If
                Registra_EnGrid()
            End If
        Next intJ
    End Sub

#End Region

#Region "Procedimientos para ajustar a dolares cuando no hay TCA"

    Private Sub Convierte_a_Dolares()
        If davCdxIns.Count > 0 Then
            For intI = 0 To davCdxIns.Count - 1
                Try
                    dr1 = dasCdxIns.Tables("tabCdxIns").Rows(intI)
                    strClaveIns = dr1("aIns")
                    decTca = dr1("aTca")
                    ' Rates below 1, including zero, are treated as 1, so prices are never divided
                    ' by a fraction. With aUni 200 and aTca 20, this gives 10.
                    If decTca < 1.0 Then
                        decTca = 1.0
                    End If
                    dr1("aUni") = dr1("aUni") / decTca
                    ' The extension uses the price already divided on the previous line.
                    dr1("aExt") = dr1("aUni") * dr1("aCan")
                Catch exc As Exception
                    MessageBox.Show(exc.Message.ToString)
                End Try
            Next intI
        End If
    End Sub

#End Region

#Region "Procedimientos para actualizar el Status del Doc en el Movimiento"

    Private Sub Actualizar_OrdenDeCompra()
        For intJ = 0 To davCdx.Count - 1
            dr3 = dasCdx.Tables("tblCdx").Rows(intJ)
            strClaveIns = dr3("aIns")
            Try
                decCan = dr3("aCan")
            Catch exc As Exception
                decCan = 0.0
            End Try
            ' Leer_decSur needs modClave and strClaveIns set. A missing or null row yields 0, and
            ' then only this invoice's quantity is written.
            Leer_decSur()
            ' OpeMoc_Sur is overwritten, not incremented, so decCan must carry the running total.
            ' Already received 3 plus 4 on this invoice writes 7.
            decCan = decSur + decCan
            Actualiza_OC()
        Next intJ
    End Sub




    Private Sub Actualizar_StatusFac()
        If modAno = strAnoPre Then
            ' Both branches give strAnoPre followed by the order number.
            modClave = modAno + lblOc.Text
        Else
            modClave = strAnoPre + lblOc.Text
        End If
        ' CDate runs outside the Try, so an unparseable date aborts before any update.
        strFechaG = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString

        Try
            ' Sets the invoice status to "0" whatever strSta holds. Actualizar_StatusFac2 writes
            ' the value computed by Carga_Status.
            strOc = "UPDATE OpeOco SET OpeOco_Sfa = " & PreparaStr("0") & _
              " WHERE OpeOco_Cve = " & PreparaStr(modClave)
            dapOc.UpdateCommand = New SqlCommand(strOc, cnnBDOpe)

            ' The statement text is passed to Actualiza_datos through strDatos.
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

    Private Sub Actualiza_OC()
        Try
            ' Keyed by order and item, so every line of that item in the order receives the same
            ' value.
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
                        ' Ordinal 5 depends on the column order of OpeMoc returned by SELECT *.
                        ' Only the first matching row is read.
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
        ' The manual switch at position 10 is checked after the connection test so that it can
        ' override a good connection. The " m " in the text marks the manual case.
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
        ' modStaCnx copies the final state, after the manual override.
        modStaCnx = staCnx
    End Sub

    Private Sub Conexion_a_Cxp()
        ' Prueba Con bases de datos Opcionales
        If PruebaConexion_BDCxp("", "", "") <> "" Then
            lblMsgBDCxp.ForeColor = Color.Red
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Inactivada." & "  " & modstrBDCxp & " sin conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Inactivada." & Chr(13) & _
            "Sin conexión a la Base de Datos.")
            ToolTip2.SetToolTip(PictureBox1, "Conexión a Cuentas por Pagar Inactivada.  " & Chr(13) & modstrBDCnt)
            staCnxCxp = "0"
            lblBDCxp.ForeColor = Color.Red
        Else
            lblMsgBDCxp.ForeColor = Color.Green
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Activada." & "  " & modstrBDCxp & " con conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Activada." & Chr(13) & _
            "Con conexión a la Base de Datos.")
            ToolTip2.SetToolTip(PictureBox1, "Conexión a Cuentas por Pagar Activada. " & Chr(13) & modstrBDCnt)
            staCnxCxp = "1"
            lblBDCxp.ForeColor = Color.Green
        End If
        ' Same override rule as accounting, using position 59 for payables.
        If Mid(modVecCom, 59, 1) = "0" Then
            lblMsgBDCxp.ForeColor = Color.Red
            lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar Inactivada. m " & modstrBDCxp & " sin conexión."
            ToolTip2.SetToolTip(lblMsgBDCxp, "Interfase a Cuentas por Pagar Inactivada." & Chr(13) & _
             "La conexión a la Base de Datos está " & Chr(13) & _
             "inactivada en forma manual." & Chr(13) & _
            "Opción en parámetros.")
            ToolTip2.SetToolTip(PictureBox1, "Conexión a Cuentas por Pagar Inactivada. Manual. " & Chr(13) & modstrBDCnt)
            staCnxCxp = "0"
            lblBDCxp.ForeColor = Color.Red
        End If
    End Sub

    Private Sub Leer_ParametrosCnt()
        Try
            ' The flag is cleared before opening, so any failure leaves it False.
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
                        ' A null in column 2 throws, leaving bolExisteRegistro False and modVecAud
                        ' unchanged.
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

    Private Sub Carga_controles()
        ' Slot 0 is never used, and the slot order must match the Case numbers in
        ' Autoriza_Opciones.
        ctrlMenu(1) = mnuAltIns
        ctrlMenu(2) = mnuAltAlm
        ctrlMenu(3) = mnuAltIva
        ctrlMenu(4) = mnuModFacCom
        ctrlMenu(5) = mnuAltPrv
        ctrlMenu(6) = mnuConOrdCom

    End Sub

    Private Sub Autoriza_Opciones()
        ' The case numbers match the ctrlMenu slots filled in Carga_controles. Each slot reads its
        ' own position in modOpciones, e.g. slot 4 reads position 47.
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
                    ' The order query option first needs position 13 of modAutorizaciones; only
                    ' then is its own permission checked.
                    If Mid(modAutorizaciones, 13, 1) = "1" Then
                        intAut = 2
                        Autoriza_opcion()
                    Else
                        ctrlMenu(intJ).Enabled = False
                    End If
            End Select
        Next intJ

        If Mid(modVecCom, 133, 1) = "1" Then
            MenuItem7.Visible = True
        Else
            MenuItem7.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Depends on the shared fields intJ and intAut, which the caller sets before each call.
    ''' </summary>
    Private Sub Autoriza_opcion()
        ' Mid returns an empty string past the end of modOpciones, so a short permission string
        ' disables the option.
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub

#End Region

#Region "Procedimientos para manipular las existencias "

    Private Sub Exhibe_Existencia()
        strClaveIns = txtTipIns.Text & txtIns.Text
        strFilIns = "(aIns = " & PreparaStr(strClaveIns) & ")"
        ' Every movement of the item is loaded. The entry and exit filters then split them.
        strMov = "SELECT * FROM vwMov WHERE " & strFilIns
        Leer_Mov()
        davMov.Sort = "aFec, aNum, aFac"
        strClave = strClaveIns

        ' strClave must be set before this call because the initial count is keyed by warehouse
        ' plus item.
        Calcular_InvFisicoInicial()
        ' Sums over datMov, so Leer_Mov must have run first.
        Calcular_EntradasSalidas()
        decIni = decCanInvFisicoInicial
        ' Stock is the initial physical count plus entries minus exits for this item.
        decExi = decIni + decEnt - decSal
        ' Stock is kept in base units and shown in purchase units. 120 with decFem 12 shows 10.
        ' decFem is whatever the last loaded order line left.
        If Mid(modVecCom, 173, 1) = "1" Or decFem > 1 Then
            Try
                decExi = decExi / decFem
            Catch exc As Exception
                decExi = 0.0
            End Try
        End If
        lblExi.Text = Format(decExi, "##0.0000")
    End Sub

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
            ' No row, or a null Ini, gives an initial count of 0.
            decCanInvFisicoInicial = dr2("Ini")
        Catch exc As Exception
            decCanInvFisicoInicial = 0.0
        End Try
    End Sub

    Private Sub Calcular_EntradasSalidas()
        '------------------
        Filtro_Entrada()
        Try
            ' SUM over no matching rows returns DBNull, which fails the conversion and falls back
            ' to 0.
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

End Class
