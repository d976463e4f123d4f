Imports System.Globalization
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Altas > Compras (frmCom_Compras), abierta como la abre el menú: se captura la factura
''' (encabezado, renglones por tipo y clave de insumo), se calculan sus totales y su póliza, se graba
''' (OpeDoc, OpeMov, OpeMov2, costo en OpeIns, póliza en BDCnt, documento en BDCxp, bitácora), se
''' reciben órdenes, remisiones y agrupaciones, se importan facturas de otra base y se imprime.
''' </summary>
Public Class ComprasTests

    ''' <summary>
    ''' The folio fiscal is expected in OpeDoc, in CntPol, and on the 2100 line of CntCdx only. That
    ''' line's account is the only one seeded with CntCat_ReqUuid 'S'.
    ''' </summary>
    Private Const Folio As String = "11111111-2222-3333-4444-555555555555"
    ''' <summary>
    ''' The accounting base every test reads. The payables base BDCxp_000999_2024 follows the same
    ''' naming.
    ''' </summary>
    Private Const Cnt As String = "BDCnt_000999_2024"

    ''' <summary>
    ''' Almacén 001 (cuenta 1150), iva 1 (16 %), ieps 01 (8 %), proveedores 00001 (pesos, 30 días de
    ''' crédito) y 00002 (dólares, complementaria 2110), insumos 100001 TORNILLO (ieps 01), 100002
    ''' TUERCA y el de comentarios 099999; las cuentas en BDCnt y Module1 como lo dejan Leer_Parametros
    ''' y la entrada: interfase contable (10) y de cuentas por pagar (59), crédito, iva y retenciones
    ''' capturables (71), tipo de factura (96).
    ''' </summary>
    Private Shared Sub Sembrar(ParamArray posiciones() As Integer)
        Servidor.Reiniciar()
        For Each orden In {
            "INSERT INTO OpeAlm (OpeAlm_Clave, OpeAlm_Desc, OpeAlm_Cta, OpeAlm_CtaNom) VALUES ('001', 'ALMACEN GENERAL', '1150', 'INVENTARIOS')",
            "INSERT INTO OpeIva (OpeIva_Clave, OpeIva_Por, OpeIva_Dot, OpeIva_Des) VALUES ('1', 16, '0', 'IVA 16')",
            "INSERT INTO OpeIesp (OpeIesp_Cve, OpeIesp_Por, OpeIesp_Des) VALUES ('01', 8, 'IEPS 8')",
            "INSERT INTO OpeCiu (OpeCiu_Cve, OpeCiu_Ciu, OpeCiu_Edo) VALUES ('001', 'TOLUCA', 'MEXICO')",
            "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Rfc, OpePrv_Nom, OpePrv_Dom, OpePrv_Ciu, OpePrv_TipTer, OpePrv_Cta, OpePrv_CtaNom, OpePrv_Cta2, OpePrv_CtaNom2, OpePrv_Dia, OpePrv_LimCre) VALUES " &
                "('00001', 'AAA010101AAA', 'PROVEEDOR UNO', 'CALLE 1', '001', '04', '2100', 'PROVEEDORES', NULL, NULL, 30, 5000), " &
                "('00002', 'BBB010101BBB', 'IMPORTADORA', 'CALLE 2', '001', '04', '2100', 'PROVEEDORES', '2110', 'PROVEEDORES DLS', 0, 0)",
            "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Pco, OpeIns_Tip, OpeIns_Iva, OpeIns_Emp, OpeIns_Ies) VALUES " &
                "('100001', 'TORNILLO', 'PZA', 10, '1', '1', 1, '01'), ('100002', 'TUERCA', 'PZA', 5, '1', '1', 1, NULL), ('099999', 'COMENTARIO', '', 0, '0', '1', 1, NULL)"}
            ' Each statement runs on its own, in order, against BDOpe.
            Servidor.Ejecutar("BDOpe", orden)
        Next
        Servidor.Ejecutar(Cnt, "INSERT INTO CntTipPol (CntTipPol_Clave, CntTipPol_Des) VALUES ('PC', 'POLIZA DE COMPRAS')")
        ' Only 2100 requires a UUID; the other accounts are marked 'N'.
        Servidor.Ejecutar(Cnt, "INSERT INTO CntCat (CntCat_Clave, CntCat_Nom, CntCat_ReqUuid) VALUES ('1150', 'INVENTARIOS', 'N'), ('1180', 'IVA ACREDITABLE', 'N'), " &
                          "('1190', 'IEPS', 'N'), ('2100', 'PROVEEDORES', 'S'), ('2110', 'PROVEEDORES DLS', 'N'), ('2130', 'ISR RETENIDO', 'N'), ('2140', 'IVA RETENIDO', 'N')")
        ' Builds a 250-character vector of "0" and sets to "1" each listed position plus those
        ' passed in. Positions are counted from 1, so position 2 is vec(1).
        Dim vec = StrDup(250, "0").ToCharArray
        For Each p In {2, 5, 6, 7, 8, 10, 59, 71, 96}.Concat(posiciones) : vec(p - 1) = "1"c : Next
        modVecCom = New String(vec)
        ' These module variables are set directly instead of through the parameter and login
        ' screens. The form reads them for the default almacén (001), exchange rate 1, policy type
        ' PC and the comment insumo 099999.
        modAlmCom = "001" : modTca = 1 : modTipo = "PC" : modCnx = "0" : modAdu = "" : modComent = "099999" : modAlmRem = "001"
        modCtaIva = "1180" : modNomCtaIva = "IVA ACREDITABLE" : modCtaIvaF = "1180" : modCtaComPrv = "" : modCtaFle = ""
        mCtaIeps = "1190" : mNomCtaIeps = "IEPS" : mCtaIsrRetC = "2130" : mNomCtaIsrRetC = "ISR RETENIDO" : mCtaIvaRetC = "2140" : mNomCtaIvaRetC = "IVA RETENIDO"
        ' Retention rates used in the dollar test: 10 % ISR and 10.6667 % IVA, so 2.00 gives 0.20
        ' and 0.21.
        mdecPorRetIsr = 10 : mdecPorRetIva = 10.6667D
        ' Twelve month flags, all "0". The rejection test sets the first one to "1" to block its
        ' January invoice.
        mMesAud = StrDup(12, "0") : modVecAud = StrDup(12, "0") : modStaRep = 0 : modNombreEmpresa = "EMPRESA"
    End Sub

    Private Shared Sub Enter(f As frmCom_Compras, manejador As String, caja As Control)
        ' Same mechanism as the catalog tests, but the handler is named by the caller, since each
        ' field of this form has its own KeyDown handler.
        Privado.Llamar(f, manejador, caja, New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>Fecha de enero, folio fiscal, factura y proveedor, en el orden en que se capturan.</summary>
    Private Shared Sub Encabezado(f As frmCom_Compras, fac As String, prv As String)
        ' The proveedor is assigned last. The rejection test shows that the duplicate check on
        ' invoice and proveedor runs when it is set.
        f.dtpFec.Value = #1/15/2024# : f.txtUuid.Text = Folio : f.txtFac.Text = fac : f.txtPrv.Text = prv
    End Sub

    ''' <summary>Tipo y clave del insumo, Enter en la cantidad y Enter en el unitario.</summary>
    Private Shared Sub Renglon(f As frmCom_Compras, ins As String, can As String, uni As String)
        ' "100001" is split into type "1" and key "00001"; the grid shows the whole "100001".
        f.txtTipIns.Text = Left(ins, 1) : f.txtIns.Text = Mid(ins, 2)
        f.txtCan.Text = can : Enter(f, "txtCan_KeyDown", f.txtCan)
        ' The row is expected in grdCdx after the Enter on the unit price. An Enter on a zero
        ' quantity stops before that step.
        f.txtUni.Text = uni : Enter(f, "txtUni_KeyDown", f.txtUni)
    End Sub

    Private Shared Function Texto(v As Object) As String
        ' Decimals lose trailing zeros and use the invariant culture, so 207.00 reads "207" and
        ' 14.40 reads "14.4". Dates read yyyyMMdd, DBNull reads "-", and anything else is trimmed
        ' text.
        If TypeOf v Is Decimal Then Return CDec(v).ToString("0.####", CultureInfo.InvariantCulture)
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyyMMdd")
        Return If(IsDBNull(v), "-", v.ToString.Trim)
    End Function

    Private Shared Function Filas(tabla As IEnumerable(Of DataRow)) As String()
        Return tabla.Select(Function(r) String.Join(" ", r.ItemArray.Select(AddressOf Texto))).ToArray()
    End Function

    Private Shared Function Leer(bd As String, sql As String) As String()
        Return Filas(Servidor.Leer(bd, sql).Rows.Cast(Of DataRow))
    End Function

    ''' <summary>Renglones de una rejilla de la forma (grdCdx o grdCdx2) con las columnas indicadas.</summary>
    Private Shared Function Rejilla(grd As DataGrid, ParamArray columnas() As String) As String()
        ' Requires the grid's DataSource to be a DataView; any other source makes the cast throw.
        ' Each row becomes the requested columns, formatted by Texto and joined by spaces.
        Return CType(grd.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) String.Join(" ", columnas.Select(Function(c) Texto(r(c))))).ToArray()
    End Function

    Private Shared Function Bitacora() As String()
        ' Ordered by SegBitacora_Con, so entries read in the order they were written.
        Return Leer("BDSeg", "SELECT SegBitacora_Tip, SegBitacora_Act FROM SegBitacora ORDER BY SegBitacora_Con")
    End Function

    <Fact>
    Public Sub Factura_a_credito_con_descuento_e_ieps_se_graba_con_su_poliza_su_documento_por_pagar_y_la_bitacora()
        Sembrar()
        Dim d As New Dialogos, poliza As String() = Nothing
        Using f As New frmCom_Compras
            d.Ejecutar(Sub()
                           f.Show()
                           Assert.True(f.chkCre.Checked)
                           Encabezado(f, "A-100", "00001")
                           ' A 10 % discount entered before the rows applies to each unit price:
                           ' 100 becomes 90 and 10 becomes 9.
                           f.txtDsc.Text = "10" : Enter(f, "txtDsc_KeyDown", f.txtDsc)
                           Renglon(f, "100001", "2", "100")
                           Renglon(f, "100002", "3", "10")
                           ' The IEPS is typed by hand: 14.40 is 8 % of the 180 of TORNILLO, the
                           ' only insumo with IEPS 01.
                           f.txtIeps.Text = "14.40" : Enter(f, "txtIeps_KeyDown", f.txtIeps)
                           Assert.Equal({"100001 2 90 180", "100002 3 9 27"}, Rejilla(f.grdCdx, "aIns", "aCan", "aUni", "aExt"))
                           ' Subtotal 180 + 27 = 207, iva 16 % of 207 = 33.12, total 207 + 33.12 +
                           ' 14.40 = 254.52.
                           Assert.Equal({"207.00", "33.12", "14.40", "254.52"}, {f.lblSub.Text, f.txtIva.Text, f.txtIeps.Text, f.lblTot.Text})
                           ' The policy is read before saving, because saving clears the grids, as
                           ' the next assertion shows.
                           poliza = Rejilla(f.grdCdx2, "aCta", "aDeb", "aHab")
                           f.GuardarToolStripButton.PerformClick()
                           Assert.Equal({"", "", "0"}, {f.txtFac.Text, f.txtPrv.Text, CType(f.grdCdx.DataSource, DataView).Count.ToString})
                       End Sub)
        End Using
        Assert.Empty(d.Mensajes)
        ' Debits 207 + 33.12 + 14.4 equal the 254.52 credited to the proveedor account 2100.
        Assert.Equal({"1150 207 0", "1180 33.12 0", "1190 14.4 0", "2100 0 254.52"}, poliza)
        Assert.Equal({"000001A-100 C 00001 A-100 PROVEEDOR UNO 001 20240115 1 14.4 16 33.12 0 1 PC01000001 1 207 0 0 0 " & Folio},
                     Leer("BDOpe", "SELECT OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Alo, OpeDoc_Fec, OpeDoc_Tca, OpeDoc_Ies, OpeDoc_Piv, " &
                          "OpeDoc_Iva, OpeDoc_Mon, OpeDoc_Tiv, OpeDoc_Pol, OpeDoc_Cc, OpeDoc_SubTot, OpeDoc_RetIsr, OpeDoc_RetIva, OpeDoc_TipFac, OpeDoc_Uuid FROM OpeDoc"))
        ' OpeMov_Cto holds the discounted unit price, and each row's iva is 16 % of its amount:
        ' 180 gives 28.8 and 27 gives 4.32, which add up to 33.12.
        Assert.Equal({"100001 2 90 90 28.8 TORNILLO", "100002 3 9 9 4.32 TUERCA"},
                     Leer("BDOpe", "SELECT OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Cto, OpeMov_Iva, OpeMov_Txt FROM OpeMov ORDER BY OpeMov_Con"))
        ' Only TORNILLO gets an OpeMov2 row, carrying the invoice's IEPS.
        Assert.Equal({"100001 14.4 20240115"}, Leer("BDOpe", "SELECT OpeMov2_Ins, OpeMov2_Ieps, OpeMov2_Fec FROM OpeMov2 WHERE OpeMov2_Cve = '000001A-100'"))
        ' Each insumo's last cost becomes the discounted unit price (10 becomes 90, 5 becomes 9),
        ' dated with the invoice.
        Assert.Equal({"100001 90 20240115", "100002 9 20240115"}, Leer("BDOpe", "SELECT OpeIns_Cve, OpeIns_Pco, OpeIns_Fec FROM OpeIns WHERE OpeIns_Cve LIKE '1%' ORDER BY OpeIns_Cve"))
        ' Como la leen las consultas y reportes de compras.
        Assert.Equal({"A-100 ALMACEN GENERAL 207 33.12 14.4 PC01000001"}, Leer("BDOpe", "SELECT aFac, aNalm, aSubTot, aIva, aIes, aPol FROM vwDoc WHERE aCve = '000001A-100'"))
        Assert.Equal({"100001 180", "100002 27"}, Leer("BDOpe", "SELECT aIns, aExt FROM vwMov WHERE aCve = '000001A-100' ORDER BY aIns"))
        Assert.Equal({"PC01000001 PC 000001 20240115 COM " & Folio}, Leer(Cnt, "SELECT CntPol_Clave, CntPol_Tip, CntPol_Fol, CntPol_Fec, CntPol_Ori, CntPol_Uuid FROM CntPol"))
        Assert.Equal({"1150 207 0 -", "1180 33.12 0 -", "1190 14.4 0 -", "2100 0 254.52 " & Folio},
                     Leer(Cnt, "SELECT CntCdx_Cta, CntCdx_Deb, CntCdx_Hab, CntCdx_Uuid FROM CntCdx WHERE CntCdx_Clave = 'PC01000001' ORDER BY CntCdx_Con"))
        ' The due date 20240214 is the invoice date 20240115 plus the proveedor's 30 days of
        ' credit. The key equals proveedor, invoice and CxpDoc_Num joined: 00001 + A-100 + 01.
        Assert.Equal({"00001A-10001 A-100 01 00001 254.52 20240115 20240214 PC01000001"},
                     Leer("BDCxp_000999_2024", "SELECT CxpDoc_Cve, CxpDoc_Doc, CxpDoc_Num, CxpDoc_Prv, CxpDoc_Imp, CxpDoc_Fec, CxpDoc_Ven, CxpDoc_Pol FROM CxpDoc"))
        Assert.Equal({"00001A-10001 0 0 254.52 20240214"}, Leer("BDCxp_000999_2024", "SELECT CxpCdx_Cve, CxpCdx_Nat, CxpCdx_Deb, CxpCdx_Hab, CxpCdx_Ven FROM CxpCdx"))
        Assert.Single(Bitacora(), Function(b) b.StartsWith("A Alta: Compra A-100, ") And b.EndsWith(", 00001 PROVEEDOR UNO, póliza PC01000001"))
    End Sub

    ''' <summary>Con unitario con impuestos, un descuento en porcentaje se aplica a la base sin iva: 116 con 10 % da 90.</summary>
    <Fact>
    Public Sub Unitario_con_impuestos_y_descuento_en_porcentaje_da_la_base_descontada()
        Sembrar(3)
        Dim d As New Dialogos
        Using f As New frmCom_Compras
            d.Ejecutar(Sub()
                           f.Show()
                           Encabezado(f, "A-101", "00001")
                           ' With chkSinTax checked, the unit 116 is taken as including 16 % iva:
                           ' 116 / 1.16 = 100, minus 10 % = 90, times 2 = 180.
                           f.chkSinTax.Checked = True
                           f.txtDsc.Text = "10" : Enter(f, "txtDsc_KeyDown", f.txtDsc)
                           Renglon(f, "100002", "2", "116")
                           Assert.Equal({"100002 2 90 180"}, Rejilla(f.grdCdx, "aIns", "aCan", "aUni", "aExt"))
                       End Sub)
        End Using
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Rechaza_factura_repetida_proveedor_o_almacen_inexistente_cantidad_en_cero_mes_auditado_y_poliza_con_cuenta_inexistente()
        Sembrar()
        ' An invoice B-1 already recorded for proveedor 00001 makes the first header a duplicate.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Alo) VALUES ('000001B-1', 'C', '00001', 'B-1', '001')")
        Dim d As New Dialogos
        Using f As New frmCom_Compras
            d.Ejecutar(Sub()
                           f.Show()
                           Encabezado(f, "B-1", "00001")
                           ' The duplicate clears both invoice and proveedor and raises the first
                           ' of the three expected messages.
                           Assert.Equal({"", ""}, {f.txtFac.Text, f.txtPrv.Text})
                           Encabezado(f, "B-2", "00009")
                           ' An unknown proveedor or almacén is reported only through the
                           ' ErrorProvider and adds no message.
                           Assert.Equal("No existe el proveedor", f.ErrorProv.GetError(f.txtPrv))
                           f.txtAlm.Text = "009"
                           Assert.Equal("No existe al almacén", f.ErrorProv.GetError(f.txtAlm))
                           f.txtAlm.Text = "001" : f.txtPrv.Text = "00001"
                           f.txtTipIns.Text = "1" : f.txtIns.Text = "00001"
                           ' A zero quantity sets an error on txtCan and adds no row.
                           f.txtCan.Text = "0" : Enter(f, "txtCan_KeyDown", f.txtCan)
                           Assert.Equal("Debe indicar un importe", f.ErrorProv.GetError(f.txtCan))
                           Assert.Empty(Rejilla(f.grdCdx, "aIns"))
                           f.txtCan.Text = "1" : Enter(f, "txtCan_KeyDown", f.txtCan)
                           f.txtUni.Text = "50" : Enter(f, "txtUni_KeyDown", f.txtUni)
                           Assert.Equal({"100001 1 50"}, Rejilla(f.grdCdx, "aIns", "aCan", "aUni"))
                           ' Marking January audited blocks the save of this January invoice with
                           ' the second expected message.
                           mMesAud = "1" & StrDup(11, "0")
                           f.GuardarToolStripButton.PerformClick()
                           ' An iva account missing from CntCat makes the save fail while building
                           ' the policy. The account is restored right after, so later tests are
                           ' not affected.
                           mMesAud = StrDup(12, "0") : modCtaIva = "9999"
                           f.GuardarToolStripButton.PerformClick()
                           modCtaIva = "1180"
                           ' The invoice number is still in the form, showing that neither failed
                           ' save cleared it.
                           Assert.Equal("B-2", f.txtFac.Text)
                       End Sub)
        End Using
        Assert.Equal(3, d.Mensajes.Count)
        Assert.StartsWith("Alta no autorizada: La factura B-1, del proveedor", d.Mensajes(0))
        Assert.StartsWith("No autorizado...: Mes auditado.", d.Mensajes(1))
        Assert.Equal("Error en datos...: No existe la cuenta contable 9999", d.Mensajes(2))
        Assert.Equal({"000001B-1"}, Leer("BDOpe", "SELECT OpeDoc_Cve FROM OpeDoc"))
        Assert.Empty(Leer("BDOpe", "SELECT * FROM OpeMov"))
        Assert.Empty(Leer(Cnt, "SELECT * FROM CntPol"))
        Assert.Empty(Bitacora())
    End Sub

    <Fact>
    Public Sub Insumo_y_Nombre_ordenan_los_renglones_Nuevo_y_Cancelar_limpian_y_las_consultas_abren_sus_formas()
        Sembrar()
        Dim d As New Dialogos
        Using f As New frmCom_Compras
            d.Ejecutar(Sub()
                           f.Show()
                           Encabezado(f, "C-1", "00001")
                           Renglon(f, "100002", "3", "10")
                           ' TUERCA is entered before TORNILLO, so the sort buttons have something
                           ' to reorder.
                           Renglon(f, "100001", "2", "100")
                           f.InsumoToolStripButton1.PerformClick()
                           Assert.Equal({"100001", "100002"}, Rejilla(f.grdCdx, "aIns"))
                           ' A second click on Insumo reverses the order.
                           f.InsumoToolStripButton1.PerformClick()
                           Assert.Equal({"100002", "100001"}, Rejilla(f.grdCdx, "aIns"))
                           f.NombreToolStripButton1.PerformClick()
                           Assert.Equal({"TORNILLO", "TUERCA"}, Rejilla(f.grdCdx, "aTxt"))
                           For Each boton In {f.NuevoToolStripButton, f.CancelarToolStripButton}
                               ' Cancelar gets a fresh header and row first. Nuevo is tested on
                               ' the form already filled above.
                               If boton Is f.CancelarToolStripButton Then Encabezado(f, "C-2", "00001") : Renglon(f, "100001", "1", "5")
                               Assert.True(boton.Enabled)
                               boton.PerformClick()
                               ' Both buttons leave the almacén at the default 001 from modAlmCom,
                               ' not empty.
                               Assert.Equal({"", "", "", "", "001"}, {f.txtFac.Text, f.txtPrv.Text, f.lblTot.Text, f.lblDebe.Text, f.txtAlm.Text})
                               Assert.Empty(Rejilla(f.grdCdx, "aIns"))
                               Assert.Empty(Rejilla(f.grdCdx2, "aCta"))
                               Assert.False(f.GuardarToolStripButton.Enabled)
                           Next
                           ' The assertion after the form closes expects one entry per item, named
                           ' after the form it opens, in click order.
                           For Each boton In New ToolStripItem() {f.ConsultarToolStripButton, f.ResumenToolStripMenuItem, f.DetalleToolStripMenuItem, f.ModificarFacturasToolStripMenuItem}
                               boton.PerformClick()
                           Next
                       End Sub)
        End Using
        ' (ConsultarFolFis avisa además si no existe la carpeta de los XML en esta máquina.)
        Assert.Equal({"frmCom_ConsultarFolFis", "frmCom_ConsultarCompras", "frmCom_ReimprimeFac", "frmCom_ManModCom"}, d.Mensajes.Where(Function(m) m.StartsWith("frmCom_")))
        ' Opening the lookup forms must leave modStaRep at 0.
        Assert.Equal(0, modStaRep)
        Assert.Empty(Leer("BDOpe", "SELECT * FROM OpeDoc"))
    End Sub

    <Fact>
    Public Sub Recibe_los_renglones_pendientes_de_la_orden_elegida_los_surte_y_la_marca_facturada()
        Sembrar()
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeOco (OpeOco_Cve, OpeOco_Num, OpeOco_Fec, OpeOco_Tca, OpeOco_Mon, OpeOco_Sta, OpeOco_Sfa, OpeOco_Alm) VALUES ('2024000007', '00001', '20240105', 1, '0', '0', '1', '001')")
        ' TORNILLO was ordered 10 and 4 are already received, so 6 remain. TUERCA has all 5
        ' pending.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeMoc (OpeMoc_Cve, OpeMoc_Ins, OpeMoc_Can, OpeMoc_Uni, OpeMoc_Sur, OpeMoc_Iva, OpeMoc_Txt) VALUES ('2024000007', '100001', 10, 12, 4, 0, 'TORNILLO'), ('2024000007', '100002', 5, 2, 0, 0, 'TUERCA')")
        Dim veces = 0
        Dim d As New Dialogos
        ' The first lookup exits without choosing and the second accepts; veces counts the two
        ' openings.
        d.Al(Of frmCom_ConsultarOrdCom)(Sub(p)
                                            veces += 1
                                            If veces = 1 Then p.btnSalir.PerformClick() Else p.btnAceptar.PerformClick()
                                        End Sub)
        Using f As New frmCom_Compras
            d.Ejecutar(Sub()
                           f.Show()
                           ' The pending-order counter shows 1 as the form opens.
                           Assert.Equal("1", f.lblOcPen.Text)
                           f.dtpFec.Value = #1/15/2024# : f.txtUuid.Text = Folio : f.txtFac.Text = "D-1"
                           f.ConsultarPedidosPendientesToolStripMenuItem.PerformClick()
                           ' Exiting the lookup loads neither an order nor a proveedor.
                           Assert.Equal({"", ""}, {f.lblOc.Text, f.txtPrv.Text})
                           Assert.Empty(Rejilla(f.grdCdx, "aIns"))
                           ' El ieps de otra compra que deja Consultar > Detalle (frmCom_ReimprimeFac) no entra en ésta.
                           mdecIeps = 21.6D
                           f.ConsultarPedidosPendientesToolStripMenuItem.PerformClick()
                           ' The subtotal is 6 × 12 + 5 × 2 = 82, iva 16 % is 13.12, and the total
                           ' 95.12 includes no IEPS. The order shows as 000007, the last six
                           ' digits of its key.
                           Assert.Equal({"000007", "00001", "82.00", "95.12"}, {f.lblOc.Text, f.txtPrv.Text, f.lblSub.Text, f.lblTot.Text})
                           Assert.Equal({"100001 6 12", "100002 5 2"}, Rejilla(f.grdCdx, "aIns", "aCan", "aUni"))
                           f.GuardarToolStripButton.PerformClick()
                           ' Saving the invoice marks the order done, so the pending counter drops
                           ' to 0.
                           Assert.Equal("0", f.lblOcPen.Text)
                       End Sub)
        End Using
        Assert.Equal(2, veces)
        Assert.Empty(d.Mensajes)
        ' TORNILLO's received quantity grows from 4 to 10 and TUERCA's to 5, which completes the
        ' order.
        Assert.Equal({"100001 10", "100002 5"}, Leer("BDOpe", "SELECT OpeMoc_Ins, OpeMoc_Sur FROM OpeMoc ORDER BY OpeMoc_Con"))
        Assert.Equal({"0"}, Leer("BDOpe", "SELECT OpeOco_Sfa FROM OpeOco"))
        Assert.Equal({"000001D-1 000007 82 13.12 0"}, Leer("BDOpe", "SELECT OpeDoc_Cve, OpeDoc_Ord, OpeDoc_SubTot, OpeDoc_Iva, OpeDoc_Ies FROM OpeDoc"))
        Assert.Equal({"100001 6 12", "100002 5 2"}, Leer("BDOpe", "SELECT OpeMov_Ins, OpeMov_Can, OpeMov_Uni FROM OpeMov ORDER BY OpeMov_Con"))
    End Sub

    <Fact>
    Public Sub Recibe_la_remision_del_proveedor_y_la_deja_surtida_y_facturada()
        Sembrar()
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpePre (OpePre_Cve, OpePre_Tip, OpePre_Num, OpePre_Fec, OpePre_Tca, OpePre_Piv, OpePre_Mon, OpePre_Tiv, OpePre_Alm, OpePre_Hoj, OpePre_Ord, OpePre_Sfa) " &
                          "VALUES ('2024000003', '1', '00001', '20240110', 1, 16, '0', '1', '001', '000045', 'A', '1')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeMpr (OpeMpr_Cve, OpeMpr_Ins, OpeMpr_Can, OpeMpr_Uni, OpeMpr_Sur, OpeMpr_Iva, OpeMpr_Txt) VALUES ('2024000003', '100002', 8, 7, 0, 0, 'TUERCA REMISION')")
        Dim d As New Dialogos
        d.Al(Of frmCom_ConsultarPresupuestos)(Sub(p) p.btnAceptar.PerformClick())
        Using f As New frmCom_Compras
            d.Ejecutar(Sub()
                           f.Show()
                           Encabezado(f, "R-1", "00001")
                           f.ConsultarRemisionesToolStripMenuItem1.PerformClick()
                           Assert.Equal({"100002 8 7 TUERCA REMISION"}, Rejilla(f.grdCdx, "aIns", "aCan", "aUni", "aTxt"))
                           ' 8 × 7 = 56, plus 16 % iva of 8.96, gives 64.96.
                           Assert.Equal({"000003", "56.00", "64.96"}, {f.lblOc.Text, f.lblSub.Text, f.lblTot.Text})
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.Empty(d.Mensajes)
        Assert.Equal({"8"}, Leer("BDOpe", "SELECT OpeMpr_Sur FROM OpeMpr"))
        ' The remisión is marked invoiced (Sfa 0) and stores the invoice number R-1.
        Assert.Equal({"0 R-1"}, Leer("BDOpe", "SELECT OpePre_Sfa, OpePre_Fac FROM OpePre"))
        ' The sheet number '000045' reads 45 here; OpeDoc_Ord holds the remisión number, 000003.
        Assert.Equal({"000001R-1 45 000003 56"}, Leer("BDOpe", "SELECT OpeDoc_Cve, OpeDoc_Hoj, OpeDoc_Ord, OpeDoc_SubTot FROM OpeDoc"))
    End Sub

    <Fact>
    Public Sub Agrupacion_en_dolares_con_retenciones_y_comentario_elimina_lo_que_no_tiene_cantidad_y_se_graba_en_pesos_con_la_poliza_cuadrada()
        Sembrar(114)
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeGpo (OpeGpo_Clave, OpeGpo_Desc) VALUES ('001', 'KIT')")
        ' TUERCA is in the group with quantity 0, so it arrives as a row to be removed.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeAgr (OpeAgr_Gpo, OpeAgr_Ins, OpeAgr_Can) VALUES ('001', '100001', 4), ('001', '100002', 0)")
        Dim d As New Dialogos
        d.Al(Of frmCom_ConsultarAgrupaciones)(Sub(p) p.AceptarToolStripButton.PerformClick())
        Using f As New frmCom_Compras
            d.Ejecutar(Sub()
                           f.Show()
                           ' Index 1 of the invoice type becomes OpeDoc_TipFac 1.
                           f.cmbTipoFac.SelectedIndex = 1
                           Encabezado(f, "E-1", "00002")
                           ' Proveedor 00002 has the dollar account 2110 and switches the invoice
                           ' to dollars.
                           Assert.True(f.radD.Checked)
                           ' Exchange rate 20, paid in cash. No payable document is created
                           ' (CxpDoc stays empty) and OpeDoc_Cc is 0.
                           f.txtTca.Text = "20" : f.chkCre.Checked = False
                           f.ConsultarAgrupacionesToolStripMenuItem.PerformClick()
                           ' Unit prices come in dollars: the pesos costs 10 and 5 divided by 20.
                           Assert.Equal({"100001 4 0.5", "100002 0 0.25"}, Rejilla(f.grdCdx, "aIns", "aCan", "aUni"))
                           f.ComentarioToolStripMenuItem.PerformClick()
                           f.lblIns.Text = "KIT DE IMPORTACION"
                           Enter(f, "lblIns_KeyDown", f.lblIns)
                           Enter(f, "txtCan_KeyDown", f.txtCan)
                           ' Eliminar drops TUERCA, which has quantity 0, but keeps the 099999
                           ' comment row even though it also has 0.
                           f.EliminarToolStripButton1.PerformClick()
                           Assert.Equal({"100001 4", "099999 0"}, Rejilla(f.grdCdx, "aIns", "aCan"))
                           ' In dollars: 4 × 0.5 = 2.00, iva 0.32, ISR withheld 0.20, IVA withheld
                           ' 2.00 × 10.6667 % = 0.21. The total is 2.00 + 0.32 − 0.20 − 0.21 =
                           ' 1.91.
                           Assert.Equal({"2.00", "0.32", "0.20", "0.21", "1.91"}, {f.lblSub.Text, f.txtIva.Text, f.txtRetIsr.Text, f.txtRetIva.Text, f.lblTot.Text})
                           ' The policy is in pesos at 20: 40, 6.4, 4 and 4.2. The 1.91 total goes
                           ' to 2100 and the rest of its pesos value, 38.20 − 1.91 = 36.29, to
                           ' 2110. Both sides equal 46.40.
                           Assert.Equal({"1150 40 0", "1180 6.4 0", "2100 0 1.91", "2110 0 36.29", "2130 0 4", "2140 0 4.2"}, Rejilla(f.grdCdx2, "aCta", "aDeb", "aHab"))
                           Assert.Equal({"46.40", "46.40"}, {f.lblDebe.Text, f.lblHaber.Text})
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.Empty(d.Mensajes)
        Assert.Equal({"1 20 40 6.4 4 4.2 1 0"}, Leer("BDOpe", "SELECT OpeDoc_Mon, OpeDoc_Tca, OpeDoc_SubTot, OpeDoc_Iva, OpeDoc_RetIsr, OpeDoc_RetIva, OpeDoc_TipFac, OpeDoc_Cc FROM OpeDoc"))
        ' Rows are stored in pesos: unit 0.5 × 20 = 10, iva 6.4. The comment row keeps the typed
        ' text.
        Assert.Equal({"100001 4 10 6.4 TORNILLO", "099999 0 0 0 KIT DE IMPORTACION"}, Leer("BDOpe", "SELECT OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Iva, OpeMov_Txt FROM OpeMov ORDER BY OpeMov_Con"))
        ' TORNILLO keeps cost 10 in pesos and records 0.5 in dollars. TUERCA, which was removed,
        ' is left as seeded.
        Assert.Equal({"100001 10 0.5", "100002 5 -"}, Leer("BDOpe", "SELECT OpeIns_Cve, OpeIns_Pco, OpeIns_Cdl FROM OpeIns WHERE OpeIns_Cve LIKE '1%' ORDER BY OpeIns_Cve"))
        Assert.Equal({"1150 40 0", "1180 6.4 0", "2100 0 1.91", "2110 0 36.29", "2130 0 4", "2140 0 4.2"}, Leer(Cnt, "SELECT CntCdx_Cta, CntCdx_Deb, CntCdx_Hab FROM CntCdx ORDER BY CntCdx_Con"))
        Assert.Empty(Leer("BDCxp_000999_2024", "SELECT * FROM CxpDoc"))
    End Sub

    <Fact>
    Public Sub Importar_registra_las_facturas_elegidas_de_otra_base_que_aun_no_existen()
        Sembrar()
        Const Origen = "BDOpe_000888_2024"
        For Each orden In {
            "INSERT INTO OpeAlm (OpeAlm_Clave, OpeAlm_Desc) VALUES ('001', 'ALMACEN GENERAL')",
            "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Alo, OpeDoc_Fec, OpeDoc_Tca, OpeDoc_Iva, OpeDoc_Mon, OpeDoc_SubTot) VALUES " &
                "('000001I-1', 'C', '00001', 'I-1', 'PROVEEDOR UNO', '001', '20240601', 1, 16, '0', 100), ('000001I-2', 'C', '00001', 'I-2', 'PROVEEDOR UNO', '001', '20240602', 1, 1.6, '0', 10), " &
                "('000002X-3', 'C', '00002', 'X-3', 'IMPORTADORA', '001', '20240603', 1, 0, '0', 1)",
            "INSERT INTO OpeMov (OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Cto, OpeMov_Iva, OpeMov_Txt) VALUES " &
                "('000001I-1', '100001', 10, 10, 10, 16, 'TORNILLO'), ('000001I-2', '100002', 2, 5, 5, 1.6, 'TUERCA'), ('000002X-3', '100002', 1, 1, 1, 0, 'TUERCA')",
            "INSERT INTO OpeMov2 (OpeMov2_Cve, OpeMov2_Ins, OpeMov2_Ieps, OpeMov2_Fec) VALUES ('000001I-1', '100001', 8, '20240601')"}
            Servidor.Ejecutar(Origen, orden)
        Next
        ' I-2 already exists here, so the import must skip it and leave this row untouched.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Alo) VALUES ('000001I-2', 'C', '00001', 'I-2', '001')")
        modstrcnnBDOpe2 = ""
        Dim d As New Dialogos
        ' The Instancia form handler points the second connection at the origin base.
        d.Al(Of frmCom_Instancia)(Sub(i) modstrcnnBDOpe2 = Servidor.Cadena(Origen))
        d.Al(Of frmCom_ImportarFacturas)(Sub(p)
                                              ' Filtering on UNO leaves the two invoices of
                                              ' PROVEEDOR UNO and leaves out IMPORTADORA's X-3.
                                              p.txtNombre.Text = "UNO"
                                              p.InsertarToolStripButton.PerformClick()
                                          End Sub)
        Using f As New frmCom_Compras
            d.Ejecutar(Sub()
                           f.Show()
                           f.ImportarToolStripButton1.PerformClick()
                       End Sub)
        End Using
        Assert.Equal({": Fueron registradas 1 de 2 facturas."}, d.Mensajes)
        ' I-2 keeps its nulls ("-"): the skipped invoice is neither overwritten nor duplicated.
        Assert.Equal({"000001I-1 I-1 20240601 16 100", "000001I-2 I-2 - - -"}, Leer("BDOpe", "SELECT OpeDoc_Cve, OpeDoc_Fac, OpeDoc_Fec, OpeDoc_Iva, OpeDoc_SubTot FROM OpeDoc ORDER BY OpeDoc_Cve"))
        Assert.Equal({"000001I-1 100001 10 10 16 TORNILLO"}, Leer("BDOpe", "SELECT OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Iva, OpeMov_Txt FROM OpeMov"))
        ' The IEPS row travels with its invoice only.
        Assert.Equal({"000001I-1 100001 8"}, Leer("BDOpe", "SELECT OpeMov2_Cve, OpeMov2_Ins, OpeMov2_Ieps FROM OpeMov2"))
        Assert.Equal({"P Alta automática: Importación Compras 1 de 2 facturas."}, Bitacora())
    End Sub

    <Fact>
    Public Sub Imprimir_manda_la_factura_capturada_al_visor_con_sus_renglones_y_parametros()
        Sembrar(9)
        ' La carpeta de los PDF, como la deja Validar_CarpetaDocTrf al arrancar el menú.
        Directory.CreateDirectory(Mid(CurDir(), 1, 2) & "\SierraDocs\Compras\" & Today.Year)
        Dim rep As ReportDocument = Nothing
        Dim d As New Dialogos
        d.Al(Of frmCom_ImpReportes)(Sub(r) rep = CType(r.CrystalReportViewer1.ReportSource, ReportDocument))
        Using f As New frmCom_Compras
            d.Ejecutar(Sub()
                           f.Show()
                           ' The invoice is printed without being saved; OpeDoc stays empty.
                           Encabezado(f, "P-1", "00001")
                           Renglon(f, "100001", "2", "100")
                           Renglon(f, "100002", "3", "10")
                           f.ImprimirToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.Empty(d.Mensajes)
        Assert.EndsWith("CyrFacturaCompra.rpt", rep.FileName)
        ' No discount here, so the amounts are 2 × 100 = 200 and 3 × 10 = 30.
        Assert.Equal({"000001P-1 P-1 PROVEEDOR UNO 100001 2 100 200", "000001P-1 P-1 PROVEEDOR UNO 100002 3 10 30"},
                     Filas(CType(rep.DataSource, DataTable).DefaultView.ToTable(False, "aCve", "aFac", "aNom", "aIns", "aCan", "aUni", "aExt").Rows.Cast(Of DataRow)))
        ' Iva is 16 % of 230 = 36.8. Cc reads CREDITO because credit starts checked for proveedor
        ' 00001.
        Assert.Equal({"PESOS", "36.8", "1", "ALMACEN GENERAL", "CREDITO", "EMPRESA"},
                     {"Moneda", "Iva", "TipoCambio", "AlmOdes", "Cc", "NombreEmpresa"}.Select(Function(p) Texto(rep.ParameterValues(p))).ToArray())
        Assert.EndsWith("M.N.)", CStr(rep.ParameterValues("ImporteTexto")))
        ' Printing writes one log entry of type R for the invoice.
        Assert.Single(Bitacora(), Function(b) b.StartsWith("R Reporte: Compra P-1, "))
        Assert.Empty(Leer("BDOpe", "SELECT * FROM OpeDoc"))
    End Sub

End Class
