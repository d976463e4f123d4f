Imports System.Reflection

''' <summary>
''' Selectores que abren las compras, los parámetros, los tipos y las altas con cuenta
''' contable (New y ShowDialog). Cada uno deja en Module1 lo que lee quien lo abrió.
''' </summary>
Public Class SeleccionTests

    ''' <summary>En cada catálogo un renglón que no se elige, delante, y otro con "ELEGID" en su nombre.</summary>
    Private Shared Sub Sembrar()
        ' Each call starts from fresh databases built by the scripts, so the seeded rows join only
        ' what the scripts create. OpeTip row 3 already exists there, which is why it is updated
        ' rather than inserted.
        Servidor.Reiniciar()
        ' In every inserted catalog the decoy takes the lower key, so a selector that simply took
        ' the first row would fail. For supplier 00001, presupuesto 2024000001 is fully supplied
        ' (Sur 10 of Can 10), 2024000002 is partly supplied (2 of 5) and 2024000003 has a NULL
        ' Sur. 2024000004 belongs to supplier 00002.
        For Each orden In {
            "INSERT INTO OpeCli (OpeCli_Cve, OpeCli_Nom, OpeCli_Rfc) VALUES ('00001', 'AAA OTRO', 'AAA010101AA1'), ('00002', 'CLIENTE ELEGIDO', 'CEL010101AA1')",
            "UPDATE OpeTip SET OpeTip_Des = 'TIPO ELEGIDO' WHERE OpeTip_Cve = '3'",
            "INSERT INTO OpePed (OpePed_Ped, OpePed_Fec, OpePed_Adu) VALUES ('24 47 3807 4000001', '2024-02-01', 'OTRA'), ('24 47 3807 4001234', '2024-01-10', 'ADUANA ELEGIDA')",
            "INSERT INTO OpePre (OpePre_Cve, OpePre_Num, OpePre_Hoj, OpePre_Ord) VALUES ('2024000001', '00001', '000045', 'A'), ('2024000002', '00001', '000046', 'B'), ('2024000003', '00001', '000047', 'C'), ('2024000004', '00002', '000048', 'D')",
            "INSERT INTO OpeMpr (OpeMpr_Cve, OpeMpr_Ins, OpeMpr_Can, OpeMpr_Uni, OpeMpr_Sur) VALUES ('2024000001', '100001', 10, 1, 10), ('2024000002', '100001', 5, 3, 2), ('2024000003', '100001', 4, 2, NULL), ('2024000004', '100001', 1, 1, 0)"}
            ' Everything here goes to BDOpe; the two accounting catalogs below go to another base.
            Servidor.Ejecutar("BDOpe", orden)
        Next
        ' BDCnt_000999_2024 is the name Conectar builds from license 000999 and year 2024 and
        ' stores in modstrcnnBDCnt, so the accounting selectors see these rows.
        Servidor.Ejecutar("BDCnt_000999_2024", "INSERT INTO CntTipPol (CntTipPol_Clave, CntTipPol_Des) VALUES ('01', 'OTRO'), ('02', 'DIARIO ELEGIDO')")
        ' Keys carry their levels separated by spaces, and only the deepest one has ELEGID in its
        ' name, so the chosen key must be the full 1100 0001 0002 0003.
        Servidor.Ejecutar("BDCnt_000999_2024", "INSERT INTO CntCat (CntCat_Clave, CntCat_Nom) VALUES ('1100', 'AAA OTRA'), ('1100 0001', 'BANCOS'), ('1100 0001 0002 0003', 'CUENTA ELEGIDA')")
    End Sub

    ''' <summary>
    ''' Looks the control up as a property, public or not, because VB exposes WithEvents controls as
    ''' properties. An unknown name makes GetProperty return Nothing, and the GetValue call then
    ''' throws.
    ''' </summary>
    Private Shared Function Miembro(f As Form, nombre As String) As Object
        Return f.GetType.GetProperty(nombre, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f)
    End Function

    ''' <summary>Abre el selector como sus llamadores y, dentro, corre lo que haría el usuario.</summary>
    Private Shared Sub Abrir(d As Dialogos, forma As Type, usuario As Action(Of Form))
        ' The form lives entirely inside d.Ejecutar, so any message raised while it is open or
        ' closing is captured, and the tests can check d.Mensajes afterwards.
        d.Ejecutar(Sub()
                       ' Using disposes the form once the scripted user is done, even when an
                       ' assertion inside fails.
                       Using f = CType(Activator.CreateInstance(forma), Form)
                           ' Show instead of the callers' ShowDialog, so the call returns and the
                           ' scripted actions can run against the loaded form.
                           f.Show()
                           usuario(f)
                       End Using
                   End Sub)
    End Sub

    ''' <summary>
    ''' Each row gives a selector form, the Module1 field its caller reads, and the key of the
    ''' seeded row whose name contains ELEGID.
    ''' </summary>
    <Theory>
    <InlineData(GetType(frmCom_ConsultaClientes), "modClaveCli", "00002")>
    <InlineData(GetType(frmCom_ConsultaTipos), "modClaveTip", "3")>
    <InlineData(GetType(frmCom_ConsultarPedimentos), "modClavePedimento", "24 47 3807 4001234")>
    <InlineData(GetType(frmCom_ConsultarTipPol), "modClaveTipPol", "02")>
    <InlineData(GetType(frmCom_CatCtaDesMay), "modClaveCnt", "1100 0001 0002 0003")>
    Public Sub Selector_deja_en_su_variable_la_clave_del_renglon_buscado(forma As Type, variable As String, clave As String)
        Sembrar()
        ' GetField without flags finds only public fields, so each name must be a public Module1
        ' field.
        Dim campo = GetType(Module1).GetField(variable)
        ' Seeded with X, so the assertion proves the selector wrote the key instead of leaving an
        ' earlier value.
        campo.SetValue(Nothing, "X")
        Dim d As New Dialogos
        Abrir(d, forma, Sub(f)
                            ' The search text matches only the chosen row, and Aceptar is expected
                            ' to return that row's key.
                            CType(Miembro(f, "txtBuscar"), TextBox).Text = "ELEGID"
                            CType(Miembro(f, "btnAceptar"), Button).PerformClick()
                        End Sub)
        Assert.Equal(clave, campo.GetValue(Nothing))
        ' No message may appear on a successful pick.
        Assert.Empty(d.Mensajes)
    End Sub

    Private Shared Function Marcar(f As frmCom_ConsultarPresupuestos, renglon As Integer) As Object
        ' Invokes the grid's private click handler on the marker column colMr for the given row,
        ' as a click on that cell would.
        Return Privado.Llamar(f, "grdPre_CellClick", f.grdPre, New DataGridViewCellEventArgs(f.colMr.Index, renglon))
    End Function

    <Fact>
    Public Sub Presupuestos_lista_los_del_proveedor_por_surtir_y_un_documento_buscado_o_marcado_va_en_modClave()
        Sembrar()
        mNumPrv = "00001"
        Dim d As New Dialogos
        Dim listados As String() = Nothing
        ' Two ways to the same choice. The first searches by sheet number 000047 without marking
        ' (-1). The second leaves the search empty and marks row 1 of the list, which is
        ' 2024000003.
        For Each caso In {("000047", -1), ("", 1)}
            ' Reset on each pass so the assertions see only this pass's writes. mMulRem starts at
            ' 1 to show that a single choice sets it to 0.
            modClave = "" : mMulRem = 1
            Abrir(d, GetType(frmCom_ConsultarPresupuestos),
                  Sub(f)
                      Dim p = CType(f, frmCom_ConsultarPresupuestos)
                      ' Captured before the search text changes; both passes overwrite it with the
                      ' same list.
                      listados = CType(p.grdPre.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r("aCve").ToString.Trim).ToArray()
                      p.txtBuscar.Text = caso.Item1
                      If caso.Item2 >= 0 Then Marcar(p, caso.Item2)
                      p.btnAceptar.PerformClick()
                  End Sub)
            Assert.Equal(0, mMulRem)
            ' A single choice fills modClave, mHoj and mMailRem with that presupuesto's key, Hoj
            ' and Ord values: 2024000003, 000047 and C.
            Assert.Equal("2024000003|000047|C", modClave & "|" & mHoj & "|" & mMailRem)
            ' mPrv is expected to equal the supplier set in mNumPrv.
            Assert.Equal("00001", mPrv)
        Next
        ' Only the last pass's list is checked. 2024000001 (fully supplied) and 2024000004 (other
        ' supplier) are left out.
        Assert.Equal({"2024000002", "2024000003"}, listados)
        Assert.Empty(d.Mensajes)
    End Sub

    <Fact>
    Public Sub Presupuestos_varios_marcados_van_en_mdavDoc_con_mMulRem_1_como_los_lee_la_compra()
        Sembrar()
        mNumPrv = "00001"
        ' Starts from the opposite of the expected values.
        modClave = "X" : mMulRem = 0
        Dim d As New Dialogos
        Abrir(d, GetType(frmCom_ConsultarPresupuestos),
              Sub(f)
                  Dim p = CType(f, frmCom_ConsultarPresupuestos)
                  ' Row 0 is 2024000002 and row 1 is 2024000003. Row 1 gets three clicks and row 0
                  ' one, and both are expected to end up marked.
                  Marcar(p, 1) : Marcar(p, 0) : Marcar(p, 1) : Marcar(p, 1)
                  p.btnAceptar.PerformClick()
              End Sub)
        ' With two rows marked, mMulRem becomes 1 and modClave is left empty.
        Assert.Equal(1, mMulRem)
        Assert.Equal("", modClave)
        Assert.Equal("00001", mPrv)
        ' Como frmCom_Compras.Consultar_Presupuestos: Integer aMr, aCve, aHoj sin ceros y aOrd.
        Dim leidos As New List(Of String)
        For intK = 0 To mdavDoc.Count - 1
            Dim intSta As Integer = mdavDoc(intK).Item("aMr")
            ' For example, aHoj 000046 loses its leading zeros, which gives "2024000002 46/B".
            If intSta = 1 Then leidos.Add(mdavDoc(intK).Item("aCve").Trim & " " & mdavDoc(intK).Item("aHoj").Trim.TrimStart("0"c) & "/" & mdavDoc(intK).Item("aOrd").Trim)
        Next
        Assert.Equal({"2024000002 46/B", "2024000003 47/C"}, leidos)
        Assert.Empty(d.Mensajes)
    End Sub

    ''' <summary>
    ''' Minimal CFDI 4.0 document: {0} is the total, {1} the issuer RFC, {2} the issuer name, and
    ''' {3} the complement content where the stamp goes, left empty for an unstamped file.
    ''' </summary>
    Private Const Cfdi As String = "<?xml version=""1.0"" encoding=""UTF-8""?>" &
        "<cfdi:Comprobante xmlns:cfdi=""http://www.sat.gob.mx/cfd/4"" Version=""4.0"" Fecha=""2024-01-15T10:00:00"" Total=""{0}"">" &
        "<cfdi:Emisor Rfc=""{1}"" Nombre=""{2}""/><cfdi:Complemento>{3}</cfdi:Complemento></cfdi:Comprobante>"
    ''' <summary>
    ''' The test expects files whose UUID is already in OpeDoc_Uuid to be left out.
    ''' </summary>
    Private Const Timbre As String = "<tfd:TimbreFiscalDigital xmlns:tfd=""http://www.sat.gob.mx/TimbreFiscalDigital"" Version=""1.1"" UUID=""{0}""/>"

    ''' <summary>
    ''' La carpeta de XML de compras del modo 1 (servidor): "\\" &amp; modNomSvrSql &amp; "\c\\SierraDocs\FE\Compras\Cfd\" &amp;
    ''' modAno, como la arma frmCom_ManModCom, con un servidor de nombre único; se resuelve como la resuelve
    ''' el programa bajo Mono (con MONO_IOMAP=all queda en /tmp).
    ''' </summary>
    Private Shared Function Carpeta_cfdi(ByRef tope As String) As String
        ' A new GUID in the server name gives each run its own folder, so files from other runs
        ' cannot reach the grid.
        modCnx = "1" : modNomSvrSql = "tmp\alvilio-cfd-" & Guid.NewGuid.ToString("N")
        Dim carpeta = Path.GetFullPath("\\" & modNomSvrSql & "\c\\SierraDocs\FE\Compras\Cfd\" & modAno)
        ' Walks up to the highest ancestor that does not exist yet. The Finally block then deletes
        ' only what this test created, never a folder that existed before.
        tope = carpeta
        While Not Directory.Exists(Path.GetDirectoryName(tope))
            tope = Path.GetDirectoryName(tope)
        End While
        ' CreateDirectory also creates every missing intermediate level.
        Directory.CreateDirectory(carpeta)
        Return carpeta
    End Function

    <Fact>
    Public Sub Folio_fiscal_elige_un_cfdi_timbrado_de_la_carpeta_de_compras_que_no_este_en_OpeDoc()
        Servidor.Reiniciar()
        ' Only usado is stored in OpeDoc; elegido is not.
        Dim usado = "AAAAAAAA-0000-0000-0000-000000000001", elegido = "BBBBBBBB-0000-0000-0000-000000000002"
        Servidor.Ejecutar("BDOpe", "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Uuid) VALUES ('C00001F1', @p0)", usado)
        Dim tope As String = Nothing
        ' Saved so the Finally block can restore the connection mode and server name that
        ' Carpeta_cfdi overwrites.
        Dim cnx = modCnx, svr = modNomSvrSql
        Dim carpeta = Carpeta_cfdi(tope)
        Try
            ' Four files: usado (UUID already in OpeDoc), elegido, sintimbre (empty complement)
            ' and otro (stamped, not in OpeDoc).
            File.WriteAllText(Path.Combine(carpeta, "usado.xml"), String.Format(Cfdi, "100.00", "USA010101AA1", "USADO", String.Format(Timbre, usado)))
            File.WriteAllText(Path.Combine(carpeta, "elegido.xml"), String.Format(Cfdi, "1160.50", "PEL010101AB1", "PROVEEDOR ELEGIDO", String.Format(Timbre, elegido)))
            File.WriteAllText(Path.Combine(carpeta, "sintimbre.xml"), String.Format(Cfdi, "50.00", "SIN010101AA1", "SIN TIMBRE", ""))
            File.WriteAllText(Path.Combine(carpeta, "otro.xml"), String.Format(Cfdi, "20.00", "OTR010101AA1", "OTRO", String.Format(Timbre, "CCCCCCCC-0000-0000-0000-000000000003")))
            mUuid = "X"
            Dim d As New Dialogos
            Dim listados As String() = Nothing
            Abrir(d, GetType(frmCom_ConsultarFolFis),
                  Sub(f)
                      Dim p = CType(f, frmCom_ConsultarFolFis)
                      ' Sorted because the order in which files come out of a folder is not fixed.
                      listados = CType(p.grdXml.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r("aRfc").ToString).OrderBy(Function(r) r).ToArray()
                      p.txtBuscar.Text = "ELEGID"
                      p.btnAceptar.PerformClick()
                  End Sub)
            ' Only the stamped files whose UUID is absent from OpeDoc are listed, so usado and
            ' sintimbre are missing.
            Assert.Equal({"OTR010101AA1", "PEL010101AB1"}, listados)
            ' The chosen row fills mUuid, mRfc and mFile, where mFile is the bare file name, and
            ' mdecTot takes Total, 1160.50.
            Assert.Equal({elegido, "PEL010101AB1", "elegido.xml"}, {mUuid, mRfc, mFile})
            Assert.Equal(1160.5D, mdecTot)
            Assert.True(File.Exists(Path.Combine(carpeta, mFile)))
            Assert.Empty(d.Mensajes)
        Finally
            modCnx = cnx : modNomSvrSql = svr
            Directory.Delete(tope, True)
        End Try
    End Sub

    ''' <summary>
    ''' Cerrado sin elegir, cada selector deja vacía la variable que revisa su llamador, aunque haya
    ''' renglones; el de presupuestos además deja mMulRem en 0, para que la compra no cargue mdavDoc.
    ''' </summary>
    <Fact>
    Public Sub Selectores_cerrados_sin_elegir_dejan_vacia_la_variable_de_quien_llama()
        Sembrar()
        ' mMulRem starts at 1 to show that cancelling the presupuestos selector resets it to 0.
        mNumPrv = "00001" : mMulRem = 1
        Dim d As New Dialogos
        For Each caso In {(GetType(frmCom_ConsultaClientes), "modClaveCli"), (GetType(frmCom_ConsultaTipos), "modClaveTip"),
                          (GetType(frmCom_ConsultarPedimentos), "modClavePedimento"), (GetType(frmCom_ConsultarTipPol), "modClaveTipPol"),
                          (GetType(frmCom_CatCtaDesMay), "modClaveCnt"), (GetType(frmCom_ConsultarPresupuestos), "modClave"),
                          (GetType(frmCom_ConsultarFolFis), "mUuid")}
            Dim campo = GetType(Module1).GetField(caso.Item2)
            ' X proves that cancelling actively clears the field.
            campo.SetValue(Nothing, "X")
            Abrir(d, caso.Item1, Sub(f) CType(Miembro(f, "btnCancelar"), Button).PerformClick())
            ' Must be an empty string: Assert.Equal fails if the field is Nothing.
            Assert.Equal("", campo.GetValue(Nothing))
        Next
        ' Checked once, after the presupuestos selector has run in the loop.
        Assert.Equal(0, mMulRem)
    End Sub

End Class
