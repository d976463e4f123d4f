Partial Class frmCom_MenuPrincipal
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCom_MenuPrincipal))
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblNomMes = New System.Windows.Forms.Label()
        Me.lblMsgBD = New System.Windows.Forms.Label()
        Me.lblMsgBDCxp = New System.Windows.Forms.Label()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.sbaPrincipal = New System.Windows.Forms.StatusBar()
        Me.sbpNumeroEmpresa = New System.Windows.Forms.StatusBarPanel()
        Me.sbpNombreEmpresa = New System.Windows.Forms.StatusBarPanel()
        Me.sbpNumeroUsuario = New System.Windows.Forms.StatusBarPanel()
        Me.sbpNombreUsuario = New System.Windows.Forms.StatusBarPanel()
        Me.Conexion = New System.Windows.Forms.StatusBarPanel()
        Me.sbpServidorAutorizado = New System.Windows.Forms.StatusBarPanel()
        Me.sbpLicenciaPc = New System.Windows.Forms.StatusBarPanel()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picNet = New System.Windows.Forms.PictureBox()
        Me.PicLogoF = New System.Windows.Forms.PictureBox()
        Me.PicSierra = New System.Windows.Forms.PictureBox()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.picLogoM = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ComprasToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.AltasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdenDeCompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsumosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProveedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CiudadesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TablasDeIvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.GruposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeleccionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgrupacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CatálogosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsumosToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProveedoresToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.AlmacenesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CiudadesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TablasDeIvaToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.GruposToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeleccionesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AgrupacionesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ComprasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorImporteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorFechaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorProveedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorInsumoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorFacturaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConcentradoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorGrupoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorClasificaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorTipoDeIvaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorInsumoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorProveedorToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorGrupoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorClasificaciónToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ProveedoresPorInsumoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsumosPorProveedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CambioEnCostosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorRangoDeFechasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UltimoCambioEnCostosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasugeridaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasDeCompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdenesDeCompraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MantenimientoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParámetrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefinirToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeríodoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CuentasParaAplicaciónContableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ALtaDeZonasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AplicaciónContableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AltaDeGruposParaPólizaDeComprasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsignarGrupoAInsumosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefinirTablaParaAplicaciónContableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripSeparator()
        Me.AsignarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GrupoAInsumosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeleccionesAInsumosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ModificarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasDeCompraToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdenesDeCompraToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ClasificaciónContableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripSeparator()
        Me.BorrarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasDeCompraToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OrdenesDeCompraToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ConsultarSeguridadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BorrarSeguridadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator()
        Me.AuditoriaErpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuditoríaCOMCXPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuditoríaCOMCNTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ACercaDeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpcionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PeríodoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalculadoraToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualDeoperaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualDeactualizacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.sbpNumeroEmpresa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpNombreEmpresa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpNumeroUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpNombreUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Conexion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpServidorAutorizado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpLicenciaPc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogoF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicSierra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLogoM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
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
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'lblNomMes
        '
        Me.lblNomMes.AutoSize = True
        Me.lblNomMes.BackColor = System.Drawing.Color.Transparent
        Me.lblNomMes.Font = New System.Drawing.Font("Roboto", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNomMes.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblNomMes.Location = New System.Drawing.Point(228, 554)
        Me.lblNomMes.Name = "lblNomMes"
        Me.lblNomMes.Size = New System.Drawing.Size(84, 18)
        Me.lblNomMes.TabIndex = 28
        Me.lblNomMes.Text = "Septiembre"
        Me.ToolTip1.SetToolTip(Me.lblNomMes, "Mes de operación")
        '
        'lblMsgBD
        '
        Me.lblMsgBD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsgBD.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgBD.ForeColor = System.Drawing.Color.Red
        Me.lblMsgBD.Location = New System.Drawing.Point(200, 520)
        Me.lblMsgBD.Name = "lblMsgBD"
        Me.lblMsgBD.Size = New System.Drawing.Size(168, 28)
        Me.lblMsgBD.TabIndex = 117
        Me.lblMsgBD.Text = "Interfase a Contabilidad inactivada.  BDCnt_000999_2008 sin conexión."
        Me.lblMsgBD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad inactivada.")
        Me.lblMsgBD.Visible = False
        '
        'lblMsgBDCxp
        '
        Me.lblMsgBDCxp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsgBDCxp.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgBDCxp.ForeColor = System.Drawing.Color.Red
        Me.lblMsgBDCxp.Location = New System.Drawing.Point(394, 520)
        Me.lblMsgBDCxp.Name = "lblMsgBDCxp"
        Me.lblMsgBDCxp.Size = New System.Drawing.Size(184, 28)
        Me.lblMsgBDCxp.TabIndex = 126
        Me.lblMsgBDCxp.Text = "Interfase a Cuentas por Pagar inactivada.  BDCxp_000999_2008 sin conexión."
        Me.lblMsgBDCxp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblMsgBDCxp, "Interfase a Contabilidad inactivada.")
        Me.lblMsgBDCxp.Visible = False
        '
        'lblVer
        '
        Me.lblVer.AutoSize = True
        Me.lblVer.BackColor = System.Drawing.Color.Transparent
        Me.lblVer.Font = New System.Drawing.Font("Roboto", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVer.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblVer.Location = New System.Drawing.Point(46, 554)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(144, 18)
        Me.lblVer.TabIndex = 134
        Me.lblVer.Text = "Versión  1.1.2.10501"
        Me.ToolTip1.SetToolTip(Me.lblVer, "Versión")
        '
        'Timer1
        '
        Me.Timer1.Interval = 10
        '
        'sbaPrincipal
        '
        Me.sbaPrincipal.Location = New System.Drawing.Point(0, 574)
        Me.sbaPrincipal.Name = "sbaPrincipal"
        Me.sbaPrincipal.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpNumeroEmpresa, Me.sbpNombreEmpresa, Me.sbpNumeroUsuario, Me.sbpNombreUsuario, Me.Conexion, Me.sbpServidorAutorizado, Me.sbpLicenciaPc})
        Me.sbaPrincipal.ShowPanels = True
        Me.sbaPrincipal.Size = New System.Drawing.Size(640, 22)
        Me.sbaPrincipal.SizingGrip = False
        Me.sbaPrincipal.TabIndex = 23
        Me.sbaPrincipal.Visible = False
        '
        'sbpNumeroEmpresa
        '
        Me.sbpNumeroEmpresa.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.sbpNumeroEmpresa.Icon = CType(resources.GetObject("sbpNumeroEmpresa.Icon"), System.Drawing.Icon)
        Me.sbpNumeroEmpresa.Name = "sbpNumeroEmpresa"
        Me.sbpNumeroEmpresa.ToolTipText = "Número de licencia autorizada"
        Me.sbpNumeroEmpresa.Width = 65
        '
        'sbpNombreEmpresa
        '
        Me.sbpNombreEmpresa.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.sbpNombreEmpresa.Name = "sbpNombreEmpresa"
        Me.sbpNombreEmpresa.ToolTipText = "Nombre de empresa autorizada"
        Me.sbpNombreEmpresa.Width = 230
        '
        'sbpNumeroUsuario
        '
        Me.sbpNumeroUsuario.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.sbpNumeroUsuario.Icon = CType(resources.GetObject("sbpNumeroUsuario.Icon"), System.Drawing.Icon)
        Me.sbpNumeroUsuario.Name = "sbpNumeroUsuario"
        Me.sbpNumeroUsuario.ToolTipText = "Número de usuario"
        Me.sbpNumeroUsuario.Width = 55
        '
        'sbpNombreUsuario
        '
        Me.sbpNombreUsuario.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.sbpNombreUsuario.Name = "sbpNombreUsuario"
        Me.sbpNombreUsuario.ToolTipText = "Nombre de usuario"
        Me.sbpNombreUsuario.Width = 230
        '
        'Conexion
        '
        Me.Conexion.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.Conexion.Icon = CType(resources.GetObject("Conexion.Icon"), System.Drawing.Icon)
        Me.Conexion.Name = "Conexion"
        Me.Conexion.ToolTipText = "Conexión"
        Me.Conexion.Width = 70
        '
        'sbpServidorAutorizado
        '
        Me.sbpServidorAutorizado.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.sbpServidorAutorizado.Icon = CType(resources.GetObject("sbpServidorAutorizado.Icon"), System.Drawing.Icon)
        Me.sbpServidorAutorizado.Name = "sbpServidorAutorizado"
        Me.sbpServidorAutorizado.ToolTipText = "Servidor Autorizado"
        Me.sbpServidorAutorizado.Width = 200
        '
        'sbpLicenciaPc
        '
        Me.sbpLicenciaPc.BorderStyle = System.Windows.Forms.StatusBarPanelBorderStyle.None
        Me.sbpLicenciaPc.Name = "sbpLicenciaPc"
        Me.sbpLicenciaPc.ToolTipText = "Licencia Pc autorizada"
        Me.sbpLicenciaPc.Width = 50
        '
        'picNet
        '
        Me.picNet.Image = CType(resources.GetObject("picNet.Image"), System.Drawing.Image)
        Me.picNet.Location = New System.Drawing.Point(114, 456)
        Me.picNet.Name = "picNet"
        Me.picNet.Size = New System.Drawing.Size(56, 32)
        Me.picNet.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNet.TabIndex = 27
        Me.picNet.TabStop = False
        Me.picNet.Visible = False
        '
        'PicLogoF
        '
        Me.PicLogoF.Image = CType(resources.GetObject("PicLogoF.Image"), System.Drawing.Image)
        Me.PicLogoF.Location = New System.Drawing.Point(114, 520)
        Me.PicLogoF.Name = "PicLogoF"
        Me.PicLogoF.Size = New System.Drawing.Size(80, 24)
        Me.PicLogoF.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogoF.TabIndex = 26
        Me.PicLogoF.TabStop = False
        Me.PicLogoF.Visible = False
        '
        'PicSierra
        '
        Me.PicSierra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PicSierra.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicSierra.Image = CType(resources.GetObject("PicSierra.Image"), System.Drawing.Image)
        Me.PicSierra.Location = New System.Drawing.Point(523, 434)
        Me.PicSierra.Name = "PicSierra"
        Me.PicSierra.Size = New System.Drawing.Size(0, 142)
        Me.PicSierra.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicSierra.TabIndex = 24
        Me.PicSierra.TabStop = False
        Me.PicSierra.Visible = False
        '
        'PicLogo
        '
        Me.PicLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(12, 476)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(96, 88)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 25
        Me.PicLogo.TabStop = False
        Me.PicLogo.Visible = False
        '
        'picLogoM
        '
        Me.picLogoM.BackColor = System.Drawing.Color.Transparent
        Me.picLogoM.BackgroundImage = CType(resources.GetObject("picLogoM.BackgroundImage"), System.Drawing.Image)
        Me.picLogoM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.picLogoM.Location = New System.Drawing.Point(69, 238)
        Me.picLogoM.Name = "picLogoM"
        Me.picLogoM.Size = New System.Drawing.Size(204, 85)
        Me.picLogoM.TabIndex = 135
        Me.picLogoM.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label1.ImageList = Me.imlToolBar
        Me.Label1.Location = New System.Drawing.Point(18, 177)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(322, 48)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "COMPRAS"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComprasToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 27)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(640, 44)
        Me.ToolStrip1.TabIndex = 142
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStrip1.Visible = False
        '
        'ComprasToolStripButton
        '
        Me.ComprasToolStripButton.Image = CType(resources.GetObject("ComprasToolStripButton.Image"), System.Drawing.Image)
        Me.ComprasToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ComprasToolStripButton.Name = "ComprasToolStripButton"
        Me.ComprasToolStripButton.Size = New System.Drawing.Size(59, 41)
        Me.ComprasToolStripButton.Text = "&Compras"
        Me.ComprasToolStripButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Segoe UI", 10.0!)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AltasToolStripMenuItem, Me.ReportesToolStripMenuItem, Me.MantenimientoToolStripMenuItem, Me.ACercaDeToolStripMenuItem, Me.OpcionesToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(640, 27)
        Me.MenuStrip1.TabIndex = 143
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'AltasToolStripMenuItem
        '
        Me.AltasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComprasToolStripMenuItem, Me.OrdenDeCompraToolStripMenuItem, Me.ToolStripMenuItem1, Me.InsumosToolStripMenuItem, Me.ProveedoresToolStripMenuItem, Me.AlmacenesToolStripMenuItem, Me.CiudadesToolStripMenuItem, Me.TablasDeIvaToolStripMenuItem, Me.ToolStripMenuItem3, Me.GruposToolStripMenuItem, Me.SeleccionesToolStripMenuItem, Me.AgrupacionesToolStripMenuItem})
        Me.AltasToolStripMenuItem.Image = CType(resources.GetObject("AltasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltasToolStripMenuItem.Name = "AltasToolStripMenuItem"
        Me.AltasToolStripMenuItem.Size = New System.Drawing.Size(67, 23)
        Me.AltasToolStripMenuItem.Text = "&Altas"
        '
        'ComprasToolStripMenuItem
        '
        Me.ComprasToolStripMenuItem.Image = CType(resources.GetObject("ComprasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ComprasToolStripMenuItem.Name = "ComprasToolStripMenuItem"
        Me.ComprasToolStripMenuItem.Size = New System.Drawing.Size(186, 24)
        Me.ComprasToolStripMenuItem.Text = "&Compras"
        '
        'OrdenDeCompraToolStripMenuItem
        '
        Me.OrdenDeCompraToolStripMenuItem.Image = CType(resources.GetObject("OrdenDeCompraToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OrdenDeCompraToolStripMenuItem.Name = "OrdenDeCompraToolStripMenuItem"
        Me.OrdenDeCompraToolStripMenuItem.Size = New System.Drawing.Size(186, 24)
        Me.OrdenDeCompraToolStripMenuItem.Text = "&Orden de compra"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(183, 6)
        '
        'InsumosToolStripMenuItem
        '
        Me.InsumosToolStripMenuItem.Image = CType(resources.GetObject("InsumosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InsumosToolStripMenuItem.Name = "InsumosToolStripMenuItem"
        Me.InsumosToolStripMenuItem.Size = New System.Drawing.Size(186, 24)
        Me.InsumosToolStripMenuItem.Text = "&Insumos"
        '
        'ProveedoresToolStripMenuItem
        '
        Me.ProveedoresToolStripMenuItem.Image = CType(resources.GetObject("ProveedoresToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ProveedoresToolStripMenuItem.Name = "ProveedoresToolStripMenuItem"
        Me.ProveedoresToolStripMenuItem.Size = New System.Drawing.Size(186, 24)
        Me.ProveedoresToolStripMenuItem.Text = "&Proveedores"
        '
        'AlmacenesToolStripMenuItem
        '
        Me.AlmacenesToolStripMenuItem.Image = CType(resources.GetObject("AlmacenesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AlmacenesToolStripMenuItem.Name = "AlmacenesToolStripMenuItem"
        Me.AlmacenesToolStripMenuItem.Size = New System.Drawing.Size(186, 24)
        Me.AlmacenesToolStripMenuItem.Text = "&Almacenes"
        '
        'CiudadesToolStripMenuItem
        '
        Me.CiudadesToolStripMenuItem.Image = CType(resources.GetObject("CiudadesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CiudadesToolStripMenuItem.Name = "CiudadesToolStripMenuItem"
        Me.CiudadesToolStripMenuItem.Size = New System.Drawing.Size(186, 24)
        Me.CiudadesToolStripMenuItem.Text = "C&iudades"
        '
        'TablasDeIvaToolStripMenuItem
        '
        Me.TablasDeIvaToolStripMenuItem.Image = CType(resources.GetObject("TablasDeIvaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TablasDeIvaToolStripMenuItem.Name = "TablasDeIvaToolStripMenuItem"
        Me.TablasDeIvaToolStripMenuItem.Size = New System.Drawing.Size(186, 24)
        Me.TablasDeIvaToolStripMenuItem.Text = "&Tablas de iva"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(183, 6)
        '
        'GruposToolStripMenuItem
        '
        Me.GruposToolStripMenuItem.Image = CType(resources.GetObject("GruposToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GruposToolStripMenuItem.Name = "GruposToolStripMenuItem"
        Me.GruposToolStripMenuItem.Size = New System.Drawing.Size(186, 24)
        Me.GruposToolStripMenuItem.Text = "&Grupos"
        '
        'SeleccionesToolStripMenuItem
        '
        Me.SeleccionesToolStripMenuItem.Image = CType(resources.GetObject("SeleccionesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SeleccionesToolStripMenuItem.Name = "SeleccionesToolStripMenuItem"
        Me.SeleccionesToolStripMenuItem.Size = New System.Drawing.Size(186, 24)
        Me.SeleccionesToolStripMenuItem.Text = "&Selecciones"
        '
        'AgrupacionesToolStripMenuItem
        '
        Me.AgrupacionesToolStripMenuItem.Image = CType(resources.GetObject("AgrupacionesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AgrupacionesToolStripMenuItem.Name = "AgrupacionesToolStripMenuItem"
        Me.AgrupacionesToolStripMenuItem.Size = New System.Drawing.Size(186, 24)
        Me.AgrupacionesToolStripMenuItem.Text = "Agr&upaciones"
        '
        'ReportesToolStripMenuItem
        '
        Me.ReportesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CatálogosToolStripMenuItem, Me.ToolStripMenuItem2, Me.ComprasToolStripMenuItem1, Me.ToolStripMenuItem5, Me.CambioEnCostosToolStripMenuItem, Me.ComprasugeridaToolStripMenuItem, Me.ToolStripMenuItem6, Me.ConsultarToolStripMenuItem, Me.ToolStripMenuItem7})
        Me.ReportesToolStripMenuItem.Image = CType(resources.GetObject("ReportesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ReportesToolStripMenuItem.Name = "ReportesToolStripMenuItem"
        Me.ReportesToolStripMenuItem.Size = New System.Drawing.Size(91, 23)
        Me.ReportesToolStripMenuItem.Text = "&Reportes"
        '
        'CatálogosToolStripMenuItem
        '
        Me.CatálogosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InsumosToolStripMenuItem1, Me.ProveedoresToolStripMenuItem1, Me.ToolStripMenuItem4, Me.AlmacenesToolStripMenuItem1, Me.CiudadesToolStripMenuItem1, Me.TablasDeIvaToolStripMenuItem1, Me.ToolStripMenuItem8, Me.GruposToolStripMenuItem1, Me.SeleccionesToolStripMenuItem1, Me.AgrupacionesToolStripMenuItem1, Me.ToolStripMenuItem9})
        Me.CatálogosToolStripMenuItem.Image = CType(resources.GetObject("CatálogosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CatálogosToolStripMenuItem.Name = "CatálogosToolStripMenuItem"
        Me.CatálogosToolStripMenuItem.Size = New System.Drawing.Size(187, 24)
        Me.CatálogosToolStripMenuItem.Text = "C&atálogos"
        '
        'InsumosToolStripMenuItem1
        '
        Me.InsumosToolStripMenuItem1.Image = CType(resources.GetObject("InsumosToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.InsumosToolStripMenuItem1.Name = "InsumosToolStripMenuItem1"
        Me.InsumosToolStripMenuItem1.Size = New System.Drawing.Size(161, 24)
        Me.InsumosToolStripMenuItem1.Text = "&Insumos"
        '
        'ProveedoresToolStripMenuItem1
        '
        Me.ProveedoresToolStripMenuItem1.Image = CType(resources.GetObject("ProveedoresToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ProveedoresToolStripMenuItem1.Name = "ProveedoresToolStripMenuItem1"
        Me.ProveedoresToolStripMenuItem1.Size = New System.Drawing.Size(161, 24)
        Me.ProveedoresToolStripMenuItem1.Text = "&Proveedores"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(158, 6)
        '
        'AlmacenesToolStripMenuItem1
        '
        Me.AlmacenesToolStripMenuItem1.Image = CType(resources.GetObject("AlmacenesToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.AlmacenesToolStripMenuItem1.Name = "AlmacenesToolStripMenuItem1"
        Me.AlmacenesToolStripMenuItem1.Size = New System.Drawing.Size(161, 24)
        Me.AlmacenesToolStripMenuItem1.Text = "&Almacenes"
        '
        'CiudadesToolStripMenuItem1
        '
        Me.CiudadesToolStripMenuItem1.Image = CType(resources.GetObject("CiudadesToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.CiudadesToolStripMenuItem1.Name = "CiudadesToolStripMenuItem1"
        Me.CiudadesToolStripMenuItem1.Size = New System.Drawing.Size(161, 24)
        Me.CiudadesToolStripMenuItem1.Text = "&Ciudades"
        '
        'TablasDeIvaToolStripMenuItem1
        '
        Me.TablasDeIvaToolStripMenuItem1.Image = CType(resources.GetObject("TablasDeIvaToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.TablasDeIvaToolStripMenuItem1.Name = "TablasDeIvaToolStripMenuItem1"
        Me.TablasDeIvaToolStripMenuItem1.Size = New System.Drawing.Size(161, 24)
        Me.TablasDeIvaToolStripMenuItem1.Text = "&Tablas de iva"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(158, 6)
        '
        'GruposToolStripMenuItem1
        '
        Me.GruposToolStripMenuItem1.Image = CType(resources.GetObject("GruposToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.GruposToolStripMenuItem1.Name = "GruposToolStripMenuItem1"
        Me.GruposToolStripMenuItem1.Size = New System.Drawing.Size(161, 24)
        Me.GruposToolStripMenuItem1.Text = "&Grupos"
        '
        'SeleccionesToolStripMenuItem1
        '
        Me.SeleccionesToolStripMenuItem1.Image = CType(resources.GetObject("SeleccionesToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.SeleccionesToolStripMenuItem1.Name = "SeleccionesToolStripMenuItem1"
        Me.SeleccionesToolStripMenuItem1.Size = New System.Drawing.Size(161, 24)
        Me.SeleccionesToolStripMenuItem1.Text = "&Selecciones"
        '
        'AgrupacionesToolStripMenuItem1
        '
        Me.AgrupacionesToolStripMenuItem1.Image = CType(resources.GetObject("AgrupacionesToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.AgrupacionesToolStripMenuItem1.Name = "AgrupacionesToolStripMenuItem1"
        Me.AgrupacionesToolStripMenuItem1.Size = New System.Drawing.Size(161, 24)
        Me.AgrupacionesToolStripMenuItem1.Text = "Ag&rupaciones"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(158, 6)
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(184, 6)
        '
        'ComprasToolStripMenuItem1
        '
        Me.ComprasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorImporteToolStripMenuItem, Me.PorFechaToolStripMenuItem, Me.PorProveedorToolStripMenuItem, Me.PorInsumoToolStripMenuItem, Me.PorFacturaToolStripMenuItem, Me.ToolStripMenuItem10, Me.ConcentradoToolStripMenuItem, Me.AnualToolStripMenuItem, Me.ToolStripMenuItem12, Me.ProveedoresPorInsumoToolStripMenuItem, Me.InsumosPorProveedorToolStripMenuItem, Me.ToolStripMenuItem13})
        Me.ComprasToolStripMenuItem1.Image = CType(resources.GetObject("ComprasToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ComprasToolStripMenuItem1.Name = "ComprasToolStripMenuItem1"
        Me.ComprasToolStripMenuItem1.Size = New System.Drawing.Size(187, 24)
        Me.ComprasToolStripMenuItem1.Text = "&Compras"
        '
        'PorImporteToolStripMenuItem
        '
        Me.PorImporteToolStripMenuItem.Image = CType(resources.GetObject("PorImporteToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorImporteToolStripMenuItem.Name = "PorImporteToolStripMenuItem"
        Me.PorImporteToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.PorImporteToolStripMenuItem.Text = "Por &Importe"
        '
        'PorFechaToolStripMenuItem
        '
        Me.PorFechaToolStripMenuItem.Image = CType(resources.GetObject("PorFechaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorFechaToolStripMenuItem.Name = "PorFechaToolStripMenuItem"
        Me.PorFechaToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.PorFechaToolStripMenuItem.Text = "Por &Fecha"
        '
        'PorProveedorToolStripMenuItem
        '
        Me.PorProveedorToolStripMenuItem.Image = CType(resources.GetObject("PorProveedorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorProveedorToolStripMenuItem.Name = "PorProveedorToolStripMenuItem"
        Me.PorProveedorToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.PorProveedorToolStripMenuItem.Text = "Por &Proveedor"
        '
        'PorInsumoToolStripMenuItem
        '
        Me.PorInsumoToolStripMenuItem.Image = CType(resources.GetObject("PorInsumoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorInsumoToolStripMenuItem.Name = "PorInsumoToolStripMenuItem"
        Me.PorInsumoToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.PorInsumoToolStripMenuItem.Text = "Por I&nsumo"
        '
        'PorFacturaToolStripMenuItem
        '
        Me.PorFacturaToolStripMenuItem.Image = CType(resources.GetObject("PorFacturaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorFacturaToolStripMenuItem.Name = "PorFacturaToolStripMenuItem"
        Me.PorFacturaToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.PorFacturaToolStripMenuItem.Text = "Por F&actura"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(226, 6)
        '
        'ConcentradoToolStripMenuItem
        '
        Me.ConcentradoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorGrupoToolStripMenuItem, Me.PorClasificaciónToolStripMenuItem, Me.PorTipoDeIvaToolStripMenuItem})
        Me.ConcentradoToolStripMenuItem.Image = CType(resources.GetObject("ConcentradoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConcentradoToolStripMenuItem.Name = "ConcentradoToolStripMenuItem"
        Me.ConcentradoToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.ConcentradoToolStripMenuItem.Text = "&Concentrado"
        '
        'PorGrupoToolStripMenuItem
        '
        Me.PorGrupoToolStripMenuItem.Image = CType(resources.GetObject("PorGrupoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorGrupoToolStripMenuItem.Name = "PorGrupoToolStripMenuItem"
        Me.PorGrupoToolStripMenuItem.Size = New System.Drawing.Size(175, 24)
        Me.PorGrupoToolStripMenuItem.Text = "Por &Grupo"
        '
        'PorClasificaciónToolStripMenuItem
        '
        Me.PorClasificaciónToolStripMenuItem.Image = CType(resources.GetObject("PorClasificaciónToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorClasificaciónToolStripMenuItem.Name = "PorClasificaciónToolStripMenuItem"
        Me.PorClasificaciónToolStripMenuItem.Size = New System.Drawing.Size(175, 24)
        Me.PorClasificaciónToolStripMenuItem.Text = "Por &Clasificación"
        '
        'PorTipoDeIvaToolStripMenuItem
        '
        Me.PorTipoDeIvaToolStripMenuItem.Image = CType(resources.GetObject("PorTipoDeIvaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorTipoDeIvaToolStripMenuItem.Name = "PorTipoDeIvaToolStripMenuItem"
        Me.PorTipoDeIvaToolStripMenuItem.Size = New System.Drawing.Size(175, 24)
        Me.PorTipoDeIvaToolStripMenuItem.Text = "Por &Tipo de Iva"
        '
        'AnualToolStripMenuItem
        '
        Me.AnualToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorInsumoToolStripMenuItem1, Me.PorProveedorToolStripMenuItem1, Me.PorGrupoToolStripMenuItem1, Me.PorClasificaciónToolStripMenuItem1})
        Me.AnualToolStripMenuItem.Image = CType(resources.GetObject("AnualToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnualToolStripMenuItem.Name = "AnualToolStripMenuItem"
        Me.AnualToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.AnualToolStripMenuItem.Text = "An&ual"
        '
        'PorInsumoToolStripMenuItem1
        '
        Me.PorInsumoToolStripMenuItem1.Image = CType(resources.GetObject("PorInsumoToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.PorInsumoToolStripMenuItem1.Name = "PorInsumoToolStripMenuItem1"
        Me.PorInsumoToolStripMenuItem1.Size = New System.Drawing.Size(175, 24)
        Me.PorInsumoToolStripMenuItem1.Text = "Por &Insumo"
        '
        'PorProveedorToolStripMenuItem1
        '
        Me.PorProveedorToolStripMenuItem1.Image = CType(resources.GetObject("PorProveedorToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.PorProveedorToolStripMenuItem1.Name = "PorProveedorToolStripMenuItem1"
        Me.PorProveedorToolStripMenuItem1.Size = New System.Drawing.Size(175, 24)
        Me.PorProveedorToolStripMenuItem1.Text = "Por &Proveedor"
        '
        'PorGrupoToolStripMenuItem1
        '
        Me.PorGrupoToolStripMenuItem1.Image = CType(resources.GetObject("PorGrupoToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.PorGrupoToolStripMenuItem1.Name = "PorGrupoToolStripMenuItem1"
        Me.PorGrupoToolStripMenuItem1.Size = New System.Drawing.Size(175, 24)
        Me.PorGrupoToolStripMenuItem1.Text = "Por &Grupo"
        '
        'PorClasificaciónToolStripMenuItem1
        '
        Me.PorClasificaciónToolStripMenuItem1.Image = CType(resources.GetObject("PorClasificaciónToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.PorClasificaciónToolStripMenuItem1.Name = "PorClasificaciónToolStripMenuItem1"
        Me.PorClasificaciónToolStripMenuItem1.Size = New System.Drawing.Size(175, 24)
        Me.PorClasificaciónToolStripMenuItem1.Text = "Por &Clasificación"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(226, 6)
        '
        'ProveedoresPorInsumoToolStripMenuItem
        '
        Me.ProveedoresPorInsumoToolStripMenuItem.Image = CType(resources.GetObject("ProveedoresPorInsumoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ProveedoresPorInsumoToolStripMenuItem.Name = "ProveedoresPorInsumoToolStripMenuItem"
        Me.ProveedoresPorInsumoToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.ProveedoresPorInsumoToolStripMenuItem.Text = "P&roveedores por Insumo"
        '
        'InsumosPorProveedorToolStripMenuItem
        '
        Me.InsumosPorProveedorToolStripMenuItem.Image = CType(resources.GetObject("InsumosPorProveedorToolStripMenuItem.Image"), System.Drawing.Image)
        Me.InsumosPorProveedorToolStripMenuItem.Name = "InsumosPorProveedorToolStripMenuItem"
        Me.InsumosPorProveedorToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.InsumosPorProveedorToolStripMenuItem.Text = "In&sumos por Proveedor"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(226, 6)
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(184, 6)
        '
        'CambioEnCostosToolStripMenuItem
        '
        Me.CambioEnCostosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorRangoDeFechasToolStripMenuItem, Me.UltimoCambioEnCostosToolStripMenuItem})
        Me.CambioEnCostosToolStripMenuItem.Image = CType(resources.GetObject("CambioEnCostosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CambioEnCostosToolStripMenuItem.Name = "CambioEnCostosToolStripMenuItem"
        Me.CambioEnCostosToolStripMenuItem.Size = New System.Drawing.Size(187, 24)
        Me.CambioEnCostosToolStripMenuItem.Text = "&Cambio en costos"
        '
        'PorRangoDeFechasToolStripMenuItem
        '
        Me.PorRangoDeFechasToolStripMenuItem.Image = CType(resources.GetObject("PorRangoDeFechasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PorRangoDeFechasToolStripMenuItem.Name = "PorRangoDeFechasToolStripMenuItem"
        Me.PorRangoDeFechasToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.PorRangoDeFechasToolStripMenuItem.Text = "&Por rango de fechas"
        '
        'UltimoCambioEnCostosToolStripMenuItem
        '
        Me.UltimoCambioEnCostosToolStripMenuItem.Image = CType(resources.GetObject("UltimoCambioEnCostosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UltimoCambioEnCostosToolStripMenuItem.Name = "UltimoCambioEnCostosToolStripMenuItem"
        Me.UltimoCambioEnCostosToolStripMenuItem.Size = New System.Drawing.Size(229, 24)
        Me.UltimoCambioEnCostosToolStripMenuItem.Text = "&Ultimo cambio en costos"
        '
        'ComprasugeridaToolStripMenuItem
        '
        Me.ComprasugeridaToolStripMenuItem.Image = CType(resources.GetObject("ComprasugeridaToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ComprasugeridaToolStripMenuItem.Name = "ComprasugeridaToolStripMenuItem"
        Me.ComprasugeridaToolStripMenuItem.Size = New System.Drawing.Size(187, 24)
        Me.ComprasugeridaToolStripMenuItem.Text = "Compra &sugerida"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(184, 6)
        '
        'ConsultarToolStripMenuItem
        '
        Me.ConsultarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacturasDeCompraToolStripMenuItem, Me.OrdenesDeCompraToolStripMenuItem})
        Me.ConsultarToolStripMenuItem.Image = CType(resources.GetObject("ConsultarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConsultarToolStripMenuItem.Name = "ConsultarToolStripMenuItem"
        Me.ConsultarToolStripMenuItem.Size = New System.Drawing.Size(187, 24)
        Me.ConsultarToolStripMenuItem.Text = "C&onsultar"
        '
        'FacturasDeCompraToolStripMenuItem
        '
        Me.FacturasDeCompraToolStripMenuItem.Image = CType(resources.GetObject("FacturasDeCompraToolStripMenuItem.Image"), System.Drawing.Image)
        Me.FacturasDeCompraToolStripMenuItem.Name = "FacturasDeCompraToolStripMenuItem"
        Me.FacturasDeCompraToolStripMenuItem.Size = New System.Drawing.Size(199, 24)
        Me.FacturasDeCompraToolStripMenuItem.Text = "&Facturas de compra"
        '
        'OrdenesDeCompraToolStripMenuItem
        '
        Me.OrdenesDeCompraToolStripMenuItem.Image = CType(resources.GetObject("OrdenesDeCompraToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OrdenesDeCompraToolStripMenuItem.Name = "OrdenesDeCompraToolStripMenuItem"
        Me.OrdenesDeCompraToolStripMenuItem.Size = New System.Drawing.Size(199, 24)
        Me.OrdenesDeCompraToolStripMenuItem.Text = "&Ordenes de compra"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(184, 6)
        '
        'MantenimientoToolStripMenuItem
        '
        Me.MantenimientoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ParámetrosToolStripMenuItem, Me.DefinirToolStripMenuItem, Me.ToolStripMenuItem11, Me.ModificarToolStripMenuItem, Me.BorrarToolStripMenuItem, Me.ToolStripMenuItem14, Me.ConsultarSeguridadToolStripMenuItem, Me.BorrarSeguridadToolStripMenuItem, Me.ToolStripMenuItem15, Me.AuditoriaErpToolStripMenuItem, Me.ToolStripMenuItem16})
        Me.MantenimientoToolStripMenuItem.Image = CType(resources.GetObject("MantenimientoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MantenimientoToolStripMenuItem.Name = "MantenimientoToolStripMenuItem"
        Me.MantenimientoToolStripMenuItem.Size = New System.Drawing.Size(131, 23)
        Me.MantenimientoToolStripMenuItem.Text = "&Mantenimiento"
        '
        'ParámetrosToolStripMenuItem
        '
        Me.ParámetrosToolStripMenuItem.Image = CType(resources.GetObject("ParámetrosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ParámetrosToolStripMenuItem.Name = "ParámetrosToolStripMenuItem"
        Me.ParámetrosToolStripMenuItem.Size = New System.Drawing.Size(202, 24)
        Me.ParámetrosToolStripMenuItem.Text = "Parámetros"
        '
        'DefinirToolStripMenuItem
        '
        Me.DefinirToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PeríodoToolStripMenuItem, Me.CuentasParaAplicaciónContableToolStripMenuItem, Me.ToolStripMenuItem17, Me.ALtaDeZonasToolStripMenuItem, Me.AplicaciónContableToolStripMenuItem, Me.ToolStripMenuItem18, Me.AsignarToolStripMenuItem, Me.ToolStripMenuItem19})
        Me.DefinirToolStripMenuItem.Image = CType(resources.GetObject("DefinirToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DefinirToolStripMenuItem.Name = "DefinirToolStripMenuItem"
        Me.DefinirToolStripMenuItem.Size = New System.Drawing.Size(202, 24)
        Me.DefinirToolStripMenuItem.Text = "&Definir"
        '
        'PeríodoToolStripMenuItem
        '
        Me.PeríodoToolStripMenuItem.Image = CType(resources.GetObject("PeríodoToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PeríodoToolStripMenuItem.Name = "PeríodoToolStripMenuItem"
        Me.PeríodoToolStripMenuItem.Size = New System.Drawing.Size(278, 24)
        Me.PeríodoToolStripMenuItem.Text = "&Período"
        '
        'CuentasParaAplicaciónContableToolStripMenuItem
        '
        Me.CuentasParaAplicaciónContableToolStripMenuItem.Image = CType(resources.GetObject("CuentasParaAplicaciónContableToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CuentasParaAplicaciónContableToolStripMenuItem.Name = "CuentasParaAplicaciónContableToolStripMenuItem"
        Me.CuentasParaAplicaciónContableToolStripMenuItem.Size = New System.Drawing.Size(278, 24)
        Me.CuentasParaAplicaciónContableToolStripMenuItem.Text = "&Cuentas para aplicación contable"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(275, 6)
        '
        'ALtaDeZonasToolStripMenuItem
        '
        Me.ALtaDeZonasToolStripMenuItem.Image = CType(resources.GetObject("ALtaDeZonasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ALtaDeZonasToolStripMenuItem.Name = "ALtaDeZonasToolStripMenuItem"
        Me.ALtaDeZonasToolStripMenuItem.Size = New System.Drawing.Size(278, 24)
        Me.ALtaDeZonasToolStripMenuItem.Text = "&Alta de zonas"
        '
        'AplicaciónContableToolStripMenuItem
        '
        Me.AplicaciónContableToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AltaDeGruposParaPólizaDeComprasToolStripMenuItem, Me.AsignarGrupoAInsumosToolStripMenuItem, Me.DefinirTablaParaAplicaciónContableToolStripMenuItem})
        Me.AplicaciónContableToolStripMenuItem.Image = CType(resources.GetObject("AplicaciónContableToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AplicaciónContableToolStripMenuItem.Name = "AplicaciónContableToolStripMenuItem"
        Me.AplicaciónContableToolStripMenuItem.Size = New System.Drawing.Size(278, 24)
        Me.AplicaciónContableToolStripMenuItem.Text = "Ap&licación Contable"
        '
        'AltaDeGruposParaPólizaDeComprasToolStripMenuItem
        '
        Me.AltaDeGruposParaPólizaDeComprasToolStripMenuItem.Image = CType(resources.GetObject("AltaDeGruposParaPólizaDeComprasToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AltaDeGruposParaPólizaDeComprasToolStripMenuItem.Name = "AltaDeGruposParaPólizaDeComprasToolStripMenuItem"
        Me.AltaDeGruposParaPólizaDeComprasToolStripMenuItem.Size = New System.Drawing.Size(317, 24)
        Me.AltaDeGruposParaPólizaDeComprasToolStripMenuItem.Text = "Alta de &Grupos para Póliza de Compras"
        '
        'AsignarGrupoAInsumosToolStripMenuItem
        '
        Me.AsignarGrupoAInsumosToolStripMenuItem.Image = CType(resources.GetObject("AsignarGrupoAInsumosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AsignarGrupoAInsumosToolStripMenuItem.Name = "AsignarGrupoAInsumosToolStripMenuItem"
        Me.AsignarGrupoAInsumosToolStripMenuItem.Size = New System.Drawing.Size(317, 24)
        Me.AsignarGrupoAInsumosToolStripMenuItem.Text = "&Asignar Grupo a Insumos"
        '
        'DefinirTablaParaAplicaciónContableToolStripMenuItem
        '
        Me.DefinirTablaParaAplicaciónContableToolStripMenuItem.Image = CType(resources.GetObject("DefinirTablaParaAplicaciónContableToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DefinirTablaParaAplicaciónContableToolStripMenuItem.Name = "DefinirTablaParaAplicaciónContableToolStripMenuItem"
        Me.DefinirTablaParaAplicaciónContableToolStripMenuItem.Size = New System.Drawing.Size(317, 24)
        Me.DefinirTablaParaAplicaciónContableToolStripMenuItem.Text = "&Definir Tabla para Aplicación Contable"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(275, 6)
        '
        'AsignarToolStripMenuItem
        '
        Me.AsignarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GrupoAInsumosToolStripMenuItem, Me.SeleccionesAInsumosToolStripMenuItem})
        Me.AsignarToolStripMenuItem.Image = CType(resources.GetObject("AsignarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AsignarToolStripMenuItem.Name = "AsignarToolStripMenuItem"
        Me.AsignarToolStripMenuItem.Size = New System.Drawing.Size(278, 24)
        Me.AsignarToolStripMenuItem.Text = "Asi&gnar"
        '
        'GrupoAInsumosToolStripMenuItem
        '
        Me.GrupoAInsumosToolStripMenuItem.Image = CType(resources.GetObject("GrupoAInsumosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.GrupoAInsumosToolStripMenuItem.Name = "GrupoAInsumosToolStripMenuItem"
        Me.GrupoAInsumosToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.GrupoAInsumosToolStripMenuItem.Text = "&Grupo a Insumos"
        '
        'SeleccionesAInsumosToolStripMenuItem
        '
        Me.SeleccionesAInsumosToolStripMenuItem.Image = CType(resources.GetObject("SeleccionesAInsumosToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SeleccionesAInsumosToolStripMenuItem.Name = "SeleccionesAInsumosToolStripMenuItem"
        Me.SeleccionesAInsumosToolStripMenuItem.Size = New System.Drawing.Size(213, 24)
        Me.SeleccionesAInsumosToolStripMenuItem.Text = "&Selecciones a Insumos"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(275, 6)
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(199, 6)
        '
        'ModificarToolStripMenuItem
        '
        Me.ModificarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacturasDeCompraToolStripMenuItem1, Me.OrdenesDeCompraToolStripMenuItem1, Me.ToolStripMenuItem20, Me.ClasificaciónContableToolStripMenuItem, Me.ToolStripMenuItem21})
        Me.ModificarToolStripMenuItem.Image = CType(resources.GetObject("ModificarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ModificarToolStripMenuItem.Name = "ModificarToolStripMenuItem"
        Me.ModificarToolStripMenuItem.Size = New System.Drawing.Size(202, 24)
        Me.ModificarToolStripMenuItem.Text = "&Modificar"
        '
        'FacturasDeCompraToolStripMenuItem1
        '
        Me.FacturasDeCompraToolStripMenuItem1.Image = CType(resources.GetObject("FacturasDeCompraToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.FacturasDeCompraToolStripMenuItem1.Name = "FacturasDeCompraToolStripMenuItem1"
        Me.FacturasDeCompraToolStripMenuItem1.Size = New System.Drawing.Size(207, 24)
        Me.FacturasDeCompraToolStripMenuItem1.Text = "&Facturas de compra"
        '
        'OrdenesDeCompraToolStripMenuItem1
        '
        Me.OrdenesDeCompraToolStripMenuItem1.Image = CType(resources.GetObject("OrdenesDeCompraToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.OrdenesDeCompraToolStripMenuItem1.Name = "OrdenesDeCompraToolStripMenuItem1"
        Me.OrdenesDeCompraToolStripMenuItem1.Size = New System.Drawing.Size(207, 24)
        Me.OrdenesDeCompraToolStripMenuItem1.Text = "&Ordenes de compra"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(204, 6)
        '
        'ClasificaciónContableToolStripMenuItem
        '
        Me.ClasificaciónContableToolStripMenuItem.Image = CType(resources.GetObject("ClasificaciónContableToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ClasificaciónContableToolStripMenuItem.Name = "ClasificaciónContableToolStripMenuItem"
        Me.ClasificaciónContableToolStripMenuItem.Size = New System.Drawing.Size(207, 24)
        Me.ClasificaciónContableToolStripMenuItem.Text = "&Clasificación contable"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(204, 6)
        '
        'BorrarToolStripMenuItem
        '
        Me.BorrarToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FacturasDeCompraToolStripMenuItem2, Me.OrdenesDeCompraToolStripMenuItem2})
        Me.BorrarToolStripMenuItem.Image = CType(resources.GetObject("BorrarToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BorrarToolStripMenuItem.Name = "BorrarToolStripMenuItem"
        Me.BorrarToolStripMenuItem.Size = New System.Drawing.Size(202, 24)
        Me.BorrarToolStripMenuItem.Text = "&Borrar"
        '
        'FacturasDeCompraToolStripMenuItem2
        '
        Me.FacturasDeCompraToolStripMenuItem2.Image = CType(resources.GetObject("FacturasDeCompraToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.FacturasDeCompraToolStripMenuItem2.Name = "FacturasDeCompraToolStripMenuItem2"
        Me.FacturasDeCompraToolStripMenuItem2.Size = New System.Drawing.Size(199, 24)
        Me.FacturasDeCompraToolStripMenuItem2.Text = "&Facturas de compra"
        '
        'OrdenesDeCompraToolStripMenuItem2
        '
        Me.OrdenesDeCompraToolStripMenuItem2.Image = CType(resources.GetObject("OrdenesDeCompraToolStripMenuItem2.Image"), System.Drawing.Image)
        Me.OrdenesDeCompraToolStripMenuItem2.Name = "OrdenesDeCompraToolStripMenuItem2"
        Me.OrdenesDeCompraToolStripMenuItem2.Size = New System.Drawing.Size(199, 24)
        Me.OrdenesDeCompraToolStripMenuItem2.Text = "&Ordenes de compra"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(199, 6)
        '
        'ConsultarSeguridadToolStripMenuItem
        '
        Me.ConsultarSeguridadToolStripMenuItem.Image = CType(resources.GetObject("ConsultarSeguridadToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ConsultarSeguridadToolStripMenuItem.Name = "ConsultarSeguridadToolStripMenuItem"
        Me.ConsultarSeguridadToolStripMenuItem.Size = New System.Drawing.Size(202, 24)
        Me.ConsultarSeguridadToolStripMenuItem.Text = "&Consultar Seguridad"
        '
        'BorrarSeguridadToolStripMenuItem
        '
        Me.BorrarSeguridadToolStripMenuItem.Image = CType(resources.GetObject("BorrarSeguridadToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BorrarSeguridadToolStripMenuItem.Name = "BorrarSeguridadToolStripMenuItem"
        Me.BorrarSeguridadToolStripMenuItem.Size = New System.Drawing.Size(202, 24)
        Me.BorrarSeguridadToolStripMenuItem.Text = "Borrar &Seguridad"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(199, 6)
        '
        'AuditoriaErpToolStripMenuItem
        '
        Me.AuditoriaErpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AuditoríaCOMCXPToolStripMenuItem, Me.AuditoríaCOMCNTToolStripMenuItem})
        Me.AuditoriaErpToolStripMenuItem.Image = CType(resources.GetObject("AuditoriaErpToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AuditoriaErpToolStripMenuItem.Name = "AuditoriaErpToolStripMenuItem"
        Me.AuditoriaErpToolStripMenuItem.Size = New System.Drawing.Size(202, 24)
        Me.AuditoriaErpToolStripMenuItem.Text = "&Auditoria Erp"
        '
        'AuditoríaCOMCXPToolStripMenuItem
        '
        Me.AuditoríaCOMCXPToolStripMenuItem.Image = CType(resources.GetObject("AuditoríaCOMCXPToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AuditoríaCOMCXPToolStripMenuItem.Name = "AuditoríaCOMCXPToolStripMenuItem"
        Me.AuditoríaCOMCXPToolStripMenuItem.Size = New System.Drawing.Size(203, 24)
        Me.AuditoríaCOMCXPToolStripMenuItem.Text = "&Auditoría COM-CXP"
        '
        'AuditoríaCOMCNTToolStripMenuItem
        '
        Me.AuditoríaCOMCNTToolStripMenuItem.Image = CType(resources.GetObject("AuditoríaCOMCNTToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AuditoríaCOMCNTToolStripMenuItem.Name = "AuditoríaCOMCNTToolStripMenuItem"
        Me.AuditoríaCOMCNTToolStripMenuItem.Size = New System.Drawing.Size(203, 24)
        Me.AuditoríaCOMCNTToolStripMenuItem.Text = "A&uditoría COM-CNT"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(199, 6)
        '
        'ACercaDeToolStripMenuItem
        '
        Me.ACercaDeToolStripMenuItem.Image = CType(resources.GetObject("ACercaDeToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ACercaDeToolStripMenuItem.Name = "ACercaDeToolStripMenuItem"
        Me.ACercaDeToolStripMenuItem.Size = New System.Drawing.Size(158, 23)
        Me.ACercaDeToolStripMenuItem.Text = "A&cerca De               "
        '
        'OpcionesToolStripMenuItem
        '
        Me.OpcionesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PeríodoToolStripMenuItem1, Me.CalculadoraToolStripMenuItem, Me.ManualToolStripMenuItem})
        Me.OpcionesToolStripMenuItem.Image = CType(resources.GetObject("OpcionesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpcionesToolStripMenuItem.Name = "OpcionesToolStripMenuItem"
        Me.OpcionesToolStripMenuItem.Size = New System.Drawing.Size(125, 23)
        Me.OpcionesToolStripMenuItem.Text = "Acceso &directo"
        '
        'PeríodoToolStripMenuItem1
        '
        Me.PeríodoToolStripMenuItem1.Image = CType(resources.GetObject("PeríodoToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.PeríodoToolStripMenuItem1.Name = "PeríodoToolStripMenuItem1"
        Me.PeríodoToolStripMenuItem1.Size = New System.Drawing.Size(149, 24)
        Me.PeríodoToolStripMenuItem1.Text = "&Período"
        '
        'CalculadoraToolStripMenuItem
        '
        Me.CalculadoraToolStripMenuItem.Image = CType(resources.GetObject("CalculadoraToolStripMenuItem.Image"), System.Drawing.Image)
        Me.CalculadoraToolStripMenuItem.Name = "CalculadoraToolStripMenuItem"
        Me.CalculadoraToolStripMenuItem.Size = New System.Drawing.Size(149, 24)
        Me.CalculadoraToolStripMenuItem.Text = "&Calculadora"
        '
        'ManualToolStripMenuItem
        '
        Me.ManualToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ManualDeoperaciónToolStripMenuItem, Me.ManualDeactualizacionesToolStripMenuItem})
        Me.ManualToolStripMenuItem.Image = CType(resources.GetObject("ManualToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManualToolStripMenuItem.Name = "ManualToolStripMenuItem"
        Me.ManualToolStripMenuItem.Size = New System.Drawing.Size(149, 24)
        Me.ManualToolStripMenuItem.Text = "&Manuales"
        '
        'ManualDeoperaciónToolStripMenuItem
        '
        Me.ManualDeoperaciónToolStripMenuItem.Image = CType(resources.GetObject("ManualDeoperaciónToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManualDeoperaciónToolStripMenuItem.Name = "ManualDeoperaciónToolStripMenuItem"
        Me.ManualDeoperaciónToolStripMenuItem.Size = New System.Drawing.Size(237, 24)
        Me.ManualDeoperaciónToolStripMenuItem.Text = "Manual del &usuario"
        '
        'ManualDeactualizacionesToolStripMenuItem
        '
        Me.ManualDeactualizacionesToolStripMenuItem.Image = CType(resources.GetObject("ManualDeactualizacionesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ManualDeactualizacionesToolStripMenuItem.Name = "ManualDeactualizacionesToolStripMenuItem"
        Me.ManualDeactualizacionesToolStripMenuItem.Size = New System.Drawing.Size(237, 24)
        Me.ManualDeactualizacionesToolStripMenuItem.Text = "Manual de &actualizaciones"
        '
        'frmCom_MenuPrincipal
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(640, 596)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.picLogoM)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.lblMsgBDCxp)
        Me.Controls.Add(Me.lblMsgBD)
        Me.Controls.Add(Me.lblNomMes)
        Me.Controls.Add(Me.picNet)
        Me.Controls.Add(Me.PicLogoF)
        Me.Controls.Add(Me.PicSierra)
        Me.Controls.Add(Me.sbaPrincipal)
        Me.Controls.Add(Me.PicLogo)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "frmCom_MenuPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Menú Principal"
        CType(Me.sbpNumeroEmpresa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpNombreEmpresa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpNumeroUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpNombreUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Conexion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpServidorAutorizado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpLicenciaPc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogoF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicSierra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLogoM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
