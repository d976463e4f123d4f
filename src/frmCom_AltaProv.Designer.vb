<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_AltaProv
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BorrarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SalirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCve As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmsCve As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarProveedoresToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmsCiu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarCiudadesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCta As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarCuentasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNom As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtRfc As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDom As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCol As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtCiu As System.Windows.Forms.TextBox
    Friend WithEvents lblCiu As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCp As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTel As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtGpo As System.Windows.Forms.TextBox
    Friend WithEvents lblGpo As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtZon As System.Windows.Forms.TextBox
    Friend WithEvents lblZon As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCta As System.Windows.Forms.TextBox
    Friend WithEvents lblCta As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents clbSel As System.Windows.Forms.CheckedListBox

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.BorrarToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SalirToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCve = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmsCve = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarProveedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.cmsCiu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarCiudadesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsCta = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarCuentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtNom = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRfc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDom = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtCol = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtCiu = New System.Windows.Forms.TextBox()
        Me.lblCiu = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCp = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtGpo = New System.Windows.Forms.TextBox()
        Me.lblGpo = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtZon = New System.Windows.Forms.TextBox()
        Me.lblZon = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCta = New System.Windows.Forms.TextBox()
        Me.lblCta = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.clbSel = New System.Windows.Forms.CheckedListBox()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.BorrarToolStripButton, Me.ToolStripSeparator1, Me.SalirToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 2
        '
        'NuevoToolStripButton
        '
        Me.NuevoToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.NuevoToolStripButton.Name = "NuevoToolStripButton"
        Me.NuevoToolStripButton.Text = "&Nuevo"
        '
        'GuardarToolStripButton
        '
        Me.GuardarToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.GuardarToolStripButton.Name = "GuardarToolStripButton"
        Me.GuardarToolStripButton.Text = "&Guardar"
        '
        'BorrarToolStripButton
        '
        Me.BorrarToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.BorrarToolStripButton.Name = "BorrarToolStripButton"
        Me.BorrarToolStripButton.Text = "&Borrar"
        '
        'SalirToolStripButton
        '
        Me.SalirToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.SalirToolStripButton.Name = "SalirToolStripButton"
        Me.SalirToolStripButton.Text = "&Salir"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtCve)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(503, 52)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Clave"
        '
        'txtCve
        '
        Me.txtCve.ContextMenuStrip = Me.cmsCve
        Me.txtCve.Location = New System.Drawing.Point(110, 19)
        Me.txtCve.MaxLength = 5
        Me.txtCve.Name = "txtCve"
        Me.txtCve.Size = New System.Drawing.Size(57, 20)
        Me.txtCve.TabIndex = 0
        Me.txtCve.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmsCiu
        '
        Me.cmsCiu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarCiudadesToolStripMenuItem})
        Me.cmsCiu.Name = "cmsCiu"
        '
        'ConsultarCiudadesToolStripMenuItem
        '
        Me.ConsultarCiudadesToolStripMenuItem.Name = "ConsultarCiudadesToolStripMenuItem"
        Me.ConsultarCiudadesToolStripMenuItem.Text = "&Consultar ciudades"
        '
        'cmsCta
        '
        Me.cmsCta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarCuentasToolStripMenuItem})
        Me.cmsCta.Name = "cmsCta"
        '
        'ConsultarCuentasToolStripMenuItem
        '
        Me.ConsultarCuentasToolStripMenuItem.Name = "ConsultarCuentasToolStripMenuItem"
        Me.ConsultarCuentasToolStripMenuItem.Text = "&Consultar catálogo de cuentas"
        '
        'cmsCve
        '
        Me.cmsCve.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarProveedoresToolStripMenuItem})
        Me.cmsCve.Name = "cmsCve"
        '
        'ConsultarProveedoresToolStripMenuItem
        '
        Me.ConsultarProveedoresToolStripMenuItem.Name = "ConsultarProveedoresToolStripMenuItem"
        Me.ConsultarProveedoresToolStripMenuItem.Text = "&Consultar proveedores"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtNom)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtRfc)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtDom)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtCol)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtCiu)
        Me.GroupBox2.Controls.Add(Me.lblCiu)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtCp)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txtTel)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtGpo)
        Me.GroupBox2.Controls.Add(Me.lblGpo)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtZon)
        Me.GroupBox2.Controls.Add(Me.lblZon)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txtCta)
        Me.GroupBox2.Controls.Add(Me.lblCta)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.clbSel)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 90)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(503, 383)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Nombre"
        '
        'txtNom
        '
        Me.txtNom.Location = New System.Drawing.Point(110, 19)
        Me.txtNom.MaxLength = 100
        Me.txtNom.Name = "txtNom"
        Me.txtNom.Size = New System.Drawing.Size(330, 20)
        Me.txtNom.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "RFC"
        '
        'txtRfc
        '
        Me.txtRfc.Location = New System.Drawing.Point(110, 45)
        Me.txtRfc.MaxLength = 15
        Me.txtRfc.Name = "txtRfc"
        Me.txtRfc.Size = New System.Drawing.Size(120, 20)
        Me.txtRfc.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Domicilio"
        '
        'txtDom
        '
        Me.txtDom.Location = New System.Drawing.Point(110, 71)
        Me.txtDom.MaxLength = 80
        Me.txtDom.Name = "txtDom"
        Me.txtDom.Size = New System.Drawing.Size(330, 20)
        Me.txtDom.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Colonia"
        '
        'txtCol
        '
        Me.txtCol.Location = New System.Drawing.Point(110, 97)
        Me.txtCol.MaxLength = 80
        Me.txtCol.Name = "txtCol"
        Me.txtCol.Size = New System.Drawing.Size(330, 20)
        Me.txtCol.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 126)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Ciudad"
        '
        'txtCiu
        '
        Me.txtCiu.Location = New System.Drawing.Point(110, 123)
        Me.txtCiu.ContextMenuStrip = Me.cmsCiu
        Me.txtCiu.MaxLength = 3
        Me.txtCiu.Name = "txtCiu"
        Me.txtCiu.Size = New System.Drawing.Size(39, 20)
        Me.txtCiu.TabIndex = 9
        '
        'lblCiu
        '
        Me.lblCiu.ForeColor = System.Drawing.Color.DimGray
        Me.lblCiu.Location = New System.Drawing.Point(155, 126)
        Me.lblCiu.Name = "lblCiu"
        Me.lblCiu.Size = New System.Drawing.Size(280, 16)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 152)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Código postal"
        '
        'txtCp
        '
        Me.txtCp.Location = New System.Drawing.Point(110, 149)
        Me.txtCp.MaxLength = 5
        Me.txtCp.Name = "txtCp"
        Me.txtCp.Size = New System.Drawing.Size(50, 20)
        Me.txtCp.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 178)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Teléfono"
        '
        'txtTel
        '
        Me.txtTel.Location = New System.Drawing.Point(110, 175)
        Me.txtTel.MaxLength = 30
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(150, 20)
        Me.txtTel.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 204)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Grupo"
        '
        'txtGpo
        '
        Me.txtGpo.Location = New System.Drawing.Point(110, 201)
        Me.txtGpo.MaxLength = 3
        Me.txtGpo.Name = "txtGpo"
        Me.txtGpo.Size = New System.Drawing.Size(39, 20)
        Me.txtGpo.TabIndex = 16
        '
        'lblGpo
        '
        Me.lblGpo.ForeColor = System.Drawing.Color.DimGray
        Me.lblGpo.Location = New System.Drawing.Point(155, 204)
        Me.lblGpo.Name = "lblGpo"
        Me.lblGpo.Size = New System.Drawing.Size(280, 16)
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 230)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Zona"
        '
        'txtZon
        '
        Me.txtZon.Location = New System.Drawing.Point(110, 227)
        Me.txtZon.MaxLength = 3
        Me.txtZon.Name = "txtZon"
        Me.txtZon.Size = New System.Drawing.Size(39, 20)
        Me.txtZon.TabIndex = 19
        '
        'lblZon
        '
        Me.lblZon.ForeColor = System.Drawing.Color.DimGray
        Me.lblZon.Location = New System.Drawing.Point(155, 230)
        Me.lblZon.Name = "lblZon"
        Me.lblZon.Size = New System.Drawing.Size(280, 16)
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 256)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Cuenta contable"
        '
        'txtCta
        '
        Me.txtCta.Location = New System.Drawing.Point(110, 253)
        Me.txtCta.ContextMenuStrip = Me.cmsCta
        Me.txtCta.MaxLength = 19
        Me.txtCta.Name = "txtCta"
        Me.txtCta.Size = New System.Drawing.Size(130, 20)
        Me.txtCta.TabIndex = 22
        '
        'lblCta
        '
        Me.lblCta.ForeColor = System.Drawing.Color.DimGray
        Me.lblCta.Location = New System.Drawing.Point(246, 256)
        Me.lblCta.Name = "lblCta"
        Me.lblCta.Size = New System.Drawing.Size(240, 16)
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 282)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Selecciones"
        '
        'clbSel
        '
        Me.clbSel.CheckOnClick = True
        Me.clbSel.Location = New System.Drawing.Point(110, 279)
        Me.clbSel.Name = "clbSel"
        Me.clbSel.Size = New System.Drawing.Size(330, 94)
        Me.clbSel.TabIndex = 25
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'frmCom_AltaProv
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(520, 483)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_AltaProv"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Alta de proveedores"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
