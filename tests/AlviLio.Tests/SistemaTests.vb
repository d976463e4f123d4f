Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Acerca de, bitácora de seguridad, auditorías COM-CXP y COM-CNT, asignación de grupos y
''' selecciones a insumos y compras anuales mes por mes.
''' </summary>
Public Class SistemaTests

    ''' <summary>
    ''' Lower bound of every date range used below.
    ''' </summary>
    Private Shared ReadOnly Enero As Date = New Date(2024, 1, 1)

    ''' <summary>Una compra (u otro documento) con un renglón: OpeDoc y OpeMov.</summary>
    Private Shared Sub Documento(fac As String, fec As Date, can As Decimal, uni As Decimal, Optional iva As Decimal = 0, Optional retIva As Decimal = 0,
                                 Optional pol As String = Nothing, Optional tip As String = "C", Optional prv As String = "00001", Optional ins As String = "100001")
        ' The key is type, then supplier, then invoice, as in C00001F1. A type-E document with the
        ' same invoice gets its own key, E00001F6.
        Dim cve = tip & prv & fac
        ' A missing policy is sent as DBNull, because AddWithValue with Nothing would leave the
        ' parameter without a value.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Alo, OpeDoc_Fec, OpeDoc_Iva, OpeDoc_Ies, OpeDoc_RetIsr, OpeDoc_RetIva, OpeDoc_Pol) " &
                          "VALUES (@p0, @p1, @p2, @p3, 'PROVEEDOR UNO', '001', @p4, @p5, 0, 0, @p6, @p7)", cve, tip, prv, fac, fec, iva, retIva, If(pol, CObj(DBNull.Value)))
        ' One movement per document. With 2 × 50 = 100 and iva 16, most purchases here total 116.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeMov (OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni, OpeMov_Iva) VALUES (@p0, @p1, @p2, @p3, 0)", cve, ins, can, uni)
    End Sub

    Private Shared Sub Bitacora(usr As String, act As String, fec As Date)
        ' User, activity and timestamp are the only varying columns, which are what the
        ' consultation and deletion filter on.
        Servidor.Ejecutar("BDSeg", "INSERT INTO SegBitacora (SegBitacora_Usr, SegBitacora_Nom, SegBitacora_Tip, SegBitacora_Act, SegBitacora_Fec, SegBitacora_Pc) VALUES (@p0, 'USUARIO', 'A', @p1, @p2, 'PC')", usr, act, fec)
    End Sub

    Private Shared Function Vista(grid As DataGridView) As DataRowView()
        ' Reads the rows through the grid's DataView, so any row filter or sort the form applies
        ' shows up in the result.
        Return CType(grid.DataSource, DataView).Cast(Of DataRowView).ToArray()
    End Function

    <Fact>
    Public Sub Acerca_de_muestra_la_version_y_la_empresa()
        ' Set before the form is created and shown.
        modNombreEmpresa = "EMPRESA DE PRUEBA"
        Using f As New frmCom_AcercaDe
            Dim d As New Dialogos
            d.Ejecutar(Sub() f.Show())
            ' Contains allows other text around the version.
            Assert.Contains(modVersionSoftware, f.lblVersion.Text)
            Assert.Equal("EMPRESA DE PRUEBA", f.lblEmpresa.Text)
        End Using
    End Sub

    <Fact>
    Public Sub Consulta_de_seguridad_lista_la_bitacora_del_rango_con_el_dia_final_y_del_usuario_capturado()
        Servidor.Reiniciar()
        ' One entry early in the range, one in the evening of the range's last day, and one after
        ' the range.
        Bitacora("0001", "Alta: Insumo, 100001", New Date(2024, 1, 5, 9, 0, 0))
        Bitacora("0002", "Borrado: Grupo, 001", New Date(2024, 1, 31, 18, 0, 0))
        Bitacora("0001", "Alta: Grupo, 002", New Date(2024, 2, 1, 8, 0, 0))
        Dim d As New Dialogos
        Using f As New frmCom_ConsultaSeguridad
            d.Ejecutar(Sub()
                           f.Show()
                           ' dtpFec2 holds the last day at midnight. The expected list still
                           ' includes the 18:00 entry, so the whole final day counts.
                           f.dtpFec1.Value = Enero : f.dtpFec2.Value = New Date(2024, 1, 31)
                           f.btnConsultar.PerformClick()
                           Assert.Equal({"Alta: Insumo, 100001", "Borrado: Grupo, 001"}, Vista(f.grdSeg).Select(Function(r) r("aAct").ToString))
                           ' The same range, narrowed to this user's entries.
                           f.txtUsr.Text = "0002"
                           f.btnConsultar.PerformClick()
                           Assert.Equal({"Borrado: Grupo, 001"}, Vista(f.grdSeg).Select(Function(r) r("aAct").ToString))
                       End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Consulta_de_seguridad_imprime_la_bitacora_con_su_rango_y_los_usuarios_sin_contrasena()
        Servidor.Reiniciar()
        Bitacora("0001", "Alta: Insumo, 100001", New Date(2024, 1, 5))
        Bitacora("0002", "Borrado: Grupo, 001", New Date(2024, 1, 6))
        ' The password is seeded so the user report can be checked for not carrying it.
        Servidor.Ejecutar("BDSeg", "INSERT INTO SegUsuarios (SegUsuarios_Cve, SegUsuarios_Nom, SegUsuarios_Psw) VALUES ('0001', 'PRUEBA', 'SECRETA')")
        Dim reportes As New List(Of ReportDocument)
        Dim d As New Dialogos
        ' Every report form that opens is intercepted and its ReportSource is kept in order: the
        ' bitácora report first, the users report second.
        d.Al(Of frmCom_ImpReportes)(Sub(r) reportes.Add(CType(r.CrystalReportViewer1.ReportSource, ReportDocument)))
        Using f As New frmCom_ConsultaSeguridad
            d.Ejecutar(Sub()
                           f.Show()
                           f.dtpFec1.Value = Enero : f.dtpFec2.Value = New Date(2024, 1, 31) : f.txtUsr.Text = "0001"
                           f.btnConsultar.PerformClick()
                           f.btnImprimir.PerformClick()
                           f.btnUsuarios.PerformClick()
                       End Sub)
        End Using
        Assert.IsType(Of cyrRepSeguridad)(reportes(0))
        ' Only user 0001's entry in the range remains.
        Assert.Equal("Alta: Insumo, 100001", Assert.Single(reportes(0).DataSource.Rows.Cast(Of DataRow))("aAct"))
        ' RangoFechas is expected to mention the user filter besides the dates.
        Assert.Contains("Usuario 0001", CStr(reportes(0).ParameterValues("RangoFechas")))
        Assert.IsType(Of cyrRepUsuarios)(reportes(1))
        Dim usuario = Assert.Single(reportes(1).DataSource.Rows.Cast(Of DataRow))
        Assert.Equal("PRUEBA", usuario("aNom").ToString.Trim)
        ' Checks every column of the single row, so the password cannot appear under any column
        ' name.
        Assert.DoesNotContain("SECRETA", usuario.ItemArray.Select(Function(v) v.ToString.Trim))
    End Sub

    <Fact>
    Public Sub Borrar_seguridad_borra_hasta_el_dia_elegido_incluido_solo_si_se_confirma()
        Servidor.Reiniciar()
        ' Deleting through the 31st must take the first two entries, including the one at 23:00,
        ' and keep the next month's.
        Bitacora("0001", "uno", New Date(2024, 1, 5))
        Bitacora("0001", "dos", New Date(2024, 1, 31, 23, 0, 0))
        Bitacora("0001", "tres", New Date(2024, 2, 1, 8, 0, 0))
        Dim d As New Dialogos
        ' The upper bound keeps out the entry the deletion itself records, which carries the
        ' current time.
        Dim actividades = Function() Servidor.Leer("BDSeg", "SELECT SegBitacora_Act FROM SegBitacora WHERE SegBitacora_Fec < @p0 ORDER BY SegBitacora_Fec", New Date(2024, 3, 1)).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray()
        Using f As New frmCom_BorrarSeguridad
            d.Ejecutar(Sub()
                           f.Show()
                           f.dtpFec.Value = New Date(2024, 1, 31)
                           ' The first attempt is declined, and nothing may change.
                           d.Respuesta = DialogResult.No
                           f.btnBorrar.PerformClick()
                           Assert.Equal({"uno", "dos", "tres"}, actividades())
                           d.Respuesta = DialogResult.Yes
                           f.btnBorrar.PerformClick()
                       End Sub)
        End Using
        Assert.Equal({"tres"}, actividades())
        ' 2 counts "uno" and "dos".
        Assert.Contains(d.Mensajes, Function(m) m.Contains("Renglones borrados: 2"))
        ' Exactly one type-B entry, so the declined attempt recorded none of that type.
        Assert.Single(Servidor.Leer("BDSeg", "SELECT * FROM SegBitacora WHERE SegBitacora_Tip = 'B'").Rows)
    End Sub

    ''' <summary>Compras de enero contra CxP: F1 cuadra (con iva retenido), F2 con otro importe, F3 sin documento, F4 con otro cargo.</summary>
    Private Shared Sub Compras_y_cxp()
        Servidor.Reiniciar()
        ' F1 totals 2 × 50 + 16 − 10 retained = 106, matching its CxP amount and charge of 106.
        Documento("F1", New Date(2024, 1, 10), 2, 50, iva:=16, retIva:=10)
        Documento("F2", New Date(2024, 1, 11), 2, 50, iva:=16)
        Documento("F3", New Date(2024, 1, 12), 2, 50, iva:=16)
        Documento("F4", New Date(2024, 1, 31), 2, 50, iva:=16)
        ' F5 falls in February and F6 is type E, so neither appears in the January purchase audit.
        Documento("F5", New Date(2024, 2, 1), 2, 50, iva:=16)
        Documento("F6", New Date(2024, 1, 15), 2, 50, tip:="E")
        ' Tuples are (invoice, CxpDoc_Imp, CxpCdx_Hab). F2's amount of 100 differs from its 116
        ' total. F4's amount matches, but its charge is 100.
        For Each c In {("F1", 106D, 106D), ("F2", 100D, 116D), ("F4", 116D, 100D)}
            ' Key is supplier, invoice and number 01, as in 00001F101.
            Servidor.Ejecutar("BDCxp_000999_2024", "INSERT INTO CxpDoc (CxpDoc_Cve, CxpDoc_Doc, CxpDoc_Num, CxpDoc_Prv, CxpDoc_Imp) VALUES (@p0, @p1, '01', '00001', @p2)", "00001" & c.Item1 & "01", c.Item1, c.Item2)
            Servidor.Ejecutar("BDCxp_000999_2024", "INSERT INTO CxpCdx (CxpCdx_Cve, CxpCdx_Doc, CxpCdx_Num, CxpCdx_Prv, CxpCdx_Nat, CxpCdx_Deb, CxpCdx_Hab) VALUES (@p0, @p1, '01', '00001', '0', 0, @p2)", "00001" & c.Item1 & "01", c.Item1, c.Item3)
        Next
    End Sub

    <Fact>
    Public Sub Auditoria_cxp_lista_cada_compra_del_rango_con_su_total_lo_de_cxp_y_la_diferencia()
        Compras_y_cxp()
        Dim d As New Dialogos
        Using f As New frmCom_ConsultarAudCxp
            d.Ejecutar(Sub()
                           f.Show()
                           f.dtpFec1.Value = Enero : f.dtpFec2.Value = New Date(2024, 1, 31)
                           f.btnConsultar.PerformClick()
                           ' aDif is the total minus the CxP amount: F2 116 − 100 = 16, F3 116 − 0
                           ' = 116. F4 has a difference of 0 and is still flagged for its charge.
                           Assert.Equal({"F1 106.00 106.00 0.00 ", "F2 116.00 100.00 16.00 IMPORTE DIFERENTE", "F3 116.00 0.00 116.00 NO EXISTE EN CXP", "F4 116.00 116.00 0.00 CARGO DIFERENTE"},
                                        Vista(f.grdAud).Select(Function(r) String.Join(" ", r("aFac").ToString.Trim, CDec(r("aTot")).ToString("0.00"), CDec(r("aCxp")).ToString("0.00"), CDec(r("aDif")).ToString("0.00"), r("aObs"))))
                           ' Ticking chkDif without another Consultar click narrows the view to
                           ' the three flagged rows, dropping F1.
                           f.chkDif.Checked = True
                           Assert.Equal(3, Vista(f.grdAud).Length)
                       End Sub)
        End Using
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Auditoria_cxp_imprime_solo_las_compras_con_diferencias_cuando_se_piden()
        Compras_y_cxp()
        Dim rep As ReportDocument = Nothing
        Dim d As New Dialogos
        d.Al(Of frmCom_ImpReportes)(Sub(r) rep = CType(r.CrystalReportViewer1.ReportSource, ReportDocument))
        Using f As New frmCom_ConsultarAudCxp
            d.Ejecutar(Sub()
                           f.Show()
                           f.dtpFec1.Value = Enero : f.dtpFec2.Value = New Date(2024, 1, 31)
                           ' No Consultar click comes before printing, yet the report is expected
                           ' to hold the flagged rows of the range.
                           f.chkDif.Checked = True
                           f.btnImprimir.PerformClick()
                       End Sub)
        End Using
        Assert.IsType(Of cyrComprasCxp)(rep)
        Assert.Equal({"F2", "F3", "F4"}, rep.DataSource.Rows.Cast(Of DataRow).Select(Function(r) r("aFac").ToString.Trim))
        ' The Aud parameter names the printed subset.
        Assert.Equal("CON DIFERENCIAS", rep.ParameterValues("Aud"))
    End Sub

    ''' <summary>
    ''' Compras de enero contra contabilidad: F1 con póliza cuadrada (el iva retenido no cuenta), F2 con póliza
    ''' descuadrada, F3 sin póliza, F4 con una póliza que no existe, F5 con póliza de otro importe.
    ''' </summary>
    Private Shared Sub Compras_y_polizas()
        Servidor.Reiniciar()
        ' F1 is compared at 116, not 106: its policy balances 116 against 116 although 10 of iva
        ' was retained.
        Documento("F1", New Date(2024, 1, 10), 2, 50, iva:=16, retIva:=10, pol:="0301000001")
        Documento("F2", New Date(2024, 1, 11), 2, 50, iva:=16, pol:="0301000002")
        Documento("F3", New Date(2024, 1, 12), 2, 50, iva:=16)
        ' Policy 0301000009 is never inserted in CntPol.
        Documento("F4", New Date(2024, 1, 13), 2, 50, iva:=16, pol:="0301000009")
        Documento("F5", New Date(2024, 1, 14), 2, 50, iva:=16, pol:="0301000005")
        Documento("F6", New Date(2024, 2, 1), 2, 50, iva:=16)
        ' Tuples are (policy, debit to 5100, credit to 2100). 0002 debits 116 but credits 100, and
        ' 0005 balances at 100 against a 116 purchase.
        For Each p In {("0301000001", 116D, 116D), ("0301000002", 116D, 100D), ("0301000005", 100D, 100D)}
            Dim bd = "BDCnt_000999_2024"
            Servidor.Ejecutar(bd, "INSERT INTO CntPol (CntPol_Clave, CntPol_Tip, CntPol_Mes, CntPol_Fol) VALUES (@p0, '03', '01', '000001')", p.Item1)
            Servidor.Ejecutar(bd, "INSERT INTO CntCdx (CntCdx_Clave, CntCdx_Cta, CntCdx_Deb, CntCdx_Hab) VALUES (@p0, '5100', @p1, 0)", p.Item1, p.Item2)
            Servidor.Ejecutar(bd, "INSERT INTO CntCdx (CntCdx_Clave, CntCdx_Cta, CntCdx_Deb, CntCdx_Hab) VALUES (@p0, '2100', 0, @p1)", p.Item1, p.Item3)
        Next
    End Sub

    <Fact>
    Public Sub Auditoria_cnt_lista_cada_compra_del_rango_contra_su_poliza()
        Compras_y_polizas()
        Dim d As New Dialogos
        Using f As New frmCom_ConsultarAudCnt
            d.Ejecutar(Sub()
                           f.Show()
                           f.dtpFec1.Value = Enero : f.dtpFec2.Value = New Date(2024, 1, 31)
                           f.btnConsultar.PerformClick()
                           ' aDeb and aHab are the policy's sums. F3 has no policy key and F4
                           ' points to a missing policy; both show 0 and NO REGISTRADA.
                           Assert.Equal({"F1 116.00 116.00 116.00 ", "F2 116.00 116.00 100.00 PÓLIZA DESCUADRADA", "F3 116.00 0.00 0.00 NO REGISTRADA",
                                         "F4 116.00 0.00 0.00 NO REGISTRADA", "F5 116.00 100.00 100.00 IMPORTE DIFERENTE"},
                                        Vista(f.grdAud).Select(Function(r) String.Join(" ", r("aFac").ToString.Trim, CDec(r("aTot")).ToString("0.00"), CDec(r("aDeb")).ToString("0.00"), CDec(r("aHab")).ToString("0.00"), r("aObs"))))
                           ' rad1 narrows the view to the unregistered purchases.
                           f.rad1.Checked = True
                           Assert.Equal({"F3", "F4"}, Vista(f.grdAud).Select(Function(r) r("aFac").ToString.Trim))
                       End Sub)
        End Using
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Auditoria_cnt_imprime_las_no_registradas_o_las_compras_con_diferencias()
        Compras_y_polizas()
        Dim reportes As New List(Of ReportDocument)
        Dim d As New Dialogos
        d.Al(Of frmCom_ImpReportes)(Sub(r) reportes.Add(CType(r.CrystalReportViewer1.ReportSource, ReportDocument)))
        Using f As New frmCom_ConsultarAudCnt
            d.Ejecutar(Sub()
                           f.Show()
                           f.dtpFec1.Value = Enero : f.dtpFec2.Value = New Date(2024, 1, 31)
                           ' First print: unregistered purchases only, expected as cyrAudCnt.
                           f.rad1.Checked = True
                           f.btnImprimir.PerformClick()
                           ' Second print: every purchase with any problem, expected as
                           ' cyrComprasCnt, so only F1 is left out.
                           f.rad0.Checked = True : f.chkDif.Checked = True
                           f.btnImprimir.PerformClick()
                       End Sub)
        End Using
        Dim facturas = Function(rep As ReportDocument) rep.DataSource.Rows.Cast(Of DataRow).Select(Function(r) r("aFac").ToString.Trim).ToArray()
        Assert.IsType(Of cyrAudCnt)(reportes(0))
        Assert.Equal({"F3", "F4"}, facturas(reportes(0)))
        Assert.IsType(Of cyrComprasCnt)(reportes(1))
        Assert.Equal({"F2", "F3", "F4", "F5"}, facturas(reportes(1)))
        Assert.Equal("CON DIFERENCIAS", reportes(1).ParameterValues("Aud"))
    End Sub

    <Fact>
    Public Sub Asignar_grupos_de_poliza_cambia_solo_sus_posiciones_en_el_vector_del_insumo()
        Servidor.Reiniciar()
        ' Only groups 002 and 004 exist, so the checked list holds two items standing for vector
        ' positions 2 and 4.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeAcc (OpeAcc_Clave, OpeAcc_Desc) VALUES ('002', 'GRUPO DOS'), ('004', 'GRUPO CUATRO')")
        ' 100002 starts as 1001, with positions 1 and 4 set; 100001 is NULL.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Sel) VALUES ('100001', 'UNO', NULL), ('100002', 'DOS', '1001')")
        Dim d As New Dialogos
        Using f As New frmCom_AsignarGpo
            d.Ejecutar(Sub()
                           f.Show()
                           ' Making row 1 current loads 100002's vector into the checked list.
                           f.grdIns.CurrentCell = f.grdIns.Rows(1).Cells("aCve")
                           ' Position 2 of 1001 is 0 and position 4 is 1.
                           Assert.Equal({False, True}, {f.clbAcc.GetItemChecked(0), f.clbAcc.GetItemChecked(1)})
                           f.clbAcc.SetItemChecked(0, True) : f.clbAcc.SetItemChecked(1, False)
                           f.btnGuardar.PerformClick()
                       End Sub)
        End Using
        Dim sel = Servidor.Leer("BDOpe", "SELECT OpeIns_Sel FROM OpeIns ORDER BY OpeIns_Cve").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray()
        ' The insumo that was not touched stays NULL, which reads back as an empty string.
        Assert.Equal("", sel(0))
        ' 1001 becomes 1100 followed by 96 zeros. Position 1, which has no listed group, is kept;
        ' 2 is set, 4 is cleared, and the vector is written at 100 characters.
        Assert.Equal("1100" & StrDup(96, "0"), sel(1))
    End Sub

    <Fact>
    Public Sub Asignar_grupo_pone_el_grupo_a_los_insumos_elegidos_y_sin_elegir_avisa()
        Servidor.Reiniciar()
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeGpo (OpeGpo_Clave, OpeGpo_Desc) VALUES ('001', 'UNO'), ('002', 'DOS')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Gpo) VALUES ('100001', 'A', '001'), ('100002', 'B', '001'), ('100003', 'C', NULL)")
        Dim d As New Dialogos
        Using f As New frmCom_ManAsiGpo
            d.Ejecutar(Sub()
                           f.Show()
                           f.cmbGpo.SelectedIndex = 1
                           ' The first click, with no insumo selected, must only warn.
                           f.grdIns.ClearSelection()
                           f.btnAsignar.PerformClick()
                           ' Rows 0 and 2 are 100001 and 100003, and combo index 1 is group 002,
                           ' as the final assertion shows.
                           f.grdIns.Rows(0).Selected = True : f.grdIns.Rows(2).Selected = True
                           f.btnAsignar.PerformClick()
                       End Sub)
        End Using
        Assert.Equal({"002", "001", "002"}, Servidor.Leer("BDOpe", "SELECT OpeIns_Gpo FROM OpeIns ORDER BY OpeIns_Cve").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString.Trim))
        ' Exactly one message, so the second assignment succeeds without any.
        Assert.Equal({"Asignar grupo: Elija el grupo y los insumos."}, d.Mensajes)
    End Sub

    <Fact>
    Public Sub Asignar_seleccion_marca_y_quita_su_posicion_en_el_vector_de_los_insumos_elegidos()
        Servidor.Reiniciar()
        ' Combo index 1 is selection 003, vector position 3.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeSel (OpeSel_Clave, OpeSel_Desc) VALUES ('001', 'UNO'), ('003', 'TRES')")
        ' 100001 starts with a one-character vector; 100002 is NULL.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Sel) VALUES ('100001', 'A', '1'), ('100002', 'B', NULL)")
        Dim d As New Dialogos
        ' First four vector characters of each insumo, in key order.
        Dim vectores = Function() Servidor.Leer("BDOpe", "SELECT OpeIns_Sel FROM OpeIns ORDER BY OpeIns_Cve").Rows.Cast(Of DataRow).Select(Function(r) Left(r(0).ToString, 4)).ToArray()
        Using f As New frmCom_ManAsiSel
            d.Ejecutar(Sub()
                           f.Show()
                           f.cmbSel.SelectedIndex = 1
                           f.grdIns.ClearSelection()
                           f.grdIns.Rows(0).Selected = True : f.grdIns.Rows(1).Selected = True
                           f.btnAsignar.PerformClick()
                           ' Assigning 003 to both turns "1" into "1010" and NULL into "0010".
                           Assert.Equal({"1010", "0010"}, vectores())
                           f.grdIns.ClearSelection()
                           f.grdIns.Rows(0).Selected = True
                           ' Removing 003 from 100001 clears only position 3, giving "1000".
                           f.btnQuitar.PerformClick()
                       End Sub)
        End Using
        Assert.Equal({"1000", "0010"}, vectores())
        ' Every vector, short or NULL before, is written at 100 characters.
        Assert.All(Servidor.Leer("BDOpe", "SELECT OpeIns_Sel FROM OpeIns").Rows.Cast(Of DataRow), Sub(r) Assert.Equal(100, r(0).ToString.Length))
    End Sub

    ''' <summary>
    ''' Modes 28 and 29 count units of insumo 100001 (2 in January, 3 in March). Modes 30 to 32
    ''' total amounts (2 × 10 and 3 × 10) by supplier, group and type. Only mode 28 also lists
    ''' 100002, which has no purchases.
    ''' </summary>
    <Theory>
    <InlineData(28, "cyrCompraSugeridad", "100001", 2, 3, 2)>
    <InlineData(29, "cyrCompraAnualPoInsumo", "100001", 2, 3, 1)>
    <InlineData(30, "cyrCompraAnualPorProveedor", "00001", 20, 30, 1)>
    <InlineData(31, "cyrCompraAnualPorGrupo", "001", 20, 30, 1)>
    <InlineData(32, "cyrCompraAnualPorTipo", "1", 20, 30, 1)>
    Public Sub Compra_anual_suma_cada_mes_las_compras_del_insumo_proveedor_grupo_o_tipo_y_lo_imprime(rep As Integer, reporte As String, clave As String, ene As Integer, mar As Integer, renglones As Integer)
        Servidor.Reiniciar()
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeGpo (OpeGpo_Clave, OpeGpo_Desc) VALUES ('001', 'FERRETERIA')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Tip, OpeIns_Gpo) VALUES ('100001', 'TORNILLO', 'PZA', '1', '001'), ('100002', 'SIN COMPRAS', 'PZA', '1', '001')")
        Documento("F1", New Date(2024, 1, 10), 2, 10)
        Documento("F2", New Date(2024, 3, 10), 3, 10)
        ' The type-E document is left out, so January stays at 2 rather than 102.
        Documento("F3", New Date(2024, 1, 20), 100, 1, tip:="E")
        ' Otro año en la misma BDOpe: no cuenta en el año de operación (modAno 2024).
        Documento("F4", New Date(2023, 1, 5), 7, 10)
        Dim impreso As ReportDocument = Nothing
        Dim d As New Dialogos
        d.Al(Of frmCom_ImpReportes)(Sub(r) impreso = CType(r.CrystalReportViewer1.ReportSource, ReportDocument))
        Using f As New frmCom_ConsultarAnualIns
            ' Set before Show, which is expected to fill grdAnu from them.
            modTip = 5 : modRep = rep : modStaRep = 1
            d.Ejecutar(Sub()
                           f.Show()
                           Dim filas = Vista(f.grdAnu)
                           Assert.Equal(renglones, filas.Length)
                           Dim fila = filas.Single(Function(r) r("aCve").ToString.Trim = clave)
                           ' Feb and Dic are 0. The total is ene + mar, and aPrm is that total
                           ' halved, as in (2 + 3) / 2 = 2.5 for mode 28.
                           Assert.Equal({ene, 0, mar, 0, ene + mar, (ene + mar) / 2D}, {fila("Ene"), fila("Feb"), fila("Mar"), fila("Dic"), fila("aTot"), fila("aPrm")}.Select(Function(v) CDec(v)).ToArray())
                           f.btnImprimir.PerformClick()
                       End Sub)
            ' Reset right after printing, since Module1 is shared by every test.
            modStaRep = 0
            Assert.Equal(reporte, impreso.GetType.Name)
            Assert.Equal(renglones, impreso.DataSource.Rows.Count)
            ' The printed data must carry the same total as the grid for the checked key.
            Assert.Equal(CDec(ene + mar), CDec(impreso.DataSource.Select("aCve = '" & clave & "'")(0)("aTot")))
            ' The Filtros parameter is expected to equal the form's caption.
            Assert.Equal(f.Text, impreso.ParameterValues("Filtros"))
        End Using
        Assert.Empty(d.Mensajes)
    End Sub

End Class
