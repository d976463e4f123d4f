Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Consultas y selectores de catálogos. Como selector (modStaRep = 0) dejan la clave en la
''' variable que lee quien llama; como consulta (modStaRep = 1, Reportes > Catálogos) imprimen los
''' renglones que muestran.
''' </summary>
Public Class ConsultasTests

    ''' <summary>En cada catálogo un renglón que no se elige y otro, después, con "ELEGID" en su nombre.</summary>
    Private Shared Sub Sembrar()
        ' The searches below must see only the seeded rows, and the print test asserts a single
        ' printed row, so seeding starts from Reiniciar.
        Servidor.Reiniciar()
        ' Each catalog gets a non-chosen row first and the chosen one second; 'ELEGID' matches
        ' both 'ELEGIDO' and 'ELEGIDA'. OpeAcc's chosen key is '003', unlike the others. Insumos:
        ' TORNILLO is type 1 group 001, TUERCA type 1 group 002, PINTURA type 2 group 002.
        For Each orden In {
            "INSERT INTO OpeGpo (OpeGpo_Clave, OpeGpo_Desc) VALUES ('001', 'OTRO'), ('002', 'GRUPO ELEGIDO')",
            "INSERT INTO OpeAlm (OpeAlm_Clave, OpeAlm_Desc) VALUES ('001', 'OTRO'), ('002', 'ALMACEN ELEGIDO')",
            "INSERT INTO OpeCiu (OpeCiu_Cve, OpeCiu_Ciu) VALUES ('001', 'OTRA'), ('002', 'CIUDAD ELEGIDA')",
            "INSERT INTO OpeIva (OpeIva_Clave, OpeIva_Por, OpeIva_Des) VALUES ('1', 0, 'OTRA'), ('2', 16, 'IVA ELEGIDO')",
            "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Nom, OpePrv_Gpo) VALUES ('00001', 'OTRO', '001'), ('00002', 'PROVEEDOR ELEGIDO', '002')",
            "INSERT INTO OpeSel (OpeSel_Clave, OpeSel_Desc) VALUES ('001', 'OTRA'), ('002', 'SELECCION ELEGIDA')",
            "INSERT INTO OpeAcc (OpeAcc_Clave, OpeAcc_Desc) VALUES ('001', 'OTRO'), ('003', 'GRUPO POLIZA ELEGIDO')",
            "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Tip, OpeIns_Gpo) VALUES ('100001', 'TORNILLO', 'PZA', '1', '001'), ('100025', 'TUERCA', 'PZA', '1', '002'), ('200007', 'PINTURA', 'LT', '2', '002')",
            "INSERT INTO OpeAgr (OpeAgr_Gpo, OpeAgr_Ins, OpeAgr_Can) VALUES ('001', '100001', 1), ('002', '100025', 2)"}
            Servidor.Ejecutar("BDOpe", orden)
        Next
    End Sub

    ''' <summary>Un control de la forma (Friend WithEvents) por su nombre.</summary>
    Private Shared Function Miembro(f As Form, nombre As String) As Object
        ' WithEvents controls are properties over a hidden field, hence GetProperty with
        ' NonPublic. The Object result is used late bound (.Text, .PerformClick()). A wrong name
        ' makes GetProperty return Nothing and GetValue throw.
        Return f.GetType.GetProperty(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f)
    End Function

    ''' <summary>
    ''' Row values are the form, modAc, the Module1 field the form writes, and the key of the
    ''' 'ELEGID' row. With modAc 2, frmCom_ConsultaSelecciones must yield OpeAcc's '003' instead of
    ''' OpeSel's '002'.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frmCom_ConsultaProveedores), 0, "modClavePrv", "00002")>
    <InlineData(GetType(frmCom_ConsultaAlmacen), 0, "modClaveAlm", "002")>
    <InlineData(GetType(frmCom_ConsultaCiudades), 0, "modClaveCiudad", "002")>
    <InlineData(GetType(frmCom_ConsultarIvas), 0, "modClaveIva", "2")>
    <InlineData(GetType(frmCom_ConsultaGrupos), 0, "modClaveGpo", "002")>
    <InlineData(GetType(frmCom_ConsultaSelecciones), 0, "modClaveSel", "002")>
    <InlineData(GetType(frmCom_ConsultaSelecciones), 2, "modClaveSel", "003")>
    <InlineData(GetType(frmCom_ConsultarAgrupaciones), 0, "modClaveGpo", "002")>
    Public Sub Selector_deja_la_clave_del_renglon_buscado_en_su_variable_y_cerrado_sin_elegir_la_deja_vacia(forma As Type, ac As Integer, variable As String, clave As String)
        Sembrar()
        ' Module1 fields are Shared, so they are read and written with Nothing as the target.
        Dim campo = GetType(Module1).GetField(variable)
        modStaRep = 0 : modAc = ac
        Dim d As New Dialogos
        For Each elegir In {False, True}
            ' Presetting 'X' makes both assertions prove the form wrote the variable: closing with
            ' Salir must clear it to '', and Aceptar must set the key.
            campo.SetValue(Nothing, "X")
            d.Ejecutar(Sub()
                           Using f = CType(Activator.CreateInstance(forma), Form)
                               ' Show, not ShowDialog, so the lambda keeps control and can fill
                               ' the search box and click; Ejecutar's timer still closes any modal
                               ' box the clicks raise.
                               f.Show()
                               ' Only the chosen row contains 'ELEGID', so after the filter it is
                               ' the row Aceptar takes.
                               Miembro(f, "txtBuscar").Text = "ELEGID"
                               Miembro(f, If(elegir, "AceptarToolStripButton", "SalirToolStripButton")).PerformClick()
                           End Using
                       End Sub)
            Assert.Equal(If(elegir, clave, ""), campo.GetValue(Nothing))
        Next
        ' modAc is shared state; it goes back to 0 so the other tests don't read another catalog.
        modAc = 0
        ' Dialogos records every message box and unexpected modal form, so an empty list means
        ' neither pass raised one.
        Assert.Empty(d.Mensajes)
    End Sub

    <Theory>
    <InlineData(GetType(frmCom_ConsultaProveedores), "cyrProveedores", "00002")>
    <InlineData(GetType(frmCom_ConsultaAlmacen), "cyrAlmacen", "002")>
    <InlineData(GetType(frmCom_ConsultaCiudades), "cyrCiudades", "002")>
    <InlineData(GetType(frmCom_ConsultarIvas), "cyrIvas", "2")>
    <InlineData(GetType(frmCom_ConsultaGrupos), "cyrGrupos", "002")>
    <InlineData(GetType(frmCom_ConsultaSelecciones), "cyrSelecciones", "002")>
    <InlineData(GetType(frmCom_ConsultarAgrupaciones), "cyrGruposIns", "002")>
    Public Sub Consulta_de_catalogo_imprime_en_el_visor_los_renglones_que_deja_la_busqueda(forma As Type, reporte As String, clave As String)
        Sembrar()
        modAc = 0 : modBan = 0
        Dim rep As ReportDocument = Nothing
        Dim d As New Dialogos
        ' frmCom_ImpReportes opens modally; Dialogos runs this handler on it once and then closes
        ' it, leaving its report in rep.
        d.Al(Of frmCom_ImpReportes)(Sub(r) rep = CType(r.CrystalReportViewer1.ReportSource, ReportDocument))
        d.Ejecutar(Sub()
                       Using f = CType(Activator.CreateInstance(forma), Form)
                           ' Como el menú: modStaRep = 1 después de New.
                           modStaRep = 1
                           f.Show()
                           Miembro(f, "txtBuscar").Text = "ELEGID"
                           Miembro(f, "ImprimirToolStripButton").PerformClick()
                       End Using
                   End Sub)
        ' modStaRep is shared; putting it back to 0 leaves the other tests in selector mode.
        modStaRep = 0
        Assert.Equal(reporte, rep.GetType.Name)
        ' Single shows the search text reached the report: the non-chosen row was left out of what
        ' was printed.
        Dim fila = Assert.Single(rep.DataSource.Rows.Cast(Of DataRow))
        ' Column names differ per catalog, so the key may be in any column; values are trimmed
        ' before comparing.
        Assert.Contains(clave, fila.ItemArray.Select(Function(v) v.ToString.Trim))
    End Sub

    <Fact>
    Public Sub Selector_de_insumos_abre_en_el_tipo_de_quien_llama_y_su_clave_se_parte_en_tipo_y_numero()
        Sembrar()
        Dim vistos As String() = Nothing
        Dim d As New Dialogos
        Using f As New frmCom_AltaInsMp
            ' The handler records the keys listed in the selector's grid, then accepts, so vistos
            ' shows what the type filter let through.
            d.Al(Of frmCom_ConsultaInsumos)(Sub(p)
                                                vistos = CType(p.grdCdx.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r("aCve").ToString.Trim).ToArray()
                                                p.AceptarToolStripButton.PerformClick()
                                            End Sub)
            d.Ejecutar(Sub()
                           f.Show()
                           f.cmbTip.SelectedIndex = 2
                           f.mnuConIns.PerformClick()
                       End Sub)
            ' Only '200007' was listed: index 2 in the entry form's type list put the selector on
            ' type 2, where PINTURA is the only insumo.
            Assert.Equal({"200007"}, vistos)
            Assert.Equal("200007", modClaveIns)
            Assert.StartsWith("2", f.cmbTip.Text)
            ' The key '200007' is split into type '2', shown in cmbTip, and number '00007' in
            ' txtIns.
            Assert.Equal({"00007", "PINTURA"}, {f.txtIns.Text, f.txtDes.Text})

            d.Al(Of frmCom_ConsultaInsumos)(Sub(p) p.Close())
            d.Ejecutar(Sub()
                           ' Nuevo resets the entry form; the selector opened next is closed
                           ' without Aceptar by the handler just registered, which replaces the
                           ' first one for that type.
                           f.NuevoToolStripButton.PerformClick()
                           f.mnuConIns.PerformClick()
                       End Sub)
            Assert.Equal("", modClaveIns)
            Assert.Equal("", f.txtIns.Text)
            Assert.False(f.GuardarToolStripButton.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub Consulta_de_insumos_imprime_los_del_tipo_y_grupo_elegidos_con_sus_nombres()
        Sembrar()
        Dim rep As ReportDocument = Nothing
        Dim d As New Dialogos
        d.Al(Of frmCom_ImpReportes)(Sub(r) rep = CType(r.CrystalReportViewer1.ReportSource, ReportDocument))
        Using f As New frmCom_ConsultaInsumos
            modStaRep = 1 : modTip = 4
            d.Ejecutar(Sub()
                           f.Show()
                           ' In report mode (modStaRep = 1) the selector hides Aceptar.
                           Assert.False(f.AceptarToolStripButton.Visible)
                           f.cmbTip.SelectedIndex = 2
                           f.cmbGpo.SelectedIndex = 2
                           f.ImprimirToolStripButton.PerformClick()
                       End Sub)
            modStaRep = 0
        End Using
        Assert.IsType(Of cyrInsumos)(rep)
        ' cmbTip and cmbGpo at index 2 give type 1 and group 002, as the parameters below show;
        ' TUERCA (100025) is the only seeded insumo with both, so it is the single row.
        Assert.Equal("100025", Assert.Single(rep.DataSource.Rows.Cast(Of DataRow))("aCve").ToString.Trim)
        Assert.Equal({"TIPO 1", "002", "GRUPO ELEGIDO"}, {CStr(rep.ParameterValues("Tipo")), CStr(rep.ParameterValues("Grupo")), CStr(rep.ParameterValues("NombreGrupo"))})
    End Sub

End Class
