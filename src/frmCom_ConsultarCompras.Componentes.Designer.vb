Partial Public Class frmCom_ConsultarCompras
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCom_ConsultarCompras))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtNombre = New System.Windows.Forms.TextBox()
        Me.dtpFechaIni = New System.Windows.Forms.DateTimePicker()
        Me.dtpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.rad2 = New System.Windows.Forms.RadioButton()
        Me.rad1 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkRes = New System.Windows.Forms.CheckBox()
        Me.txtGpo = New System.Windows.Forms.TextBox()
        Me.cmnuConGpo = New System.Windows.Forms.ContextMenu()
        Me.cmnuGpo = New System.Windows.Forms.MenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.rad12 = New System.Windows.Forms.RadioButton()
        Me.rad11 = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rad13 = New System.Windows.Forms.RadioButton()
        Me.txtSel = New System.Windows.Forms.TextBox()
        Me.cmnuSel = New System.Windows.Forms.ContextMenu()
        Me.mnuConSel = New System.Windows.Forms.MenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbTip = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.fraUpc = New System.Windows.Forms.GroupBox()
        Me.chkUpc = New System.Windows.Forms.CheckBox()
        Me.PBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtAlo = New System.Windows.Forms.TextBox()
        Me.cmnuConAlm = New System.Windows.Forms.ContextMenu()
        Me.mnuConAlm = New System.Windows.Forms.MenuItem()
        Me.lblNomMes = New System.Windows.Forms.Label()
        Me.chkAlm = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtIns = New System.Windows.Forms.TextBox()
        Me.cmnuIns = New System.Windows.Forms.ContextMenu()
        Me.mnuIns = New System.Windows.Forms.MenuItem()
        Me.txtTip = New System.Windows.Forms.TextBox()
        Me.cmbCc = New System.Windows.Forms.ComboBox()
        Me.lblNumFac = New System.Windows.Forms.Label()
        Me.grdCdx2 = New System.Windows.Forms.DataGrid()
        Me.chkIva = New System.Windows.Forms.CheckBox()
        Me.chkClaFec = New System.Windows.Forms.CheckBox()
        Me.chkDet = New System.Windows.Forms.CheckBox()
        Me.chkSinMov = New System.Windows.Forms.CheckBox()
        Me.chkImpuestos = New System.Windows.Forms.CheckBox()
        Me.fraNombre = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.grdCdx = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.Fecha = New DataGridTextBoxColumnNoActiveCell()
        Me.Factura = New DataGridTextBoxColumnNoActiveCell()
        Me.Nume = New DataGridTextBoxColumnNoActiveCell()
        Me.Nomb = New DataGridTextBoxColumnNoActiveCell()
        Me.SubTotal = New DataGridTextBoxColumnNoActiveCell()
        Me.Iva = New DataGridTextBoxColumnNoActiveCell()
        Me.Iesp = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.RetIsr = New DataGridTextBoxColumnNoActiveCell()
        Me.Total = New DataGridTextBoxColumnNoActiveCell()
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.fraFec = New System.Windows.Forms.GroupBox()
        Me.fraOrd = New System.Windows.Forms.GroupBox()
        Me.fraRes = New System.Windows.Forms.GroupBox()
        Me.FraGpoSel = New System.Windows.Forms.GroupBox()
        Me.fraOrd2 = New System.Windows.Forms.GroupBox()
        Me.fraSel = New System.Windows.Forms.GroupBox()
        Me.fraTip = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.fraAlm = New System.Windows.Forms.GroupBox()
        Me.fraIns = New System.Windows.Forms.GroupBox()
        Me.fraCc = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkEspPrvDocGpo = New System.Windows.Forms.CheckBox()
        Me.chkEspGpoAlm = New System.Windows.Forms.CheckBox()
        Me.fraRepEsp = New System.Windows.Forms.GroupBox()
        Me.fraIva = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.InsertarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.CalcularToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.AuditarToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.fraUpc.SuspendLayout()
        CType(Me.grdCdx2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraNombre.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraFec.SuspendLayout()
        Me.fraOrd.SuspendLayout()
        Me.fraRes.SuspendLayout()
        Me.FraGpoSel.SuspendLayout()
        Me.fraOrd2.SuspendLayout()
        Me.fraSel.SuspendLayout()
        Me.fraTip.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.fraAlm.SuspendLayout()
        Me.fraIns.SuspendLayout()
        Me.fraCc.SuspendLayout()
        Me.fraRepEsp.SuspendLayout()
        Me.fraIva.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.imlToolBar.Images.SetKeyName(5, "thV4E1HMNM.jpg")
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(8, 24)
        Me.txtNombre.MaxLength = 60
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(187, 20)
        Me.txtNombre.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtNombre, "Busqueda por aproximación")
        '
        'dtpFechaIni
        '
        Me.dtpFechaIni.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFechaIni.Location = New System.Drawing.Point(8, 24)
        Me.dtpFechaIni.Name = "dtpFechaIni"
        Me.dtpFechaIni.Size = New System.Drawing.Size(88, 20)
        Me.dtpFechaIni.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.dtpFechaIni, "Fecha inicial")
        Me.dtpFechaIni.Value = New Date(2000, 1, 1, 10, 39, 0, 0)
        '
        'dtpFechaFin
        '
        Me.dtpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFechaFin.Location = New System.Drawing.Point(96, 24)
        Me.dtpFechaFin.Name = "dtpFechaFin"
        Me.dtpFechaFin.Size = New System.Drawing.Size(88, 20)
        Me.dtpFechaFin.TabIndex = 68
        Me.ToolTip1.SetToolTip(Me.dtpFechaFin, "Fecha final")
        Me.dtpFechaFin.Value = New Date(2099, 12, 31, 17, 8, 0, 0)
        '
        'rad2
        '
        Me.rad2.Location = New System.Drawing.Point(44, 26)
        Me.rad2.Name = "rad2"
        Me.rad2.Size = New System.Drawing.Size(32, 16)
        Me.rad2.TabIndex = 154
        Me.rad2.Text = "N"
        Me.ToolTip1.SetToolTip(Me.rad2, "Reporte ordenado por Nombre")
        '
        'rad1
        '
        Me.rad1.Checked = True
        Me.rad1.Location = New System.Drawing.Point(4, 26)
        Me.rad1.Name = "rad1"
        Me.rad1.Size = New System.Drawing.Size(32, 16)
        Me.rad1.TabIndex = 153
        Me.rad1.TabStop = True
        Me.rad1.Text = "#"
        Me.ToolTip1.SetToolTip(Me.rad1, "Reporte ordenado por número")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(4, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 152
        Me.Label7.Text = "Ordenado"
        Me.ToolTip1.SetToolTip(Me.Label7, "Tipo de orden")
        '
        'chkRes
        '
        Me.chkRes.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkRes.Location = New System.Drawing.Point(5, 8)
        Me.chkRes.Name = "chkRes"
        Me.chkRes.Size = New System.Drawing.Size(16, 34)
        Me.chkRes.TabIndex = 153
        Me.chkRes.Text = "R"
        Me.chkRes.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkRes, "Imprimir reporte resumen")
        '
        'txtGpo
        '
        Me.txtGpo.ContextMenu = Me.cmnuConGpo
        Me.txtGpo.Location = New System.Drawing.Point(4, 24)
        Me.txtGpo.MaxLength = 3
        Me.txtGpo.Name = "txtGpo"
        Me.txtGpo.Size = New System.Drawing.Size(32, 20)
        Me.txtGpo.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtGpo, "Clic derecho para consultar grupos")
        '
        'cmnuConGpo
        '
        Me.cmnuConGpo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuGpo})
        '
        'cmnuGpo
        '
        Me.cmnuGpo.Index = 0
        Me.cmnuGpo.Text = "&Consultar grupos"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 16)
        Me.Label1.TabIndex = 76
        Me.Label1.Text = "Gpo"
        Me.ToolTip1.SetToolTip(Me.Label1, "Grupo")
        '
        'rad12
        '
        Me.rad12.Location = New System.Drawing.Point(37, 26)
        Me.rad12.Name = "rad12"
        Me.rad12.Size = New System.Drawing.Size(32, 16)
        Me.rad12.TabIndex = 154
        Me.rad12.Text = "N"
        Me.ToolTip1.SetToolTip(Me.rad12, "Reporte ordenado por Nombre")
        '
        'rad11
        '
        Me.rad11.Checked = True
        Me.rad11.Location = New System.Drawing.Point(4, 26)
        Me.rad11.Name = "rad11"
        Me.rad11.Size = New System.Drawing.Size(32, 16)
        Me.rad11.TabIndex = 153
        Me.rad11.TabStop = True
        Me.rad11.Text = "#"
        Me.ToolTip1.SetToolTip(Me.rad11, "Reporte ordenado por número")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 152
        Me.Label4.Text = "Ordenado"
        Me.ToolTip1.SetToolTip(Me.Label4, "Tipo de orden")
        '
        'rad13
        '
        Me.rad13.Location = New System.Drawing.Point(70, 26)
        Me.rad13.Name = "rad13"
        Me.rad13.Size = New System.Drawing.Size(32, 16)
        Me.rad13.TabIndex = 155
        Me.rad13.Text = "I"
        Me.ToolTip1.SetToolTip(Me.rad13, "Reporte ordenado por Importe descendente")
        '
        'txtSel
        '
        Me.txtSel.ContextMenu = Me.cmnuSel
        Me.txtSel.Location = New System.Drawing.Point(5, 24)
        Me.txtSel.MaxLength = 3
        Me.txtSel.Name = "txtSel"
        Me.txtSel.Size = New System.Drawing.Size(32, 20)
        Me.txtSel.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtSel, "Clic derecho para consultar selecciones")
        '
        'cmnuSel
        '
        Me.cmnuSel.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConSel})
        '
        'mnuConSel
        '
        Me.mnuConSel.Index = 0
        Me.mnuConSel.Text = "&Consultar selecciones"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(5, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 16)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "Sel"
        Me.ToolTip1.SetToolTip(Me.Label5, "Selección")
        '
        'cmbTip
        '
        Me.cmbTip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTip.Location = New System.Drawing.Point(8, 24)
        Me.cmbTip.Name = "cmbTip"
        Me.cmbTip.Size = New System.Drawing.Size(96, 21)
        Me.cmbTip.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmbTip, "Tipo de insumo")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(187, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nombre"
        Me.ToolTip1.SetToolTip(Me.Label2, "Búsqueda por aproximación")
        '
        'fraUpc
        '
        Me.fraUpc.Controls.Add(Me.chkUpc)
        Me.fraUpc.Location = New System.Drawing.Point(951, 551)
        Me.fraUpc.Name = "fraUpc"
        Me.fraUpc.Size = New System.Drawing.Size(32, 48)
        Me.fraUpc.TabIndex = 77
        Me.fraUpc.TabStop = False
        Me.ToolTip1.SetToolTip(Me.fraUpc, "Fromato de reporte")
        '
        'chkUpc
        '
        Me.chkUpc.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkUpc.Location = New System.Drawing.Point(8, 8)
        Me.chkUpc.Name = "chkUpc"
        Me.chkUpc.Size = New System.Drawing.Size(16, 34)
        Me.chkUpc.TabIndex = 154
        Me.chkUpc.Text = "U"
        Me.ToolTip1.SetToolTip(Me.chkUpc, "Exhibe código Upc / Sku")
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 652)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(995, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(4, 8)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(32, 16)
        Me.Label9.TabIndex = 69
        Me.Label9.Text = "Alm"
        Me.ToolTip1.SetToolTip(Me.Label9, "Almacen ")
        '
        'txtAlo
        '
        Me.txtAlo.ContextMenu = Me.cmnuConAlm
        Me.txtAlo.Location = New System.Drawing.Point(4, 24)
        Me.txtAlo.MaxLength = 3
        Me.txtAlo.Name = "txtAlo"
        Me.txtAlo.Size = New System.Drawing.Size(32, 20)
        Me.txtAlo.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtAlo, "Clic derecho para consultar almacenes")
        '
        'cmnuConAlm
        '
        Me.cmnuConAlm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConAlm})
        '
        'mnuConAlm
        '
        Me.mnuConAlm.Index = 0
        Me.mnuConAlm.Text = "&Consultar almacenes"
        '
        'lblNomMes
        '
        Me.lblNomMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.Red
        Me.lblNomMes.Location = New System.Drawing.Point(440, 633)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(91, 16)
        Me.lblNomMes.TabIndex = 78
        Me.lblNomMes.Text = "Septiembre"
        Me.lblNomMes.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblNomMes, "Mes de operación")
        '
        'chkAlm
        '
        Me.chkAlm.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkAlm.Location = New System.Drawing.Point(5, 8)
        Me.chkAlm.Name = "chkAlm"
        Me.chkAlm.Size = New System.Drawing.Size(16, 34)
        Me.chkAlm.TabIndex = 153
        Me.chkAlm.Text = "A"
        Me.chkAlm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkAlm, "Documentos por almacén")
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(8, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 70
        Me.Label13.Text = "Insumo"
        Me.ToolTip1.SetToolTip(Me.Label13, "Insumo")
        '
        'txtIns
        '
        Me.txtIns.ContextMenu = Me.cmnuIns
        Me.txtIns.Location = New System.Drawing.Point(24, 24)
        Me.txtIns.MaxLength = 5
        Me.txtIns.Name = "txtIns"
        Me.txtIns.Size = New System.Drawing.Size(40, 20)
        Me.txtIns.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtIns, "Clic derecho para consultar insumos. ")
        '
        'cmnuIns
        '
        Me.cmnuIns.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuIns})
        '
        'mnuIns
        '
        Me.mnuIns.Index = 0
        Me.mnuIns.Text = "&Consultar Insumos"
        '
        'txtTip
        '
        Me.txtTip.ContextMenu = Me.cmnuIns
        Me.txtTip.Location = New System.Drawing.Point(8, 24)
        Me.txtTip.MaxLength = 1
        Me.txtTip.Name = "txtTip"
        Me.txtTip.Size = New System.Drawing.Size(16, 20)
        Me.txtTip.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtTip, "Clic derecho para consultar insumos. ")
        '
        'cmbCc
        '
        Me.cmbCc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCc.Items.AddRange(New Object() {"Todos", "Contado", "Crédito"})
        Me.cmbCc.Location = New System.Drawing.Point(8, 24)
        Me.cmbCc.Name = "cmbCc"
        Me.cmbCc.Size = New System.Drawing.Size(96, 21)
        Me.cmbCc.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.cmbCc, "Contado o Crédito")
        '
        'lblNumFac
        '
        Me.lblNumFac.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNumFac.Location = New System.Drawing.Point(16, 548)
        Me.lblNumFac.Name = "lblNumFac"
        Me.lblNumFac.Size = New System.Drawing.Size(46, 15)
        Me.lblNumFac.TabIndex = 143
        Me.lblNumFac.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblNumFac, "Número de facturas")
        '
        'grdCdx2
        '
        Me.grdCdx2.AllowSorting = False
        Me.grdCdx2.CaptionBackColor = System.Drawing.Color.Orange
        Me.grdCdx2.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx2.CaptionText = "Aplicación   Contable"
        Me.grdCdx2.DataMember = ""
        Me.grdCdx2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx2.Location = New System.Drawing.Point(68, 548)
        Me.grdCdx2.Name = "grdCdx2"
        Me.grdCdx2.ReadOnly = True
        Me.grdCdx2.Size = New System.Drawing.Size(12, 10)
        Me.grdCdx2.TabIndex = 146
        Me.grdCdx2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grdCdx2, "Aplicación contable")
        Me.grdCdx2.Visible = False
        '
        'chkIva
        '
        Me.chkIva.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkIva.Location = New System.Drawing.Point(4, 8)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.Size = New System.Drawing.Size(16, 34)
        Me.chkIva.TabIndex = 153
        Me.chkIva.Text = "I"
        Me.chkIva.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkIva, "Exhibe reporte desglosando el iva por insumo")
        '
        'chkClaFec
        '
        Me.chkClaFec.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkClaFec.Location = New System.Drawing.Point(6, 8)
        Me.chkClaFec.Name = "chkClaFec"
        Me.chkClaFec.Size = New System.Drawing.Size(16, 34)
        Me.chkClaFec.TabIndex = 153
        Me.chkClaFec.Text = "F"
        Me.chkClaFec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.chkClaFec, "Reporte especial de clasificaciones por fecha")
        '
        'chkDet
        '
        Me.chkDet.Location = New System.Drawing.Point(558, 600)
        Me.chkDet.Name = "chkDet"
        Me.chkDet.Size = New System.Drawing.Size(86, 16)
        Me.chkDet.TabIndex = 154
        Me.chkDet.Text = "Referencia"
        Me.ToolTip1.SetToolTip(Me.chkDet, "Reporte especial de clasificaciones por cada factura y referencia")
        Me.chkDet.Visible = False
        '
        'chkSinMov
        '
        Me.chkSinMov.Location = New System.Drawing.Point(37, 26)
        Me.chkSinMov.Name = "chkSinMov"
        Me.chkSinMov.Size = New System.Drawing.Size(16, 16)
        Me.chkSinMov.TabIndex = 154
        Me.ToolTip1.SetToolTip(Me.chkSinMov, "Exhibe reporte sin documentos. Sólo totales.")
        '
        'chkImpuestos
        '
        Me.chkImpuestos.Location = New System.Drawing.Point(558, 615)
        Me.chkImpuestos.Name = "chkImpuestos"
        Me.chkImpuestos.Size = New System.Drawing.Size(100, 16)
        Me.chkImpuestos.TabIndex = 155
        Me.chkImpuestos.Text = "Con impuestos"
        Me.ToolTip1.SetToolTip(Me.chkImpuestos, "Reporte especial de con impuestos")
        Me.chkImpuestos.Visible = False
        '
        'fraNombre
        '
        Me.fraNombre.Controls.Add(Me.Label2)
        Me.fraNombre.Controls.Add(Me.txtNombre)
        Me.fraNombre.Location = New System.Drawing.Point(744, 551)
        Me.fraNombre.Name = "fraNombre"
        Me.fraNombre.Size = New System.Drawing.Size(201, 48)
        Me.fraNombre.TabIndex = 0
        Me.fraNombre.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.grdCdx)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(983, 499)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        '
        'grdCdx
        '
        Me.grdCdx.BackgroundColor = System.Drawing.SystemColors.Window
        Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
        Me.grdCdx.CaptionVisible = False
        Me.grdCdx.DataMember = ""
        Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdCdx.Location = New System.Drawing.Point(8, 8)
        Me.grdCdx.Name = "grdCdx"
        Me.grdCdx.ReadOnly = True
        Me.grdCdx.Size = New System.Drawing.Size(968, 482)
        Me.grdCdx.TabIndex = 57
        Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.DataGridTableStyle1.DataGrid = Me.grdCdx
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Fecha, Me.Factura, Me.Nume, Me.Nomb, Me.SubTotal, Me.Iva, Me.Iesp, Me.RetIsr, Me.Total})
        Me.DataGridTableStyle1.HeaderBackColor = System.Drawing.Color.DodgerBlue
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.Window
        Me.DataGridTableStyle1.MappingName = "tabCdx"
        Me.DataGridTableStyle1.ReadOnly = True
        Me.DataGridTableStyle1.RowHeadersVisible = False
        '
        'Fecha
        '
        Me.Fecha.Format = ""
        Me.Fecha.FormatInfo = Nothing
        Me.Fecha.HeaderText = "Fecha"
        Me.Fecha.MappingName = "aFec"
        Me.Fecha.NullText = ""
        Me.Fecha.ReadOnly = True
        Me.Fecha.Width = 70
        '
        'Factura
        '
        Me.Factura.Format = ""
        Me.Factura.FormatInfo = Nothing
        Me.Factura.HeaderText = "Factura"
        Me.Factura.MappingName = "aFac"
        Me.Factura.NullText = ""
        Me.Factura.ReadOnly = True
        Me.Factura.Width = 70
        '
        'Nume
        '
        Me.Nume.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Nume.Format = ""
        Me.Nume.FormatInfo = Nothing
        Me.Nume.HeaderText = "Clave"
        Me.Nume.MappingName = "aNum"
        Me.Nume.NullText = ""
        Me.Nume.ReadOnly = True
        Me.Nume.Width = 60
        '
        'Nomb
        '
        Me.Nomb.Format = ""
        Me.Nomb.FormatInfo = Nothing
        Me.Nomb.HeaderText = "Nombre del proveedor"
        Me.Nomb.MappingName = "aNom"
        Me.Nomb.NullText = ""
        Me.Nomb.ReadOnly = True
        Me.Nomb.Width = 291
        '
        'SubTotal
        '
        Me.SubTotal.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.SubTotal.Format = "#,##0.00"
        Me.SubTotal.FormatInfo = Nothing
        Me.SubTotal.HeaderText = "SubTotal  ."
        Me.SubTotal.MappingName = "aSub"
        Me.SubTotal.NullText = ""
        Me.SubTotal.ReadOnly = True
        Me.SubTotal.Width = 105
        '
        'Iva
        '
        Me.Iva.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Iva.Format = "#,##0.00"
        Me.Iva.FormatInfo = Nothing
        Me.Iva.HeaderText = "Iva  ."
        Me.Iva.MappingName = "aIva"
        Me.Iva.NullText = ""
        Me.Iva.ReadOnly = True
        Me.Iva.Width = 85
        '
        'Iesp
        '
        Me.Iesp.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Iesp.Format = "#,##0.00"
        Me.Iesp.FormatInfo = Nothing
        Me.Iesp.HeaderText = "Ieps  ."
        Me.Iesp.MappingName = "aIes"
        Me.Iesp.NullText = ""
        Me.Iesp.ReadOnly = True
        Me.Iesp.Width = 85
        '
        'RetIsr
        '
        Me.RetIsr.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.RetIsr.Format = "#,##0.00"
        Me.RetIsr.FormatInfo = Nothing
        Me.RetIsr.HeaderText = "Ret Isr  ."
        Me.RetIsr.MappingName = "aRetIsr"
        Me.RetIsr.NullText = ""
        Me.RetIsr.ReadOnly = True
        Me.RetIsr.Width = 85
        '
        'Total
        '
        Me.Total.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.Total.Format = "#,##0.00"
        Me.Total.FormatInfo = Nothing
        Me.Total.HeaderText = "Total  ."
        Me.Total.MappingName = "aTot"
        Me.Total.NullText = ""
        Me.Total.ReadOnly = True
        Me.Total.Width = 105
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "De fecha"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(96, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 16)
        Me.Label12.TabIndex = 70
        Me.Label12.Text = "A fecha"
        '
        'fraFec
        '
        Me.fraFec.Controls.Add(Me.Label11)
        Me.fraFec.Controls.Add(Me.dtpFechaIni)
        Me.fraFec.Controls.Add(Me.dtpFechaFin)
        Me.fraFec.Controls.Add(Me.Label12)
        Me.fraFec.Location = New System.Drawing.Point(552, 551)
        Me.fraFec.Name = "fraFec"
        Me.fraFec.Size = New System.Drawing.Size(192, 48)
        Me.fraFec.TabIndex = 71
        Me.fraFec.TabStop = False
        '
        'fraOrd
        '
        Me.fraOrd.Controls.Add(Me.rad2)
        Me.fraOrd.Controls.Add(Me.rad1)
        Me.fraOrd.Controls.Add(Me.Label7)
        Me.fraOrd.Location = New System.Drawing.Point(325, 551)
        Me.fraOrd.Name = "fraOrd"
        Me.fraOrd.Size = New System.Drawing.Size(80, 48)
        Me.fraOrd.TabIndex = 72
        Me.fraOrd.TabStop = False
        '
        'fraRes
        '
        Me.fraRes.Controls.Add(Me.chkRes)
        Me.fraRes.Location = New System.Drawing.Point(299, 551)
        Me.fraRes.Name = "fraRes"
        Me.fraRes.Size = New System.Drawing.Size(24, 48)
        Me.fraRes.TabIndex = 73
        Me.fraRes.TabStop = False
        '
        'FraGpoSel
        '
        Me.FraGpoSel.Controls.Add(Me.txtGpo)
        Me.FraGpoSel.Controls.Add(Me.Label1)
        Me.FraGpoSel.Location = New System.Drawing.Point(463, 551)
        Me.FraGpoSel.Name = "FraGpoSel"
        Me.FraGpoSel.Size = New System.Drawing.Size(52, 48)
        Me.FraGpoSel.TabIndex = 2
        Me.FraGpoSel.TabStop = False
        '
        'fraOrd2
        '
        Me.fraOrd2.Controls.Add(Me.rad13)
        Me.fraOrd2.Controls.Add(Me.rad12)
        Me.fraOrd2.Controls.Add(Me.rad11)
        Me.fraOrd2.Controls.Add(Me.Label4)
        Me.fraOrd2.Location = New System.Drawing.Point(106, 551)
        Me.fraOrd2.Name = "fraOrd2"
        Me.fraOrd2.Size = New System.Drawing.Size(106, 48)
        Me.fraOrd2.TabIndex = 74
        Me.fraOrd2.TabStop = False
        '
        'fraSel
        '
        Me.fraSel.Controls.Add(Me.txtSel)
        Me.fraSel.Controls.Add(Me.Label5)
        Me.fraSel.Location = New System.Drawing.Point(408, 551)
        Me.fraSel.Name = "fraSel"
        Me.fraSel.Size = New System.Drawing.Size(52, 48)
        Me.fraSel.TabIndex = 3
        Me.fraSel.TabStop = False
        '
        'fraTip
        '
        Me.fraTip.Controls.Add(Me.cmbTip)
        Me.fraTip.Controls.Add(Me.Label6)
        Me.fraTip.Location = New System.Drawing.Point(871, 600)
        Me.fraTip.Name = "fraTip"
        Me.fraTip.Size = New System.Drawing.Size(112, 48)
        Me.fraTip.TabIndex = 76
        Me.fraTip.TabStop = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 16)
        Me.Label6.TabIndex = 68
        Me.Label6.Text = "Clasificación"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkSinMov)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtAlo)
        Me.GroupBox2.Location = New System.Drawing.Point(214, 551)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(56, 48)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'fraAlm
        '
        Me.fraAlm.Controls.Add(Me.chkAlm)
        Me.fraAlm.Location = New System.Drawing.Point(273, 551)
        Me.fraAlm.Name = "fraAlm"
        Me.fraAlm.Size = New System.Drawing.Size(24, 48)
        Me.fraAlm.TabIndex = 79
        Me.fraAlm.TabStop = False
        Me.fraAlm.Visible = False
        '
        'fraIns
        '
        Me.fraIns.Controls.Add(Me.Label13)
        Me.fraIns.Controls.Add(Me.txtIns)
        Me.fraIns.Controls.Add(Me.txtTip)
        Me.fraIns.Location = New System.Drawing.Point(785, 599)
        Me.fraIns.Name = "fraIns"
        Me.fraIns.Size = New System.Drawing.Size(80, 48)
        Me.fraIns.TabIndex = 141
        Me.fraIns.TabStop = False
        Me.fraIns.Visible = False
        '
        'fraCc
        '
        Me.fraCc.Controls.Add(Me.cmbCc)
        Me.fraCc.Controls.Add(Me.Label14)
        Me.fraCc.Location = New System.Drawing.Point(673, 599)
        Me.fraCc.Name = "fraCc"
        Me.fraCc.Size = New System.Drawing.Size(112, 48)
        Me.fraCc.TabIndex = 142
        Me.fraCc.TabStop = False
        Me.fraCc.Visible = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 8)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 16)
        Me.Label14.TabIndex = 68
        Me.Label14.Text = "Contado/Crédito"
        '
        'chkEspPrvDocGpo
        '
        Me.chkEspPrvDocGpo.AutoSize = True
        Me.chkEspPrvDocGpo.Location = New System.Drawing.Point(6, 8)
        Me.chkEspPrvDocGpo.Name = "chkEspPrvDocGpo"
        Me.chkEspPrvDocGpo.Size = New System.Drawing.Size(277, 17)
        Me.chkEspPrvDocGpo.TabIndex = 144
        Me.chkEspPrvDocGpo.Text = "Reporte especial por proveedor - Documento - Grupo"
        Me.chkEspPrvDocGpo.UseVisualStyleBackColor = True
        Me.chkEspPrvDocGpo.Visible = False
        '
        'chkEspGpoAlm
        '
        Me.chkEspGpoAlm.AutoSize = True
        Me.chkEspGpoAlm.Location = New System.Drawing.Point(6, 24)
        Me.chkEspGpoAlm.Name = "chkEspGpoAlm"
        Me.chkEspGpoAlm.Size = New System.Drawing.Size(203, 17)
        Me.chkEspGpoAlm.TabIndex = 145
        Me.chkEspGpoAlm.Text = "Reporte especial por grupo - almacen"
        Me.chkEspGpoAlm.UseVisualStyleBackColor = True
        '
        'fraRepEsp
        '
        Me.fraRepEsp.Controls.Add(Me.chkEspPrvDocGpo)
        Me.fraRepEsp.Controls.Add(Me.chkEspGpoAlm)
        Me.fraRepEsp.Location = New System.Drawing.Point(106, 604)
        Me.fraRepEsp.Name = "fraRepEsp"
        Me.fraRepEsp.Size = New System.Drawing.Size(302, 44)
        Me.fraRepEsp.TabIndex = 147
        Me.fraRepEsp.TabStop = False
        Me.fraRepEsp.Visible = False
        '
        'fraIva
        '
        Me.fraIva.Controls.Add(Me.chkIva)
        Me.fraIva.Location = New System.Drawing.Point(81, 551)
        Me.fraIva.Name = "fraIva"
        Me.fraIva.Size = New System.Drawing.Size(22, 48)
        Me.fraIva.TabIndex = 148
        Me.fraIva.TabStop = False
        Me.fraIva.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkClaFec)
        Me.GroupBox3.Location = New System.Drawing.Point(521, 551)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(24, 48)
        Me.GroupBox3.TabIndex = 149
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.NuevoToolStripButton, Me.ImprimirToolStripButton, Me.InsertarToolStripButton, Me.ToolStripSeparator4, Me.CalcularToolStripButton1, Me.AuditarToolStripButton1, Me.ToolStripSeparator5})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(995, 44)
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
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.Image = CType(resources.GetObject("ImprimirToolStripButton.Image"), System.Drawing.Image)
        Me.ImprimirToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Size = New System.Drawing.Size(57, 41)
        Me.ImprimirToolStripButton.Text = "&Imprimir"
        Me.ImprimirToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'InsertarToolStripButton
        '
        Me.InsertarToolStripButton.Image = CType(resources.GetObject("InsertarToolStripButton.Image"), System.Drawing.Image)
        Me.InsertarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.InsertarToolStripButton.Name = "InsertarToolStripButton"
        Me.InsertarToolStripButton.Size = New System.Drawing.Size(50, 41)
        Me.InsertarToolStripButton.Text = "&Insertar"
        Me.InsertarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'CalcularToolStripButton1
        '
        Me.CalcularToolStripButton1.Image = CType(resources.GetObject("CalcularToolStripButton1.Image"), System.Drawing.Image)
        Me.CalcularToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CalcularToolStripButton1.Name = "CalcularToolStripButton1"
        Me.CalcularToolStripButton1.Size = New System.Drawing.Size(54, 41)
        Me.CalcularToolStripButton1.Text = "&Calcular"
        Me.CalcularToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.CalcularToolStripButton1.ToolTipText = "Calcular"
        '
        'AuditarToolStripButton1
        '
        Me.AuditarToolStripButton1.Image = CType(resources.GetObject("AuditarToolStripButton1.Image"), System.Drawing.Image)
        Me.AuditarToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AuditarToolStripButton1.Name = "AuditarToolStripButton1"
        Me.AuditarToolStripButton1.Size = New System.Drawing.Size(50, 41)
        Me.AuditarToolStripButton1.Text = "Auditar"
        Me.AuditarToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.AuditarToolStripButton1.ToolTipText = "Auditar Iva  Doc - Insumo"
        Me.AuditarToolStripButton1.Visible = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 44)
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(8, 627)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 188
        Me.PicLogo.TabStop = False
        '
        'frmCom_ConsultarCompras
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(995, 668)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.chkImpuestos)
        Me.Controls.Add(Me.chkDet)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.fraIva)
        Me.Controls.Add(Me.fraRepEsp)
        Me.Controls.Add(Me.grdCdx2)
        Me.Controls.Add(Me.lblNumFac)
        Me.Controls.Add(Me.fraCc)
        Me.Controls.Add(Me.fraRes)
        Me.Controls.Add(Me.fraIns)
        Me.Controls.Add(Me.fraAlm)
        Me.Controls.Add(Me.lblNomMes)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.fraUpc)
        Me.Controls.Add(Me.fraTip)
        Me.Controls.Add(Me.fraSel)
        Me.Controls.Add(Me.fraOrd2)
        Me.Controls.Add(Me.fraOrd)
        Me.Controls.Add(Me.FraGpoSel)
        Me.Controls.Add(Me.fraFec)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.fraNombre)
        Me.Controls.Add(Me.PBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ConsultarCompras"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Consultar Facturas de Compra"
        Me.fraUpc.ResumeLayout(False)
        CType(Me.grdCdx2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraNombre.ResumeLayout(False)
        Me.fraNombre.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraFec.ResumeLayout(False)
        Me.fraOrd.ResumeLayout(False)
        Me.fraRes.ResumeLayout(False)
        Me.FraGpoSel.ResumeLayout(False)
        Me.FraGpoSel.PerformLayout()
        Me.fraOrd2.ResumeLayout(False)
        Me.fraSel.ResumeLayout(False)
        Me.fraSel.PerformLayout()
        Me.fraTip.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.fraAlm.ResumeLayout(False)
        Me.fraIns.ResumeLayout(False)
        Me.fraIns.PerformLayout()
        Me.fraCc.ResumeLayout(False)
        Me.fraRepEsp.ResumeLayout(False)
        Me.fraRepEsp.PerformLayout()
        Me.fraIva.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
