Partial Public Class frmCom_ManParametros
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCom_ManParametros))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtTca = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkIva = New System.Windows.Forms.CheckBox()
        Me.lblIva = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAlmCom = New System.Windows.Forms.Label()
        Me.radD = New System.Windows.Forms.RadioButton()
        Me.radP = New System.Windows.Forms.RadioButton()
        Me.lblAlmVta = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtAlmCom = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.cmnuCom = New System.Windows.Forms.ContextMenu()
        Me.mnuConAlm = New System.Windows.Forms.MenuItem()
        Me.txtAlmVta = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.cmnuAlmVta = New System.Windows.Forms.ContextMenu()
        Me.mnuConAlmVta = New System.Windows.Forms.MenuItem()
        Me.txtTabIva = New ControlTextBoxEntero.clase_TextBoxEntero()
        Me.cmnuIva = New System.Windows.Forms.ContextMenu()
        Me.mnuConIva = New System.Windows.Forms.MenuItem()
        Me.fraMon = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAdu = New ControlTextBoxString.clase_TextBoxString()
        Me.chkAutIva = New System.Windows.Forms.CheckBox()
        Me.chkAutTca = New System.Windows.Forms.CheckBox()
        Me.chkAutMon = New System.Windows.Forms.CheckBox()
        Me.chkAutPco = New System.Windows.Forms.CheckBox()
        Me.lblTipPol = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkIntCnt = New System.Windows.Forms.CheckBox()
        Me.txtTp = New System.Windows.Forms.TextBox()
        Me.cmnTipPol = New System.Windows.Forms.ContextMenu()
        Me.cmnuConTipPol = New System.Windows.Forms.MenuItem()
        Me.lblMsgBD = New System.Windows.Forms.Label()
        Me.chkForCve = New System.Windows.Forms.CheckBox()
        Me.chkFacZro = New System.Windows.Forms.CheckBox()
        Me.chkInsZro = New System.Windows.Forms.CheckBox()
        Me.chkBorPol = New System.Windows.Forms.CheckBox()
        Me.chkCancPol = New System.Windows.Forms.CheckBox()
        Me.chkRegPru = New System.Windows.Forms.CheckBox()
        Me.cmbDias = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkTabApl = New System.Windows.Forms.CheckBox()
        Me.chkAltIns = New System.Windows.Forms.CheckBox()
        Me.chkPosb = New System.Windows.Forms.CheckBox()
        Me.chkAplCon = New System.Windows.Forms.CheckBox()
        Me.chkImpPol = New System.Windows.Forms.CheckBox()
        Me.chkCalc = New System.Windows.Forms.CheckBox()
        Me.chkCre = New System.Windows.Forms.CheckBox()
        Me.chkIntCxp = New System.Windows.Forms.CheckBox()
        Me.chkModCre = New System.Windows.Forms.CheckBox()
        Me.chkDiot = New System.Windows.Forms.CheckBox()
        Me.chkPerModIva = New System.Windows.Forms.CheckBox()
        Me.chkCrePol = New System.Windows.Forms.CheckBox()
        Me.chkTabApl2 = New System.Windows.Forms.CheckBox()
        Me.chkTabApl3 = New System.Windows.Forms.CheckBox()
        Me.chkModTxt = New System.Windows.Forms.CheckBox()
        Me.chkNoValImpFolFis = New System.Windows.Forms.CheckBox()
        Me.chkIncTodGpo = New System.Windows.Forms.CheckBox()
        Me.chkTipFac = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.cmbTipoFac = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtIvaRet = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtIsrRet = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtIdePrv = New System.Windows.Forms.TextBox()
        Me.cmsConPrv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarProveedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtIdeCli = New System.Windows.Forms.TextBox()
        Me.cmsConCli = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtPorRetIsr = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtPorOut = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtPorFle = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtPorRecRes = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtPorDes = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNomCom = New ControlTextBoxString.clase_TextBoxString()
        Me.chkNoFecEST = New System.Windows.Forms.CheckBox()
        Me.lblIns = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtIns = New System.Windows.Forms.TextBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarInsumosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtTipIns = New System.Windows.Forms.TextBox()
        Me.txtUrlSvrCorpCxp = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkGrabDocSvrCorpCxp = New System.Windows.Forms.CheckBox()
        Me.chkReFolFis = New System.Windows.Forms.CheckBox()
        Me.chkNoUpc = New System.Windows.Forms.CheckBox()
        Me.txtLicSvrCorpCxp = New System.Windows.Forms.TextBox()
        Me.txtIdSuc = New ControlTextBoxString.clase_TextBoxString()
        Me.chkHabRem = New System.Windows.Forms.CheckBox()
        Me.chkEnviar = New System.Windows.Forms.CheckBox()
        Me.chkEnvMai = New System.Windows.Forms.CheckBox()
        Me.chkConsIns = New System.Windows.Forms.CheckBox()
        Me.chkNoIniCom = New System.Windows.Forms.CheckBox()
        Me.chkNoRes = New System.Windows.Forms.CheckBox()
        Me.lblBDCnt = New System.Windows.Forms.Label()
        Me.chkRepEsp = New System.Windows.Forms.CheckBox()
        Me.chkSolImp = New System.Windows.Forms.CheckBox()
        Me.chkDscPro = New System.Windows.Forms.CheckBox()
        Me.chkExhPol = New System.Windows.Forms.CheckBox()
        Me.chkPed = New System.Windows.Forms.CheckBox()
        Me.chkSie = New System.Windows.Forms.CheckBox()
        Me.chkExhExi = New System.Windows.Forms.CheckBox()
        Me.chkDescuento = New System.Windows.Forms.CheckBox()
        Me.chkExhFac = New System.Windows.Forms.CheckBox()
        Me.chkDls = New System.Windows.Forms.CheckBox()
        Me.txtIva0 = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtIva1 = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtIva2 = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.txtIva3 = New ControlTextBoxDecimal.clase_TextBoxDecimal()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.chkFmtDes = New System.Windows.Forms.CheckBox()
        Me.chkEmp = New System.Windows.Forms.CheckBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtTelRem = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtEma = New ControlTextBoxString.clase_TextBoxString()
        Me.chkEnvWhat = New System.Windows.Forms.CheckBox()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.panCnt = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DatosToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.fraMon.SuspendLayout()
        Me.cmsConPrv.SuspendLayout()
        Me.cmsConCli.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.panCnt.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtTca
        '
        Me.txtTca.Location = New System.Drawing.Point(133, 55)
        Me.txtTca.MaxLength = 10
        Me.txtTca.Name = "txtTca"
        Me.txtTca.Size = New System.Drawing.Size(64, 20)
        Me.txtTca.TabIndex = 2
        Me.txtTca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtTca, "Tipo de cambio")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(13, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Tabla de iva"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label1, "Tabla de iva que se utiliza normalmente")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 20)
        Me.Label3.TabIndex = 38
        Me.Label3.Text = "Tipo de cambio"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label3, "Tipo de cambio")
        '
        'chkIva
        '
        Me.chkIva.AutoSize = True
        Me.chkIva.Location = New System.Drawing.Point(12, 276)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIva.Size = New System.Drawing.Size(291, 17)
        Me.chkIva.TabIndex = 20
        Me.chkIva.Text = "Calcular el iva, de acuerdo a la tabla asignada al insumo"
        Me.ToolTip1.SetToolTip(Me.chkIva, "Calcular el iva, de acuerdo a la tabla asignada al insumo")
        '
        'lblIva
        '
        Me.lblIva.Location = New System.Drawing.Point(149, 78)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(48, 20)
        Me.lblIva.TabIndex = 91
        Me.lblIva.Text = "16.00"
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Porcentaje de iva")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(13, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 20)
        Me.Label4.TabIndex = 92
        Me.Label4.Text = "Almacen de compra"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label4, "Almacen al que se compra normalmente (almacen general)")
        '
        'lblAlmCom
        '
        Me.lblAlmCom.Location = New System.Drawing.Point(157, 9)
        Me.lblAlmCom.Name = "lblAlmCom"
        Me.lblAlmCom.Size = New System.Drawing.Size(208, 20)
        Me.lblAlmCom.TabIndex = 94
        Me.lblAlmCom.Text = "ALMACEN"
        Me.lblAlmCom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblAlmCom, "Nombre del almacen")
        '
        'radD
        '
        Me.radD.Location = New System.Drawing.Point(8, 24)
        Me.radD.Name = "radD"
        Me.radD.Size = New System.Drawing.Size(64, 16)
        Me.radD.TabIndex = 1
        Me.radD.Text = "Dólares"
        Me.ToolTip1.SetToolTip(Me.radD, "Dólares")
        '
        'radP
        '
        Me.radP.Checked = True
        Me.radP.Location = New System.Drawing.Point(8, 8)
        Me.radP.Name = "radP"
        Me.radP.Size = New System.Drawing.Size(64, 16)
        Me.radP.TabIndex = 0
        Me.radP.TabStop = True
        Me.radP.Text = "Pesos"
        Me.ToolTip1.SetToolTip(Me.radP, "Pesos")
        '
        'lblAlmVta
        '
        Me.lblAlmVta.Location = New System.Drawing.Point(157, 32)
        Me.lblAlmVta.Name = "lblAlmVta"
        Me.lblAlmVta.Size = New System.Drawing.Size(208, 20)
        Me.lblAlmVta.TabIndex = 98
        Me.lblAlmVta.Text = "ALMACEN"
        Me.lblAlmVta.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblAlmVta, "Nombre del almacen")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(13, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 20)
        Me.Label8.TabIndex = 96
        Me.Label8.Text = "Almacen de venta"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label8, "Almacen del que se vende normalmente")
        '
        'txtAlmCom
        '
        Me.txtAlmCom.ContextMenu = Me.cmnuCom
        Me.txtAlmCom.Location = New System.Drawing.Point(133, 9)
        Me.txtAlmCom.MaxLength = 3
        Me.txtAlmCom.Name = "txtAlmCom"
        Me.txtAlmCom.Size = New System.Drawing.Size(24, 20)
        Me.txtAlmCom.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtAlmCom, "Clic derecho para consultar almacenes")
        '
        'cmnuCom
        '
        Me.cmnuCom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConAlm})
        '
        'mnuConAlm
        '
        Me.mnuConAlm.Index = 0
        Me.mnuConAlm.Text = "&Consultar almacenes"
        '
        'txtAlmVta
        '
        Me.txtAlmVta.ContextMenu = Me.cmnuAlmVta
        Me.txtAlmVta.Location = New System.Drawing.Point(133, 32)
        Me.txtAlmVta.MaxLength = 3
        Me.txtAlmVta.Name = "txtAlmVta"
        Me.txtAlmVta.Size = New System.Drawing.Size(24, 20)
        Me.txtAlmVta.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtAlmVta, "Clic derecho para consultar almacenes")
        '
        'cmnuAlmVta
        '
        Me.cmnuAlmVta.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConAlmVta})
        '
        'mnuConAlmVta
        '
        Me.mnuConAlmVta.Index = 0
        Me.mnuConAlmVta.Text = "&Consultar almacenes"
        '
        'txtTabIva
        '
        Me.txtTabIva.ContextMenu = Me.cmnuIva
        Me.txtTabIva.Location = New System.Drawing.Point(133, 78)
        Me.txtTabIva.MaxLength = 1
        Me.txtTabIva.Name = "txtTabIva"
        Me.txtTabIva.Size = New System.Drawing.Size(16, 20)
        Me.txtTabIva.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtTabIva, "Clic derecho para consultar tablas de iva")
        '
        'cmnuIva
        '
        Me.cmnuIva.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConIva})
        '
        'mnuConIva
        '
        Me.mnuConIva.Index = 0
        Me.mnuConIva.Text = "&Consultar tablas de iva"
        '
        'fraMon
        '
        Me.fraMon.Controls.Add(Me.radD)
        Me.fraMon.Controls.Add(Me.radP)
        Me.fraMon.Location = New System.Drawing.Point(285, 50)
        Me.fraMon.Name = "fraMon"
        Me.fraMon.Size = New System.Drawing.Size(80, 48)
        Me.fraMon.TabIndex = 1
        Me.fraMon.TabStop = False
        Me.ToolTip1.SetToolTip(Me.fraMon, "Moneda de la factura")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(13, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 20)
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "Aduana"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label2, "Aduana de importación")
        '
        'txtAdu
        '
        Me.txtAdu.Location = New System.Drawing.Point(133, 101)
        Me.txtAdu.MaxLength = 20
        Me.txtAdu.Name = "txtAdu"
        Me.txtAdu.Size = New System.Drawing.Size(232, 20)
        Me.txtAdu.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtAdu, "Aduana de importación")
        '
        'chkAutIva
        '
        Me.chkAutIva.AutoSize = True
        Me.chkAutIva.Location = New System.Drawing.Point(12, 97)
        Me.chkAutIva.Name = "chkAutIva"
        Me.chkAutIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutIva.Size = New System.Drawing.Size(174, 17)
        Me.chkAutIva.TabIndex = 21
        Me.chkAutIva.Text = "Permitir modificar la tabla de iva"
        Me.ToolTip1.SetToolTip(Me.chkAutIva, "Permitir modificar la tabla de iva")
        '
        'chkAutTca
        '
        Me.chkAutTca.AutoSize = True
        Me.chkAutTca.Location = New System.Drawing.Point(12, 113)
        Me.chkAutTca.Name = "chkAutTca"
        Me.chkAutTca.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutTca.Size = New System.Drawing.Size(188, 17)
        Me.chkAutTca.TabIndex = 22
        Me.chkAutTca.Text = "Permitir modificar el tipo de cambio"
        Me.ToolTip1.SetToolTip(Me.chkAutTca, "Permitir modificar el tipo de cambio")
        '
        'chkAutMon
        '
        Me.chkAutMon.AutoSize = True
        Me.chkAutMon.Location = New System.Drawing.Point(12, 129)
        Me.chkAutMon.Name = "chkAutMon"
        Me.chkAutMon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutMon.Size = New System.Drawing.Size(192, 17)
        Me.chkAutMon.TabIndex = 23
        Me.chkAutMon.Text = "Permitir modificar el tipo de moneda"
        Me.ToolTip1.SetToolTip(Me.chkAutMon, "Permitir modificar el tipo de moneda")
        '
        'chkAutPco
        '
        Me.chkAutPco.AutoSize = True
        Me.chkAutPco.Location = New System.Drawing.Point(12, 51)
        Me.chkAutPco.Name = "chkAutPco"
        Me.chkAutPco.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutPco.Size = New System.Drawing.Size(201, 17)
        Me.chkAutPco.TabIndex = 24
        Me.chkAutPco.Text = "Permitir modificar el precio de compra"
        Me.ToolTip1.SetToolTip(Me.chkAutPco, "Permitir modificar el precio de compra")
        '
        'lblTipPol
        '
        Me.lblTipPol.Location = New System.Drawing.Point(161, 124)
        Me.lblTipPol.Name = "lblTipPol"
        Me.lblTipPol.Size = New System.Drawing.Size(204, 20)
        Me.lblTipPol.TabIndex = 103
        Me.lblTipPol.Text = "COMPRAS"
        Me.lblTipPol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblTipPol, "Descripción del tipo de póliza")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(13, 124)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 20)
        Me.Label6.TabIndex = 102
        Me.Label6.Text = "Tipo de póliza"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label6, "Tipo de póliza.  PC = poliza de compras")
        '
        'chkIntCnt
        '
        Me.chkIntCnt.ForeColor = System.Drawing.Color.Red
        Me.chkIntCnt.Location = New System.Drawing.Point(12, 425)
        Me.chkIntCnt.Name = "chkIntCnt"
        Me.chkIntCnt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIntCnt.Size = New System.Drawing.Size(312, 16)
        Me.chkIntCnt.TabIndex = 26
        Me.chkIntCnt.Text = "Activar interfase a Contabilidad"
        Me.ToolTip1.SetToolTip(Me.chkIntCnt, "Activar interfase a Contabilidad")
        '
        'txtTp
        '
        Me.txtTp.ContextMenu = Me.cmnTipPol
        Me.txtTp.Location = New System.Drawing.Point(133, 124)
        Me.txtTp.MaxLength = 2
        Me.txtTp.Name = "txtTp"
        Me.txtTp.Size = New System.Drawing.Size(24, 20)
        Me.txtTp.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtTp, "Clic derecho para consultar tipos de póliza")
        '
        'cmnTipPol
        '
        Me.cmnTipPol.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuConTipPol})
        '
        'cmnuConTipPol
        '
        Me.cmnuConTipPol.Index = 0
        Me.cmnuConTipPol.Text = "&Consultar tipos de póliza"
        '
        'lblMsgBD
        '
        Me.lblMsgBD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsgBD.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgBD.ForeColor = System.Drawing.Color.Red
        Me.lblMsgBD.Location = New System.Drawing.Point(174, 448)
        Me.lblMsgBD.Name = "lblMsgBD"
        Me.lblMsgBD.Size = New System.Drawing.Size(160, 27)
        Me.lblMsgBD.TabIndex = 117
        Me.lblMsgBD.Text = "Interfase a Contabilidad inactivada.  BDCnt_000999_2008 sin conexión."
        Me.ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad inactivada.")
        Me.lblMsgBD.Visible = False
        '
        'chkForCve
        '
        Me.chkForCve.AutoSize = True
        Me.chkForCve.Location = New System.Drawing.Point(12, 192)
        Me.chkForCve.Name = "chkForCve"
        Me.chkForCve.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkForCve.Size = New System.Drawing.Size(270, 17)
        Me.chkForCve.TabIndex = 28
        Me.chkForCve.Text = "Utilizar clave UPC / SKU, en Compras e Inventarios"
        Me.ToolTip1.SetToolTip(Me.chkForCve, "Utilizar clave UPC / SKU, en el Sistema de Compras e Inventarios.")
        '
        'chkFacZro
        '
        Me.chkFacZro.AutoSize = True
        Me.chkFacZro.Location = New System.Drawing.Point(12, 6)
        Me.chkFacZro.Name = "chkFacZro"
        Me.chkFacZro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFacZro.Size = New System.Drawing.Size(242, 17)
        Me.chkFacZro.TabIndex = 29
        Me.chkFacZro.Text = "Permitir facturas y ordenes de compra en cero"
        Me.ToolTip1.SetToolTip(Me.chkFacZro, "Permitir facturas y ordens de compra en cero")
        '
        'chkInsZro
        '
        Me.chkInsZro.AutoSize = True
        Me.chkInsZro.Location = New System.Drawing.Point(12, 22)
        Me.chkInsZro.Name = "chkInsZro"
        Me.chkInsZro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInsZro.Size = New System.Drawing.Size(178, 17)
        Me.chkInsZro.TabIndex = 30
        Me.chkInsZro.Text = "Permitir insumos con precio cero"
        Me.ToolTip1.SetToolTip(Me.chkInsZro, "Permitir insumos con precio cero")
        '
        'chkBorPol
        '
        Me.chkBorPol.ForeColor = System.Drawing.Color.Red
        Me.chkBorPol.Location = New System.Drawing.Point(12, 362)
        Me.chkBorPol.Name = "chkBorPol"
        Me.chkBorPol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkBorPol.Size = New System.Drawing.Size(312, 16)
        Me.chkBorPol.TabIndex = 34
        Me.chkBorPol.Text = "Borrar póliza contable, al borrar facturas."
        Me.ToolTip1.SetToolTip(Me.chkBorPol, "Borrar póliza contable automáticamente, al borrar facturas.")
        '
        'chkCancPol
        '
        Me.chkCancPol.ForeColor = System.Drawing.Color.Red
        Me.chkCancPol.Location = New System.Drawing.Point(12, 377)
        Me.chkCancPol.Name = "chkCancPol"
        Me.chkCancPol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCancPol.Size = New System.Drawing.Size(312, 16)
        Me.chkCancPol.TabIndex = 36
        Me.chkCancPol.Text = "Cancelar póliza contable, al borrar facturas."
        Me.ToolTip1.SetToolTip(Me.chkCancPol, "Cancelar póliza contable automáticamente, al borrar facturas.")
        '
        'chkRegPru
        '
        Me.chkRegPru.AutoSize = True
        Me.chkRegPru.Location = New System.Drawing.Point(12, 209)
        Me.chkRegPru.Name = "chkRegPru"
        Me.chkRegPru.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRegPru.Size = New System.Drawing.Size(250, 17)
        Me.chkRegPru.TabIndex = 37
        Me.chkRegPru.Text = "No registrar en costos insumos con precio cero."
        Me.ToolTip1.SetToolTip(Me.chkRegPru, "No registrar en costos insumos con precio cero.")
        '
        'cmbDias
        '
        Me.cmbDias.DisplayMember = "30"
        Me.cmbDias.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDias.Items.AddRange(New Object() {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30"})
        Me.cmbDias.Location = New System.Drawing.Point(224, 77)
        Me.cmbDias.Name = "cmbDias"
        Me.cmbDias.Size = New System.Drawing.Size(40, 21)
        Me.cmbDias.TabIndex = 70
        Me.ToolTip1.SetToolTip(Me.cmbDias, "Dias de cálculo para compra sugerida")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(224, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 16)
        Me.Label5.TabIndex = 69
        Me.Label5.Text = "Dias"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label5, "Dias de cálculo para compra sugerida")
        '
        'chkTabApl
        '
        Me.chkTabApl.ForeColor = System.Drawing.Color.Blue
        Me.chkTabApl.Location = New System.Drawing.Point(12, 276)
        Me.chkTabApl.Name = "chkTabApl"
        Me.chkTabApl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTabApl.Size = New System.Drawing.Size(320, 16)
        Me.chkTabApl.TabIndex = 44
        Me.chkTabApl.Text = "Crear póliza, utilizando cuenta de iva asignada a zona"
        Me.ToolTip1.SetToolTip(Me.chkTabApl, "Crear póliza, utilizando cuenta de iva asignada a zona")
        '
        'chkAltIns
        '
        Me.chkAltIns.AutoSize = True
        Me.chkAltIns.Location = New System.Drawing.Point(12, 225)
        Me.chkAltIns.Name = "chkAltIns"
        Me.chkAltIns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAltIns.Size = New System.Drawing.Size(226, 17)
        Me.chkAltIns.TabIndex = 45
        Me.chkAltIns.Text = "Utilizar forma de alta de insumos de costos"
        Me.ToolTip1.SetToolTip(Me.chkAltIns, "Utilizar forma de alta de insumos de costos")
        '
        'chkPosb
        '
        Me.chkPosb.AutoSize = True
        Me.chkPosb.Location = New System.Drawing.Point(12, 242)
        Me.chkPosb.Name = "chkPosb"
        Me.chkPosb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPosb.Size = New System.Drawing.Size(232, 17)
        Me.chkPosb.TabIndex = 47
        Me.chkPosb.Text = "No validar Base de Datos de ventas POS-B"
        Me.ToolTip1.SetToolTip(Me.chkPosb, "No validar Base de Datos de ventas POS-B")
        '
        'chkAplCon
        '
        Me.chkAplCon.ForeColor = System.Drawing.Color.Red
        Me.chkAplCon.Location = New System.Drawing.Point(12, 393)
        Me.chkAplCon.Name = "chkAplCon"
        Me.chkAplCon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAplCon.Size = New System.Drawing.Size(312, 16)
        Me.chkAplCon.TabIndex = 48
        Me.chkAplCon.Text = "No grabar aplicación contable al registrar compras"
        Me.ToolTip1.SetToolTip(Me.chkAplCon, "No grabar aplicación contable al registrar compras")
        '
        'chkImpPol
        '
        Me.chkImpPol.AutoSize = True
        Me.chkImpPol.Location = New System.Drawing.Point(12, 176)
        Me.chkImpPol.Name = "chkImpPol"
        Me.chkImpPol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkImpPol.Size = New System.Drawing.Size(232, 17)
        Me.chkImpPol.TabIndex = 50
        Me.chkImpPol.Text = "Imprimir póliza contable, al registrar compras"
        Me.ToolTip1.SetToolTip(Me.chkImpPol, "Imprimir póliza contable, al registrar compras")
        '
        'chkCalc
        '
        Me.chkCalc.AutoSize = True
        Me.chkCalc.Location = New System.Drawing.Point(12, 259)
        Me.chkCalc.Name = "chkCalc"
        Me.chkCalc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCalc.Size = New System.Drawing.Size(249, 17)
        Me.chkCalc.TabIndex = 52
        Me.chkCalc.Text = "Calcular atomáticamente al entrar, en consultas"
        Me.ToolTip1.SetToolTip(Me.chkCalc, "Calcular atomáticamente al entrar, en consultas.")
        '
        'chkCre
        '
        Me.chkCre.ForeColor = System.Drawing.Color.Red
        Me.chkCre.Location = New System.Drawing.Point(12, 347)
        Me.chkCre.Name = "chkCre"
        Me.chkCre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCre.Size = New System.Drawing.Size(312, 16)
        Me.chkCre.TabIndex = 26
        Me.chkCre.Text = "Crédito.  Registrar compra en cuentas por pagar."
        Me.ToolTip1.SetToolTip(Me.chkCre, "Crédito.  Registrar compra en cuentas por pagar.")
        '
        'chkIntCxp
        '
        Me.chkIntCxp.ForeColor = System.Drawing.Color.Red
        Me.chkIntCxp.Location = New System.Drawing.Point(12, 409)
        Me.chkIntCxp.Name = "chkIntCxp"
        Me.chkIntCxp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIntCxp.Size = New System.Drawing.Size(312, 16)
        Me.chkIntCxp.TabIndex = 53
        Me.chkIntCxp.Text = "Activar interfase a Cuentas por Pagar"
        Me.ToolTip1.SetToolTip(Me.chkIntCxp, "Activar interfase a Cuentas por Pagar")
        '
        'chkModCre
        '
        Me.chkModCre.AutoSize = True
        Me.chkModCre.Location = New System.Drawing.Point(12, 67)
        Me.chkModCre.Name = "chkModCre"
        Me.chkModCre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkModCre.Size = New System.Drawing.Size(209, 17)
        Me.chkModCre.TabIndex = 27
        Me.chkModCre.Text = "No permitir modificar opción de crédito."
        Me.ToolTip1.SetToolTip(Me.chkModCre, "No permitir modificar opción de crédito.")
        '
        'chkDiot
        '
        Me.chkDiot.ForeColor = System.Drawing.Color.Red
        Me.chkDiot.Location = New System.Drawing.Point(12, 330)
        Me.chkDiot.Name = "chkDiot"
        Me.chkDiot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDiot.Size = New System.Drawing.Size(312, 16)
        Me.chkDiot.TabIndex = 28
        Me.chkDiot.Text = "Registrar en Diot"
        Me.ToolTip1.SetToolTip(Me.chkDiot, "Registrar en Diot")
        '
        'chkPerModIva
        '
        Me.chkPerModIva.AutoSize = True
        Me.chkPerModIva.Location = New System.Drawing.Point(12, 36)
        Me.chkPerModIva.Name = "chkPerModIva"
        Me.chkPerModIva.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPerModIva.Size = New System.Drawing.Size(252, 17)
        Me.chkPerModIva.TabIndex = 54
        Me.chkPerModIva.Text = "Permitir modificar impuestos al registrar compras."
        Me.ToolTip1.SetToolTip(Me.chkPerModIva, "Permitir modificar el total de iva, ieps, retención de iva y retención de isr.")
        '
        'chkCrePol
        '
        Me.chkCrePol.AutoSize = True
        Me.chkCrePol.Location = New System.Drawing.Point(12, 81)
        Me.chkCrePol.Name = "chkCrePol"
        Me.chkCrePol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCrePol.Size = New System.Drawing.Size(216, 17)
        Me.chkCrePol.TabIndex = 56
        Me.chkCrePol.Text = "Permitir crear póliza al modificar compras"
        Me.ToolTip1.SetToolTip(Me.chkCrePol, "Permitir crear póliza contable al modificar compras.  Compras sin póliza asignada" & _
                ".")
        '
        'chkTabApl2
        '
        Me.chkTabApl2.ForeColor = System.Drawing.Color.Blue
        Me.chkTabApl2.Location = New System.Drawing.Point(12, 292)
        Me.chkTabApl2.Name = "chkTabApl2"
        Me.chkTabApl2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTabApl2.Size = New System.Drawing.Size(312, 16)
        Me.chkTabApl2.TabIndex = 55
        Me.chkTabApl2.Text = "Crear póliza, utilizando tabla para aplicación contable."
        Me.ToolTip1.SetToolTip(Me.chkTabApl2, "Crear póliza, utilizando tabla para aplicación contable.")
        '
        'chkTabApl3
        '
        Me.chkTabApl3.AutoSize = True
        Me.chkTabApl3.ForeColor = System.Drawing.Color.Blue
        Me.chkTabApl3.Location = New System.Drawing.Point(12, 308)
        Me.chkTabApl3.Name = "chkTabApl3"
        Me.chkTabApl3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTabApl3.Size = New System.Drawing.Size(304, 17)
        Me.chkTabApl3.TabIndex = 58
        Me.chkTabApl3.Text = "Crear póliza, utilizando cuenta contable asignada al insumo"
        Me.ToolTip1.SetToolTip(Me.chkTabApl3, "Crear póliza, utilizando tabla para aplicación contable.")
        '
        'chkModTxt
        '
        Me.chkModTxt.AutoSize = True
        Me.chkModTxt.Location = New System.Drawing.Point(12, 145)
        Me.chkModTxt.Name = "chkModTxt"
        Me.chkModTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkModTxt.Size = New System.Drawing.Size(289, 17)
        Me.chkModTxt.TabIndex = 57
        Me.chkModTxt.Text = "Permitir modificar el texto del insumo al registrar compras"
        Me.ToolTip1.SetToolTip(Me.chkModTxt, "Permitir modificar el texto del insumo al registrar compras")
        '
        'chkNoValImpFolFis
        '
        Me.chkNoValImpFolFis.AutoSize = True
        Me.chkNoValImpFolFis.Location = New System.Drawing.Point(12, 292)
        Me.chkNoValImpFolFis.Name = "chkNoValImpFolFis"
        Me.chkNoValImpFolFis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoValImpFolFis.Size = New System.Drawing.Size(129, 17)
        Me.chkNoValImpFolFis.TabIndex = 53
        Me.chkNoValImpFolFis.Text = "No validar Folio Fiscal"
        Me.ToolTip1.SetToolTip(Me.chkNoValImpFolFis, "Permitir crear documentos XML sin validar información de folio fiscal")
        '
        'chkIncTodGpo
        '
        Me.chkIncTodGpo.AutoSize = True
        Me.chkIncTodGpo.Location = New System.Drawing.Point(12, 308)
        Me.chkIncTodGpo.Name = "chkIncTodGpo"
        Me.chkIncTodGpo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncTodGpo.Size = New System.Drawing.Size(321, 17)
        Me.chkIncTodGpo.TabIndex = 129
        Me.chkIncTodGpo.Text = "Incluir sólo grupos seleccionados en reporte especial gpo - alm"
        Me.ToolTip1.SetToolTip(Me.chkIncTodGpo, "Incluir sólo grupos seleccionados en reporte especial grupo - almacén")
        '
        'chkTipFac
        '
        Me.chkTipFac.AutoSize = True
        Me.chkTipFac.Location = New System.Drawing.Point(12, 159)
        Me.chkTipFac.Name = "chkTipFac"
        Me.chkTipFac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTipFac.Size = New System.Drawing.Size(183, 17)
        Me.chkTipFac.TabIndex = 145
        Me.chkTipFac.Text = "Habilitar modificar tipo de  factura"
        Me.chkTipFac.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkTipFac, "Habilitar modificar tipo de  factura al facturar")
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(120, 111)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(104, 16)
        Me.Label27.TabIndex = 2
        Me.Label27.Text = "Tipo de Factura"
        Me.ToolTip1.SetToolTip(Me.Label27, "Tipo de Factura")
        '
        'cmbTipoFac
        '
        Me.cmbTipoFac.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTipoFac.Items.AddRange(New Object() {"Factura", "Honorarios", "Arrendamiento", "Desperdicio", "Rec Residuos", "Fletes", "Subcontratación", "Retención ISR"})
        Me.cmbTipoFac.Location = New System.Drawing.Point(119, 127)
        Me.cmbTipoFac.Name = "cmbTipoFac"
        Me.cmbTipoFac.Size = New System.Drawing.Size(104, 21)
        Me.cmbTipoFac.TabIndex = 0
        Me.cmbTipoFac.TabStop = False
        Me.ToolTip1.SetToolTip(Me.cmbTipoFac, "Tipo de documento")
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(82, 161)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(69, 16)
        Me.Label29.TabIndex = 8
        Me.Label29.Text = "Iva retenido"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label29, "Factor de Iva Retenido")
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(18, 161)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(64, 16)
        Me.Label31.TabIndex = 6
        Me.Label31.Text = "Isr retenido"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label31, "Porcentaje de Isr retenido")
        '
        'txtIvaRet
        '
        Me.txtIvaRet.Location = New System.Drawing.Point(82, 177)
        Me.txtIvaRet.MaxLength = 10
        Me.txtIvaRet.Name = "txtIvaRet"
        Me.txtIvaRet.Size = New System.Drawing.Size(69, 20)
        Me.txtIvaRet.TabIndex = 1
        Me.txtIvaRet.Text = "0.000000"
        Me.txtIvaRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIvaRet, "Factor de Iva Retenido")
        '
        'txtIsrRet
        '
        Me.txtIsrRet.Location = New System.Drawing.Point(18, 177)
        Me.txtIsrRet.MaxLength = 10
        Me.txtIsrRet.Name = "txtIsrRet"
        Me.txtIsrRet.Size = New System.Drawing.Size(64, 20)
        Me.txtIsrRet.TabIndex = 0
        Me.txtIsrRet.Text = "0.000000"
        Me.txtIsrRet.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIsrRet, "Porcentaje de Isr retenido")
        '
        'txtIdePrv
        '
        Me.txtIdePrv.ContextMenuStrip = Me.cmsConPrv
        Me.txtIdePrv.Location = New System.Drawing.Point(62, 128)
        Me.txtIdePrv.MaxLength = 5
        Me.txtIdePrv.Name = "txtIdePrv"
        Me.txtIdePrv.Size = New System.Drawing.Size(43, 20)
        Me.txtIdePrv.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtIdePrv, "Clic derecho para consultar proveedores")
        '
        'cmsConPrv
        '
        Me.cmsConPrv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarProveedoresToolStripMenuItem})
        Me.cmsConPrv.Name = "cmsConPrv"
        Me.cmsConPrv.Size = New System.Drawing.Size(194, 26)
        '
        'ConsultarProveedoresToolStripMenuItem
        '
        Me.ConsultarProveedoresToolStripMenuItem.Name = "ConsultarProveedoresToolStripMenuItem"
        Me.ConsultarProveedoresToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.ConsultarProveedoresToolStripMenuItem.Text = "&Consultar proveedores"
        '
        'txtIdeCli
        '
        Me.txtIdeCli.ContextMenuStrip = Me.cmsConCli
        Me.txtIdeCli.Location = New System.Drawing.Point(18, 128)
        Me.txtIdeCli.MaxLength = 5
        Me.txtIdeCli.Name = "txtIdeCli"
        Me.txtIdeCli.Size = New System.Drawing.Size(43, 20)
        Me.txtIdeCli.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtIdeCli, "Clic derecho para consultar clientes")
        '
        'cmsConCli
        '
        Me.cmsConCli.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarClientesToolStripMenuItem})
        Me.cmsConCli.Name = "cmsConCli"
        Me.cmsConCli.Size = New System.Drawing.Size(169, 26)
        '
        'ConsultarClientesToolStripMenuItem
        '
        Me.ConsultarClientesToolStripMenuItem.Name = "ConsultarClientesToolStripMenuItem"
        Me.ConsultarClientesToolStripMenuItem.Size = New System.Drawing.Size(168, 22)
        Me.ConsultarClientesToolStripMenuItem.Text = "&Consultar clientes"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(62, 112)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(43, 16)
        Me.Label28.TabIndex = 10
        Me.Label28.Text = "Prov"
        Me.ToolTip1.SetToolTip(Me.Label28, "Identificación como proveedor")
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(18, 112)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(43, 16)
        Me.Label30.TabIndex = 8
        Me.Label30.Text = "Cliente"
        Me.ToolTip1.SetToolTip(Me.Label30, "Identificación como cliente")
        '
        'txtPorRetIsr
        '
        Me.txtPorRetIsr.Location = New System.Drawing.Point(90, 268)
        Me.txtPorRetIsr.MaxLength = 10
        Me.txtPorRetIsr.Name = "txtPorRetIsr"
        Me.txtPorRetIsr.Size = New System.Drawing.Size(69, 20)
        Me.txtPorRetIsr.TabIndex = 13
        Me.txtPorRetIsr.Text = "0.0000"
        Me.txtPorRetIsr.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPorRetIsr, "Porcentaje de retención ISR Resico")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(89, 252)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(69, 16)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "% RetIsr"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label14, "Porcentaje de retención ISR Resico")
        '
        'txtPorOut
        '
        Me.txtPorOut.Location = New System.Drawing.Point(18, 268)
        Me.txtPorOut.MaxLength = 10
        Me.txtPorOut.Name = "txtPorOut"
        Me.txtPorOut.Size = New System.Drawing.Size(69, 20)
        Me.txtPorOut.TabIndex = 3
        Me.txtPorOut.Text = "0.0000"
        Me.txtPorOut.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPorOut, "Porcentaje de subcontratación")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(20, 252)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(69, 16)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "% SubC"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label12, "Porcentaje de subcontratación")
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(159, 209)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(69, 16)
        Me.Label34.TabIndex = 10
        Me.Label34.Text = "% Fletes"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label34, "Porcentaje de fletes")
        '
        'txtPorFle
        '
        Me.txtPorFle.Location = New System.Drawing.Point(159, 225)
        Me.txtPorFle.MaxLength = 10
        Me.txtPorFle.Name = "txtPorFle"
        Me.txtPorFle.Size = New System.Drawing.Size(69, 20)
        Me.txtPorFle.TabIndex = 2
        Me.txtPorFle.Text = "0.0000"
        Me.txtPorFle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPorFle, "Porentaje de fletes")
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(89, 209)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(69, 16)
        Me.Label32.TabIndex = 8
        Me.Label32.Text = "% Rec Res"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label32, "Porentaje de recolección de residuos")
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(21, 209)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(69, 16)
        Me.Label33.TabIndex = 6
        Me.Label33.Text = "% Desp"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ToolTip1.SetToolTip(Me.Label33, "Porcentaje de desperdicio")
        '
        'txtPorRecRes
        '
        Me.txtPorRecRes.Location = New System.Drawing.Point(89, 225)
        Me.txtPorRecRes.MaxLength = 10
        Me.txtPorRecRes.Name = "txtPorRecRes"
        Me.txtPorRecRes.Size = New System.Drawing.Size(69, 20)
        Me.txtPorRecRes.TabIndex = 1
        Me.txtPorRecRes.Text = "0.0000"
        Me.txtPorRecRes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPorRecRes, "Porentaje de recolección de residuos")
        '
        'txtPorDes
        '
        Me.txtPorDes.Location = New System.Drawing.Point(18, 225)
        Me.txtPorDes.MaxLength = 10
        Me.txtPorDes.Name = "txtPorDes"
        Me.txtPorDes.Size = New System.Drawing.Size(69, 20)
        Me.txtPorDes.TabIndex = 0
        Me.txtPorDes.Text = "0.0000"
        Me.txtPorDes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPorDes, "Porcentaje de desperdicio")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(13, 147)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 20)
        Me.Label7.TabIndex = 169
        Me.Label7.Text = "Nombre Comercial"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label7, "Nombre Comercial. Se utiliza para etiquetas.")
        '
        'txtNomCom
        '
        Me.txtNomCom.Location = New System.Drawing.Point(133, 147)
        Me.txtNomCom.MaxLength = 80
        Me.txtNomCom.Name = "txtNomCom"
        Me.txtNomCom.Size = New System.Drawing.Size(232, 20)
        Me.txtNomCom.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtNomCom, "Nombre Comercial. Se utiliza para etiquetas.")
        '
        'chkNoFecEST
        '
        Me.chkNoFecEST.AutoSize = True
        Me.chkNoFecEST.Location = New System.Drawing.Point(12, 324)
        Me.chkNoFecEST.Name = "chkNoFecEST"
        Me.chkNoFecEST.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoFecEST.Size = New System.Drawing.Size(247, 17)
        Me.chkNoFecEST.TabIndex = 133
        Me.chkNoFecEST.Text = "Inhabilitar modificar fecha en Ent/Sal/Tra/Com"
        Me.ToolTip1.SetToolTip(Me.chkNoFecEST, "Inhabilitar modificar fecha en Ent/Sal/Tra/Com")
        '
        'lblIns
        '
        Me.lblIns.Location = New System.Drawing.Point(197, 170)
        Me.lblIns.Name = "lblIns"
        Me.lblIns.Size = New System.Drawing.Size(168, 20)
        Me.lblIns.TabIndex = 173
        Me.lblIns.Text = "COMENTARIO"
        Me.lblIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblIns, "Nombre del insumo")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(13, 170)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(105, 20)
        Me.Label13.TabIndex = 172
        Me.Label13.Text = "Comentario-insumo"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label13, "Insumo para insertar comentarios")
        '
        'txtIns
        '
        Me.txtIns.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtIns.Location = New System.Drawing.Point(151, 170)
        Me.txtIns.MaxLength = 5
        Me.txtIns.Name = "txtIns"
        Me.txtIns.Size = New System.Drawing.Size(40, 20)
        Me.txtIns.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtIns, "Clic derecho para consultar insumos")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarInsumosToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(174, 26)
        '
        'ConsultarInsumosToolStripMenuItem
        '
        Me.ConsultarInsumosToolStripMenuItem.Name = "ConsultarInsumosToolStripMenuItem"
        Me.ConsultarInsumosToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ConsultarInsumosToolStripMenuItem.Text = "&Consultar insumos"
        '
        'txtTipIns
        '
        Me.txtTipIns.ContextMenuStrip = Me.ContextMenuStrip1
        Me.txtTipIns.Location = New System.Drawing.Point(133, 170)
        Me.txtTipIns.MaxLength = 1
        Me.txtTipIns.Name = "txtTipIns"
        Me.txtTipIns.Size = New System.Drawing.Size(16, 20)
        Me.txtTipIns.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtTipIns, "Clic derecho para consultar insumos")
        '
        'txtUrlSvrCorpCxp
        '
        Me.txtUrlSvrCorpCxp.Location = New System.Drawing.Point(133, 193)
        Me.txtUrlSvrCorpCxp.MaxLength = 40
        Me.txtUrlSvrCorpCxp.Name = "txtUrlSvrCorpCxp"
        Me.txtUrlSvrCorpCxp.Size = New System.Drawing.Size(232, 20)
        Me.txtUrlSvrCorpCxp.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtUrlSvrCorpCxp, "IP servidor corporativo o no-ip de Cuentas por Pagar")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(13, 193)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 20)
        Me.Label9.TabIndex = 176
        Me.Label9.Text = "IP svr corporativo CxP"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label9, "IP servidor corporativo o no-ip de Cuentas por Pagar")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(13, 238)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 20)
        Me.Label10.TabIndex = 177
        Me.Label10.Text = "ID de sucursal"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label10, "Identificador de sucursal")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(13, 216)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 20)
        Me.Label11.TabIndex = 179
        Me.Label11.Text = "Licencia Svr CxP"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label11, "Licencia de Sevidor Corporativo de Cuentas por Pagar")
        '
        'chkGrabDocSvrCorpCxp
        '
        Me.chkGrabDocSvrCorpCxp.AutoSize = True
        Me.chkGrabDocSvrCorpCxp.Location = New System.Drawing.Point(12, 340)
        Me.chkGrabDocSvrCorpCxp.Name = "chkGrabDocSvrCorpCxp"
        Me.chkGrabDocSvrCorpCxp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkGrabDocSvrCorpCxp.Size = New System.Drawing.Size(262, 17)
        Me.chkGrabDocSvrCorpCxp.TabIndex = 134
        Me.chkGrabDocSvrCorpCxp.Text = "Grabar documento en servidor corporativo de CxP"
        Me.ToolTip1.SetToolTip(Me.chkGrabDocSvrCorpCxp, "Grabar documento en servidor corporativo de CxP")
        '
        'chkReFolFis
        '
        Me.chkReFolFis.AutoSize = True
        Me.chkReFolFis.Location = New System.Drawing.Point(12, 436)
        Me.chkReFolFis.Name = "chkReFolFis"
        Me.chkReFolFis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkReFolFis.Size = New System.Drawing.Size(253, 17)
        Me.chkReFolFis.TabIndex = 135
        Me.chkReFolFis.Text = "Requerir folio fiscal (Uuid) para registrar compras"
        Me.ToolTip1.SetToolTip(Me.chkReFolFis, "Requerir folio fiscal (Uuid) para registrar compras")
        Me.chkReFolFis.Visible = False
        '
        'chkNoUpc
        '
        Me.chkNoUpc.AutoSize = True
        Me.chkNoUpc.Location = New System.Drawing.Point(12, 356)
        Me.chkNoUpc.Name = "chkNoUpc"
        Me.chkNoUpc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoUpc.Size = New System.Drawing.Size(218, 17)
        Me.chkNoUpc.TabIndex = 136
        Me.chkNoUpc.Text = "No registrar automáticamente al leer Upc"
        Me.ToolTip1.SetToolTip(Me.chkNoUpc, "No registrar automáticamente al leer Upc")
        '
        'txtLicSvrCorpCxp
        '
        Me.txtLicSvrCorpCxp.Location = New System.Drawing.Point(133, 216)
        Me.txtLicSvrCorpCxp.Name = "txtLicSvrCorpCxp"
        Me.txtLicSvrCorpCxp.Size = New System.Drawing.Size(46, 20)
        Me.txtLicSvrCorpCxp.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtLicSvrCorpCxp, "Licencia del servidor corporativo de Cxp.   6 dígitos.")
        '
        'txtIdSuc
        '
        Me.txtIdSuc.Location = New System.Drawing.Point(133, 238)
        Me.txtIdSuc.MaxLength = 20
        Me.txtIdSuc.Name = "txtIdSuc"
        Me.txtIdSuc.Size = New System.Drawing.Size(24, 20)
        Me.txtIdSuc.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.txtIdSuc, "Identificador de Sucursal")
        '
        'chkHabRem
        '
        Me.chkHabRem.AutoSize = True
        Me.chkHabRem.Location = New System.Drawing.Point(12, 372)
        Me.chkHabRem.Name = "chkHabRem"
        Me.chkHabRem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkHabRem.Size = New System.Drawing.Size(210, 17)
        Me.chkHabRem.TabIndex = 137
        Me.chkHabRem.Text = "Habilitar remisiones al registrar compras"
        Me.ToolTip1.SetToolTip(Me.chkHabRem, "Habilitar remisiones al registrar compras")
        '
        'chkEnviar
        '
        Me.chkEnviar.AutoSize = True
        Me.chkEnviar.Location = New System.Drawing.Point(12, 387)
        Me.chkEnviar.Name = "chkEnviar"
        Me.chkEnviar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEnviar.Size = New System.Drawing.Size(114, 17)
        Me.chkEnviar.TabIndex = 138
        Me.chkEnviar.Text = "Enviar compra GM"
        Me.ToolTip1.SetToolTip(Me.chkEnviar, "Enviar compra GM. Solicitud especial.")
        '
        'chkEnvMai
        '
        Me.chkEnvMai.AutoSize = True
        Me.chkEnvMai.Location = New System.Drawing.Point(12, 404)
        Me.chkEnvMai.Name = "chkEnvMai"
        Me.chkEnvMai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEnvMai.Size = New System.Drawing.Size(240, 17)
        Me.chkEnvMai.TabIndex = 139
        Me.chkEnvMai.Text = "Enviar correo al proveedor al registrar compra"
        Me.ToolTip1.SetToolTip(Me.chkEnvMai, "Enviar docuemnto de compra al proveedor al regsitrar")
        '
        'chkConsIns
        '
        Me.chkConsIns.AutoSize = True
        Me.chkConsIns.Location = New System.Drawing.Point(12, 420)
        Me.chkConsIns.Name = "chkConsIns"
        Me.chkConsIns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkConsIns.Size = New System.Drawing.Size(262, 17)
        Me.chkConsIns.TabIndex = 140
        Me.chkConsIns.Text = "Consolidar insumos al registrar múltiples remisiones"
        Me.ToolTip1.SetToolTip(Me.chkConsIns, "Consolidar insumos al registrar múltiples remisiones")
        '
        'chkNoIniCom
        '
        Me.chkNoIniCom.AutoSize = True
        Me.chkNoIniCom.Location = New System.Drawing.Point(12, 174)
        Me.chkNoIniCom.Name = "chkNoIniCom"
        Me.chkNoIniCom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoIniCom.Size = New System.Drawing.Size(212, 17)
        Me.chkNoIniCom.TabIndex = 146
        Me.chkNoIniCom.Text = "No iniciar proyecto en registrar compras"
        Me.chkNoIniCom.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkNoIniCom, "No iniciar proyecto en registrar compras")
        '
        'chkNoRes
        '
        Me.chkNoRes.AutoSize = True
        Me.chkNoRes.Location = New System.Drawing.Point(12, 258)
        Me.chkNoRes.Name = "chkNoRes"
        Me.chkNoRes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNoRes.Size = New System.Drawing.Size(185, 17)
        Me.chkNoRes.TabIndex = 147
        Me.chkNoRes.Text = "No ajustar resolución de pantallas"
        Me.chkNoRes.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkNoRes, "No ajustar resolución de pantallas")
        Me.chkNoRes.Visible = False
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
        'chkRepEsp
        '
        Me.chkRepEsp.Location = New System.Drawing.Point(12, 159)
        Me.chkRepEsp.Name = "chkRepEsp"
        Me.chkRepEsp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRepEsp.Size = New System.Drawing.Size(320, 16)
        Me.chkRepEsp.TabIndex = 58
        Me.chkRepEsp.Text = "Habilitar reportes especiales (Compras por proveedor)"
        Me.ToolTip1.SetToolTip(Me.chkRepEsp, "Habilitar reportes especiales")
        '
        'chkSolImp
        '
        Me.chkSolImp.Location = New System.Drawing.Point(12, 111)
        Me.chkSolImp.Name = "chkSolImp"
        Me.chkSolImp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSolImp.Size = New System.Drawing.Size(320, 16)
        Me.chkSolImp.TabIndex = 55
        Me.chkSolImp.Text = "Habilitar botón ""Sólo imprimir"""
        Me.ToolTip1.SetToolTip(Me.chkSolImp, "Habilitar botón ""Sólo imprimir""")
        '
        'chkDscPro
        '
        Me.chkDscPro.Location = New System.Drawing.Point(12, 143)
        Me.chkDscPro.Name = "chkDscPro"
        Me.chkDscPro.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDscPro.Size = New System.Drawing.Size(320, 16)
        Me.chkDscPro.TabIndex = 57
        Me.chkDscPro.Text = "Habilitar descuento prorrateado"
        Me.ToolTip1.SetToolTip(Me.chkDscPro, "Habilitar descuento prorrateado")
        '
        'chkExhPol
        '
        Me.chkExhPol.Location = New System.Drawing.Point(12, 15)
        Me.chkExhPol.Name = "chkExhPol"
        Me.chkExhPol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExhPol.Size = New System.Drawing.Size(312, 16)
        Me.chkExhPol.TabIndex = 49
        Me.chkExhPol.Text = "Exhibir póliza de compra, antes de imprimir"
        Me.ToolTip1.SetToolTip(Me.chkExhPol, "Exhibir póliza de compra, antes de imprimir")
        '
        'chkPed
        '
        Me.chkPed.Location = New System.Drawing.Point(12, 31)
        Me.chkPed.Name = "chkPed"
        Me.chkPed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkPed.Size = New System.Drawing.Size(312, 16)
        Me.chkPed.TabIndex = 27
        Me.chkPed.Text = "Exhibir información para pedimento de importación"
        Me.ToolTip1.SetToolTip(Me.chkPed, "Exhibe campos para captura de pedimento de información")
        '
        'chkSie
        '
        Me.chkSie.Location = New System.Drawing.Point(12, 127)
        Me.chkSie.Name = "chkSie"
        Me.chkSie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSie.Size = New System.Drawing.Size(312, 16)
        Me.chkSie.TabIndex = 54
        Me.chkSie.Text = "Habilitar reportes especiales Pinar"
        Me.ToolTip1.SetToolTip(Me.chkSie, "Cancelar póliza contable automáticamente, al borrar facturas.")
        '
        'chkExhExi
        '
        Me.chkExhExi.Location = New System.Drawing.Point(12, 47)
        Me.chkExhExi.Name = "chkExhExi"
        Me.chkExhExi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExhExi.Size = New System.Drawing.Size(320, 16)
        Me.chkExhExi.TabIndex = 35
        Me.chkExhExi.Text = "Exhibe existencias al registrar compras"
        Me.ToolTip1.SetToolTip(Me.chkExhExi, "Exhibe existencias al registrar movimientos de entradas, salidas y traspasos")
        '
        'chkDescuento
        '
        Me.chkDescuento.Location = New System.Drawing.Point(12, 95)
        Me.chkDescuento.Name = "chkDescuento"
        Me.chkDescuento.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDescuento.Size = New System.Drawing.Size(320, 16)
        Me.chkDescuento.TabIndex = 51
        Me.chkDescuento.Text = "Habilitar campo de descuento al registrar compras"
        Me.ToolTip1.SetToolTip(Me.chkDescuento, "Habilitar campo de descuento al registrar compras")
        '
        'chkExhFac
        '
        Me.chkExhFac.Location = New System.Drawing.Point(12, 63)
        Me.chkExhFac.Name = "chkExhFac"
        Me.chkExhFac.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExhFac.Size = New System.Drawing.Size(312, 16)
        Me.chkExhFac.TabIndex = 25
        Me.chkExhFac.Text = "Exhibir factura de compra, antes de imprimir"
        Me.ToolTip1.SetToolTip(Me.chkExhFac, "Exhibir factura de compra, antes de imprimir")
        '
        'chkDls
        '
        Me.chkDls.Location = New System.Drawing.Point(12, 79)
        Me.chkDls.Name = "chkDls"
        Me.chkDls.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDls.Size = New System.Drawing.Size(320, 16)
        Me.chkDls.TabIndex = 46
        Me.chkDls.Text = "Habilitar opción de informes en dólares"
        Me.ToolTip1.SetToolTip(Me.chkDls, "Habilitar opción de informes en dólares")
        '
        'txtIva0
        '
        Me.txtIva0.Location = New System.Drawing.Point(75, 30)
        Me.txtIva0.MaxLength = 10
        Me.txtIva0.Name = "txtIva0"
        Me.txtIva0.Size = New System.Drawing.Size(37, 20)
        Me.txtIva0.TabIndex = 0
        Me.txtIva0.Text = "99.99"
        Me.txtIva0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIva0, "Iva en el interior")
        '
        'txtIva1
        '
        Me.txtIva1.Location = New System.Drawing.Point(75, 55)
        Me.txtIva1.MaxLength = 10
        Me.txtIva1.Name = "txtIva1"
        Me.txtIva1.Size = New System.Drawing.Size(37, 20)
        Me.txtIva1.TabIndex = 2
        Me.txtIva1.Text = "99.99"
        Me.txtIva1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIva1, "Iva en Frontera")
        '
        'txtIva2
        '
        Me.txtIva2.Enabled = False
        Me.txtIva2.Location = New System.Drawing.Point(177, 30)
        Me.txtIva2.MaxLength = 10
        Me.txtIva2.Name = "txtIva2"
        Me.txtIva2.Size = New System.Drawing.Size(37, 20)
        Me.txtIva2.TabIndex = 1
        Me.txtIva2.Text = "0"
        Me.txtIva2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIva2, "Iva Tasa 0")
        '
        'txtIva3
        '
        Me.txtIva3.Enabled = False
        Me.txtIva3.Location = New System.Drawing.Point(177, 55)
        Me.txtIva3.MaxLength = 10
        Me.txtIva3.Name = "txtIva3"
        Me.txtIva3.Size = New System.Drawing.Size(37, 20)
        Me.txtIva3.TabIndex = 3
        Me.txtIva3.Text = "0"
        Me.txtIva3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtIva3, "Iva Exento")
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(18, 30)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(56, 20)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Interior"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label23, "Iva en el interior")
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(18, 55)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 20)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "Frontera"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label24, "Iva en Frontera")
        '
        'label25
        '
        Me.label25.Location = New System.Drawing.Point(128, 30)
        Me.label25.Name = "label25"
        Me.label25.Size = New System.Drawing.Size(48, 20)
        Me.label25.TabIndex = 8
        Me.label25.Text = "Tasa 0"
        Me.label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.label25, "Iva Tasa 0")
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(128, 55)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(48, 20)
        Me.Label26.TabIndex = 9
        Me.Label26.Text = "Exento"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label26, "Iva Exento")
        '
        'chkFmtDes
        '
        Me.chkFmtDes.AutoSize = True
        Me.chkFmtDes.Location = New System.Drawing.Point(12, 191)
        Me.chkFmtDes.Name = "chkFmtDes"
        Me.chkFmtDes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFmtDes.Size = New System.Drawing.Size(285, 17)
        Me.chkFmtDes.TabIndex = 148
        Me.chkFmtDes.Text = "Formato descripción en póliza: Proveedor y documento"
        Me.chkFmtDes.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkFmtDes, "Formato descripción en póliza nombre proveedor y documento")
        '
        'chkEmp
        '
        Me.chkEmp.AutoSize = True
        Me.chkEmp.Location = New System.Drawing.Point(12, 207)
        Me.chkEmp.Name = "chkEmp"
        Me.chkEmp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEmp.Size = New System.Drawing.Size(181, 17)
        Me.chkEmp.TabIndex = 149
        Me.chkEmp.Text = "Reportes en unidad de empaque"
        Me.chkEmp.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ToolTip1.SetToolTip(Me.chkEmp, "exhibir reportes en unidad de empaque al imprimir")
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(13, 261)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 20)
        Me.Label17.TabIndex = 180
        Me.Label17.Text = "Teléfono de la empresa"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label17, "Teléfono de empresa")
        '
        'txtTelRem
        '
        Me.txtTelRem.Location = New System.Drawing.Point(133, 261)
        Me.txtTelRem.MaxLength = 10
        Me.txtTelRem.Name = "txtTelRem"
        Me.txtTelRem.Size = New System.Drawing.Size(76, 20)
        Me.txtTelRem.TabIndex = 12
        Me.txtTelRem.Text = "5550123456"
        Me.ToolTip1.SetToolTip(Me.txtTelRem, "Teléfono de la empresa. Para WhatsApp")
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(13, 282)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(114, 20)
        Me.Label18.TabIndex = 186
        Me.Label18.Text = "Correo electrónico"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label18, "Correo electrónico")
        '
        'txtEma
        '
        Me.txtEma.Location = New System.Drawing.Point(133, 283)
        Me.txtEma.MaxLength = 100
        Me.txtEma.Name = "txtEma"
        Me.txtEma.Size = New System.Drawing.Size(232, 20)
        Me.txtEma.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtEma, "e-mail.  Dirección electrónica.")
        '
        'chkEnvWhat
        '
        Me.chkEnvWhat.AutoSize = True
        Me.chkEnvWhat.Location = New System.Drawing.Point(12, 223)
        Me.chkEnvWhat.Name = "chkEnvWhat"
        Me.chkEnvWhat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkEnvWhat.Size = New System.Drawing.Size(315, 17)
        Me.chkEnvWhat.TabIndex = 153
        Me.chkEnvWhat.Text = "Enviar x WhatsApp OC PDF al proveedor. Requiere licencia. "
        Me.ToolTip1.SetToolTip(Me.chkEnvWhat, "Enviar por WhatsApp orden de compra en PDF al proveedor. Requiere licencia. ")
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
        Me.imlToolBar.Images.SetKeyName(7, "Dialog.gif")
        '
        'panCnt
        '
        Me.panCnt.Controls.Add(Me.lblBDCnt)
        Me.panCnt.Controls.Add(Me.PictureBox2)
        Me.panCnt.Location = New System.Drawing.Point(688, 569)
        Me.panCnt.Name = "panCnt"
        Me.panCnt.Size = New System.Drawing.Size(48, 45)
        Me.panCnt.TabIndex = 120
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(12, 19)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 44
        Me.PictureBox2.TabStop = False
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.GuardarToolStripButton, Me.DatosToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(762, 44)
        Me.ToolStrip1.TabIndex = 120
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 44)
        '
        'GuardarToolStripButton
        '
        Me.GuardarToolStripButton.Image = CType(resources.GetObject("GuardarToolStripButton.Image"), System.Drawing.Image)
        Me.GuardarToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.GuardarToolStripButton.Name = "GuardarToolStripButton"
        Me.GuardarToolStripButton.Size = New System.Drawing.Size(53, 41)
        Me.GuardarToolStripButton.Text = "&Guardar"
        Me.GuardarToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.GuardarToolStripButton.ToolTipText = "Guardar almacén"
        '
        'DatosToolStripButton
        '
        Me.DatosToolStripButton.Image = CType(resources.GetObject("DatosToolStripButton.Image"), System.Drawing.Image)
        Me.DatosToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DatosToolStripButton.Name = "DatosToolStripButton"
        Me.DatosToolStripButton.Size = New System.Drawing.Size(70, 41)
        Me.DatosToolStripButton.Text = "&Datos Grles"
        Me.DatosToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.DatosToolStripButton.ToolTipText = "Alta de datos generales"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(5, 47)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(754, 515)
        Me.TabControl1.TabIndex = 121
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.lblMsgBD)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(746, 489)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Parámetros"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.txtEma)
        Me.Panel1.Controls.Add(Me.txtTelRem)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.cmbDias)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lblTipPol)
        Me.Panel1.Controls.Add(Me.txtIdSuc)
        Me.Panel1.Controls.Add(Me.txtTp)
        Me.Panel1.Controls.Add(Me.txtLicSvrCorpCxp)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtAdu)
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtUrlSvrCorpCxp)
        Me.Panel1.Controls.Add(Me.fraMon)
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.lblIva)
        Me.Panel1.Controls.Add(Me.lblIns)
        Me.Panel1.Controls.Add(Me.txtTabIva)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtIns)
        Me.Panel1.Controls.Add(Me.txtTca)
        Me.Panel1.Controls.Add(Me.txtTipIns)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.txtNomCom)
        Me.Panel1.Controls.Add(Me.lblAlmVta)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtAlmVta)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtAlmCom)
        Me.Panel1.Controls.Add(Me.lblAlmCom)
        Me.Panel1.Location = New System.Drawing.Point(23, 23)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(385, 316)
        Me.Panel1.TabIndex = 122
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtPorRetIsr)
        Me.Panel2.Controls.Add(Me.Label29)
        Me.Panel2.Controls.Add(Me.Label14)
        Me.Panel2.Controls.Add(Me.txtPorOut)
        Me.Panel2.Controls.Add(Me.Label31)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label27)
        Me.Panel2.Controls.Add(Me.Label34)
        Me.Panel2.Controls.Add(Me.txtIvaRet)
        Me.Panel2.Controls.Add(Me.txtPorFle)
        Me.Panel2.Controls.Add(Me.txtIdePrv)
        Me.Panel2.Controls.Add(Me.Label32)
        Me.Panel2.Controls.Add(Me.txtIsrRet)
        Me.Panel2.Controls.Add(Me.Label33)
        Me.Panel2.Controls.Add(Me.cmbTipoFac)
        Me.Panel2.Controls.Add(Me.txtPorRecRes)
        Me.Panel2.Controls.Add(Me.Label16)
        Me.Panel2.Controls.Add(Me.txtPorDes)
        Me.Panel2.Controls.Add(Me.txtIdeCli)
        Me.Panel2.Controls.Add(Me.Label26)
        Me.Panel2.Controls.Add(Me.Label28)
        Me.Panel2.Controls.Add(Me.Label30)
        Me.Panel2.Controls.Add(Me.Label15)
        Me.Panel2.Controls.Add(Me.label25)
        Me.Panel2.Controls.Add(Me.txtIva3)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.txtIva0)
        Me.Panel2.Controls.Add(Me.Label23)
        Me.Panel2.Controls.Add(Me.txtIva1)
        Me.Panel2.Controls.Add(Me.txtIva2)
        Me.Panel2.Location = New System.Drawing.Point(443, 23)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(284, 316)
        Me.Panel2.TabIndex = 122
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(18, 95)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 13)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "Identificación"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(18, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(37, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Diot %"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabPage2.Controls.Add(Me.Panel3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(746, 489)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Opciones"
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.chkEnvWhat)
        Me.Panel4.Controls.Add(Me.chkEmp)
        Me.Panel4.Controls.Add(Me.chkFmtDes)
        Me.Panel4.Controls.Add(Me.chkTabApl3)
        Me.Panel4.Controls.Add(Me.chkFacZro)
        Me.Panel4.Controls.Add(Me.chkDiot)
        Me.Panel4.Controls.Add(Me.chkCrePol)
        Me.Panel4.Controls.Add(Me.chkTabApl)
        Me.Panel4.Controls.Add(Me.chkAutPco)
        Me.Panel4.Controls.Add(Me.chkTabApl2)
        Me.Panel4.Controls.Add(Me.chkPerModIva)
        Me.Panel4.Controls.Add(Me.chkCre)
        Me.Panel4.Controls.Add(Me.chkModCre)
        Me.Panel4.Controls.Add(Me.chkNoRes)
        Me.Panel4.Controls.Add(Me.chkAutIva)
        Me.Panel4.Controls.Add(Me.chkBorPol)
        Me.Panel4.Controls.Add(Me.chkInsZro)
        Me.Panel4.Controls.Add(Me.chkNoIniCom)
        Me.Panel4.Controls.Add(Me.chkAutTca)
        Me.Panel4.Controls.Add(Me.chkIntCxp)
        Me.Panel4.Controls.Add(Me.chkIntCnt)
        Me.Panel4.Controls.Add(Me.chkTipFac)
        Me.Panel4.Controls.Add(Me.chkAutMon)
        Me.Panel4.Controls.Add(Me.chkCancPol)
        Me.Panel4.Controls.Add(Me.chkAplCon)
        Me.Panel4.Controls.Add(Me.chkModTxt)
        Me.Panel4.Location = New System.Drawing.Point(377, 6)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(334, 471)
        Me.Panel4.TabIndex = 122
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.chkConsIns)
        Me.Panel3.Controls.Add(Me.chkExhPol)
        Me.Panel3.Controls.Add(Me.chkRepEsp)
        Me.Panel3.Controls.Add(Me.chkAltIns)
        Me.Panel3.Controls.Add(Me.chkEnvMai)
        Me.Panel3.Controls.Add(Me.chkPosb)
        Me.Panel3.Controls.Add(Me.chkSolImp)
        Me.Panel3.Controls.Add(Me.chkRegPru)
        Me.Panel3.Controls.Add(Me.chkEnviar)
        Me.Panel3.Controls.Add(Me.chkForCve)
        Me.Panel3.Controls.Add(Me.chkDscPro)
        Me.Panel3.Controls.Add(Me.chkCalc)
        Me.Panel3.Controls.Add(Me.chkHabRem)
        Me.Panel3.Controls.Add(Me.chkImpPol)
        Me.Panel3.Controls.Add(Me.chkIva)
        Me.Panel3.Controls.Add(Me.chkNoUpc)
        Me.Panel3.Controls.Add(Me.chkDls)
        Me.Panel3.Controls.Add(Me.chkPed)
        Me.Panel3.Controls.Add(Me.chkNoValImpFolFis)
        Me.Panel3.Controls.Add(Me.chkGrabDocSvrCorpCxp)
        Me.Panel3.Controls.Add(Me.chkExhFac)
        Me.Panel3.Controls.Add(Me.chkSie)
        Me.Panel3.Controls.Add(Me.chkReFolFis)
        Me.Panel3.Controls.Add(Me.chkNoFecEST)
        Me.Panel3.Controls.Add(Me.chkDescuento)
        Me.Panel3.Controls.Add(Me.chkExhExi)
        Me.Panel3.Controls.Add(Me.chkIncTodGpo)
        Me.Panel3.Location = New System.Drawing.Point(6, 6)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(340, 471)
        Me.Panel3.TabIndex = 122
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(9, 592)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 155
        Me.PicLogo.TabStop = False
        '
        'frmCom_ManParametros
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(762, 621)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.panCnt)
        Me.Controls.Add(Me.PicLogo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ManParametros"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Parámetros "
        Me.fraMon.ResumeLayout(False)
        Me.cmsConPrv.ResumeLayout(False)
        Me.cmsConCli.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.panCnt.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
