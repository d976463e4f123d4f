Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Altas de proveedores, almacenes, ciudades, tablas de iva, grupos y zonas, abiertas como
''' las abre el menú (New y ShowDialog, sin variables previas). Lo grabado se lee de vuelta por
''' posición, como lo leen las compras, frmCom_ManDatGrl y frmCom_ManModCom.
''' </summary>
Public Class CatalogosTests

    ''' <summary>
    ''' Simulates pressing Enter in the given control by calling the form's txtCve_KeyDown handler
    ''' with a KeyEventArgs for Keys.Enter. The handler is named by a string, so renaming it in a
    ''' form breaks these tests when they run, not when they compile.
    ''' </summary>
    Private Shared Sub Enter(f As Form, ctl As Control)
        Privado.Llamar(f, "txtCve_KeyDown", ctl, New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>
    ''' Looks the control up as an instance property, public or not, rather than as a field: Visual
    ''' Basic exposes controls declared WithEvents as properties. An unknown name makes GetProperty
    ''' return Nothing, and the GetValue call then throws.
    ''' </summary>
    Private Shared Function Control(f As Form, nombre As String) As Object
        Return f.GetType.GetProperty(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f)
    End Function

    ''' <summary>El renglón de la tabla, columnas por posición, recortadas y con "|" entre ellas.</summary>
    Private Shared Function Renglones(tabla As String) As String()
        ' Every row of the table in BDOpe becomes one string, with its columns in table order,
        ' each trimmed and joined by "|"; a row ('007', 'ALTA  ') reads "007|ALTA". Expected
        ' strings therefore depend on the column layout, and any column added to the table changes
        ' them.
        Return Servidor.Leer("BDOpe", "SELECT * FROM " & tabla).Rows.Cast(Of DataRow).
            Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) v.ToString.Trim))).ToArray()
    End Function

    Private Shared Sub Cuenta(cta As String, nom As String)
        Servidor.Ejecutar("BDCnt_000999_2024", "INSERT INTO CntCat (CntCat_Clave, CntCat_Nom) VALUES (@p0, @p1)", cta, nom)
    End Sub

    ''' <summary>
    ''' Almacén, ciudad y grupo: la clave tecleada ("7" + Enter = "007") se da de alta con sus campos;
    ''' al volver a teclearla se leen todos y Guardar la cambia sin duplicarla ni borrar los demás.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frmCom_AltaAlmacen), "OpeAlm", "txtDesc=ALTA;txtCta=1100000100020003", "007|ALTA|1100 0001 0002 0003|BANCOS")>
    <InlineData(GetType(frmCom_AltaCiudades), "OpeCiu", "txtCiu=ALTA;txtEdo=JALISCO;txtPai=MEXICO", "007|ALTA|JALISCO|MEXICO")>
    <InlineData(GetType(frmCom_AltaGrupos), "OpeGpo", "txtDesc=ALTA", "007|ALTA")>
    Public Sub Catalogo_da_de_alta_la_clave_y_al_volver_a_teclearla_la_cambia_conservando_sus_campos(forma As Type, tabla As String, campos As String, grabado As String)
        ' The single-row assertions below only hold if the table holds nothing but what this test
        ' records after Reiniciar.
        Servidor.Reiniciar()
        ' The account is seeded with spaces, but the almacén case types it without them. The
        ' expected row holds the spaced form plus the name BANCOS, so the form has to find this
        ' account before it can save.
        Cuenta("1100 0001 0002 0003", "BANCOS")
        ' "txtDesc=ALTA;txtCta=1100000100020003" becomes the pairs {txtDesc, ALTA} and {txtCta,
        ' 1100000100020003}. The first pair's control is the one later checked for ALTA and
        ' changed to CAMBIO, so each InlineData must list that field first.
        Dim pares = campos.Split(";"c).Select(Function(p) p.Split("="c)).ToArray()
        Dim d As New Dialogos
        ' Creating the form through its parameterless constructor gives the same start the summary
        ' describes, with no variables set before the form opens.
        Using f = CType(Activator.CreateInstance(forma), Form)
            Dim txtCve = CType(Control(f, "txtCve"), TextBox)
            Dim primero = CType(Control(f, pares(0)(0)), TextBox)
            d.Ejecutar(Sub()
                           f.Show()
                           ' Typing "7" and pressing Enter must pad the key to three digits; the
                           ' expected row starts with "007".
                           txtCve.Text = "7" : Enter(f, txtCve)
                           For Each p In pares
                               CType(Control(f, p(0)), TextBox).Text = p(1)
                           Next
                           CType(Control(f, "GuardarToolStripButton"), ToolStripButton).PerformClick()
                       End Sub)
            ' After the first save, the table must hold exactly this one row, with the account
            ' name added beside the account number.
            Assert.Equal({grabado}, Renglones(tabla))

            ' The second pass types the same key again. The form must reload the saved fields, so
            ' the first field shows ALTA before it is changed.
            d.Ejecutar(Sub()
                           txtCve.Text = "7" : Enter(f, txtCve)
                           Assert.Equal("ALTA", primero.Text)
                           primero.Text = "CAMBIO"
                           CType(Control(f, "GuardarToolStripButton"), ToolStripButton).PerformClick()
                       End Sub)
        End Using
        ' After the second save the table still holds one row, with only ALTA replaced. That
        ' proves the save updated the existing key, and fields not retyped, such as BANCOS,
        ' survived.
        Assert.Equal({grabado.Replace("ALTA", "CAMBIO")}, Renglones(tabla))
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Tabla_de_iva_graba_la_tasa_a_4_decimales_y_el_tipo_diot_y_al_volver_a_teclearla_la_cambia()
        Servidor.Reiniciar()
        Dim d As New Dialogos
        Using f As New frmCom_AltIva
            d.Ejecutar(Sub()
                           f.Show()
                           ' No Enter is sent after the key here. The reload checked at the second
                           ' pass also follows a bare text assignment, so this form reacts to the
                           ' key text itself.
                           f.txtCve.Text = "2"
                           ' SelectedIndex 1 is stored as "1" and shown as "1 - Tasa frontera".
                           ' The rate "16" is stored as 16.0000.
                           f.txtTas.Text = "16" : f.cmbDiot.SelectedIndex = 1 : f.txtDesc.Text = "FRONTERA"
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            Assert.Equal({"2|16.0000|1|FRONTERA"}, Renglones("OpeIva"))

            d.Ejecutar(Sub()
                           f.txtCve.Text = "2"
                           Assert.Equal({"16.0000", "1 - Tasa frontera", "FRONTERA"}, {f.txtTas.Text, f.cmbDiot.Text, f.txtDesc.Text})
                           ' "8.00004" has a fifth decimal. The expected row holds 8.0000, so the
                           ' rate is kept to four decimals and the fifth digit has no effect.
                           f.txtTas.Text = "8.00004"
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.Equal({"2|8.0000|1|FRONTERA"}, Renglones("OpeIva"))
        Assert.Empty(d.Mensajes)
    End Sub

    Private Shared Sub Ciudad_grupo_zona_y_cuenta()
        ' Two cities are seeded so that the search must select GUADALAJARA (002), not just take
        ' the first city.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeCiu (OpeCiu_Cve, OpeCiu_Ciu) VALUES ('001', 'OTRA'), ('002', 'GUADALAJARA')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeGpo (OpeGpo_Clave, OpeGpo_Desc) VALUES ('003', 'FERRETERIAS')")
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeZon (OpeZon_Cve, OpeZon_Des) VALUES ('004', 'OCCIDENTE')")
        ' Two selections, 003 and 005, give clbSel at least two items; the proveedor test checks
        ' item index 1.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeSel (OpeSel_Clave, OpeSel_Desc) VALUES ('003', 'SEL TRES'), ('005', 'SEL CINCO')")
        Cuenta("2100 0001 0000 0000", "PROVEEDORES")
    End Sub

    <Fact>
    Public Sub Proveedor_graba_ciudad_elegida_grupo_zona_cuenta_y_selecciones_y_al_volver_a_teclearlo_lo_cambia()
        Servidor.Reiniciar()
        Ciudad_grupo_zona_y_cuenta()
        Dim d As New Dialogos
        ' When the city lookup form opens, this handler searches GUADALAJARA and accepts. The
        ' proveedor form must then show 002 in txtCiu and the name in lblCiu.
        d.Al(Of frmCom_ConsultaCiudades)(Sub(p)
                                             p.txtBuscar.Text = "GUADALAJARA"
                                             p.AceptarToolStripButton.PerformClick()
                                         End Sub)
        ' Names its columns instead of using SELECT *, so the expected string does not depend on
        ' the rest of OpePrv. OpePrv_Sel is checked on its own.
        Dim leer = Function() Servidor.Leer("BDOpe", "SELECT OpePrv_Cve, OpePrv_Nom, OpePrv_Rfc, OpePrv_Ciu, OpePrv_Cp, OpePrv_Gpo, OpePrv_Zon, OpePrv_Cta, OpePrv_CtaNom FROM OpePrv").
                                   Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Select(Function(v) v.ToString.Trim))).ToArray()
        Using f As New frmCom_AltaProv
            d.Ejecutar(Sub()
                           f.Show()
                           ' "42" plus Enter becomes "00042": proveedor keys are padded to five
                           ' digits, unlike the three-digit catalogs.
                           f.txtCve.Text = "42" : Enter(f, f.txtCve)
                           ' The RFC is typed in lower case; the expected row holds ACM010101AB1,
                           ' so it is stored in upper case.
                           f.txtNom.Text = "ACME" : f.txtRfc.Text = "acm010101ab1" : f.txtCp.Text = "44100"
                           f.ConsultarCiudadesToolStripMenuItem.PerformClick()
                           Assert.Equal({"002", "GUADALAJARA"}, {f.txtCiu.Text, f.lblCiu.Text})
                           ' "3" and "4" are padded to 003 and 004. The account typed without
                           ' spaces is stored as "2100 0001 0000 0000" with its name PROVEEDORES.
                           f.txtGpo.Text = "3" : f.txtZon.Text = "4" : f.txtCta.Text = "2100000100000000"
                           ' Checks item 1. The expected flag is the fifth character of
                           ' OpePrv_Sel, which matches key 005, the second of the two seeded
                           ' selections.
                           f.clbSel.SetItemChecked(1, True)
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            Dim esperado = "00042|ACME|ACM010101AB1|002|44100|003|004|2100 0001 0000 0000|PROVEEDORES"
            Assert.Equal({esperado}, leer())
            Dim sel = Servidor.Leer("BDOpe", "SELECT OpePrv_Sel FROM OpePrv").Rows(0)(0).ToString
            Assert.Equal("0000100000", Left(sel, 10))
            ' The selection flags are stored as a 100-character string, not only as far as the
            ' highest checked position.
            Assert.Equal(100, sel.Length)

            d.Ejecutar(Sub()
                           f.txtCve.Text = "42" : Enter(f, f.txtCve)
                           ' Typing the key again must fill the city, group and zone names from
                           ' their catalogs and re-check the saved selection.
                           Assert.Equal({"GUADALAJARA", "FERRETERIAS", "OCCIDENTE"}, {f.lblCiu.Text, f.lblGpo.Text, f.lblZon.Text})
                           Assert.True(f.clbSel.GetItemChecked(1))
                           f.txtNom.Text = "ACME SA"
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            Assert.Equal({esperado.Replace("ACME|", "ACME SA|")}, leer())
            ' Saving only a new name must write the same selection string back unchanged.
            Assert.Equal(sel, Servidor.Leer("BDOpe", "SELECT OpePrv_Sel FROM OpePrv").Rows(0)(0).ToString)
        End Using
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Proveedor_rechaza_ciudad_vacia_claves_de_ciudad_grupo_o_zona_y_cuenta_que_no_existen_y_el_selector_cerrado_no_cambia_la_ciudad()
        Servidor.Reiniciar()
        Ciudad_grupo_zona_y_cuenta()
        Dim d As New Dialogos
        ' Here the city lookup closes without accepting, so later clicks on Consultar must leave
        ' txtCiu as it is.
        d.Al(Of frmCom_ConsultaCiudades)(Sub(p) p.Close())
        Using f As New frmCom_AltaProv
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtCve.Text = "1" : Enter(f, f.txtCve)
                           f.txtNom.Text = "ACME"
                           f.GuardarToolStripButton.PerformClick()
                           ' An empty city is reported through the ErrorProvider on txtCiu. No
                           ' message is raised, since the four expected messages all come from the
                           ' loop.
                           Assert.NotEqual("", f.ErrorProv.GetError(f.txtCiu))
                           ' Each case puts one wrong value in, saves, then restores a valid one,
                           ' so every save fails for one reason only. The messages must come in
                           ' loop order, and the city, group and zone keys are padded in them: 9
                           ' becomes 009.
                           For Each caso In {(f.txtCiu, "9", "2"), (f.txtGpo, "8", "3"), (f.txtZon, "7", "4"), (f.txtCta, "9999", "2100000100000000")}
                               caso.Item1.Text = caso.Item2
                               f.GuardarToolStripButton.PerformClick()
                               caso.Item1.Text = caso.Item3
                           Next
                           f.ConsultarCiudadesToolStripMenuItem.PerformClick()
                           ' "002" is the value the loop restored; the closed lookup did not
                           ' change it.
                           Assert.Equal("002", f.txtCiu.Text)
                       End Sub)
        End Using
        ' Nothing may be recorded: every save above ran while some field still failed.
        Assert.Empty(Servidor.Leer("BDOpe", "SELECT * FROM OpePrv").Rows)
        Assert.Equal({"Aviso!: No existe la clave 009", "Aviso!: No existe la clave 008", "Aviso!: No existe la clave 007",
                      "Cuenta contable no autorizada: No existe la cuenta contable 9999"}, d.Mensajes)
    End Sub

    Private Shared Sub Iva_y_cuenta()
        ' Iva table 1 at 16 % and the account COMPRAS are what the zone tests look up.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeIva (OpeIva_Clave, OpeIva_Por, OpeIva_Dot, OpeIva_Des) VALUES ('1', 16, '0', 'GENERAL')")
        Cuenta("5100 0001 0000 0000", "COMPRAS")
    End Sub

    <Fact>
    Public Sub Zona_graba_la_cuenta_elegida_en_el_catalogo_y_su_tabla_de_iva_y_al_volver_a_teclearla_la_cambia()
        Servidor.Reiniciar()
        Iva_y_cuenta()
        Dim d As New Dialogos
        ' When the account catalog opens, this handler searches COMPRAS and accepts. The zone form
        ' must then receive both the spaced account number and its name.
        d.Al(Of frmCom_CatCtaDesMay)(Sub(p)
                                          p.txtBuscar.Text = "COMPRAS"
                                          p.btnAceptar.PerformClick()
                                      End Sub)
        Using f As New frmCom_AltaZona
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtCve.Text = "1" : Enter(f, f.txtCve)
                           f.txtDesc.Text = "CENTRO"
                           f.ConsultarCuentasToolStripMenuItem.PerformClick()
                           Assert.Equal({"5100 0001 0000 0000", "COMPRAS"}, {f.txtCta.Text, f.lblCta.Text})
                           f.txtIva.Text = "1"
                           ' Typing the iva key alone must show its rate with four decimals and a
                           ' percent sign.
                           Assert.Equal("16.0000 %", f.lblIva.Text)
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
            ' A zone row holds the key, description, account, account name and iva key, in that
            ' order.
            Assert.Equal({"001|CENTRO|5100 0001 0000 0000|COMPRAS|1"}, Renglones("OpeZon"))

            d.Ejecutar(Sub()
                           f.txtCve.Text = "1" : Enter(f, f.txtCve)
                           Assert.Equal({"CENTRO", "5100 0001 0000 0000", "1", "16.0000 %"}, {f.txtDesc.Text, f.txtCta.Text, f.txtIva.Text, f.lblIva.Text})
                           f.txtDesc.Text = "CENTRO NORTE"
                           f.GuardarToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.Equal({"001|CENTRO NORTE|5100 0001 0000 0000|COMPRAS|1"}, Renglones("OpeZon"))
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Zona_rechaza_tabla_de_iva_o_cuenta_que_no_existen_y_el_catalogo_cerrado_no_cambia_la_cuenta()
        Servidor.Reiniciar()
        Iva_y_cuenta()
        Dim d As New Dialogos
        ' Here the account catalog is cancelled, so the account typed earlier must survive the
        ' lookup.
        d.Al(Of frmCom_CatCtaDesMay)(Sub(p) p.btnCancelar.PerformClick())
        Using f As New frmCom_AltaZona
            d.Ejecutar(Sub()
                           f.Show()
                           f.txtCve.Text = "1" : Enter(f, f.txtCve)
                           ' The unknown iva key appears unpadded in the message ("tabla de iva
                           ' 9"), unlike the padded keys in the proveedor messages.
                           f.txtDesc.Text = "CENTRO" : f.txtIva.Text = "9"
                           f.GuardarToolStripButton.PerformClick()
                           f.txtIva.Text = "1" : f.txtCta.Text = "9999"
                           f.GuardarToolStripButton.PerformClick()
                           f.txtCta.Text = "5100000100000000"
                           f.ConsultarCuentasToolStripMenuItem.PerformClick()
                           Assert.Equal("5100000100000000", f.txtCta.Text)
                       End Sub)
        End Using
        ' Both saves failed, so OpeZon stays empty.
        Assert.Empty(Servidor.Leer("BDOpe", "SELECT * FROM OpeZon").Rows)
        Assert.Equal({"Aviso!: No existe la tabla de iva 9", "Cuenta contable no autorizada: No existe la cuenta contable 9999"}, d.Mensajes)
    End Sub

    <Fact>
    Public Sub Zona_imprime_en_el_visor_el_catalogo_de_zonas()
        Servidor.Reiniciar()
        ' The zones are inserted out of key order. The report rows below come back sorted by key,
        ' so the report's data is ordered by OpeZon_Cve.
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeZon (OpeZon_Cve, OpeZon_Des, OpeZon_Iva) VALUES ('002', 'NORTE', '1'), ('001', 'CENTRO', '0')")
        Dim rep As ReportDocument = Nothing
        Dim d As New Dialogos
        ' Keeps the ReportDocument that the viewer form receives, so its type and data can be
        ' checked after the form closes.
        d.Al(Of frmCom_ImpReportes)(Sub(r) rep = CType(r.CrystalReportViewer1.ReportSource, ReportDocument))
        Using f As New frmCom_AltaZona
            d.Ejecutar(Sub()
                           f.Show()
                           f.ImprimirToolStripButton.PerformClick()
                       End Sub)
        End Using
        Assert.IsType(Of cyrZonas)(rep)
        ' Only the key is trimmed here; the description is compared as stored.
        Assert.Equal({"001 CENTRO", "002 NORTE"}, rep.DataSource.Rows.Cast(Of DataRow).Select(Function(r) r("OpeZon_Cve").ToString.Trim & " " & r("OpeZon_Des").ToString))
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Catalogos_rechazan_guardar_sin_clave_o_sin_su_campo_obligatorio()
        Dim d As New Dialogos
        ' Each case gives the form, its table, a key to type, and the required field whose error
        ' is expected once the key is present.
        For Each caso In {(GetType(frmCom_AltaProv), "OpePrv", "00001", "txtNom"), (GetType(frmCom_AltaAlmacen), "OpeAlm", "001", "txtDesc"),
                          (GetType(frmCom_AltaCiudades), "OpeCiu", "001", "txtCiu"), (GetType(frmCom_AltIva), "OpeIva", "1", "txtTas"),
                          (GetType(frmCom_AltaGrupos), "OpeGpo", "001", "txtDesc"), (GetType(frmCom_AltaZona), "OpeZon", "001", "txtDesc")}
            ' The database is reset on every pass, but d keeps its messages across passes. The
            ' count below therefore adds up all six forms.
            Servidor.Reiniciar()
            Using f = CType(Activator.CreateInstance(caso.Item1), Form)
                Dim guardar = CType(Control(f, "GuardarToolStripButton"), ToolStripButton)
                Dim errores = CType(Control(f, "ErrorProv"), ErrorProvider)
                d.Ejecutar(Sub()
                               f.Show()
                               ' The first save, with no key, must raise the "Capture la clave"
                               ' message. The second, with a key but an empty required field, must
                               ' only set an ErrorProvider error.
                               guardar.PerformClick()
                               CType(Control(f, "txtCve"), TextBox).Text = caso.Item3
                               guardar.PerformClick()
                               Assert.NotEqual("", errores.GetError(CType(Control(f, caso.Item4), Control)))
                           End Sub)
            End Using
            Assert.Empty(Renglones(caso.Item2))
        Next
        ' Exactly one message per form, all about the missing key. A missing required field
        ' therefore never adds a message.
        Assert.Equal(6, d.Mensajes.Count)
        Assert.All(d.Mensajes, Sub(m) Assert.StartsWith("Aviso!: Capture la clave", m))
    End Sub

    ''' <summary>
    ''' Cada catálogo con dos claves en uso (una por cada tabla que lo referencia) y una libre: las
    ''' usadas no se borran, la libre sí (con la confirmación en Sí).
    ''' </summary>
    <Fact>
    Public Sub Catalogos_no_borran_una_clave_en_uso_y_borran_una_libre()
        Dim d As New Dialogos
        For Each caso In {
            (GetType(frmCom_AltaProv), "OpePrv", {"00001", "00002", "00003"}, {"INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Num) VALUES ('C00001F1', '00001')", "INSERT INTO OpeOco (OpeOco_Cve, OpeOco_Num) VALUES ('2024000001', '00002')"}),
            (GetType(frmCom_AltaAlmacen), "OpeAlm", {"001", "002", "003"}, {"INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Alo) VALUES ('C00001F1', '001')", "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Ald) VALUES ('C00001F2', '002')"}),
            (GetType(frmCom_AltaCiudades), "OpeCiu", {"001", "002", "003"}, {"INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Ciu) VALUES ('00001', '001')", "INSERT INTO OpeCli (OpeCli_Cve, OpeCli_Ciu) VALUES ('00001', '002')"}),
            (GetType(frmCom_AltIva), "OpeIva", {"1", "2", "3"}, {"INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Iva) VALUES ('100001', '1')", "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tiv) VALUES ('C00001F1', '2')"}),
            (GetType(frmCom_AltaGrupos), "OpeGpo", {"001", "002", "003"}, {"INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Gpo) VALUES ('100001', '001')", "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Gpo) VALUES ('00001', '002')"}),
            (GetType(frmCom_AltaZona), "OpeZon", {"001", "002", "003"}, {"INSERT INTO OpeTrc (OpeTrc_Zon, OpeTrc_Sel) VALUES ('001', '001')", "INSERT INTO OpePrv (OpePrv_Cve, OpePrv_Zon) VALUES ('00001', '002')"})}
            Servidor.Reiniciar()
            ' Takes the key column as the first column of SELECT *, so seeding works for every
            ' catalog only while its key stays the first column.
            Dim clave = Servidor.Leer("BDOpe", "SELECT * FROM " & caso.Item2).Columns(0).ColumnName
            For Each cve In caso.Item3
                ' Only the key is inserted; the remaining columns hold whatever the table gives
                ' them.
                Servidor.Ejecutar("BDOpe", "INSERT INTO " & caso.Item2 & " (" & clave & ") VALUES (@p0)", cve)
            Next
            ' Each statement makes a different table use one of the first two keys; the third key
            ' is used nowhere.
            For Each uso In caso.Item4
                Servidor.Ejecutar("BDOpe", uso)
            Next
            ' Cleared on each pass, so the message assertion below holds for one form at a time.
            d.Mensajes.Clear()
            Using f = CType(Activator.CreateInstance(caso.Item1), Form)
                d.Ejecutar(Sub()
                               f.Show()
                               For Each cve In caso.Item3
                                   ' Nuevo runs before each key, so no state from the previous key
                                   ' carries over into its Borrar.
                                   CType(Control(f, "NuevoToolStripButton"), ToolStripButton).PerformClick()
                                   CType(Control(f, "txtCve"), TextBox).Text = cve
                                   CType(Control(f, "BorrarToolStripButton"), ToolStripButton).PerformClick()
                               Next
                           End Sub)
            End Using
            ' Only the first two keys remain, in the order they were inserted; the free key was
            ' deleted.
            Assert.Equal(caso.Item3.Take(2), Renglones(caso.Item2).Select(Function(r) r.Split("|"c)(0)))
            ' The two in-use keys are refused before any confirmation is asked. Only the free key
            ' reaches the question.
            Assert.Equal({"Opción no permitida!: El registro está relacionado", "Opción no permitida!: El registro está relacionado", "Aviso!: Desea borrar el registro?"}, d.Mensajes)
        Next
    End Sub

End Class
