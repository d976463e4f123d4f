' Shows, prints or saves as PDF one Crystal Reports document, chosen by the shared selector modRep
' and, for some values, by a second selector such as mTipRep, mintTipRep, mRep, mRepEsp, mReq,
' mEti or mTipFacRep. On load the form works out the Program Files root, then ExhibeReporte copies
' the rows of modDataView into a DataTable, binds them to the chosen report, fills its named
' parameters from shared values and hands it to CrystalReportViewer1. Some branches read a flag in
' modVecCom or modVecFac that decides whether the report stays on screen or prints one copy and
' closes the form. Some branches also write a PDF, either with ExportToDisk or through Crear_Pdf.
' All inputs are read from shared values during Load, so they must be set before the form opens.
' The form writes mbolError, mCli and, on one path, mMail back to those shared values.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Drawing.Text
''' <summary>
''' Host form for every report that modRep can select. The fields below hold one ready-made report
''' per modRep value that uses a fixed layout, while several branches create their report locally
''' instead.
''' </summary>
Public Class frmCom_ImpReportes

    ''' <summary>
    ''' VB runs the field initializers below right after MyBase.New and before InitializeComponent,
    ''' so every report object already exists when the designer builds CrystalReportViewer1.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Typed report instances, one per modRep value with a fixed layout, named after that value
    ''' (cyrReporte6 serves modRep 6). Each one is built when the form is built, whichever report is
    ''' later selected.
    ''' </summary>
    Private cyrReporte1 As New cyrGrupos
    Private cyrReporte3 As New cyrInsumos
    Private cyrReporte6 As New cyrProveedores
    Private cyrReporte7 As New cyrInsumosSolPre

    Dim cyrReporte8 As New cyrProveedores2

    Dim cyrReporte9 As New cyrAlmacen

    Dim cyrReporte10 As New cyrCompras
    Dim cyrReporte12 As New cyrComprasPorFec
    Dim cyrReporte13 As New cyrComprasPorIns
    ''' <summary>
    ''' Generic ReportDocument with no layout of its own. Branch 15 loads one of six supplier
    ''' invoice .rpt files into it from disk at run time, picked by mTipFacRep.
    ''' </summary>
    Dim cyrReporte15 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Dim cyrReporte16 As New cyrComprasPorPrvRes
    Dim cyrReporte17 As New cyrComprasPorInsRes
    Dim cyrReporte18 As New cyrComprasPorFacRes
    Dim cyrReporte19 As New cyrComprasPorFecRes
    Dim cyrReporte20 As New cyrPrvPorIns
    Dim cyrReporte21 As New cyrInsPorPrv

    Dim cyrReporte24 As New cyrCambiosEnCostos2
    Dim cyrReporte26 As New cyrUltimoCambioEnCostos2
    Dim cyrReporte27 As New cyrUltimoCambioEnCostos
    Dim cyrReporte28 As New cyrCompraSugeridad
    Dim cyrReporte29 As New cyrCompraAnualPoInsumo
    Dim cyrReporte30 As New cyrCompraAnualPorProveedor
    Dim cyrReporte31 As New cyrCompraAnualPorGrupo
    Dim cyrReporte32 As New cyrCompraAnualPorTipo
    Dim cyrReporte33 As New cyrInsumosSolPre2
    Dim cyrReporte34 As New cyrCompraAnualPorInsumo2
    Dim cyrReporte35 As New cyrComAnu
    Dim cyrReporte36 As New cyrTipPol
    ''' <summary>
    ''' Generic document for modRep 37: the purchase order or requisition layout is loaded into it
    ''' from disk, and Crear_Pdf later exports it through its ExportOptions.
    ''' </summary>
    Dim cyrReporte37 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Dim cyrReporte38 As New cyrComPorIva
    Dim cyrReporte39 As New cyrComprasPorOrdCom
    Dim cyrReporte40 As New cyrInsumos2
    Dim cyrReporte41 As New cyrCuentas3
    Dim cyrReporte42 As New cyrTipos
    Dim cyrReporte43 As New cyrGruposIns
    Dim cyrReporte44 As New cyrGruposIns2
    Dim cyrReporte45 As New cyrHojaInv
    ''' <summary>
    ''' Generic document for modRep 46, loaded with one of the "2" invoice layouts or the
    ''' withholding layout chosen by mTipFacRep.
    ''' </summary>
    Dim cyrReporte46 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Dim cyrReporte47 As New cyrPoliza2
    Dim cyrReporte51 As New cyrZonas
    Dim cyrReporte52 As New cyrTabRef
    Dim cyrReporte53 As New cyrPedimentos
    Dim cyrReporte54 As New cyrCompras2
    Dim cyrReporte55 As New cyrPaises
    Dim cyrReporte56 As New cyrComprasCxp
    Dim cyrReporte58 As New cyrComSierra
    Dim cyrReporte59 As New cyrGpoIng
    Dim cyrReporte60 As New cyrGpoCom
    Dim cyrReporte61 As New cyrBancosSat
    ''' <summary>
    ''' Generic document for modRep 62: one of two label layouts is loaded into it from the folder
    ''' in strDirEti.
    ''' </summary>
    Dim cyrReporte62 As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Dim cyrReporte76 As New cyrEnvios
    Dim cyrReporte77 As New cyrPedido
    Dim cyrReporte90 As New cyrRepSeguridad
    Dim cyrReporte91 As New cyrRepUsuarios

    Dim davCdx As New DataView
    ''' <summary>
    ''' Receives a new table from modDataView.ToTable in every branch. Because a copy is bound
    ''' rather than the view, changing the view's filter or sort afterwards does not change a report
    ''' that is already bound.
    ''' </summary>
    Dim datTabla As New DataTable
    Dim datTabla2 As New DataTable
    Dim datTabla3 As New DataTable
    Dim intI As Integer
    Dim strMon As String
    Dim strFactura As String
    ''' <summary>
    ''' Program Files root set in Load. Every .rpt path read from disk begins with it, followed by
    ''' strDirSie and one of the subfolder fields below.
    ''' </summary>
    Dim strPF As String
    ''' <summary>
    ''' Each folder fragment begins with a backslash, so paths are built by plain concatenation:
    ''' strPF &amp; strDirSie &amp; strDirRep &amp; "\cyrFacComHon.rpt" gives the full file name
    ''' with no separator logic.
    ''' </summary>
    Dim strDirSie As String = "\Sistemas SIERRA"
    Dim strDirFac As String = "\Ordenes de Compra\Reps"
    Dim strDirRep As String = "\Compras\Reps"
    ''' <summary>
    ''' Full path of the label layout that branch 62 loads.
    ''' </summary>
    Dim strReporte As String
    ''' <summary>
    ''' Destination file of the PDF written by branches 15 and 46 and by Crear_Pdf. Each of them
    ''' rebuilds it before use.
    ''' </summary>
    Dim strPdf As String
    Dim strMoneda As String
    Dim strIva As String
    ''' <summary>
    ''' Holds the same subfolder text as strDirRep. Branch 62 reads only this field, so editing
    ''' either one changes the folder for its own branches only.
    ''' </summary>
    Dim strDirEti As String = "\Compras\Reps"
    ''' <summary>
    ''' Subfolder of the quote layouts that branch 4, sub-case 2 loads, with modForPre appended to
    ''' the file name.
    ''' </summary>
    Dim strDirPre As String = "\Presupuestos\Reps"

    Private Sub frmCnt_ImpReportes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Den valor a la extension de Program Files
        strPF = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = System.Environment.GetEnvironmentVariable("programfiles")
        End If

        ' The wait cursor covers loading, binding and any printing done inside ExhibeReporte.
        Cursor.Current = Cursors.WaitCursor
        ' Cleared before every run so that a True value afterwards can only come from a failure in
        ' this run's modRep 37 branch, the one place that sets it.
        mbolError = False
        ' ExhibeReporte runs before the form is resized or centered. Branches that print call
        ' Me.Close from here, while still inside the Load handler.
        ExhibeReporte()
        Cursor.Current = Cursors.Default

        ' Scales the form's controls using the shared mWidht and mHeight values, then centers the
        ' form.
        Dim objResize As New claseResizeForm
        objResize.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()
        Dim logo As claseLogoSierra
        logo = New claseLogoSierra
        logo.clase_ExhibeLogo()
        ' If the logo class cannot supply an icon, the empty Catch keeps the form's default icon
        ' and Load goes on.
        Try
            Me.Icon = logo.clase_icon
        Catch ex As Exception

        End Try

    End Sub
    Private Sub frmCnt_ImpReportes_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

    End Sub
    ''' <summary>
    ''' Dispatches on modRep. Nearly every branch follows one template: copy modDataView into
    ''' datTabla, call SetDataSource, set NombreEmpresa and any extra named parameters, assign the
    ''' report to CrystalReportViewer1 and call Zoom(1). Each branch has its own Try, so a failure
    ''' shows a message box and the viewer keeps whatever source it had. Layouts loaded from disk
    ''' must be loaded before SetDataSource, and every parameter name has to exist in the layout, or
    ''' SetParameterValue throws into that branch's Catch.
    ''' </summary>
    Private Sub ExhibeReporte()
        Cursor.Current = Cursors.WaitCursor
        ' Matched values are 1–47, 51–62, 76, 77, 90 and 91. Any other value, including zero,
        ' binds nothing and leaves the viewer empty.
        Select Case modRep
            Case 1  'Grupos Insumos
                Try
                    ' SetDataSource is called before the parameters are set, and ReportSource is
                    ' assigned last, so the viewer receives a report that is already complete.
                    datTabla = modDataView.ToTable
                    cyrReporte1.SetDataSource(datTabla)
                    ' The string passed here must match the report's parameter name exactly. A
                    ' layout without a NombreEmpresa parameter makes this call throw, and the
                    ' message box follows.
                    cyrReporte1.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte1
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    ' The caught exception has already filled VB's Err object, so Err.Number and
                    ' Err.Description describe the same failure as ex.
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 2
                ' mTipRep 0 picks the cyrSelecciones layout and 1 picks cyrCec. Any other value
                ' leaves the viewer without a report.
                Select Case mTipRep
                    Case 0
                        ' Created locally, so a new report object is built only when this sub-case
                        ' is selected.
                        Dim cyrReporte As New cyrSelecciones
                        Try
                            datTabla = modDataView.ToTable
                            cyrReporte.SetDataSource(datTabla)
                            cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            CrystalReportViewer1.ReportSource = cyrReporte
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 1
                        Dim cyrReporte As New cyrCec
                        Try
                            datTabla = modDataView.ToTable
                            cyrReporte.SetDataSource(datTabla)
                            cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            CrystalReportViewer1.ReportSource = cyrReporte
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                End Select
            ' Branches 3, 7, 33 and 40 pass the same three filter values, modTip2, modGrupo and
            ' modNombreGrupo, each to a different insumos layout.
            Case 3 'Insumos
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte3.SetDataSource(datTabla)
                    cyrReporte3.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte3.SetParameterValue("Tipo", modTip2)
                    cyrReporte3.SetParameterValue("Grupo", modGrupo)
                    cyrReporte3.SetParameterValue("NombreGrupo", modNombreGrupo)
                    CrystalReportViewer1.ReportSource = cyrReporte3
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 4
                ' Branch 4 switches on mintTipRep, not on mTipRep, which branches 2, 14, 22 and 57
                ' use.
                Select Case mintTipRep
                    Case 0
                        Dim cyrReporte As New cyrIvas
                        Try
                            datTabla = modDataView.ToTable
                            cyrReporte.SetDataSource(datTabla)
                            cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            CrystalReportViewer1.ReportSource = cyrReporte
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 1
                        Dim cyrReporte As New cyrIesp
                        Try
                            datTabla = modDataView.ToTable
                            cyrReporte.SetDataSource(datTabla)
                            cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            CrystalReportViewer1.ReportSource = cyrReporte
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    ' The quote layout is read from disk. With modForPre = "2" the file is strPF &
                    ' strDirSie & strDirPre & "\Presupuesto2.rpt", so each value of modForPre
                    ' needs its own file in that folder.
                    Case 2                            'Cotizacion
                        Dim cyrReporte As New CrystalDecisions.CrystalReports.Engine.ReportDocument
                        Try
                            datTabla = modDataView.ToTable
                            strFactura = strPF & strDirSie & strDirPre & "\Presupuesto" & modForPre & ".rpt"
                            cyrReporte.Load(strFactura)
                            cyrReporte.SetDataSource(datTabla)
                            cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            ' Two spaces separate the label and the currency text. modMoneda =
                            ' "USD" gives "TOTAL  USD".
                            strMoneda = "TOTAL  " & modMoneda
                            ' The percentage is formatted with two decimals and no forced integer
                            ' digit: 16 gives "IVA  16.00 %", 0.5 gives "IVA  .50 %".
                            strIva = "IVA  " & Format(modDecPorIva, "##.00").ToString & " %"
                            cyrReporte.SetParameterValue("Moneda", strMoneda)
                            ' Iva receives the numeric amount in modDecIva, while Piva receives
                            ' the label text built above from modDecPorIva.
                            cyrReporte.SetParameterValue("Iva", modDecIva)
                            cyrReporte.SetParameterValue("Piva", strIva)
                            cyrReporte.SetParameterValue("ImporteTexto", modImptxt)
                            cyrReporte.SetParameterValue("Reimpresion", modStaRei)
                            cyrReporte.SetParameterValue("Mensaje", modMensaje2)
                            cyrReporte.SetParameterValue("LugarExp", modLugExp)
                            cyrReporte.SetParameterValue("Domicilio", modDom)
                            cyrReporte.SetParameterValue("Colonia", modCol)
                            cyrReporte.SetParameterValue("Ciudad", modCiu)
                            cyrReporte.SetParameterValue("Cp", modCp)
                            cyrReporte.SetParameterValue("Rfc", modRfc)
                            cyrReporte.SetParameterValue("Folio", modFol)
                            cyrReporte.SetParameterValue("Curp", modCurp)
                            cyrReporte.SetParameterValue("Facturar", modFacturar)
                            cyrReporte.SetParameterValue("MsgTraspaso", modMsgTra)
                            cyrReporte.SetParameterValue("DesEsp", mDesEsp)
                            cyrReporte.SetParameterValue("DesLey", mDesLey)
                            cyrReporte.SetParameterValue("FecEnt", mFecEnt)
                            cyrReporte.SetParameterValue("HorEnt", mHorEnt)
                            cyrReporte.SetParameterValue("Anticipo", mdecAnt)
                            cyrReporte.SetParameterValue("Saldo", mdecSal)
                            cyrReporte.SetParameterValue("Telefono", mTelCli)
                            CrystalReportViewer1.ReportSource = cyrReporte
                            CrystalReportViewer1.Zoom(1)

                            ' The 21st character of modVecFac decides. "1" keeps the quote on
                            ' screen. Anything else, including a string shorter than 21 characters
                            ' (Mid then returns ""), prints and closes the form.
                            If Mid(modVecFac, 21, 1) = "1" Then
                                CrystalReportViewer1.ReportSource = cyrReporte
                                CrystalReportViewer1.Zoom(1)
                            Else
                                ' Prints one copy, not collated. Page numbers 0 and 0 ask for the
                                ' whole report.
                                cyrReporte.PrintToPrinter(1, False, 0, 0)
                                ' The form closes after printing, from inside Load, so the viewer
                                ' is never shown on this path.
                                Me.Close()
                            End If

                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 3
                        Dim cyrReporte As New cyrPresupuestos
                        Try
                            datTabla = modDataView.ToTable
                            cyrReporte.SetDataSource(datTabla)
                            cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            ' modFiltros carries the filter description text, shown on the report
                            ' as the Filtros parameter. Many of the listing branches below pass it
                            ' the same way.
                            cyrReporte.SetParameterValue("Filtros", modFiltros)
                            CrystalReportViewer1.ReportSource = cyrReporte
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                End Select
            Case 5
                ' mRep chooses among three catalog layouts: 0 cyrCiudades, 1 CyrCatSat, 2
                ' cyrCatMon.
                Select Case mRep
                    Case 0
                        Dim cyrReporte As New cyrCiudades
                        Try
                            datTabla = modDataView.ToTable
                            cyrReporte.SetDataSource(datTabla)
                            cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            CrystalReportViewer1.ReportSource = cyrReporte
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 1
                        Dim cyrReporte As New CyrCatSat
                        Try
                            datTabla = modDataView.ToTable
                            cyrReporte.SetDataSource(datTabla)
                            cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            CrystalReportViewer1.ReportSource = cyrReporte
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 2
                        Dim cyrReporte As New cyrCatMon
                        Try
                            datTabla = modDataView.ToTable
                            cyrReporte.SetDataSource(datTabla)
                            cyrReporte.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            CrystalReportViewer1.ReportSource = cyrReporte
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                End Select
            Case 6 'Proveedores
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte6.SetDataSource(datTabla)
                    cyrReporte6.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' Branches 6 and 8 both pass the group and selection pair, each as a code plus
                    ' its name: Gpo/NomGpo and Sel/NomSel.
                    cyrReporte6.SetParameterValue("Gpo", modGpo)
                    cyrReporte6.SetParameterValue("NomGpo", modNomGpo)
                    cyrReporte6.SetParameterValue("Sel", modSel)
                    cyrReporte6.SetParameterValue("NomSel", modNomSel)
                    CrystalReportViewer1.ReportSource = cyrReporte6
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 7  'Insumos
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte7.SetDataSource(datTabla)
                    cyrReporte7.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte7.SetParameterValue("Tipo", modTip2)
                    cyrReporte7.SetParameterValue("Grupo", modGrupo)
                    cyrReporte7.SetParameterValue("NombreGrupo", modNombreGrupo)
                    CrystalReportViewer1.ReportSource = cyrReporte7
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 8  'Proveedores por Insumo
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte8.SetDataSource(datTabla)
                    cyrReporte8.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte8.SetParameterValue("Gpo", modGpo)
                    cyrReporte8.SetParameterValue("NomGpo", modNomGpo)
                    cyrReporte8.SetParameterValue("Sel", modSel)
                    cyrReporte8.SetParameterValue("NomSel", modNomSel)
                    CrystalReportViewer1.ReportSource = cyrReporte8
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 9 'Almacen 
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte9.SetDataSource(datTabla)
                    cyrReporte9.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte9
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 10  'Control de compras
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte10.SetDataSource(datTabla)
                    cyrReporte10.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte10.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte10
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 11 'Compras por proveedor
                ' mRepEsp picks the detailed (0), summarized (1) or group-and-warehouse (2)
                ' purchases layout. For 0, mintTipRep then chooses between the two detailed
                ' layouts.
                Select Case mRepEsp
                    Case 0 'Por proveedor detallado
                        Select Case mintTipRep
                            Case 0 ' Archivo Sin Opcion de Exportar hacia Excel
                                Dim cyrRepPro As New cyrComprasPorPrv
                                Try
                                    datTabla = modDataView.ToTable
                                    cyrRepPro.SetDataSource(datTabla)
                                    cyrRepPro.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                                    cyrRepPro.SetParameterValue("Filtros", modFiltros)
                                    CrystalReportViewer1.ReportSource = cyrRepPro
                                    CrystalReportViewer1.Zoom(1)
                                Catch ex As Exception
                                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                End Try
                            Case 1 ' Archivo Con Opcion de Exportar hacia Excel
                                Dim cyrRepPro As New cyrComprasPorPrv3
                                Try
                                    datTabla = modDataView.ToTable
                                    cyrRepPro.SetDataSource(datTabla)
                                    cyrRepPro.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                                    cyrRepPro.SetParameterValue("Filtros", modFiltros)
                                    CrystalReportViewer1.ReportSource = cyrRepPro
                                    CrystalReportViewer1.Zoom(1)
                                Catch ex As Exception
                                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                End Try
                        End Select
                    Case 1 'Por proveedor resumido
                        Dim cyrRepPro As New cyrComprasPorPrv2
                        Try
                            datTabla = modDataView.ToTable
                            cyrRepPro.SetDataSource(datTabla)
                            cyrRepPro.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepPro.SetParameterValue("Filtros", modFiltros)
                            CrystalReportViewer1.ReportSource = cyrRepPro
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 2 'Por grupo y almacen
                        Dim cyrRepGpoAlm As New cyrComPorGpoAlm
                        Try
                            datTabla = modDataView.ToTable
                            cyrRepGpoAlm.SetDataSource(datTabla)
                            cyrRepGpoAlm.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepGpoAlm.SetParameterValue("Filtros", modFiltros)
                            ' The group-and-warehouse layout takes sixteen column parameters, T01
                            ' to T16, filled in order from mT01 to mT16.
                            cyrRepGpoAlm.SetParameterValue("T01", mT01)
                            cyrRepGpoAlm.SetParameterValue("T02", mT02)
                            cyrRepGpoAlm.SetParameterValue("T03", mT03)
                            cyrRepGpoAlm.SetParameterValue("T04", mT04)
                            cyrRepGpoAlm.SetParameterValue("T05", mT05)
                            cyrRepGpoAlm.SetParameterValue("T06", mT06)
                            cyrRepGpoAlm.SetParameterValue("T07", mT07)
                            cyrRepGpoAlm.SetParameterValue("T08", mT08)
                            cyrRepGpoAlm.SetParameterValue("T09", mT09)
                            cyrRepGpoAlm.SetParameterValue("T10", mT10)
                            cyrRepGpoAlm.SetParameterValue("T11", mT11)
                            cyrRepGpoAlm.SetParameterValue("T12", mT12)
                            cyrRepGpoAlm.SetParameterValue("T13", mT13)
                            cyrRepGpoAlm.SetParameterValue("T14", mT14)
                            cyrRepGpoAlm.SetParameterValue("T15", mT15)
                            cyrRepGpoAlm.SetParameterValue("T16", mT16)
                            CrystalReportViewer1.ReportSource = cyrRepGpoAlm
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                End Select
            Case 12  'Compras por Fecha
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte12.SetDataSource(datTabla)
                    cyrReporte12.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte12.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte12
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 13  'Compras por Insumo
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte13.SetDataSource(datTabla)
                    cyrReporte13.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte13.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte13
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 14
                ' mTipRep 0 uses a layout that also receives three tax totals. mTipRep 1 uses a
                ' second layout that takes only the company name and filters.
                Select Case mTipRep
                    Case 0
                        Dim cyrRepComPorFac As New cyrComprasPorFac
                        Try
                            datTabla = modDataView.ToTable
                            cyrRepComPorFac.SetDataSource(datTabla)
                            cyrRepComPorFac.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepComPorFac.SetParameterValue("Filtros", modFiltros)
                            ' Iva, Ieps and Isr are passed as the totals held in mdecIva, mdecIeps
                            ' and mdecIsrRet.
                            cyrRepComPorFac.SetParameterValue("Iva", mdecIva)
                            cyrRepComPorFac.SetParameterValue("Ieps", mdecIeps)
                            cyrRepComPorFac.SetParameterValue("Isr", mdecIsrRet)
                            CrystalReportViewer1.ReportSource = cyrRepComPorFac
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 1
                        Dim cyrRepComPorFac As New cyrComprasPorFac2
                        Try
                            datTabla = modDataView.ToTable
                            cyrRepComPorFac.SetDataSource(datTabla)
                            cyrRepComPorFac.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepComPorFac.SetParameterValue("Filtros", modFiltros)
                            CrystalReportViewer1.ReportSource = cyrRepComPorFac
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                End Select
            Case 15 'Imprimir factura del proveedor
                Try
                    datTabla = modDataView.ToTable
                    ' mTipFacRep is a string code from "0" to "5", one layout per kind of supplier
                    ' invoice. Any other code leaves strFactura as it was: on first use that is
                    ' Nothing, and the Load call below throws into the Catch.
                    Select Case mTipFacRep
                        Case "0"
                            strFactura = strPF & strDirSie & strDirRep & "\CyrFacturaCompra.rpt"
                        Case "1"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComHon.rpt"
                        Case "2"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComArr.rpt"
                        Case "3"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComDes.rpt"
                        Case "4"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComRes.rpt"
                        Case "5"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComFle.rpt"
                    End Select
                    ' The layout is loaded before SetDataSource and before the parameters, because
                    ' an unloaded ReportDocument has no tables or parameters to fill.
                    cyrReporte15.Load(strFactura)
                    cyrReporte15.SetDataSource(datTabla)
                    cyrReporte15.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte15.SetParameterValue("Moneda", modMoneda)
                    cyrReporte15.SetParameterValue("Iva", modDecIva)
                    cyrReporte15.SetParameterValue("ImporteTexto", modImptxt)
                    cyrReporte15.SetParameterValue("Reimpresion", modStaRei)
                    cyrReporte15.SetParameterValue("Poliza", modClavePol)
                    cyrReporte15.SetParameterValue("Ciudad", modCiu)
                    cyrReporte15.SetParameterValue("TipoCambio", modDecTca)
                    cyrReporte15.SetParameterValue("AlmOdes", modAloDes)
                    cyrReporte15.SetParameterValue("PorcIva", modDecPorcIva)
                    cyrReporte15.SetParameterValue("Cc", modCc)
                    ' Info is set only when mInf is 1, so layouts read under other mInf values
                    ' need not declare that parameter.
                    If mInf = 1 Then
                        cyrReporte15.SetParameterValue("Info", mInfo)
                    End If
                    ' Code "0" gets no withholding parameters. Codes "1" to "5" also receive the
                    ' ISR and IVA withholding amounts.
                    Select Case mTipFacRep
                        Case "0"
                        Case "1", "2", "3", "4", "5"
                            cyrReporte15.SetParameterValue("RetIsr", mdecRetIsr)
                            cyrReporte15.SetParameterValue("RetIva", mdecRetIva)
                    End Select


                    ' Cleans the supplier name in mCli for use in the PDF file name by turning
                    ' punctuation and characters Windows forbids in file names into spaces.
                    ' "Foo/Bar: Ltd." becomes "Foo Bar  Ltd " and, after the double-space pass,
                    ' "Foo Bar Ltd ". The cleaned value stays in the shared mCli.
                    mCli = Replace(mCli, ".", " ")
                    mCli = Replace(mCli, "-", " ")
                    mCli = Replace(mCli, ",", " ")
                    mCli = Replace(mCli, "'", " ")
                    mCli = Replace(mCli, Chr(92), " ") 'Reemplaza la diagonal inversa
                    mCli = Replace(mCli, Chr(47), " ") 'Reemplaza la diagonal
                    mCli = Replace(mCli, Chr(58), " ") 'Reemplaza los dos puntos
                    mCli = Replace(mCli, Chr(42), " ") 'Reemplaza el asterisco
                    mCli = Replace(mCli, Chr(63), " ") 'Reemplaza interrogacion que cierra
                    mCli = Replace(mCli, Chr(60), " ") 'Reemplaza menor que
                    mCli = Replace(mCli, Chr(62), " ") 'Reemplaza mayor que
                    mCli = Replace(mCli, "|", " ")
                    mCli = Replace(mCli, Chr(34), " ") 'Reemplaza comillas dobles
                    ' A single pass over the text: each pair of spaces becomes one, so a run of
                    ' four spaces ends as two, and a run of three also ends as two.
                    mCli = Replace(mCli, "  ", " ") 'Reemplaza dos espacios por uno solo
                    ' Takes the drive of the current directory, for example "C:" from "C:\Apps",
                    ' and adds the fixed Compras folder. With mFac "F10" and mCli "Foo Bar Ltd "
                    ' the name is "F10 <mFec> Foo Bar Ltd .pdf".
                    strPdf = Mid(CurDir, 1, 2) & "\SierraDocs\Compras\" & mFac & " " & mFec & " " & mCli & ".pdf"
                    Try
                        ' Deletes any earlier PDF with the same name. When no such file exists,
                        ' Kill throws and the empty Catch lets the export go on.
                        Kill(strPdf)
                    Catch
                    End Try
                    CrystalReportViewer1.Refresh()

                    ' Same ninth-character flag of modVecCom as branch 37. "1" shows the invoice
                    ' and exports it. Otherwise one copy is printed, the PDF is still written, and
                    ' the form closes.
                    If Mid(modVecCom, 9, 1) = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte15
                        CrystalReportViewer1.Zoom(1)
                        ' The export runs after binding, so a failed write, for example to a
                        ' missing folder, still leaves the invoice visible while the Catch reports
                        ' the error.
                        cyrReporte15.ExportToDisk(ExportFormatType.PortableDocFormat, strPdf)
                    Else
                        cyrReporte15.PrintToPrinter(1, False, 0, 0)
                        ' Printing comes before the export, so a failed PDF write skips Me.Close
                        ' and leaves the form open with an error message.
                        cyrReporte15.ExportToDisk(ExportFormatType.PortableDocFormat, strPdf)
                        Me.Close()

                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 16  'Compras por proveedor Resumido            
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte16.SetDataSource(datTabla)
                    cyrReporte16.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte16.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte16
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 17  'Compras por insumo Resumido
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte17.SetDataSource(datTabla)
                    cyrReporte17.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte17.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte17
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 18  'Compras por factura resumido
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte18.SetDataSource(datTabla)
                    cyrReporte18.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte18.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte18
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 19  'Compras por fecha resumido            
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte19.SetDataSource(datTabla)
                    cyrReporte19.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte19.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte19
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 20  'Proveedores por insumo
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte20.SetDataSource(datTabla)
                    cyrReporte20.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte20.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte20
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try

            Case 21  'Insumos por proveedor resumido
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte21.SetDataSource(datTabla)
                    cyrReporte21.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte21.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte21
                    CrystalReportViewer1.Zoom(1)

                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 22
                Select Case mTipRep
                    Case 0
                        Dim cyrRepComPorGpo As New cyrComPorGpo
                        Try
                            datTabla = modDataView.ToTable
                            cyrRepComPorGpo.SetDataSource(datTabla)
                            cyrRepComPorGpo.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepComPorGpo.SetParameterValue("Filtros", modFiltros)
                            ' Total carries the grand total in modDecTot. Both group layouts, and
                            ' branch 38, take it as a parameter rather than summing it themselves.
                            cyrRepComPorGpo.SetParameterValue("Total", modDecTot)
                            CrystalReportViewer1.ReportSource = cyrRepComPorGpo
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 1
                        Dim cyrRepComPorGpo As New cyrComPorGpo2
                        Try
                            datTabla = modDataView.ToTable
                            cyrRepComPorGpo.SetDataSource(datTabla)
                            cyrRepComPorGpo.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepComPorGpo.SetParameterValue("Filtros", modFiltros)
                            cyrRepComPorGpo.SetParameterValue("Total", modDecTot)
                            CrystalReportViewer1.ReportSource = cyrRepComPorGpo
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                End Select
            Case 23  'Compras por proveedor por grupo de insumos y Clasificacion
                ' mRep 0 shows purchases by type with a total. mRep 1 shows purchases by date and
                ' classification with five column parameters.
                Select Case mRep
                    Case 0
                        Try
                            Dim cyrRepComPorTip As New cyrComPorTip
                            datTabla = modDataView.ToTable
                            cyrRepComPorTip.SetDataSource(datTabla)
                            cyrRepComPorTip.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepComPorTip.SetParameterValue("Filtros", modFiltros)
                            cyrRepComPorTip.SetParameterValue("Total", modDecTot)
                            CrystalReportViewer1.ReportSource = cyrRepComPorTip
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 1
                        Try
                            Dim cyrRepComFecCla As New cyrComFecCla
                            datTabla = modDataView.ToTable
                            cyrRepComFecCla.SetDataSource(datTabla)
                            cyrRepComFecCla.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepComFecCla.SetParameterValue("Filtros", modFiltros)
                            ' Five column parameters, T1 to T5, filled from mT1 to mT5. These are
                            ' separate from the sixteen T01–T16 values used by branch 11.
                            cyrRepComFecCla.SetParameterValue("T1", mT1)
                            cyrRepComFecCla.SetParameterValue("T2", mT2)
                            cyrRepComFecCla.SetParameterValue("T3", mT3)
                            cyrRepComFecCla.SetParameterValue("T4", mT4)
                            cyrRepComFecCla.SetParameterValue("T5", mT5)
                            CrystalReportViewer1.ReportSource = cyrRepComFecCla
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                End Select
            Case 24  'Cambios en costos
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte24.SetDataSource(datTabla)
                    cyrReporte24.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte24.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte24
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 25  'Cambios en costos    
                ' Under the same modRep, mintTipRep 1 shows the cyrAgentes layout, which takes
                ' only the company name.
                Select Case mintTipRep
                    Case 0
                        Dim cyrRepCamCos As New cyrCambiosEnCostos
                        Try
                            datTabla = modDataView.ToTable
                            cyrRepCamCos.SetDataSource(datTabla)
                            cyrRepCamCos.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepCamCos.SetParameterValue("Filtros", modFiltros)
                            CrystalReportViewer1.ReportSource = cyrRepCamCos
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 1
                        Dim cyrRepTop As New cyrAgentes
                        Try
                            datTabla = modDataView.ToTable
                            cyrRepTop.SetDataSource(datTabla)
                            cyrRepTop.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            CrystalReportViewer1.ReportSource = cyrRepTop
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                End Select


            Case 26  'Ultimo cambio en costos por insumo
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte26.SetDataSource(datTabla)
                    cyrReporte26.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte26.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte26
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 27
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte27.SetDataSource(datTabla)
                    cyrReporte27.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte27.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte27
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 28
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte28.SetDataSource(datTabla)
                    cyrReporte28.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' PrmDia passes the day count held in modDias to the suggested purchase
                    ' report.
                    cyrReporte28.SetParameterValue("PrmDia", modDias)
                    cyrReporte28.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte28
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 29
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte29.SetDataSource(datTabla)
                    cyrReporte29.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte29.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte29
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 30
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte30.SetDataSource(datTabla)  'Compra anual por proveedor
                    cyrReporte30.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte30.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte30
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 31
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte31.SetDataSource(datTabla)
                    cyrReporte31.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte31.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte31
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 32
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte32.SetDataSource(datTabla)
                    cyrReporte32.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte32.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte32
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 33  'Insumos
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte33.SetDataSource(datTabla)
                    cyrReporte33.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte33.SetParameterValue("Tipo", modTip2)
                    cyrReporte33.SetParameterValue("Grupo", modGrupo)
                    cyrReporte33.SetParameterValue("NombreGrupo", modNombreGrupo)
                    CrystalReportViewer1.ReportSource = cyrReporte33
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 34
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte34.SetDataSource(datTabla)
                    cyrReporte34.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte34.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte34
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 35    'Compra anual
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte35.SetDataSource(datTabla)  'Compra anual para Clientes
                    cyrReporte35.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' The annual purchase report takes print date, title, year and the CanImp
                    ' value instead of the usual Filtros text.
                    cyrReporte35.SetParameterValue("FechaImpresion", modFecImp)
                    cyrReporte35.SetParameterValue("Titulo", modTit)
                    cyrReporte35.SetParameterValue("Ano", modAno)
                    cyrReporte35.SetParameterValue("CanImp", modCanImp)
                    CrystalReportViewer1.ReportSource = cyrReporte35                        'Cargamos el reporte
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
                ' Runs after the Try block, so the viewer is adjusted even if binding the report
                ' failed.
                ConfiguraReporte()
            Case 36  'Tipos y Polizas
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte36.SetDataSource(datTabla)
                    cyrReporte36.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte36
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 37
                Try
                    datTabla = modDataView.ToTable
                    ' mReq 0 loads the purchase order layout and mReq 1 the requisition layout,
                    ' both with modForFac appended. modForFac = "2" gives "\OrdenDeCompra2.rpt".
                    ' Other mReq values reuse the previous strFactura.
                    Select Case mReq
                        Case 0
                            strFactura = strPF & strDirSie & strDirFac & "\OrdenDeCompra" & modForFac & ".rpt"
                        Case 1
                            strFactura = strPF & strDirSie & strDirFac & "\cyrRequisicion" & modForFac & ".rpt"
                            ' A requisition is sent with an empty mMail parameter. Because mMail
                            ' is shared, it also stays empty for anything that reads it
                            ' afterwards.
                            mMail = ""
                    End Select
                    cyrReporte37.Load(strFactura)
                    cyrReporte37.SetDataSource(datTabla)
                    cyrReporte37.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte37.SetParameterValue("Moneda", modMoneda)
                    cyrReporte37.SetParameterValue("Iva", modDecIva)
                    cyrReporte37.SetParameterValue("ImporteTexto", modImptxt)
                    cyrReporte37.SetParameterValue("Reimpresion", modStaRei)
                    cyrReporte37.SetParameterValue("MsgTraspaso", modMsgTra)
                    cyrReporte37.SetParameterValue("Ciudad", modCiu)
                    ' The report parameter itself is named "mMail", matching the variable name, so
                    ' a layout must declare it with that exact name.
                    cyrReporte37.SetParameterValue("mMail", mMail)
                    cyrReporte37.SetParameterValue("Alm", mAlm)
                    cyrReporte37.SetParameterValue("Usuario", mAgente)

                    ' The viewer gets the report before the on-screen-or-print decision, so it is
                    ' bound on both paths.
                    CrystalReportViewer1.ReportSource = cyrReporte37
                    CrystalReportViewer1.Zoom(1)

                    ' The ninth character of modVecCom decides. "1" keeps the order on screen and
                    ' saves the PDF. Anything else prints one copy, saves the PDF and closes.
                    ' Crear_Pdf reports its own errors, so a failed save never reaches the Catch
                    ' below.
                    If Mid(modVecCom, 9, 1) = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte37
                        CrystalReportViewer1.Zoom(1)
                        Crear_Pdf()
                    Else
                        cyrReporte37.PrintToPrinter(1, False, 0, 0)
                        Crear_Pdf()
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    ' Set only in this branch's Catch, so a True value after Load means the order
                    ' report failed to load, bind or print.
                    mbolError = True
                End Try
            Case 38  'Compras por Iva
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte38.SetDataSource(datTabla)
                    cyrReporte38.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte38.SetParameterValue("Filtros", modFiltros)
                    cyrReporte38.SetParameterValue("Total", modDecTot)
                    CrystalReportViewer1.ReportSource = cyrReporte38
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 39 'Compras por orden de compra
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte39.SetDataSource(datTabla)
                    cyrReporte39.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte39.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte39
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 40
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte40.SetDataSource(datTabla)
                    cyrReporte40.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte40.SetParameterValue("Tipo", modTip2)
                    cyrReporte40.SetParameterValue("Grupo", modGrupo)
                    cyrReporte40.SetParameterValue("NombreGrupo", modNombreGrupo)
                    CrystalReportViewer1.ReportSource = cyrReporte40
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)

                End Try
            Case 41  'Cuentas
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte41.SetDataSource(datTabla)
                    cyrReporte41.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte41
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 42  'Tipos
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte42.SetDataSource(datTabla)
                    cyrReporte42.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte42
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 43  'Grupos Insumos
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte43.SetDataSource(datTabla)
                    cyrReporte43.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte43
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 44  'Grupos Insumos
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte44.SetDataSource(datTabla)
                    cyrReporte44.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte44
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 45  'Hoja de inventario
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte45.SetDataSource(datTabla)
                    cyrReporte45.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' The hoja de inventario layout receives the modFiltros text under the
                    ' parameter name Almacen, not Filtros.
                    cyrReporte45.SetParameterValue("Almacen", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte45
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 46  'Facturas de proveedor por factura Ing.
                Try
                    datTabla = modDataView.ToTable
                    ' Adds codes over branch 15: "5" and "6" share one freight layout and "7"
                    ' loads the ISR withholding layout. Codes outside "0" to "7" keep the previous
                    ' strFactura.
                    Select Case mTipFacRep
                        Case "0"
                            strFactura = strPF & strDirSie & strDirRep & "\CyrFacturaCompra2.rpt"
                        Case "1"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComHon2.rpt"
                        Case "2"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComArr2.rpt"
                        Case "3"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComDes2.rpt"
                        Case "4"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComRes2.rpt"
                        Case "5", "6"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComFle2.rpt"
                        Case "7"
                            strFactura = strPF & strDirSie & strDirRep & "\cyrFacComRetIsr.rpt"
                    End Select
                    cyrReporte46.Load(strFactura)
                    cyrReporte46.SetDataSource(datTabla)

                    cyrReporte46.SetParameterValue("NombreEmpresa", modNombreEmpresa)

                    cyrReporte46.SetParameterValue("Moneda", modMoneda)
                    cyrReporte46.SetParameterValue("Iva", modDecIva)
                    cyrReporte46.SetParameterValue("ImporteTexto", modImptxt)
                    cyrReporte46.SetParameterValue("Reimpresion", modStaRei)
                    cyrReporte46.SetParameterValue("AlmOdes", modAloDes)
                    cyrReporte46.SetParameterValue("Poliza", modClavePol)
                    cyrReporte46.SetParameterValue("TipoCambio", modDecTca)
                    cyrReporte46.SetParameterValue("Ciudad", modCiu)
                    cyrReporte46.SetParameterValue("PorcIva", modDecPorcIva)
                    cyrReporte46.SetParameterValue("Cc", modCc)

                    ' For code "0", IdOrdCom and Ieps each sit in their own Try. If the loaded
                    ' layout lacks one of them, only that parameter is skipped and the invoice
                    ' still prints.
                    If mTipFacRep = "0" Then
                        Try
                            cyrReporte46.SetParameterValue("IdOrdCom", mIdOrdCom)
                        Catch ex As Exception
                        End Try
                        Try
                            cyrReporte46.SetParameterValue("Ieps", mdecIeps)
                        Catch ex As Exception
                        End Try
                    End If

                    ' Code "7" sets IdOrdCom too, again in its own Try, and later gets the
                    ' withholding values in the shared block below.
                    If mTipFacRep = "7" Then
                        Try
                            cyrReporte46.SetParameterValue("IdOrdCom", mIdOrdCom)
                        Catch ex As Exception
                        End Try
                    End If

                    ' Info is wrapped in a Try here, unlike branch 15, so a layout without Info
                    ' does not stop the invoice when mInf is 1.
                    If mInf = 1 Then
                        Try
                            cyrReporte46.SetParameterValue("Info", mInfo)
                        Catch ex As Exception
                        End Try
                    End If

                    ' Codes "1" to "7" receive RetIsr, RetIva and Ieps without a guard, so these
                    ' layouts must declare all three. Code "0" got its Ieps above.
                    Select Case mTipFacRep
                        Case "0"
                        Case "1", "2", "3", "4", "5", "6", "7"
                            cyrReporte46.SetParameterValue("RetIsr", mdecRetIsr)
                            cyrReporte46.SetParameterValue("RetIva", mdecRetIva)
                            cyrReporte46.SetParameterValue("Ieps", mdecIeps)
                    End Select

                    ' Same file-name cleaning of mCli as in branch 15. Running it again on an
                    ' already cleaned name changes nothing except halving any remaining double
                    ' spaces.
                    mCli = Replace(mCli, ".", " ")
                    mCli = Replace(mCli, "-", " ")
                    mCli = Replace(mCli, ",", " ")
                    mCli = Replace(mCli, "'", " ")
                    mCli = Replace(mCli, Chr(92), " ") 'Reemplaza la diagonal inversa
                    mCli = Replace(mCli, Chr(47), " ") 'Reemplaza la diagonal
                    mCli = Replace(mCli, Chr(58), " ") 'Reemplaza los dos puntos
                    mCli = Replace(mCli, Chr(42), " ") 'Reemplaza el asterisco
                    mCli = Replace(mCli, Chr(63), " ") 'Reemplaza interrogacion que cierra
                    mCli = Replace(mCli, Chr(60), " ") 'Reemplaza menor que
                    mCli = Replace(mCli, Chr(62), " ") 'Reemplaza mayor que
                    mCli = Replace(mCli, "|", " ")
                    mCli = Replace(mCli, Chr(34), " ") 'Reemplaza comillas dobles
                    mCli = Replace(mCli, "  ", " ") 'Reemplaza dos espacios por uno solo
                    ' Unlike branch 15, the PDF goes into a subfolder named after the current
                    ' year, for example "C:\...\Compras\<year>\F10 <mFec> Foo Bar Ltd .pdf". That
                    ' year folder must already exist for ExportToDisk to succeed.
                    strPdf = Mid(CurDir, 1, 2) & "\SierraDocs\Compras\" & Today.Year.ToString & "\" & mFac & " " & mFec & " " & mCli & ".pdf"
                    Try
                        Kill(strPdf)
                    Catch ex As Exception
                    End Try
                    CrystalReportViewer1.Refresh()

                    ' Same ninth-character flag as branches 15 and 37. On the print path, the PDF
                    ' is written after printing and the form then closes.
                    If Mid(modVecCom, 9, 1) = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte46
                        CrystalReportViewer1.Zoom(1)
                        cyrReporte46.ExportToDisk(ExportFormatType.PortableDocFormat, strPdf)
                    Else
                        cyrReporte46.PrintToPrinter(1, False, 0, 0)
                        cyrReporte46.ExportToDisk(ExportFormatType.PortableDocFormat, strPdf)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 47
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte47.SetDataSource(datTabla)
                    cyrReporte47.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte47.SetParameterValue("Domicilio", modDom)
                    cyrReporte47.SetParameterValue("Colonia", modCol)
                    cyrReporte47.SetParameterValue("Ciudad", modCiu)
                    cyrReporte47.SetParameterValue("Rfc", modRfc)
                    cyrReporte47.SetParameterValue("FechaImpresion", modFecImp)
                    cyrReporte47.SetParameterValue("Status", modFecSta)
                    cyrReporte47.SetParameterValue("MesOpeNum", modMesOpe)
                    cyrReporte47.SetParameterValue("MesOpeNom", modNomMes & " " & modAno)
                    cyrReporte47.SetParameterValue("FolioPol", modClavePol)
                    cyrReporte47.SetParameterValue("FechaPol", modFecPol)
                    ' The policy report reads the 51st character of modVecCom. A string shorter
                    ' than 51 characters yields "" and leads to printing and closing.
                    If Mid(modVecCom, 51, 1) = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte47
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte47.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 51
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte51.SetDataSource(datTabla)
                    cyrReporte51.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte51
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 52
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte52.SetDataSource(datTabla)
                    cyrReporte52.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte52
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 53
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte53.SetDataSource(datTabla)
                    cyrReporte53.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte53
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 54
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte54.SetDataSource(datTabla)
                    cyrReporte54.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte54.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte54
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 55
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte55.SetDataSource(datTabla)  'Paises
                    cyrReporte55.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte55
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 56
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte56.SetDataSource(datTabla)
                    cyrReporte56.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte56.SetParameterValue("Filtros", modFiltros)
                    ' Aud passes the audit label in modAudCxp. Branch 57, sub-case 0 passes the
                    ' same value.
                    cyrReporte56.SetParameterValue("Aud", modAudCxp)
                    CrystalReportViewer1.ReportSource = cyrReporte56
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 57
                Select Case mTipRep
                    Case 0 'Con cuenta contable
                        Dim cyrRepCnt As New cyrComprasCnt
                        Try
                            datTabla = modDataView.ToTable
                            cyrRepCnt.SetDataSource(datTabla)
                            cyrRepCnt.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepCnt.SetParameterValue("Filtros", modFiltros)
                            cyrRepCnt.SetParameterValue("Aud", modAudCxp)
                            CrystalReportViewer1.ReportSource = cyrRepCnt
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 1    'De compras para ver lo que falta por registrar
                        Dim cyrRepCnt As New cyrAudCnt
                        Try
                            datTabla = modDataView.ToTable
                            cyrRepCnt.SetDataSource(datTabla)
                            cyrRepCnt.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                            cyrRepCnt.SetParameterValue("Filtros", modFiltros)
                            ' This layout always receives the literal label "NO REGISTRADOS"
                            ' instead of modAudCxp, matching its list of purchases not yet
                            ' recorded.
                            cyrRepCnt.SetParameterValue("Aud", "NO REGISTRADOS")
                            CrystalReportViewer1.ReportSource = cyrRepCnt
                            CrystalReportViewer1.Zoom(1)
                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                End Select
            Case 58   'Aud compras sin detalle
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte58.SetDataSource(datTabla)
                    cyrReporte58.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte58.SetParameterValue("Filtros", modFiltros)
                    CrystalReportViewer1.ReportSource = cyrReporte58
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 59
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte59.SetDataSource(datTabla)
                    cyrReporte59.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte59
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 60
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte60.SetDataSource(datTabla)
                    cyrReporte60.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte60
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 61
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte61.SetDataSource(datTabla)
                    cyrReporte61.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte61
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 62
                ' mEti 0 loads cyrEtiquetas1.rpt and mEti 1 loads cyrEtiquetas2.rpt. Other values
                ' do nothing.
                Select Case mEti
                    Case 0
                        Try
                            datTabla = modDataView.ToTable
                            ' The label layouts get data only and no parameters, not even
                            ' NombreEmpresa.
                            strReporte = strPF & strDirSie & strDirEti & "\cyrEtiquetas1.rpt"
                            cyrReporte62.Load(strReporte)
                            cyrReporte62.SetDataSource(datTabla) 'Etiquetas

                            ' Same ninth-character flag of modVecCom: "1" previews the labels,
                            ' anything else prints them once and closes the form.
                            If Mid(modVecCom, 9, 1) = "1" Then
                                CrystalReportViewer1.ReportSource = cyrReporte62
                                CrystalReportViewer1.Zoom(1)
                            Else
                                cyrReporte62.PrintToPrinter(1, False, 0, 0)
                                Me.Close()
                            End If

                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                    Case 1
                        Try
                            datTabla = modDataView.ToTable
                            strReporte = strPF & strDirSie & strDirEti & "\cyrEtiquetas2.rpt"
                            cyrReporte62.Load(strReporte)
                            cyrReporte62.SetDataSource(datTabla) 'Etiquetas

                            If Mid(modVecCom, 9, 1) = "1" Then
                                CrystalReportViewer1.ReportSource = cyrReporte62
                                CrystalReportViewer1.Zoom(1)
                            Else
                                cyrReporte62.PrintToPrinter(1, False, 0, 0)
                                Me.Close()
                            End If

                        Catch ex As Exception
                            MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Try
                End Select

            Case 76  'Envios
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte76.SetDataSource(datTabla)
                    cyrReporte76.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte76
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 77  'Pedido
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte77.SetDataSource(datTabla)  'Pedido
                    cyrReporte77.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    cyrReporte77.SetParameterValue("Moneda", modMoneda)
                    cyrReporte77.SetParameterValue("Iva", modDecIva)
                    cyrReporte77.SetParameterValue("ImporteTexto", modImptxt)
                    cyrReporte77.SetParameterValue("Reimpresion", modStaRei)
                    cyrReporte77.SetParameterValue("MsgTraspaso", modMsgTra)
                    cyrReporte77.SetParameterValue("Ciudad", modCiu)
                    ' The pedido layout uses the same ninth-character flag, printing one copy and
                    ' closing when it is not "1".
                    If Mid(modVecCom, 9, 1) = "1" Then
                        CrystalReportViewer1.ReportSource = cyrReporte77
                        CrystalReportViewer1.Zoom(1)
                    Else
                        cyrReporte77.PrintToPrinter(1, False, 0, 0)
                        Me.Close()
                    End If
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 90 'Reporte de seguridad
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte90.SetDataSource(datTabla)
                    cyrReporte90.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    ' RangoFechas receives the date range text held in modFechas.
                    cyrReporte90.SetParameterValue("RangoFechas", modFechas)
                    CrystalReportViewer1.ReportSource = cyrReporte90
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case 91 'Reporte de usuarios
                Try
                    datTabla = modDataView.ToTable
                    cyrReporte91.SetDataSource(datTabla)
                    cyrReporte91.SetParameterValue("NombreEmpresa", modNombreEmpresa)
                    CrystalReportViewer1.ReportSource = cyrReporte91
                    CrystalReportViewer1.Zoom(1)
                Catch ex As Exception
                    MessageBox.Show("Error al exhibir reporte:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
        End Select
        ' Restores the normal cursor after any branch, including those that have already asked the
        ' form to close.
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Writes the current order report to a PDF named after mFac, mFec and the supplier name in
    ''' mCli, in a folder for the current year under mPathOrdCom. Only modRep 37 reaches the Export
    ''' call. For any other value the options are set on cyrReporte37, but no file is written. An
    ''' error in the export block is shown in a message box, and the caller then carries on.
    ''' </summary>
    Private Sub Crear_Pdf()
        ' Cleans the shared mCli again with the same replacements used in branches 15 and 46.
        ' Branch 37 does not clean the name before calling here, so this is where its file-name
        ' characters are removed.
        mCli = Replace(mCli, ".", " ")
        mCli = Replace(mCli, "-", " ")
        mCli = Replace(mCli, ",", " ")
        mCli = Replace(mCli, "'", " ")
        mCli = Replace(mCli, Chr(92), " ") 'Reemplaza la diagonal inversa
        mCli = Replace(mCli, Chr(47), " ") 'Reemplaza la diagonal
        mCli = Replace(mCli, Chr(58), " ") 'Reemplaza los dos puntos
        mCli = Replace(mCli, Chr(42), " ") 'Reemplaza el asterisco
        mCli = Replace(mCli, Chr(63), " ") 'Reemplaza interrogacion que cierra
        mCli = Replace(mCli, Chr(60), " ") 'Reemplaza menor que
        mCli = Replace(mCli, Chr(62), " ") 'Reemplaza mayor que
        mCli = Replace(mCli, "|", " ")
        mCli = Replace(mCli, Chr(34), " ") 'Reemplaza comillas dobles
        mCli = Replace(mCli, "  ", " ") 'Reemplaza dos espacios por uno solo

        Select Case modRep

            Case 37
                ' mPathOrdCom has the year appended directly, so it must end with a backslash.
                ' "D:\Ordenes\" gives "D:\Ordenes\<year>\F10 <mFec> Foo Bar Ltd .pdf". Both
                ' branches produce the same path.
                strPdf = mPathOrdCom & Today.Year.ToString & "\" & mFac & " " & mFec & " " & mCli & ".pdf"
            Case Else
                strPdf = mPathOrdCom & Today.Year.ToString & "\" & mFac & " " & mFec & " " & mCli & ".pdf"

        End Select
        Try
            ' Removes any earlier PDF with the same name. The empty Catch covers the usual case
            ' where no such file exists yet.
            Kill(strPdf)
        Catch ex As Exception
        End Try
        ' Refreshes the viewer so that it redraws the report it already holds before the export.
        CrystalReportViewer1.Refresh()
        Try
            ' Options built from scratch on each call: a disk file destination plus default PDF
            ' format options.
            Dim DiskFileDestinationOptions As New DiskFileDestinationOptions
            Dim myExportOptions As ExportOptions
            Dim pdfRtfWordFormatOptions As New PdfRtfWordFormatOptions
            Select Case modRep
                Case 37
                    ' The destination file name is built with the same expression as strPdf above,
                    ' so the file deleted and the file written are the same.
                    DiskFileDestinationOptions.DiskFileName = mPathOrdCom & Today.Year.ToString & "\" & mFac & " " & mFec & " " & mCli & ".pdf"
                Case Else
                    DiskFileDestinationOptions.DiskFileName = mPathOrdCom & Today.Year.ToString & "\" & mFac & " " & mFec & " " & mCli & ".pdf"
            End Select
            Select Case modRep
                Case 37
                    ' myExportOptions refers to cyrReporte37's own ExportOptions object, so the
                    ' With block below configures the report itself, and the Export call then
                    ' reads those settings.
                    myExportOptions = cyrReporte37.ExportOptions
                Case Else
                    myExportOptions = cyrReporte37.ExportOptions
            End Select
            With myExportOptions
                .ExportDestinationType = ExportDestinationType.DiskFile
                .ExportFormatType = ExportFormatType.PortableDocFormat
                .DestinationOptions = DiskFileDestinationOptions
                .FormatOptions = pdfRtfWordFormatOptions
            End With
            Select Case modRep
                Case 37
                    ' Writes the PDF using the options set above. A failure, such as a missing
                    ' year folder, goes to the Catch, and the calling branch goes on as normal.
                    cyrReporte37.Export()
            End Select
        Catch ex As Exception
            MessageBox.Show("Error al crear PDF:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub
    ''' <summary>
    ''' Adjusts the viewer for the annual purchase report by hiding the viewer's status bar and
    ''' reducing its page tab strip to a one-pixel row.
    ''' </summary>
    Private Sub ConfiguraReporte()
        Dim ControlPag As CrystalDecisions.Windows.Forms.PageView
        Dim ControlObj As Object
        Dim ObjTabControl As New TabControl
        ' Looks through the viewer's direct child controls by type name, because the page view and
        ' status bar are not exposed as typed members.
        For Each ControlObj In CrystalReportViewer1.Controls
            ' Matching is done on the upper-cased type name, so the comparison does not depend on
            ' letter case.
            Select Case UCase(ControlObj.GetType.Name)    '// Cargada la clase del control en memoria
                Case "PAGEVIEW"
                    ControlPag = ControlObj
                    ' Relies on implicit conversion from Object and takes the page view's first
                    ' child to be the tab control that holds the report pages.
                    ObjTabControl = ControlPag.Controls(0)
                Case "STATUSBAR"
                    ' Hides the status bar that the viewer adds below the report.
                    CType(ControlObj, StatusBar).Visible = False
            End Select
        Next

        ' If no page view was found, ObjTabControl is still the unattached TabControl created
        ' above, and these settings change nothing on screen.
        With ObjTabControl
            ' A fixed item size of 0 by 1 pixels, with button appearance, shrinks the tab headers
            ' to a one-pixel strip while the selected page stays visible.
            .ItemSize = New Size(0, 1)
            .SizeMode = TabSizeMode.Fixed
            .Appearance = TabAppearance.Buttons
        End With
    End Sub

End Class
