Imports System.Globalization
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Reportes > Compras y Cambio en costos (frmCom_ConsultarCompras): la forma se abre como la abre el
''' menú, se llenan sus filtros, se oprime Imprimir y se revisan los renglones que recibe el visor.
''' Compras del periodo (enero 2024): A1 y A2 de 00001 ACEROS DEL NORTE (almacén 001, contado),
''' B1 de 00002 BODEGA CENTRAL (almacén 002, crédito, ieps 10); 00003 no tiene compras.
''' </summary>
Public Class ConsultarComprasTests

    ' Factura: subtotal, iva, ieps y total (A2 retiene isr 7.20 e iva 7.68).
    Private Shared ReadOnly Cifras As New Dictionary(Of String, Decimal()) From {
        {"A1", {250D, 8D, 0D, 258D}}, {"B1", {130D, 20.8D, 10D, 160.8D}}, {"A2", {72D, 11.52D, 0D, 68.64D}}}
    ''' <summary>
    ''' Built with the machine's current culture, so it matches the short-date text of the "Filtros"
    ''' parameter on any regional setting; it spans the first purchase (A1, 10 Jan) to the last (A2,
    ''' 20 Jan).
    ''' </summary>
    Private Shared ReadOnly Periodo As String = "Del " & #1/10/2024#.ToShortDateString & " al " & #1/20/2024#.ToShortDateString
    ''' <summary>
    ''' Holds the text of lblNumFac as Imprimir leaves it before closing the form; the detail test
    ''' compares it with the number of invoices expected.
    ''' </summary>
    Private mostradas As String

    ''' <summary>
    ''' Every test calls this first, so each one starts from a freshly reset server holding the same
    ''' catalogs and the three purchases.
    ''' </summary>
    Private Shared Sub Compras()
        Servidor.Reiniciar()
        Ejecutar("INSERT INTO OpeAlm (OpeAlm_Clave, OpeAlm_Desc) VALUES ('001', 'ALMACEN UNO'), ('002', 'ALMACEN DOS')")
        Ejecutar("INSERT INTO OpeGpo (OpeGpo_Clave, OpeGpo_Desc) VALUES ('001', 'FERRETERIA'), ('002', 'ABARROTES')")
        Ejecutar("INSERT INTO OpeIva (OpeIva_Clave, OpeIva_Por, OpeIva_Dot, OpeIva_Des) VALUES ('1', 16, '1', 'IVA 16'), ('0', 0, '2', 'TASA 0')")
        Ejecutar("INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Nom, OpePrv_Gpo, OpePrv_Sel) VALUES ('00001', 'ACEROS DEL NORTE', '001', '100'), " &
                 "('00002', 'BODEGA CENTRAL', '002', '010'), ('00003', 'SIN COMPRAS', '001', '000')")
        Ejecutar("INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Pco, OpeIns_Tip, OpeIns_Gpo, OpeIns_Iva, OpeIns_Fec, OpeIns_Emp, OpeIns_Uem, OpeIns_Sel) VALUES " &
                 "('100001', 'TORNILLO', 'PZA', 5, '1', '001', '1', '20240101', 1, 'CAJA', '1'), ('100002', 'CLAVO', 'PZA', 1, '1', '001', '1', '20240101', 1, 'CAJA', '1'), " &
                 "('200001', 'HARINA', 'KG', 100, '2', '002', '0', '20240101', 1, 'BULTO', '1')")
        ' A1: 10 × 5 = 50 plus 2 × 100 = 200 gives subtotal 250, and the movement ivas 8 + 0 give
        ' iva 8.
        Compra("C", "00001", "A1", "ACEROS DEL NORTE", "001", #1/10/2024#, "0", 8D, 0D, 0D, 0D, {"100001", 10D, 5D, 8D}, {"200001", 2D, 100D, 0D})
        ' B1: 4 × 7.5 = 30 plus 100 × 1 = 100 gives 130, and iva 4.8 + 16 = 20.8; cc "1" makes it
        ' the only credit purchase.
        Compra("C", "00002", "B1", "BODEGA CENTRAL", "002", #1/15/2024#, "1", 20.8D, 10D, 0D, 0D, {"100001", 4D, 7.5D, 4.8D}, {"100002", 100D, 1D, 16D})
        ' The key 'C00002B1' is the same one Compra builds for B1, and this ieps of 10 on 100002
        ' is the only per-line ieps the per-invoice report shows.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeMov2 (OpeMov2_Cve, OpeMov2_Ins, OpeMov2_Ieps, OpeMov2_Fec) VALUES ('C00002B1', '100002', 10, @p0)", #1/15/2024#)
        ' A2: 50 × 1.2 = 60 plus 2 × 6 = 12 gives 72, and iva 9.6 + 1.92 = 11.52; the retentions
        ' make its detail total 72 + 11.52 − 7.2 − 7.68 = 68.64.
        Compra("C", "00001", "A2", "ACEROS DEL NORTE", "001", #1/20/2024#, "0", 11.52D, 0D, 7.2D, 7.68D, {"100002", 50D, 1.2D, 9.6D}, {"100001", 2D, 6D, 1.92D})
    End Sub

    Private Shared Sub Ejecutar(sql As String)
        Servidor.Ejecutar("BDOpe", sql)
    End Sub

    ''' <summary>Encabezado OpeDoc y renglones OpeMov como los graba la captura de compras.</summary>
    Private Shared Sub Compra(tip As String, prv As String, fac As String, nom As String, alm As String, fec As Date, cc As String,
                              iva As Decimal, ies As Decimal, retIsr As Decimal, retIva As Decimal, ParamArray movs()() As Object)
        ' The key is type, supplier and invoice joined, e.g. "C" & "00001" & "A1" = "C00001A1"; it
        ' links OpeMov rows to their OpeDoc header.
        Dim cve = tip & prv & fac, subtotal = 0D
        For Each m In movs
            ' Each movement is {insumo, quantity, unit cost, iva}; @p3 fills both OpeMov_Uni and
            ' OpeMov_Cto with the same unit cost.
            Servidor.Ejecutar("BDOpe", "INSERT INTO OpeMov (OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Cto, OpeMov_Iva, OpeMov_Pes, OpeMov_Txt) " &
                              "VALUES (@p0, @p1, @p2, @p3, @p3, @p4, 0, '')", cve, m(0), m(1), m(2), m(3))
            ' The header subtotal is the sum of quantity × unit cost over the movements; the
            ' header stores no total, so the reports must derive it.
            subtotal += CDec(m(1)) * CDec(m(2))
        Next
        ' The warehouse fills both OpeDoc_Alo and OpeDoc_Ald; discount 0, exchange rate 1 and iva
        ' percent 16 are fixed for every purchase.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Alo, OpeDoc_Ald, OpeDoc_Fec, OpeDoc_Dsc, " &
                          "OpeDoc_Tca, OpeDoc_Ies, OpeDoc_Piv, OpeDoc_Iva, OpeDoc_Mon, OpeDoc_Tiv, OpeDoc_Cc, OpeDoc_SubTot, OpeDoc_RetIsr, OpeDoc_RetIva, OpeDoc_TipFac) " &
                          "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p5, @p6, 0, 1, @p7, 16, @p8, '0', '1', @p9, @p10, @p11, @p12, '0')",
                          cve, tip, prv, fac, nom, alm, fec, ies, iva, cc, subtotal, retIsr, retIva)
    End Sub

    ''' <summary>
    ''' Abre la forma como el menú (modTip, modRep, modStaRep = 1), aplica los filtros "control=valor;…"
    ''' y oprime Imprimir; devuelve el reporte que recibió el visor.
    ''' </summary>
    Private Function Imprimir(rep As Integer, filtros As String, Optional tip As Integer = 0) As ReportDocument
        ' The cost-change tests are the only callers that pass tip (5); every other test leaves it
        ' at 0.
        modTip = tip : modRep = rep : modStaRep = 1
        Dim rd As ReportDocument = Nothing
        Dim d As New Dialogos
        ' The handler runs when the viewer form opens and captures its ReportSource; if the viewer
        ' never opens, rd stays Nothing and the NotNull check below fails.
        d.Al(Of frmCom_ImpReportes)(Sub(fi) rd = CType(fi.CrystalReportViewer1.ReportSource, ReportDocument))
        Dim f As New frmCom_ConsultarCompras
        d.Ejecutar(Sub()
                       f.Show()
                       ' Filters are "control=value" pairs split on ";"; empty pieces are skipped,
                       ' so "" applies none and a trailing ";" is harmless.
                       For Each par In filtros.Split(";"c).Where(Function(p) p <> "")
                           ' The search is recursive and takes the first match; a control name
                           ' that does not exist makes the (0) index throw.
                           Dim nv = par.Split("="c), c = f.Controls.Find(nv(0), True)(0)
                           If TypeOf c Is CheckBox Then
                               ' Only "1" checks the box; any other value unchecks it.
                               CType(c, CheckBox).Checked = (nv(1) = "1")
                           ElseIf TypeOf c Is RadioButton Then
                               ' A radio button is checked whatever value follows "=".
                               CType(c, RadioButton).Checked = True
                           ElseIf TypeOf c Is ComboBox Then
                               ' The value is a list index, not an item text; e.g. "cmbCc=2"
                               ' selects index 2.
                               CType(c, ComboBox).SelectedIndex = CInt(nv(1))
                           ElseIf TypeOf c Is DateTimePicker Then
                               ' Dates are written as yyyyMMdd, e.g. "20240112", and parsed with
                               ' the invariant culture.
                               CType(c, DateTimePicker).Value = Date.ParseExact(nv(1), "yyyyMMdd", CultureInfo.InvariantCulture)
                           Else
                               c.Text = nv(1)
                           End If
                       Next
                       f.ImprimirToolStripButton.PerformClick()
                   End Sub)
        ' The label is read before Close and Dispose, while the form still exists.
        mostradas = f.lblNumFac.Text
        f.Close() : f.Dispose()
        ' Reset so that forms opened later, or in later tests, no longer see the menu's report
        ' mode.
        modStaRep = 0
        ' Any message box raised while printing fails the test.
        Assert.Empty(d.Mensajes)
        Assert.NotNull(rd)
        Return rd
    End Function

    ''' <summary>
    ''' Joins the values of the "+"-separated columns with "/"; dates become yyyyMMdd and other
    ''' values are trimmed, e.g. "aIns+aFac" gives "100001/A1".
    ''' </summary>
    Private Shared Function ClaveDe(r As DataRow, columnas As String) As String
        Return String.Join("/", columnas.Split("+"c).Select(Function(c) If(TypeOf r(c) Is Date, CDate(r(c)).ToString("yyyyMMdd"), r(c).ToString.Trim)))
    End Function

    ''' <summary>Renglones en orden: "clave:v1:v2…|…" con los valores de las columnas redondeados a centavos.</summary>
    Private Shared Sub Comprobar(rd As ReportDocument, diseño As String, clave As String, columnas As String, esperado As String)
        ' The report's class name identifies which design the form chose.
        Assert.Equal(diseño, rd.GetType.Name)
        ' RemoveEmptyEntries lets an empty expected string mean zero rows.
        Dim t = CType(rd.DataSource, DataTable), filas = esperado.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(filas.Length, t.Rows.Count)
        For i = 0 To filas.Length - 1
            ' The first field is the row key; the remaining fields match the space-separated
            ' columns in order.
            Dim v = filas(i).Split(":"c), cols = columnas.Split(" "c)
            Assert.Equal(v(0), ClaveDe(t.Rows(i), clave))
            For j = 0 To cols.Length - 1
                ' The expected text is parsed with the invariant culture, and the actual value is
                ' rounded to cents before comparing.
                Assert.Equal(Decimal.Parse(v(j + 1), CultureInfo.InvariantCulture), Math.Round(CDec(t.Rows(i)(cols(j))), 2))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Each invoice code expands through Cifras, e.g. "A1" becomes "A1:250:8:0:258"; the order of
    ''' the codes is the expected row order. txtAlo=002 and cmbCc=2 both leave only B1.
    ''' </summary>
    <Theory>
    <InlineData(10, "", "cyrCompras", "A1 B1 A2")>
    <InlineData(10, "chkAlm=1", "cyrCompras2", "A1 B1 A2")>
    <InlineData(10, "txtAlo=002", "cyrCompras", "B1")>
    <InlineData(10, "cmbCc=2", "cyrCompras", "B1")>
    <InlineData(11, "", "cyrComprasPorPrv", "A1 A2 B1")>
    <InlineData(11, "txtGpo=001", "cyrComprasPorPrv", "A1 A2")>
    <InlineData(12, "", "cyrComprasPorFec", "A1 A2 B1")>
    <InlineData(12, "txtNombre=CENTRAL", "cyrComprasPorFec", "B1")>
    Public Sub Detalle_por_importe_proveedor_y_fecha_da_subtotal_iva_ieps_y_total_de_cada_factura(rep As Integer, filtros As String, diseño As String, facturas As String)
        Compras()
        Dim rd = Imprimir(rep, filtros)
        Comprobar(rd, diseño, "aFac", "aSub aIva aIes aTot",
                  String.Join("|", facturas.Split(" "c).Select(Function(x) x & ":" & String.Join(":", Cifras(x).Select(Function(n) n.ToString(CultureInfo.InvariantCulture))))))
        Assert.Equal(facturas.Split(" "c).Length.ToString, mostradas)
        ' StartsWith allows the parameter to carry filter text after the period.
        Assert.StartsWith(Periodo, rd.ParameterValues("Filtros").ToString)
    End Sub

    ''' <summary>
    ''' The second column counts documents, e.g. 00001 has 2 invoices with 250 + 72 = 322 and iva 8
    ''' + 11.52 = 19.52. A2's total here is 83.52 (subtotal plus iva), not the 68.64 net of
    ''' retentions used in the detail.
    ''' </summary>
    <Theory>
    <InlineData(11, "chkRes=1", "cyrComprasPorPrvRes", "aNum", "aFac", "00001:2:322:19.52:0:341.52|00002:1:130:20.8:10:160.8")>
    <InlineData(11, "txtGpo=002;chkRes=1", "cyrComprasPorPrvRes", "aNum", "aFac", "00002:1:130:20.8:10:160.8")>
    <InlineData(12, "chkRes=1", "cyrComprasPorFecRes", "aFec", "aFac", "20240110:1:250:8:0:258|20240115:1:130:20.8:10:160.8|20240120:1:72:11.52:0:83.52")>
    <InlineData(12, "chkRes=1;txtAlo=001", "cyrComprasPorFecRes", "aFec", "aFac", "20240110:1:250:8:0:258|20240120:1:72:11.52:0:83.52")>
    <InlineData(14, "chkRes=1", "cyrComprasPorFacRes", "aFac", "aIns", "A1:2:250:8:0:258|A2:2:72:11.52:0:83.52|B1:2:130:20.8:10:160.8")>
    <InlineData(14, "chkRes=1;txtAlo=002", "cyrComprasPorFacRes", "aFac", "aIns", "B1:2:130:20.8:10:160.8")>
    Public Sub Resumen_por_proveedor_fecha_y_factura_suma_subtotal_iva_ieps_y_total(rep As Integer, filtros As String, diseño As String, clave As String, cuenta As String, esperado As String)
        Compras()
        Comprobar(Imprimir(rep, filtros), diseño, clave, cuenta & " aSub aIva aIes aTot", esperado)
    End Sub

    ''' <summary>
    ''' One row per insumo and invoice; the amount is quantity × cost, e.g. 100001/A1 is 10 × 5 = 50
    ''' with iva 8. In report 21 all of 00001's rows come before 00002's.
    ''' </summary>
    <Theory>
    <InlineData(13, "", "cyrComprasPorIns", "aExt", "100001/A1:10:50:8|100001/B1:4:30:4.8|100001/A2:2:12:1.92|100002/B1:100:100:16|100002/A2:50:60:9.6|200001/A1:2:200:0")>
    <InlineData(13, "txtTip=1;txtIns=00001", "cyrComprasPorIns", "aExt", "100001/A1:10:50:8|100001/B1:4:30:4.8|100001/A2:2:12:1.92")>
    <InlineData(13, "txtGpo=002", "cyrComprasPorIns", "aExt", "200001/A1:2:200:0")>
    <InlineData(20, "", "cyrPrvPorIns", "aSub", "100001/A1:10:50:8|100001/A2:2:12:1.92|100001/B1:4:30:4.8|100002/A2:50:60:9.6|100002/B1:100:100:16|200001/A1:2:200:0")>
    <InlineData(20, "txtGpo=002", "cyrPrvPorIns", "aSub", "200001/A1:2:200:0")>
    <InlineData(21, "", "cyrInsPorPrv", "aSub", "100001/A1:10:50:8|100001/A2:2:12:1.92|100002/A2:50:60:9.6|200001/A1:2:200:0|100001/B1:4:30:4.8|100002/B1:100:100:16")>
    Public Sub Renglones_por_insumo_y_por_proveedor_dan_cantidad_importe_e_iva_de_cada_compra(rep As Integer, filtros As String, diseño As String, importe As String, esperado As String)
        Compras()
        Comprobar(Imprimir(rep, filtros), diseño, "aIns+aFac", "aCan " & importe & " aIva", esperado)
    End Sub

    ''' <summary>
    ''' Sums per insumo, e.g. 100001: quantity 10 + 4 + 2 = 16, subtotal 50 + 30 + 12 = 92, iva 8 +
    ''' 4.8 + 1.92 = 14.72, total 106.72.
    ''' </summary>
    <Theory>
    <InlineData("chkRes=1", "100001:16:92:14.72:106.72|100002:150:160:25.6:185.6|200001:2:200:0:200")>
    <InlineData("chkRes=1;txtTip=1;txtIns=00002", "100002:150:160:25.6:185.6")>
    <InlineData("chkRes=1;txtGpo=002", "200001:2:200:0:200")>
    Public Sub Por_insumo_resumen_suma_cantidad_subtotal_iva_y_total_de_cada_insumo(filtros As String, esperado As String)
        Compras()
        Comprobar(Imprimir(13, filtros), "cyrComprasPorInsRes", "aIns", "aCan aSub aIva aTot", esperado)
    End Sub

    ''' <summary>
    ''' Only B1/100002 carries ieps 10, the value seeded in OpeMov2; Iva is 8 + 20.8 + 11.52 =
    ''' 40.32, and Isr is A2's 7.2. A supplier with no purchases gives no rows and zero totals.
    ''' </summary>
    <Theory>
    <InlineData("", "A1/100001:0|A1/200001:0|A2/100002:0|A2/100001:0|B1/100001:0|B1/100002:10", 40.32, 10, 7.2)>
    <InlineData("txtNombre=CENTRAL", "B1/100001:0|B1/100002:10", 20.8, 10, 0)>
    <InlineData("txtNombre=SIN COMPRAS", "", 0, 0, 0)>
    Public Sub Por_factura_da_sus_renglones_con_ieps_y_los_totales_de_iva_ieps_e_isr_de_las_facturas(filtros As String, esperado As String, iva As Decimal, ieps As Decimal, isr As Decimal)
        Compras()
        Dim rd = Imprimir(14, filtros)
        Comprobar(rd, "cyrComprasPorFac", "aFac+aIns", "aIeps", esperado)
        Assert.Equal(iva, Math.Round(CDec(rd.ParameterValues("Iva")), 2))
        Assert.Equal(ieps, CDec(rd.ParameterValues("Ieps")))
        Assert.Equal(isr, CDec(rd.ParameterValues("Isr")))
        ' Adding chkIva=1 to the same filters switches the design to cyrComprasPorFac2.
        Assert.IsType(Of cyrComprasPorFac2)(Imprimir(14, filtros & ";chkIva=1"))
    End Sub

    ''' <summary>
    ''' Group 001 holds 100001 and 100002, so it gets 92 + 160 = 252; group 002 holds only the
    ''' flour, 200. The grand total 452 is 250 + 130 + 72, and rad12 reverses the row order.
    ''' </summary>
    <Theory>
    <InlineData(22, "", "cyrComPorGpo", "aGpo", "001:252|002:200")>
    <InlineData(22, "rad12=1", "cyrComPorGpo", "aGpo", "002:200|001:252")>
    <InlineData(23, "", "cyrComPorTip", "aTip", "1:252|2:200")>
    <InlineData(38, "", "cyrComPorIva", "aTiv", "0:200|1:252")>
    Public Sub Concentrado_por_grupo_clasificacion_y_tipo_de_iva_suma_el_subtotal_y_da_el_total(rep As Integer, filtros As String, diseño As String, clave As String, esperado As String)
        Compras()
        Dim rd = Imprimir(rep, filtros)
        Comprobar(rd, diseño, clave, "aTot", esperado)
        Assert.Equal(452D, CDec(rd.ParameterValues("Total")))
        Assert.Equal(Periodo, rd.ParameterValues("Filtros").ToString)
        ' The IVA summary (38) also gives each rate its iva: 0 for rate "0", and 14.72 + 25.6 =
        ' 40.32 for rate "1".
        If rep = 38 Then Assert.Equal({0D, 40.32D}, CType(rd.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CDec(r("aIva"))).ToArray)
    End Sub

    <Fact>
    Public Sub Por_grupo_con_impuestos_agrega_iva_ieps_y_porcentaje_de_cada_grupo()
        Compras()
        modDecTot = 0
        Dim rd = Imprimir(22, "chkImpuestos=1")
        ' Group percentages are subtotal over 452: 252 / 452 = 55.75 % and 200 / 452 = 44.25 %;
        ' 302.32 is 252 + 40.32 + 10.
        Comprobar(rd, "cyrComPorGpo2", "aGpo", "aSub aIva aIeps aTot aPor", "001:252:40.32:10:302.32:55.75|002:200:0:0:200:44.25")
        Assert.Equal(452D, CDec(rd.ParameterValues("Total")))
    End Sub

    ''' <summary>
    ''' On 10 Jan, type-1 purchases (50) fall in a2 and the type-2 flour (200) in a3; chkDet=1 gives
    ''' one row per invoice instead of per date.
    ''' </summary>
    <Theory>
    <InlineData("chkClaFec=1", "aFec", "20240110:0:50:200:0:0|20240115:0:130:0:0:0|20240120:0:72:0:0:0")>
    <InlineData("chkClaFec=1;chkDet=1", "aFac", "A1:0:50:200:0:0|B1:0:130:0:0:0|A2:0:72:0:0:0")>
    Public Sub Por_clasificacion_por_fecha_reparte_el_importe_por_tipo_de_insumo(filtros As String, clave As String, esperado As String)
        Compras()
        Dim rd = Imprimir(23, filtros)
        Comprobar(rd, "cyrComFecCla", clave, "a1 a2 a3 a4 a5", esperado)
        Assert.Equal("TIPO 1", rd.ParameterValues("T2"))
    End Sub

    ''' <summary>
    ''' In report 24, 100001 goes from its catalog cost 5 to A2's 6: a difference of 1, or 1 / 5 =
    ''' 20 %. Report 26 starts instead from B1's 7.5: −1.5, i.e. −20 %. chkRes=1;chkUpc=1 drops
    ''' 200001, whose cost did not change.
    ''' </summary>
    <Theory>
    <InlineData(24, "", "cyrCambiosEnCostos2", "100001:5:6:1:20|100002:1:1.2:0.2:20|200001:100:100:0:0")>
    <InlineData(24, "chkRes=1;chkUpc=1", "cyrCambiosEnCostos", "100001:5:6:1:20|100002:1:1.2:0.2:20")>
    <InlineData(24, "cmbTip=2", "cyrCambiosEnCostos2", "200001:100:100:0:0")>
    <InlineData(26, "", "cyrUltimoCambioEnCostos2", "100001:7.5:6:-1.5:-20|100002:1:1.2:0.2:20|200001:100:100:0:0")>
    <InlineData(26, "chkRes=1;chkUpc=1", "cyrUltimoCambioEnCostos", "100001:7.5:6:-1.5:-20|100002:1:1.2:0.2:20")>
    Public Sub Cambio_en_costos_compara_el_costo_anterior_con_el_nuevo_de_cada_insumo(rep As Integer, filtros As String, diseño As String, esperado As String)
        Compras()
        Comprobar(Imprimir(rep, filtros, 5), diseño, "aCve", "aPr1 aPr2 aDif aPor", esperado)
    End Sub

    <Fact>
    Public Sub Por_proveedor_especiales_reparten_por_almacen_y_por_grupos_de_la_factura()
        Compras()
        ' OpeRep maps column position 01 to warehouse 001 and 02 to 002, titled UNO and DOS.
        Ejecutar("INSERT INTO OpeRep (OpeRep_Pos, OpeRep_Alm, OpeRep_Tit) VALUES ('01', '001', 'UNO'), ('02', '002', 'DOS')")
        ' A 192-character string with a single "1" at position 92; the Finally block restores it
        ' to empty so other tests do not inherit it.
        modVecCom = StrDup(91, "0") & "1" & StrDup(100, "0")
        Try
            Dim rd = Imprimir(11, "chkEspGpoAlm=1")
            ' Group 001 in warehouse 001 is A1's 50 plus A2's 72 = 122, and in warehouse 002 B1's
            ' 130; position 03 has no warehouse mapped, so it stays 0.
            Comprobar(rd, "cyrComPorGpoAlm", "aIns", "Alm01 Alm02 Alm03 aTot", "001:122:130:0:252|002:200:0:0:200")
            Assert.Equal("DOS", rd.ParameterValues("T02"))
            ' B1's total here is 150.8, subtotal plus iva without its ieps of 10.
            Comprobar(Imprimir(11, "chkEspPrvDocGpo=1"), "cyrComprasPorPrv2", "aFac", "aSub aS01 aS05 aTot", "A1:250:0:250:258|A2:72:0:72:83.52|B1:130:0:130:150.8")
        Finally
            modVecCom = ""
        End Try
    End Sub

    ''' <summary>
    ''' Abierta por el menú (modStaRep = 1), su selector de grupos (clic derecho) devuelve el grupo buscado y queda como
    ''' filtro; el catálogo se imprime sólo desde Reportes > Catálogos.
    ''' </summary>
    <Fact>
    Public Sub Selector_de_grupo_abierto_desde_el_reporte_devuelve_el_grupo_elegido()
        Compras()
        modTip = 0 : modRep = 11
        Dim d As New Dialogos
        d.Al(Of frmCom_ConsultaGrupos)(Sub(p)
                                            p.txtBuscar.Text = "FERRE"
                                            p.AceptarToolStripButton.PerformClick()
                                        End Sub)
        Using f As New frmCom_ConsultarCompras
            ' Set inside the Using, after the form is created and before it is shown, as the menu
            ' does.
            modStaRep = 1
            d.Ejecutar(Sub()
                           f.Show()
                           ' The handler types "FERRE", which matches only FERRETERIA (001), and
                           ' accepts; both the global and the text box must then hold "001".
                           f.cmnuGpo.PerformClick()
                       End Sub)
            modStaRep = 0
            Assert.Equal({"001", "001"}, {modClaveGpo, f.txtGpo.Text})
        End Using
        Assert.Empty(d.Mensajes)
    End Sub

    <Theory>
    <InlineData(10, "")>
    <InlineData(11, "chkRes=1")>
    <InlineData(12, "chkRes=1")>
    <InlineData(13, "")>
    <InlineData(13, "chkRes=1")>
    <InlineData(14, "")>
    <InlineData(14, "chkRes=1")>
    <InlineData(20, "")>
    <InlineData(21, "")>
    <InlineData(22, "")>
    <InlineData(22, "chkImpuestos=1")>
    <InlineData(23, "")>
    <InlineData(23, "chkClaFec=1")>
    <InlineData(38, "")>
    Public Sub Periodo_sin_compras_da_el_reporte_vacio(rep As Integer, filtros As String)
        Compras()
        ' 12 Jan falls between purchase dates (10, 15 and 20), so no report gets rows; the
        ' trailing filters follow the dates after ";".
        Dim rd = Imprimir(rep, "dtpFechaIni=20240112;dtpFechaFin=20240112;" & filtros)
        Assert.Equal(0, CType(rd.DataSource, DataTable).Rows.Count)
    End Sub

    <Fact>
    Public Sub Un_dia_un_proveedor_sin_compras_y_las_entradas_quedan_fuera_de_las_compras()
        Compras()
        ' Entrada (tipo E) del mismo día: los procedimientos reciben @Tip1 = 'C' y @Tip2 vacío (NULL).
        Compra("E", "00002", "E1", "BODEGA CENTRAL", "002", #1/15/2024#, "0", 1.6D, 0D, 0D, 0D, {"100002", 10D, 1D, 1.6D})
        Comprobar(Imprimir(12, "dtpFechaIni=20240115;dtpFechaFin=20240115;chkRes=1"), "cyrComprasPorFecRes", "aFec", "aFac aSub aIva aIes aTot", "20240115:1:130:20.8:10:160.8")
        Comprobar(Imprimir(11, "txtNombre=SIN COMPRAS"), "cyrComprasPorPrv", "aFac", "aSub", "")
        Comprobar(Imprimir(14, "chkRes=1"), "cyrComprasPorFacRes", "aFac", "aSub aIva", "A1:250:8|A2:72:11.52|B1:130:20.8")
        Comprobar(Imprimir(22, "chkImpuestos=1"), "cyrComPorGpo2", "aGpo", "aSub aIva", "001:252:40.32|002:200:0")
        Comprobar(Imprimir(13, "chkRes=1;txtTip=1;txtIns=00002"), "cyrComprasPorInsRes", "aIns", "aCan aSub aIva", "100002:150:160:25.6")
    End Sub

End Class
