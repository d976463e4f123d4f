Partial Public Class frmCom_ManModCom
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCom_ManModCom))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dtpFec = New System.Windows.Forms.DateTimePicker
        Me.dtpFei = New System.Windows.Forms.DateTimePicker
        Me.btnBorrar = New System.Windows.Forms.Button
        Me.txtCan = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtIns = New System.Windows.Forms.TextBox
        Me.cmnuIns = New System.Windows.Forms.ContextMenu
        Me.mnuConIns = New System.Windows.Forms.MenuItem
        Me.mnuAltIns = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuConAgr = New System.Windows.Forms.MenuItem
        Me.txtTipIns = New System.Windows.Forms.TextBox
        Me.lblIns = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.lblUni = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtUni = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.btnGrabar = New System.Windows.Forms.Button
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
        Me.txtIva = New System.Windows.Forms.TextBox
        Me.txtTabIva = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.cmnuIva = New System.Windows.Forms.ContextMenu
        Me.mnuConIva = New System.Windows.Forms.MenuItem
        Me.mnuAltIva = New System.Windows.Forms.MenuItem
        Me.txtFac = New ControlTextBoxString.clase_TextBoxString
        Me.cmnuCom = New System.Windows.Forms.ContextMenu
        Me.mnuConCom = New System.Windows.Forms.MenuItem
        Me.mnuConFacRes = New System.Windows.Forms.MenuItem
        Me.mnuConFacDet = New System.Windows.Forms.MenuItem
        Me.txtPrv = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.cmnuPrv = New System.Windows.Forms.ContextMenu
        Me.mncPrv = New System.Windows.Forms.MenuItem
        Me.mnuAltPrv = New System.Windows.Forms.MenuItem
        Me.txtPed = New ControlTextBoxString.clase_TextBoxString
        Me.txtAdu = New ControlTextBoxString.clase_TextBoxString
        Me.lblDom = New System.Windows.Forms.Label
        Me.lblCiu = New System.Windows.Forms.Label
        Me.grdCdx = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Insumo = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.Desc = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.Can = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.Unid = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.Unit = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.Ext = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.Iva = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.btnLimpiar = New System.Windows.Forms.Button
        Me.lblReg = New System.Windows.Forms.Label
        Me.lblNomMes = New System.Windows.Forms.Label
        Me.lblMsgBD = New System.Windows.Forms.Label
        Me.grdCdx2 = New System.Windows.Forms.DataGrid
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        Me.Cuenta = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.Descripcion = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.Concepto = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.Debe = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.Haber = New AlviLio.DataGridTextBoxColumnNoActiveCell
        Me.lblReg2 = New System.Windows.Forms.Label
        Me.lblHaber = New System.Windows.Forms.Label
        Me.lblDebe = New System.Windows.Forms.Label
        Me.txtTca = New System.Windows.Forms.TextBox
        Me.lblPol = New System.Windows.Forms.Label
        Me.lblExiTit = New System.Windows.Forms.Label
        Me.lblExi = New System.Windows.Forms.Label
        Me.txtDescuento = New System.Windows.Forms.TextBox
        Me.lblDls = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtDsc = New System.Windows.Forms.TextBox
        Me.chkDls = New System.Windows.Forms.CheckBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblZn = New System.Windows.Forms.Label
        Me.lblZon = New System.Windows.Forms.Label
        Me.lblDescZon = New System.Windows.Forms.Label
        Me.lblMsgBDCxp = New System.Windows.Forms.Label
        Me.txtDes = New ControlTextBoxString.clase_TextBoxString
        Me.btnDes = New System.Windows.Forms.Button
        Me.chkCre = New System.Windows.Forms.CheckBox
        Me.txtUuid = New System.Windows.Forms.TextBox
        Me.cmsConsFolFis = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarFolioFiscalUUIDCFDIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label28 = New System.Windows.Forms.Label
        Me.radE = New System.Windows.Forms.RadioButton
        Me.lblTotalTit = New System.Windows.Forms.Label
        Me.LblIvaTit = New System.Windows.Forms.Label
        Me.SubTotal = New System.Windows.Forms.Label
        Me.lblSub = New System.Windows.Forms.Label
        Me.lblRetIvaTit = New System.Windows.Forms.Label
        Me.lblRetIsrTit = New System.Windows.Forms.Label
        Me.lblMon = New System.Windows.Forms.Label
        Me.lblPorIva = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.cmbTipoFac = New System.Windows.Forms.ComboBox
        Me.lblBDCnt = New System.Windows.Forms.Label
        Me.lblBDCxp = New System.Windows.Forms.Label
        Me.txtIeps = New System.Windows.Forms.TextBox
        Me.lblIepsTit = New System.Windows.Forms.Label
        Me.txtRetIsr = New System.Windows.Forms.TextBox
        Me.txtRetIva = New System.Windows.Forms.TextBox
        Me.fra1 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.fraTipCam = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.fraIva = New System.Windows.Forms.GroupBox
        Me.fraTipo = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.fraTabIva = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.fraPedimento = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.fraMon = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.fra2 = New System.Windows.Forms.GroupBox
        Me.lblImporteTexto = New System.Windows.Forms.Label
        Me.fraPoliza = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.fraPoliza2 = New System.Windows.Forms.GroupBox
        Me.fraDesc = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.fraDls = New System.Windows.Forms.GroupBox
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTot = New System.Windows.Forms.Label
        Me.fraTipFac = New System.Windows.Forms.GroupBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ResumenToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.FacturasToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ConceptoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.panCnt = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PanCxp = New System.Windows.Forms.Panel
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCdx2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsConsFolFis.SuspendLayout()
        Me.fra1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.fraTipCam.SuspendLayout()
        Me.fraIva.SuspendLayout()
        Me.fraTipo.SuspendLayout()
        Me.fraTabIva.SuspendLayout()
        Me.fraPedimento.SuspendLayout()
        Me.fraMon.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.fra2.SuspendLayout()
        Me.fraPoliza.SuspendLayout()
        Me.fraPoliza2.SuspendLayout()
        Me.fraDesc.SuspendLayout()
        Me.fraDls.SuspendLayout()
        Me.fraTipFac.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCnt.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanCxp.SuspendLayout()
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
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'dtpFec
        '
        Me.dtpFec.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFec.Location = New System.Drawing.Point(240, 48)
        Me.dtpFec.Name = "dtpFec"
        Me.dtpFec.Size = New System.Drawing.Size(88, 20)
        Me.dtpFec.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.dtpFec, "Fecha de vigencia. ")
        '
        'dtpFei
        '
        Me.dtpFei.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFei.Location = New System.Drawing.Point(128, 24)
        Me.dtpFei.Name = "dtpFei"
        Me.dtpFei.Size = New System.Drawing.Size(88, 20)
        Me.dtpFei.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.dtpFei, "Fecha de importación.")
        '
        'btnBorrar
        '
        Me.btnBorrar.Image = CType(resources.GetObject("btnBorrar.Image"), System.Drawing.Image)
        Me.btnBorrar.Location = New System.Drawing.Point(8, 211)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(24, 24)
        Me.btnBorrar.TabIndex = 37
        Me.ToolTip1.SetToolTip(Me.btnBorrar, "Borrar el registro")
        '
        'txtCan
        '
        Me.txtCan.Location = New System.Drawing.Point(576, 24)
        Me.txtCan.MaxLength = 12
        Me.txtCan.Name = "txtCan"
        Me.txtCan.Size = New System.Drawing.Size(88, 20)
        Me.txtCan.TabIndex = 2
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
        Me.txtIns.ContextMenu = Me.cmnuIns
        Me.txtIns.Location = New System.Drawing.Point(24, 24)
        Me.txtIns.MaxLength = 5
        Me.txtIns.Name = "txtIns"
        Me.txtIns.Size = New System.Drawing.Size(40, 20)
        Me.txtIns.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtIns, "Clic derecho para consultar insumos")
        '
        'cmnuIns
        '
        Me.cmnuIns.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConIns, Me.mnuAltIns, Me.MenuItem1, Me.mnuConAgr})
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
        'txtTipIns
        '
        Me.txtTipIns.ContextMenu = Me.cmnuIns
        Me.txtTipIns.Location = New System.Drawing.Point(8, 24)
        Me.txtTipIns.MaxLength = 1
        Me.txtTipIns.Name = "txtTipIns"
        Me.txtTipIns.Size = New System.Drawing.Size(16, 20)
        Me.txtTipIns.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtTipIns, "Tipo de insumo. Clic derecho para consultar insumos")
        '
        'lblIns
        '
        Me.lblIns.ForeColor = System.Drawing.Color.DimGray
        Me.lblIns.Location = New System.Drawing.Point(64, 24)
        Me.lblIns.Name = "lblIns"
        Me.lblIns.Size = New System.Drawing.Size(424, 20)
        Me.lblIns.TabIndex = 2
        Me.lblIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblIns, "Descripción del insumo o básico")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(64, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(424, 16)
        Me.Label14.TabIndex = 94
        Me.Label14.Text = "Descripción del insumo"
        Me.ToolTip1.SetToolTip(Me.Label14, "Descripción del insumo o básico")
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(576, 8)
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
        Me.lblUni.Location = New System.Drawing.Point(664, 24)
        Me.lblUni.Name = "lblUni"
        Me.lblUni.Size = New System.Drawing.Size(80, 20)
        Me.lblUni.TabIndex = 3
        Me.lblUni.Text = "UNID"
        Me.lblUni.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblUni, "Unidad de análisis")
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(664, 8)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 16)
        Me.Label26.TabIndex = 96
        Me.Label26.Text = "Unidad"
        Me.ToolTip1.SetToolTip(Me.Label26, "Unidad de análisis")
        '
        'txtUni
        '
        Me.txtUni.Location = New System.Drawing.Point(744, 24)
        Me.txtUni.MaxLength = 12
        Me.txtUni.Name = "txtUni"
        Me.txtUni.Size = New System.Drawing.Size(88, 20)
        Me.txtUni.TabIndex = 3
        Me.txtUni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtUni, "Costo unitario")
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(744, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(88, 16)
        Me.Label27.TabIndex = 102
        Me.Label27.Text = "Unitario"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label27, "Volúmen requerido en la receta")
        '
        'btnGrabar
        '
        Me.btnGrabar.Image = CType(resources.GetObject("btnGrabar.Image"), System.Drawing.Image)
        Me.btnGrabar.Location = New System.Drawing.Point(888, 211)
        Me.btnGrabar.Name = "btnGrabar"
        Me.btnGrabar.Size = New System.Drawing.Size(24, 24)
        Me.btnGrabar.TabIndex = 94
        Me.ToolTip1.SetToolTip(Me.btnGrabar, "Grabar el registro")
        '
        'cmbTip
        '
        Me.cmbTip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTip.Items.AddRange(New Object() {"Compra", "Entrada"})
        Me.cmbTip.Location = New System.Drawing.Point(8, 24)
        Me.cmbTip.Name = "cmbTip"
        Me.cmbTip.Size = New System.Drawing.Size(88, 21)
        Me.cmbTip.TabIndex = 60
        Me.cmbTip.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmbTip, "Tipo de movimiento: Compra")
        '
        'lblPrv
        '
        Me.lblPrv.ForeColor = System.Drawing.Color.DimGray
        Me.lblPrv.Location = New System.Drawing.Point(136, 74)
        Me.lblPrv.Name = "lblPrv"
        Me.lblPrv.Size = New System.Drawing.Size(320, 20)
        Me.lblPrv.TabIndex = 19
        Me.lblPrv.Text = "PROVEEDOR"
        Me.lblPrv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblPrv, "Nombre del proveedor")
        '
        'txtAlm
        '
        Me.txtAlm.ContextMenu = Me.cmnuAlm
        Me.txtAlm.Location = New System.Drawing.Point(80, 16)
        Me.txtAlm.MaxLength = 3
        Me.txtAlm.Name = "txtAlm"
        Me.txtAlm.Size = New System.Drawing.Size(24, 20)
        Me.txtAlm.TabIndex = 0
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
        Me.lblAlm.ForeColor = System.Drawing.Color.DimGray
        Me.lblAlm.Location = New System.Drawing.Point(107, 16)
        Me.lblAlm.Name = "lblAlm"
        Me.lblAlm.Size = New System.Drawing.Size(224, 20)
        Me.lblAlm.TabIndex = 15
        Me.lblAlm.Text = "ALMACEN"
        Me.lblAlm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblAlm, "Nombre del almacen")
        '
        'chkIva
        '
        Me.chkIva.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkIva.Location = New System.Drawing.Point(8, 8)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.Size = New System.Drawing.Size(16, 32)
        Me.chkIva.TabIndex = 40
        Me.chkIva.TabStop = False
        Me.chkIva.Text = "S"
        Me.ToolTip1.SetToolTip(Me.chkIva, "Calcular el iva de acuerdo a la tabla asignada al insumo")
        '
        'radD
        '
        Me.radD.Location = New System.Drawing.Point(8, 28)
        Me.radD.Name = "radD"
        Me.radD.Size = New System.Drawing.Size(32, 16)
        Me.radD.TabIndex = 1
        Me.radD.Text = "D"
        Me.ToolTip1.SetToolTip(Me.radD, "Dólares")
        '
        'radP
        '
        Me.radP.Checked = True
        Me.radP.Location = New System.Drawing.Point(8, 11)
        Me.radP.Name = "radP"
        Me.radP.Size = New System.Drawing.Size(32, 16)
        Me.radP.TabIndex = 0
        Me.radP.TabStop = True
        Me.radP.Text = "P"
        Me.ToolTip1.SetToolTip(Me.radP, "Pesos")
        '
        'lblIva
        '
        Me.lblIva.ForeColor = System.Drawing.Color.DimGray
        Me.lblIva.Location = New System.Drawing.Point(24, 24)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(48, 20)
        Me.lblIva.TabIndex = 41
        Me.lblIva.Text = "16.00"
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Porcentaje de iva")
        '
        'txtIva
        '
        Me.txtIva.Location = New System.Drawing.Point(727, 423)
        Me.txtIva.MaxLength = 12
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(80, 20)
        Me.txtIva.TabIndex = 0
        Me.txtIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIva, "Iva")
        '
        'txtTabIva
        '
        Me.txtTabIva.ContextMenu = Me.cmnuIva
        Me.txtTabIva.Location = New System.Drawing.Point(8, 24)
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
        Me.txtFac.ContextMenu = Me.cmnuCom
        Me.txtFac.Location = New System.Drawing.Point(80, 48)
        Me.txtFac.MaxLength = 12
        Me.txtFac.Name = "txtFac"
        Me.txtFac.Size = New System.Drawing.Size(80, 20)
        Me.txtFac.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtFac, "Clic derecho para consultar facturas")
        '
        'cmnuCom
        '
        Me.cmnuCom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConCom})
        '
        'mnuConCom
        '
        Me.mnuConCom.Index = 0
        Me.mnuConCom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConFacRes, Me.mnuConFacDet})
        Me.mnuConCom.Text = "Consultar facturas"
        '
        'mnuConFacRes
        '
        Me.mnuConFacRes.Index = 0
        Me.mnuConFacRes.Text = "&Resúmen"
        '
        'mnuConFacDet
        '
        Me.mnuConFacDet.Index = 1
        Me.mnuConFacDet.Text = "&Detalle"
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
        Me.cmnuPrv.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mncPrv, Me.mnuAltPrv})
        '
        'mncPrv
        '
        Me.mncPrv.Index = 0
        Me.mncPrv.Text = "Consultar proveedores"
        '
        'mnuAltPrv
        '
        Me.mnuAltPrv.Index = 1
        Me.mnuAltPrv.Text = "&Alta de proveedores"
        '
        'txtPed
        '
        Me.txtPed.Location = New System.Drawing.Point(8, 24)
        Me.txtPed.MaxLength = 20
        Me.txtPed.Name = "txtPed"
        Me.txtPed.Size = New System.Drawing.Size(120, 20)
        Me.txtPed.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtPed, "Pedimento de importación")
        '
        'txtAdu
        '
        Me.txtAdu.Location = New System.Drawing.Point(216, 24)
        Me.txtAdu.MaxLength = 20
        Me.txtAdu.Name = "txtAdu"
        Me.txtAdu.Size = New System.Drawing.Size(144, 20)
        Me.txtAdu.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtAdu, "Aduana de importación")
        '
        'lblDom
        '
        Me.lblDom.ForeColor = System.Drawing.Color.DimGray
        Me.lblDom.Location = New System.Drawing.Point(136, 90)
        Me.lblDom.Name = "lblDom"
        Me.lblDom.Size = New System.Drawing.Size(320, 20)
        Me.lblDom.TabIndex = 61
        Me.lblDom.Text = "DOMICILIO"
        Me.lblDom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDom, "Domicilio")
        '
        'lblCiu
        '
        Me.lblCiu.ForeColor = System.Drawing.Color.DimGray
        Me.lblCiu.Location = New System.Drawing.Point(136, 106)
        Me.lblCiu.Name = "lblCiu"
        Me.lblCiu.Size = New System.Drawing.Size(320, 20)
        Me.lblCiu.TabIndex = 62
        Me.lblCiu.Text = "CIUDAD"
        Me.lblCiu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCiu, "Ciudad")
        '
        'grdCdx
        '
        Me.grdCdx.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(8, 25)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(888, 135)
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
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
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
        Me.Unid.HeaderText = "  Unidad"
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
        'btnLimpiar
        '
        Me.btnLimpiar.Image = CType(resources.GetObject("btnLimpiar.Image"), System.Drawing.Image)
        Me.btnLimpiar.Location = New System.Drawing.Point(888, 211)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(24, 24)
        Me.btnLimpiar.TabIndex = 97
        Me.ToolTip1.SetToolTip(Me.btnLimpiar, "Limpiar el registro")
        '
        'lblReg
        '
        Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReg.Location = New System.Drawing.Point(8, 415)
        Me.lblReg.Name = "lblReg"
        Me.lblReg.Size = New System.Drawing.Size(32, 16)
        Me.lblReg.TabIndex = 98
        Me.lblReg.Text = "1"
        Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblReg, "Número de registros")
        '
        'lblNomMes
        '
        Me.lblNomMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.Red
        Me.lblNomMes.Location = New System.Drawing.Point(392, 639)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(128, 24)
        Me.lblNomMes.TabIndex = 99
        Me.lblNomMes.Text = "Septiembre"
        Me.lblNomMes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblNomMes, "Mes de operación")
        '
        'lblMsgBD
        '
        Me.lblMsgBD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsgBD.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgBD.ForeColor = System.Drawing.Color.Red
        Me.lblMsgBD.Location = New System.Drawing.Point(549, 633)
        Me.lblMsgBD.Name = "lblMsgBD"
        Me.lblMsgBD.Size = New System.Drawing.Size(168, 30)
        Me.lblMsgBD.TabIndex = 115
        Me.lblMsgBD.Text = "Interfase a Contabilidad inactivada.  BDCnt_000999_2008 sin conexión."
        Me.ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad inactivada.")
        Me.lblMsgBD.Visible = False
        '
        'grdCdx2
        '
        Me.grdCdx2.AllowSorting = False
        Me.grdCdx2.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCdx2.CaptionBackColor = System.Drawing.Color.Orange
        Me.grdCdx2.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx2.CaptionText = "Aplicación   Contable"
        Me.grdCdx2.CaptionVisible = False
        Me.grdCdx2.DataMember = ""
        Me.grdCdx2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx2.Location = New System.Drawing.Point(8, 26)
        Me.grdCdx2.Name = "grdCdx2"
        Me.grdCdx2.ReadOnly = True
        Me.grdCdx2.Size = New System.Drawing.Size(888, 93)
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
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.MappingName = "tblCdx2"
        Me.DataGridTableStyle2.ReadOnly = True
        Me.DataGridTableStyle2.RowHeadersVisible = False
        '
        'Cuenta
        '
        Me.Cuenta.Format = ""
        Me.Cuenta.FormatInfo = Nothing
        Me.Cuenta.HeaderText = "Cuenta"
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
        Me.Descripcion.Width = 225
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
        Me.lblReg2.ForeColor = System.Drawing.Color.DimGray
        Me.lblReg2.Location = New System.Drawing.Point(8, 8)
        Me.lblReg2.Name = "lblReg2"
        Me.lblReg2.Size = New System.Drawing.Size(32, 16)
        Me.lblReg2.TabIndex = 38
        Me.lblReg2.Text = "1"
        Me.lblReg2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblReg2, "Número de movimientos")
        '
        'lblHaber
        '
        Me.lblHaber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHaber.ForeColor = System.Drawing.Color.DimGray
        Me.lblHaber.Location = New System.Drawing.Point(152, 8)
        Me.lblHaber.Name = "lblHaber"
        Me.lblHaber.Size = New System.Drawing.Size(104, 16)
        Me.lblHaber.TabIndex = 1
        Me.lblHaber.Text = "1.00"
        Me.lblHaber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblHaber, "Total haber")
        '
        'lblDebe
        '
        Me.lblDebe.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDebe.ForeColor = System.Drawing.Color.DimGray
        Me.lblDebe.Location = New System.Drawing.Point(47, 8)
        Me.lblDebe.Name = "lblDebe"
        Me.lblDebe.Size = New System.Drawing.Size(104, 16)
        Me.lblDebe.TabIndex = 0
        Me.lblDebe.Text = "1.00"
        Me.lblDebe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblDebe, "Total debe")
        '
        'txtTca
        '
        Me.txtTca.Location = New System.Drawing.Point(8, 24)
        Me.txtTca.MaxLength = 10
        Me.txtTca.Name = "txtTca"
        Me.txtTca.Size = New System.Drawing.Size(72, 20)
        Me.txtTca.TabIndex = 70
        Me.txtTca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTca, "Tipo de cambio")
        '
        'lblPol
        '
        Me.lblPol.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPol.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPol.Location = New System.Drawing.Point(143, 639)
        Me.lblPol.Name = "lblPol"
        Me.lblPol.Size = New System.Drawing.Size(120, 24)
        Me.lblPol.TabIndex = 119
        Me.lblPol.Text = "PC05000035"
        Me.lblPol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblPol, "Póliza")
        '
        'lblExiTit
        '
        Me.lblExiTit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblExiTit.Location = New System.Drawing.Point(488, 8)
        Me.lblExiTit.Name = "lblExiTit"
        Me.lblExiTit.Size = New System.Drawing.Size(88, 16)
        Me.lblExiTit.TabIndex = 112
        Me.lblExiTit.Text = "Existencia"
        Me.lblExiTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblExiTit, "Existencia actual")
        '
        'lblExi
        '
        Me.lblExi.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExi.ForeColor = System.Drawing.Color.DimGray
        Me.lblExi.Location = New System.Drawing.Point(488, 24)
        Me.lblExi.Name = "lblExi"
        Me.lblExi.Size = New System.Drawing.Size(88, 20)
        Me.lblExi.TabIndex = 111
        Me.lblExi.Text = "1.00"
        Me.lblExi.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblExi, "Existencia actual Almacen 001")
        '
        'txtDescuento
        '
        Me.txtDescuento.Location = New System.Drawing.Point(72, 8)
        Me.txtDescuento.MaxLength = 12
        Me.txtDescuento.Name = "txtDescuento"
        Me.txtDescuento.Size = New System.Drawing.Size(80, 20)
        Me.txtDescuento.TabIndex = 120
        Me.txtDescuento.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDescuento, "Descuento total")
        '
        'lblDls
        '
        Me.lblDls.ForeColor = System.Drawing.Color.Green
        Me.lblDls.Location = New System.Drawing.Point(8, 6)
        Me.lblDls.Name = "lblDls"
        Me.lblDls.Size = New System.Drawing.Size(104, 16)
        Me.lblDls.TabIndex = 118
        Me.lblDls.Text = "1.00"
        Me.lblDls.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblDls, "Subtotal Dólares")
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(56, 108)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 136
        Me.PictureBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox2, "Descontar porcentaje de descuento del precio unitario")
        '
        'Label21
        '
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(8, 108)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(40, 16)
        Me.Label21.TabIndex = 135
        Me.Label21.Text = "Desc%"
        Me.ToolTip1.SetToolTip(Me.Label21, "Porcentaje de descuento")
        '
        'txtDsc
        '
        Me.txtDsc.Location = New System.Drawing.Point(80, 104)
        Me.txtDsc.MaxLength = 5
        Me.txtDsc.Name = "txtDsc"
        Me.txtDsc.Size = New System.Drawing.Size(40, 20)
        Me.txtDsc.TabIndex = 134
        Me.txtDsc.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtDsc, "Porcentaje de descuento")
        '
        'chkDls
        '
        Me.chkDls.Location = New System.Drawing.Point(26, 8)
        Me.chkDls.Name = "chkDls"
        Me.chkDls.Size = New System.Drawing.Size(16, 16)
        Me.chkDls.TabIndex = 125
        Me.ToolTip1.SetToolTip(Me.chkDls, "Multiplicar unitario por tipo de cambio")
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 132
        Me.PictureBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox3, "Multiplicar unitario por tipo de cambio")
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Image = CType(resources.GetObject("Label13.Image"), System.Drawing.Image)
        Me.Label13.Location = New System.Drawing.Point(344, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(160, 40)
        Me.Label13.TabIndex = 138
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.Label13, "Modificar")
        '
        'lblZn
        '
        Me.lblZn.ForeColor = System.Drawing.Color.Blue
        Me.lblZn.Location = New System.Drawing.Point(568, 16)
        Me.lblZn.Name = "lblZn"
        Me.lblZn.Size = New System.Drawing.Size(40, 20)
        Me.lblZn.TabIndex = 141
        Me.lblZn.Text = "Zona"
        Me.lblZn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblZn, "Zona")
        '
        'lblZon
        '
        Me.lblZon.ForeColor = System.Drawing.Color.Blue
        Me.lblZon.Location = New System.Drawing.Point(608, 16)
        Me.lblZon.Name = "lblZon"
        Me.lblZon.Size = New System.Drawing.Size(32, 20)
        Me.lblZon.TabIndex = 140
        Me.lblZon.Text = "001"
        Me.lblZon.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblZon, "Nombre del almacen")
        '
        'lblDescZon
        '
        Me.lblDescZon.ForeColor = System.Drawing.Color.Blue
        Me.lblDescZon.Location = New System.Drawing.Point(640, 16)
        Me.lblDescZon.Name = "lblDescZon"
        Me.lblDescZon.Size = New System.Drawing.Size(248, 20)
        Me.lblDescZon.TabIndex = 139
        Me.lblDescZon.Text = "ZONA"
        Me.lblDescZon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDescZon, "Nombre del almacen")
        '
        'lblMsgBDCxp
        '
        Me.lblMsgBDCxp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsgBDCxp.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgBDCxp.ForeColor = System.Drawing.Color.Red
        Me.lblMsgBDCxp.Location = New System.Drawing.Point(392, 607)
        Me.lblMsgBDCxp.Name = "lblMsgBDCxp"
        Me.lblMsgBDCxp.Size = New System.Drawing.Size(17, 23)
        Me.lblMsgBDCxp.TabIndex = 126
        Me.lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar inactivada.  BDCxp_000999_2008 sin conexión."
        Me.ToolTip1.SetToolTip(Me.lblMsgBDCxp, "Interfase a Contabilidad inactivada.")
        Me.lblMsgBDCxp.Visible = False
        '
        'txtDes
        '
        Me.txtDes.Location = New System.Drawing.Point(8, 452)
        Me.txtDes.MaxLength = 150
        Me.txtDes.Name = "txtDes"
        Me.txtDes.Size = New System.Drawing.Size(312, 20)
        Me.txtDes.TabIndex = 128
        Me.ToolTip1.SetToolTip(Me.txtDes, "Concepto de la aplicación contable")
        Me.txtDes.Visible = False
        '
        'btnDes
        '
        Me.btnDes.Image = CType(resources.GetObject("btnDes.Image"), System.Drawing.Image)
        Me.btnDes.Location = New System.Drawing.Point(296, 423)
        Me.btnDes.Name = "btnDes"
        Me.btnDes.Size = New System.Drawing.Size(24, 24)
        Me.btnDes.TabIndex = 129
        Me.ToolTip1.SetToolTip(Me.btnDes, "Modificar concepto de la aplicación contable")
        Me.btnDes.Visible = False
        '
        'chkCre
        '
        Me.chkCre.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCre.Location = New System.Drawing.Point(8, 9)
        Me.chkCre.Name = "chkCre"
        Me.chkCre.Size = New System.Drawing.Size(32, 16)
        Me.chkCre.TabIndex = 40
        Me.chkCre.TabStop = False
        Me.chkCre.Text = "C"
        Me.ToolTip1.SetToolTip(Me.chkCre, "Crédito. Registrar compra en Cuentas por Pagar")
        '
        'txtUuid
        '
        Me.txtUuid.ContextMenuStrip = Me.cmsConsFolFis
        Me.txtUuid.Location = New System.Drawing.Point(46, 430)
        Me.txtUuid.MaxLength = 36
        Me.txtUuid.Name = "txtUuid"
        Me.txtUuid.Size = New System.Drawing.Size(232, 20)
        Me.txtUuid.TabIndex = 140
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
        Me.Label28.Location = New System.Drawing.Point(46, 414)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(232, 16)
        Me.Label28.TabIndex = 141
        Me.Label28.Text = "Folio Fiscal  UUID_CFDI"
        Me.ToolTip1.SetToolTip(Me.Label28, "Folio Fiscal UUID_CFDI")
        '
        'radE
        '
        Me.radE.Location = New System.Drawing.Point(8, 45)
        Me.radE.Name = "radE"
        Me.radE.Size = New System.Drawing.Size(32, 16)
        Me.radE.TabIndex = 3
        Me.radE.Text = "E"
        Me.ToolTip1.SetToolTip(Me.radE, "Euros")
        '
        'lblTotalTit
        '
        Me.lblTotalTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalTit.Location = New System.Drawing.Point(807, 407)
        Me.lblTotalTit.Name = "lblTotalTit"
        Me.lblTotalTit.Size = New System.Drawing.Size(80, 16)
        Me.lblTotalTit.TabIndex = 177
        Me.lblTotalTit.Text = "Total"
        Me.lblTotalTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblTotalTit, "Total")
        '
        'LblIvaTit
        '
        Me.LblIvaTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblIvaTit.Location = New System.Drawing.Point(727, 407)
        Me.LblIvaTit.Name = "LblIvaTit"
        Me.LblIvaTit.Size = New System.Drawing.Size(80, 16)
        Me.LblIvaTit.TabIndex = 176
        Me.LblIvaTit.Text = "Iva"
        Me.LblIvaTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.LblIvaTit, "Iva")
        '
        'SubTotal
        '
        Me.SubTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SubTotal.Location = New System.Drawing.Point(647, 407)
        Me.SubTotal.Name = "SubTotal"
        Me.SubTotal.Size = New System.Drawing.Size(80, 16)
        Me.SubTotal.TabIndex = 175
        Me.SubTotal.Text = "SubTotal"
        Me.SubTotal.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.SubTotal, "SubTotal")
        '
        'lblSub
        '
        Me.lblSub.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSub.ForeColor = System.Drawing.Color.DimGray
        Me.lblSub.Location = New System.Drawing.Point(647, 423)
        Me.lblSub.Name = "lblSub"
        Me.lblSub.Size = New System.Drawing.Size(80, 20)
        Me.lblSub.TabIndex = 173
        Me.lblSub.Text = "1.00"
        Me.lblSub.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblSub, "Subtotal")
        '
        'lblRetIvaTit
        '
        Me.lblRetIvaTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetIvaTit.Location = New System.Drawing.Point(486, 407)
        Me.lblRetIvaTit.Name = "lblRetIvaTit"
        Me.lblRetIvaTit.Size = New System.Drawing.Size(80, 16)
        Me.lblRetIvaTit.TabIndex = 181
        Me.lblRetIvaTit.Text = "Retención  IVA"
        Me.lblRetIvaTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblRetIvaTit, "Retención  IVA")
        '
        'lblRetIsrTit
        '
        Me.lblRetIsrTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRetIsrTit.Location = New System.Drawing.Point(406, 407)
        Me.lblRetIsrTit.Name = "lblRetIsrTit"
        Me.lblRetIsrTit.Size = New System.Drawing.Size(80, 16)
        Me.lblRetIsrTit.TabIndex = 179
        Me.lblRetIsrTit.Text = "Retención ISR"
        Me.lblRetIsrTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblRetIsrTit, "Retención ISR")
        '
        'lblMon
        '
        Me.lblMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMon.Location = New System.Drawing.Point(352, 407)
        Me.lblMon.Name = "lblMon"
        Me.lblMon.Size = New System.Drawing.Size(48, 16)
        Me.lblMon.TabIndex = 182
        Me.lblMon.Text = "Pesos"
        Me.lblMon.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblMon, "Moneda")
        Me.lblMon.Visible = False
        '
        'lblPorIva
        '
        Me.lblPorIva.ForeColor = System.Drawing.Color.DimGray
        Me.lblPorIva.Location = New System.Drawing.Point(362, 425)
        Me.lblPorIva.Name = "lblPorIva"
        Me.lblPorIva.Size = New System.Drawing.Size(38, 16)
        Me.lblPorIva.TabIndex = 183
        Me.lblPorIva.Text = "16.00"
        Me.lblPorIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPorIva, "Porcentaje de iva")
        Me.lblPorIva.Visible = False
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(8, 8)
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
        Me.cmbTipoFac.Location = New System.Drawing.Point(8, 24)
        Me.cmbTipoFac.Name = "cmbTipoFac"
        Me.cmbTipoFac.Size = New System.Drawing.Size(104, 21)
        Me.cmbTipoFac.TabIndex = 0
        Me.cmbTipoFac.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmbTipoFac, "Tipo de documento")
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
        'lblBDCxp
        '
        Me.lblBDCxp.Location = New System.Drawing.Point(1, 3)
        Me.lblBDCxp.Name = "lblBDCxp"
        Me.lblBDCxp.Size = New System.Drawing.Size(46, 16)
        Me.lblBDCxp.TabIndex = 45
        Me.lblBDCxp.Text = "BDCxp"
        Me.lblBDCxp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblBDCxp, "Base de datos de cuentas por pagar")
        '
        'txtIeps
        '
        Me.txtIeps.Location = New System.Drawing.Point(567, 423)
        Me.txtIeps.MaxLength = 12
        Me.txtIeps.Name = "txtIeps"
        Me.txtIeps.Size = New System.Drawing.Size(80, 20)
        Me.txtIeps.TabIndex = 196
        Me.txtIeps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIeps, "Ieps")
        '
        'lblIepsTit
        '
        Me.lblIepsTit.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIepsTit.Location = New System.Drawing.Point(568, 407)
        Me.lblIepsTit.Name = "lblIepsTit"
        Me.lblIepsTit.Size = New System.Drawing.Size(80, 16)
        Me.lblIepsTit.TabIndex = 197
        Me.lblIepsTit.Text = "Ieps"
        Me.lblIepsTit.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.lblIepsTit, "Ieps")
        '
        'txtRetIsr
        '
        Me.txtRetIsr.Location = New System.Drawing.Point(406, 423)
        Me.txtRetIsr.MaxLength = 12
        Me.txtRetIsr.Name = "txtRetIsr"
        Me.txtRetIsr.Size = New System.Drawing.Size(80, 20)
        Me.txtRetIsr.TabIndex = 198
        Me.txtRetIsr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRetIsr, "Retención ISR")
        '
        'txtRetIva
        '
        Me.txtRetIva.Location = New System.Drawing.Point(487, 423)
        Me.txtRetIva.MaxLength = 12
        Me.txtRetIva.Name = "txtRetIva"
        Me.txtRetIva.Size = New System.Drawing.Size(80, 20)
        Me.txtRetIva.TabIndex = 199
        Me.txtRetIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRetIva, "Retención  IVA")
        '
        'fra1
        '
        Me.fra1.Controls.Add(Me.GroupBox7)
        Me.fra1.Controls.Add(Me.lblZn)
        Me.fra1.Controls.Add(Me.lblZon)
        Me.fra1.Controls.Add(Me.lblDescZon)
        Me.fra1.Controls.Add(Me.Label13)
        Me.fra1.Controls.Add(Me.GroupBox5)
        Me.fra1.Controls.Add(Me.PictureBox2)
        Me.fra1.Controls.Add(Me.Label21)
        Me.fra1.Controls.Add(Me.txtDsc)
        Me.fra1.Controls.Add(Me.fraTipCam)
        Me.fra1.Controls.Add(Me.fraIva)
        Me.fra1.Controls.Add(Me.fraTipo)
        Me.fra1.Controls.Add(Me.fraTabIva)
        Me.fra1.Controls.Add(Me.fraPedimento)
        Me.fra1.Controls.Add(Me.Label1)
        Me.fra1.Controls.Add(Me.txtAlm)
        Me.fra1.Controls.Add(Me.lblAlm)
        Me.fra1.Controls.Add(Me.fraMon)
        Me.fra1.Controls.Add(Me.Label2)
        Me.fra1.Controls.Add(Me.txtFac)
        Me.fra1.Controls.Add(Me.Label16)
        Me.fra1.Controls.Add(Me.dtpFec)
        Me.fra1.Controls.Add(Me.Label4)
        Me.fra1.Controls.Add(Me.txtPrv)
        Me.fra1.Controls.Add(Me.lblPrv)
        Me.fra1.Controls.Add(Me.lblDom)
        Me.fra1.Controls.Add(Me.lblCiu)
        Me.fra1.Controls.Add(Me.Label18)
        Me.fra1.Location = New System.Drawing.Point(8, 47)
        Me.fra1.Name = "fra1"
        Me.fra1.Size = New System.Drawing.Size(904, 136)
        Me.fra1.TabIndex = 0
        Me.fra1.TabStop = False
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.chkCre)
        Me.GroupBox7.Location = New System.Drawing.Point(472, 64)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(48, 32)
        Me.GroupBox7.TabIndex = 142
        Me.GroupBox7.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkDls)
        Me.GroupBox5.Controls.Add(Me.PictureBox3)
        Me.GroupBox5.Location = New System.Drawing.Point(472, 96)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(48, 32)
        Me.GroupBox5.TabIndex = 137
        Me.GroupBox5.TabStop = False
        '
        'fraTipCam
        '
        Me.fraTipCam.Controls.Add(Me.Label7)
        Me.fraTipCam.Controls.Add(Me.txtTca)
        Me.fraTipCam.Location = New System.Drawing.Point(696, 32)
        Me.fraTipCam.Name = "fraTipCam"
        Me.fraTipCam.Size = New System.Drawing.Size(88, 48)
        Me.fraTipCam.TabIndex = 69
        Me.fraTipCam.TabStop = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Tipo cambio"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'fraIva
        '
        Me.fraIva.Controls.Add(Me.chkIva)
        Me.fraIva.Location = New System.Drawing.Point(568, 32)
        Me.fraIva.Name = "fraIva"
        Me.fraIva.Size = New System.Drawing.Size(32, 48)
        Me.fraIva.TabIndex = 68
        Me.fraIva.TabStop = False
        '
        'fraTipo
        '
        Me.fraTipo.Controls.Add(Me.Label6)
        Me.fraTipo.Controls.Add(Me.cmbTip)
        Me.fraTipo.Location = New System.Drawing.Point(784, 32)
        Me.fraTipo.Name = "fraTipo"
        Me.fraTipo.Size = New System.Drawing.Size(104, 48)
        Me.fraTipo.TabIndex = 67
        Me.fraTipo.TabStop = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 16)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "Tipo"
        '
        'fraTabIva
        '
        Me.fraTabIva.Controls.Add(Me.txtTabIva)
        Me.fraTabIva.Controls.Add(Me.Label8)
        Me.fraTabIva.Controls.Add(Me.lblIva)
        Me.fraTabIva.Controls.Add(Me.Label15)
        Me.fraTabIva.Location = New System.Drawing.Point(600, 32)
        Me.fraTabIva.Name = "fraTabIva"
        Me.fraTabIva.Size = New System.Drawing.Size(96, 48)
        Me.fraTabIva.TabIndex = 66
        Me.fraTabIva.TabStop = False
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(8, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Tabla de iva"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(72, 24)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(16, 20)
        Me.Label15.TabIndex = 42
        Me.Label15.Text = "%"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fraPedimento
        '
        Me.fraPedimento.Controls.Add(Me.Label10)
        Me.fraPedimento.Controls.Add(Me.txtPed)
        Me.fraPedimento.Controls.Add(Me.Label3)
        Me.fraPedimento.Controls.Add(Me.dtpFei)
        Me.fraPedimento.Controls.Add(Me.Label12)
        Me.fraPedimento.Controls.Add(Me.txtAdu)
        Me.fraPedimento.Location = New System.Drawing.Point(520, 80)
        Me.fraPedimento.Name = "fraPedimento"
        Me.fraPedimento.Size = New System.Drawing.Size(368, 48)
        Me.fraPedimento.TabIndex = 65
        Me.fraPedimento.TabStop = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 16)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Pedimento"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(128, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Fecha"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(216, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(144, 16)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "Aduana"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Almacen"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fraMon
        '
        Me.fraMon.Controls.Add(Me.radE)
        Me.fraMon.Controls.Add(Me.radD)
        Me.fraMon.Controls.Add(Me.radP)
        Me.fraMon.Location = New System.Drawing.Point(520, 16)
        Me.fraMon.Name = "fraMon"
        Me.fraMon.Size = New System.Drawing.Size(48, 64)
        Me.fraMon.TabIndex = 5
        Me.fraMon.TabStop = False
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Factura"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(200, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(40, 20)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "Fecha"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(8, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 20)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Proveedor"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.Location = New System.Drawing.Point(128, 72)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(336, 56)
        Me.Label18.TabIndex = 63
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.grdCdx)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 235)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(904, 166)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(11, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Documentos"
        '
        'fra2
        '
        Me.fra2.Controls.Add(Me.txtUni)
        Me.fra2.Controls.Add(Me.Label27)
        Me.fra2.Controls.Add(Me.txtCan)
        Me.fra2.Controls.Add(Me.Label9)
        Me.fra2.Controls.Add(Me.txtIns)
        Me.fra2.Controls.Add(Me.txtTipIns)
        Me.fra2.Controls.Add(Me.lblIns)
        Me.fra2.Controls.Add(Me.Label14)
        Me.fra2.Controls.Add(Me.Label17)
        Me.fra2.Controls.Add(Me.lblUni)
        Me.fra2.Controls.Add(Me.Label26)
        Me.fra2.Controls.Add(Me.lblExiTit)
        Me.fra2.Controls.Add(Me.lblExi)
        Me.fra2.Location = New System.Drawing.Point(40, 187)
        Me.fra2.Name = "fra2"
        Me.fra2.Size = New System.Drawing.Size(840, 48)
        Me.fra2.TabIndex = 1
        Me.fra2.TabStop = False
        '
        'lblImporteTexto
        '
        Me.lblImporteTexto.Location = New System.Drawing.Point(368, 448)
        Me.lblImporteTexto.Name = "lblImporteTexto"
        Me.lblImporteTexto.Size = New System.Drawing.Size(544, 26)
        Me.lblImporteTexto.TabIndex = 101
        Me.lblImporteTexto.Text = "CIEN PESOS 00/100 MN"
        '
        'fraPoliza
        '
        Me.fraPoliza.Controls.Add(Me.Label11)
        Me.fraPoliza.Controls.Add(Me.grdCdx2)
        Me.fraPoliza.Location = New System.Drawing.Point(8, 471)
        Me.fraPoliza.Name = "fraPoliza"
        Me.fraPoliza.Size = New System.Drawing.Size(904, 125)
        Me.fraPoliza.TabIndex = 102
        Me.fraPoliza.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Aplicación contable"
        '
        'fraPoliza2
        '
        Me.fraPoliza2.Controls.Add(Me.lblReg2)
        Me.fraPoliza2.Controls.Add(Me.lblHaber)
        Me.fraPoliza2.Controls.Add(Me.lblDebe)
        Me.fraPoliza2.Location = New System.Drawing.Point(632, 595)
        Me.fraPoliza2.Name = "fraPoliza2"
        Me.fraPoliza2.Size = New System.Drawing.Size(280, 32)
        Me.fraPoliza2.TabIndex = 117
        Me.fraPoliza2.TabStop = False
        '
        'fraDesc
        '
        Me.fraDesc.Controls.Add(Me.Label22)
        Me.fraDesc.Controls.Add(Me.txtDescuento)
        Me.fraDesc.Location = New System.Drawing.Point(8, 595)
        Me.fraDesc.Name = "fraDesc"
        Me.fraDesc.Size = New System.Drawing.Size(160, 32)
        Me.fraDesc.TabIndex = 122
        Me.fraDesc.TabStop = False
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(8, 12)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(64, 16)
        Me.Label22.TabIndex = 121
        Me.Label22.Text = "Descuento"
        '
        'fraDls
        '
        Me.fraDls.Controls.Add(Me.lblDls)
        Me.fraDls.Location = New System.Drawing.Point(512, 597)
        Me.fraDls.Name = "fraDls"
        Me.fraDls.Size = New System.Drawing.Size(120, 32)
        Me.fraDls.TabIndex = 123
        Me.fraDls.TabStop = False
        '
        'lblTot
        '
        Me.lblTot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTot.ForeColor = System.Drawing.Color.DimGray
        Me.lblTot.Location = New System.Drawing.Point(807, 423)
        Me.lblTot.Name = "lblTot"
        Me.lblTot.Size = New System.Drawing.Size(80, 20)
        Me.lblTot.TabIndex = 174
        Me.lblTot.Text = "1.00"
        Me.lblTot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fraTipFac
        '
        Me.fraTipFac.Controls.Add(Me.Label29)
        Me.fraTipFac.Controls.Add(Me.cmbTipoFac)
        Me.fraTipFac.Location = New System.Drawing.Point(266, 595)
        Me.fraTipFac.Name = "fraTipFac"
        Me.fraTipFac.Size = New System.Drawing.Size(120, 48)
        Me.fraTipFac.TabIndex = 184
        Me.fraTipFac.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.ImprimirToolStripButton, Me.ToolStripSeparator4, Me.ResumenToolStripButton, Me.FacturasToolStripButton1, Me.ConceptoToolStripButton, Me.ToolStripSeparator5})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(918, 44)
        Me.ToolStrip1.TabIndex = 187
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
        'ResumenToolStripButton
        '
        Me.ResumenToolStripButton.Image = CType(resources.GetObject("ResumenToolStripButton.Image"), System.Drawing.Image)
        Me.ResumenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ResumenToolStripButton.Name = "ResumenToolStripButton"
        Me.ResumenToolStripButton.Size = New System.Drawing.Size(60, 41)
        Me.ResumenToolStripButton.Text = "&Resumen"
        Me.ResumenToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ResumenToolStripButton.ToolTipText = "Consultar compras resúmen"
        '
        'FacturasToolStripButton1
        '
        Me.FacturasToolStripButton1.Image = CType(resources.GetObject("FacturasToolStripButton1.Image"), System.Drawing.Image)
        Me.FacturasToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.FacturasToolStripButton1.Name = "FacturasToolStripButton1"
        Me.FacturasToolStripButton1.Size = New System.Drawing.Size(55, 41)
        Me.FacturasToolStripButton1.Text = "Facturas"
        Me.FacturasToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.FacturasToolStripButton1.ToolTipText = "Consultar factura de compra"
        '
        'ConceptoToolStripButton
        '
        Me.ConceptoToolStripButton.Image = CType(resources.GetObject("ConceptoToolStripButton.Image"), System.Drawing.Image)
        Me.ConceptoToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ConceptoToolStripButton.Name = "ConceptoToolStripButton"
        Me.ConceptoToolStripButton.Size = New System.Drawing.Size(63, 41)
        Me.ConceptoToolStripButton.Text = "&Concepto"
        Me.ConceptoToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ConceptoToolStripButton.ToolTipText = "Modificar concepto original de la aplicación contable"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 44)
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(8, 641)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 193
        Me.PicLogo.TabStop = False
        '
        'panCnt
        '
        Me.panCnt.Controls.Add(Me.lblBDCnt)
        Me.panCnt.Controls.Add(Me.PictureBox1)
        Me.panCnt.Location = New System.Drawing.Point(864, 627)
        Me.panCnt.Name = "panCnt"
        Me.panCnt.Size = New System.Drawing.Size(48, 45)
        Me.panCnt.TabIndex = 194
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 44
        Me.PictureBox1.TabStop = False
        '
        'PanCxp
        '
        Me.PanCxp.Controls.Add(Me.lblBDCxp)
        Me.PanCxp.Controls.Add(Me.PictureBox4)
        Me.PanCxp.Location = New System.Drawing.Point(812, 627)
        Me.PanCxp.Name = "PanCxp"
        Me.PanCxp.Size = New System.Drawing.Size(48, 45)
        Me.PanCxp.TabIndex = 195
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(12, 19)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 44
        Me.PictureBox4.TabStop = False
        '
        'frmCom_ManModCom
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(918, 672)
        Me.Controls.Add(Me.txtRetIva)
        Me.Controls.Add(Me.txtRetIsr)
        Me.Controls.Add(Me.lblIepsTit)
        Me.Controls.Add(Me.txtIeps)
        Me.Controls.Add(Me.panCnt)
        Me.Controls.Add(Me.PanCxp)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.fraTipFac)
        Me.Controls.Add(Me.lblMon)
        Me.Controls.Add(Me.lblPorIva)
        Me.Controls.Add(Me.lblRetIvaTit)
        Me.Controls.Add(Me.lblRetIsrTit)
        Me.Controls.Add(Me.lblTotalTit)
        Me.Controls.Add(Me.lblTot)
        Me.Controls.Add(Me.LblIvaTit)
        Me.Controls.Add(Me.SubTotal)
        Me.Controls.Add(Me.lblSub)
        Me.Controls.Add(Me.btnDes)
        Me.Controls.Add(Me.txtUuid)
        Me.Controls.Add(Me.txtIva)
        Me.Controls.Add(Me.txtDes)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.lblMsgBDCxp)
        Me.Controls.Add(Me.btnGrabar)
        Me.Controls.Add(Me.fraDls)
        Me.Controls.Add(Me.fraDesc)
        Me.Controls.Add(Me.lblPol)
        Me.Controls.Add(Me.fraPoliza2)
        Me.Controls.Add(Me.lblMsgBD)
        Me.Controls.Add(Me.fraPoliza)
        Me.Controls.Add(Me.lblNomMes)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.lblImporteTexto)
        Me.Controls.Add(Me.fra2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.fra1)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.btnLimpiar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ManModCom"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Modificar Compras"
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCdx2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsConsFolFis.ResumeLayout(False)
        Me.fra1.ResumeLayout(False)
        Me.fra1.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.fraTipCam.ResumeLayout(False)
        Me.fraTipCam.PerformLayout()
        Me.fraIva.ResumeLayout(False)
        Me.fraTipo.ResumeLayout(False)
        Me.fraTabIva.ResumeLayout(False)
        Me.fraTabIva.PerformLayout()
        Me.fraPedimento.ResumeLayout(False)
        Me.fraPedimento.PerformLayout()
        Me.fraMon.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.fra2.ResumeLayout(False)
        Me.fra2.PerformLayout()
        Me.fraPoliza.ResumeLayout(False)
        Me.fraPoliza.PerformLayout()
        Me.fraPoliza2.ResumeLayout(False)
        Me.fraDesc.ResumeLayout(False)
        Me.fraDesc.PerformLayout()
        Me.fraDls.ResumeLayout(False)
        Me.fraTipFac.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCnt.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanCxp.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
