Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Catálogos de insumos, selecciones y grupos para póliza, agrupaciones y tabla para la
''' aplicación contable, abiertos como los abre el menú (sin variables previas salvo modAc).
''' </summary>
Public Class CatalogosInsumosTests

    ''' <summary>
    ''' Hands the form, the handler name, the control and an Enter KeyEventArgs to Privado.Llamar,
    ''' so the named KeyDown handler runs as if Enter had been pressed in ctl. That is how these
    ''' tests fire the lookup and validation each field does on Enter.
    ''' </summary>
    Private Shared Sub Enter(f As Form, manejador As String, ctl As Control)
        Privado.Llamar(f, manejador, ctl, New KeyEventArgs(Keys.Enter))
    End Sub

    Private Shared Function Leer(sql As String, ParamArray valores() As Object) As DataTable
        Return Servidor.Leer("BDOpe", sql, valores)
    End Function

    ''' <summary>
    ''' Account keys go in with the spaces the catalog keeps, as in "5100 0001 0000 0000", so the
    ''' forms must match them against the 16 digits the user types without spaces.
    ''' </summary>
    Private Shared Sub Cuenta(cta As String, nom As String)
        Servidor.Ejecutar("BDCnt_000999_2024", "INSERT INTO CntCat (CntCat_Clave, CntCat_Nom) VALUES (@p0, @p1)", cta, nom)
    End Sub

    <Fact>
    Public Sub Alta_de_insumo_graba_tipo_y_numero_con_grupo_selecciones_y_recupera_y_al_volver_a_teclearlo_lo_modifica()
        Servidor.Reiniciar()
        ' Group 001 and selections 003 and 005 exist so the group combo and the selection list
        ' have entries to choose from.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeGpo (OpeGpo_Clave, OpeGpo_Desc) VALUES ('001', 'FERRETERIA')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeSel (OpeSel_Clave, OpeSel_Desc) VALUES ('003', 'SEL TRES')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeSel (OpeSel_Clave, OpeSel_Desc) VALUES ('005', 'SEL CINCO')")
        Dim d As New Dialogos
        Using f As New frmCom_AltaInsMp
            d.Ejecutar(Sub()
                           f.Show()
                           ' Type index 1 together with the typed "25" is expected to give the key
                           ' 100025, the type digit followed by the number padded to five digits.
                           f.cmbTip.SelectedIndex = 1
                           f.txtIns.Text = "25" : Enter(f, "txtIns_KeyDown", f.txtIns)
                           f.txtDes.Text = "TUERCA" : f.txtUco.Text = "PZA"
                           f.cmbGpo.SelectedIndex = 1
                           ' Item 1 of the list is selection 005, so the saved 100-character
                           ' OpeIns_Sel is expected to start "00001": one character per selection
                           ' number, with the fifth set.
                           f.clbSel.SetItemChecked(1, True)
                           f.chkRecRes.Checked = True
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            Dim t = Leer("SELECT OpeIns_Des, OpeIns_Uco, OpeIns_Tip, OpeIns_Gpo, OpeIns_Sel, OpeIns_Vec, OpeIns_Pco FROM OpeIns WHERE OpeIns_Cve = '100025'")
            Assert.Equal(1, t.Rows.Count)
            Dim r = t.Rows(0)
            Assert.Equal({"TUERCA", "PZA", "1", "001"}, {r(0).ToString, r(1).ToString, r(2).ToString, r(3).ToString.Trim})
            Assert.Equal(100, r(4).ToString.Length)
            Assert.Equal("00001", Mid(r(4).ToString, 1, 5))
            ' The chkRecRes check is expected to end up as '1' in the 100th character of
            ' OpeIns_Vec.
            Assert.Equal("1", Mid(r(5).ToString, 100, 1))
            ' frmCom_AltaInsMp has no cost field, so a new insumo is expected to be stored with
            ' cost 0.
            Assert.Equal(0D, CDec(r(6)))

            d.Ejecutar(Sub()
                           f.txtIns.Text = "25" : Enter(f, "txtIns_KeyDown", f.txtIns)
                           Assert.Equal("TUERCA", f.txtDes.Text)
                           Assert.True(f.clbSel.GetItemChecked(1))
                           Assert.True(f.chkRecRes.Checked)
                           f.txtDes.Text = "TUERCA 1/4"
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Dim todos = Leer("SELECT OpeIns_Des FROM OpeIns")
        Assert.Equal("TUERCA 1/4", Assert.Single(todos.Rows.Cast(Of DataRow))(0))
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Insumo_rechaza_clave_o_descripcion_vacias_y_no_borra_uno_con_compras_u_ordenes()
        Servidor.Reiniciar()
        ' Insumo 100001 gets a movement in OpeMov and 100002 an order in OpeMoc, so only 100003 is
        ' free to delete, which accounts for the two "relacionado" messages expected at the end.
        For Each ins In {"100001", "100002", "100003"}
            Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Tip) VALUES (@p0, 'INSUMO', '1')", ins)
        Next
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeMov (OpeMov_Cve, OpeMov_Ins, OpeMov_Can, OpeMov_Uni) VALUES ('C00001F1', '100001', 1, 1)")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeMoc (OpeMoc_Cve, OpeMoc_Ins, OpeMoc_Can, OpeMoc_Uni) VALUES ('2024000001', '100002', 1, 1)")
        Dim d As New Dialogos
        Using f As New frmCom_AltaInsMp
            d.Ejecutar(Sub()
                           f.Show()
                           f.cmbTip.SelectedIndex = 1
                           ' An empty key must flag an error and keep Guardar disabled.
                           f.txtIns.Text = "" : Enter(f, "txtIns_KeyDown", f.txtIns)
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtIns))
                           Assert.False(f.GuardarToolStripButton.Enabled)

                           f.txtIns.Text = "9" : Enter(f, "txtIns_KeyDown", f.txtIns)
                           f.GuardarToolStripButton.PerformClick()
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtDes))

                           For Each num In {"1", "2", "3"}
                               ' Nuevo clears the form before each key is loaded, so each Borrar
                               ' acts on the record just typed.
                               f.NuevoToolStripButton.PerformClick()
                               f.txtIns.Text = num : Enter(f, "txtIns_KeyDown", f.txtIns)
                               f.BorrarToolStripButton.PerformClick()
                           Next
                       End Sub)
        End Using
        Assert.Empty(Leer("SELECT * FROM OpeIns WHERE OpeIns_Cve = '100009'").Rows)
        Assert.Equal({"100001", "100002"}, Leer("SELECT OpeIns_Cve FROM OpeIns ORDER BY OpeIns_Cve").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        Assert.Equal(2, d.Mensajes.Where(Function(m) m.Contains("El registro está relacionado")).Count)
    End Sub

    <Fact>
    Public Sub Alta_de_insumo_con_costo_rechaza_costo_no_numerico_y_graba_costo_dolares_y_fecha()
        Servidor.Reiniciar()
        Dim d As New Dialogos
        Using f As New frmCom_AltaInsMpCto
            d.Ejecutar(Sub()
                           f.Show()
                           f.cmbTip.SelectedIndex = 1
                           f.txtIns.Text = "7" : Enter(f, "txtIns_KeyDown", f.txtIns)
                           f.txtDes.Text = "ACEITE"
                           ' A non-numeric cost must block the save entirely, which the empty
                           ' OpeIns read right after confirms.
                           f.txtPco.Text = "abc"
                           f.GuardarToolStripButton.PerformClick()
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtPco))
                           Assert.Empty(Leer("SELECT * FROM OpeIns").Rows)

                           f.txtPco.Text = "12.5" : f.txtCdl.Text = "0.75" : f.dtpFec.Value = New Date(2024, 1, 15)
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Dim r = Leer("SELECT OpeIns_Des, OpeIns_Pco, OpeIns_Cdl, OpeIns_Fec FROM OpeIns WHERE OpeIns_Cve = '100007'").Rows(0)
        Assert.Equal("ACEITE", r(0))
        Assert.Equal(12.5D, CDec(r(1)))
        Assert.Equal(0.75D, CDec(r(2)))
        ' Only the date part is compared, because the stored value may carry a time of day.
        Assert.Equal(New Date(2024, 1, 15), CDate(r(3)).Date)
    End Sub

    <Fact>
    Public Sub Seleccion_con_modAc_0_graba_en_OpeSel_la_cuenta_con_espacios_y_su_nombre()
        Servidor.Reiniciar()
        Cuenta("1100 0001 0002 0003", "BANCOS")
        Dim d As New Dialogos
        Using f As New frmCom_AltaSel2
            ' modAc is set before Show. The tests expect 0 to make this form write selections to
            ' OpeSel with an account, and 2 to make it write groups to OpeAcc with no account.
            modAc = 0
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtCve.Text = "5" : Enter(f, "txtCve_KeyDown", f.txtCve)
                           f.txtDes.Text = "PAPELERIA"
                           ' The unspaced "1100000100020003" must be matched to the catalog key
                           ' "1100 0001 0002 0003" and stored in that spaced form with its name,
                           ' while the key "5" is stored padded as "005".
                           f.txtCta.Text = "1100000100020003"
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Dim r = Leer("SELECT OpeSel_Clave, OpeSel_Desc, OpeSel_Cta, OpeSel_CtaNom FROM OpeSel").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"005", "PAPELERIA", "1100 0001 0002 0003", "BANCOS"}, r.ItemArray.Select(Function(v) v.ToString.Trim))
        Assert.Empty(Leer("SELECT * FROM OpeAcc").Rows)
    End Sub

    <Fact>
    Public Sub Grupo_para_poliza_con_modAc_2_graba_en_OpeAcc_sin_cuenta()
        Servidor.Reiniciar()
        Dim d As New Dialogos
        Using f As New frmCom_AltaSel2
            modAc = 2
            d.Ejecutar(Sub()
                           f.Show()
                           ' With modAc 2 the account frame is hidden, so no account is typed.
                           Assert.False(f.fraCta.Visible)
                           f.txtCve.Text = "7" : Enter(f, "txtCve_KeyDown", f.txtCve)
                           f.txtDes.Text = "MATERIALES"
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            ' modAc is shared module state, so it is put back to 0 before other tests open the
            ' form.
            modAc = 0
        End Using
        Dim r = Leer("SELECT OpeAcc_Clave, OpeAcc_Desc FROM OpeAcc").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"007", "MATERIALES"}, r.ItemArray.Select(Function(v) v.ToString.Trim))
        Assert.Empty(Leer("SELECT * FROM OpeSel").Rows)
    End Sub

    <Fact>
    Public Sub Seleccion_rechaza_clave_fuera_de_001_a_100_y_cuenta_que_no_existe()
        Servidor.Reiniciar()
        Dim d As New Dialogos
        Using f As New frmCom_AltaSel2
            modAc = 0
            d.Ejecutar(Sub()
                           f.Show()
                           ' Keys 0 and 101 fall outside 001 to 100, and each must flag txtCve and
                           ' disable Guardar.
                           For Each cve In {"0", "101"}
                               f.txtCve.Text = cve : Enter(f, "txtCve_KeyDown", f.txtCve)
                               Assert.NotEqual("", f.ErrorProv.GetError(f.txtCve))
                               Assert.False(f.GuardarToolStripButton.Enabled)
                           Next
                           f.txtCve.Text = "9" : Enter(f, "txtCve_KeyDown", f.txtCve)
                           ' Account 9999 is not in CntCat, so the save must be refused and OpeSel
                           ' left empty.
                           f.txtDes.Text = "SIN CUENTA VALIDA" : f.txtCta.Text = "9999"
                           f.GuardarToolStripButton.PerformClick()
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtCta))
                       End Sub)
        End Using
        Assert.Empty(Leer("SELECT * FROM OpeSel").Rows)
    End Sub

    <Fact>
    Public Sub Seleccion_marcada_en_un_insumo_o_grupo_usado_en_la_tabla_contable_no_se_borra_y_uno_libre_si()
        Servidor.Reiniciar()
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeSel (OpeSel_Clave, OpeSel_Desc) VALUES ('005', 'USADA')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeSel (OpeSel_Clave, OpeSel_Desc) VALUES ('006', 'LIBRE')")
        ' The "00001" prefix sets the fifth character, marking selection 005 as used by insumo
        ' 100001.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Sel) VALUES ('100001', 'INSUMO', @p0)", "00001" & StrDup(95, "0"))
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeAcc (OpeAcc_Clave, OpeAcc_Desc) VALUES ('007', 'USADO')")
        ' Group 007 appears as OpeTrc_Sel in the accounting table, so it counts as used even
        ' though no insumo names it.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeTrc (OpeTrc_Zon, OpeTrc_Sel, OpeTrc_Cta) VALUES ('001', '007', '5100')")
        Dim d As New Dialogos
        ' Each pair is (modAc, key). 005 and 007 are in use and must survive with a "relacionado"
        ' message each, while 006 is free and must be deleted.
        For Each caso In {(0, "5"), (0, "6"), (2, "7")}
            Using f As New frmCom_AltaSel2
                modAc = caso.Item1
                d.Ejecutar(Sub()
                               f.Show()
                               f.txtCve.Text = caso.Item2 : Enter(f, "txtCve_KeyDown", f.txtCve)
                               f.BorrarToolStripButton.PerformClick()
                           End Sub)
            End Using
        Next
        ' modAc is set back to 0 so the shared module value does not leak into later tests.
        modAc = 0
        Assert.Equal({"005"}, Leer("SELECT OpeSel_Clave FROM OpeSel").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString))
        Assert.Single(Leer("SELECT * FROM OpeAcc").Rows)
        Assert.Equal(2, d.Mensajes.Where(Function(m) m.Contains("El registro está relacionado")).Count)
    End Sub

    <Fact>
    Public Sub Agrupacion_graba_sus_insumos_con_cantidad_y_al_volver_a_guardar_los_reemplaza()
        Servidor.Reiniciar()
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeGpo (OpeGpo_Clave, OpeGpo_Desc) VALUES ('002', 'KIT')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco) VALUES ('100001', 'TORNILLO', 'PZA')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco) VALUES ('100002', 'TUERCA', 'PZA')")
        Dim d As New Dialogos
        ' Reads the group's rows sorted by insumo as "key=quantity" with one decimal, so the
        ' comparisons don't depend on row order or on how the quantity is stored.
        Dim renglones = Function() Leer("SELECT OpeAgr_Ins, OpeAgr_Can FROM OpeAgr WHERE OpeAgr_Gpo = '002' ORDER BY OpeAgr_Ins").Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & "=" & CDec(r(1)).ToString("0.0")).ToArray()
        Using f As New frmCom_AltaAgrupaciones
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtGpo.Text = "2" : Enter(f, "txtGpo_KeyDown", f.txtGpo)
                           Assert.Equal("KIT", f.lblDesGpo.Text)
                           ' "11" is expected to resolve to 100001 and "12" to 100002: the first
                           ' digit is the type and the rest is padded to five digits. Pressing
                           ' Enter in txtCan adds the first row, and btnAgregar adds the second,
                           ' so both ways of adding are covered.
                           f.txtIns.Text = "11" : Enter(f, "txtIns_KeyDown", f.txtIns)
                           f.txtCan.Text = "3" : Enter(f, "txtCan_KeyDown", f.txtCan)
                           f.txtIns.Text = "12" : Enter(f, "txtIns_KeyDown", f.txtIns)
                           f.txtCan.Text = "1.5" : f.btnAgregar.PerformClick()
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            Assert.Equal({"100001=3.0", "100002=1.5"}, renglones())

            d.Ejecutar(Sub()
                           ' Reloading group 002 must bring back its saved rows and enable Borrar.
                           ' Typing the full key 100001 must pick that row with its quantity 3,
                           ' and removing it and saving must replace the group's rows, leaving
                           ' only 100002.
                           f.txtGpo.Text = "2" : Enter(f, "txtGpo_KeyDown", f.txtGpo)
                           Assert.True(f.BorrarToolStripButton.Enabled)
                           f.txtIns.Text = "100001" : Enter(f, "txtIns_KeyDown", f.txtIns)
                           Assert.Equal("3", CDec(f.txtCan.Text).ToString("0"))
                           f.btnQuitar.PerformClick()
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.Equal({"100002=1.5"}, renglones())
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Agrupacion_rechaza_grupo_o_insumo_que_no_existen_y_cantidad_no_numerica()
        Servidor.Reiniciar()
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeGpo (OpeGpo_Clave, OpeGpo_Desc) VALUES ('002', 'KIT')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco) VALUES ('100001', 'TORNILLO', 'PZA')")
        Dim d As New Dialogos
        ' When the insumo selector opens, this picks type 0 and accepts it, which lets the check
        ' after mnuConIns show that nothing is returned while no group is loaded.
        d.Al(Of frmCom_ConsultaInsumos)(Sub(p)
                                             p.cmbTip.SelectedIndex = 0
                                             p.AceptarToolStripButton.PerformClick()
                                         End Sub)
        Using f As New frmCom_AltaAgrupaciones
            d.Ejecutar(Sub()
                           f.Show()
                           ' Sin agrupación tecleada el selector de insumos no deja ninguno.
                           f.mnuConIns.PerformClick()
                           Assert.Equal("", f.txtIns.Text)
                           f.txtGpo.Text = "9" : Enter(f, "txtGpo_KeyDown", f.txtGpo)
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtGpo))
                           Assert.False(f.GuardarToolStripButton.Enabled)

                           f.txtGpo.Text = "2" : Enter(f, "txtGpo_KeyDown", f.txtGpo)
                           ' "19" resolves to 100009, which does not exist, so the following
                           ' Agregar must add nothing. Neither that row nor the one with quantity
                           ' "abc" may reach the grid, as the final empty-grid check proves.
                           f.txtIns.Text = "19" : Enter(f, "txtIns_KeyDown", f.txtIns)
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtIns))
                           f.txtCan.Text = "1" : f.btnAgregar.PerformClick()

                           f.txtIns.Text = "11" : Enter(f, "txtIns_KeyDown", f.txtIns)
                           f.txtCan.Text = "abc" : f.btnAgregar.PerformClick()
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtCan))
                           Assert.Empty(CType(f.grdAgr.DataSource, DataTable).Rows)
                       End Sub)
        End Using
    End Sub

    ''' <summary>
    ''' Seeds zone 001, group 003 and one spaced account with its name, which the three
    ''' accounting-table tests rely on.
    ''' </summary>
    Private Shared Sub Zona_grupo_y_cuenta()
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeZon (OpeZon_Cve, OpeZon_Des) VALUES ('001', 'CENTRO')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeAcc (OpeAcc_Clave, OpeAcc_Desc) VALUES ('003', 'MATERIALES')")
        Cuenta("5100 0001 0000 0000", "COMPRAS DE MATERIALES")
    End Sub

    <Fact>
    Public Sub Tabla_contable_graba_un_renglon_por_zona_y_grupo_con_la_cuenta_y_su_nombre()
        Servidor.Reiniciar()
        Zona_grupo_y_cuenta()
        Dim d As New Dialogos
        Using f As New frmCom_AltaTabRef2
            d.Ejecutar(Sub()
                           f.Show()
                           ' The same zone and group are saved twice, first with amount 0 and then
                           ' 10. The second save must update the first row, so one row remains
                           ' with amount 10 and the account name, and OpeTrc_Ct2 stays null.
                           For Each importe In {"0", "10"}
                               f.txtZon.Text = "1" : Enter(f, "txtZon_KeyDown", f.txtZon)
                               f.txtSel.Text = "3" : Enter(f, "txtSel_KeyDown", f.txtSel)
                               f.txtCta.Text = "5100000100000000" : f.txtImp.Text = importe
                               f.GuardarToolStripButton.PerformClick()
                           Next
                           Assert.Equal(1, CType(f.grdTrc.DataSource, DataView).Count)
                       End Sub)
        End Using
        Dim r = Leer("SELECT OpeTrc_Zon, OpeTrc_Sel, OpeTrc_Cta, OpeTrc_Nom, OpeTrc_Imp, OpeTrc_Ct2 FROM OpeTrc").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"001", "003", "5100 0001 0000 0000", "COMPRAS DE MATERIALES"}, r.ItemArray.Take(4).Select(Function(v) v.ToString.Trim))
        Assert.Equal(10D, CDec(r(4)))
        Assert.True(IsDBNull(r(5)))
    End Sub

    <Fact>
    Public Sub Tabla_contable_imprime_sus_renglones_con_el_nombre_de_zona_y_grupo()
        Servidor.Reiniciar()
        Zona_grupo_y_cuenta()
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeTrc (OpeTrc_Zon, OpeTrc_Sel, OpeTrc_Cta, OpeTrc_Nom, OpeTrc_Imp) VALUES ('001', '003', '5100 0001 0000 0000', 'COMPRAS DE MATERIALES', 0)")
        Dim rep As ReportDocument = Nothing
        Dim d As New Dialogos
        ' Captures the ReportDocument handed to the viewer when frmCom_ImpReportes opens, so the
        ' test can inspect the report type and its data rows.
        d.Al(Of frmCom_ImpReportes)(Sub(r) rep = CType(r.CrystalReportViewer1.ReportSource, ReportDocument))
        Using f As New frmCom_AltaTabRef2
            d.Ejecutar(Sub()
                           f.Show()
                           f.ImprimirToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.IsType(Of cyrTabRef)(rep)
        Dim fila = Assert.Single(rep.DataSource.Rows.Cast(Of DataRow))
        ' The printed row must carry the zone and group descriptions, CENTRO and MATERIALES,
        ' looked up from their keys 001 and 003, besides the account.
        Assert.Equal({"CENTRO", "MATERIALES", "5100 0001 0000 0000"}, {fila("aDzo").ToString, fila("aDse").ToString, fila("aCta").ToString.Trim})
    End Sub

    <Fact>
    Public Sub Tabla_contable_rechaza_zona_grupo_o_cuenta_que_no_existen()
        Servidor.Reiniciar()
        Zona_grupo_y_cuenta()
        Dim d As New Dialogos
        Using f As New frmCom_AltaTabRef2
            d.Ejecutar(Sub()
                           f.Show()
                           ' Zone 9 and group 8 don't exist, and each must flag its own field and
                           ' keep Guardar disabled. Account 9999 must then block the save, so
                           ' OpeTrc stays empty.
                           f.txtZon.Text = "9" : Enter(f, "txtZon_KeyDown", f.txtZon)
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtZon))
                           f.txtZon.Text = "1" : Enter(f, "txtZon_KeyDown", f.txtZon)
                           f.txtSel.Text = "8" : Enter(f, "txtSel_KeyDown", f.txtSel)
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtSel))
                           Assert.False(f.GuardarToolStripButton.Enabled)

                           f.txtSel.Text = "3" : Enter(f, "txtSel_KeyDown", f.txtSel)
                           f.txtCta.Text = "9999" : f.txtImp.Text = "0"
                           f.GuardarToolStripButton.PerformClick()
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtCta))
                       End Sub)
        End Using
        Assert.Empty(Leer("SELECT * FROM OpeTrc").Rows)
    End Sub

End Class
