<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_AltaSel2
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
    Friend WithEvents txtCve As System.Windows.Forms.TextBox
    Friend WithEvents txtDes As System.Windows.Forms.TextBox
    Friend WithEvents fraCta As System.Windows.Forms.GroupBox
    Friend WithEvents txtCta As System.Windows.Forms.TextBox
    Friend WithEvents lblNomCta As System.Windows.Forms.Label
    Friend WithEvents cmsCve As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConSel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCta As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConCta As System.Windows.Forms.ToolStripMenuItem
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
        Me.txtCve = New System.Windows.Forms.TextBox
        Me.txtDes = New System.Windows.Forms.TextBox
        Me.fraCta = New System.Windows.Forms.GroupBox
        Me.txtCta = New System.Windows.Forms.TextBox
        Me.lblNomCta = New System.Windows.Forms.Label
        Me.cmsCve = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConSel = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsCta = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConCta = New System.Windows.Forms.ToolStripMenuItem
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbaPrincipal.SuspendLayout()
        Me.fraCta.SuspendLayout()
        Me.cmsCve.SuspendLayout()
        Me.cmsCta.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.BorrarToolStripButton, Me.SalirToolStripButton})
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.Size = New System.Drawing.Size(440, 25)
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
        Me.Label1.Text = "Clave"
        '
        'txtCve
        '
        Me.txtCve.Location = New System.Drawing.Point(90, 37)
        Me.txtCve.MaxLength = 3
        Me.txtCve.Name = "txtCve"
        Me.txtCve.Size = New System.Drawing.Size(40, 20)
        Me.txtCve.TabIndex = 0
        Me.txtCve.ContextMenuStrip = Me.cmsCve
        Me.ToolTip1.SetToolTip(Me.txtCve, "Clave de 001 a 100. Enter para leerla; clic derecho para consultar.")
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Descripción"
        '
        'txtDes
        '
        Me.txtDes.Location = New System.Drawing.Point(90, 65)
        Me.txtDes.MaxLength = 60
        Me.txtDes.Name = "txtDes"
        Me.txtDes.Size = New System.Drawing.Size(330, 20)
        Me.txtDes.TabIndex = 1
        '
        'fraCta
        '
        Me.fraCta.Controls.Add(Me.txtCta)
        Me.fraCta.Controls.Add(Me.lblNomCta)
        Me.fraCta.Location = New System.Drawing.Point(12, 93)
        Me.fraCta.Name = "fraCta"
        Me.fraCta.Size = New System.Drawing.Size(408, 70)
        Me.fraCta.TabIndex = 2
        Me.fraCta.TabStop = False
        Me.fraCta.Text = "Cuenta contable"
        '
        'txtCta
        '
        Me.txtCta.Location = New System.Drawing.Point(10, 19)
        Me.txtCta.MaxLength = 19
        Me.txtCta.Name = "txtCta"
        Me.txtCta.Size = New System.Drawing.Size(140, 20)
        Me.txtCta.TabIndex = 0
        Me.txtCta.ContextMenuStrip = Me.cmsCta
        Me.ToolTip1.SetToolTip(Me.txtCta, "Cuenta del catálogo de contabilidad, p. ej. 1100 0001 0002. Enter para validarla; clic derecho para consultar.")
        '
        'lblNomCta
        '
        Me.lblNomCta.ForeColor = System.Drawing.Color.Blue
        Me.lblNomCta.Location = New System.Drawing.Point(10, 45)
        Me.lblNomCta.Name = "lblNomCta"
        Me.lblNomCta.Size = New System.Drawing.Size(390, 16)
        '
        'cmsCve
        '
        Me.cmsCve.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConSel})
        Me.cmsCve.Name = "cmsCve"
        '
        'mnuConSel
        '
        Me.mnuConSel.Name = "mnuConSel"
        Me.mnuConSel.Text = "Consultar"
        '
        'cmsCta
        '
        Me.cmsCta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConCta})
        Me.cmsCta.Name = "cmsCta"
        '
        'mnuConCta
        '
        Me.mnuConCta.Name = "mnuConCta"
        Me.mnuConCta.Text = "Consultar catálogo de cuentas"
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'frmCom_AltaSel2
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(440, 176)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCve)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDes)
        Me.Controls.Add(Me.fraCta)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_AltaSel2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Selecciones"
        Me.tbaPrincipal.ResumeLayout(False)
        Me.tbaPrincipal.PerformLayout()
        Me.fraCta.ResumeLayout(False)
        Me.fraCta.PerformLayout()
        Me.cmsCve.ResumeLayout(False)
        Me.cmsCta.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
