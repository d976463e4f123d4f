<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_AltaTabRef2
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
    Friend WithEvents ImprimirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtZon As System.Windows.Forms.TextBox
    Friend WithEvents lblDesZon As System.Windows.Forms.Label
    Friend WithEvents txtSel As System.Windows.Forms.TextBox
    Friend WithEvents lblDesSel As System.Windows.Forms.Label
    Friend WithEvents fraCta As System.Windows.Forms.GroupBox
    Friend WithEvents txtCta As System.Windows.Forms.TextBox
    Friend WithEvents lblNom As System.Windows.Forms.Label
    Friend WithEvents txtCt2 As System.Windows.Forms.TextBox
    Friend WithEvents lblNc2 As System.Windows.Forms.Label
    Friend WithEvents txtImp As System.Windows.Forms.TextBox
    Friend WithEvents grdTrc As System.Windows.Forms.DataGridView
    Friend WithEvents cmsSel As System.Windows.Forms.ContextMenuStrip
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
        Me.ImprimirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SalirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtZon = New System.Windows.Forms.TextBox
        Me.lblDesZon = New System.Windows.Forms.Label
        Me.txtSel = New System.Windows.Forms.TextBox
        Me.lblDesSel = New System.Windows.Forms.Label
        Me.fraCta = New System.Windows.Forms.GroupBox
        Me.txtCta = New System.Windows.Forms.TextBox
        Me.lblNom = New System.Windows.Forms.Label
        Me.txtCt2 = New System.Windows.Forms.TextBox
        Me.lblNc2 = New System.Windows.Forms.Label
        Me.txtImp = New System.Windows.Forms.TextBox
        Me.grdTrc = New System.Windows.Forms.DataGridView
        Me.cmsSel = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConSel = New System.Windows.Forms.ToolStripMenuItem
        Me.cmsCta = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConCta = New System.Windows.Forms.ToolStripMenuItem
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbaPrincipal.SuspendLayout()
        Me.fraCta.SuspendLayout()
        Me.cmsSel.SuspendLayout()
        Me.cmsCta.SuspendLayout()
        CType(Me.grdTrc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.BorrarToolStripButton, Me.ImprimirToolStripButton, Me.SalirToolStripButton})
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
        'ImprimirToolStripButton
        '
        Me.ImprimirToolStripButton.Name = "ImprimirToolStripButton"
        Me.ImprimirToolStripButton.Text = "&Imprimir"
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
        Me.Label1.Text = "Zona"
        '
        'txtZon
        '
        Me.txtZon.Location = New System.Drawing.Point(102, 37)
        Me.txtZon.MaxLength = 3
        Me.txtZon.Name = "txtZon"
        Me.txtZon.Size = New System.Drawing.Size(40, 20)
        Me.txtZon.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtZon, "Clave de la zona. Enter para leerla.")
        '
        'lblDesZon
        '
        Me.lblDesZon.ForeColor = System.Drawing.Color.Blue
        Me.lblDesZon.Location = New System.Drawing.Point(150, 40)
        Me.lblDesZon.Name = "lblDesZon"
        Me.lblDesZon.Size = New System.Drawing.Size(420, 16)
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 66)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Grupo"
        '
        'txtSel
        '
        Me.txtSel.ContextMenuStrip = Me.cmsSel
        Me.txtSel.Location = New System.Drawing.Point(102, 63)
        Me.txtSel.MaxLength = 3
        Me.txtSel.Name = "txtSel"
        Me.txtSel.Size = New System.Drawing.Size(40, 20)
        Me.txtSel.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtSel, "Grupo para póliza de compras. Enter para leerlo; clic derecho para consultar.")
        '
        'lblDesSel
        '
        Me.lblDesSel.ForeColor = System.Drawing.Color.Blue
        Me.lblDesSel.Location = New System.Drawing.Point(150, 66)
        Me.lblDesSel.Name = "lblDesSel"
        Me.lblDesSel.Size = New System.Drawing.Size(420, 16)
        '
        'fraCta
        '
        Me.fraCta.Controls.Add(Me.Label3)
        Me.fraCta.Controls.Add(Me.txtCta)
        Me.fraCta.Controls.Add(Me.lblNom)
        Me.fraCta.Controls.Add(Me.Label4)
        Me.fraCta.Controls.Add(Me.txtCt2)
        Me.fraCta.Controls.Add(Me.lblNc2)
        Me.fraCta.Controls.Add(Me.Label5)
        Me.fraCta.Controls.Add(Me.txtImp)
        Me.fraCta.Location = New System.Drawing.Point(12, 92)
        Me.fraCta.Name = "fraCta"
        Me.fraCta.Size = New System.Drawing.Size(560, 108)
        Me.fraCta.TabIndex = 2
        Me.fraCta.TabStop = False
        Me.fraCta.Text = "Aplicación contable"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Cuenta"
        '
        'txtCta
        '
        Me.txtCta.ContextMenuStrip = Me.cmsCta
        Me.txtCta.Location = New System.Drawing.Point(110, 19)
        Me.txtCta.MaxLength = 19
        Me.txtCta.Name = "txtCta"
        Me.txtCta.Size = New System.Drawing.Size(130, 20)
        Me.txtCta.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCta, "Cuenta contable, p. ej. 1100 0001 0002. Enter para validarla; clic derecho para consultar.")
        '
        'lblNom
        '
        Me.lblNom.ForeColor = System.Drawing.Color.Blue
        Me.lblNom.Location = New System.Drawing.Point(248, 22)
        Me.lblNom.Name = "lblNom"
        Me.lblNom.Size = New System.Drawing.Size(300, 16)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Segunda cuenta"
        '
        'txtCt2
        '
        Me.txtCt2.ContextMenuStrip = Me.cmsCta
        Me.txtCt2.Location = New System.Drawing.Point(110, 47)
        Me.txtCt2.MaxLength = 19
        Me.txtCt2.Name = "txtCt2"
        Me.txtCt2.Size = New System.Drawing.Size(130, 20)
        Me.txtCt2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCt2, "Opcional. Clic derecho para consultar el catálogo de cuentas.")
        '
        'lblNc2
        '
        Me.lblNc2.ForeColor = System.Drawing.Color.Blue
        Me.lblNc2.Location = New System.Drawing.Point(248, 50)
        Me.lblNc2.Name = "lblNc2"
        Me.lblNc2.Size = New System.Drawing.Size(300, 16)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Importe"
        '
        'txtImp
        '
        Me.txtImp.Location = New System.Drawing.Point(110, 75)
        Me.txtImp.MaxLength = 18
        Me.txtImp.Name = "txtImp"
        Me.txtImp.Size = New System.Drawing.Size(100, 20)
        Me.txtImp.TabIndex = 2
        Me.txtImp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grdTrc
        '
        Me.grdTrc.AllowUserToAddRows = False
        Me.grdTrc.AllowUserToDeleteRows = False
        Me.grdTrc.Location = New System.Drawing.Point(12, 208)
        Me.grdTrc.MultiSelect = False
        Me.grdTrc.Name = "grdTrc"
        Me.grdTrc.ReadOnly = True
        Me.grdTrc.RowHeadersVisible = False
        Me.grdTrc.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTrc.Size = New System.Drawing.Size(560, 232)
        Me.grdTrc.TabIndex = 3
        Me.grdTrc.TabStop = False
        Me.ToolTip1.SetToolTip(Me.grdTrc, "Doble clic para modificar el renglón")
        '
        'cmsSel
        '
        Me.cmsSel.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConSel})
        Me.cmsSel.Name = "cmsSel"
        '
        'mnuConSel
        '
        Me.mnuConSel.Name = "mnuConSel"
        Me.mnuConSel.Text = "Consultar grupos para póliza"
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
        'frmCom_AltaTabRef2
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(584, 452)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtZon)
        Me.Controls.Add(Me.lblDesZon)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtSel)
        Me.Controls.Add(Me.lblDesSel)
        Me.Controls.Add(Me.fraCta)
        Me.Controls.Add(Me.grdTrc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_AltaTabRef2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Tabla para Aplicación Contable"
        Me.tbaPrincipal.ResumeLayout(False)
        Me.tbaPrincipal.PerformLayout()
        Me.fraCta.ResumeLayout(False)
        Me.fraCta.PerformLayout()
        Me.cmsSel.ResumeLayout(False)
        Me.cmsCta.ResumeLayout(False)
        CType(Me.grdTrc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
