Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' Drives frmCom_ImpReportes directly. The module variables the printing forms set (modDataView,
''' modRep and the report selectors) are set by hand, and the report left in the viewer is
''' inspected.
''' </summary>
Public Class ImpReportesTests

    ''' <summary>Abre frmCom_ImpReportes como lo abren las formas que imprimen y devuelve el reporte que quedó en su visor.</summary>
    Private Shared Function Imprimir(modRepX As Integer, Optional tabla As DataTable = Nothing) As ReportDocument
        ' Without a table given, a two-row table with aCve and aDes is built; the first test
        ' expects both rows, with 'BODEGA' second.
        Dim datos As DataTable = tabla
        If datos Is Nothing Then
            datos = New DataTable
            datos.Columns.Add("aCve") : datos.Columns.Add("aDes")
            datos.Rows.Add("001", "ALMACEN GENERAL") : datos.Rows.Add("002", "BODEGA")
        End If
        ' The form reads its rows through modDataView; modRep picks the report.
        modDataView = New DataView(datos)
        modRep = modRepX
        modNombreEmpresa = "EMPRESA DE PRUEBA"
        Dim reporte As ReportDocument = Nothing
        Dim frm As New frmCom_ImpReportes
        Dim d As New Dialogos
        ' Show inside Ejecutar records and closes any message box the report raises, and the Empty
        ' check below fails the test on it.
        d.Ejecutar(Sub()
                       frm.Show()
                       reporte = CType(frm.CrystalReportViewer1.ReportSource, ReportDocument)
                   End Sub)
        frm.Close()
        Assert.Empty(d.Mensajes)
        Return reporte
    End Function

    <Fact>
    Public Sub Un_reporte_llega_al_visor_con_los_renglones_y_parametros_de_la_forma()
        Dim reporte = Imprimir(9)
        Assert.IsType(Of cyrAlmacen)(reporte)
        Assert.Equal(2, reporte.DataSource.Rows.Count)
        Assert.Equal("BODEGA", reporte.DataSource.Rows(1)("aDes"))
        Assert.Equal("EMPRESA DE PRUEBA", reporte.ParameterValues("NombreEmpresa"))
    End Sub

    <Theory>
    <InlineData(2, "mTipRep", 0, GetType(cyrSelecciones))>
    <InlineData(2, "mTipRep", 1, GetType(cyrCec))>
    <InlineData(4, "mintTipRep", 0, GetType(cyrIvas))>
    <InlineData(4, "mintTipRep", 1, GetType(cyrIesp))>
    <InlineData(5, "mRep", 0, GetType(cyrCiudades))>
    <InlineData(5, "mRep", 2, GetType(cyrCatMon))>
    <InlineData(11, "mRepEsp", 1, GetType(cyrComprasPorPrv2))>
    <InlineData(11, "mRepEsp", 2, GetType(cyrComPorGpoAlm))>
    <InlineData(22, "mTipRep", 0, GetType(cyrComPorGpo))>
    <InlineData(22, "mTipRep", 1, GetType(cyrComPorGpo2))>
    Public Sub El_segundo_selector_elige_la_clase_del_reporte(modRepX As Integer, selector As String, valor As Integer, clase As Type)
        ' The four selectors are shared and keep values from earlier rows, so all go back to 0 and
        ' only the named one is set; e.g. modRep 5 with mRep 2 must give cyrCatMon.
        mTipRep = 0 : mintTipRep = 0 : mRep = 0 : mRepEsp = 0
        Select Case selector
            Case "mTipRep" : mTipRep = valor
            Case "mintTipRep" : mintTipRep = valor
            Case "mRep" : mRep = valor
            Case "mRepEsp" : mRepEsp = valor
        End Select
        Assert.IsType(clase, Imprimir(modRepX))
    End Sub

    <Fact>
    Public Sub La_orden_de_compra_se_exporta_a_pdf_donde_dice_mPathOrdCom()
        ' A fresh temp folder, so the single PDF found below is this test's.
        Dim carpeta = Path.Combine(Path.GetTempPath(), "ordcom-" & Guid.NewGuid.ToString("N"))
        ' The year subfolder is created beforehand; the search below looks in all subfolders.
        Directory.CreateDirectory(Path.Combine(carpeta, Today.Year.ToString))
        mPathOrdCom = carpeta & Path.DirectorySeparatorChar
        mFac = "OC15" : mFec = "15-01-2024" : mCli = "ACEROS, S.A."
        ' modVecCom has '1' only at position 9, as Vector(9) gives in the purchase tests.
        mReq = 0 : modForFac = "1" : modVecCom = StrDup(8, "0") & "1"
        Dim reporte = Imprimir(37)
        Assert.EndsWith("OrdenDeCompra1.rpt", reporte.FileName)
        Dim pdf = Directory.GetFiles(carpeta, "*.pdf", SearchOption.AllDirectories).Single()
        ' The file name carries mFac, mFec and mCli; the comma and periods of 'ACEROS, S.A.' don't
        ' appear in it.
        Assert.Contains("OC15 15-01-2024 ACEROS S A", Path.GetFileName(pdf))
        Assert.Contains("ALMACEN GENERAL", File.ReadAllText(pdf))
    End Sub

End Class
