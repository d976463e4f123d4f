<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_AltaAgrupaciones
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolStrip
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BorrarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtGpo As System.Windows.Forms.TextBox
    Friend WithEvents lblDesGpo As System.Windows.Forms.Label
    Friend WithEvents fraIns As System.Windows.Forms.GroupBox
    Friend WithEvents txtIns As System.Windows.Forms.TextBox
    Friend WithEvents lblDesIns As System.Windows.Forms.Label
    Friend WithEvents txtCan As System.Windows.Forms.TextBox
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents btnQuitar As System.Windows.Forms.Button
    Friend WithEvents grdAgr As System.Windows.Forms.DataGridView
    Friend WithEvents cmsGpo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConAgr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConGpo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsIns As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConIns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tbaPrincipal = New System.Windows.Forms.ToolStrip
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.BorrarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SalirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtGpo = New System.Windows.Forms.TextBox
        Me.lblDesGpo = New System.Windows.Forms.Label
        Me.fraIns = New System.Windows.Forms.GroupBox
        Me.txtIns = New System.Windows.Forms.TextBox
        Me.lblDesIns = New System.Windows.Forms.Label
        Me.txtCan = New System.Windows.Forms.TextBox
        Me.btnAgregar = New System.Windows.Forms.Button
        Me.btnQuitar = New System.Windows.Forms.Button
        Me.grdAgr = New System.Windows.Forms.DataGridView
        Me.cmsGpo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConAgr = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuConGpo = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsIns = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConIns = New System.Windows.Forms.ToolStripMenuItem
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbaPrincipal.SuspendLayout()
        Me.fraIns.SuspendLayout()
        Me.cmsGpo.SuspendLayout()
        Me.cmsIns.SuspendLayout()
        CType(Me.grdAgr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.BorrarToolStripButton, Me.SalirToolStripButton})
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.Size = New System.Drawing.Size(584, 25)
        Me.tbaPrincipal.TabIndex = 10
        '
        'NuevoToolStripButton
        '
        Me.NuevoToolStripButton.Name = "NuevoToolStripButton"
        Me.NuevoToolStripButton.Text = "&Nuevo"
        '
        'GuardarToolStripButton
        '
        Me.GuardarToolStripButton.Name = "GuardarToolStripButton"
        Me.GuardarToolStripButton.Text = "&Guardar"
        '
        'BorrarToolStripButton
        '
        Me.BorrarToolStripButton.Name = "BorrarToolStripButton"
        Me.BorrarToolStripButton.Text = "&Borrar"
        '
        'SalirToolStripButton
        '
        Me.SalirToolStripButton.Name = "SalirToolStripButton"
        Me.SalirToolStripButton.Text = "&Salir"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Agrupación"
        '
        'txtGpo
        '
        Me.txtGpo.ContextMenuStrip = Me.cmsGpo
        Me.txtGpo.Location = New System.Drawing.Point(90, 37)
        Me.txtGpo.MaxLength = 3
        Me.txtGpo.Name = "txtGpo"
        Me.txtGpo.Size = New System.Drawing.Size(40, 20)
        Me.txtGpo.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtGpo, "Clave del grupo de la agrupación. Enter para leerla; clic derecho para consultar.")
        '
        'lblDesGpo
        '
        Me.lblDesGpo.ForeColor = System.Drawing.Color.Blue
        Me.lblDesGpo.Location = New System.Drawing.Point(138, 40)
        Me.lblDesGpo.Name = "lblDesGpo"
        Me.lblDesGpo.Size = New System.Drawing.Size(434, 16)
        '
        'fraIns
        '
        Me.fraIns.Controls.Add(Me.Label2)
        Me.fraIns.Controls.Add(Me.txtIns)
        Me.fraIns.Controls.Add(Me.lblDesIns)
        Me.fraIns.Controls.Add(Me.Label3)
        Me.fraIns.Controls.Add(Me.txtCan)
        Me.fraIns.Controls.Add(Me.btnAgregar)
        Me.fraIns.Controls.Add(Me.btnQuitar)
        Me.fraIns.Location = New System.Drawing.Point(12, 66)
        Me.fraIns.Name = "fraIns"
        Me.fraIns.Size = New System.Drawing.Size(560, 78)
        Me.fraIns.TabIndex = 1
        Me.fraIns.TabStop = False
        Me.fraIns.Text = "Insumo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Clave"
        '
        'txtIns
        '
        Me.txtIns.ContextMenuStrip = Me.cmsIns
        Me.txtIns.Location = New System.Drawing.Point(78, 19)
        Me.txtIns.MaxLength = 6
        Me.txtIns.Name = "txtIns"
        Me.txtIns.Size = New System.Drawing.Size(60, 20)
        Me.txtIns.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtIns, "Tipo (1) + número (5). Enter para leerlo; clic derecho para consultar insumos.")
        '
        'lblDesIns
        '
        Me.lblDesIns.ForeColor = System.Drawing.Color.Blue
        Me.lblDesIns.Location = New System.Drawing.Point(146, 22)
        Me.lblDesIns.Name = "lblDesIns"
        Me.lblDesIns.Size = New System.Drawing.Size(404, 16)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Cantidad"
        '
        'txtCan
        '
        Me.txtCan.Location = New System.Drawing.Point(78, 47)
        Me.txtCan.MaxLength = 18
        Me.txtCan.Name = "txtCan"
        Me.txtCan.Size = New System.Drawing.Size(90, 20)
        Me.txtCan.TabIndex = 1
        Me.txtCan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(180, 45)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(75, 23)
        Me.btnAgregar.TabIndex = 2
        Me.btnAgregar.Text = "&Agregar"
        Me.ToolTip1.SetToolTip(Me.btnAgregar, "Agrega el insumo o cambia su cantidad")
        '
        'btnQuitar
        '
        Me.btnQuitar.Location = New System.Drawing.Point(261, 45)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(75, 23)
        Me.btnQuitar.TabIndex = 3
        Me.btnQuitar.Text = "&Quitar"
        Me.ToolTip1.SetToolTip(Me.btnQuitar, "Quita el insumo de la agrupación")
        '
        'grdAgr
        '
        Me.grdAgr.AllowUserToAddRows = False
        Me.grdAgr.AllowUserToDeleteRows = False
        Me.grdAgr.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.grdAgr.Location = New System.Drawing.Point(12, 152)
        Me.grdAgr.MultiSelect = False
        Me.grdAgr.Name = "grdAgr"
        Me.grdAgr.ReadOnly = True
        Me.grdAgr.RowHeadersVisible = False
        Me.grdAgr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdAgr.Size = New System.Drawing.Size(560, 260)
        Me.grdAgr.TabIndex = 2
        Me.grdAgr.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grdAgr, "Clic para cambiar o quitar el insumo")
        '
        'cmsGpo
        '
        Me.cmsGpo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConAgr, Me.mnuConGpo})
        Me.cmsGpo.Name = "cmsGpo"
        '
        'mnuConAgr
        '
        Me.mnuConAgr.Name = "mnuConAgr"
        Me.mnuConAgr.Text = "Consultar agrupaciones"
        '
        'mnuConGpo
        '
        Me.mnuConGpo.Name = "mnuConGpo"
        Me.mnuConGpo.Text = "Consultar grupos"
        '
        'cmsIns
        '
        Me.cmsIns.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConIns})
        Me.cmsIns.Name = "cmsIns"
        '
        'mnuConIns
        '
        Me.mnuConIns.Name = "mnuConIns"
        Me.mnuConIns.Text = "Consultar insumos"
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'frmCom_AltaAgrupaciones
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(584, 424)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtGpo)
        Me.Controls.Add(Me.lblDesGpo)
        Me.Controls.Add(Me.fraIns)
        Me.Controls.Add(Me.grdAgr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_AltaAgrupaciones"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Agrupaciones"
        Me.tbaPrincipal.ResumeLayout(False)
        Me.tbaPrincipal.PerformLayout()
        Me.fraIns.ResumeLayout(False)
        Me.fraIns.PerformLayout()
        Me.cmsGpo.ResumeLayout(False)
        Me.cmsIns.ResumeLayout(False)
        CType(Me.grdAgr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
