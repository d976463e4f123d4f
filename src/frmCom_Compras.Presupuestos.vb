' Loads purchase orders and supplier budgets into the purchase form's grid, driven by menu
' handlers that set shared mode fields (modTip, modFac, modAut, mTipPre), open a selection dialog
' and then act on what that dialog leaves in modClave, mMulRem and mdavDoc. For one budget,
' Proceso_CargarPresupuesto reads the header with Leer_Presupuesto, then the detail lines with
' Leer_CdxPre into davCdxIns, and hands them to Registra_Cdx2 and the total calculation. For
' several budgets, each marked document is read with Leer_CdxPre and its lines are added through
' Registra_CdxMulRem. Along the way a summary of remission numbers is built in strRemisiones.
' Failures are flagged in bolErrPre, which callers check before going on.
Imports System.Data.SqlClient
Imports System.Management
Imports System.Text
Imports System.Security.Cryptography
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.ServiceModel
Imports dllMensajeria

Partial Public Class frmCom_Compras
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Inicio variables y procesos de la funcionalidad del Grid"
    ''' <summary>
    ''' Holds a remission sheet number with its leading zeros removed, used only to build the
    ''' strRemisiones text.
    ''' </summary>
    Dim strNumRem As String
    ''' <summary>
    ''' Cleared at the start of Proceso_CargarPresupuesto and set True when a load fails;
    ''' Consultar_Presupuestos stops on it.
    ''' </summary>
    Private bolErrPre As Boolean

