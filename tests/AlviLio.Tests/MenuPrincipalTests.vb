''' <summary>
''' Exercises the purchases main menu: the license check that runs on Show, each menu entry that
''' opens its form, reading saved parameters into module variables, and enabling entries from a
''' user's option vector. Private fields and methods are reached by name through Privado.
''' Dialogos.Ejecutar runs code and records in Mensajes both the messages raised and the names of
''' the forms opened. Menu and Opciones repeat the load steps in the order the form needs: the key
''' before Leer_Parametros, and the user and option count before Leer_Opciones and then
''' Autoriza_Opciones.
''' </summary>
Public Class MenuPrincipalTests

    <Fact>
    Public Sub Sin_licencia_el_menu_avisa_y_se_cierra_sin_llegar_al_acceso()
        ' These are sentinel values: if they survive, the failed license stopped the load before
        ' the connection string and the year were assigned.
        modstrcnnBDPdv = "sin tocar" : modAno = "sin tocar"
        Dim frm As New frmCom_MenuPrincipal
        Dim d As New Dialogos
        d.Ejecutar(Sub() frm.Show())
        Assert.Contains(d.Mensajes, Function(m) m.StartsWith("Acceso no autorizado...: Estructura de licencia inválida"))
        ' The access form's name never appears, the form is already disposed and the server name
        ' is still empty, so nothing past the license check ran.
        Assert.DoesNotContain("frmCom_Acceso", d.Mensajes)
        Assert.True(frm.IsDisposed)
        Assert.Equal("", modSvrSql)
        Assert.Equal("sin tocar", modstrcnnBDPdv)
        Assert.Equal("sin tocar", modAno)
    End Sub

    ''' <summary>El menú detrás de la licencia: conexiones, usuario y parámetros como los deja la carga.</summary>
    Private Shared Function Menu() As frmCom_MenuPrincipal
        ' Restarts the data so that OpePrm holds the row for key 0001, the same row the parameter
        ' test updates.
        Servidor.Reiniciar()
        Dim frm As New frmCom_MenuPrincipal
        ' The key is assigned first because Leer_Parametros reads the parameter row for that key.
        Privado.Asignar(frm, "strClave", "0001")
        Privado.Llamar(frm, "Leer_Parametros")
        Return frm
    End Function

    <Theory>
    <InlineData("ComprasToolStripMenuItem", "frmCom_Compras", 0)>
    <InlineData("ComprasToolStripButton", "frmCom_Compras", 0)>
    <InlineData("OrdenDeCompraToolStripMenuItem", "frmCom_OrdenesDeCompra", 0)>
    <InlineData("InsumosToolStripMenuItem", "frmCom_AltaInsMp", 0)>
    <InlineData("ProveedoresToolStripMenuItem", "frmCom_AltaProv", 0)>
    <InlineData("AlmacenesToolStripMenuItem", "frmCom_AltaAlmacen", 0)>
    <InlineData("CiudadesToolStripMenuItem", "frmCom_AltaCiudades", 0)>
    <InlineData("TablasDeIvaToolStripMenuItem", "frmCom_AltIva", 0)>
    <InlineData("GruposToolStripMenuItem", "frmCom_AltaGrupos", 0)>
    <InlineData("SeleccionesToolStripMenuItem", "frmCom_AltaSel2", 0)>
    <InlineData("AgrupacionesToolStripMenuItem", "frmCom_AltaAgrupaciones", 0)>
    <InlineData("InsumosToolStripMenuItem1", "frmCom_ConsultaInsumos", 0)>
    <InlineData("ProveedoresToolStripMenuItem1", "frmCom_ConsultaProveedores", 0)>
    <InlineData("AlmacenesToolStripMenuItem1", "frmCom_ConsultaAlmacen", 0)>
    <InlineData("CiudadesToolStripMenuItem1", "frmCom_ConsultaCiudades", 0)>
    <InlineData("TablasDeIvaToolStripMenuItem1", "frmCom_ConsultarIvas", 0)>
    <InlineData("GruposToolStripMenuItem1", "frmCom_ConsultaGrupos", 0)>
    <InlineData("SeleccionesToolStripMenuItem1", "frmCom_ConsultaSelecciones", 0)>
    <InlineData("AgrupacionesToolStripMenuItem1", "frmCom_ConsultarAgrupaciones", 0)>
    <InlineData("PorImporteToolStripMenuItem", "frmCom_ConsultarCompras", 10)>
    <InlineData("PorFechaToolStripMenuItem", "frmCom_ConsultarCompras", 12)>
    <InlineData("PorProveedorToolStripMenuItem", "frmCom_ConsultarCompras", 11)>
    <InlineData("PorInsumoToolStripMenuItem", "frmCom_ConsultarCompras", 13)>
    <InlineData("PorFacturaToolStripMenuItem", "frmCom_ConsultarCompras", 14)>
    <InlineData("PorGrupoToolStripMenuItem", "frmCom_ConsultarCompras", 22)>
    <InlineData("PorClasificaciónToolStripMenuItem", "frmCom_ConsultarCompras", 23)>
    <InlineData("PorTipoDeIvaToolStripMenuItem", "frmCom_ConsultarCompras", 38)>
    <InlineData("PorInsumoToolStripMenuItem1", "frmCom_ConsultarAnualIns", 29)>
    <InlineData("PorProveedorToolStripMenuItem1", "frmCom_ConsultarAnualIns", 30)>
    <InlineData("PorGrupoToolStripMenuItem1", "frmCom_ConsultarAnualIns", 31)>
    <InlineData("PorClasificaciónToolStripMenuItem1", "frmCom_ConsultarAnualIns", 32)>
    <InlineData("ProveedoresPorInsumoToolStripMenuItem", "frmCom_ConsultarCompras", 20)>
    <InlineData("InsumosPorProveedorToolStripMenuItem", "frmCom_ConsultarCompras", 21)>
    <InlineData("PorRangoDeFechasToolStripMenuItem", "frmCom_ConsultarCompras", 24)>
    <InlineData("UltimoCambioEnCostosToolStripMenuItem", "frmCom_ConsultarCompras", 26)>
    <InlineData("ComprasugeridaToolStripMenuItem", "frmCom_ConsultarAnualIns", 28)>
    <InlineData("FacturasDeCompraToolStripMenuItem", "frmCom_ReimprimeFac", 0)>
    <InlineData("OrdenesDeCompraToolStripMenuItem", "frmCom_ConsultarOrdCom", 0)>
    <InlineData("ParámetrosToolStripMenuItem", "frmCom_ManParametros", 0)>
    <InlineData("PeríodoToolStripMenuItem", "frmCom_ManPeriodo", 0)>
    <InlineData("CuentasParaAplicaciónContableToolStripMenuItem", "frmCom_ManCtaIva", 0)>
    <InlineData("ALtaDeZonasToolStripMenuItem", "frmCom_AltaZona", 0)>
    <InlineData("AltaDeGruposParaPólizaDeComprasToolStripMenuItem", "frmCom_AltaSel2", 0)>
    <InlineData("AsignarGrupoAInsumosToolStripMenuItem", "frmCom_AsignarGpo", 0)>
    <InlineData("DefinirTablaParaAplicaciónContableToolStripMenuItem", "frmCom_AltaTabRef2", 0)>
    <InlineData("GrupoAInsumosToolStripMenuItem", "frmCom_ManAsiGpo", 0)>
    <InlineData("SeleccionesAInsumosToolStripMenuItem", "frmCom_ManAsiSel", 0)>
    <InlineData("FacturasDeCompraToolStripMenuItem1", "frmCom_ManModCom", 0)>
    <InlineData("OrdenesDeCompraToolStripMenuItem1", "frmCom_ManModOrdCom", 0)>
    <InlineData("ClasificaciónContableToolStripMenuItem", "frmCom_AltaTipos", 0)>
    <InlineData("FacturasDeCompraToolStripMenuItem2", "frmCom_ManBorFac", 0)>
    <InlineData("OrdenesDeCompraToolStripMenuItem2", "frmCom_ManBorOrdCom", 0)>
    <InlineData("ConsultarSeguridadToolStripMenuItem", "frmCom_ConsultaSeguridad", 0)>
    <InlineData("BorrarSeguridadToolStripMenuItem", "frmCom_BorrarSeguridad", 0)>
    <InlineData("AuditoríaCOMCXPToolStripMenuItem", "frmCom_ConsultarAudCxp", 0)>
    <InlineData("AuditoríaCOMCNTToolStripMenuItem", "frmCom_ConsultarAudCnt", 0)>
    <InlineData("ACercaDeToolStripMenuItem", "frmCom_AcercaDe", 0)>
    <InlineData("PeríodoToolStripMenuItem1", "frmCom_ManPeriodo", 0)>
    Public Sub Cada_opcion_del_menu_abre_su_forma(opcion As String, forma As String, reporte As Integer)
        ' Each case gets a new menu loaded the same way, so no case depends on what an earlier
        ' click opened.
        Dim frm = Menu()
        Dim abierta As String = Nothing, rep As Integer = -1
        Dim d As New Dialogos
        d.Ejecutar(Sub()
                       modRep = 0
                       ' Menu items are looked up by their declared name as non-public instance
                       ' properties, so items whose names differ only by a numeric suffix are
                       ' tested separately. PerformClick then runs the item's Click handler.
                       Dim item = CType(frm.GetType.GetProperty(opcion, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), ToolStripItem)
                       item.PerformClick()
                   End Sub)
        ' The check only asks that the expected form name is among those recorded, not that it is
        ' the only one.
        Assert.Contains(forma, d.Mensajes)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Leer_Parametros_deja_en_el_modulo_lo_guardado_en_OpePrm()
        Servidor.Reiniciar()
        ' The period is stored as 3. The vector is 01 followed by 248 zeros, which gives 250
        ' characters with a 1 only at position 2.
        Servidor.Ejecutar("BDOpe", "UPDATE OpePrm SET OpePrm_Per = @p0, OpePrm_Tca = @p1, OpePrm_VecCom = @p2 WHERE OpePrm_Cve = '0001'", "3", 17.5D, "01" & StrDup(248, "0"))
        Dim frm As New frmCom_MenuPrincipal
        Privado.Asignar(frm, "strClave", "0001")
        Privado.Llamar(frm, "Leer_Parametros")
        ' The one-digit period comes back as the two-digit month 03, and the exchange rate comes
        ' back unchanged.
        Assert.Equal("03", modMesOpe)
        Assert.Equal(17.5D, modTca)
        ' Mid is 1-based, so this reads the 1 placed at position 2 of the vector.
        Assert.Equal("1", Mid(modVecCom, 2, 1))
        frm.Dispose()
    End Sub

    ''' <summary>Lee las opciones del usuario 0001 y las aplica al menú, como la carga.</summary>
    Private Shared Function Opciones(frm As frmCom_MenuPrincipal) As frmCom_MenuPrincipal
        ' Selects the SegOpciones row of user 0001. The option count of 100 matches the length of
        ' the vector the tests store.
        Privado.Asignar(frm, "strUsuarioSistema", "0001")
        Privado.Asignar(frm, "intMaxOpc", 100)
        ' Leer_Opciones must run before Autoriza_Opciones, which applies what was read to the menu
        ' items.
        Privado.Llamar(frm, "Leer_Opciones")
        Privado.Llamar(frm, "Autoriza_Opciones")
        Return frm
    End Function

    <Fact>
    Public Sub El_vector_de_opciones_del_usuario_habilita_sus_opciones_del_menu()
        Servidor.Reiniciar()
        ' The 100-character vector is 0001, then fourteen zeros, a 1 and 81 zeros, so it holds a 1
        ' only at positions 4 and 19.
        Servidor.Ejecutar("BDSeg", "INSERT INTO SegOpciones VALUES ('0001', 'PRUEBA', @p0)", "0001" & StrDup(14, "0") & "1" & StrDup(81, "0"))
        Dim frm = Opciones(New frmCom_MenuPrincipal)
        ' Of the four entries checked, Proveedores and Por importe come out enabled and Compras
        ' and Almacenes disabled, which matches the two 1s in the vector.
        Assert.False(frm.ComprasToolStripMenuItem.Enabled)
        Assert.True(frm.ProveedoresToolStripMenuItem.Enabled)
        Assert.True(frm.PorImporteToolStripMenuItem.Enabled)
        Assert.False(frm.AlmacenesToolStripMenuItem.Enabled)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Sin_renglon_de_opciones_ni_de_parametros_nada_se_habilita_y_el_modulo_conserva_sus_valores()
        Servidor.Reiniciar()
        ' OpePrm is emptied and no SegOpciones row is inserted, so neither read finds a row.
        Servidor.Ejecutar("BDOpe", "DELETE FROM OpePrm")
        Dim frm = Opciones(New frmCom_MenuPrincipal)
        ' With no option row, both checked entries stay disabled.
        Assert.False(frm.ComprasToolStripMenuItem.Enabled)
        Assert.False(frm.PorImporteToolStripMenuItem.Enabled)
        ' The value is set after Opciones and right before the read, so a 99 afterwards shows that
        ' Leer_Parametros left the module value alone when no parameter row exists.
        modTca = 99D
        Privado.Asignar(frm, "strClave", "0001")
        Privado.Llamar(frm, "Leer_Parametros")
        Assert.Equal(99D, modTca)
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub Calculadora_y_manuales_sin_su_archivo_no_detienen_el_menu()
        Dim frm As New frmCom_MenuPrincipal
        Dim d As New Dialogos
        d.Ejecutar(Sub()
                       frm.CalculadoraToolStripMenuItem.PerformClick()
                       frm.ManualDeoperaciónToolStripMenuItem.PerformClick()
                       frm.ManualDeactualizacionesToolStripMenuItem.PerformClick()
                   End Sub)
        ' Of the three clicks, exactly one is expected to report, with a message starting Error:,
        ' and none is expected to stop the run.
        Assert.Single(d.Mensajes)
        Assert.StartsWith("Error:", d.Mensajes(0))
        frm.Dispose()
    End Sub

End Class
