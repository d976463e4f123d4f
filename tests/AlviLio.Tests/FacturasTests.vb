Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Borrar (frmCom_ManBorFac), consultar y reimprimir (frmCom_ReimprimeFac) e importar
''' (frmCom_ImportarFacturas desde frmCom_Compras) compras. La compra C00001A1 de enero 2024 queda como la
''' graba frmCom_Compras: 10 tornillos a 100 más iva 16%, su póliza 0301000001 en BDCnt, su documento por
''' pagar en BDCxp y su renglón de la DIOT en BDDot.
''' </summary>
Public Class FacturasTests

    ''' <summary>
    ''' One key links the purchase to its other rows: OpeDoc_Pol, CntPol_Clave, CxpDoc_Pol,
    ''' CxpCdx_Pol and DotDoc_Pol all hold it. It is CntPol's type '03', month '01' and folio
    ''' '000001' joined.
    ''' </summary>
    Private Const Pol As String = "0301000001"

    ''' <summary>
    ''' With the default BDOpe it seeds the whole purchase across BDOpe, BDCnt, BDCxp and BDDot; any
    ''' other name gets only the catalog and purchase rows, which is what the import test reads
    ''' from.
    ''' </summary>
    Private Shared Sub Compra(Optional bd As String = "BDOpe")
        ' 10 TORNILLO at 100 give OpeDoc_SubTot 1000, and 16% iva gives 160, so the total is 1160,
        ' the amount in CxpDoc and the credit in CntCdx and CxpCdx. OpeDoc_Cve 'C00001A1' is
        ' OpeDoc_Tip 'C', OpeDoc_Num '00001' and OpeDoc_Fac 'A1' joined.
        For Each orden In {
            "INSERT INTO OpeCiu (OpeCiu_Cve, OpeCiu_Ciu, OpeCiu_Edo) VALUES ('001', 'CULIACAN', 'SINALOA')",
            "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Rfc, OpePrv_Nom, OpePrv_Dom, OpePrv_Ciu) VALUES ('00001', 'ACE010101AAA', 'ACEROS DEL NORTE', 'JUAREZ 10', '001')",
            "INSERT INTO OpeAlm (OpeAlm_Clave, OpeAlm_Desc) VALUES ('001', 'GENERAL')",
            "INSERT INTO OpeIva (OpeIva_Clave, OpeIva_Por, OpeIva_Dot, OpeIva_Des) VALUES ('1', 16, '0', 'IVA 16')",
            "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Tip, OpeIns_Iva, OpeIns_Pco) VALUES ('100001', 'TORNILLO', 'PZA', '1', '1', 100)",
            "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Alo, OpeDoc_Ald, OpeDoc_Fec, OpeDoc_Dsc, OpeDoc_Tca, OpeDoc_Ies, " &
                "OpeDoc_Piv, OpeDoc_Iva, OpeDoc_Mon, OpeDoc_Ped, OpeDoc_Fei, OpeDoc_Adu, OpeDoc_Tiv, OpeDoc_Pol, OpeDoc_Hoj, OpeDoc_Ord, OpeDoc_Cc, OpeDoc_LimCre, " &
                "OpeDoc_Uuid, OpeDoc_SubTot, OpeDoc_RetIsr, OpeDoc_RetIva, OpeDoc_TipFac) VALUES ('C00001A1', 'C', '00001', 'A1', 'ACEROS DEL NORTE', '001', '001', " &
                "'20240115', 0, 1, 0, 16, 160, '0', '', '20240115', '', '1', '" & Pol & "', '', '', '1', 0, '', 1000, 0, 0, '0')",
            "INSERT INTO OpeMov (OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Cto, OpeMov_Iva, OpeMov_Pes, OpeMov_Txt) VALUES ('C00001A1', '100001', 10, 100, 100, 160, 0, 'TORNILLO')"}
            Servidor.Ejecutar(bd, orden)
        Next
        ' Accounting, payable and DIOT rows are seeded only along with BDOpe.
        If bd <> "BDOpe" Then Return
        ' Pol is passed after the statement to fill its @p0 placeholder, here and in the inserts
        ' below.
        Servidor.Ejecutar("BDCnt_000999_2024", "INSERT INTO CntPol (CntPol_Clave, CntPol_Tip, CntPol_Mes, CntPol_Fol, CntPol_Fec, CntPol_Ori, CntPol_Uuid, CntPol_DescPol, CntPol_Tca, CntPol_NalExt) " &
                          "VALUES (@p0, '03', '01', '000001', '20240115', 'COM', '', 'F/ A1 ACEROS DEL NORTE', 1, 'N')", Pol)
        Servidor.Ejecutar("BDCnt_000999_2024", "INSERT INTO CntCdx (CntCdx_Clave, CntCdx_Cta, CntCdx_Nom, CntCdx_Des, CntCdx_Ref, CntCdx_Deb, CntCdx_Hab, CntCdx_Uuid, CntCdx_Rfc, CntCdx_Tc) " &
                          "VALUES (@p0, '1150', 'INVENTARIO', 'F/ A1', 'A1', 1000, 0, '', 'ACE010101AAA', 1), (@p0, '2100', 'PROVEEDORES', 'F/ A1', 'A1', 0, 1160, '', 'ACE010101AAA', 1)", Pol)
        ' CxpDoc_Cve '00001A101' is provider '00001', invoice 'A1' and number '01' joined,
        ' matching CxpDoc_Prv, CxpDoc_Doc and CxpDoc_Num.
        Servidor.Ejecutar("BDCxp_000999_2024", "INSERT INTO CxpDoc (CxpDoc_Cve, CxpDoc_Doc, CxpDoc_Num, CxpDoc_Prv, CxpDoc_Nom, CxpDoc_Imp, CxpDoc_Lim, CxpDoc_Fec, CxpDoc_Ven, CxpDoc_Tca, CxpDoc_Tip, CxpDoc_Pol, CxpDoc_Ori) " &
                          "VALUES ('00001A101', 'A1', '01', '00001', 'ACEROS DEL NORTE', 1160, 0, '20240115', '20240115', 1, '001', @p0, 'COM')", Pol)
        Servidor.Ejecutar("BDCxp_000999_2024", "INSERT INTO CxpCdx (CxpCdx_Cve, CxpCdx_Doc, CxpCdx_Num, CxpCdx_Prv, CxpCdx_Nom, CxpCdx_Nat, CxpCdx_Deb, CxpCdx_Hab, CxpCdx_Fec, CxpCdx_Ven, CxpCdx_Des, CxpCdx_Tca, CxpCdx_Tip, CxpCdx_Pol, CxpCdx_Ref) " &
                          "VALUES ('00001A101', 'A1', '01', '00001', 'ACEROS DEL NORTE', '0', 0, 1160, '20240115', '20240115', 'F/ A1/01 ACEROS DEL NORTE', 1, '001', @p0, '')", Pol)
        ' The DIOT row repeats the 1000 base and 160 iva of the purchase.
        Servidor.Ejecutar("BDDot", "INSERT INTO DotDoc (DotDoc_Cve, DotDoc_Tip, DotDoc_Prv, DotDoc_Doc, DotDoc_Fec, DotDoc_Ori, DotDoc_Pol, DotDoc_Va15, DotDoc_Iva15, DotDoc_VaTot, DotDoc_IvaTot) " &
                          "VALUES ('000001A1', '0', '00001', 'A1', '20240115', 'COM', @p0, 1000, 160, 1000, 160)", Pol)
    End Sub

    ''' <summary>modVecCom con "1" en las posiciones dadas (interfases a contabilidad, cxp y diot; 9 muestra el reporte).</summary>
    Private Shared Function Vector(ParamArray posiciones() As Integer) As String
        ' Positions are 1-based over a 250-character string of '0'. Vector(9) sets only the ninth
        ' character to '1', Vector() leaves all zeros, and a position outside 1..250 throws
        ' IndexOutOfRangeException.
        Dim v = StrDup(250, "0").ToCharArray()
        For Each p In posiciones
            v(p - 1) = "1"c
        Next
        Return New String(v)
    End Function

    Private Shared Function Cuantos(bd As String, tabla As String) As Integer
        Return Servidor.Leer(bd, "SELECT * FROM " & tabla).Rows.Count
    End Function

    Private Shared Function Bitacora() As String()
        ' Each entry is the type and the action joined by a space, e.g. 'B Baja: Compra , A1, ...'
        ' after a deletion.
        Return Servidor.Leer("BDSeg", "SELECT SegBitacora_Tip, SegBitacora_Act FROM SegBitacora").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & " " & r(1).ToString).ToArray()
    End Function

    <Fact>
    Public Sub Borrar_del_menu_imprime_la_compra_y_la_borra_con_sus_renglones_poliza_cxp_y_diot()
        Servidor.Reiniciar()
        Compra()
        ' La carpeta de los PDF, como la deja Validar_CarpetaDocTrf al arrancar el menú.
        Directory.CreateDirectory(Mid(CurDir(), 1, 2) & "\SierraDocs\Compras\" & Today.Year)
        ' modVecAud with all twelve positions at '0' leaves no month audited; the audited-month
        ' test below sets the first to '1', and the deletion is refused.
        modVecCom = Vector(9, 10, 22, 58, 59, 64) : modVecAud = StrDup(12, "0")
        Dim rep As ReportDocument = Nothing, vista As String = Nothing
        Dim d As New Dialogos
        d.Al(Of frmCom_ImpReportes)(Sub(r) rep = CType(r.CrystalReportViewer1.ReportSource, ReportDocument))
        ' Runs inside the modal frmCom_ManBorFac. It reads the count and total, prints, deletes,
        ' and reads the count again, so vista becomes '1 1,160.00 0'. Dialogos' default Respuesta
        ' answers the confirmation box with Yes.
        d.Al(Of frmCom_ManBorFac)(Sub(f)
                                     vista = f.lblNumFac.Text & " " & f.lblTot.Text
                                     f.ImprimirToolStripButton.PerformClick()
                                     f.BorrarToolStripButton.PerformClick()
                                     vista &= " " & f.lblNumFac.Text
                                 End Sub)
        d.Ejecutar(Sub()
                       Using f As New frmCom_ManBorFac
                           ' ShowDialog makes the form modal, so Dialogos' timer finds it and runs
                           ' its handler; when the handler returns, the form is closed.
                           f.ShowDialog()
                       End Using
                   End Sub)
        Assert.Equal("1 1,160.00 0", vista)
        Assert.Equal("C00001A1", rep.DataSource.Rows(0)("aCve").ToString.Trim)
        Assert.Equal("(MIL CIENTO SESENTA PESOS 00/100 M.N.)", rep.ParameterValues("ImporteTexto"))
        ' Only the first line of each message, up to the carriage return, is compared; the
        ' confirmation must be the one and only message.
        Assert.Equal({"Confirmar...: Desea borrar la factura A1"}, d.Mensajes.Select(Function(m) m.Split(ChrW(13))(0)))
        ' Each entry is 'database table', split on the space. Putting the name on both sides of
        ' Equal makes a failure show which table still has rows.
        For Each t In {"BDOpe OpeDoc", "BDOpe OpeMov", "BDCnt_000999_2024 CntPol", "BDCnt_000999_2024 CntCdx", "BDCxp_000999_2024 CxpDoc", "BDCxp_000999_2024 CxpCdx", "BDDot DotDoc"}
            Assert.Equal(t & " 0", t & " " & Cuantos(t.Split(" "c)(0), t.Split(" "c)(1)))
        Next
        Assert.Contains(Bitacora(), Function(b) b.StartsWith("B Baja: Compra , A1, "))
    End Sub

    ''' <summary>Abre Consultar compras como el menú (modStaRep = 1); el usuario la usa con el manejador dado.</summary>
    Private Shared Sub Consultar(d As Dialogos, usuario As Action(Of frmCom_ReimprimeFac))
        ' Registers the user's handler for frmCom_ReimprimeFac; ShowDialog below makes the form
        ' modal, so Dialogos calls the handler.
        d.Al(usuario)
        d.Ejecutar(Sub()
                       Dim f As New frmCom_ReimprimeFac
                       ' Set after New, as the menu does.
                       modRep = 0 : modTip = 0 : modStaRep = 1
                       f.ShowDialog()
                   End Sub)
        ' modStaRep is shared; 0 leaves later tests in selector mode.
        modStaRep = 0
    End Sub

    <Fact>
    Public Sub Consultar_del_menu_da_total_e_importe_con_letra_y_reimprime_la_compra_y_sus_etiquetas()
        Servidor.Reiniciar()
        Compra()
        ' La carpeta de los PDF, como la deja Validar_CarpetaDocTrf al arrancar el menú.
        Directory.CreateDirectory(Mid(CurDir(), 1, 2) & "\SierraDocs\Compras\" & Today.Year)
        modVecCom = Vector(9)
        Dim reportes As New List(Of ReportDocument), vista As String = Nothing
        Dim d As New Dialogos
        ' Collects every report opened, in order: the invoice first, the labels second.
        d.Al(Of frmCom_ImpReportes)(Sub(r) reportes.Add(CType(r.CrystalReportViewer1.ReportSource, ReportDocument)))
        Consultar(d, Sub(f)
                         f.CalcularToolStripButton1.PerformClick()
                         ' The grid total is formatted with '0.00', and lblTot carries thousands
                         ' separators, so the same 1160 appears as '1160.00' and '1,160.00'.
                         vista = f.lblNumFac.Text & " " & CDec(CType(f.grdDoc.DataSource, DataView)(0)("aTot")).ToString("0.00") & " " & f.lblTot.Text & " " & f.lblImporteTexto.Text
                         f.ImprimirToolStripButton.PerformClick()
                         ' The second print is the labels, one row per unit: the 10 tornillos give
                         ' folios 00000001 to 00000010, and OpeFol_FolEti is left at 10, the last
                         ' folio used.
                         f.Imprimir2ToolStripButton.PerformClick()
                     End Sub)
        Assert.Empty(d.Mensajes)
        Assert.Equal("1 1160.00 1,160.00 (MIL CIENTO SESENTA PESOS 00/100 M.N.)", vista)
        Assert.Equal(2, reportes.Count)
        Assert.EndsWith("CyrFacturaCompra2.rpt", reportes(0).FileName)
        Assert.Equal("(MIL CIENTO SESENTA PESOS 00/100 M.N.)", reportes(0).ParameterValues("ImporteTexto"))
        Assert.Equal(160D, CDec(reportes(0).ParameterValues("Iva")))
        ' The purchase was seeded with OpeDoc_Cc '1'; the report shows it as 'CREDITO'.
        Assert.Equal("CREDITO", reportes(0).ParameterValues("Cc"))
        Assert.Equal(Enumerable.Range(1, 10).Select(Function(n) n.ToString("00000000")), reportes(1).DataSource.Rows.Cast(Of DataRow).Select(Function(r) r("aFol1").ToString))
        Assert.Equal(10, CInt(Servidor.Leer("BDOpe", "SELECT OpeFol_FolEti FROM OpeFol").Rows(0)(0)))
        Assert.Contains(Bitacora(), Function(b) b.StartsWith("R Reporte: Reimprime compra A1, "))
    End Sub

    ''' <summary>Honorarios (tipo 1): isr e iva retenidos son porcentajes del subtotal, como los graba la compra.</summary>
    <Fact>
    Public Sub Consultar_honorarios_retiene_isr_e_iva_sobre_el_subtotal()
        Servidor.Reiniciar()
        Compra()
        ' Subtotal 1450, iva 16% = 232, isr retained 10% = 145, iva retained 10.6667% = 154.67
        ' (154.667 rounded). The total is 1450 + 232 - 145 - 154.67 = 1382.33, the lblTot asserted
        ' below.
        Servidor.Ejecutar("BDOpe", "UPDATE OpeDoc SET OpeDoc_SubTot = 1450, OpeDoc_Iva = 232, OpeDoc_RetIsr = 145, OpeDoc_RetIva = 154.67, OpeDoc_TipFac = '1'")
        Servidor.Ejecutar("BDOpe", "UPDATE OpeMov SET OpeMov_Can = 1, OpeMov_Uni = 1450, OpeMov_Cto = 1450, OpeMov_Iva = 232")
        modVecCom = Vector() : mdecPorRetIsr = 10 : mdecPorRetIva = 10.6667D
        Dim vista As String = Nothing
        Dim d As New Dialogos
        Consultar(d, Sub(f)
                         f.CalcularToolStripButton1.PerformClick()
                         vista = String.Join(" ", f.lblRetIsr.Text, f.lblRetIva.Text, f.lblTot.Text)
                     End Sub)
        Assert.Empty(d.Mensajes)
        Assert.Equal("145.00 154.67 1,382.33", vista)
    End Sub

    ''' <summary>Una compra sin ieps grabado (NULL) suma su total con subtotal e iva.</summary>
    <Fact>
    Public Sub Consultar_compra_sin_ieps_da_su_total()
        Servidor.Reiniciar()
        Compra()
        ' With OpeDoc_Ies NULL the total must still come to 1000 + 160 = 1160.00, the NULL adding
        ' nothing.
        Servidor.Ejecutar("BDOpe", "UPDATE OpeDoc SET OpeDoc_Ies = NULL")
        modVecCom = Vector()
        Dim total As String = Nothing
        Dim d As New Dialogos
        Consultar(d, Sub(f)
                         f.CalcularToolStripButton1.PerformClick()
                         total = CDec(CType(f.grdDoc.DataSource, DataView)(0)("aTot")).ToString("0.00")
                     End Sub)
        Assert.Equal("1160.00", total)
    End Sub

    <Fact>
    Public Sub Importar_pide_la_base_de_origen_lista_sus_compras_y_las_entrega_en_mdavFacs()
        Servidor.Reiniciar()
        ' Seeds only the purchase, in a second operational database; BDCnt, BDCxp and BDDot get
        ' nothing.
        Compra("BDOpe_000888_2024")
        ' Cleared first, so mInsert = 1 can only come from the import and the connection string
        ' only from the frmCom_Instancia handler.
        modstrcnnBDOpe2 = "" : mInsert = 0
        Dim mostrado As String = Nothing
        Dim d As New Dialogos
        ' The frmCom_Instancia handler points modstrcnnBDOpe2 at the seeded database, which is
        ' where the purchases are listed from.
        d.Al(Of frmCom_Instancia)(Sub(i) modstrcnnBDOpe2 = Servidor.Cadena("BDOpe_000888_2024"))
        d.Al(Of frmCom_ImportarFacturas)(Sub(f)
                                            mostrado = f.lblNumFac.Text & " " & f.lblTot.Text & " " & f.lblImporteTexto.Text
                                            ' Insertar sets mInsert to 1 and leaves the listed
                                            ' purchases in mdavFacs for frmCom_Compras.
                                            f.InsertarToolStripButton.PerformClick()
                                        End Sub)
        d.Ejecutar(Sub()
                       Using f As New frmCom_ImportarFacturas
                           f.ShowDialog()
                       End Using
                   End Sub)
        Assert.Empty(d.Mensajes)
        Assert.Equal("1 1,160.00 (MIL CIENTO SESENTA PESOS 00/100 M.N.)", mostrado)
        Assert.Equal(1, mInsert)
        Assert.Equal({"C00001A1"}, mdavFacs.Cast(Of DataRowView).Select(Function(r) r("aCve").ToString.Trim))
    End Sub

    <Fact>
    Public Sub Borrar_en_mes_auditado_se_rechaza_y_con_la_opcion_43_la_poliza_queda_cancelada()
        Servidor.Reiniciar()
        Compra()
        ' modVecAud, '1' followed by eleven '0', audits month 1, the month of the 20240115
        ' purchase, so the first Borrar is refused. Unlike the first deletion test, 43 replaces 22
        ' in modVecCom.
        modVecCom = Vector(9, 10, 43, 58, 59, 64) : modVecAud = "1" & StrDup(11, "0")
        Dim d As New Dialogos
        Using f As New frmCom_ManBorFac
            d.Ejecutar(Sub()
                           f.Show()
                           f.BorrarToolStripButton.PerformClick()
                           Assert.Equal(1, Cuantos("BDOpe", "OpeDoc"))
                           ' Clearing the audit between clicks lets the second Borrar reach its
                           ' confirmation.
                           modVecAud = StrDup(12, "0")
                           f.BorrarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.Equal({"Movimiento no autorizado...: El mes 1 está auditado.", "Confirmar...: Desea borrar la factura A1"}, d.Mensajes.Select(Function(m) m.Split(ChrW(13))(0)))
        Assert.Equal(0, Cuantos("BDOpe", "OpeDoc"))
        ' With option 43 the policy isn't deleted: CntPol keeps its row with CntPol_Uuid emptied,
        ' and both CntCdx rows become 'C A N C E L A D O' with 0 debit and 0 credit.
        Assert.Equal("", Servidor.Leer("BDCnt_000999_2024", "SELECT CntPol_Uuid FROM CntPol").Rows(0)(0).ToString)
        Assert.Equal({"C A N C E L A D O 0 0", "C A N C E L A D O 0 0"}, Servidor.Leer("BDCnt_000999_2024", "SELECT CntCdx_Nom, CntCdx_Deb, CntCdx_Hab FROM CntCdx").Rows.Cast(Of DataRow).
                         Select(Function(r) r(0).ToString.Trim & " " & CDec(r(1)).ToString("0") & " " & CDec(r(2)).ToString("0")))
    End Sub

    <Fact>
    Public Sub Un_filtro_sin_coincidencias_no_deja_borrar_ni_reimprimir_la_compra_que_ya_no_se_lista()
        Servidor.Reiniciar()
        Compra()
        modVecCom = Vector(9, 22, 58, 59, 64) : modRep = 0 : modTip = 0 : modStaRep = 1
        Dim d As New Dialogos
        ' Any report opening would add 'reporte' to Mensajes, so the Empty assertion below also
        ' proves nothing was printed.
        d.Al(Of frmCom_ImpReportes)(Sub(r) d.Mensajes.Add("reporte"))
        Using f As New frmCom_ManBorFac, r As New frmCom_ReimprimeFac
            d.Ejecutar(Sub()
                           f.Show()
                           ' 'B' matches no invoice (only A1 exists), so the list is empty and
                           ' lblNumFac shows 0.
                           f.txtFactura.Text = "B"
                           Assert.Equal("0", f.lblNumFac.Text)
                           f.BorrarToolStripButton.PerformClick()
                           r.Show()
                           r.txtFactura.Text = "B"
                           r.ImprimirToolStripButton.PerformClick()
                       End Sub)
        End Using
        modStaRep = 0
        Assert.Empty(d.Mensajes)
        ' Borrar did nothing: the purchase is still in OpeDoc.
        Assert.Equal(1, Cuantos("BDOpe", "OpeDoc"))
    End Sub

    <Fact>
    Public Sub Un_periodo_sin_compras_no_deja_nada_que_reimprimir_ni_importar()
        Servidor.Reiniciar()
        ' No Compra here: the period has no purchases, and nothing is seeded into
        ' BDOpe_000888_2024 either.
        modVecCom = Vector(9) : modRep = 0 : modTip = 0 : modStaRep = 1
        modstrcnnBDOpe2 = "" : mInsert = 0
        Dim importar As String = Nothing
        Dim d As New Dialogos
        d.Al(Of frmCom_Instancia)(Sub(i) modstrcnnBDOpe2 = Servidor.Cadena("BDOpe_000888_2024"))
        d.Al(Of frmCom_ImportarFacturas)(Sub(i)
                                            importar = i.lblNumFac.Text
                                            i.InsertarToolStripButton.PerformClick()
                                        End Sub)
        Using r As New frmCom_ReimprimeFac, i As New frmCom_ImportarFacturas
            d.Ejecutar(Sub()
                           r.Show()
                           Assert.Equal("0", r.lblNumFac.Text)
                           Assert.False(r.ImprimirToolStripButton.Enabled)
                           ' The import still asks for the base through frmCom_Instancia and then
                           ' lists nothing.
                           i.ShowDialog()
                       End Sub)
        End Using
        modStaRep = 0
        Assert.Empty(d.Mensajes)
        Assert.Equal("0", importar)
        Assert.False(mInsert = 1 AndAlso mdavFacs.Count > 0)   ' lo que revisa frmCom_Compras antes de registrar
    End Sub

End Class
