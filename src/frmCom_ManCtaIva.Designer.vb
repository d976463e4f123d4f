Partial Class frmCom_ManCtaIva
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCom_ManCtaIva))
        Me.cmnuCatCta = New System.Windows.Forms.ContextMenu()
        Me.mnuConCatCta = New System.Windows.Forms.MenuItem()
        Me.cmnuTip = New System.Windows.Forms.ContextMenu()
        Me.cmnuConTipPol = New System.Windows.Forms.MenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lblNomMes = New System.Windows.Forms.Label()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtCc1 = New System.Windows.Forms.TextBox()
        Me.txtCc4 = New System.Windows.Forms.TextBox()
        Me.txtCc3 = New System.Windows.Forms.TextBox()
        Me.txtCc2 = New System.Windows.Forms.TextBox()
        Me.lblMsgBD = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblDescX = New System.Windows.Forms.Label()
        Me.txtCc1x = New System.Windows.Forms.TextBox()
        Me.cmnuCatCta2 = New System.Windows.Forms.ContextMenu()
        Me.mnuConCatCta2 = New System.Windows.Forms.MenuItem()
        Me.txtcc4x = New System.Windows.Forms.TextBox()
        Me.txtcc3x = New System.Windows.Forms.TextBox()
        Me.txtcc2x = New System.Windows.Forms.TextBox()
        Me.txtCc1y = New System.Windows.Forms.TextBox()
        Me.cmnuCatCta3 = New System.Windows.Forms.ContextMenu()
        Me.mnuConCatCta3 = New System.Windows.Forms.MenuItem()
        Me.txtCc4y = New System.Windows.Forms.TextBox()
        Me.txtCc3y = New System.Windows.Forms.TextBox()
        Me.txtCc2y = New System.Windows.Forms.TextBox()
        Me.lblDescY = New System.Windows.Forms.Label()
        Me.lblDesb = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCc1b = New System.Windows.Forms.TextBox()
        Me.cmnuCatCta5 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConCatCta5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtCc4b = New System.Windows.Forms.TextBox()
        Me.txtCc3b = New System.Windows.Forms.TextBox()
        Me.txtCc2b = New System.Windows.Forms.TextBox()
        Me.lblDesa = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCc1a = New System.Windows.Forms.TextBox()
        Me.cmnuCatCta4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConCatCta4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtCc4a = New System.Windows.Forms.TextBox()
        Me.txtCc3a = New System.Windows.Forms.TextBox()
        Me.txtCc2a = New System.Windows.Forms.TextBox()
        Me.lblDesb2 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtCc1c = New System.Windows.Forms.TextBox()
        Me.cmnuCatCta6 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtCc4c = New System.Windows.Forms.TextBox()
        Me.txtCc3c = New System.Windows.Forms.TextBox()
        Me.txtCc2c = New System.Windows.Forms.TextBox()
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.fraCtaContab = New System.Windows.Forms.GroupBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.fraCuentaX = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.fraCta = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fraCuenta = New System.Windows.Forms.GroupBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.panCnt = New System.Windows.Forms.Panel()
        Me.lblBDCnt = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmnuCatCta5.SuspendLayout()
        Me.cmnuCatCta4.SuspendLayout()
        Me.cmnuCatCta6.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraCtaContab.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.fraCuentaX.SuspendLayout()
        Me.fraCta.SuspendLayout()
        Me.fraCuenta.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCnt.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmnuCatCta
        '
        Me.cmnuCatCta.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConCatCta})
        '
        'mnuConCatCta
        '
        Me.mnuConCatCta.Index = 0
        Me.mnuConCatCta.Text = "&Consultar catálogo de cuentas"
        '
        'cmnuTip
        '
        Me.cmnuTip.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuConTipPol})
        '
        'cmnuConTipPol
        '
        Me.cmnuConTipPol.Index = 0
        Me.cmnuConTipPol.Text = "&Consultar pólizas"
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'lblNomMes
        '
        Me.lblNomMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.Red
        Me.lblNomMes.Location = New System.Drawing.Point(216, 232)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(128, 24)
        Me.lblNomMes.TabIndex = 63
        Me.lblNomMes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.lblNomMes, "Mes de operación")
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        '
        'txtCc1
        '
        Me.txtCc1.ContextMenu = Me.cmnuCatCta
        Me.txtCc1.Location = New System.Drawing.Point(8, 8)
        Me.txtCc1.MaxLength = 4
        Me.txtCc1.Name = "txtCc1"
        Me.txtCc1.Size = New System.Drawing.Size(32, 20)
        Me.txtCc1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCc1, "Clic derecho para consultar cuentas")
        '
        'txtCc4
        '
        Me.txtCc4.Location = New System.Drawing.Point(104, 8)
        Me.txtCc4.MaxLength = 4
        Me.txtCc4.Name = "txtCc4"
        Me.txtCc4.Size = New System.Drawing.Size(32, 20)
        Me.txtCc4.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCc4, "SubCuenta3")
        '
        'txtCc3
        '
        Me.txtCc3.Location = New System.Drawing.Point(72, 8)
        Me.txtCc3.MaxLength = 4
        Me.txtCc3.Name = "txtCc3"
        Me.txtCc3.Size = New System.Drawing.Size(32, 20)
        Me.txtCc3.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCc3, "SubCuenta2")
        '
        'txtCc2
        '
        Me.txtCc2.Location = New System.Drawing.Point(40, 8)
        Me.txtCc2.MaxLength = 4
        Me.txtCc2.Name = "txtCc2"
        Me.txtCc2.Size = New System.Drawing.Size(32, 20)
        Me.txtCc2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCc2, "SubCuenta1")
        '
        'lblMsgBD
        '
        Me.lblMsgBD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsgBD.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgBD.ForeColor = System.Drawing.Color.Red
        Me.lblMsgBD.Location = New System.Drawing.Point(184, 434)
        Me.lblMsgBD.Name = "lblMsgBD"
        Me.lblMsgBD.Size = New System.Drawing.Size(160, 27)
        Me.lblMsgBD.TabIndex = 115
        Me.lblMsgBD.Text = "Interfase a Contabilidad inactivada.  BDCnt_000999_2008 sin conexión."
        Me.ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad inactivada.")
        Me.lblMsgBD.Visible = False
        '
        'lblDesc
        '
        Me.lblDesc.ForeColor = System.Drawing.Color.DimGray
        Me.lblDesc.Location = New System.Drawing.Point(160, 28)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(360, 20)
        Me.lblDesc.TabIndex = 64
        Me.lblDesc.Text = "IVA ACREDITABLE"
        Me.lblDesc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDesc, "Iva acreditable")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 8)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(144, 16)
        Me.Label10.TabIndex = 63
        Me.Label10.Text = "Cuenta Contable "
        Me.ToolTip1.SetToolTip(Me.Label10, "Cuenta contable de Iva")
        '
        'lblDescX
        '
        Me.lblDescX.ForeColor = System.Drawing.Color.DimGray
        Me.lblDescX.Location = New System.Drawing.Point(160, 28)
        Me.lblDescX.Name = "lblDescX"
        Me.lblDescX.Size = New System.Drawing.Size(360, 20)
        Me.lblDescX.TabIndex = 64
        Me.lblDescX.Text = "DESCUENTOS SOBRE COMPRAS"
        Me.lblDescX.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDescX, "Descuentos sobre compras")
        '
        'txtCc1x
        '
        Me.txtCc1x.ContextMenu = Me.cmnuCatCta2
        Me.txtCc1x.Location = New System.Drawing.Point(8, 8)
        Me.txtCc1x.MaxLength = 4
        Me.txtCc1x.Name = "txtCc1x"
        Me.txtCc1x.Size = New System.Drawing.Size(32, 20)
        Me.txtCc1x.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCc1x, "Clic derecho para consultar cuentas")
        '
        'cmnuCatCta2
        '
        Me.cmnuCatCta2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConCatCta2})
        '
        'mnuConCatCta2
        '
        Me.mnuConCatCta2.Index = 0
        Me.mnuConCatCta2.Text = "&Consultar catálogo de cuentas"
        '
        'txtcc4x
        '
        Me.txtcc4x.Location = New System.Drawing.Point(104, 8)
        Me.txtcc4x.MaxLength = 4
        Me.txtcc4x.Name = "txtcc4x"
        Me.txtcc4x.Size = New System.Drawing.Size(32, 20)
        Me.txtcc4x.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtcc4x, "SubCuenta3")
        '
        'txtcc3x
        '
        Me.txtcc3x.Location = New System.Drawing.Point(72, 8)
        Me.txtcc3x.MaxLength = 4
        Me.txtcc3x.Name = "txtcc3x"
        Me.txtcc3x.Size = New System.Drawing.Size(32, 20)
        Me.txtcc3x.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtcc3x, "SubCuenta2")
        '
        'txtcc2x
        '
        Me.txtcc2x.Location = New System.Drawing.Point(40, 8)
        Me.txtcc2x.MaxLength = 4
        Me.txtcc2x.Name = "txtcc2x"
        Me.txtcc2x.Size = New System.Drawing.Size(32, 20)
        Me.txtcc2x.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtcc2x, "SubCuenta1")
        '
        'txtCc1y
        '
        Me.txtCc1y.ContextMenu = Me.cmnuCatCta3
        Me.txtCc1y.Location = New System.Drawing.Point(8, 8)
        Me.txtCc1y.MaxLength = 4
        Me.txtCc1y.Name = "txtCc1y"
        Me.txtCc1y.Size = New System.Drawing.Size(32, 20)
        Me.txtCc1y.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCc1y, "Clic derecho para consultar cuentas")
        '
        'cmnuCatCta3
        '
        Me.cmnuCatCta3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConCatCta3})
        '
        'mnuConCatCta3
        '
        Me.mnuConCatCta3.Index = 0
        Me.mnuConCatCta3.Text = "&Consultar catálogo de cuentas"
        '
        'txtCc4y
        '
        Me.txtCc4y.Location = New System.Drawing.Point(104, 8)
        Me.txtCc4y.MaxLength = 4
        Me.txtCc4y.Name = "txtCc4y"
        Me.txtCc4y.Size = New System.Drawing.Size(32, 20)
        Me.txtCc4y.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCc4y, "SubCuenta3")
        '
        'txtCc3y
        '
        Me.txtCc3y.Location = New System.Drawing.Point(72, 8)
        Me.txtCc3y.MaxLength = 4
        Me.txtCc3y.Name = "txtCc3y"
        Me.txtCc3y.Size = New System.Drawing.Size(32, 20)
        Me.txtCc3y.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCc3y, "SubCuenta2")
        '
        'txtCc2y
        '
        Me.txtCc2y.Location = New System.Drawing.Point(40, 8)
        Me.txtCc2y.MaxLength = 4
        Me.txtCc2y.Name = "txtCc2y"
        Me.txtCc2y.Size = New System.Drawing.Size(32, 20)
        Me.txtCc2y.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCc2y, "SubCuenta1")
        '
        'lblDescY
        '
        Me.lblDescY.ForeColor = System.Drawing.Color.DimGray
        Me.lblDescY.Location = New System.Drawing.Point(160, 28)
        Me.lblDescY.Name = "lblDescY"
        Me.lblDescY.Size = New System.Drawing.Size(360, 20)
        Me.lblDescY.TabIndex = 64
        Me.lblDescY.Text = "FLETES"
        Me.lblDescY.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDescY, "Fletes.  Asignar esta cuenta contable a una selección. ")
        '
        'lblDesb
        '
        Me.lblDesb.ForeColor = System.Drawing.Color.DimGray
        Me.lblDesb.Location = New System.Drawing.Point(160, 28)
        Me.lblDesb.Name = "lblDesb"
        Me.lblDesb.Size = New System.Drawing.Size(360, 20)
        Me.lblDesb.TabIndex = 64
        Me.lblDesb.Text = "IVA RETENIDO"
        Me.lblDesb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDesb, "Cuenta contable de IVA retenido")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(144, 16)
        Me.Label11.TabIndex = 63
        Me.Label11.Text = "Cuenta Contable "
        Me.ToolTip1.SetToolTip(Me.Label11, "Cuenta contable de IVA retenido")
        '
        'txtCc1b
        '
        Me.txtCc1b.ContextMenuStrip = Me.cmnuCatCta5
        Me.txtCc1b.Location = New System.Drawing.Point(8, 8)
        Me.txtCc1b.MaxLength = 4
        Me.txtCc1b.Name = "txtCc1b"
        Me.txtCc1b.Size = New System.Drawing.Size(32, 20)
        Me.txtCc1b.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCc1b, "Clic derecho para consultar cuentas")
        '
        'cmnuCatCta5
        '
        Me.cmnuCatCta5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConCatCta5})
        Me.cmnuCatCta5.Name = "cmnuCatCta5"
        Me.cmnuCatCta5.Size = New System.Drawing.Size(235, 26)
        '
        'mnuConCatCta5
        '
        Me.mnuConCatCta5.Name = "mnuConCatCta5"
        Me.mnuConCatCta5.Size = New System.Drawing.Size(234, 22)
        Me.mnuConCatCta5.Text = "&Consultar catálogo de cuentas"
        '
        'txtCc4b
        '
        Me.txtCc4b.Location = New System.Drawing.Point(104, 8)
        Me.txtCc4b.MaxLength = 4
        Me.txtCc4b.Name = "txtCc4b"
        Me.txtCc4b.Size = New System.Drawing.Size(32, 20)
        Me.txtCc4b.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCc4b, "SubCuenta3")
        '
        'txtCc3b
        '
        Me.txtCc3b.Location = New System.Drawing.Point(72, 8)
        Me.txtCc3b.MaxLength = 4
        Me.txtCc3b.Name = "txtCc3b"
        Me.txtCc3b.Size = New System.Drawing.Size(32, 20)
        Me.txtCc3b.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCc3b, "SubCuenta2")
        '
        'txtCc2b
        '
        Me.txtCc2b.Location = New System.Drawing.Point(40, 8)
        Me.txtCc2b.MaxLength = 4
        Me.txtCc2b.Name = "txtCc2b"
        Me.txtCc2b.Size = New System.Drawing.Size(32, 20)
        Me.txtCc2b.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCc2b, "SubCuenta1")
        '
        'lblDesa
        '
        Me.lblDesa.ForeColor = System.Drawing.Color.DimGray
        Me.lblDesa.Location = New System.Drawing.Point(160, 28)
        Me.lblDesa.Name = "lblDesa"
        Me.lblDesa.Size = New System.Drawing.Size(360, 20)
        Me.lblDesa.TabIndex = 64
        Me.lblDesa.Text = "ISR RETENDIDO"
        Me.lblDesa.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDesa, "Cuenta contable de ISR retenido")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 16)
        Me.Label7.TabIndex = 63
        Me.Label7.Text = "Cuenta Contable "
        Me.ToolTip1.SetToolTip(Me.Label7, "Cuenta contable de ISR retenido")
        '
        'txtCc1a
        '
        Me.txtCc1a.ContextMenuStrip = Me.cmnuCatCta4
        Me.txtCc1a.Location = New System.Drawing.Point(8, 8)
        Me.txtCc1a.MaxLength = 4
        Me.txtCc1a.Name = "txtCc1a"
        Me.txtCc1a.Size = New System.Drawing.Size(32, 20)
        Me.txtCc1a.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCc1a, "Clic derecho para consultar cuentas")
        '
        'cmnuCatCta4
        '
        Me.cmnuCatCta4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConCatCta4})
        Me.cmnuCatCta4.Name = "cmnuCatCta4"
        Me.cmnuCatCta4.Size = New System.Drawing.Size(235, 26)
        '
        'mnuConCatCta4
        '
        Me.mnuConCatCta4.Name = "mnuConCatCta4"
        Me.mnuConCatCta4.Size = New System.Drawing.Size(234, 22)
        Me.mnuConCatCta4.Text = "&Consultar catálogo de cuentas"
        '
        'txtCc4a
        '
        Me.txtCc4a.Location = New System.Drawing.Point(104, 8)
        Me.txtCc4a.MaxLength = 4
        Me.txtCc4a.Name = "txtCc4a"
        Me.txtCc4a.Size = New System.Drawing.Size(32, 20)
        Me.txtCc4a.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCc4a, "SubCuenta3")
        '
        'txtCc3a
        '
        Me.txtCc3a.Location = New System.Drawing.Point(72, 8)
        Me.txtCc3a.MaxLength = 4
        Me.txtCc3a.Name = "txtCc3a"
        Me.txtCc3a.Size = New System.Drawing.Size(32, 20)
        Me.txtCc3a.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCc3a, "SubCuenta2")
        '
        'txtCc2a
        '
        Me.txtCc2a.Location = New System.Drawing.Point(40, 8)
        Me.txtCc2a.MaxLength = 4
        Me.txtCc2a.Name = "txtCc2a"
        Me.txtCc2a.Size = New System.Drawing.Size(32, 20)
        Me.txtCc2a.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCc2a, "SubCuenta1")
        '
        'lblDesb2
        '
        Me.lblDesb2.ForeColor = System.Drawing.Color.DimGray
        Me.lblDesb2.Location = New System.Drawing.Point(160, 28)
        Me.lblDesb2.Name = "lblDesb2"
        Me.lblDesb2.Size = New System.Drawing.Size(360, 20)
        Me.lblDesb2.TabIndex = 64
        Me.lblDesb2.Text = "IVA RETENIDO SUBCONTRATACION"
        Me.lblDesb2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDesb2, "Cuenta contable de IVA retenido subcontratación")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(144, 16)
        Me.Label12.TabIndex = 63
        Me.Label12.Text = "Cuenta Contable "
        Me.ToolTip1.SetToolTip(Me.Label12, "Cuenta contable de IVA retenido subcontratación")
        '
        'txtCc1c
        '
        Me.txtCc1c.ContextMenuStrip = Me.cmnuCatCta6
        Me.txtCc1c.Location = New System.Drawing.Point(8, 8)
        Me.txtCc1c.MaxLength = 4
        Me.txtCc1c.Name = "txtCc1c"
        Me.txtCc1c.Size = New System.Drawing.Size(32, 20)
        Me.txtCc1c.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCc1c, "Clic derecho para consultar cuentas")
        '
        'cmnuCatCta6
        '
        Me.cmnuCatCta6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.cmnuCatCta6.Name = "cmnuCatCta4"
        Me.cmnuCatCta6.Size = New System.Drawing.Size(235, 26)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(234, 22)
        Me.ToolStripMenuItem1.Text = "&Consultar catálogo de cuentas"
        '
        'txtCc4c
        '
        Me.txtCc4c.Location = New System.Drawing.Point(104, 8)
        Me.txtCc4c.MaxLength = 4
        Me.txtCc4c.Name = "txtCc4c"
        Me.txtCc4c.Size = New System.Drawing.Size(32, 20)
        Me.txtCc4c.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCc4c, "SubCuenta3")
        '
        'txtCc3c
        '
        Me.txtCc3c.Location = New System.Drawing.Point(72, 8)
        Me.txtCc3c.MaxLength = 4
        Me.txtCc3c.Name = "txtCc3c"
        Me.txtCc3c.Size = New System.Drawing.Size(32, 20)
        Me.txtCc3c.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCc3c, "SubCuenta2")
        '
        'txtCc2c
        '
        Me.txtCc2c.Location = New System.Drawing.Point(40, 8)
        Me.txtCc2c.MaxLength = 4
        Me.txtCc2c.Name = "txtCc2c"
        Me.txtCc2c.Size = New System.Drawing.Size(32, 20)
        Me.txtCc2c.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCc2c, "SubCuenta1")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'fraCtaContab
        '
        Me.fraCtaContab.Controls.Add(Me.GroupBox8)
        Me.fraCtaContab.Controls.Add(Me.GroupBox6)
        Me.fraCtaContab.Controls.Add(Me.GroupBox4)
        Me.fraCtaContab.Controls.Add(Me.GroupBox2)
        Me.fraCtaContab.Controls.Add(Me.GroupBox1)
        Me.fraCtaContab.Controls.Add(Me.fraCta)
        Me.fraCtaContab.Location = New System.Drawing.Point(8, 47)
        Me.fraCtaContab.Name = "fraCtaContab"
        Me.fraCtaContab.Size = New System.Drawing.Size(544, 360)
        Me.fraCtaContab.TabIndex = 0
        Me.fraCtaContab.TabStop = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label6)
        Me.GroupBox8.Controls.Add(Me.lblDesb2)
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.GroupBox9)
        Me.GroupBox8.Location = New System.Drawing.Point(8, 296)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(528, 56)
        Me.GroupBox8.TabIndex = 5
        Me.GroupBox8.TabStop = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(160, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(360, 20)
        Me.Label6.TabIndex = 65
        Me.Label6.Text = "Cuenta contable de IVA retenido subcontratación"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.txtCc1c)
        Me.GroupBox9.Controls.Add(Me.txtCc4c)
        Me.GroupBox9.Controls.Add(Me.txtCc3c)
        Me.GroupBox9.Controls.Add(Me.txtCc2c)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 19)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(144, 32)
        Me.GroupBox9.TabIndex = 7
        Me.GroupBox9.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label8)
        Me.GroupBox6.Controls.Add(Me.lblDesb)
        Me.GroupBox6.Controls.Add(Me.Label11)
        Me.GroupBox6.Controls.Add(Me.GroupBox7)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 234)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(528, 56)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(160, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(360, 20)
        Me.Label8.TabIndex = 65
        Me.Label8.Text = "Cuenta contable de IVA retenido"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtCc1b)
        Me.GroupBox7.Controls.Add(Me.txtCc4b)
        Me.GroupBox7.Controls.Add(Me.txtCc3b)
        Me.GroupBox7.Controls.Add(Me.txtCc2b)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 19)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(144, 32)
        Me.GroupBox7.TabIndex = 7
        Me.GroupBox7.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.lblDesa)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 177)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(528, 56)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(160, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(360, 20)
        Me.Label5.TabIndex = 65
        Me.Label5.Text = "Cuenta contable de ISR retenido"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.txtCc1a)
        Me.GroupBox5.Controls.Add(Me.txtCc4a)
        Me.GroupBox5.Controls.Add(Me.txtCc3a)
        Me.GroupBox5.Controls.Add(Me.txtCc2a)
        Me.GroupBox5.Location = New System.Drawing.Point(8, 19)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(144, 32)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lblDescY)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 120)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(528, 56)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 16)
        Me.Label3.TabIndex = 67
        Me.Label3.Text = "Cuenta contable"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtCc1y)
        Me.GroupBox3.Controls.Add(Me.txtCc4y)
        Me.GroupBox3.Controls.Add(Me.txtCc3y)
        Me.GroupBox3.Controls.Add(Me.txtCc2y)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(144, 32)
        Me.GroupBox3.TabIndex = 66
        Me.GroupBox3.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(160, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(360, 20)
        Me.Label4.TabIndex = 65
        Me.Label4.Text = "Fletes"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.fraCuentaX)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblDescX)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(528, 56)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 8)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(144, 16)
        Me.Label16.TabIndex = 67
        Me.Label16.Text = "Cuenta contable"
        '
        'fraCuentaX
        '
        Me.fraCuentaX.Controls.Add(Me.txtCc1x)
        Me.fraCuentaX.Controls.Add(Me.txtcc4x)
        Me.fraCuentaX.Controls.Add(Me.txtcc3x)
        Me.fraCuentaX.Controls.Add(Me.txtcc2x)
        Me.fraCuentaX.Location = New System.Drawing.Point(8, 19)
        Me.fraCuentaX.Name = "fraCuentaX"
        Me.fraCuentaX.Size = New System.Drawing.Size(144, 32)
        Me.fraCuentaX.TabIndex = 66
        Me.fraCuentaX.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(160, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(360, 20)
        Me.Label2.TabIndex = 65
        Me.Label2.Text = "Descuentos sobre compras"
        '
        'fraCta
        '
        Me.fraCta.Controls.Add(Me.Label1)
        Me.fraCta.Controls.Add(Me.lblDesc)
        Me.fraCta.Controls.Add(Me.Label10)
        Me.fraCta.Controls.Add(Me.fraCuenta)
        Me.fraCta.Location = New System.Drawing.Point(8, 8)
        Me.fraCta.Name = "fraCta"
        Me.fraCta.Size = New System.Drawing.Size(528, 56)
        Me.fraCta.TabIndex = 0
        Me.fraCta.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(160, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 20)
        Me.Label1.TabIndex = 65
        Me.Label1.Text = "Iva acreditable"
        '
        'fraCuenta
        '
        Me.fraCuenta.Controls.Add(Me.txtCc1)
        Me.fraCuenta.Controls.Add(Me.txtCc4)
        Me.fraCuenta.Controls.Add(Me.txtCc3)
        Me.fraCuenta.Controls.Add(Me.txtCc2)
        Me.fraCuenta.Location = New System.Drawing.Point(8, 19)
        Me.fraCuenta.Name = "fraCuenta"
        Me.fraCuenta.Size = New System.Drawing.Size(144, 32)
        Me.fraCuenta.TabIndex = 0
        Me.fraCuenta.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.ToolStripSeparator4})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(558, 44)
        Me.ToolStrip1.TabIndex = 188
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
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 44)
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 434)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 189
        Me.PicLogo.TabStop = False
        '
        'panCnt
        '
        Me.panCnt.Controls.Add(Me.lblBDCnt)
        Me.panCnt.Controls.Add(Me.PictureBox1)
        Me.panCnt.Location = New System.Drawing.Point(498, 416)
        Me.panCnt.Name = "panCnt"
        Me.panCnt.Size = New System.Drawing.Size(48, 45)
        Me.panCnt.TabIndex = 190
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
        'frmCom_ManCtaIva
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(558, 468)
        Me.Controls.Add(Me.panCnt)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.lblMsgBD)
        Me.Controls.Add(Me.fraCtaContab)
        Me.Controls.Add(Me.lblNomMes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ManCtaIva"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Definir Cuentas para Aplicación Contable"
        Me.cmnuCatCta5.ResumeLayout(False)
        Me.cmnuCatCta4.ResumeLayout(False)
        Me.cmnuCatCta6.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraCtaContab.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.fraCuentaX.ResumeLayout(False)
        Me.fraCuentaX.PerformLayout()
        Me.fraCta.ResumeLayout(False)
        Me.fraCuenta.ResumeLayout(False)
        Me.fraCuenta.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCnt.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
