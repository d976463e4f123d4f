Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Mantenimiento > Modificar > Facturas de compra (frmCom_ManModCom). La compra 000001A1 de enero
''' 2024 está como la graba frmCom_Compras: 10 tornillos a 100 más iva 16% a crédito, con su póliza
''' 0301000001 (inventario 1150, iva 1190, proveedor 2100) en BDCnt, su documento por pagar en BDCxp y su
''' renglón de la DIOT en BDDot. Los parámetros de Module1 quedan como los deja Leer_Parametros.
''' </summary>
Public Class ModificarComprasTests

    ''' <summary>
    ''' Pol is the policy type 03, month 01 and folio 000001 joined, the same values inserted into
    ''' CntPol below.
    ''' </summary>
    Private Const Cve As String = "000001A1", Pol As String = "0301000001", Uuid As String = "AAAAAAAA-0000-0000-0000-000000000001"
    ''' <summary>
    ''' Accounting database carrying the 000999 and 2024 suffixes, the same ones the payables
    ''' database name uses.
    ''' </summary>
    Private Const Cnt As String = "BDCnt_000999_2024"

    ''' <summary>
    ''' Fills every table a saved purchase touches, so the modification has a policy, a payable
    ''' document and a DIOT row to rewrite. All figures tie to a 1000 subtotal plus 160 tax.
    ''' </summary>
    Private Shared Sub Compra()
        Servidor.Reiniciar()
        ' The supplier's account 2100 and its 30 days supply the policy credit account and the
        ' payable's due date. Its zone 001 has an empty account, which one of the rules below
        ' relies on.
        For Each orden In {
            "INSERT INTO OpeCiu (OpeCiu_Cve, OpeCiu_Ciu, OpeCiu_Edo) VALUES ('001', 'CULIACAN', 'SINALOA')",
            "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Rfc, OpePrv_Nom, OpePrv_Dom, OpePrv_Ciu, OpePrv_TipTer, OpePrv_Cta, OpePrv_CtaNom, OpePrv_Zon, OpePrv_Dia) " &
                "VALUES ('00001', 'ACE010101AAA', 'ACEROS DEL NORTE', 'JUAREZ 10', '001', '04', '2100', 'PROVEEDORES', '001', 30)",
            "INSERT INTO OpeZon (OpeZon_Cve, OpeZon_Des, OpeZon_Cta, OpeZon_CtaNom, OpeZon_Iva) VALUES ('001', 'NORTE', '', '', '1')",
            "INSERT INTO OpeAlm (OpeAlm_Clave, OpeAlm_Desc, OpeAlm_Cta, OpeAlm_CtaNom) VALUES ('001', 'GENERAL', '1150', 'INVENTARIO')",
            "INSERT INTO OpeIva (OpeIva_Clave, OpeIva_Por, OpeIva_Dot, OpeIva_Des) VALUES ('1', 16, '0', 'IVA 16')",
            "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Tip, OpeIns_Iva, OpeIns_Pco) VALUES ('100001', 'TORNILLO', 'PZA', '1', '1', 100)",
            "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Alo, OpeDoc_Ald, OpeDoc_Fec, OpeDoc_Dsc, OpeDoc_Tca, OpeDoc_Ies, " &
                "OpeDoc_Piv, OpeDoc_Iva, OpeDoc_Mon, OpeDoc_Ped, OpeDoc_Fei, OpeDoc_Adu, OpeDoc_Tiv, OpeDoc_Pol, OpeDoc_Hoj, OpeDoc_Ord, OpeDoc_Cc, OpeDoc_LimCre, " &
                "OpeDoc_Uuid, OpeDoc_SubTot, OpeDoc_RetIsr, OpeDoc_RetIva, OpeDoc_TipFac) VALUES ('" & Cve & "', 'C', '00001', 'A1', 'ACEROS DEL NORTE', '001', '001', " &
                "'20240115', 0, 1, 0, 16, 160, '0', '', '20240115', '', '1', '" & Pol & "', '', '', '1', 0, '" & Uuid & "', 1000, 0, 0, '0')",
            "INSERT INTO OpeMov (OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Cto, OpeMov_Iva, OpeMov_Pes, OpeMov_Txt) VALUES ('" & Cve & "', '100001', 10, 100, 100, 160, 0, 'TORNILLO')"}
            Servidor.Ejecutar("BDOpe", orden)
        Next
        Servidor.Ejecutar(Cnt, "INSERT INTO CntTipPol (CntTipPol_Clave, CntTipPol_Des) VALUES ('03', 'POLIZA DE COMPRAS')")
        Servidor.Ejecutar(Cnt, "INSERT INTO CntCat (CntCat_Clave, CntCat_Nom, CntCat_ReqUuid) VALUES ('1150', 'INVENTARIO', 'N'), ('1190', 'IVA ACREDITABLE', 'N'), ('2100', 'PROVEEDORES', 'S'), ('4100', 'DESCUENTOS', 'N')")
        Servidor.Ejecutar(Cnt, "INSERT INTO CntPol (CntPol_Clave, CntPol_Tip, CntPol_Mes, CntPol_Fol, CntPol_Fec, CntPol_Ori, CntPol_Uuid, CntPol_DescPol, CntPol_Tca, CntPol_NalExt) " &
                          "VALUES (@p0, '03', '01', '000001', '20240115', 'COM', @p1, 'POLIZA DE COMPRAS', 1, 'N')", Pol, Uuid)
        ' Debits of 1000 and 160 equal the 1160 credit. Only the supplier row carries the UUID and
        ' RFC, matching CntCat_ReqUuid S, which only account 2100 has.
        Servidor.Ejecutar(Cnt, "INSERT INTO CntCdx (CntCdx_Clave, CntCdx_Cta, CntCdx_Nom, CntCdx_Des, CntCdx_Ref, CntCdx_Deb, CntCdx_Hab, CntCdx_Uuid, CntCdx_Rfc, CntCdx_Tc) VALUES " &
                          "(@p0, '1150', 'INVENTARIO', 'F/A1', '', 1000, 0, '', '', 1), (@p0, '1190', 'IVA ACREDITABLE', 'F/A1', '', 160, 0, '', '', 1), " &
                          "(@p0, '2100', 'PROVEEDORES', 'F/A1', '', 0, 1160, @p1, 'ACE010101AAA', 1)", Pol, Uuid)
        ' The payable key 00001A101 is supplier 00001, invoice A1 and number 01 joined. Its due
        ' date is 30 days after the purchase date, which is the supplier's day count.
        Servidor.Ejecutar("BDCxp_000999_2024", "INSERT INTO CxpDoc (CxpDoc_Cve, CxpDoc_Doc, CxpDoc_Num, CxpDoc_Prv, CxpDoc_Nom, CxpDoc_Imp, CxpDoc_Lim, CxpDoc_Fec, CxpDoc_Ven, CxpDoc_Tca, CxpDoc_Tip, CxpDoc_Pol, CxpDoc_Ori) " &
                          "VALUES ('00001A101', 'A1', '01', '00001', 'ACEROS DEL NORTE', 1160, 0, '20240115', '20240214', 1, '001', @p0, 'COM')", Pol)
        Servidor.Ejecutar("BDCxp_000999_2024", "INSERT INTO CxpCdx (CxpCdx_Cve, CxpCdx_Doc, CxpCdx_Num, CxpCdx_Prv, CxpCdx_Nom, CxpCdx_Nat, CxpCdx_Deb, CxpCdx_Hab, CxpCdx_Fec, CxpCdx_Ven, CxpCdx_Des, CxpCdx_Tca, CxpCdx_Tip, CxpCdx_Pol, CxpCdx_Ref) " &
                          "VALUES ('00001A101', 'A1', '01', '00001', 'ACEROS DEL NORTE', '0', 0, 1160, '20240115', '20240214', 'F/ A1/01 ACEROS DEL NORTE', 1, '001', @p0, '')", Pol)
        ' The DIOT row holds the 1000 base and 160 tax in both the Va15/Iva15 columns and the
        ' total columns.
        Servidor.Ejecutar("BDDot", "INSERT INTO DotDoc (DotDoc_Cve, DotDoc_Tip, DotDoc_Prv, DotDoc_Doc, DotDoc_Fec, DotDoc_Ori, DotDoc_Pol, DotDoc_Va15, DotDoc_Iva15, DotDoc_VaTot, DotDoc_IvaTot) " &
                          "VALUES ('" & Cve & "', '0', '00001', 'A1', '20240115', 'COM', @p0, 1000, 160, 1000, 160)", Pol)
    End Sub

    ''' <summary>
    ''' Los parámetros de compras como los deja Leer_Parametros, con "1" en las posiciones dadas de modVecCom (2 tabla
    ''' de iva 1, 7 moneda extranjera, 8 unitario, 9 mostrar el reporte, 10 contabilidad, 45 iva por zona, 53 descuentos,
    ''' 59 cxp, 64 diot, 72 crear la póliza que falta, 150 enero auditado en mMesAud).
    ''' </summary>
    Private Shared Sub Parametros(ParamArray posiciones() As Integer)
        ' Builds a vector of 250 zeros. Positions are 1-based like Mid, hence p - 1.
        Dim v = StrDup(250, "0").ToCharArray()
        For Each p In posiciones
            v(p - 1) = "1"c
        Next
        ' mMesAud takes 12 characters from position 150, one per month, so position 150 marks
        ' January.
        modVecCom = New String(v) : mMesAud = Mid(modVecCom, 150, 12)
        ' Fixes the remaining module parameters: rate 1, warehouse 001, policy type 03, tax
        ' account 1190 and discount account 4100. These are the accounts the expected policies
        ' use.
        modTca = 1 : modAlmCom = "001" : modAdu = "" : modTipo = "03" : modComent = "" : modOpciones = StrDup(20, "1") : modStaCnxDot = "1"
        modCtaIva = "1190" : modNomCtaIva = "IVA ACREDITABLE" : modCtaComPrv = "4100" : modNomComPrv = "DESCUENTOS"
        modCtaFle = "" : modNomCtaFle = "" : mCtaIeps = "" : mNomCtaIeps = ""
        mCtaIsrRetC = "" : mNomCtaIsrRetC = "" : mCtaIvaRetC = "" : mNomCtaIvaRetC = "" : mCtaIvaRetOut = "" : mNomCtaIvaRetOut = ""
    End Sub

    Private Shared Function Bitacora() As String()
        ' Returns each log entry as its type letter plus its action text. The tests match these by
        ' prefix, M for a modification and R for a report.
        Return Servidor.Leer("BDSeg", "SELECT SegBitacora_Tip, SegBitacora_Act FROM SegBitacora").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString).ToArray()
    End Function

    ''' <summary>Abre la forma como el menú y consulta la compra (modClave, como la deja el selector).</summary>
    Private Shared Function Abrir(d As Dialogos) As frmCom_ManModCom
        ' Shows the form, then sets modClave and calls Consultar_Facturas inside Ejecutar, so any
        ' message raised by the lookup is recorded.
        Dim f As New frmCom_ManModCom
        d.Ejecutar(Sub()
                       f.Show()
                       modClave = Cve
                       Privado.Llamar(f, "Consultar_Facturas")
                   End Sub)
        Return f
    End Function

    ''' <summary>
    ''' Crea la carpeta que arma el programa con "\" (bajo Mono con MONO_IOMAP=all) y regresa la de más arriba que
    ''' no existía, para borrarla al final (Nothing si ya existía).
    ''' </summary>
    Private Shared Function Crear_carpeta(ruta As String, ByRef carpeta As String) As String
        ' Climbs while the parent is missing, so tope ends at the topmost folder that does not
        ' exist. For C:\a\b\c with only C:\ present, it stops at C:\a, which is created with its
        ' children and returned so the caller can delete the whole new tree.
        carpeta = Path.GetFullPath(ruta)
        Dim tope = carpeta
        While Not Directory.Exists(Path.GetDirectoryName(tope))
            tope = Path.GetDirectoryName(tope)
        End While
        ' tope can only exist when it is still the full path, so an existing target creates
        ' nothing and returns Nothing.
        If Directory.Exists(tope) Then Return Nothing
        Directory.CreateDirectory(carpeta)
        Return tope
    End Function

    <Fact>
    Public Sub Facturas_elige_la_compra_y_muestra_encabezado_totales_y_renglones()
        Compra()
        Parametros(2, 10)
        Dim d As New Dialogos
        ' When the invoice selector opens, double-clicking its grid picks the seeded purchase, as
        ' a user would from the list.
        d.Al(Of frmCom_ReimprimeFac)(Sub(r) Privado.Llamar(r, "grdDoc_DoubleClick", r.grdDoc, EventArgs.Empty))
        Using f As New frmCom_ManModCom
            d.Ejecutar(Sub()
                           f.Show()
                           f.FacturasToolStripButton1.PerformClick()
                       End Sub)
            ' The header shows the invoice, supplier, 1000 subtotal, 160 tax, 1160 total and the
            ' policy key, formatted with thousands separators and two decimals.
            Assert.Equal({"A1", "00001", "1,000.00", "160.00", "1,160.00", Pol}, {f.txtFac.Text, f.txtPrv.Text, f.lblSub.Text, f.txtIva.Text, f.lblTot.Text, f.lblPol.Text})
            Dim renglones = CType(f.grdCdx.DataSource, DataView)
            Assert.Equal({"100001 10 100"}, renglones.Cast(Of DataRowView).Select(Function(r) r("aIns").ToString.Trim & " " & CDec(r("aCan")).ToString("0.##") & " " & CDec(r("aUni")).ToString("0.##")))
            ' The policy grid holds its three seeded rows, and debit and credit both total 1160.
            Assert.Equal(3, CType(f.grdCdx2.DataSource, DataView).Count)
            Assert.Equal({"1,160.00", "1,160.00"}, {f.lblDebe.Text, f.lblHaber.Text})
            d.Ejecutar(AddressOf f.Close)
        End Using
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Cambiar_renglon_descuento_y_fecha_y_guardar_rehace_compra_poliza_cxp_y_diot()
        Compra()
        ' Positions 8, 53, 59 and 64 add unit-price editing, discounts, payables and DIOT to the
        ' tax table and accounting flags.
        Parametros(2, 8, 10, 53, 59, 64)
        Dim d As New Dialogos
        Using f = Abrir(d)
            d.Ejecutar(Sub()
                           ' Selecting the row first loads it into the edit fields, whose values
                           ' the following Enter keys apply.
                           Privado.Llamar(f, "GridCdx_Clic")
                           f.txtCan.Text = "12"
                           Privado.Llamar(f, "txtCan_KeyDown", f.txtCan, New KeyEventArgs(Keys.Enter))
                           f.txtUni.Text = "90"
                           Privado.Llamar(f, "txtUni_KeyDown", f.txtUni, New KeyEventArgs(Keys.Enter))
                           f.txtDescuento.Text = "50"
                           Privado.Llamar(f, "txtDescuento_KeyDown", f.txtDescuento, New KeyEventArgs(Keys.Enter))
                           f.dtpFec.Value = #1/20/2024#
                           ' 12 × 90 = 1080 subtotal, 16% tax 172.80, total 1252.80. The 50
                           ' discount lowers none of them.
                           Assert.Equal({"1,080.00", "172.80", "1,252.80"}, {f.lblSub.Text, f.txtIva.Text, f.lblTot.Text})
                           ' Saving and closing run inside Ejecutar, so any message they raise
                           ' lands in Mensajes, which must stay empty.
                           f.GuardarToolStripButton.PerformClick()
                           f.Close()
                       End Sub)
        End Using
        Assert.Empty(d.Mensajes)
        Dim doc = Servidor.Leer("BDOpe", "SELECT aFec, aDsc, aIva, aSubTot, aPol, aCc FROM vwDoc WHERE aCve = @p0", Cve).Rows(0)
        ' String columns are trimmed before comparing. The row must show the new date, discount,
        ' tax and subtotal, with the policy and credit flag unchanged.
        Assert.Equal(New Object() {#1/20/2024#, 50D, 172.8D, 1080D, Pol, "1"}, doc.ItemArray.Select(Function(v) If(TypeOf v Is String, CObj(v.ToString.Trim), v)).ToArray())
        Dim mov = Servidor.Leer("BDOpe", "SELECT aIns, aCan, aUni, aExt, aIva FROM vwMov WHERE aCve = @p0", Cve)
        Assert.Equal("100001 12 90 1080 172.8", String.Join(" ", mov.Rows(0).ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.##"), v.ToString.Trim))))
        Assert.Equal(1, mov.Rows.Count)
        Dim cdx = Servidor.Leer(Cnt, "SELECT CntCdx_Cta, CntCdx_Deb, CntCdx_Hab FROM CntCdx WHERE CntCdx_Clave = @p0 ORDER BY CntCdx_Con", Pol)
        ' The policy is rebuilt. Inventory is debited 1130, the 1080 subtotal plus the 50
        ' discount, and tax 172.80 is debited too. The supplier is credited the 1252.80 total and
        ' account 4100 the 50 discount, so each side sums to 1302.80.
        Assert.Equal({"1150 1130 0", "1190 172.8 0", "2100 0 1252.8", "4100 0 50"}, cdx.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim & " " & CDec(r(1)).ToString("0.##") & " " & CDec(r(2)).ToString("0.##")))
        ' The UUID stays only on the supplier row, the one account marked as requiring it.
        Assert.Equal({"2100"}, Servidor.Leer(Cnt, "SELECT CntCdx_Cta FROM CntCdx WHERE CntCdx_Uuid = @p0", Uuid).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim))
        Assert.Equal(#1/20/2024#, Servidor.Leer(Cnt, "SELECT CntPol_Fec FROM CntPol WHERE CntPol_Clave = @p0", Pol).Rows(0)(0))
        Dim cxp = Servidor.Leer("BDCxp_000999_2024", "SELECT CxpDoc_Imp, CxpDoc_Fec, CxpDoc_Ven, CxpCdx_Hab FROM CxpDoc INNER JOIN CxpCdx ON CxpCdx_Cve = CxpDoc_Cve").Rows
        ' The payable takes the new total and date, and its due date moves to 19 February, 30 days
        ' after 20 January.
        Assert.Equal(New Object() {1252.8D, #1/20/2024#, #2/19/2024#, 1252.8D}, cxp(0).ItemArray)
        Assert.Equal(New Object() {#1/20/2024#, 1080D, 172.8D}, Servidor.Leer("BDDot", "SELECT DotDoc_Fec, DotDoc_Va15, DotDoc_Iva15 FROM DotDoc").Rows(0).ItemArray)
        Assert.Contains(Bitacora(), Function(b) b.StartsWith("M Modificación: Compra , A1, "))
    End Sub

    ''' <summary>
    ''' Con un segundo renglón (5 tuercas a 20): al quitarlo (clic en el renglón y Borrar) los totales y la póliza vuelven
    ''' a los de la compra sola y al guardar quedan así la compra, la póliza y el documento por pagar.
    ''' </summary>
    <Fact>
    Public Sub Quitar_un_renglon_recalcula_y_al_guardar_queda_lo_que_muestra_la_forma()
        Compra()
        ' A second item row of 5 nuts at 20 with tax 16 raises the stored totals to 1100 and 176.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Tip, OpeIns_Iva, OpeIns_Pco) VALUES ('100002', 'TUERCA', 'PZA', '1', '1', 20)")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeMov (OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Cto, OpeMov_Iva, OpeMov_Pes, OpeMov_Txt) VALUES ('" & Cve & "', '100002', 5, 20, 20, 16, 0, 'TUERCA')")
        Servidor.Ejecutar("BDOpe", "UPDATE OpeDoc SET OpeDoc_Iva = 176, OpeDoc_SubTot = 1100")
        Parametros(2, 8, 10, 59)
        Dim d As New Dialogos
        Using f = Abrir(d)
            d.Ejecutar(Sub()
                           Assert.Equal({"1,100.00", "176.00", "1,276.00"}, {f.lblSub.Text, f.txtIva.Text, f.lblTot.Text})
                           ' Index 1 is the nut row, the second in the grid.
                           f.grdCdx.CurrentRowIndex = 1
                           Privado.Llamar(f, "GridCdx_Clic")
                           f.btnBorrar.PerformClick()
                           ' After the row is removed, the figures return to 1000, 160 and 1160,
                           ' and the policy's debit total follows them.
                           Assert.Equal({"1,000.00", "160.00", "1,160.00", "1,160.00"}, {f.lblSub.Text, f.txtIva.Text, f.lblTot.Text, f.lblDebe.Text})
                           f.GuardarToolStripButton.PerformClick()
                           f.Close()
                       End Sub)
        End Using
        Assert.Empty(d.Mensajes)
        ' Only the screw row remains stored, and the document, supplier credit and payable match
        ' what the form showed.
        Assert.Equal({"100001"}, Servidor.Leer("BDOpe", "SELECT aIns FROM vwMov WHERE aCve = @p0", Cve).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim))
        Assert.Equal(New Object() {1000D, 160D}, Servidor.Leer("BDOpe", "SELECT aSubTot, aIva FROM vwDoc WHERE aCve = @p0", Cve).Rows(0).ItemArray)
        Assert.Equal(1160D, CDec(Servidor.Leer(Cnt, "SELECT CntCdx_Hab FROM CntCdx WHERE CntCdx_Clave = @p0 AND CntCdx_Cta = '2100'", Pol).Rows(0)(0)))
        Assert.Equal(1160D, CDec(Servidor.Leer("BDCxp_000999_2024", "SELECT CxpDoc_Imp FROM CxpDoc").Rows(0)(0)))
    End Sub

    ''' <summary>
    ''' Compra en dólares a 20 con un segundo renglón (5 tuercas a 20 dólares): se muestra en dólares y al guardar
    ''' quedan en pesos el unitario y el iva de cada renglón, el cambiado y el otro, y la póliza completa con la
    ''' cuenta del proveedor en dólares.
    ''' </summary>
    <Fact>
    Public Sub Compra_en_dolares_se_cambia_en_dolares_y_se_guarda_en_pesos()
        Compra()
        ' The stored amounts are already in pesos at rate 20. The screw costs 2000, which is 100
        ' dollars, with tax 3200 for 10 units. The nut costs 400, which is 20 dollars, with tax
        ' 320 for 5. That gives a 22000 subtotal and 3520 tax.
        For Each orden In {"UPDATE OpeDoc SET OpeDoc_Mon = '1', OpeDoc_Tca = 20, OpeDoc_Iva = 3520, OpeDoc_SubTot = 22000",
                           "UPDATE OpeMov SET OpeMov_Uni = 2000, OpeMov_Cto = 2000, OpeMov_Iva = 3200",
                           "INSERT INTO OpeMov (OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Cto, OpeMov_Iva, OpeMov_Pes, OpeMov_Txt) VALUES ('" & Cve & "', '100002', 5, 400, 400, 320, 0, 'TUERCA')",
                           "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Tip, OpeIns_Iva, OpeIns_Pco) VALUES ('100002', 'TUERCA', 'PZA', '1', '1', 400)",
                           "UPDATE OpePrv SET OpePrv_Cta2 = '2110', OpePrv_CtaNom2 = 'PROVEEDORES DLS'"}
            Servidor.Ejecutar("BDOpe", orden)
        Next
        ' The supplier's second account 2110, set above, must also exist in the accounting
        ' catalog.
        Servidor.Ejecutar(Cnt, "INSERT INTO CntCat (CntCat_Clave, CntCat_Nom) VALUES ('2110', 'PROVEEDORES DLS')")
        ' Position 7 turns on foreign currency.
        Parametros(2, 7, 8, 10)
        Dim d As New Dialogos
        Using f = Abrir(d)
            d.Ejecutar(Sub()
                           ' Shown in dollars: 10 × 100 + 5 × 20 = 1100, tax 176, total 1276.
                           Assert.Equal({"1,100.00", "176.00", "1,276.00"}, {f.lblSub.Text, f.txtIva.Text, f.lblTot.Text})
                           f.grdCdx.CurrentRowIndex = 0
                           Privado.Llamar(f, "GridCdx_Clic")
                           f.txtCan.Text = "12"
                           Privado.Llamar(f, "txtCan_KeyDown", f.txtCan, New KeyEventArgs(Keys.Enter))
                           ' Pressing Enter on the unit field without retyping commits the row at
                           ' its shown 100 dollars.
                           Privado.Llamar(f, "txtUni_KeyDown", f.txtUni, New KeyEventArgs(Keys.Enter))
                           ' 12 × 100 + 100 = 1300, tax 208, total 1508.
                           Assert.Equal({"1,300.00", "208.00", "1,508.00"}, {f.lblSub.Text, f.txtIva.Text, f.lblTot.Text})
                           f.GuardarToolStripButton.PerformClick()
                           f.Close()
                       End Sub)
        End Using
        Assert.Empty(d.Mensajes)
        Dim mov = Servidor.Leer("BDOpe", "SELECT aIns, aCan, aUni, aIva FROM vwMov WHERE aCve = @p0 ORDER BY aIns", Cve)
        ' Back in pesos, the screw row keeps unit 2000 and its tax becomes 12 × 2000 × 16% = 3840.
        ' The untouched nut row stays at 400 and 320.
        Assert.Equal({"100001 12 2000 3840", "100002 5 400 320"}, mov.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.##"), v.ToString.Trim)))))
        ' Document totals: tax 3840 + 320 = 4160, subtotal 24000 + 2000 = 26000.
        Assert.Equal(New Object() {4160D, 26000D}, Servidor.Leer("BDOpe", "SELECT aIva, aSubTot FROM vwDoc WHERE aCve = @p0", Cve).Rows(0).ItemArray)
        Dim cdx = Servidor.Leer(Cnt, "SELECT CntCdx_Cta, CntCdx_Deb, CntCdx_Hab FROM CntCdx WHERE CntCdx_Clave = @p0 ORDER BY CntCdx_Con", Pol)
        ' Debits of 26000 and 4160 sum to 30160. The credits split into 1508, the dollar total, to
        ' 2100 and the remaining 28652 to 2110, which also sums to 30160.
        Assert.Equal({"1150 26000 0", "1190 4160 0", "2100 0 1508", "2110 0 28652"}, cdx.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim & " " & CDec(r(1)).ToString("0.##") & " " & CDec(r(2)).ToString("0.##")))
    End Sub

    ''' <summary>
    ''' Compra grabada sin póliza: con la posición 72, al guardar se pregunta si se crea y, con Sí, se graba la
    ''' póliza 0301000001 (primer folio de enero) con el folio fiscal y sus renglones, y la compra queda con ella.
    ''' </summary>
    <Fact>
    Public Sub Compra_sin_poliza_al_guardar_crea_su_poliza_si_se_confirma()
        Compra()
        ' The purchase loses its policy key and the accounting rows are removed, leaving a
        ' purchase saved without a policy.
        Servidor.Ejecutar("BDOpe", "UPDATE OpeDoc SET OpeDoc_Pol = ''")
        Servidor.Ejecutar(Cnt, "DELETE FROM CntCdx")
        Servidor.Ejecutar(Cnt, "DELETE FROM CntPol")
        ' Position 72 enables the offer to create the missing policy.
        Parametros(2, 10, 72)
        Dim d As New Dialogos
        Using f = Abrir(d)
            d.Ejecutar(Sub()
                           f.GuardarToolStripButton.PerformClick()
                           f.Close()
                       End Sub)
        End Using
        ' Only the first line of each message is compared. The single message is the confirmation,
        ' and the policy exists afterwards, so the recorded answer accepted it.
        Assert.Equal({"Confirmar!: Esta factura no tiene asignado número de póliza."}, d.Mensajes.Select(Function(m) m.Split(ChrW(13))(0)))
        Assert.Equal(Pol, Servidor.Leer("BDOpe", "SELECT OpeDoc_Pol FROM OpeDoc").Rows(0)(0).ToString)
        ' The new policy has folio 000001, the purchase date and the purchase's UUID.
        Assert.Equal(New Object() {Pol, "000001", #1/15/2024#, Uuid}, Servidor.Leer(Cnt, "SELECT CntPol_Clave, CntPol_Fol, CntPol_Fec, CntPol_Uuid FROM CntPol").Rows(0).ItemArray)
        Dim cdx = Servidor.Leer(Cnt, "SELECT CntCdx_Clave, CntCdx_Cta, CntCdx_Deb, CntCdx_Hab FROM CntCdx ORDER BY CntCdx_Con")
        ' Its rows repeat the original entry: inventory 1000 and tax 160 debited, supplier 1160
        ' credited.
        Assert.Equal({Pol & " 1150 1000 0", Pol & " 1190 160 0", Pol & " 2100 0 1160"},
                     cdx.Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) If(TypeOf v Is Decimal, CDec(v).ToString("0.##"), v.ToString.Trim)))))
    End Sub

    <Fact>
    Public Sub Menus_eligen_almacen_y_abren_selectores_y_altas()
        Compra()
        ' A second warehouse, 002, makes the selector's choice visible in the form.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeAlm (OpeAlm_Clave, OpeAlm_Desc, OpeAlm_Cta, OpeAlm_CtaNom) VALUES ('002', 'BODEGA', '1150', 'INVENTARIO')")
        Parametros(2, 10)
        Dim d As New Dialogos
        ' The warehouse selector searches for BODEGA and accepts, which must fill 002 and its name
        ' into the form.
        d.Al(Of frmCom_ConsultaAlmacen)(Sub(p)
                                            p.txtBuscar.Text = "BODEGA"
                                            p.AceptarToolStripButton.PerformClick()
                                        End Sub)
        Using f = Abrir(d)
            d.Ejecutar(Sub()
                           f.mnuConAlm.PerformClick()
                           For Each m In {f.mnuAltAlm, f.mnuConIva, f.mnuAltIva, f.mncPrv, f.mnuAltPrv, f.mnuConIns, f.mnuAltIns, f.mnuConFacRes}
                               m.PerformClick()
                           Next
                       End Sub)
            Assert.Equal({"002", "BODEGA"}, {f.txtAlm.Text, f.lblAlm.Text})
            d.Ejecutar(AddressOf f.Close)
        End Using
        ' The warehouse selector, handled through Al, does not appear in the list. Each other menu
        ' records exactly one form name, in click order.
        Assert.Equal({"frmCom_AltaAlmacen", "frmCom_ConsultarIvas", "frmCom_AltIva", "frmCom_ConsultaProveedores", "frmCom_AltaProv",
                      "frmCom_ConsultaInsumos", "frmCom_AltaInsMp", "frmCom_ConsultarCompras"}, d.Mensajes)
    End Sub

    ''' <summary>
    ''' A minimal CFDI document: {0} is the total and {1} the stamp's UUID, and the issuer carries
    ''' the seeded supplier's RFC and name.
    ''' </summary>
    Private Const Cfdi As String = "<?xml version=""1.0"" encoding=""UTF-8""?><cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Total=""{0}"">" &
        "<cfdi:Emisor Rfc=""ACE010101AAA"" Nombre=""ACEROS DEL NORTE""/><cfdi:Complemento><tfd:TimbreFiscalDigital xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" UUID=""{1}""/>" &
        "</cfdi:Complemento></cfdi:Comprobante>"

    <Fact>
    Public Sub Folio_fiscal_elegido_de_los_xml_debe_coincidir_en_importe_y_se_guarda()
        Compra()
        Parametros(2, 10)
        ' El folio va también en los renglones de la póliza cuya cuenta lo pide: aquí el primero (inventario).
        Servidor.Ejecutar(Cnt, "UPDATE CntCat SET CntCat_ReqUuid = CASE WHEN CntCat_Clave = '1150' THEN 'S' ELSE 'N' END")
        ' Two candidate UUIDs. Only their first eight characters are typed into the folio
        ' selector.
        Dim nuevo = "BBBBBBBB-0000-0000-0000-000000000002", otro = "CCCCCCCC-0000-0000-0000-000000000003"
        ' La carpeta de XML del modo 1 (servidor), con un servidor de nombre único (como en SeleccionTests).
        Dim cnx = modCnx, svr = modNomSvrSql
        modCnx = "1" : modNomSvrSql = "tmp\alvilio-cfd-" & Guid.NewGuid.ToString("N")
        ' The path joins two backslashes, the server name, \c\\SierraDocs\FE\Compras\Cfd\ and the
        ' year. Crear_carpeta creates it and returns the top folder to remove afterwards.
        Dim carpeta As String = Nothing, tope = Crear_carpeta("\\" & modNomSvrSql & "\c\\SierraDocs\FE\Compras\Cfd\" & modAno, carpeta)
        File.WriteAllText(Path.Combine(carpeta, "bueno.xml"), String.Format(Cfdi, "1160.00", nuevo))
        ' otro.xml totals 999.00, unlike the purchase's 1160, while bueno.xml matches it.
        File.WriteAllText(Path.Combine(carpeta, "otro.xml"), String.Format(Cfdi, "999.00", otro))
        ' The selector handler captures this variable, so setting it before each click decides
        ' which file's UUID is picked.
        Dim buscar = ""
        Dim d As New Dialogos
        d.Al(Of frmCom_ConsultarFolFis)(Sub(p)
                                            p.txtBuscar.Text = buscar
                                            p.btnAceptar.PerformClick()
                                        End Sub)
        Try
            Using f = Abrir(d)
                d.Ejecutar(Sub()
                               ' otro is tried first and produces the single amount-mismatch
                               ' message. nuevo, whose 1160.00 matches, is the one that ends up
                               ' saved.
                               For Each folio In {otro, nuevo}
                                   buscar = folio.Substring(0, 8)
                                   f.ConsultarFolioFiscalUUIDCFDIToolStripMenuItem.PerformClick()
                                   Assert.Equal(folio, f.txtUuid.Text)
                                   Privado.Llamar(f, "txtUuid_KeyDown", f.txtUuid, New KeyEventArgs(Keys.Enter))
                               Next
                               f.GuardarToolStripButton.PerformClick()
                               f.Close()
                           End Sub)
            End Using
        Finally
            modCnx = cnx : modNomSvrSql = svr
            Directory.Delete(tope, True)
        End Try
        Assert.Equal({"No autorizado...: No coincide el importe de la póliza  1,160.00,"}, d.Mensajes.Select(Function(m) m.Split(ChrW(13))(0)))
        Assert.Equal(nuevo, Servidor.Leer("BDOpe", "SELECT OpeDoc_Uuid FROM OpeDoc").Rows(0)(0).ToString)
        Assert.Equal(nuevo, Servidor.Leer(Cnt, "SELECT CntPol_Uuid FROM CntPol").Rows(0)(0).ToString)
        ' The UUID sits only on the inventory row, the account switched to require it, together
        ' with the supplier's RFC.
        Assert.Equal({"1150 ACE010101AAA"}, Servidor.Leer(Cnt, "SELECT CntCdx_Cta, CntCdx_Rfc FROM CntCdx WHERE CntCdx_Uuid = @p0", nuevo).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim & " " & r(1).ToString.Trim))
    End Sub

    <Fact>
    Public Sub Imprimir_manda_al_visor_los_renglones_grabados_y_los_datos_de_la_compra()
        Compra()
        ' Position 9 shows the report in the viewer.
        Parametros(2, 9, 10)
        Dim rep As ReportDocument = Nothing
        Dim d As New Dialogos
        ' The viewer's report document is captured when the viewer opens, so its data and
        ' parameters can be inspected.
        d.Al(Of frmCom_ImpReportes)(Sub(r) rep = CType(r.CrystalReportViewer1.ReportSource, ReportDocument))
        ' El PDF va a la carpeta de compras en la unidad del programa, como en la instalación.
        Dim pdfs As String = Nothing, tope = Crear_carpeta(Mid(CurDir, 1, 2) & "\SierraDocs\Compras", pdfs)
        Try
            Using f = Abrir(d)
                d.Ejecutar(Sub()
                               f.ImprimirToolStripButton.PerformClick()
                               f.Close()
                           End Sub)
            End Using
        Finally
            ' The folder is deleted only if Crear_carpeta created it.
            If tope IsNot Nothing Then Directory.Delete(tope, True)
        End Try
        Assert.Equal(15, modRep)
        Assert.Equal({"100001 10"}, CType(rep.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) r("aIns").ToString.Trim & " " & CDec(r("aCan")).ToString("0.##")))
        ' The report gets currency PESOS, tax 160, R, the policy key, CREDITO and the amount in
        ' words for 1160. That last value is the conversion's text for 1160 pesos closed with
        ' M.N.).
        Assert.Equal(New Object() {"PESOS", 160D, "R", Pol, "CREDITO", "(MIL CIENTO SESENTA PESOS 00/100 M.N.)"},
                     {"Moneda", "Iva", "Reimpresion", "Poliza", "Cc", "ImporteTexto"}.Select(Function(p) rep.ParameterValues(p)).ToArray())
        Assert.Contains(Bitacora(), Function(b) b.StartsWith("R Reporte: Compra , A1, "))
        Assert.Empty(d.Mensajes)
    End Sub

    ''' <summary>
    ''' Cada regla detiene la modificación con su mensaje y la compra queda sin tocar: mes auditado en
    ''' contabilidad (al consultar) o en compras (al guardar), cuenta de la póliza que no está en el catálogo,
    ''' proveedor cuya zona no tiene cuenta (compra sin iva, iva por zona) y factura con pagos en la DIOT.
    ''' </summary>
    <Fact>
    Public Sub Reglas_impiden_guardar_con_su_mensaje()
        ' Each case adds one violation on top of the common setup, and exactly one message is
        ' expected, compared by its first line. The first case marks January audited in accounting
        ' with a 1 followed by eleven zeros. The second uses position 150 to mark January audited
        ' in purchases. The third removes the inventory account from the catalog.
        Dim casos As New List(Of (Preparar As Action, Mensaje As String)) From {
            (Sub() Servidor.Ejecutar(Cnt, "UPDATE CntPrm SET CntPrm_VecAud = '100000000000'"), "Movimiento no autorizado: El mes 01 está auditado."),
            (Sub() Parametros(2, 10, 150), "No autorizado...: Mes auditado.  "),
            (Sub() Servidor.Ejecutar(Cnt, "DELETE FROM CntCat WHERE CntCat_Clave = '1150'"), "Error en datos...: No existe la cuenta contable 1150"),
            (Sub()
                 ' Position 45 takes tax by zone. With the purchase tax set to 0, the supplier's
                 ' zone 001, whose account is empty, blocks the save.
                 Parametros(2, 10, 45)
                 Servidor.Ejecutar("BDOpe", "UPDATE OpeDoc SET OpeDoc_Iva = 0")
             End Sub, "Status: El proveedor no tiene asignada zona, o"),
            (Sub()
                 Parametros(2, 10, 64)
                 ' A DIOT row of type 1, keyed 100001A1, for invoice A1 of the same supplier,
                 ' stops the document from being replaced.
                 Servidor.Ejecutar("BDDot", "INSERT INTO DotDoc (DotDoc_Cve, DotDoc_Tip, DotDoc_Prv, DotDoc_Doc) VALUES ('100001A1', '1', '00001', 'A1')")
             End Sub,
             "Proceso no autorizado...: No se permite borrar el documento A1")}
        For Each caso In casos
            ' Every case restarts the data and parameters, so no change carries into the next one.
            ' Preparar runs afterwards, so it can override either.
            Compra()
            Parametros(2, 10)
            caso.Preparar()
            Dim d As New Dialogos
            Using f = Abrir(d)
                d.Ejecutar(Sub()
                               f.GuardarToolStripButton.PerformClick()
                               f.Close()
                           End Sub)
            End Using
            Assert.Equal({caso.Mensaje}, d.Mensajes.Select(Function(m) m.Split(ChrW(13))(0)))
            ' No modification log entry may be written when a rule stops the save.
            Assert.DoesNotContain(Bitacora(), Function(b) b.StartsWith("M "))
        Next
    End Sub

End Class
