''' <summary>
''' Pantallas de parámetros y mantenimiento, abiertas como las abre el menú. Lo grabado se lee
''' de vuelta en OpePrm por posición, en los ordinales que lee frmCom_MenuPrincipal.Leer_Parametros
''' (la compra toma de ahí modVecCom, las tasas, el periodo y las cuentas de la póliza).
''' </summary>
Public Class ParametrosTests

    Private Shared Sub Cuenta(cta As String, nom As String)
        Servidor.Ejecutar("BDCnt_000999_2024", "INSERT INTO CntCat (CntCat_Clave, CntCat_Nom) VALUES (@p0, @p1)", cta, nom)
    End Sub

    ''' <summary>
    ''' Parameters live in the single OpePrm row with key '0001'. Tests read its columns by ordinal.
    ''' </summary>
    Private Shared Function Prm() As DataRow
        Return Servidor.Leer("BDOpe", "SELECT * FROM OpePrm WHERE OpePrm_Cve = '0001'").Rows(0)
    End Function

    ''' <summary>IVA 1105 con un tercer nivel 0002 y descuentos de proveedor 2105 0001.</summary>
    Private Shared Sub Catalogo()
        ' The IVA account has a child at every level down to 1105 0001 0002. Only that last level
        ' qualifies as a leaf.
        Cuenta("1105", "IVA") : Cuenta("1105 0001", "IVA ACREDITABLE") : Cuenta("1105 0001 0002", "IVA 16")
        Cuenta("2105", "PROVEEDORES") : Cuenta("2105 0001", "DESCUENTOS")
        ' Interfase a contabilidad activada en parámetros (posición 10).
        modVecCom = StrDup(9, "0") & "1" & StrDup(240, "0")
    End Sub

    <Fact>
    Public Sub Parametros_guardados_son_los_que_lee_el_menu_y_la_tasa_frontera_no_toca_el_tipo_de_cambio()
        ' No catalog seeding is needed, because the form writes OpePrm from an empty reset.
        Servidor.Reiniciar()
        Dim d As New Dialogos
        Using f As New frmCom_ManParametros
            d.Ejecutar(Sub()
                           f.Show()
                           f.chkIva.Checked = True : f.chkIntCnt.Checked = True : f.chkEmp.Checked = True
                           f.txtTca.Text = "17.12345" : f.txtIva1.Text = "8"
                           ' The handler is called directly because no real focus change happens.
                           ' It reformats "8" as "8.00".
                           Privado.Llamar(f, "txtIva1_LostFocus", f.txtIva1, EventArgs.Empty)
                           f.txtTelRem.Text = "3312345678"
                           ' Saving hides the form, as the Visible assert checks.
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            Assert.Equal("8.00", f.txtIva1.Text)
            Assert.False(f.Visible)
        End Using
        Dim r = Prm()
        ' The exchange rate at ordinal 13 stays exactly as typed, and the border VAT rate lands
        ' separately at ordinal 104.
        Assert.Equal(17.12345D, CDec(r(13)))
        Assert.Equal(8D, CDec(r(104)))
        ' The three checkboxes set characters 3, 10 and 173 of the options string at ordinal 26,
        ' while character 1 stays "0".
        Assert.Equal({"1", "1", "1", "0"}, {Mid(r(26), 3, 1), Mid(r(26), 10, 1), Mid(r(26), 173, 1), Mid(r(26), 1, 1)})
        Assert.Equal("3312345678", r(161).ToString.Trim)
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Formato_de_clave_graba_la_posicion_1_de_las_opciones()
        Servidor.Reiniciar()
        Dim d As New Dialogos
        Using f As New frmCom_Parametros
            d.Ejecutar(Sub()
                           f.Show()
                           f.chkForCve.Checked = True
                           ' The legacy ToolBar has no PerformClick, so its private ButtonClick
                           ' handler is called with the Grabar button.
                           Privado.Llamar(f, "tbaPrincipal_ButtonClick", f.tbaPrincipal, New ToolBarButtonClickEventArgs(f.Grabar))
                       End Sub)
        End Using
        ' The options string is 250 characters, and only position 1 is set.
        Assert.Equal("1" & StrDup(249, "0"), Prm()(26).ToString)
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Datos_generales_desde_parametros_se_graban_con_la_ciudad_y_se_leen_de_vuelta()
        Servidor.Reiniciar()
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeCiu (OpeCiu_Cve, OpeCiu_Ciu, OpeCiu_Edo, OpeCiu_Pai) VALUES ('001', 'GUADALAJARA', 'JALISCO', 'MEXICO')")
        modNombreEmpresa = "EMPRESA PRUEBA"
        Dim d As New Dialogos
        ' The general-data form opens from the parameters toolbar. The handler fills it and saves
        ' it.
        d.Al(Of frmCom_ManDatGrl)(Sub(g)
                                      g.txtDom.Text = "AV JUAREZ" : g.txtCiu.Text = "001" : g.txtRfc.Text = "AAA010101AAA"
                                      g.GuardarToolStripButton.PerformClick()
                                  End Sub)
        Using f As New frmCom_ManParametros
            d.Ejecutar(Sub()
                           f.Show()
                           f.DatosToolStripButton.PerformClick()
                       End Sub)
        End Using
        Dim r = Prm()
        ' The city code 001 is stored at ordinal 93, and its name from OpeCiu is stored at ordinal
        ' 11.
        Assert.Equal({"AV JUAREZ", "GUADALAJARA", "AAA010101AAA", "001"}, {r(9).ToString, r(11).ToString, r(12).ToString, r(93).ToString})
        Using g As New frmCom_ManDatGrl
            d.Ejecutar(Sub() g.Show())
            ' Reopening resolves the state through the stored city code.
            Assert.Equal({"AV JUAREZ", "GUADALAJARA", "JALISCO"}, {g.txtDom.Text, g.lblCiu.Text, g.lblEdo.Text})
        End Using
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Periodo_guardado_es_el_mes_que_muestran_las_formas()
        Servidor.Reiniciar()
        Dim d As New Dialogos
        Using f As New frmCom_ManPeriodo
            d.Ejecutar(Sub()
                           f.Show()
                           ' Index 2 is the third month, so it is stored as "3" and exposed as
                           ' "03".
                           f.cmbMes.SelectedIndex = 2
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.Equal("03", modMesOpe)
        Assert.Equal("3", Prm()(7).ToString.Trim)
        ' The global is reset so the reopen below must read the month back from OpePrm.
        modMesOpe = "01"
        Using f As New frmCom_ManPeriodo
            d.Ejecutar(Sub() f.Show())
            Assert.Equal(2, f.cmbMes.SelectedIndex)
        End Using
        ' Showing the form reloads modMesOpe from OpePrm.
        Assert.Equal("03", modMesOpe)
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Cuentas_para_aplicacion_contable_graban_las_que_usa_la_poliza_de_compras()
        Servidor.Reiniciar()
        Catalogo()
        Dim d As New Dialogos
        d.Al(Of frmCom_CatCtaDesMay)(Sub(p)
                                         p.txtBuscar.Text = "2105 0001"
                                         p.btnAceptar.PerformClick()
                                     End Sub)
        Using f As New frmCom_ManCtaIva
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtCc1.Text = "1105" : f.txtCc2.Text = "0001" : f.txtCc3.Text = "0002"
                           ' This menu opens the catalog picker handled above, which returns the
                           ' discount account 2105 0001.
                           f.mnuConCatCta2.PerformClick()
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            Assert.False(f.Visible)
        End Using
        Dim r = Prm()
        ' The three IVA segments are stored joined with spaces at ordinal 21, and the account name
        ' at ordinal 22. The discount account and its name go to ordinals 24 and 25.
        Assert.Equal({"1105 0001 0002", "IVA 16", "2105 0001", "DESCUENTOS"}, {r(21).ToString.Trim, r(22).ToString, r(24).ToString.Trim, r(25).ToString})
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Clasificacion_contable_graba_la_cuenta_del_tipo_y_la_muestra_al_volver_a_teclearlo()
        Servidor.Reiniciar()
        Cuenta("5105", "COMPRAS") : Cuenta("5105 0001", "COMPRAS NACIONALES")
        Dim d As New Dialogos
        Using f As New frmCom_AltaTipos
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtCve.Text = "1" : f.txtDesc.Text = "NACIONALES"
                           f.txtCc1.Text = "5105" : f.txtCc2.Text = "0001"
                           f.GuardarToolStripButton.PerformClick()
                           ' Retyping the type key reloads the saved description and account,
                           ' split back into its segments.
                           f.txtCve.Text = "1"
                       End Sub)
            Assert.Equal({"NACIONALES", "5105", "0001", "COMPRAS NACIONALES"}, {f.txtDesc.Text, f.txtCc1.Text, f.txtCc2.Text, f.lblDesc.Text})
        End Using
        Dim t = Servidor.Leer("BDOpe", "SELECT * FROM OpeTip WHERE OpeTip_Cve = '1'").Rows(0)
        ' OpeTip stores the joined account in column 3 and its name in column 4.
        Assert.Equal({"NACIONALES", "5105 0001", "COMPRAS NACIONALES"}, {t(1).ToString, t(3).ToString.Trim, t(4).ToString})
        Assert.Empty(d.Mensajes)
    End Sub

    ''' <summary>Una cuenta elegida del catálogo se graba con su propio nombre, no con el de su cuenta de mayor.</summary>
    <Fact>
    Public Sub Clasificacion_contable_con_la_cuenta_del_catalogo_graba_su_nombre()
        Servidor.Reiniciar()
        Cuenta("5105", "COMPRAS") : Cuenta("5105 0001", "COMPRAS NACIONALES")
        Dim d As New Dialogos
        d.Al(Of frmCom_CatCtaDesMay)(Sub(p)
                                         p.txtBuscar.Text = "5105 0001"
                                         p.btnAceptar.PerformClick()
                                     End Sub)
        Using f As New frmCom_AltaTipos
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtCve.Text = "1" : f.txtDesc.Text = "NACIONALES"
                           f.ConsultarCatalogoDeCuentasToolStripMenuItem.PerformClick()
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.Equal("COMPRAS NACIONALES", Servidor.Leer("BDOpe", "SELECT OpeTip_CtaDes FROM OpeTip WHERE OpeTip_Cve = '1'").Rows(0)(0).ToString)
        Assert.Empty(d.Mensajes)
    End Sub

    ''' <summary>
    ''' Una cuenta que no está en el catálogo se rechaza al teclearla (cuentas de IVA y clasificación), y
    ''' una cuenta con subcuentas no se graba: la forma sigue abierta y OpePrm queda como estaba.
    ''' </summary>
    <Fact>
    Public Sub Cuenta_que_no_existe_o_con_subcuentas_no_se_graba()
        Servidor.Reiniciar()
        Catalogo()
        Dim d As New Dialogos
        Using f As New frmCom_ManCtaIva
            d.Ejecutar(Sub()
                           f.Show()
                           ' 9999 is rejected as soon as it is typed, before any save.
                           f.txtCc1.Text = "9999"
                           f.txtCc1.Text = "1105" : f.txtCc2.Text = "0001"
                           ' 1105 0001 has the child 0002, so it is not a last-level account. The
                           ' save is refused and the form stays open.
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            Assert.True(f.Visible)
        End Using
        Using f As New frmCom_AltaTipos
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtCve.Text = "1"
                           f.txtCc1.Text = "9999"
                       End Sub)
        End Using
        Assert.Equal(3, d.Mensajes.Count)
        Assert.StartsWith("Cuenta contable no autorizada: No existe la cuenta de mayor 9999", d.Mensajes(0))
        Assert.StartsWith("Cuenta contable no autorizada: Sólo se permiten cuentas contables de último nivel", d.Mensajes(1))
        Assert.StartsWith("Cuenta contable no autorizada: No existe la cuenta de mayor 9999", d.Mensajes(2))
        ' Because no save succeeded, the IVA account ordinal remains DBNull.
        Assert.Equal(DBNull.Value, Prm()(21))
    End Sub

    ''' <summary>
    ''' Clasificación contable: un tipo que no existe deja la descripción cerrada, y una descripción vacía
    ''' no se graba.
    ''' </summary>
    <Fact>
    Public Sub Tipo_inexistente_o_descripcion_vacia_no_se_graban()
        Servidor.Reiniciar()
        Dim d As New Dialogos
        Using f As New frmCom_AltaTipos
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtCve.Text = "7"
                           ' Only keys 0 to 4 are valid. The error is shown through the
                           ' ErrorProvider rather than a message box, so Mensajes stays empty.
                           Assert.Equal("No existe el tipo.  Sólo de 0 a 4.", f.ErrorProv.GetError(f.txtCve))
                           Assert.False(f.txtDesc.Enabled)
                           f.txtCve.Text = "1" : f.txtDesc.Text = ""
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        ' Type 1 keeps the "TIPO 1" description it had after the reset, because the blank
        ' description was not saved.
        Assert.Equal("TIPO 1", Servidor.Leer("BDOpe", "SELECT OpeTip_Des FROM OpeTip WHERE OpeTip_Cve = '1'").Rows(0)(0))
        Assert.Empty(d.Mensajes)
    End Sub

End Class
