Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Órdenes de compra. Se capturan (frmCom_OrdenesDeCompra: OpeOco y OpeMoc), se consultan e
''' imprimen (frmCom_ConsultarOrdCom), se eligen y reciben en frmCom_Compras (sus renglones pendientes
''' por vwMoc), se modifican (frmCom_ManModOrdCom) y se borran (frmCom_ManBorOrdCom), como las abre el menú.
''' </summary>
Public Class OrdenesDeCompraTests

    ''' <summary>
    ''' Catálogos y tres órdenes de 2024: 000001 de ACEROS (10 tornillos con 4 surtidos, 5 tuercas),
    ''' 000002 de PINTURAS ya surtida y 000003 de ACEROS sin surtir. Devuelve la carpeta de los PDF
    ''' (modPathPdf; mPathOrdCom vacío, como antes de la primera orden).
    ''' </summary>
    Private Shared Function Sembrar() As String
        ' Every test starts from a freshly reset server, so the rows inserted below are the only
        ' orders and lines that the forms will see.
        Servidor.Reiniciar()
        ' Each order key joins the four-digit year and a six-digit number: '2024000003' is shown
        ' on the forms as 000003. Order 000001 is partly supplied (4 of 10 screws). Order 000002's
        ' only line is fully supplied (2 of 2). Order 000003 has nothing supplied.
        For Each orden In {
            "INSERT INTO OpeCiu (OpeCiu_Cve, OpeCiu_Ciu) VALUES ('001', 'CULIACAN')",
            "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Nom, OpePrv_Ciu) VALUES ('00001', 'ACEROS, S.A.', '001'), ('00002', 'PINTURAS DEL NORTE', '001')",
            "INSERT INTO OpeAlm (OpeAlm_Clave, OpeAlm_Desc) VALUES ('001', 'GENERAL'), ('002', 'BODEGA')",
            "INSERT INTO OpeIva (OpeIva_Clave, OpeIva_Por, OpeIva_Des) VALUES ('2', 16, 'IVA 16')",
            "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Tip, OpeIns_Iva, OpeIns_Pco) VALUES ('100001', 'TORNILLO', 'PZA', '1', '2', 1.5), ('100002', 'TUERCA', 'PZA', '1', '2', 0.5), ('200001', 'PINTURA', 'LT', '2', '2', 80)",
            "INSERT INTO OpeOco (OpeOco_Cve, OpeOco_Num, OpeOco_Fec, OpeOco_Tca, OpeOco_Mon, OpeOco_Sta, OpeOco_Sfa, OpeOco_Alm, OpeOco_Age, OpeOco_Req) VALUES " &
                "('2024000001', '00001', '20240115', 1, '0', '0', '1', '001', '', '0'), ('2024000002', '00002', '20240116', 1, '0', '0', '0', '002', '', '0'), ('2024000003', '00001', '20240117', 1, '0', '0', '1', '001', '', '0')",
            "INSERT INTO OpeMoc (OpeMoc_Cve, OpeMoc_Ins, OpeMoc_Can, OpeMoc_Sur, OpeMoc_Uni, OpeMoc_Iva, OpeMoc_Txt) VALUES " &
                "('2024000001', '100001', 10, 4, 1.5, 2.4, 'TORNILLO'), ('2024000001', '100002', 5, 0, 0.5, 0.4, 'TUERCA'), ('2024000002', '200001', 2, 2, 80, 25.6, 'PINTURA'), ('2024000003', '100002', 20, 0, 0.5, 1.6, 'TUERCA')"}
            Servidor.Ejecutar("BDOpe", orden)
        Next
        ' A new GUID-named folder under the temp directory keeps one run's PDFs from mixing with
        ' another's, so the single-file search in the first test stays unambiguous.
        Dim carpeta = Path.Combine(Path.GetTempPath(), "ordcom-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(carpeta)
        ' The PDF root sits inside the test folder. This lets the first test find the generated
        ' file by searching that folder recursively.
        modPathPdf = Path.Combine(carpeta, "Pdf") : mPathOrdCom = ""
        ' These are shared module globals that the forms read. The options vector is nine
        ' characters with only position 9 set. modAge reappears in the saved header as OpeOco_Age,
        ' which the first test checks.
        modVecCom = StrDup(8, "0") & "1" : modForFac = "1" : modAlmCom = "" : modAge = "001" : modTca = 1
        Return carpeta
    End Function

    Private Shared Function Leer(sql As String, ParamArray valores() As Object) As DataTable
        Return Servidor.Leer("BDOpe", sql, valores)
    End Function

    ''' <summary>
    ''' Each line becomes one space-joined string. The order follows OpeMoc_Con, so asserts can
    ''' compare the lines as an ordered array.
    ''' </summary>
    Private Shared Function Renglones(cve As String) As String()
        ' Decimals are formatted with "0.##" and everything else is trimmed. For example, a unit
        ' price of 1.50 prints as "1.5" and VAT of 0.720 prints as "0.72", so expected strings
        ' don't depend on column scale or padding.
        Return Leer("SELECT OpeMoc_Ins, OpeMoc_Can, OpeMoc_Sur, OpeMoc_Uni, OpeMoc_Iva FROM OpeMoc WHERE OpeMoc_Cve = @p0 ORDER BY OpeMoc_Con", cve).
            Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.##"), v.ToString.Trim)))).ToArray()
    End Function

    ''' <summary>
    ''' The log lives in the separate BDSeg database. Each entry is rendered as its type letter
    ''' followed by the action text.
    ''' </summary>
    Private Shared Function Bitacora() As String()
        Return Servidor.Leer("BDSeg", "SELECT SegBitacora_Tip, SegBitacora_Act FROM SegBitacora ORDER BY SegBitacora_Con").
            Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString).ToArray()
    End Function

    ''' <summary>
    ''' The description is cleared so the form supplies its own. The unit price may be left blank,
    ''' as the first test does for the screw line.
    ''' </summary>
    Private Shared Sub Renglon(f As frmCom_OrdenesDeCompra, ins As String, can As String, uni As String)
        f.txtIns.Text = ins : f.txtCan.Text = can : f.txtUni.Text = uni : f.txtTxt.Text = ""
        f.btnAgregar.PerformClick()
    End Sub

    ''' <summary>Pone en el renglón actual de la lista la orden de clave cve.</summary>
    Private Shared Sub Elegir(grd As DataGridView, cve As String)
        ' First throws if the key is not in the grid, which fails the test immediately. Setting
        ' CurrentCell makes this row the one that the Aceptar, Orden and Quitar buttons act on.
        Dim fila = grd.Rows.Cast(Of DataGridViewRow).First(Function(r) CType(r.DataBoundItem, DataRowView)("aCve").ToString = cve)
        grd.CurrentCell = fila.Cells(0)
    End Sub

    Private Shared Function Claves(grd As DataGridView) As String()
        Return grd.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.DataBoundItem, DataRowView)("aCve").ToString).ToArray()
    End Function

    <Fact>
    Public Sub Alta_graba_la_orden_con_el_siguiente_numero_del_ano_y_la_imprime_con_su_pdf()
        Dim carpeta = Sembrar()
        Dim rep As ReportDocument = Nothing
        Dim d As New Dialogos
        ' The report is captured when the report viewer form appears, so it can be inspected after
        ' the form is gone.
        d.Al(Of frmCom_ImpReportes)(Sub(r) rep = CType(r.CrystalReportViewer1.ReportSource, ReportDocument))
        Using f As New frmCom_OrdenesDeCompra
            d.Ejecutar(Sub()
                           f.Show()
                           ' The seed holds orders 000001 to 000003, so a new order proposes
                           ' 000004.
                           Assert.Equal("000004", f.txtOc.Text)
                           f.txtPrv.Text = "00002" : f.txtAlm.Text = "002"
                           Renglon(f, "100001", "3", "")
                           Renglon(f, "200001", "2", "75")
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            ' After saving, the form is already proposing the next number.
            Assert.Equal("000005", f.txtOc.Text)
        End Using
        Dim oco = Leer("SELECT OpeOco_Num, OpeOco_Alm, OpeOco_Mon, OpeOco_Sta, OpeOco_Sfa, OpeOco_Req, OpeOco_Age FROM OpeOco WHERE OpeOco_Cve = '2024000004'").Rows(0)
        Assert.Equal({"00002", "002", "0", "0", "1", "0", "001"}, oco.ItemArray.Select(Function(v) v.ToString.Trim).ToArray())
        ' VAT is quantity × price × 16%. For example, 3 × 1.5 × 0.16 = 0.72 and 2 × 75 × 0.16 =
        ' 24. Supplied starts at 0.
        Assert.Equal({"100001 3 0 1.5 0.72", "200001 2 0 75 24"}, Renglones("2024000004"))
        ' Only the action letter, the order number and the supplier are checked. The text between
        ' the commas is left unmatched.
        Assert.Single(Bitacora(), Function(b) b.StartsWith("A Alta: Orden de compra, 000004, ") And b.EndsWith(", 00002 PINTURAS DEL NORTE"))

        Assert.EndsWith("OrdenDeCompra1.rpt", rep.FileName)
        ' The printed source holds one row per order line, and each row repeats the header key.
        ' Two lines give two rows.
        Assert.Equal({"2024000004", "2024000004"}, rep.DataSource.Rows.Cast(Of DataRow).Select(Function(r) r("aCve").ToString).ToArray())
        ' A first print passes an empty Reimpresion parameter. The reprint in the next test passes
        ' "R".
        Assert.Equal("", rep.ParameterValues("Reimpresion"))
        ' Backslashes are normalized so the expected path built with Path.Combine matches on any
        ' platform.
        Dim pdf = Directory.GetFiles(carpeta, "*.pdf", SearchOption.AllDirectories).Single().Replace("\", Path.DirectorySeparatorChar)
        Assert.EndsWith(Path.Combine("Pdf", "OrdenesDeCompra", Today.Year.ToString, "000004 " & Today.ToString("yyyyMMdd") & " PINTURAS DEL NORTE.pdf"), pdf)
        Assert.Equal({"Orden de compra: Orden de compra 000004 grabada." & vbCr & "¿Desea imprimirla?"}, d.Mensajes)
    End Sub

    <Fact>
    Public Sub Consulta_del_menu_imprime_la_lista_del_proveedor_y_reimprime_la_orden_elegida()
        Sembrar()
        Dim reportes As New List(Of ReportDocument)
        Dim d As New Dialogos
        d.Al(Of frmCom_ImpReportes)(Sub(r) reportes.Add(CType(r.CrystalReportViewer1.ReportSource, ReportDocument)))
        ' These shared globals put the consult form in menu mode. They must be restored afterwards
        ' because other tests read them.
        modRep = 0 : modTip = 0 : modStaRep = 1
        Using f As New frmCom_ConsultarOrdCom
            d.Ejecutar(Sub()
                           f.Show()
                           Assert.False(f.btnAceptar.Visible)
                           ' The menu list shows all three orders, newest key first.
                           Assert.Equal({"2024000003", "2024000002", "2024000001"}, Claves(f.grdOco))
                           f.txtNombre.Text = "aceros"
                           ' Filtering by supplier name ignores case: "aceros" matches "ACEROS,
                           ' S.A.".
                           Assert.Equal({"2024000003", "2024000001"}, Claves(f.grdOco))
                           f.btnImprimir.PerformClick()
                           Elegir(f.grdOco, "2024000001")
                           f.btnOrden.PerformClick()
                       End Sub)
        End Using
        modStaRep = 0
        Assert.Equal(2, reportes.Count)
        ' The list report has one row per line of the filtered orders: two for 000001 and one for
        ' 000003, in ascending key order.
        Assert.Equal({"2024000001 100001", "2024000001 100002", "2024000003 100002"},
                     reportes(0).DataSource.Rows.Cast(Of DataRow).Select(Function(r) r("aCve").ToString & " " & r("aIns").ToString).ToArray())
        Assert.Equal("Proveedor: aceros", reportes(0).ParameterValues("Filtros"))
        Assert.EndsWith("OrdenDeCompra1.rpt", reportes(1).FileName)
        Assert.Equal(2, reportes(1).DataSource.Rows.Count)
        Assert.Equal("R", reportes(1).ParameterValues("Reimpresion"))
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Selector_de_compras_deja_en_modClave_una_orden_pendiente_cuyos_renglones_por_surtir_lee_vwMoc()
        Sembrar()
        Dim vistas As String() = Nothing
        Dim d As New Dialogos
        ' The handler runs when the selector opens modally. It records the listed keys and then
        ' accepts order 000001.
        d.Al(Of frmCom_ConsultarOrdCom)(Sub(p)
                                            vistas = Claves(p.grdOco)
                                            Elegir(p.grdOco, "2024000001")
                                            p.btnAceptar.PerformClick()
                                        End Sub)
        ' Como frmCom_Compras.MenuItem9_Click: modStaRep queda como lo dejó la consulta del menú.
        modStaRep = 1 : modTip = 0 : modFac = 1 : modAut = 0
        d.Ejecutar(Sub()
                       Using p As New frmCom_ConsultarOrdCom
                           p.ShowDialog()
                       End Using
                   End Sub)
        ' The globals changed above are restored for the tests that follow.
        modAut = 1 : modFac = 0 : modStaRep = 0
        ' Order 2024000002 is absent in this mode. Its only line is fully supplied.
        Assert.Equal({"2024000003", "2024000001"}, vistas)
        Assert.Equal("2024000001", modClave)
        ' Proceso_CargarOrdenDeCompra: encabezado del primer renglón; Registra_Cdx: aCan - aSur si queda algo.
        Dim moc = Leer("SELECT * FROM vwMoc WHERE aCve = @p0", modClave).Rows.Cast(Of DataRow)
        Assert.Equal({"00001", "001", "0"}, {"aNum", "aAlm", "aMon"}.Select(Function(c) moc.First()(c).ToString.Trim).ToArray())
        ' The pending quantity is aCan − aSur. Screws are 10 − 4 = 6 and nuts are 5 − 0 = 5. Lines
        ' with nothing left are filtered out.
        Assert.Equal({"100001 6 PZA", "100002 5 PZA"}, moc.Where(Function(r) r("aCan") - r("aSur") > 0).
                     Select(Function(r) r("aIns").ToString & " " & CDec(r("aCan") - r("aSur")).ToString("0.##") & " " & r("aUco").ToString).ToArray())
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Modificacion_busca_la_orden_y_reescribe_encabezado_y_renglones_conservando_lo_surtido()
        Sembrar()
        Dim vistas As String() = Nothing
        ' Respuesta sets the answer the dialog helper gives to questions. Only the save
        ' confirmation is recorded here.
        Dim d As New Dialogos With {.Respuesta = DialogResult.No}
        d.Al(Of frmCom_ConsultarOrdCom)(Sub(p)
                                            vistas = Claves(p.grdOco)
                                            Elegir(p.grdOco, "2024000001")
                                            p.btnAceptar.PerformClick()
                                        End Sub)
        Using f As New frmCom_ManModOrdCom
            d.Ejecutar(Sub()
                           f.Show()
                           ' Saving stays disabled until an order has been loaded through Buscar.
                           Assert.False(f.GuardarToolStripButton.Enabled)
                           ' Buscar opens the selector handled above. In this mode the selector
                           ' lists all three orders, including the fully supplied one.
                           f.BuscarToolStripButton.PerformClick()
                           Assert.Equal({"000001", "00001", "001", "4"}, {f.txtOc.Text, f.txtPrv.Text, f.txtAlm.Text, CDec(CType(f.grdMoc.Rows(0).DataBoundItem, DataRowView)("aSur")).ToString("0")})
                           f.txtAlm.Text = "002"
                           ' Adding the screw again with quantity 12 rewrites that line. Its
                           ' supplied 4 survives, giving "100001 12 4 1.5 2.88", where 12 × 1.5 ×
                           ' 0.16 = 2.88.
                           Renglon(f, "100001", "12", "1.5")
                           f.grdMoc.CurrentCell = f.grdMoc.Rows(1).Cells(0)
                           ' Row 1 is the nut line, so only the screw and the newly added paint
                           ' remain.
                           f.btnQuitar.PerformClick()
                           Renglon(f, "200001", "1", "80")
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.Equal({"2024000003", "2024000002", "2024000001"}, vistas)
        ' The warehouse changes to 002, while OpeOco_Sfa keeps its seeded "1".
        Assert.Equal({"002", "1"}, Leer("SELECT OpeOco_Alm, OpeOco_Sfa FROM OpeOco WHERE OpeOco_Cve = '2024000001'").Rows(0).ItemArray.Select(Function(v) v.ToString).ToArray())
        Assert.Equal({"100001 12 4 1.5 2.88", "200001 1 0 80 12.8"}, Renglones("2024000001"))
        Assert.Single(Bitacora(), Function(b) b.StartsWith("M Modificación: Orden de compra, 000001, ") And b.EndsWith(", 00001 ACEROS, S.A."))
        Assert.StartsWith("Orden de compra: Orden de compra 000001 grabada.", Assert.Single(d.Mensajes))
    End Sub

    <Fact>
    Public Sub Baja_borra_la_orden_con_sus_renglones_y_la_deja_en_la_bitacora()
        Sembrar()
        Dim d As New Dialogos
        Using f As New frmCom_ManBorOrdCom
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtOc.Text = "3"
                           ' The private KeyDown handler is invoked directly to simulate pressing
                           ' Enter. "3" is looked up as order 000003.
                           Privado.Llamar(f, "txtOc_KeyDown", f.txtOc, New KeyEventArgs(Keys.Enter))
                           Assert.Equal("00001 ACEROS, S.A.", f.lblPrv.Text)
                           f.BorrarToolStripButton.PerformClick()
                       End Sub)
            ' After deleting, the button is disabled until another order is loaded.
            Assert.False(f.BorrarToolStripButton.Enabled)
        End Using
        Assert.Equal({"2024000001", "2024000002"}, Leer("SELECT OpeOco_Cve FROM OpeOco ORDER BY OpeOco_Cve").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray())
        Assert.Empty(Renglones("2024000003"))
        ' The three remaining lines belong to orders 000001 (two) and 000002 (one).
        Assert.Equal(3, Leer("SELECT * FROM OpeMoc").Rows.Count)
        Assert.Single(Bitacora(), Function(b) b.StartsWith("B Baja: Orden de compra, 000003, "))
        Assert.StartsWith("Confirmar...: Desea borrar la orden de compra 000003 de 2024", Assert.Single(d.Mensajes))
    End Sub

    <Fact>
    Public Sub Alta_rechaza_proveedor_almacen_insumo_o_cantidad_que_faltan_y_la_orden_sin_renglones()
        Sembrar()
        Dim d As New Dialogos
        Using f As New frmCom_OrdenesDeCompra
            d.Ejecutar(Sub()
                           f.Show()
                           ' Each save attempt fails on the first missing field in turn: supplier,
                           ' then warehouse, then lines. The empty supplier code leaves a trailing
                           ' space in the message.
                           f.GuardarToolStripButton.PerformClick()
                           f.txtPrv.Text = "00001"
                           f.GuardarToolStripButton.PerformClick()
                           f.txtAlm.Text = "001"
                           f.GuardarToolStripButton.PerformClick()
                           ' An unknown item and a blank quantity are each rejected, so the grid
                           ' stays empty.
                           Renglon(f, "100009", "1", "1")
                           Renglon(f, "100001", "", "1")
                       End Sub)
            Assert.Equal(0, f.grdMoc.Rows.Count)
        End Using
        Assert.Equal({"Status: No existe el proveedor ", "Status: No existe el almacén ", "Status: La orden no tiene renglones.",
                      "Status: No existe el insumo 100009", "Status: Indique la cantidad."}, d.Mensajes)
        Assert.Equal(3, Leer("SELECT * FROM OpeOco").Rows.Count)
    End Sub

    <Fact>
    Public Sub Baja_rechaza_orden_surtida_inexistente_o_no_confirmada_y_el_selector_cerrado_sin_elegir_no_carga_ninguna()
        Sembrar()
        Dim d As New Dialogos With {.Respuesta = DialogResult.No}
        ' The selector is closed without choosing an order.
        d.Al(Of frmCom_ConsultarOrdCom)(Sub(p) p.btnSalir.PerformClick())
        Using f As New frmCom_ManBorOrdCom
            d.Ejecutar(Sub()
                           f.Show()
                           ' "X" shows that cancelling clears modClave rather than leaving an
                           ' older key behind.
                           modClave = "X"
                           f.BuscarToolStripButton.PerformClick()
                           Assert.Equal("", modClave)
                           Assert.Equal("", f.txtOc.Text)
                           Assert.False(f.BorrarToolStripButton.Enabled)
                           ' Order 1 is partly supplied and refused, order 9 does not exist, and
                           ' order 3 asks for confirmation and gets No. Nothing is deleted, so the
                           ' counts stay 3 and 4.
                           For Each oc In {"1", "9", "3"}
                               f.txtOc.Text = oc
                               Privado.Llamar(f, "txtOc_KeyDown", f.txtOc, New KeyEventArgs(Keys.Enter))
                               f.BorrarToolStripButton.PerformClick()
                           Next
                       End Sub)
        End Using
        Assert.Equal(3, Leer("SELECT * FROM OpeOco").Rows.Count)
        Assert.Equal(4, Leer("SELECT * FROM OpeMoc").Rows.Count)
        Assert.Equal(3, d.Mensajes.Count)
        Assert.StartsWith("Proceso no autorizado...: No se permite borrar la orden de compra 000001", d.Mensajes(0))
        Assert.Equal("Status: No existe la orden de compra 000009 de 2024.", d.Mensajes(1))
        Assert.StartsWith("Confirmar...: Desea borrar la orden de compra 000003 de 2024", d.Mensajes(2))
    End Sub

End Class
