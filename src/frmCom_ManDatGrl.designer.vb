<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmCom_ManDatGrl
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtRfc As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtCol As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtDom As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents lblEmp As System.Windows.Forms.Label
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtMun As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtCp As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtNum As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents txtCiu As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents lblCiu As System.Windows.Forms.Label
    Friend WithEvents lblEdo As System.Windows.Forms.Label
    Friend WithEvents lblPai As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmnuCiu As System.Windows.Forms.ContextMenu
    Friend WithEvents mncCiu As System.Windows.Forms.MenuItem
    Friend WithEvents cmsCiu2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarCiudadesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltaDeCiudadesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents mncAltaCiudades As System.Windows.Forms.MenuItem

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCom_ManDatGrl))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblPai = New System.Windows.Forms.Label()
        Me.lblEdo = New System.Windows.Forms.Label()
        Me.txtCiu = New ControlTextBoxString.clase_TextBoxString()
        Me.cmnuCiu = New System.Windows.Forms.ContextMenu()
        Me.mncCiu = New System.Windows.Forms.MenuItem()
        Me.mncAltaCiudades = New System.Windows.Forms.MenuItem()
        Me.lblCiu = New System.Windows.Forms.Label()
        Me.txtNum = New ControlTextBoxString.clase_TextBoxString()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtMun = New ControlTextBoxString.clase_TextBoxString()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtCp = New ControlTextBoxString.clase_TextBoxString()
        Me.txtRfc = New ControlTextBoxString.clase_TextBoxString()
        Me.txtCol = New ControlTextBoxString.clase_TextBoxString()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDom = New ControlTextBoxString.clase_TextBoxString()
        Me.lblEmp = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmsCiu2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarCiudadesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AltaDeCiudadesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1.SuspendLayout()
        Me.cmsCiu2.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.lblPai)
        Me.GroupBox1.Controls.Add(Me.lblEdo)
        Me.GroupBox1.Controls.Add(Me.txtCiu)
        Me.GroupBox1.Controls.Add(Me.lblCiu)
        Me.GroupBox1.Controls.Add(Me.txtNum)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtMun)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txtCp)
        Me.GroupBox1.Controls.Add(Me.txtRfc)
        Me.GroupBox1.Controls.Add(Me.txtCol)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDom)
        Me.GroupBox1.Controls.Add(Me.lblEmp)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(519, 405)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 294)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(56, 16)
        Me.Label18.TabIndex = 61
        Me.Label18.Text = "Municipio"
        Me.ToolTip1.SetToolTip(Me.Label18, "Municipio o Delegación")
        '
        'lblPai
        '
        Me.lblPai.ForeColor = System.Drawing.Color.DimGray
        Me.lblPai.Location = New System.Drawing.Point(46, 188)
        Me.lblPai.Name = "lblPai"
        Me.lblPai.Size = New System.Drawing.Size(410, 20)
        Me.lblPai.TabIndex = 60
        Me.lblPai.Text = "PAIS"
        Me.lblPai.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblPai, "Nombre del Pais")
        '
        'lblEdo
        '
        Me.lblEdo.ForeColor = System.Drawing.Color.DimGray
        Me.lblEdo.Location = New System.Drawing.Point(46, 214)
        Me.lblEdo.Name = "lblEdo"
        Me.lblEdo.Size = New System.Drawing.Size(384, 20)
        Me.lblEdo.TabIndex = 59
        Me.lblEdo.Text = "ESTADO"
        Me.lblEdo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblEdo, "Nombre del Estado")
        '
        'txtCiu
        '
        Me.txtCiu.ContextMenu = Me.cmnuCiu
        Me.txtCiu.Location = New System.Drawing.Point(8, 162)
        Me.txtCiu.MaxLength = 3
        Me.txtCiu.Name = "txtCiu"
        Me.txtCiu.Size = New System.Drawing.Size(32, 20)
        Me.txtCiu.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCiu, "Clic derecho, para consultar ciudades")
        '
        'cmnuCiu
        '
        Me.cmnuCiu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mncCiu, Me.mncAltaCiudades})
        '
        'mncCiu
        '
        Me.mncCiu.Index = 0
        Me.mncCiu.Text = "Consultar ciudades"
        '
        'mncAltaCiudades
        '
        Me.mncAltaCiudades.Index = 1
        Me.mncAltaCiudades.Text = "Alta de ciudades"
        '
        'lblCiu
        '
        Me.lblCiu.ForeColor = System.Drawing.Color.DimGray
        Me.lblCiu.Location = New System.Drawing.Point(46, 162)
        Me.lblCiu.Name = "lblCiu"
        Me.lblCiu.Size = New System.Drawing.Size(456, 20)
        Me.lblCiu.TabIndex = 58
        Me.lblCiu.Text = "CIUDAD"
        Me.lblCiu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCiu, "Nombre de la ciudad")
        '
        'txtNum
        '
        Me.txtNum.Location = New System.Drawing.Point(459, 74)
        Me.txtNum.MaxLength = 10
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(40, 20)
        Me.txtNum.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtNum, "Número")
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(459, 54)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(43, 16)
        Me.Label17.TabIndex = 56
        Me.Label17.Text = "Num"
        Me.ToolTip1.SetToolTip(Me.Label17, "Número")
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 192)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 20)
        Me.Label16.TabIndex = 55
        Me.Label16.Text = "Pais"
        Me.ToolTip1.SetToolTip(Me.Label16, "Pais")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 218)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.TabIndex = 54
        Me.Label15.Text = "Estado"
        Me.ToolTip1.SetToolTip(Me.Label15, "Estado")
        '
        'txtMun
        '
        Me.txtMun.Location = New System.Drawing.Point(8, 313)
        Me.txtMun.MaxLength = 80
        Me.txtMun.Name = "txtMun"
        Me.txtMun.Size = New System.Drawing.Size(491, 20)
        Me.txtMun.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtMun, "Municipi o delegación")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 242)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 16)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "Cp"
        Me.ToolTip1.SetToolTip(Me.Label13, "Codigo postal")
        '
        'txtCp
        '
        Me.txtCp.Location = New System.Drawing.Point(8, 261)
        Me.txtCp.MaxLength = 5
        Me.txtCp.Name = "txtCp"
        Me.txtCp.Size = New System.Drawing.Size(40, 20)
        Me.txtCp.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtCp, "Registro federal de causantes")
        '
        'txtRfc
        '
        Me.txtRfc.Location = New System.Drawing.Point(8, 364)
        Me.txtRfc.MaxLength = 20
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(128, 20)
        Me.txtRfc.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtRfc, "Registro federal de causantes")
        '
        'txtCol
        '
        Me.txtCol.Location = New System.Drawing.Point(8, 117)
        Me.txtCol.MaxLength = 80
        Me.txtCol.Name = "txtCol"
        Me.txtCol.Size = New System.Drawing.Size(494, 20)
        Me.txtCol.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCol, "Colonia o fraccionamiento")
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 347)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Rfc"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Ciudad"
        Me.ToolTip1.SetToolTip(Me.Label4, "Ciudad")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Colonia"
        Me.ToolTip1.SetToolTip(Me.Label3, "Colonia o fraccionamiento")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Dirección"
        Me.ToolTip1.SetToolTip(Me.Label2, "Domicilio fiscal de la empresa")
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Nombre "
        Me.ToolTip1.SetToolTip(Me.Label1, "Nombre fiscal de la empresa.  Empresa autorizada.")
        '
        'txtDom
        '
        Me.txtDom.Location = New System.Drawing.Point(8, 73)
        Me.txtDom.MaxLength = 80
        Me.txtDom.Name = "txtDom"
        Me.txtDom.Size = New System.Drawing.Size(448, 20)
        Me.txtDom.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtDom, "Domicilio fiscal de la empresa")
        '
        'lblEmp
        '
        Me.lblEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEmp.ForeColor = System.Drawing.Color.Blue
        Me.lblEmp.Location = New System.Drawing.Point(8, 32)
        Me.lblEmp.Name = "lblEmp"
        Me.lblEmp.Size = New System.Drawing.Size(512, 20)
        Me.lblEmp.TabIndex = 47
        Me.lblEmp.Text = "NOMBRE FISCAL"
        Me.lblEmp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblEmp, "Nombre fiscal de la empresa.  Empresa autorizada.")
        '
        'cmsCiu2
        '
        Me.cmsCiu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarCiudadesToolStripMenuItem, Me.AltaDeCiudadesToolStripMenuItem})
        Me.cmsCiu2.Name = "cmsCiu2"
        Me.cmsCiu2.Size = New System.Drawing.Size(176, 48)
        '
        'ConsultarCiudadesToolStripMenuItem
        '
        Me.ConsultarCiudadesToolStripMenuItem.Name = "ConsultarCiudadesToolStripMenuItem"
        Me.ConsultarCiudadesToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.ConsultarCiudadesToolStripMenuItem.Text = "&Consultar ciudades"
        '
        'AltaDeCiudadesToolStripMenuItem
        '
        Me.AltaDeCiudadesToolStripMenuItem.Name = "AltaDeCiudadesToolStripMenuItem"
        Me.AltaDeCiudadesToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.AltaDeCiudadesToolStripMenuItem.Text = "&Alta de ciudades"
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
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(16, 468)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 190
        Me.PicLogo.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GuardarToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(541, 44)
        Me.ToolStrip1.TabIndex = 191
        Me.ToolStrip1.Text = "ToolStrip1"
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
        'frmCom_ManDatGrl
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(541, 502)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ManDatGrl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Datos Generales de la Empresa"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.cmsCiu2.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