#End Region

    'Proceso para agregar días al campo de fecha de factura
    Private Sub Exhibe_DiasCad() Handles dtpFecCad.ValueChanged
        Try
            ' DateDiff counts whole days between the date parts, so a due date three days after
            ' the invoice date shows 3 and an earlier one gives a negative number.
            lblDias.Text = CStr(DateDiff(DateInterval.Day, dtpFec.Value.Date, dtpFecCad.Value.Date))
        Catch ex As Exception
            ' Any failure leaves the day count blank instead of showing a stale value.
            lblDias.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' The mode fields are set before the purchase order dialog opens; modAut is 0 while it is
    ''' shown and 1 again afterwards, and the dialog is expected to leave the chosen key in
    ''' modClave.
    ''' </summary>
    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        Cursor.Current = Cursors.WaitCursor
        modTip = 0 ' OCOMC y OMPRC
        modFac = 1
        modAut = 0
        Dim f As New frmCom_ConsultarOrdCom
        f.ShowDialog()
        modAut = 1
        ' An empty key means no order was picked, so only the focus is restored.
        If modClave = "" Then
            Focus_Insumo()
            GoTo Sigue
        End If
        If ValidaFactura() = False Then GoTo Sigue
        Proceso_CargarOrdenDeCompra()
        ' When bolExisteDoc is True, the remaining setup is skipped.
        If bolExisteDoc = True Then GoTo Sigue
        ' No pending lines means the order was fully supplied; the typed invoice number is saved
        ' in strFac around the reinitialization and put back.
        If davCdx.Count = 0 Then
            ' Mid(modClave, 5, 6) takes characters 5 to 10 of the key, the same slice the detail
            ' query returns as aOco; a key "ABCD000123" shows "000123".
            MessageBox.Show("La orden de compra " & Mid(modClave, 5, 6) & "," & Chr(13) & "ya fué surtida totalmente.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
            strFac = txtFac.Text
            Inicializar_Campos()
            Inicializar_Insumo()
            Exhibe_Parametros()
            txtFac.Text = strFac
            GoTo Sigue
        End If
        Inicializar_Insumo()
        ' The delete, save and clear buttons stay hidden while a loaded order is on screen.
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        ActivarInactivar_Grabar(True)
        ActivarInactivar_Desc(True)
        fraOc.Visible = True
        Try
            ' Mid returns a shorter or empty string for a short key; the Try only guards the
            ' label.
            lblOc.Text = Mid(modClave, 5, 6)
        Catch ex As Exception
            lblOc.Text = ""
        End Try
' Common exit for every path: focus goes back to the item field and the cursor is restored.
Sigue:
        Focus_Insumo()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        Consultar_Presupuestos()
    End Sub

    ''' <summary>
    ''' A supplier number is required before the budget dialog opens; after it, mMulRem chooses
    ''' between one budget (0) and several (1).
    ''' </summary>
    Private Sub Consultar_Presupuestos() Handles ConsultarRemisionesToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        modTip = 0  'OCOM y OMPR
        modFac = 1
        modAut = 1
        mTipPre = 1  ' Presupuesto por Proveedor
        modClave = ""
        Try
            mNumPrv = txtPrv.Text
        Catch ex As Exception
            mNumPrv = ""
        End Try
        ' Without a supplier, the method beeps, warns and leaves before any of the later flags are
        ' touched.
        If mNumPrv = "" Then
            Beep()
            MessageBox.Show("Debe asignar un número de proveedor." & Chr(13), "No autorizado.", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPrv.Focus()
            Exit Sub
        End If
        Dim f As New frmCom_ConsultarPresupuestos
        f.ShowDialog()
        ' These flags are set whatever the dialog returned.
        intOcRem = 1
        modAut = 0
        bolSonRem = True
        Select Case mMulRem
            Case 0
                ' A non-empty modClave means one budget was chosen; mRem is 1 for a loaded
                ' remission and 0 when nothing was chosen.
                If modClave <> "" Then
                    mRem = 1
                    txtPrv.Text = mPrv
                    txtAlm.Text = modAlmRem
                    If ValidaFactura() = False Then GoTo Sigue
                    banOc = 1
                    intTip = 1
                    Proceso_CargarPresupuesto()
                    ' Stops here when Proceso_CargarPresupuesto flagged a read failure.
                    If bolErrPre Then GoTo Sigue
                    ' No lines left means the budget was fully supplied; bolStaErr is raised and
                    ' focus goes to the invoice field.
                    If davCdx.Count = 0 Then
                        MessageBox.Show("El presupuesto " & Mid(modClave, 5, 6) & "," & Chr(13) & "ya fué surtido totalmente.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        strFac = txtFac.Text
                        bolStaErr = True
                        txtFac.Focus()
                        GoTo Sigue
                    End If
                    txtAlm.Text = modAlmRem
                    Inicializar_Insumo()
                    btnBorrar.Visible = False
                    btnGrabar.Visible = False
                    btnLimpiar.Visible = False
                    ActivarInactivar_Grabar(True)
                    fraOc.Visible = True
                    Try
                        lblOc.Text = Mid(modClave, 5, 6)
                    Catch ex As Exception
                        lblOc.Text = ""
                    End Try
                    ' When staCnx is "1", the accounting accounts are checked first; a failed
                    ' check cancels the load through Proceso_cancelar.
                    If staCnx = "1" Then
                        If Validar_CtaContab_AlmCliPrv() = True Then
                            Crear_PolizaContab()
                        Else
                            'cancela la consulta
                            Proceso_cancelar()
                        End If
                    End If
                    ' Leading zeros are dropped, so an mHoj of "000045" with mMailRem "7" gives
                    ' "Remisión: 45/7".
                    strNumRem = mHoj.TrimStart("0"c)
                    strRemisiones = "Remisión: " & strNumRem & "/" & mMailRem
                Else
                    mRem = 0
                End If
            Case 1
                ' Several budgets: only rows of mdavDoc whose aMr is 1 are loaded, in the dialog's
                ' row order.
                If mdavDoc.Count <> 0 Then
                    mRem = 1
                    txtPrv.Text = mPrv
                    txtAlm.Text = modAlmRem
                    If ValidaFactura() = False Then GoTo Sigue
                    banOc = 1
                    intTip = 1
                    btnBorrar.Visible = False
                    btnGrabar.Visible = False
                    btnLimpiar.Visible = False
                    ActivarInactivar_Grabar(True)
                    fraOc.Visible = True
                    lblOc.Text = ""
                    bolNuevoCdx = True
                    strRemisiones = "Remisiones: "
                    bolVez = False
                    For intK = 0 To mdavDoc.Count - 1
                        Try
                            intSta = mdavDoc(intK).Item("aMr")
                        Catch ex As Exception
                        End Try
                        If intSta = 1 Then
                            Try
                                strClave = mdavDoc(intK).Item("aCve").Trim
                            Catch ex As Exception
                                strClave = ""
                            End Try
                            ' strClave selects the budget whose lines Leer_CdxPre puts in
                            ' davCdxIns; Registra_CdxMulRem then adds them to the grid.
                            Leer_CdxPre()
                            Registra_CdxMulRem()
                            Try
                                strNumRem = mdavDoc(intK).Item("aHoj").Trim
                                strNumRem = strNumRem.TrimStart("0"c)
                            Catch ex As Exception
                                strNumRem = ""
                            End Try
                            Try
                                strNumOrd = mdavDoc(intK).Item("aOrd").Trim
                            Catch ex As Exception
                                strNumOrd = ""
                            End Try
                            ' bolVez puts the comma only between entries, giving text such as
                            ' "Remisiones: 45/7, 46/8".
                            If Not bolVez Then
                                strRemisiones = strRemisiones & strNumRem & "/" & strNumOrd
                                bolVez = True
                            Else
                                strRemisiones = strRemisiones & ", " & strNumRem & "/" & strNumOrd
                            End If
                        End If
                    Next
                Else
                    mRem = 0
                End If
        End Select
' Every path that reaches here clears banOc and modFac and blanks the item and unit labels.
Sigue:
        banOc = 0
        modFac = 0
        lblIns.Text = ""
        lblUni.Text = ""
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Writes one summary line: the first character of modComent becomes the item type, the rest
    ''' the item code, strRemisiones the description, with zero quantity, price and amount, then
    ''' passes it to Proceso_Registrar.
    ''' </summary>
    Private Sub Registrar_Remisiones()
        txtTipIns.Text = Mid(modComent, 1, 1)
        txtIns.Text = Mid(modComent, 2)
        lblIns.Text = strRemisiones
        decCan = 0
        decUni = 0
        decExt = 0
        txtCan.Text = ""
        lblUni.Text = ""
        txtUni.Text = ""
        Proceso_Registrar()
    End Sub

    ''' <summary>
    ''' Reads each line of davCdxIns into the shared item fields, falling back to empty text or zero
    ''' when a column can't be read, then registers it with Registra_EnGrid.
    ''' </summary>
    Private Sub Registra_CdxMulRem()
        For intJ = 0 To davCdxIns.Count - 1
            Try
                strClaveIns = davCdxIns.Item(intJ).Item("aIns")
            Catch ex As Exception
                strClaveIns = ""
            End Try
            Try
                lblIns.Text = davCdxIns.Item(intJ).Item("aTxt")
            Catch ex As Exception
                lblIns.Text = ""
            End Try
            Try
                decCan = davCdxIns.Item(intJ).Item("aCan")
            Catch ex As Exception
                decCan = 0
            End Try
            Try
                decSur = davCdxIns.Item(intJ).Item("aSur")
            Catch ex As Exception
                decSur = 0
            End Try
            Try
                lblUni.Text = davCdxIns.Item(intJ).Item("aUco")
            Catch ex As Exception
                lblUni.Text = ""
            End Try
            Try
                decUni = davCdxIns.Item(intJ).Item("aUni")
            Catch ex As Exception
                decUni = 0
            End Try
            Try
                decExt = davCdxIns.Item(intJ).Item("aExt")
            Catch ex As Exception
                decExt = 0
            End Try
            Try
                strTiv = davCdxIns.Item(intJ).Item("aTiv")
            Catch ex As Exception
                strTiv = ""
            End Try
            ' When character 168 of modVecCom is "1", a line with the same item and unit price as
            ' a row already in davCdx is merged: 5 units at 10 (amount 50) plus 3 more at 10 (30)
            ' gives 8 units and 80, and bolNuevoCdx becomes False. Only the first match is merged.
            If Mid(modVecCom, 168, 1) = "1" Then   'determina si REGISTRA A LOS DE TIPO 1
                bolNuevoCdx = True
                For intZ = 0 To davCdx.Count - 1
                    If strClaveIns = davCdx.Item(intZ).Item("aIns") And decUni = davCdx.Item(intZ).Item("aUni") Then
                        decCan = decCan + davCdx.Item(intZ).Item("aCan")
                        decExt = decExt + davCdx.Item(intZ).Item("aExt")
                        bolNuevoCdx = False
                        Exit For
                    End If
                Next
            End If
            Registra_EnGrid()
        Next
    End Sub


    ''' <summary>
    ''' The order is fixed: header first, then lines, then registration, dollar conversion when radD
    ''' is checked, and totals. strClave is taken from modClave before each read.
    ''' </summary>
    Private Sub Proceso_CargarPresupuesto()
        bolErrPre = False
        Try
            strClave = modClave
            Leer_Presupuesto()
            strClave = modClave
            Leer_CdxPre()
            ' Leer_Presupuesto only shows its own errors, so at this point bolErrPre reflects just
            ' the detail read.
            If bolErrPre Then Exit Sub
            Registra_Cdx2()
            If radD.Checked Then Convierte_a_Dolares()
            ' Any error while loading is reported and flagged in bolErrPre, and a failed load leaves
            ' whatever was already filled in.
            Calcula_total()
        Catch ex As Exception
            bolErrPre = True
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the OpePre row for strClave and fills supplier, date, VAT, currency, VAT table and
    ''' strDocFac by column position (2, 3, 5, 7, 8 and 15). Because the query is SELECT *, these
    ''' positions depend on the table's column order, and each unreadable value falls back to a
    ''' default.
    ''' </summary>
    Private Sub Leer_Presupuesto()
        Try
            Try
                strDocFac = ""
                cnnBDOpe2.ConnectionString = modstrcnnBDOpe                         'hace la conexión con la Base de Datos
                cnnBDOpe2.Open()
                strDoc2 = "SELECT * FROM OpePre " & _
                               "WHERE OpePre_Cve = " & PreparaStr(strClave)
                cmdDoc2 = New System.Data.SqlClient.SqlCommand(strDoc2, cnnBDOpe2)  'recupera la orden del SELECT
                dapDoc2.SelectCommand = New System.Data.SqlClient.SqlCommand(strDoc2, cnnBDOpe2)
                darDoc2 = cmdDoc2.ExecuteReader()

                If darDoc2.HasRows Then
                    If darDoc2.Read Then
                        Try
                            txtPrv.Text = darDoc2.GetString(2).Trim
                        Catch ex As Exception
                            txtPrv.Text = ""
                        End Try
                        Try
                            datFecPre = darDoc2.GetDateTime(3)
                        Catch ex As Exception
                            datFecPre = Today.Date
                        End Try
                        ' strAnoPre takes today's year when the budget date could not be read.
                        strAnoPre = Year(datFecPre).ToString
                        Try
                            lblIva.Text = darDoc2.GetDecimal(5).ToString
                        Catch ex As Exception
                            lblIva.Text = "0"
                        End Try
                        ' The VAT is shown with four decimals, so 16 becomes "16.0000" and a
                        ' missing value "0.0000".
                        lblIva.Text = Format(CDec(lblIva.Text), "###0.0000").ToString
                        ' The currency frame is enabled only long enough to set the radio button,
                        ' then disabled so the currency cannot be changed by hand.
                        fraMon.Enabled = True
                        Try
                            strMon = darDoc2.GetString(7)
                            ' "0" selects pesos; any other value selects dollars, and a read
                            ' failure falls back to pesos.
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
                            txtTabIva.Text = darDoc2.GetString(8)
                        Catch ex As Exception
                            txtTabIva.Text = "0"
                        End Try
                        fraMon.Enabled = False
                        Try
                            strDocFac = darDoc2.GetString(15).Trim
                        Catch ex As Exception
                            strDocFac = ""
                        End Try
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Finally
            cmdDoc2.Dispose()
            dapDoc2.Dispose()
            darDoc2.Close()
            cnnBDOpe2.Close()
            cnnBDOpe2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the detail lines of budget strClave, joined with item, header, city and cost center
    ''' data, into table tblcdxIns, which is exposed through davCdxIns.
    ''' </summary>
    Private Sub Leer_CdxPre()
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe    'establece la conexion con la base de datos de ingresos-egresos
            cnnBDOpeCdxIns.Open()
            'Para proveedores
            mTipPre = 1
            Select Case mTipPre
                Case 0      'OCOMp y OMPRp
                    strCdxIns = "SELECT TOP (100) PERCENT OpeMpr.OpeMpr_Con AS aCon, OpeMpr.OpeMpr_Cve AS aCve, OpeMpr.OpeMpr_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeMpr.OpeMpr_Can AS aCan, OpeMpr.OpeMpr_Sur AS aSur, OpeIns.OpeIns_Uco AS aUco, OpeMpr.OpeMpr_Uni AS aUni, " & _
                        "OpeMpr.OpeMpr_Can * OpeMpr.OpeMpr_Uni AS aExt, OpeIns.OpeIns_Iva AS aTiv, OpeMpr.OpeMpr_Iva AS aIva, OpePre.OpePre_Num AS aNum, OpeCli.OpeCli_Rfc AS aRfc, OpeCli.OpeCli_Nom AS aNom, OpeCli.OpeCli_Dom AS aDom, OpeCli.OpeCli_Col AS aCol, OpeCiu.OpeCiu_Ciu AS aCiu, OpeCli.OpeCli_Cp AS aCp, OpeCli.OpeCli_Fol AS aFol, " & _
                        "OpeCli.OpeCli_Cur AS aCur, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Sel AS aSel, OpeIns.OpeIns_Tip AS aTii, OpePre.OpePre_Fec AS aFec, OpePre.OpePre_Tca AS aTca, OpePre.OpePre_Mon AS aMon, SUBSTRING(OpePre.OpePre_Cve, 1, 4) AS aAno, SUBSTRING(OpePre.OpePre_Cve, 5, 6) AS aOco, OpePre.OpePre_Sta AS aSta, OpePre.OpePre_Hoj AS aHoj, OpePre.OpePre_Ord AS aOrd, " & _
                        "OpePre.OpePre_Age AS aAge, OpeCc.OpeCc_Nom AS aCc, OpePre.OpePre_Sfa AS aSfa, OpeMpr.OpeMpr_Txt AS aTxt, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem " & _
                        "FROM OpePre INNER JOIN OpeMpr INNER JOIN OpeIns ON OpeMpr.OpeMpr_Ins = OpeIns.OpeIns_Cve ON OpePre.OpePre_Cve = OpeMpr.OpeMpr_Cve INNER JOIN OpeCli INNER JOIN OpeCiu ON OpeCli.OpeCli_Ciu = OpeCiu.OpeCiu_Cve ON OpePre.OpePre_Num = OpeCli.OpeCli_Cve LEFT OUTER JOIN OpeCc ON OpePre.OpePre_Cc = OpeCc.OpeCc_Cve" & _
                        " WHERE OpeMpr.OpeMpr_Cve = " & PreparaStr(strClave) & "ORDER BY aCon"
                Case 1      'OCOMc y OMPRc
                    ' aExt is computed by the query as quantity times unit price, so 4 units at
                    ' 2.5 give 10.
                    strCdxIns = "SELECT TOP (100) PERCENT OpeMpr.OpeMpr_Con AS aCon, OpeMpr.OpeMpr_Cve AS aCve, OpeMpr.OpeMpr_Ins AS aIns, OpeIns.OpeIns_Des AS aDes, OpeMpr.OpeMpr_Can AS aCan, OpeMpr.OpeMpr_Sur AS aSur, OpeIns.OpeIns_Uco AS aUco, OpeMpr.OpeMpr_Uni AS aUni, " & _
                        "OpeMpr.OpeMpr_Can * OpeMpr.OpeMpr_Uni AS aExt, OpeIns.OpeIns_Iva AS aTiv, OpeMpr.OpeMpr_Iva AS aIva, OpePre.OpePre_Num AS aNum, OpePrv.OpePrv_Rfc AS aRfc, OpePrv.OpePrv_Nom AS aNom, OpePrv.OpePrv_Dom AS aDom, OpePrv.OpePrv_Col AS aCol, OpeCiu.OpeCiu_Ciu AS aCiu, OpePrv.OpePrv_Cp AS aCp, OpePrv.OpePrv_Fol AS aFol, " & _
                        "OpePrv.OpePrv_Cur AS aCur, OpeIns.OpeIns_Gpo AS aGpo, OpeIns.OpeIns_Sel AS aSel, OpeIns.OpeIns_Tip AS aTii, OpePre.OpePre_Fec AS aFec, OpePre.OpePre_Tca AS aTca, OpePre.OpePre_Mon AS aMon, SUBSTRING(OpePre.OpePre_Cve, 1, 4) AS aAno, SUBSTRING(OpePre.OpePre_Cve, 5, 6) AS aOco, OpePre.OpePre_Sta AS aSta, OpePre.OpePre_Hoj AS aHoj, OpePre.OpePre_Ord AS aOrd, " & _
                        "OpePre.OpePre_Age AS aAge, OpeCc.OpeCc_Nom AS aCc, OpePre.OpePre_Sfa AS aSfa, OpeMpr.OpeMpr_Txt AS aTxt, OpeIns.OpeIns_Uem AS aUem, OpeIns.OpeIns_Emp AS aFem " & _
                        "FROM OpePre INNER JOIN OpeMpr INNER JOIN OpeIns ON OpeMpr.OpeMpr_Ins = OpeIns.OpeIns_Cve ON OpePre.OpePre_Cve = OpeMpr.OpeMpr_Cve INNER JOIN OpePrv INNER JOIN OpeCiu ON OpePrv.OpePrv_Ciu = OpeCiu.OpeCiu_Cve ON OpePre.OpePre_Num = OpePrv.OpePrv_Cve LEFT OUTER JOIN OpeCc ON OpePre.OpePre_Cc = OpeCc.OpeCc_Cve" & _
                        " WHERE OpeMpr.OpeMpr_Cve = " & PreparaStr(strClave) & "ORDER BY aCon"
            End Select
            dapCdxIns.SelectCommand = New System.Data.SqlClient.SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.SelectCommand.CommandTimeout = mTimeOut
            dapCdxIns.Fill(dasCdxIns, "tblcdxIns")
            If dasCdxIns Is Nothing = False Then
                davCdxIns = New DataView
                ' DataSet table lookup ignores case when only one table matches, so "tblCdxIns"
                ' finds the table filled as "tblcdxIns".
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
                ' When the grid has a current row and davCdx has rows, the grid is moved back to
                ' the first row.
                If grdCdx.CurrentRowIndex <> -1 AndAlso davCdx.Count > 0 Then
                    grdCdx.Select(0)
                End If
            End If
        Catch ex As Exception
            ' The failure is flagged for Proceso_CargarPresupuesto, which then stops before
            ' registering lines.
            bolErrPre = True
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub
End Class
