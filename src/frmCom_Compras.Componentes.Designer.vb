Partial Class frmCom_Compras
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCom_Compras))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dtpFec = New System.Windows.Forms.DateTimePicker
        Me.dtpFei = New System.Windows.Forms.DateTimePicker
        Me.txtCan = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtIns = New System.Windows.Forms.TextBox
        Me.cmsIns = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarInsumosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltaDeInsumosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ConsultarAgrupacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ComentarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImportarArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ConsultarremisionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConsultarRemisionesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ConsultarXMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtTipIns = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblUni = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtUni = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.cmbTip = New System.Windows.Forms.ComboBox
        Me.lblPrv = New System.Windows.Forms.Label
        Me.txtAlm = New System.Windows.Forms.TextBox
        Me.cmnuAlm = New System.Windows.Forms.ContextMenu
        Me.mnuConAlm = New System.Windows.Forms.MenuItem
        Me.mnuAltAlm = New System.Windows.Forms.MenuItem
        Me.lblAlm = New System.Windows.Forms.Label
        Me.chkIva = New System.Windows.Forms.CheckBox
        Me.radD = New System.Windows.Forms.RadioButton
        Me.radP = New System.Windows.Forms.RadioButton
        Me.lblIva = New System.Windows.Forms.Label
        Me.txtTabIva = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.cmnuIva = New System.Windows.Forms.ContextMenu
        Me.mnuConIva = New System.Windows.Forms.MenuItem
        Me.mnuAltIva = New System.Windows.Forms.MenuItem
        Me.txtFac = New ControlTextBoxString.clase_TextBoxString
        Me.cmnuFac = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarfacturasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ResumenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DetalleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ModificarFacturasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.txtPrv = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.cmnuPrv = New System.Windows.Forms.ContextMenu
        Me.mncPrv = New System.Windows.Forms.MenuItem
        Me.mnuAltPrv = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.txtPed = New ControlTextBoxString.clase_TextBoxString
        Me.cmnuPed = New System.Windows.Forms.ContextMenu
        Me.mnuConPed = New System.Windows.Forms.MenuItem
        Me.txtAdu = New ControlTextBoxString.clase_TextBoxString
        Me.lblDom = New System.Windows.Forms.Label
        Me.lblCiu = New System.Windows.Forms.Label
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Insumo = New DataGridTextBoxColumnNoActiveCell
        Me.Desc = New DataGridTextBoxColumnNoActiveCell
        Me.Can = New DataGridTextBoxColumnNoActiveCell
        Me.Unid = New DataGridTextBoxColumnNoActiveCell
        Me.Unit = New DataGridTextBoxColumnNoActiveCell
        Me.Ext = New DataGridTextBoxColumnNoActiveCell
        Me.Iva = New DataGridTextBoxColumnNoActiveCell
        Me.lblReg = New System.Windows.Forms.Label
        Me.lblNomMes = New System.Windows.Forms.Label
        Me.lblMsgBD = New System.Windows.Forms.Label
        Me.grdCdx2 = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        Me.Cuenta = New DataGridTextBoxColumnNoActiveCell
        Me.Descripcion = New DataGridTextBoxColumnNoActiveCell
        Me.Concepto = New DataGridTextBoxColumnNoActiveCell
        Me.Debe = New DataGridTextBoxColumnNoActiveCell
        Me.Haber = New DataGridTextBoxColumnNoActiveCell
        Me.lblReg2 = New System.Windows.Forms.Label
        Me.lblHaber = New System.Windows.Forms.Label
        Me.lblDebe = New System.Windows.Forms.Label
        Me.txtTca = New System.Windows.Forms.TextBox
        Me.lblOc = New System.Windows.Forms.Label
        Me.cmnuOrdCom = New System.Windows.Forms.ContextMenu
        Me.mnuConOrdCom = New System.Windows.Forms.MenuItem
        Me.lblExiTit = New System.Windows.Forms.Label
        Me.lblExi = New System.Windows.Forms.Label
        Me.lblZn = New System.Windows.Forms.Label
        Me.lblZon = New System.Windows.Forms.Label
        Me.lblDescZon = New System.Windows.Forms.Label
        Me.txtDsc = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.chkDls = New System.Windows.Forms.CheckBox
        Me.lblDls = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblHs = New System.Windows.Forms.Label
        Me.lblOcPen = New System.Windows.Forms.Label
        Me.txtDescuento = New System.Windows.Forms.TextBox
        Me.chkPrm = New System.Windows.Forms.CheckBox
        Me.chkCre = New System.Windows.Forms.CheckBox
        Me.lblMsgBDCxp = New System.Windows.Forms.Label
        Me.txtDes = New ControlTextBoxString.clase_TextBoxString
        Me.txtDscPro = New System.Windows.Forms.TextBox
        Me.lblIns = New System.Windows.Forms.TextBox
        Me.txtUpc = New System.Windows.Forms.TextBox
        Me.chkUpc = New System.Windows.Forms.CheckBox
        Me.txtUuid = New System.Windows.Forms.TextBox
        Me.cmsConsFolFis = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarFolioFiscalUUIDCFDIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label28 = New System.Windows.Forms.Label
        Me.radE = New System.Windows.Forms.RadioButton
        Me.Label29 = New System.Windows.Forms.Label
        Me.cmbTipoFac = New System.Windows.Forms.ComboBox
        Me.lblRetIvaTit = New System.Windows.Forms.Label
        Me.lblRetIsrTit = New System.Windows.Forms.Label
        Me.lblTotalTit = New System.Windows.Forms.Label
        Me.lblMon = New System.Windows.Forms.Label
        Me.LblIvaTit = New System.Windows.Forms.Label
        Me.SubTotal = New System.Windows.Forms.Label
        Me.lblSub = New System.Windows.Forms.Label
        Me.txtIva = New System.Windows.Forms.TextBox
        Me.lblPorIva = New System.Windows.Forms.Label
        Me.lblPed = New System.Windows.Forms.Label
        Me.lblPedPen = New System.Windows.Forms.Label
        Me.cmsConPedPen = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarPedidosPendientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.dtpFecCad = New System.Windows.Forms.DateTimePicker
        Me.lblDias = New System.Windows.Forms.Label
        Me.lblIepsTit = New System.Windows.Forms.Label
        Me.txtIeps = New System.Windows.Forms.TextBox
        Me.lblBDCxp = New System.Windows.Forms.Label
        Me.lblBDCnt = New System.Windows.Forms.Label
        Me.txtRetIsr = New System.Windows.Forms.TextBox
        Me.txtRetIva = New System.Windows.Forms.TextBox
        Me.chkDscImp = New System.Windows.Forms.CheckBox
        Me.chkSinTax = New System.Windows.Forms.CheckBox
        Me.btnGrabar = New System.Windows.Forms.Button
        Me.btnDes = New System.Windows.Forms.Button
        Me.btnCalc = New System.Windows.Forms.Button
        Me.picCalc = New System.Windows.Forms.PictureBox
        Me.btnBorrar = New System.Windows.Forms.Button
        Me.btnLimpiar = New System.Windows.Forms.Button
        Me.btnZro = New System.Windows.Forms.Button
        Me.cmnuIns = New System.Windows.Forms.ContextMenu
        Me.mnuConIns = New System.Windows.Forms.MenuItem
        Me.mnuAltIns = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuConAgr = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuConXml = New System.Windows.Forms.MenuItem
        Me.cmnuCom = New System.Windows.Forms.ContextMenu
        Me.mnuConCom = New System.Windows.Forms.MenuItem
        Me.mnuConFacRes = New System.Windows.Forms.MenuItem
        Me.mnuConFacDet = New System.Windows.Forms.MenuItem
        Me.mnuModFacCom = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.fraPedimento = New System.Windows.Forms.Panel
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.fraIva = New System.Windows.Forms.Panel
        Me.fraTabIva = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.fraTipCam = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.fraTipo = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.fraOc = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.fraMon = New System.Windows.Forms.GroupBox
        Me.FraPenFac = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.lblImporteTexto = New System.Windows.Forms.Label
        Me.fraPoliza = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTot = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ParametrosToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.CancelarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ConceptoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DescuentoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ConsultarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ActualizarToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.AuditarToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.EliminarToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ImportarToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.AsignarToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.InsumoToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.NombreToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.fraDesc = New System.Windows.Forms.Panel
        Me.fraTipFac = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.panCnt = New System.Windows.Forms.Panel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.fraDls = New System.Windows.Forms.Panel
        Me.Label19 = New System.Windows.Forms.Label
        Me.fraPoliza2 = New System.Windows.Forms.Panel
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsIns.SuspendLayout()
        Me.cmnuFac.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCdx2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsConsFolFis.SuspendLayout()
        Me.cmsConPedPen.SuspendLayout()
        CType(Me.picCalc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.fraPedimento.SuspendLayout()
        Me.fraIva.SuspendLayout()
        Me.fraTabIva.SuspendLayout()
        Me.fraTipCam.SuspendLayout()
        Me.fraTipo.SuspendLayout()
        Me.fraOc.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.fraMon.SuspendLayout()
        Me.FraPenFac.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.fraPoliza.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.fraDesc.SuspendLayout()
        Me.fraTipFac.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCnt.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraDls.SuspendLayout()
        Me.fraPoliza2.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        Me.imlToolBar.Images.SetKeyName(4, "")
        Me.imlToolBar.Images.SetKeyName(5, "")
        Me.imlToolBar.Images.SetKeyName(6, "")
        Me.imlToolBar.Images.SetKeyName(7, "")
        Me.imlToolBar.Images.SetKeyName(8, "")
        Me.imlToolBar.Images.SetKeyName(9, "")
        Me.imlToolBar.Images.SetKeyName(10, "")
        Me.imlToolBar.Images.SetKeyName(11, "")
        Me.imlToolBar.Images.SetKeyName(12, "")
        Me.imlToolBar.Images.SetKeyName(13, "")
        Me.imlToolBar.Images.SetKeyName(14, "")
        Me.imlToolBar.Images.SetKeyName(15, "")
        Me.imlToolBar.Images.SetKeyName(16, "")
        Me.imlToolBar.Images.SetKeyName(17, "Refresh.gif")
        Me.imlToolBar.Images.SetKeyName(18, "application2.gif")
        Me.imlToolBar.Images.SetKeyName(19, "Xml.ico")
        Me.imlToolBar.Images.SetKeyName(20, "untitled.png")
        Me.imlToolBar.Images.SetKeyName(21, "Service3.png")
        Me.imlToolBar.Images.SetKeyName(22, "Dialog.gif")
        Me.imlToolBar.Images.SetKeyName(23, "listview.gif")
        Me.imlToolBar.Images.SetKeyName(24, "FIELD.ICO")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'dtpFec
        '
        Me.dtpFec.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFec.Location = New System.Drawing.Point(169, 48)
        Me.dtpFec.Name = "dtpFec"
        Me.dtpFec.Size = New System.Drawing.Size(88, 20)
        Me.dtpFec.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.dtpFec, "Fecha de vigencia. ")
        '
        'dtpFei
        '
        Me.dtpFei.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFei.Location = New System.Drawing.Point(124, 21)
        Me.dtpFei.Name = "dtpFei"
        Me.dtpFei.Size = New System.Drawing.Size(88, 20)
        Me.dtpFei.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.dtpFei, "Fecha de importación.")
        '
        'txtCan
        '
        Me.txtCan.Location = New System.Drawing.Point(568, 24)
        Me.txtCan.MaxLength = 12
        Me.txtCan.Name = "txtCan"
        Me.txtCan.Size = New System.Drawing.Size(88, 20)
        Me.txtCan.TabIndex = 3
        Me.txtCan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCan, "Cantidad")
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Blue
        Me.Label9.Location = New System.Drawing.Point(8, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 16)
        Me.Label9.TabIndex = 93
        Me.Label9.Text = "Insumo"
        Me.ToolTip1.SetToolTip(Me.Label9, "Clave del insumo o básico")
        '
        'txtIns
        '
        Me.txtIns.ContextMenuStrip = Me.cmsIns
        Me.txtIns.Location = New System.Drawing.Point(24, 24)
        Me.txtIns.MaxLength = 5
        Me.txtIns.Name = "txtIns"
        Me.txtIns.Size = New System.Drawing.Size(40, 20)
        Me.txtIns.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtIns, "Clic derecho para consultar insumos")
        '
        'cmsIns
        '
        Me.cmsIns.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarInsumosToolStripMenuItem, Me.AltaDeInsumosToolStripMenuItem, Me.ToolStripSeparator2, Me.ConsultarAgrupacionesToolStripMenuItem, Me.ComentarioToolStripMenuItem, Me.ImportarArchivoToolStripMenuItem, Me.ToolStripSeparator1, Me.ConsultarremisionesToolStripMenuItem, Me.ConsultarRemisionesToolStripMenuItem1, Me.ConsultarXMLToolStripMenuItem})
        Me.cmsIns.Name = "cmsIns"
        Me.cmsIns.Size = New System.Drawing.Size(231, 192)
        '
        'ConsultarInsumosToolStripMenuItem
        '
        Me.ConsultarInsumosToolStripMenuItem.Name = "ConsultarInsumosToolStripMenuItem"
        Me.ConsultarInsumosToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ConsultarInsumosToolStripMenuItem.Text = "&Consultar Insumos"
        '
        'AltaDeInsumosToolStripMenuItem
        '
        Me.AltaDeInsumosToolStripMenuItem.Name = "AltaDeInsumosToolStripMenuItem"
        Me.AltaDeInsumosToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.AltaDeInsumosToolStripMenuItem.Text = "&Alta de Insumos"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(227, 6)
        '
        'ConsultarAgrupacionesToolStripMenuItem
        '
        Me.ConsultarAgrupacionesToolStripMenuItem.Name = "ConsultarAgrupacionesToolStripMenuItem"
        Me.ConsultarAgrupacionesToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ConsultarAgrupacionesToolStripMenuItem.Text = "Consultar A&grupaciones"
        '
        'ComentarioToolStripMenuItem
        '
        Me.ComentarioToolStripMenuItem.Name = "ComentarioToolStripMenuItem"
        Me.ComentarioToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ComentarioToolStripMenuItem.Text = "&Comentario"
        '
        'ImportarArchivoToolStripMenuItem
        '
        Me.ImportarArchivoToolStripMenuItem.Name = "ImportarArchivoToolStripMenuItem"
        Me.ImportarArchivoToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ImportarArchivoToolStripMenuItem.Text = "&Importar archivo"
        Me.ImportarArchivoToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(227, 6)
        '
        'ConsultarremisionesToolStripMenuItem
        '
        Me.ConsultarremisionesToolStripMenuItem.Name = "ConsultarremisionesToolStripMenuItem"
        Me.ConsultarremisionesToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ConsultarremisionesToolStripMenuItem.Text = "Consultar &ordenes de compra"
        '
        'ConsultarRemisionesToolStripMenuItem1
        '
        Me.ConsultarRemisionesToolStripMenuItem1.Name = "ConsultarRemisionesToolStripMenuItem1"
        Me.ConsultarRemisionesToolStripMenuItem1.Size = New System.Drawing.Size(230, 22)
        Me.ConsultarRemisionesToolStripMenuItem1.Text = "Consultar remisiones"
        '
        'ConsultarXMLToolStripMenuItem
        '
        Me.ConsultarXMLToolStripMenuItem.Name = "ConsultarXMLToolStripMenuItem"
        Me.ConsultarXMLToolStripMenuItem.Size = New System.Drawing.Size(230, 22)
        Me.ConsultarXMLToolStripMenuItem.Text = "Consultar &XML"
        '
        'txtTipIns
        '
        Me.txtTipIns.ContextMenuStrip = Me.cmsIns
        Me.txtTipIns.Location = New System.Drawing.Point(8, 24)
        Me.txtTipIns.MaxLength = 1
        Me.txtTipIns.Name = "txtTipIns"
        Me.txtTipIns.Size = New System.Drawing.Size(16, 20)
        Me.txtTipIns.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtTipIns, "Tipo de insumo. Clic derecho para consultar insumos")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(64, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(416, 16)
        Me.Label14.TabIndex = 94
        Me.Label14.Text = "Descripción del insumo"
        Me.ToolTip1.SetToolTip(Me.Label14, "Descripción del insumo o básico")
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(568, 8)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(88, 16)
        Me.Label17.TabIndex = 98
        Me.Label17.Text = "Cantidad"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label17, "Volúmen requerido en la receta")
        '
        'lblUni
        '
        Me.lblUni.ForeColor = System.Drawing.Color.DimGray
        Me.lblUni.Location = New System.Drawing.Point(656, 24)
        Me.lblUni.Name = "lblUni"
        Me.lblUni.Size = New System.Drawing.Size(80, 20)
        Me.lblUni.TabIndex = 3
        Me.lblUni.Text = "PZA"
        Me.lblUni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblUni, "Unidad de análisis")
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(656, 8)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 16)
        Me.Label26.TabIndex = 96
        Me.Label26.Text = "Unidad"
        Me.ToolTip1.SetToolTip(Me.Label26, "Unidad de análisis")
        '
        'txtUni
        '
        Me.txtUni.Location = New System.Drawing.Point(736, 24)
        Me.txtUni.MaxLength = 12
        Me.txtUni.Name = "txtUni"
        Me.txtUni.Size = New System.Drawing.Size(88, 20)
        Me.txtUni.TabIndex = 4
        Me.txtUni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtUni, "Costo unitario")
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(736, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 16)
        Me.Label27.TabIndex = 102
        Me.Label27.Text = "Unitario"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label27, "Volúmen requerido en la receta")
        '
        'cmbTip
        '
        Me.cmbTip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTip.Items.AddRange(New Object() {"Compra", "Entrada", "Nota credito", "Factura", "Salida", "Devolución", "TraspasoS", "TraspasoE", "Venta"})
        Me.cmbTip.Location = New System.Drawing.Point(3, 20)
        Me.cmbTip.Name = "cmbTip"
        Me.cmbTip.Size = New System.Drawing.Size(88, 21)
        Me.cmbTip.TabIndex = 60
        Me.cmbTip.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmbTip, "Tipo de movimiento: Compra, Entrada.")
        '
        'lblPrv
        '
        Me.lblPrv.AutoSize = True
        Me.lblPrv.Location = New System.Drawing.Point(5, 10)
        Me.lblPrv.Name = "lblPrv"
        Me.lblPrv.Size = New System.Drawing.Size(54, 13)
        Me.lblPrv.TabIndex = 19
        Me.lblPrv.Text = "NOMBRE"
        Me.lblPrv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblPrv, "Nombre del proveedor")
        '
        'txtAlm
        '
        Me.txtAlm.ContextMenu = Me.cmnuAlm
        Me.txtAlm.Location = New System.Drawing.Point(80, 11)
        Me.txtAlm.MaxLength = 3
        Me.txtAlm.Name = "txtAlm"
        Me.txtAlm.Size = New System.Drawing.Size(24, 20)
        Me.txtAlm.TabIndex = 99
        Me.txtAlm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtAlm, "Clic derecho para consultar almacenes")
        '
        'cmnuAlm
        '
        Me.cmnuAlm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConAlm, Me.mnuAltAlm})
        '
        'mnuConAlm
        '
        Me.mnuConAlm.Index = 0
        Me.mnuConAlm.Text = "&Consultar almacenes"
        '
        'mnuAltAlm
        '
        Me.mnuAltAlm.Index = 1
        Me.mnuAltAlm.Text = "&Alta de almacenes"
        '
        'lblAlm
        '
        Me.lblAlm.Location = New System.Drawing.Point(104, 11)
        Me.lblAlm.Name = "lblAlm"
        Me.lblAlm.Size = New System.Drawing.Size(241, 20)
        Me.lblAlm.TabIndex = 15
        Me.lblAlm.Text = "ALMACEN"
        Me.lblAlm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblAlm, "Nombre del almacen")
        '
        'chkIva
        '
        Me.chkIva.Location = New System.Drawing.Point(3, 3)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.Size = New System.Drawing.Size(32, 16)
        Me.chkIva.TabIndex = 40
        Me.chkIva.TabStop = False
        Me.chkIva.Text = "S"
        Me.ToolTip1.SetToolTip(Me.chkIva, "Calcular el iva de acuerdo a la tabla asignada al insumo")
        '
        'radD
        '
        Me.radD.Location = New System.Drawing.Point(37, 9)
        Me.radD.Name = "radD"
        Me.radD.Size = New System.Drawing.Size(32, 16)
        Me.radD.TabIndex = 1
        Me.radD.Text = "D"
        Me.ToolTip1.SetToolTip(Me.radD, "Dólares")
        '
        'radP
        '
        Me.radP.Checked = True
        Me.radP.Location = New System.Drawing.Point(5, 9)
        Me.radP.Name = "radP"
        Me.radP.Size = New System.Drawing.Size(32, 16)
        Me.radP.TabIndex = 0
        Me.radP.TabStop = True
        Me.radP.Text = "P"
        Me.ToolTip1.SetToolTip(Me.radP, "Pesos")
        '
        'lblIva
        '
        Me.lblIva.Location = New System.Drawing.Point(20, 20)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(48, 20)
        Me.lblIva.TabIndex = 41
        Me.lblIva.Text = "16.00"
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Porcentaje de iva")
        '
        'txtTabIva
        '
        Me.txtTabIva.ContextMenu = Me.cmnuIva
        Me.txtTabIva.Location = New System.Drawing.Point(4, 20)
        Me.txtTabIva.MaxLength = 1
        Me.txtTabIva.Name = "txtTabIva"
        Me.txtTabIva.Size = New System.Drawing.Size(16, 20)
        Me.txtTabIva.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtTabIva, "Clic derecho para consultar tablas de iva")
        '
        'cmnuIva
        '
        Me.cmnuIva.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConIva, Me.mnuAltIva})
        '
        'mnuConIva
        '
        Me.mnuConIva.Index = 0
        Me.mnuConIva.Text = "&Consultar tablas de iva"
        '
        'mnuAltIva
        '
        Me.mnuAltIva.Index = 1
        Me.mnuAltIva.Text = "&Alta de tablas de iva"
        '
        'txtFac
        '
        Me.txtFac.ContextMenuStrip = Me.cmnuFac
        Me.txtFac.Location = New System.Drawing.Point(80, 48)
        Me.txtFac.MaxLength = 12
        Me.txtFac.Name = "txtFac"
        Me.txtFac.Size = New System.Drawing.Size(80, 20)
        Me.txtFac.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtFac, "Clic derecho para consultar facturas")
        '
        'cmnuFac
        '
        Me.cmnuFac.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarfacturasToolStripMenuItem, Me.ModificarFacturasToolStripMenuItem})
        Me.cmnuFac.Name = "cmnuFac"
        Me.cmnuFac.Size = New System.Drawing.Size(171, 48)
        '
        'ConsultarfacturasToolStripMenuItem
        '
        Me.ConsultarfacturasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ResumenToolStripMenuItem, Me.DetalleToolStripMenuItem})
        Me.ConsultarfacturasToolStripMenuItem.Name = "ConsultarfacturasToolStripMenuItem"
        Me.ConsultarfacturasToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ConsultarfacturasToolStripMenuItem.Text = "&Consultar facturas"
        '
        'ResumenToolStripMenuItem
        '
        Me.ResumenToolStripMenuItem.Name = "ResumenToolStripMenuItem"
        Me.ResumenToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.ResumenToolStripMenuItem.Text = "&Resumen"
        '
        'DetalleToolStripMenuItem
        '
        Me.DetalleToolStripMenuItem.Name = "DetalleToolStripMenuItem"
        Me.DetalleToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.DetalleToolStripMenuItem.Text = "&Detalle"
        '
        'ModificarFacturasToolStripMenuItem
        '
        Me.ModificarFacturasToolStripMenuItem.Name = "ModificarFacturasToolStripMenuItem"
        Me.ModificarFacturasToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ModificarFacturasToolStripMenuItem.Text = "&Modificar facturas"
        '
        'txtPrv
        '
        Me.txtPrv.ContextMenu = Me.cmnuPrv
        Me.txtPrv.Location = New System.Drawing.Point(80, 72)
        Me.txtPrv.MaxLength = 5
        Me.txtPrv.Name = "txtPrv"
        Me.txtPrv.Size = New System.Drawing.Size(40, 20)
        Me.txtPrv.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtPrv, "Clic derecho para consultar proveedores")
        '
        'cmnuPrv
        '
        Me.cmnuPrv.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mncPrv, Me.mnuAltPrv, Me.MenuItem2})
        '
        'mncPrv
        '
        Me.mncPrv.Index = 0
        Me.mncPrv.Text = "&Consultar proveedores"
        '
        'mnuAltPrv
        '
        Me.mnuAltPrv.Index = 1
        Me.mnuAltPrv.Text = "&Alta de proveedores"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 2
        Me.MenuItem2.Text = "-"
        '
        'txtPed
        '
        Me.txtPed.ContextMenu = Me.cmnuPed
        Me.txtPed.Location = New System.Drawing.Point(4, 21)
        Me.txtPed.MaxLength = 20
        Me.txtPed.Name = "txtPed"
        Me.txtPed.Size = New System.Drawing.Size(120, 20)
        Me.txtPed.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtPed, "Pedimento de importación")
        '
        'cmnuPed
        '
        Me.cmnuPed.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConPed})
        '
        'mnuConPed
        '
        Me.mnuConPed.Index = 0
        Me.mnuConPed.Text = "Consultar &pedimentos"
        '
        'txtAdu
        '
        Me.txtAdu.Location = New System.Drawing.Point(212, 21)
        Me.txtAdu.MaxLength = 20
        Me.txtAdu.Name = "txtAdu"
        Me.txtAdu.Size = New System.Drawing.Size(144, 20)
        Me.txtAdu.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtAdu, "Aduana de importación")
        '
        'lblDom
        '
        Me.lblDom.AutoSize = True
        Me.lblDom.Location = New System.Drawing.Point(5, 25)
        Me.lblDom.Name = "lblDom"
        Me.lblDom.Size = New System.Drawing.Size(62, 13)
        Me.lblDom.TabIndex = 61
        Me.lblDom.Text = "DOMICILIO"
        Me.lblDom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDom, "Domicilio")
        '
        'lblCiu
        '
        Me.lblCiu.Location = New System.Drawing.Point(5, 40)
        Me.lblCiu.Name = "lblCiu"
        Me.lblCiu.Size = New System.Drawing.Size(320, 13)
        Me.lblCiu.TabIndex = 62
        Me.lblCiu.Text = "CIUDAD"
        Me.lblCiu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCiu, "Ciudad")
        '
        'grdCdx
        '
        Me.grdCdx.BackgroundColor = System.Drawing.Color.White
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(8, 11)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(890, 156)
        Me.grdCdx.TabIndex = 0
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.grdCdx, "Clic en registro para modificar")
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Insumo, Me.Desc, Me.Can, Me.Unid, Me.Unit, Me.Ext, Me.Iva})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.Color.White
        Me.DataGridTableStyle1.MappingName = "tblCdx"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Insumo
        '
        Me.Insumo.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Insumo.Format = ""
        Me.Insumo.FormatInfo = Nothing
        Me.Insumo.HeaderText = "Insumo"
        Me.Insumo.MappingName = "aIns"
        Me.Insumo.NullText = ""
        Me.Insumo.ReadOnly = True
        Me.Insumo.Width = 50
        '
        'Desc
        '
        Me.Desc.Format = ""
        Me.Desc.FormatInfo = Nothing
        Me.Desc.HeaderText = "Descripción del insumo"
        Me.Desc.MappingName = "aTxt"
        Me.Desc.NullText = ""
        Me.Desc.ReadOnly = True
        Me.Desc.Width = 408
        '
        'Can
        '
        Me.Can.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Can.Format = "##0.0000"
        Me.Can.FormatInfo = Nothing
        Me.Can.HeaderText = "Cantidad  ."
        Me.Can.MappingName = "aCan"
        Me.Can.NullText = ""
        Me.Can.ReadOnly = True
        Me.Can.Width = 105
        '
        'Unid
        '
        Me.Unid.Format = ""
        Me.Unid.FormatInfo = Nothing
        Me.Unid.HeaderText = "Unidad"
        Me.Unid.MappingName = "aUco"
        Me.Unid.NullText = ""
        Me.Unid.ReadOnly = True
        Me.Unid.Width = 64
        '
        'Unit
        '
        Me.Unit.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Unit.Format = "#,##0.0000"
        Me.Unit.FormatInfo = Nothing
        Me.Unit.HeaderText = "Unitario  ."
        Me.Unit.MappingName = "aUni"
        Me.Unit.NullText = ""
        Me.Unit.ReadOnly = True
        Me.Unit.Width = 105
        '
        'Ext
        '
        Me.Ext.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Ext.Format = "#,##0.0000"
        Me.Ext.FormatInfo = Nothing
        Me.Ext.HeaderText = "Extensión  ."
        Me.Ext.MappingName = "aExt"
        Me.Ext.NullText = ""
        Me.Ext.ReadOnly = True
        Me.Ext.Width = 105
        '
        'Iva
        '
        Me.Iva.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Iva.Format = ""
        Me.Iva.FormatInfo = Nothing
        Me.Iva.HeaderText = "I"
        Me.Iva.MappingName = "aTiv"
        Me.Iva.NullText = ""
        Me.Iva.ReadOnly = True
        Me.Iva.Width = 24
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReg.Location = New System.Drawing.Point(10, 403)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 98
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Número de registros")
        '
        'lblNomMes
        '
        Me.lblNomMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.Red
        Me.lblNomMes.Location = New System.Drawing.Point(310, 644)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(16, 10)
        Me.lblNomMes.TabIndex = 99
        Me.lblNomMes.Text = "Septiembre"
        Me.lblNomMes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblNomMes, "Mes de operación")
        Me.lblNomMes.Visible = False
        '
        'lblMsgBD
        '
        Me.lblMsgBD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsgBD.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgBD.ForeColor = System.Drawing.Color.Red
        Me.lblMsgBD.Location = New System.Drawing.Point(308, 629)
        Me.lblMsgBD.Name = "lblMsgBD"
        Me.lblMsgBD.Size = New System.Drawing.Size(18, 13)
        Me.lblMsgBD.TabIndex = 115
        Me.lblMsgBD.Text = "Interfase a Contabilidad inactivada.  BDCnt_000999_2008 sin conexión."
        Me.ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad inactivada.")
        Me.lblMsgBD.Visible = False
        '
        'grdCdx2
        '
        Me.grdCdx2.AllowSorting = False
        Me.grdCdx2.BackgroundColor = System.Drawing.Color.White
        Me.grdCdx2.CaptionBackColor = System.Drawing.Color.Orange
        Me.grdCdx2.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx2.CaptionText = "Aplicación   Contable"
        Me.grdCdx2.CaptionVisible = False
        Me.grdCdx2.DataMember = ""
        Me.grdCdx2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx2.Location = New System.Drawing.Point(8, 8)
        Me.grdCdx2.Name = "grdCdx2"
        Me.grdCdx2.ReadOnly = True
        Me.grdCdx2.Size = New System.Drawing.Size(888, 112)
        Me.grdCdx2.TabIndex = 1
        Me.grdCdx2.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2})
        Me.grdCdx2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grdCdx2, "Aplicación contable")
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.AllowSorting = False
        Me.DataGridTableStyle2.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle2.DataGrid = Me.grdCdx2
        Me.DataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Cuenta, Me.Descripcion, Me.Concepto, Me.Debe, Me.Haber})
        Me.DataGridTableStyle2.HeaderBackColor = System.Drawing.Color.Orange
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.Color.Black
        Me.DataGridTableStyle2.MappingName = "tblCdx2"
        Me.DataGridTableStyle2.ReadOnly = True
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'Cuenta
        '
        Me.Cuenta.Format = ""
        Me.Cuenta.FormatInfo = Nothing
        Me.Cuenta.HeaderText = " Cuenta"
        Me.Cuenta.MappingName = "aCta"
        Me.Cuenta.NullText = ""
        Me.Cuenta.ReadOnly = True
        Me.Cuenta.Width = 115
        '
        'Descripcion
        '
        Me.Descripcion.Format = ""
        Me.Descripcion.FormatInfo = Nothing
        Me.Descripcion.HeaderText = "Descripción"
        Me.Descripcion.MappingName = "aNom"
        Me.Descripcion.NullText = ""
        Me.Descripcion.ReadOnly = True
        Me.Descripcion.Width = 215
        '
        'Concepto
        '
        Me.Concepto.Format = ""
        Me.Concepto.FormatInfo = Nothing
        Me.Concepto.HeaderText = "Concepto"
        Me.Concepto.MappingName = "aDes"
        Me.Concepto.NullText = ""
        Me.Concepto.ReadOnly = True
        Me.Concepto.Width = 312
        '
        'Debe
        '
        Me.Debe.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Debe.Format = "#,##0.00"
        Me.Debe.FormatInfo = Nothing
        Me.Debe.HeaderText = "Debe  ."
        Me.Debe.MappingName = "aDeb"
        Me.Debe.NullText = ""
        Me.Debe.ReadOnly = True
        Me.Debe.Width = 110
        '
        'Haber
        '
        Me.Haber.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Haber.Format = "#,##0.00"
        Me.Haber.FormatInfo = Nothing
        Me.Haber.HeaderText = "Haber  ."
        Me.Haber.MappingName = "aHab"
        Me.Haber.NullText = ""
        Me.Haber.ReadOnly = True
        Me.Haber.Width = 110
        '
        'lblReg2
        '
        Me.lblReg2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReg2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblReg2.Location = New System.Drawing.Point(5, 5)
        Me.lblReg2.Name = "lblReg2"
        Me.lblReg2.Size = New System.Drawing.Size(32, 16)
        Me.lblReg2.TabIndex = 38
        Me.lblReg2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblReg2, "Número de movimientos")
        '
        'lblHaber
        '
        Me.lblHaber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHaber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblHaber.Location = New System.Drawing.Point(149, 5)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(104, 16)
        Me.lblHaber.TabIndex = 1
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblHaber, "Total haber")
        '
        'lblDebe
        '
        Me.lblDebe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDebe.Location = New System.Drawing.Point(45, 5)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(104, 16)
        Me.lblDebe.TabIndex = 0
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblDebe, "Total debe")
        '
        'txtTca
        '
        Me.txtTca.Location = New System.Drawing.Point(3, 20)
        Me.txtTca.MaxLength = 10
        Me.txtTca.Name = "txtTca"
        Me.txtTca.Size = New System.Drawing.Size(72, 20)
        Me.txtTca.TabIndex = 70
        Me.txtTca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTca, "Tipo de cambio")
        '
        'lblOc
        '
        Me.lblOc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOc.ContextMenu = Me.cmnuOrdCom
        Me.lblOc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOc.ForeColor = System.Drawing.Color.Red
        Me.lblOc.Location = New System.Drawing.Point(8, 24)
        Me.lblOc.Name = "lblOc"
        Me.lblOc.Size = New System.Drawing.Size(72, 20)
        Me.lblOc.TabIndex = 7
        Me.lblOc.Text = "123456"
        Me.lblOc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblOc, "Orden de compra")
        '
        'cmnuOrdCom
        '
        Me.cmnuOrdCom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConOrdCom})
        '
        'mnuConOrdCom
        '
        Me.mnuConOrdCom.Index = 0
        Me.mnuConOrdCom.Text = "&Consultar ordenes de compra"
        '
        'lblExiTit
        '
        Me.lblExiTit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExiTit.Location = New System.Drawing.Point(480, 8)
        Me.lblExiTit.Name = "lblExiTit"
        Me.lblExiTit.Size = New System.Drawing.Size(88, 16)
        Me.lblExiTit.TabIndex = 108
        Me.lblExiTit.Text = "Existencia"
        Me.lblExiTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblExiTit, "Existencia actual")
        '
        'lblExi
        '
        Me.lblExi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExi.ForeColor = System.Drawing.Color.DimGray
        Me.lblExi.Location = New System.Drawing.Point(480, 24)
        Me.lblExi.Name = "lblExi"
        Me.lblExi.Size = New System.Drawing.Size(88, 20)
        Me.lblExi.TabIndex = 107
        Me.lblExi.Text = "1.00"
        Me.lblExi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblExi, "Existencia actual")
        '
        'lblZn
        '
        Me.lblZn.ForeColor = System.Drawing.Color.Blue
        Me.lblZn.Location = New System.Drawing.Point(575, 15)
        Me.lblZn.Name = "lblZn"
        Me.lblZn.Size = New System.Drawing.Size(40, 20)
        Me.lblZn.TabIndex = 122
        Me.lblZn.Text = "Zona"
        Me.lblZn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblZn, "Zona")
        '
        'lblZon
        '
        Me.lblZon.ForeColor = System.Drawing.Color.Blue
        Me.lblZon.Location = New System.Drawing.Point(615, 15)
        Me.lblZon.Name = "lblZon"
        Me.lblZon.Size = New System.Drawing.Size(32, 20)
        Me.lblZon.TabIndex = 121
        Me.lblZon.Text = "001"
        Me.lblZon.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblZon, "Nombre del almacen")
        '
        'lblDescZon
        '
        Me.lblDescZon.ForeColor = System.Drawing.Color.Blue
        Me.lblDescZon.Location = New System.Drawing.Point(647, 15)
        Me.lblDescZon.Name = "lblDescZon"
        Me.lblDescZon.Size = New System.Drawing.Size(245, 20)
        Me.lblDescZon.TabIndex = 120
        Me.lblDescZon.Text = "ZONA"
        Me.lblDescZon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDescZon, "Nombre del almacen")
        '
        'txtDsc
        '
        Me.txtDsc.Location = New System.Drawing.Point(80, 104)
        Me.txtDsc.MaxLength = 12
        Me.txtDsc.Name = "txtDsc"
        Me.txtDsc.Size = New System.Drawing.Size(40, 20)
        Me.txtDsc.TabIndex = 124
        Me.txtDsc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDsc, "Porcentaje de descuento")
        '
        'Label21
        '
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(8, 108)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 16)
        Me.Label21.TabIndex = 125
        Me.Label21.Text = "Dsc%"
        Me.ToolTip1.SetToolTip(Me.Label21, "Porcentaje de descuento")
        '
        'chkDls
        '
        Me.chkDls.Location = New System.Drawing.Point(70, 9)
        Me.chkDls.Name = "chkDls"
        Me.chkDls.Size = New System.Drawing.Size(28, 16)
        Me.chkDls.TabIndex = 125
        Me.chkDls.Text = "X"
        Me.ToolTip1.SetToolTip(Me.chkDls, "Multiplicar unitario por tipo de cambio")
        '
        'lblDls
        '
        Me.lblDls.ForeColor = System.Drawing.Color.Green
        Me.lblDls.Location = New System.Drawing.Point(6, 15)
        Me.lblDls.Name = "lblDls"
        Me.lblDls.Size = New System.Drawing.Size(95, 16)
        Me.lblDls.TabIndex = 118
        Me.lblDls.Text = "20.00"
        Me.lblDls.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblDls, "Subtotal Dólares")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 16)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "Orden C"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label13, "Orden de compra")
        '
        'lblHs
        '
        Me.lblHs.Location = New System.Drawing.Point(8, 8)
        Me.lblHs.Name = "lblHs"
        Me.lblHs.Size = New System.Drawing.Size(32, 16)
        Me.lblHs.TabIndex = 9
        Me.lblHs.Text = "OC"
        Me.lblHs.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblHs, "Ordenes de compra pendientes")
        '
        'lblOcPen
        '
        Me.lblOcPen.ContextMenu = Me.cmnuOrdCom
        Me.lblOcPen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOcPen.ForeColor = System.Drawing.Color.Red
        Me.lblOcPen.Location = New System.Drawing.Point(8, 24)
        Me.lblOcPen.Name = "lblOcPen"
        Me.lblOcPen.Size = New System.Drawing.Size(32, 20)
        Me.lblOcPen.TabIndex = 8
        Me.lblOcPen.Text = "123"
        Me.lblOcPen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblOcPen, "Ordenes de compra pendientes")
        '
        'txtDescuento
        '
        Me.txtDescuento.Location = New System.Drawing.Point(3, 21)
        Me.txtDescuento.MaxLength = 12
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Size = New System.Drawing.Size(80, 20)
        Me.txtDescuento.TabIndex = 120
        Me.txtDescuento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDescuento, "Descuento total")
        '
        'chkPrm
        '
        Me.chkPrm.Location = New System.Drawing.Point(5, 9)
        Me.chkPrm.Name = "chkPrm"
        Me.chkPrm.Size = New System.Drawing.Size(32, 16)
        Me.chkPrm.TabIndex = 138
        Me.chkPrm.Text = "B"
        Me.ToolTip1.SetToolTip(Me.chkPrm, "No borrar información de parámetros")
        '
        'chkCre
        '
        Me.chkCre.Location = New System.Drawing.Point(37, 9)
        Me.chkCre.Name = "chkCre"
        Me.chkCre.Size = New System.Drawing.Size(32, 16)
        Me.chkCre.TabIndex = 40
        Me.chkCre.TabStop = False
        Me.chkCre.Text = "C"
        Me.ToolTip1.SetToolTip(Me.chkCre, "Registrar compra en Cuentas por Pagar")
        '
        'lblMsgBDCxp
        '
        Me.lblMsgBDCxp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsgBDCxp.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgBDCxp.ForeColor = System.Drawing.Color.Red
        Me.lblMsgBDCxp.Location = New System.Drawing.Point(320, 609)
        Me.lblMsgBDCxp.Name = "lblMsgBDCxp"
        Me.lblMsgBDCxp.Size = New System.Drawing.Size(16, 17)
        Me.lblMsgBDCxp.TabIndex = 125
        Me.lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar inactivada.  BDCxp_000999_2008 sin conexión."
        Me.ToolTip1.SetToolTip(Me.lblMsgBDCxp, "Interfase a Contabilidad inactivada.")
        Me.lblMsgBDCxp.Visible = False
        '
        'txtDes
        '
        Me.txtDes.Location = New System.Drawing.Point(8, 443)
        Me.txtDes.MaxLength = 150
        Me.txtDes.Name = "txtDes"
        Me.txtDes.Size = New System.Drawing.Size(312, 20)
        Me.txtDes.TabIndex = 127
        Me.ToolTip1.SetToolTip(Me.txtDes, "Concepto de la aplicación contable")
        Me.txtDes.Visible = False
        '
        'txtDscPro
        '
        Me.txtDscPro.Location = New System.Drawing.Point(80, 104)
        Me.txtDscPro.MaxLength = 12
        Me.txtDscPro.Name = "txtDscPro"
        Me.txtDscPro.Size = New System.Drawing.Size(40, 20)
        Me.txtDscPro.TabIndex = 140
        Me.txtDscPro.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDscPro, "Importe de descuento a prorratear.  Clic en Calculadora.")
        Me.txtDscPro.Visible = False
        '
        'lblIns
        '
        Me.lblIns.Location = New System.Drawing.Point(64, 24)
        Me.lblIns.MaxLength = 250
        Me.lblIns.Name = "lblIns"
        Me.lblIns.Size = New System.Drawing.Size(416, 20)
        Me.lblIns.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.lblIns, "Descripción del insumo")
        '
        'txtUpc
        '
        Me.txtUpc.ContextMenuStrip = Me.cmsIns
        Me.txtUpc.Location = New System.Drawing.Point(64, 24)
        Me.txtUpc.MaxLength = 20
        Me.txtUpc.Name = "txtUpc"
        Me.txtUpc.Size = New System.Drawing.Size(152, 20)
        Me.txtUpc.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtUpc, "Código de barra UPC o SKU")
        '
        'chkUpc
        '
        Me.chkUpc.AutoSize = True
        Me.chkUpc.Location = New System.Drawing.Point(19, 187)
        Me.chkUpc.Name = "chkUpc"
        Me.chkUpc.Size = New System.Drawing.Size(15, 14)
        Me.chkUpc.TabIndex = 136
        Me.ToolTip1.SetToolTip(Me.chkUpc, "Upc")
        Me.chkUpc.UseVisualStyleBackColor = True
        '
        'txtUuid
        '
        Me.txtUuid.ContextMenuStrip = Me.cmsConsFolFis
        Me.txtUuid.Location = New System.Drawing.Point(48, 419)
        Me.txtUuid.Name = "txtUuid"
        Me.txtUuid.Size = New System.Drawing.Size(232, 20)
        Me.txtUuid.TabIndex = 138
        Me.ToolTip1.SetToolTip(Me.txtUuid, "Clic derecho para consultar Folio Fiscal UUID_CFDI")
        '
        'cmsConsFolFis
        '
        Me.cmsConsFolFis.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarFolioFiscalUUIDCFDIToolStripMenuItem})
        Me.cmsConsFolFis.Name = "cmsConsFolFis"
        Me.cmsConsFolFis.Size = New System.Drawing.Size(243, 26)
        '
        'ConsultarFolioFiscalUUIDCFDIToolStripMenuItem
        '
        Me.ConsultarFolioFiscalUUIDCFDIToolStripMenuItem.Name = "ConsultarFolioFiscalUUIDCFDIToolStripMenuItem"
        Me.ConsultarFolioFiscalUUIDCFDIToolStripMenuItem.Size = New System.Drawing.Size(242, 22)
        Me.ConsultarFolioFiscalUUIDCFDIToolStripMenuItem.Text = "&Consultar folio fiscal UUID_CFDI"
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(48, 403)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(232, 16)
        Me.Label28.TabIndex = 139
        Me.Label28.Text = "Folio Fiscal  UUID_CFDI"
        Me.ToolTip1.SetToolTip(Me.Label28, "Folio Fiscal UUID_CFDI")
        '
        'radE
        '
        Me.radE.Location = New System.Drawing.Point(70, 9)
        Me.radE.Name = "radE"
        Me.radE.Size = New System.Drawing.Size(32, 16)
        Me.radE.TabIndex = 2
        Me.radE.Text = "E"
        Me.ToolTip1.SetToolTip(Me.radE, "Euros")
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(3, 4)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(104, 16)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "Tipo de Factura"
        Me.ToolTip1.SetToolTip(Me.Label29, "Tipo de Factura")
        '
        'cmbTipoFac
        '
        Me.cmbTipoFac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoFac.Items.AddRange(New Object() {"Factura", "Honorarios", "Arrendamiento", "Desperdicio", "Rec Residuos", "Fletes", "Subcontratación", "Retención ISR"})
        Me.cmbTipoFac.Location = New System.Drawing.Point(3, 22)
        Me.cmbTipoFac.Name = "cmbTipoFac"
        Me.cmbTipoFac.Size = New System.Drawing.Size(104, 21)
        Me.cmbTipoFac.TabIndex = 0
        Me.cmbTipoFac.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmbTipoFac, "Tipo de documento")
        '
        'lblRetIvaTit
        '
        Me.lblRetIvaTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetIvaTit.Location = New System.Drawing.Point(485, 403)
        Me.lblRetIvaTit.Name = "lblRetIvaTit"
        Me.lblRetIvaTit.Size = New System.Drawing.Size(80, 16)
        Me.lblRetIvaTit.TabIndex = 176
        Me.lblRetIvaTit.Text = "Retención  IVA"
        Me.lblRetIvaTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblRetIvaTit, "Retención  IVA")
        '
        'lblRetIsrTit
        '
        Me.lblRetIsrTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetIsrTit.Location = New System.Drawing.Point(404, 403)
        Me.lblRetIsrTit.Name = "lblRetIsrTit"
        Me.lblRetIsrTit.Size = New System.Drawing.Size(80, 16)
        Me.lblRetIsrTit.TabIndex = 174
        Me.lblRetIsrTit.Text = "Retención ISR"
        Me.lblRetIsrTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblRetIsrTit, "Retención ISR")
        '
        'lblTotalTit
        '
        Me.lblTotalTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalTit.Location = New System.Drawing.Point(808, 403)
        Me.lblTotalTit.Name = "lblTotalTit"
        Me.lblTotalTit.Size = New System.Drawing.Size(80, 16)
        Me.lblTotalTit.TabIndex = 172
        Me.lblTotalTit.Text = "Total"
        Me.lblTotalTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblTotalTit, "Total")
        '
        'lblMon
        '
        Me.lblMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMon.ForeColor = System.Drawing.Color.DimGray
        Me.lblMon.Location = New System.Drawing.Point(329, 403)
        Me.lblMon.Name = "lblMon"
        Me.lblMon.Size = New System.Drawing.Size(48, 16)
        Me.lblMon.TabIndex = 166
        Me.lblMon.Text = "Pesos"
        Me.lblMon.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblMon, "Moneda")
        Me.lblMon.Visible = False
        '
        'LblIvaTit
        '
        Me.LblIvaTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIvaTit.Location = New System.Drawing.Point(728, 403)
        Me.LblIvaTit.Name = "LblIvaTit"
        Me.LblIvaTit.Size = New System.Drawing.Size(80, 16)
        Me.LblIvaTit.TabIndex = 171
        Me.LblIvaTit.Text = "Iva"
        Me.LblIvaTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.LblIvaTit, "Iva")
        '
        'SubTotal
        '
        Me.SubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubTotal.Location = New System.Drawing.Point(648, 403)
        Me.SubTotal.Name = "SubTotal"
        Me.SubTotal.Size = New System.Drawing.Size(80, 16)
        Me.SubTotal.TabIndex = 170
        Me.SubTotal.Text = "SubTotal"
        Me.SubTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.SubTotal, "SubTotal")
        '
        'lblSub
        '
        Me.lblSub.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSub.Location = New System.Drawing.Point(648, 419)
        Me.lblSub.Name = "lblSub"
        Me.lblSub.Size = New System.Drawing.Size(80, 20)
        Me.lblSub.TabIndex = 167
        Me.lblSub.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSub, "Subtotal")
        '
        'txtIva
        '
        Me.txtIva.Location = New System.Drawing.Point(728, 419)
        Me.txtIva.MaxLength = 12
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(80, 20)
        Me.txtIva.TabIndex = 165
        Me.txtIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIva, "Iva")
        '
        'lblPorIva
        '
        Me.lblPorIva.ForeColor = System.Drawing.Color.DimGray
        Me.lblPorIva.Location = New System.Drawing.Point(339, 421)
        Me.lblPorIva.Name = "lblPorIva"
        Me.lblPorIva.Size = New System.Drawing.Size(38, 16)
        Me.lblPorIva.TabIndex = 168
        Me.lblPorIva.Text = "16.00"
        Me.lblPorIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPorIva, "Porcentaje de iva")
        Me.lblPorIva.Visible = False
        '
        'lblPed
        '
        Me.lblPed.Location = New System.Drawing.Point(40, 8)
        Me.lblPed.Name = "lblPed"
        Me.lblPed.Size = New System.Drawing.Size(32, 16)
        Me.lblPed.TabIndex = 142
        Me.lblPed.Text = "Ped"
        Me.lblPed.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblPed, "Pedidos Pendientes")
        '
        'lblPedPen
        '
        Me.lblPedPen.ContextMenuStrip = Me.cmsConPedPen
        Me.lblPedPen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPedPen.ForeColor = System.Drawing.Color.Red
        Me.lblPedPen.Location = New System.Drawing.Point(40, 24)
        Me.lblPedPen.Name = "lblPedPen"
        Me.lblPedPen.Size = New System.Drawing.Size(32, 20)
        Me.lblPedPen.TabIndex = 143
        Me.lblPedPen.Text = "12"
        Me.lblPedPen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblPedPen, "Pedidos Pendientes")
        '
        'cmsConPedPen
        '
        Me.cmsConPedPen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarPedidosPendientesToolStripMenuItem})
        Me.cmsConPedPen.Name = "cmsConPedPen"
        Me.cmsConPedPen.Size = New System.Drawing.Size(232, 26)
        '
        'ConsultarPedidosPendientesToolStripMenuItem
        '
        Me.ConsultarPedidosPendientesToolStripMenuItem.Name = "ConsultarPedidosPendientesToolStripMenuItem"
        Me.ConsultarPedidosPendientesToolStripMenuItem.Size = New System.Drawing.Size(231, 22)
        Me.ConsultarPedidosPendientesToolStripMenuItem.Text = "&Consultar pedidos pendientes"
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 661)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(916, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 177
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'dtpFecCad
        '
        Me.dtpFecCad.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFecCad.Location = New System.Drawing.Point(257, 48)
        Me.dtpFecCad.Name = "dtpFecCad"
        Me.dtpFecCad.Size = New System.Drawing.Size(88, 20)
        Me.dtpFecCad.TabIndex = 142
        Me.ToolTip1.SetToolTip(Me.dtpFecCad, "Fecha de caducidad")
        '
        'lblDias
        '
        Me.lblDias.AutoSize = True
        Me.lblDias.ForeColor = System.Drawing.Color.Red
        Me.lblDias.Location = New System.Drawing.Point(348, 51)
        Me.lblDias.Name = "lblDias"
        Me.lblDias.Size = New System.Drawing.Size(19, 13)
        Me.lblDias.TabIndex = 144
        Me.lblDias.Text = "15"
        Me.ToolTip1.SetToolTip(Me.lblDias, "Días de caducidad")
        '
        'lblIepsTit
        '
        Me.lblIepsTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIepsTit.Location = New System.Drawing.Point(565, 403)
        Me.lblIepsTit.Name = "lblIepsTit"
        Me.lblIepsTit.Size = New System.Drawing.Size(80, 16)
        Me.lblIepsTit.TabIndex = 178
        Me.lblIepsTit.Text = "Ieps"
        Me.lblIepsTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblIepsTit, "Ieps")
        '
        'txtIeps
        '
        Me.txtIeps.Location = New System.Drawing.Point(565, 419)
        Me.txtIeps.MaxLength = 12
        Me.txtIeps.Name = "txtIeps"
        Me.txtIeps.Size = New System.Drawing.Size(80, 20)
        Me.txtIeps.TabIndex = 179
        Me.txtIeps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIeps, "Ieps")
        '
        'lblBDCxp
        '
        Me.lblBDCxp.Location = New System.Drawing.Point(1, 3)
        Me.lblBDCxp.Name = "lblBDCxp"
        Me.lblBDCxp.Size = New System.Drawing.Size(46, 16)
        Me.lblBDCxp.TabIndex = 45
        Me.lblBDCxp.Text = "BDCxp"
        Me.lblBDCxp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblBDCxp, "Base de datos de Cuentas por pagar")
        '
        'lblBDCnt
        '
        Me.lblBDCnt.Location = New System.Drawing.Point(1, 3)
        Me.lblBDCnt.Name = "lblBDCnt"
        Me.lblBDCnt.Size = New System.Drawing.Size(46, 16)
        Me.lblBDCnt.TabIndex = 45
        Me.lblBDCnt.Text = "BDCnt"
        Me.lblBDCnt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblBDCnt, "Base de datos de contabilidad")
        '
        'txtRetIsr
        '
        Me.txtRetIsr.Location = New System.Drawing.Point(406, 419)
        Me.txtRetIsr.MaxLength = 12
        Me.txtRetIsr.Name = "txtRetIsr"
        Me.txtRetIsr.Size = New System.Drawing.Size(80, 20)
        Me.txtRetIsr.TabIndex = 194
        Me.txtRetIsr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRetIsr, "Retención ISR")
        '
        'txtRetIva
        '
        Me.txtRetIva.Location = New System.Drawing.Point(486, 419)
        Me.txtRetIva.MaxLength = 12
        Me.txtRetIva.Name = "txtRetIva"
        Me.txtRetIva.Size = New System.Drawing.Size(80, 20)
        Me.txtRetIva.TabIndex = 195
        Me.txtRetIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRetIva, "Retención  IVA")
        '
        'chkDscImp
        '
        Me.chkDscImp.AutoSize = True
        Me.chkDscImp.Location = New System.Drawing.Point(44, 106)
        Me.chkDscImp.Name = "chkDscImp"
        Me.chkDscImp.Size = New System.Drawing.Size(15, 14)
        Me.chkDscImp.TabIndex = 197
        Me.ToolTip1.SetToolTip(Me.chkDscImp, "Descuento por importe")
        Me.chkDscImp.UseVisualStyleBackColor = True
        '
        'chkSinTax
        '
        Me.chkSinTax.AutoSize = True
        Me.chkSinTax.Location = New System.Drawing.Point(44, 120)
        Me.chkSinTax.Name = "chkSinTax"
        Me.chkSinTax.Size = New System.Drawing.Size(15, 14)
        Me.chkSinTax.TabIndex = 198
        Me.ToolTip1.SetToolTip(Me.chkSinTax, "Quitar impuestos")
        Me.chkSinTax.UseVisualStyleBackColor = True
        '
        'btnGrabar
        '
        Me.btnGrabar.Image = CType(resources.GetObject("btnGrabar.Image"), System.Drawing.Image)
        Me.btnGrabar.Location = New System.Drawing.Point(888, 203)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(24, 24)
        Me.btnGrabar.TabIndex = 94
        Me.ToolTip1.SetToolTip(Me.btnGrabar, "Grabar el registro")
        '
        'btnDes
        '
        Me.btnDes.Image = CType(resources.GetObject("btnDes.Image"), System.Drawing.Image)
        Me.btnDes.Location = New System.Drawing.Point(295, 413)
        Me.btnDes.Name = "btnDes"
        Me.btnDes.Size = New System.Drawing.Size(24, 24)
        Me.btnDes.TabIndex = 126
        Me.ToolTip1.SetToolTip(Me.btnDes, "Modificar concepto de la aplicación contable")
        Me.btnDes.Visible = False
        '
        'btnCalc
        '
        Me.btnCalc.ImageIndex = 15
        Me.btnCalc.ImageList = Me.imlToolBar
        Me.btnCalc.Location = New System.Drawing.Point(56, 102)
        Me.btnCalc.Name = "btnCalc"
        Me.btnCalc.Size = New System.Drawing.Size(24, 24)
        Me.btnCalc.TabIndex = 141
        Me.ToolTip1.SetToolTip(Me.btnCalc, "Aplicar descuento prorrateado")
        '
        'picCalc
        '
        Me.picCalc.Image = CType(resources.GetObject("picCalc.Image"), System.Drawing.Image)
        Me.picCalc.Location = New System.Drawing.Point(61, 106)
        Me.picCalc.Name = "picCalc"
        Me.picCalc.Size = New System.Drawing.Size(16, 16)
        Me.picCalc.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picCalc.TabIndex = 133
        Me.picCalc.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picCalc, "Porcentaje de descuento a aplicar")
        '
        'btnBorrar
        '
        Me.btnBorrar.Image = CType(resources.GetObject("btnBorrar.Image"), System.Drawing.Image)
        Me.btnBorrar.Location = New System.Drawing.Point(8, 203)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(24, 24)
        Me.btnBorrar.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.btnBorrar, "Borrar el registro")
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Image = CType(resources.GetObject("btnLimpiar.Image"), System.Drawing.Image)
        Me.btnLimpiar.Location = New System.Drawing.Point(888, 203)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(24, 24)
        Me.btnLimpiar.TabIndex = 97
        Me.ToolTip1.SetToolTip(Me.btnLimpiar, "Limpiar el registro")
        '
        'btnZro
        '
        Me.btnZro.Location = New System.Drawing.Point(25, 419)
        Me.btnZro.Name = "btnZro"
        Me.btnZro.Size = New System.Drawing.Size(22, 23)
        Me.btnZro.TabIndex = 197
        Me.btnZro.Text = "0"
        Me.ToolTip1.SetToolTip(Me.btnZro, "Clic para rellenar Uuid con 16 cerso")
        Me.btnZro.UseVisualStyleBackColor = True
        '
        'cmnuIns
        '
        Me.cmnuIns.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConIns, Me.mnuAltIns, Me.MenuItem1, Me.mnuConAgr, Me.MenuItem4, Me.MenuItem5, Me.MenuItem6, Me.MenuItem7, Me.MenuItem9, Me.mnuConXml})
        '
        'mnuConIns
        '
        Me.mnuConIns.Index = 0
        Me.mnuConIns.Text = "&Consultar insumos"
        '
        'mnuAltIns
        '
        Me.mnuAltIns.Index = 1
        Me.mnuAltIns.Text = "&Alta de insumos"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'mnuConAgr
        '
        Me.mnuConAgr.Index = 3
        Me.mnuConAgr.Text = "Consultar a&grupaciones"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 4
        Me.MenuItem4.Text = "-"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 5
        Me.MenuItem5.Text = "Co&mentario"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 6
        Me.MenuItem6.Text = "-"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 7
        Me.MenuItem7.Text = "&Importar archivo"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 8
        Me.MenuItem9.Text = "Consultar &remisiones"
        '
        'mnuConXml
        '
        Me.mnuConXml.Index = 9
        Me.mnuConXml.Text = "Consultar XML"
        '
        'cmnuCom
        '
        Me.cmnuCom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConCom, Me.mnuModFacCom, Me.MenuItem3, Me.MenuItem8})
        '
        'mnuConCom
        '
        Me.mnuConCom.Index = 0
        Me.mnuConCom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConFacRes, Me.mnuConFacDet})
        Me.mnuConCom.Text = "&Consultar facturas"
        '
        'mnuConFacRes
        '
        Me.mnuConFacRes.Index = 0
        Me.mnuConFacRes.Text = "&Resumen"
        '
        'mnuConFacDet
        '
        Me.mnuConFacDet.Index = 1
        Me.mnuConFacDet.Text = "&Detalle"
        '
        'mnuModFacCom
        '
        Me.mnuModFacCom.Index = 1
        Me.mnuModFacCom.Text = "&Modificar facturas"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "-"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 3
        Me.MenuItem8.Text = "Consultar &remisiones"
        Me.MenuItem8.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkSinTax)
        Me.GroupBox1.Controls.Add(Me.chkDscImp)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.fraPedimento)
        Me.GroupBox1.Controls.Add(Me.fraIva)
        Me.GroupBox1.Controls.Add(Me.lblDias)
        Me.GroupBox1.Controls.Add(Me.fraTabIva)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.fraTipCam)
        Me.GroupBox1.Controls.Add(Me.dtpFecCad)
        Me.GroupBox1.Controls.Add(Me.fraTipo)
        Me.GroupBox1.Controls.Add(Me.btnCalc)
        Me.GroupBox1.Controls.Add(Me.txtDscPro)
        Me.GroupBox1.Controls.Add(Me.fraOc)
        Me.GroupBox1.Controls.Add(Me.picCalc)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.txtDsc)
        Me.GroupBox1.Controls.Add(Me.lblZn)
        Me.GroupBox1.Controls.Add(Me.lblZon)
        Me.GroupBox1.Controls.Add(Me.lblDescZon)
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtAlm)
        Me.GroupBox1.Controls.Add(Me.lblAlm)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtFac)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.dtpFec)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtPrv)
        Me.GroupBox1.Controls.Add(Me.fraMon)
        Me.GroupBox1.Controls.Add(Me.FraPenFac)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 46)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(904, 136)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblPrv)
        Me.GroupBox2.Controls.Add(Me.lblCiu)
        Me.GroupBox2.Controls.Add(Me.lblDom)
        Me.GroupBox2.Location = New System.Drawing.Point(130, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(334, 58)
        Me.GroupBox2.TabIndex = 193
        Me.GroupBox2.TabStop = False
        '
        'fraPedimento
        '
        Me.fraPedimento.Controls.Add(Me.Label10)
        Me.fraPedimento.Controls.Add(Me.txtAdu)
        Me.fraPedimento.Controls.Add(Me.txtPed)
        Me.fraPedimento.Controls.Add(Me.Label12)
        Me.fraPedimento.Controls.Add(Me.Label3)
        Me.fraPedimento.Controls.Add(Me.dtpFei)
        Me.fraPedimento.Location = New System.Drawing.Point(532, 84)
        Me.fraPedimento.Name = "fraPedimento"
        Me.fraPedimento.Size = New System.Drawing.Size(363, 48)
        Me.fraPedimento.TabIndex = 193
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 5)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 16)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Pedimento"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(212, 5)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(144, 16)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Aduana"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(124, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Fecha"
        '
        'fraIva
        '
        Me.fraIva.Controls.Add(Me.chkIva)
        Me.fraIva.Location = New System.Drawing.Point(575, 61)
        Me.fraIva.Name = "fraIva"
        Me.fraIva.Size = New System.Drawing.Size(39, 20)
        Me.fraIva.TabIndex = 196
        '
        'fraTabIva
        '
        Me.fraTabIva.Controls.Add(Me.txtTabIva)
        Me.fraTabIva.Controls.Add(Me.Label15)
        Me.fraTabIva.Controls.Add(Me.Label8)
        Me.fraTabIva.Controls.Add(Me.lblIva)
        Me.fraTabIva.Location = New System.Drawing.Point(619, 35)
        Me.fraTabIva.Name = "fraTabIva"
        Me.fraTabIva.Size = New System.Drawing.Size(90, 45)
        Me.fraTabIva.TabIndex = 195
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(68, 20)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(16, 20)
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "%"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(4, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Tabla de iva"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(257, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 143
        Me.Label11.Text = "Caducidad"
        '
        'fraTipCam
        '
        Me.fraTipCam.Controls.Add(Me.Label7)
        Me.fraTipCam.Controls.Add(Me.txtTca)
        Me.fraTipCam.Location = New System.Drawing.Point(712, 35)
        Me.fraTipCam.Name = "fraTipCam"
        Me.fraTipCam.Size = New System.Drawing.Size(82, 45)
        Me.fraTipCam.TabIndex = 194
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(3, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Tipo cambio"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraTipo
        '
        Me.fraTipo.Controls.Add(Me.Label6)
        Me.fraTipo.Controls.Add(Me.cmbTip)
        Me.fraTipo.Location = New System.Drawing.Point(797, 35)
        Me.fraTipo.Name = "fraTipo"
        Me.fraTipo.Size = New System.Drawing.Size(98, 45)
        Me.fraTipo.TabIndex = 193
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(3, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Tipo"
        '
        'fraOc
        '
        Me.fraOc.Controls.Add(Me.lblOc)
        Me.fraOc.Controls.Add(Me.Label13)
        Me.fraOc.Location = New System.Drawing.Point(263, 27)
        Me.fraOc.Name = "fraOc"
        Me.fraOc.Size = New System.Drawing.Size(88, 48)
        Me.fraOc.TabIndex = 100
        Me.fraOc.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkDls)
        Me.GroupBox7.Controls.Add(Me.chkCre)
        Me.GroupBox7.Controls.Add(Me.chkPrm)
        Me.GroupBox7.Location = New System.Drawing.Point(467, 55)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(104, 28)
        Me.GroupBox7.TabIndex = 139
        Me.GroupBox7.TabStop = False
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Almacen"
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(8, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Factura"
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(169, 32)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(88, 16)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Fecha"
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(8, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Proveedor"
        '
        'fraMon
        '
        Me.fraMon.Controls.Add(Me.radE)
        Me.fraMon.Controls.Add(Me.radD)
        Me.fraMon.Controls.Add(Me.radP)
        Me.fraMon.Location = New System.Drawing.Point(464, 27)
        Me.fraMon.Name = "fraMon"
        Me.fraMon.Size = New System.Drawing.Size(104, 28)
        Me.fraMon.TabIndex = 5
        Me.fraMon.TabStop = False
        '
        'FraPenFac
        '
        Me.FraPenFac.Controls.Add(Me.lblPedPen)
        Me.FraPenFac.Controls.Add(Me.lblPed)
        Me.FraPenFac.Controls.Add(Me.lblHs)
        Me.FraPenFac.Controls.Add(Me.lblOcPen)
        Me.FraPenFac.Location = New System.Drawing.Point(383, 16)
        Me.FraPenFac.Name = "FraPenFac"
        Me.FraPenFac.Size = New System.Drawing.Size(81, 48)
        Me.FraPenFac.TabIndex = 137
        Me.FraPenFac.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.grdCdx)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 227)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(904, 173)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.txtUpc)
        Me.GroupBox9.Controls.Add(Me.lblIns)
        Me.GroupBox9.Controls.Add(Me.lblExiTit)
        Me.GroupBox9.Controls.Add(Me.lblExi)
        Me.GroupBox9.Controls.Add(Me.txtUni)
        Me.GroupBox9.Controls.Add(Me.Label27)
        Me.GroupBox9.Controls.Add(Me.txtCan)
        Me.GroupBox9.Controls.Add(Me.Label9)
        Me.GroupBox9.Controls.Add(Me.txtIns)
        Me.GroupBox9.Controls.Add(Me.txtTipIns)
        Me.GroupBox9.Controls.Add(Me.Label14)
        Me.GroupBox9.Controls.Add(Me.Label17)
        Me.GroupBox9.Controls.Add(Me.lblUni)
        Me.GroupBox9.Controls.Add(Me.Label26)
        Me.GroupBox9.Location = New System.Drawing.Point(40, 179)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(840, 48)
        Me.GroupBox9.TabIndex = 1
        Me.GroupBox9.TabStop = False
        '
        'lblImporteTexto
        '
        Me.lblImporteTexto.ForeColor = System.Drawing.Color.DimGray
        Me.lblImporteTexto.Location = New System.Drawing.Point(405, 443)
        Me.lblImporteTexto.Name = "lblImporteTexto"
        Me.lblImporteTexto.Size = New System.Drawing.Size(507, 28)
        Me.lblImporteTexto.TabIndex = 101
        Me.lblImporteTexto.Text = "CIEN PESOS 00/100"
        '
        'fraPoliza
        '
        Me.fraPoliza.Controls.Add(Me.grdCdx2)
        Me.fraPoliza.Location = New System.Drawing.Point(8, 470)
        Me.fraPoliza.Name = "fraPoliza"
        Me.fraPoliza.Size = New System.Drawing.Size(904, 128)
        Me.fraPoliza.TabIndex = 102
        Me.fraPoliza.TabStop = False
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(3, 4)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 16)
        Me.Label22.TabIndex = 121
        Me.Label22.Text = "Descuento"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTot
        '
        Me.lblTot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTot.Location = New System.Drawing.Point(808, 419)
        Me.lblTot.Name = "lblTot"
        Me.lblTot.Size = New System.Drawing.Size(80, 20)
        Me.lblTot.TabIndex = 169
        Me.lblTot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.ImprimirToolStripButton, Me.ToolStripSeparator4, Me.ParametrosToolStripButton, Me.CancelarToolStripButton, Me.ConceptoToolStripButton, Me.DescuentoToolStripButton, Me.ConsultarToolStripButton, Me.ActualizarToolStripButton1, Me.AuditarToolStripButton1, Me.EliminarToolStripButton1, Me.ImportarToolStripButton1, Me.AsignarToolStripButton1, Me.ToolStripSeparator5, Me.InsumoToolStripButton1, Me.NombreToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(916, 44)
        Me.ToolStrip1.TabIndex = 186
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 44)
        '
        'NuevoToolStripButton
        '
        Me.NuevoToolStripButton.Image = CType(resources.GetObject("NuevoToolStripButton.Image"), System.Drawing.Image)
        Me.NuevoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NuevoToolStripButton.Name = "NuevoToolStripButton"
        Me.NuevoToolStripButton.Size = New System.Drawing.Size(46, 41)
        Me.NuevoToolStripButton.Text = "&Nuevo"
        Me.NuevoToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'GuardarToolStripButton
        '
        Me.GuardarToolStripButton.Image = CType(resources.GetObject("GuardarToolStripButton.Image"), System.Drawing.Image)
        Me.GuardarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GuardarToolStripButton.Name = "GuardarToolStripButton"
        Me.GuardarToolStripButton.Size = New System.Drawing.Size(53, 41)
        Me.GuardarToolStripButton.Text = "&Guardar"
        Me.GuardarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.Image = CType(resources.GetObject("ImprimirToolStripButton.Image"), System.Drawing.Image)
        Me.ImprimirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.ImprimirToolStripButton.Text = "&Imprimir"
        Me.ImprimirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'ParametrosToolStripButton
        '
        Me.ParametrosToolStripButton.Image = CType(resources.GetObject("ParametrosToolStripButton.Image"), System.Drawing.Image)
        Me.ParametrosToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ParametrosToolStripButton.Name = "ParametrosToolStripButton"
        Me.ParametrosToolStripButton.Size = New System.Drawing.Size(71, 41)
        Me.ParametrosToolStripButton.Text = "&Parámetros"
        Me.ParametrosToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CancelarToolStripButton
        '
        Me.CancelarToolStripButton.Image = CType(resources.GetObject("CancelarToolStripButton.Image"), System.Drawing.Image)
        Me.CancelarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CancelarToolStripButton.Name = "CancelarToolStripButton"
        Me.CancelarToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.CancelarToolStripButton.Text = "&Cancelar"
        Me.CancelarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ConceptoToolStripButton
        '
        Me.ConceptoToolStripButton.Image = CType(resources.GetObject("ConceptoToolStripButton.Image"), System.Drawing.Image)
        Me.ConceptoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConceptoToolStripButton.Name = "ConceptoToolStripButton"
        Me.ConceptoToolStripButton.Size = New System.Drawing.Size(63, 41)
        Me.ConceptoToolStripButton.Text = "&Concepto"
        Me.ConceptoToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'DescuentoToolStripButton
        '
        Me.DescuentoToolStripButton.Image = CType(resources.GetObject("DescuentoToolStripButton.Image"), System.Drawing.Image)
        Me.DescuentoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DescuentoToolStripButton.Name = "DescuentoToolStripButton"
        Me.DescuentoToolStripButton.Size = New System.Drawing.Size(67, 41)
        Me.DescuentoToolStripButton.Text = "&Descuento"
        Me.DescuentoToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ConsultarToolStripButton
        '
        Me.ConsultarToolStripButton.Image = CType(resources.GetObject("ConsultarToolStripButton.Image"), System.Drawing.Image)
        Me.ConsultarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConsultarToolStripButton.Name = "ConsultarToolStripButton"
        Me.ConsultarToolStripButton.Size = New System.Drawing.Size(62, 41)
        Me.ConsultarToolStripButton.Text = "&Consultar"
        Me.ConsultarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ConsultarToolStripButton.ToolTipText = "Consultar XML"
        '
        'ActualizarToolStripButton1
        '
        Me.ActualizarToolStripButton1.Image = CType(resources.GetObject("ActualizarToolStripButton1.Image"), System.Drawing.Image)
        Me.ActualizarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ActualizarToolStripButton1.Name = "ActualizarToolStripButton1"
        Me.ActualizarToolStripButton1.Size = New System.Drawing.Size(63, 41)
        Me.ActualizarToolStripButton1.Text = "Actualizar"
        Me.ActualizarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ActualizarToolStripButton1.ToolTipText = "Actualizar Pedidos pendientes de surtir"
        '
        'AuditarToolStripButton1
        '
        Me.AuditarToolStripButton1.Image = CType(resources.GetObject("AuditarToolStripButton1.Image"), System.Drawing.Image)
        Me.AuditarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AuditarToolStripButton1.Name = "AuditarToolStripButton1"
        Me.AuditarToolStripButton1.Size = New System.Drawing.Size(50, 41)
        Me.AuditarToolStripButton1.Text = "Auditar"
        Me.AuditarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AuditarToolStripButton1.ToolTipText = "Auditar que las compras estén registradas en Servidor Corporativo"
        '
        'EliminarToolStripButton1
        '
        Me.EliminarToolStripButton1.Image = CType(resources.GetObject("EliminarToolStripButton1.Image"), System.Drawing.Image)
        Me.EliminarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EliminarToolStripButton1.Name = "EliminarToolStripButton1"
        Me.EliminarToolStripButton1.Size = New System.Drawing.Size(54, 41)
        Me.EliminarToolStripButton1.Text = "Eliminar"
        Me.EliminarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.EliminarToolStripButton1.ToolTipText = "Eliminar insumos con cantidad cero"
        '
        'ImportarToolStripButton1
        '
        Me.ImportarToolStripButton1.Image = CType(resources.GetObject("ImportarToolStripButton1.Image"), System.Drawing.Image)
        Me.ImportarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImportarToolStripButton1.Name = "ImportarToolStripButton1"
        Me.ImportarToolStripButton1.Size = New System.Drawing.Size(57, 41)
        Me.ImportarToolStripButton1.Text = "Importar"
        Me.ImportarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ImportarToolStripButton1.ToolTipText = "Importar facturas"
        '
        'AsignarToolStripButton1
        '
        Me.AsignarToolStripButton1.Image = CType(resources.GetObject("AsignarToolStripButton1.Image"), System.Drawing.Image)
        Me.AsignarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AsignarToolStripButton1.Name = "AsignarToolStripButton1"
        Me.AsignarToolStripButton1.Size = New System.Drawing.Size(51, 41)
        Me.AsignarToolStripButton1.Text = "A&signar"
        Me.AsignarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AsignarToolStripButton1.ToolTipText = "Asignar insumo a clave del proveedor"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 44)
        '
        'InsumoToolStripButton1
        '
        Me.InsumoToolStripButton1.Image = CType(resources.GetObject("InsumoToolStripButton1.Image"), System.Drawing.Image)
        Me.InsumoToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InsumoToolStripButton1.Name = "InsumoToolStripButton1"
        Me.InsumoToolStripButton1.Size = New System.Drawing.Size(51, 41)
        Me.InsumoToolStripButton1.Text = "Insumo"
        Me.InsumoToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.InsumoToolStripButton1.ToolTipText = "Ordenar por insumo"
        Me.InsumoToolStripButton1.Visible = False
        '
        'NombreToolStripButton1
        '
        Me.NombreToolStripButton1.Image = CType(resources.GetObject("NombreToolStripButton1.Image"), System.Drawing.Image)
        Me.NombreToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NombreToolStripButton1.Name = "NombreToolStripButton1"
        Me.NombreToolStripButton1.Size = New System.Drawing.Size(55, 41)
        Me.NombreToolStripButton1.Text = "Nombre"
        Me.NombreToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.NombreToolStripButton1.ToolTipText = "Ordenar por descripción"
        Me.NombreToolStripButton1.Visible = False
        '
        'fraDesc
        '
        Me.fraDesc.Controls.Add(Me.txtDescuento)
        Me.fraDesc.Controls.Add(Me.Label22)
        Me.fraDesc.Location = New System.Drawing.Point(212, 615)
        Me.fraDesc.Name = "fraDesc"
        Me.fraDesc.Size = New System.Drawing.Size(89, 49)
        Me.fraDesc.TabIndex = 188
        '
        'fraTipFac
        '
        Me.fraTipFac.Controls.Add(Me.cmbTipoFac)
        Me.fraTipFac.Controls.Add(Me.Label29)
        Me.fraTipFac.Location = New System.Drawing.Point(91, 615)
        Me.fraTipFac.Name = "fraTipFac"
        Me.fraTipFac.Size = New System.Drawing.Size(115, 49)
        Me.fraTipFac.TabIndex = 189
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblBDCxp)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(845, 631)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(48, 45)
        Me.Panel1.TabIndex = 191
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(13, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 44
        Me.PictureBox1.TabStop = False
        '
        'panCnt
        '
        Me.panCnt.Controls.Add(Me.lblBDCnt)
        Me.panCnt.Controls.Add(Me.PictureBox2)
        Me.panCnt.Location = New System.Drawing.Point(794, 631)
        Me.panCnt.Name = "panCnt"
        Me.panCnt.Size = New System.Drawing.Size(48, 45)
        Me.panCnt.TabIndex = 190
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(13, 19)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 44
        Me.PictureBox2.TabStop = False
        '
        'fraDls
        '
        Me.fraDls.Controls.Add(Me.Label19)
        Me.fraDls.Controls.Add(Me.lblDls)
        Me.fraDls.Location = New System.Drawing.Point(505, 620)
        Me.fraDls.Name = "fraDls"
        Me.fraDls.Size = New System.Drawing.Size(103, 36)
        Me.fraDls.TabIndex = 192
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(1, 3)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 16)
        Me.Label19.TabIndex = 119
        Me.Label19.Text = "Dólares"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraPoliza2
        '
        Me.fraPoliza2.Controls.Add(Me.lblReg2)
        Me.fraPoliza2.Controls.Add(Me.lblHaber)
        Me.fraPoliza2.Controls.Add(Me.lblDebe)
        Me.fraPoliza2.Location = New System.Drawing.Point(634, 603)
        Me.fraPoliza2.Name = "fraPoliza2"
        Me.fraPoliza2.Size = New System.Drawing.Size(280, 26)
        Me.fraPoliza2.TabIndex = 193
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(10, 644)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 196
        Me.PicLogo.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(308, 611)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(10, 15)
        Me.PictureBox4.TabIndex = 124
        Me.PictureBox4.TabStop = False
        Me.PictureBox4.Visible = False
        '
        'frmCom_Compras
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(916, 677)
        Me.Controls.Add(Me.btnZro)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.txtRetIva)
        Me.Controls.Add(Me.txtRetIsr)
        Me.Controls.Add(Me.fraPoliza2)
        Me.Controls.Add(Me.fraTipFac)
        Me.Controls.Add(Me.fraDesc)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.fraDls)
        Me.Controls.Add(Me.lblRetIvaTit)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblRetIsrTit)
        Me.Controls.Add(Me.panCnt)
        Me.Controls.Add(Me.txtIeps)
        Me.Controls.Add(Me.lblTotalTit)
        Me.Controls.Add(Me.lblTot)
        Me.Controls.Add(Me.lblIepsTit)
        Me.Controls.Add(Me.lblMon)
        Me.Controls.Add(Me.LblIvaTit)
        Me.Controls.Add(Me.SubTotal)
        Me.Controls.Add(Me.lblSub)
        Me.Controls.Add(Me.txtIva)
        Me.Controls.Add(Me.lblPorIva)
        Me.Controls.Add(Me.fraPoliza)
        Me.Controls.Add(Me.chkUpc)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.txtDes)
        Me.Controls.Add(Me.txtUuid)
        Me.Controls.Add(Me.btnGrabar)
        Me.Controls.Add(Me.btnDes)
        Me.Controls.Add(Me.lblImporteTexto)
        Me.Controls.Add(Me.lblMsgBDCxp)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.lblMsgBD)
        Me.Controls.Add(Me.btnLimpiar)
        Me.Controls.Add(Me.lblNomMes)
        Me.Controls.Add(Me.PBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_Compras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Registrar Compras"
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsIns.ResumeLayout(False)
        Me.cmnuFac.ResumeLayout(False)
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCdx2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsConsFolFis.ResumeLayout(False)
        Me.cmsConPedPen.ResumeLayout(False)
        CType(Me.picCalc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.fraPedimento.ResumeLayout(False)
        Me.fraPedimento.PerformLayout()
        Me.fraIva.ResumeLayout(False)
        Me.fraTabIva.ResumeLayout(False)
        Me.fraTabIva.PerformLayout()
        Me.fraTipCam.ResumeLayout(False)
        Me.fraTipCam.PerformLayout()
        Me.fraTipo.ResumeLayout(False)
        Me.fraOc.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.fraMon.ResumeLayout(False)
        Me.FraPenFac.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.fraPoliza.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.fraDesc.ResumeLayout(False)
        Me.fraDesc.PerformLayout()
        Me.fraTipFac.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCnt.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraDls.ResumeLayout(False)
        Me.fraPoliza2.ResumeLayout(False)
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
