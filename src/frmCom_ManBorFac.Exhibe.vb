' Lists purchase documents of types C and E from the operations database for a date range, fills
' in each document's subtotal and total from its movement lines, and narrows the grid with a
' RowFilter built from name, invoice, type and date. For one document, whose key is in strClave,
' it loads the movement lines, can divide them by the pack factor or by the exchange rate, and
' totals them into labels and an amount in words. It also tests the accounting, payables and Dot
' connections, sets module status flags from the results and from switches in modVecCom, and
' enables menus from modOpciones. All methods share form-level state: davDoc/dasDoc,
' davCdxIns/dasCdxIns, the counters intI/intJ and the filter strings. Exhibe_Docs has to fill
' davDoc and dasDoc before Carga_Subtotal or Ejecuta_Filtro uses them.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Management
Imports ControlTextBoxEntero.Entero
Imports ControlTextBoxString.String
Imports ControlTextBoxDecimal.Decimal
Imports CrystalDecisions.CrystalReports.Engine
Partial Public Class frmCom_ManBorFac
    Inherits System.Windows.Forms.Form
#Region " Declaracion de Funciones "
    ''' <summary>
    ''' Runs only when position 173 of modVecCom is "1". Each line's quantity is divided by its pack
    ''' factor aFem, then the unit cost is recomputed from the extended amount. For example, aCan
    ''' 24, aFem 12 and aExt 600 give aCan 2 and aUni 300. A null aFem keeps the factor at 1, and a
    ''' factor that cannot be converted becomes 0.
    ''' </summary>
    Private Sub Verifica_Empaque()
        ' Verifica si existe apertura de empaque
        ' *************************************
        ' Divide cantidad y costo entre el factor de empaque
        ' Calcula empaque en kg y empaque medida
        If Mid(modVecCom, 173, 1) = "1" Then
            For intI = 0 To (davCdxIns.Count - 1)
                decFem = 1
                Try
                    If Not IsDBNull(davCdxIns.Item(intI).Item("aFem")) Then
                        Try
                            decFem = davCdxIns.Item(intI).Item("aFem")
                        Catch ex As Exception
                            decFem = 0
                        End Try
                    End If
                Catch ex As Exception
                    decFem = 1
                End Try
                ' divide cantidad
                Try
                    ' If this division throws, the exception is swallowed and aCan keeps its
                    ' earlier value.
                    davCdxIns.Item(intI).Item("aCan") = davCdxIns.Item(intI).Item("aCan") / decFem
                Catch ex As Exception

                End Try
                ' Empaque kg en US
                If decFem > 1 Then
                    ' Asigna medida en kg
                    Try
                        ' The pack unit aUem replaces the purchase unit only when the factor is
                        ' greater than 1; in the other branch aUco is written back unchanged.
                        davCdxIns.Item(intI).Item("aUco") = davCdxIns.Item(intI).Item("aUem")
                    Catch ex As Exception

                    End Try
                Else
                    ' Asigna medida en solo uno
                    Try
                        davCdxIns.Item(intI).Item("aUco") = davCdxIns.Item(intI).Item("aUco")
                    Catch ex As Exception

                    End Try
                End If
                ' Calcula costo unitario
                Try
                    ' This runs after the quantity has been divided, so the unit cost is per pack.
                    ' A zero quantity makes the division fail, and aUni then stays as it was.
                    davCdxIns.Item(intI).Item("aUni") = davCdxIns.Item(intI).Item("aExt") / davCdxIns.Item(intI).Item("aCan")
                Catch ex As Exception

                End Try
            Next intI
        End If
    End Sub
    ''' <summary>
    ''' Loads every C and E document in the pickers' date range into dasDoc, sorts the view and
    ''' binds it to grdDoc. The connection is closed in Finally whether or not the fill succeeded.
    ''' </summary>
    Private Sub Exhibe_Docs()
        ' Exhibe los Documentos en el Grid
        ' ********************************
        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")
        ' Dates are compared as yyyyMMdd text quoted by PreparaStr, and both ends of the range are
        ' inclusive.
        strFilFecha = "(aFec >= " & PreparaStr(strFecha1) & " AND aFec <= " & PreparaStr(strFecha2) & ")"
        Try
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM vwDoc WHERE (aTip = " & PreparaStr("C") & " OR aTip = " & PreparaStr("E") & ") AND " & strFilFecha
            dapDoc.SelectCommand = New SqlClient.SqlCommand(strDoc, cnnBDOpeDoc)
            dasDoc = New DataSet
            dapDoc.Fill(dasDoc, "tabDoc")
            datDoc = dasDoc.Tables("tabDoc")
            If Not dasDoc Is Nothing Then
                davDoc = New DataView
                davDoc = dasDoc.Tables("tabDoc").DefaultView
                ' The grid shows rows ordered by date, then number, then invoice.
                davDoc.Sort = "aFec, aNum, aFac"
                grdDoc.DataSource = davDoc
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapDoc.Dispose()
            dasDoc.Dispose()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
        lblNumFac.Text = davDoc.Count.ToString
    End Sub
    ''' <summary>
    ''' For each document, sums aExt over its movement lines in vwMov and writes the result into
    ''' aSub and aTot in memory only, so the grid shows the totals. The progress bar advances one
    ''' step per document.
    ''' </summary>
    Private Sub Carga_Subtotal()
        ' Carga subtotal en recordset de documento
        ' ****************************************
        If davDoc.Count > 0 Then
            intMax = davDoc.Count
            Parametros_ProgressBar()
            ' Abre conexion al servidor de articulos
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            Dim res As Object
            ' The loop count comes from the view, but each row is read by position from the
            ' table's Rows collection, so rows are visited in table order, not sort order.
            For intI = 0 To (davDoc.Count - 1)
                PBar1.PerformStep()
                Try
                    dr1 = dasDoc.Tables("tabDoc").Rows(intI)
                    Try
                        strClave = dr1("aCve")
                        strSum = "SELECT SUM(aExt) FROM vwMov WHERE aCve = " & PreparaStr(strClave)
                        cmdSum = New SqlCommand(strSum, cnnBDOpeCdxIns)
                        Try
                            ' SUM returns DBNull when the document has no lines, and the subtotal
                            ' is then 0. A failed query also gives 0.
                            res = cmdSum.ExecuteScalar()
                            If IsDBNull(res) Then
                                decSub = 0
                                Exit Try
                            Else
                                decSub = CDec(res)
                            End If
                        Catch ex As Exception
                            decSub = 0
                        End Try
                        ' Actualiza los campos primero en el recordset local para desplegarlos en el grid
                        dr1("aSub") = decSub
                        ' For example, a line sum of 1000 and aIva 160 give aTot 1160.
                        dr1("aTot") = decSub + dr1("aIva")
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intI
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
            PBar1.Visible = False
        End If
        lblNumFac.Text = davDoc.Count.ToString
    End Sub
    ''' <summary>
    ''' Fills dasCdxIns with every movement line whose aCve equals strClave and exposes them through
    ''' davCdxIns. strClave must be set first, and cnnBDOpeCdxIns must have a usable connection
    ''' string.
    ''' </summary>
    Private Sub Carga_RegsFactura()
        ' Selecciona los registros de la factura
        ' **************************************
        Try
            strCdxIns = "SELECT * FROM vwMov WHERE aCve = " & PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlClient.SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tabCdxIns")
            datCdxIns = dasCdxIns.Tables("tabCdxIns")
            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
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
    ''' Rebuilds the filter on davDoc and binds the filtered view to the grid again.
    ''' </summary>
    Private Sub Procesa_grid()
        ' Filtra y asigna datasource
        ' **************************
        Ejecuta_Filtro()
        grdDoc.DataSource = davDoc
    End Sub
    ''' <summary>
    ''' Builds a DataView RowFilter and stores it in modStrFiltro. The date clause is always
    ''' present, and the name and invoice clauses are added only when their boxes have text.
    ''' </summary>
    Private Sub Ejecuta_Filtro()
        ' Crea filtro
        ' ***********
        Select Case cmbTipo.SelectedIndex
            ' Index 1 selects type E, and any other index, including no selection, selects C.
            ' strTip is never empty, so the type clause is always appended.
            Case 0
                strTip = "C"
            Case 1
                strTip = "E"
            Case Else
                strTip = "C"
        End Select
        ' The name is a contains match; quotes are doubled so the filter text stays valid.
        strFilNombre = "(aNom LIKE '*" & Replace(txtNombre.Text, "'", "''") & "*')"
        ' The invoice is a prefix match: typing 12 gives aFac LIKE '12*'.
        strFilFac = "(aFac LIKE " & PreparaStr(txtFactura.Text & "*") & ")"
        strFilTipo = "(aTip = " & PreparaStr(strTip) & ")"
        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")
        ' This clause compares aFec with the pickers' short-date text, not with the yyyyMMdd
        ' strings used in Exhibe_Docs.
        strFilFecha = "(aFec >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & " AND aFec <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString) & ")"
        ' Crear filtro completo
        strFiltro = ""
        strFiltro = strFilFecha
        If txtNombre.Text <> "" Then
            strFiltro = strFiltro & " AND " & strFilNombre
        End If
        If txtFactura.Text <> "" Then
            strFiltro = strFiltro & " AND " & strFilFac
        End If
        If strTip <> "" Then
            strFiltro = strFiltro & " AND " & strFilTipo
        End If
        davDoc.RowFilter = strFiltro
        lblNumFac.Text = davDoc.Count.ToString
        modStrFiltro = strFiltro
    End Sub
    ''' <summary>
    ''' Limits both date pickers to the operating month modMesOpe of year modAno and sets them to
    ''' that month's first and last days. Any exception is swallowed.
    ''' </summary>
    Private Sub Limite_Fechas()
        ' Asigna los límites de fecha del dtp's
        ' *************************************
        Try
            cnnBDOpeFec.ConnectionString = modstrcnnBDOpe
            cnnBDOpeFec.Open()
            datFecha1 = DateSerial(modAno, modMesOpe, 1)
            ' The last day is the first of the next month minus one day; for month 2 of a non-leap
            ' year that is day 28.
            datFecha2 = datFecha1.AddMonths(1).AddDays(-1)
            dtpFechaIni.MinDate = datFecha1
            dtpFechaIni.MaxDate = datFecha2
            dtpFechaFin.MinDate = datFecha1
            dtpFechaFin.MaxDate = datFecha2
            dtpFechaIni.Text = datFecha1.ToShortDateString
            dtpFechaFin.Text = datFecha2.ToShortDateString
        Catch ex As Exception
        Finally
            cnnBDOpeFec.Close()
            cnnBDOpeFec.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The handler acts on both checking and unchecking. When the selection moves between the two
    ''' radio buttons, both handlers run, and the display ends up matching whichever button is
    ''' checked.
    ''' </summary>
    Private Sub radP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radP.CheckedChanged
        If radP.Checked Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If
    End Sub
    Private Sub radD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radD.CheckedChanged
        If radD.Checked Then
            Exhibe_Dolares()
        Else
            Exhibe_Pesos()
        End If
    End Sub
    ''' <summary>
    ''' Green caption and labels mark dollar amounts; only colors and texts change, not values.
    ''' </summary>
    Private Sub Exhibe_Dolares()
        lblMon.Text = "Dólares"
        lblMon.ForeColor = Color.Green
        lblImporteTexto.ForeColor = Color.Green
        grdCdx.CaptionText = "Factura  en  Dólares"
        grdCdx.CaptionBackColor = Color.Green
    End Sub
    ''' <summary>
    ''' Blue caption and labels mark peso amounts.
    ''' </summary>
    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos"
        lblMon.ForeColor = Color.Blue
        lblImporteTexto.ForeColor = Color.Blue
        grdCdx.CaptionText = "Factura  en  Pesos"
        grdCdx.CaptionBackColor = Color.Blue
    End Sub
    ''' <summary>
    ''' Converts each line's unit cost by dividing it by the line's own rate aTca and recomputes
    ''' aExt from the new unit cost. For example, aUni 200, aTca 20 and aCan 3 give aUni 10 and aExt
    ''' 30. A rate below 1 is treated as 1, so such lines keep their amounts.
    ''' </summary>
    Private Sub Convierte_a_Dolares()
        ' divide entre tc siempre
        If davCdxIns.Count > 0 Then
            For intI = 0 To (davCdxIns.Count - 1)
                Try
                    dr1 = dasCdxIns.Tables("tabCdxIns").Rows(intI)
                    strClaveIns = dr1("aIns")
                    DecTipCam = CDec(dr1("aTca"))
                    If DecTipCam < 1 Then DecTipCam = 1
                    dr1("aUni") = dr1("aUni") / DecTipCam
                    dr1("aExt") = dr1("aUni") * dr1("aCan")
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next intI
        End If
    End Sub
    ''' <summary>
    ''' Adds up aCan times aUni over the lines by moving the grid's current row from 0 to the end.
    ''' For example, 2 × 300 plus 5 × 10 gives 650. The total adds decTotIva, which is set outside
    ''' this method, and is rounded to two decimals.
    ''' </summary>
    Private Sub Calcula_total()
        ' Calcula total en default
        ' ************************
        intReg = davCdxIns.Count.ToString
        grdCdx.CurrentRowIndex = 0
        decTotSub = 0
        decTotTot = 0
        For intI = 1 To intReg Step 1
            strClaveIns = davCdxIns.Item(grdCdx.CurrentRowIndex).Item("aIns")
            ' The row is read from davCdxIns at the grid's current index, so the grid must be
            ' bound to the same view for the rows to match.
            decTem = CDec(davCdxIns.Item(grdCdx.CurrentRowIndex).Item("aCan")) * CDec(davCdxIns.Item(grdCdx.CurrentRowIndex).Item("aUni"))
            decTotSub = decTotSub + decTem
            grdCdx.CurrentRowIndex = intI
        Next intI
        lblReg.Text = davCdxIns.Count.ToString
        ' With no lines, the subtotal and total labels are left unchanged, and the text conversion
        ' below receives a total of 0.
        If davCdxIns.Count > 0 Then
            lblSub.Text = Format(decTotSub, "#,##0.00").ToString
            decTotTot = decTotSub + decTotIva
            decTotTot = Math.Round(decTotTot, 2)
            lblTot.Text = Format(decTotTot, "#,##0.00").ToString
            grdCdx.CurrentRowIndex = intReg - 1
        End If
        ' Convierte a texto
        claImpTxt.Clase_DblImporte = decTotTot
        claImpTxt.Clase_StrImporte = ""
        ' The currency code P or D decides both the wording and the suffix appended below.
        If radP.Checked = True Then claImpTxt.Clase_StrMoneda = "P" Else claImpTxt.Clase_StrMoneda = "D"
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImptxt = claImpTxt.Clase_StrImporte
        If radP.Checked = True Then modImptxt = modImptxt & " M.N.)" Else modImptxt = modImptxt & " DLLS)"
        lblImporteTexto.Text = modImptxt
    End Sub
    ''' <summary>
    ''' Clears the document fields, applies the colors of the selected currency and resets the
    ''' dates. The type combo is then fixed on its first entry, C, and disabled.
    ''' </summary>
    Private Sub Inicializar_Campos()
        txtAlm.Text = ""
        lblAlm.Text = ""
        txtTabIva.Text = ""
        lblIva.Text = ""
        txtTca.Text = ""
        txtPed.Text = ""
        txtAdu.Text = ""
        txtFac.Text = ""
        txtPrv.Text = ""
        lblPrv.Text = ""
        lblDom.Text = ""
        lblCiu.Text = ""
        lblPorIva.Text = ""
        lblSub.Text = ""
        txtIva.Text = ""
        lblTot.Text = ""
        lblReg.Text = ""
        dtpFec.Text = ""
        dtpFei.Text = ""
        If radP.Checked Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If
        Inicializar_Fechas()
        cmbTipo.SelectedIndex = 0
        cmbTipo.Enabled = False
    End Sub
    ''' <summary>
    ''' Fills MsgErr from index 0 to 7 with the validation messages.
    ''' </summary>
    Private Sub Msg_Error()
        ' Asigna Los mensajes de error
        ' ****************************
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub
    ''' <summary>
    ''' Returns the literal NULL for empty or blank input. Otherwise it doubles single quotes, trims
    ''' the value and wraps it in quotes, so " O'Brien " becomes 'O''Brien'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        ' Prepara el string (campo) que se va grabar o a leer
        If strValor.Trim = "" Then
            Return "NULL"
        End If
        strValor = Replace(strValor, "'", "''")
        Return "'" & strValor.Trim & "'"
    End Function
    ''' <summary>
    ''' Case 1 stores the Yes/No choice in Respuesta for the caller to read, and case 2 only shows a
    ''' notice. Any other value shows nothing.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        ' Respuesta con mensaje
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
    ''' <summary>
    ''' Menu slots 1 to 3 are the entries that Autoriza_Opciones enables or disables.
    ''' </summary>
    Private Sub Carga_controles()
        ' Carga controles a procesar
        ' **************************
        ctrlMenu(1) = mnuAltIva
        ctrlMenu(2) = mnuAltAlm
        ctrlMenu(3) = mnuAltPrv
    End Sub
    ''' <summary>
    ''' Maps menu slot 1 to permission position 7, slot 2 to position 5 and slot 3 to position 4 of
    ''' modOpciones. If intMaxOpc is above 3, the extra slots match no case and nothing happens for
    ''' them.
    ''' </summary>
    Private Sub Autoriza_Opciones()
        ' Carga los controles
        ' *******************
        For intJ = 1 To intMaxOpc Step 1
            Select Case intJ
                Case 1
                    intAut = 7
                    Autoriza_opcion()
                Case 2
                    intAut = 5
                    Autoriza_opcion()
                Case 3
                    intAut = 4
                    Autoriza_opcion()
            End Select
        Next intJ
    End Sub
    ''' <summary>
    ''' Reads the shared counter intJ to choose the menu slot and intAut to choose the character, so
    ''' it only works when called from the loop above. For example, "1" at position 7 enables
    ''' mnuAltIva.
    ''' </summary>
    Private Sub Autoriza_opcion()
        ' Autoriza opciones
        ' *****************
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' The maximum is intMax and the step is 1, so the bar is full after one PerformStep per item.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        ' Inicializa los parámetros del controles
        ' ***************************************
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
    ''' <summary>
    ''' Sets the accounting link status from a test connection: the "1"/"0" flag goes into staCnx
    ''' and modStaCnx, and 1/0 into modIntCnx and mIntCnt, with matching label colors and tooltips.
    ''' A "0" at position 10 of modVecCom then forces the inactive state even if the test succeeded.
    ''' </summary>
    Private Sub Conexion_a_Contabilidad()
        ' Verifica la conexion al servidor de contabilidad
        ' *********************************************
        If PruebaConexion_BDCnt() <> "" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada.  " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "Sin conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Inactivada.  " & Chr(13) & modstrBDCnt)
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            lblBDCnt.ForeColor = Color.Red
        Else
            lblMsgBD.ForeColor = Color.Blue
            lblMsgBD.Text = "Interfase a Contabilidad Activada.  " & modstrBDCnt & " con conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Activada." & Chr(13) & "Con conexión a la Base de Datos.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Activada.  " & Chr(13) & modstrBDCnt)
            staCnx = "1"
            modIntCnx = 1
            mIntCnt = 1
            lblBDCnt.ForeColor = Color.Green
        End If
        If Mid(modVecCom, 10, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "La conexión a la Base de Datos está " & Chr(13) & "inactivada en forma manual." & Chr(13) & "Opción en parámetros.")
            ToolTip1.SetToolTip(PictureBox1, "Conexión a Contabilidad Inactivada.  " & Chr(13) & modstrBDCnt)
            staCnx = "0"
            modIntCnx = 0
            mIntCnt = 0
            lblBDCnt.ForeColor = Color.Red
        End If
        modStaCnx = staCnx
    End Sub
    ''' <summary>
    ''' Returns an empty string when the connection opens and the error message when it fails. If
    ''' the connection is already open, no test is made and the result is empty. The connection is
    ''' closed and disposed in every path.
    ''' </summary>
    Public Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        PruebaConexion_BDCnt = ""
        ' verifica que no esté abierto el recordset
        If cnnBDCnt.State <> ConnectionState.Open Then
            Try
                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open()
                PruebaConexion_BDCnt = ""
            Catch ex As Exception
                PruebaConexion_BDCnt = ex.Message
            Finally
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
            End Try
        End If
    End Function
    ''' <summary>
    ''' Reads the CntPrm row whose key is strClaveCnt and copies its third column into modVecAud.
    ''' bolExisteRegistro becomes True only when that read succeeds.
    ''' </summary>
    Private Sub Leer_ParametrosCnt()
        ' Abre el recordset de parámetros de empresa
        ' ******************************************
        Dim ex As Exception
        Try
            bolExisteRegistro = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            ' Declara y ejecuta el comando
            strPrm = "SELECT * FROM CntPrm WHERE CntPrm_Cve = " & PreparaStr(strClaveCnt)
            cmdCnt = New SqlClient.SqlCommand(strPrm, cnnBDCnt)
            ' Declara, ejecuta y llena adaptador
            dapCnt.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDCnt)
            ' Llena el data reader con el método executereader
            darCnt = cmdCnt.ExecuteReader()
            ' Verifica si hay registros ; Lee el primer registro
            If darCnt.HasRows = True Then
                If darCnt.Read Then
                    Try
                        '   Obtiene los campos y los pasa a la variable para escritura
                        modVecAud = darCnt.GetString(2)
                        bolExisteRegistro = True
                    Catch ex
                        MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        Catch ex
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Cierra las conexiones
            cmdCnt.Dispose()
            dapCnt.Dispose()
            darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' modStaCnxCxp is "1" only when the payables test connection succeeds and position 59 of
    ''' modVecCom is not "0".
    ''' </summary>
    Private Sub Conexion_a_Cxp()
        ' Verifica la conexion al servidor de cuentas por pagar
        ' *******************************************
        If PruebaConexion_BDCxp() <> "" Then
            modStaCnxCxp = "0"
        Else
            modStaCnxCxp = "1"
        End If
        ' Revisar si la opcion esta como inactivada
        If Mid(modVecCom, 59, 1) = "0" Then
            modStaCnxCxp = "0"
        End If
    End Sub
    ''' <summary>
    ''' Unlike the payables check, no switch in modVecCom can override the Dot status.
    ''' </summary>
    Private Sub Conexion_a_Dot()
        ' Verifica la conexion al servidor de diot
        ' *******************************************
        If PruebaConexion_BDDot() <> "" Then
            modStaCnxDot = "0"
        Else
            modStaCnxDot = "1"
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as PruebaConexion_BDCnt, using the payables connection string.
    ''' </summary>
    Public Function PruebaConexion_BDCxp(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        PruebaConexion_BDCxp = ""
        ' verifica que no esté abierto el recordset
        If cnnBDCxp.State <> ConnectionState.Open Then
            Try
                cnnBDCxp.ConnectionString = modstrcnnBDCxp
                cnnBDCxp.Open()
                PruebaConexion_BDCxp = ""
            Catch ex As Exception
                PruebaConexion_BDCxp = ex.Message
            Finally
                cnnBDCxp.Close()
                cnnBDCxp.Dispose()
            End Try
        End If
    End Function
    ''' <summary>
    ''' Same pattern as PruebaConexion_BDCnt, using the Dot connection string.
    ''' </summary>
    Public Function PruebaConexion_BDDot(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        PruebaConexion_BDDot = ""
        ' verifica que no esté abierto el recordset
        If cnnBDDot.State <> ConnectionState.Open Then
            Try
                cnnBDDot.ConnectionString = modstrcnnBDDot
                cnnBDDot.Open()
                PruebaConexion_BDDot = ""
            Catch ex As Exception
                PruebaConexion_BDDot = ex.Message
            Finally
                cnnBDDot.Close()
                cnnBDDot.Dispose()
            End Try
        End If
    End Function
    Private Sub cmbPer_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPer.SelectedIndexChanged
        ' Converts the zero-based index into a two-digit month: index 2 gives "03" and index 11
        ' gives "12".
        strPeriodo = StrDup(2 - Len((cmbPer.SelectedIndex + 1).ToString.Trim), "0") & (cmbPer.SelectedIndex + 1).ToString.Trim
        modMesOpe = strPeriodo
        Nombre_Mes()
        modNomMes = strNomMes
        lblNomMes.Text = modNomMes
        ' Resetting the dates after the month changes keeps the pickers inside the new period.
        Inicializar_Fechas()
    End Sub
#End Region
End Class
