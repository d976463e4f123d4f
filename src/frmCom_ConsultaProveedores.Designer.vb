<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_ConsultaProveedores
    Inherits frmCom_ConsultaCatalogo

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbGpo As System.Windows.Forms.ComboBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbGpo = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Grupo"
        '
        'cmbGpo
        '
        Me.cmbGpo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGpo.Location = New System.Drawing.Point(80, 64)
        Me.cmbGpo.Name = "cmbGpo"
        Me.cmbGpo.Size = New System.Drawing.Size(240, 21)
        Me.cmbGpo.TabIndex = 5
        '
        'frmCom_ConsultaProveedores: más ancha, con el combo sobre el grid
        '
        Me.ClientSize = New System.Drawing.Size(784, 412)
        Me.grdCdx.Location = New System.Drawing.Point(12, 94)
        Me.grdCdx.Size = New System.Drawing.Size(760, 306)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbGpo)
        Me.Name = "frmCom_ConsultaProveedores"
        Me.Text = "Sistema de Compras - Consulta de Proveedores"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
