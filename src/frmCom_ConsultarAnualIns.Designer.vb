<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_ConsultarAnualIns
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents grdAnu As System.Windows.Forms.DataGridView
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtBuscar = New System.Windows.Forms.TextBox
        Me.grdAnu = New System.Windows.Forms.DataGridView
        Me.lblReg = New System.Windows.Forms.Label
        Me.btnImprimir = New System.Windows.Forms.Button
        CType(Me.grdAnu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Buscar"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(60, 12)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(300, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'grdAnu
        '
        Me.grdAnu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAnu.AllowUserToAddRows = False
        Me.grdAnu.AllowUserToDeleteRows = False
        Me.grdAnu.ReadOnly = True
        Me.grdAnu.RowHeadersVisible = False
        Me.grdAnu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdAnu.MultiSelect = False
        Me.grdAnu.BackgroundColor = System.Drawing.Color.White
        Me.grdAnu.Location = New System.Drawing.Point(12, 42)
        Me.grdAnu.Name = "grdAnu"
        Me.grdAnu.Size = New System.Drawing.Size(876, 390)
        Me.grdAnu.TabIndex = 1
        '
        'lblReg
        '
        Me.lblReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblReg.AutoSize = True
        Me.lblReg.Location = New System.Drawing.Point(12, 447)
        Me.lblReg.Name = "lblReg"
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Location = New System.Drawing.Point(803, 442)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(85, 23)
        Me.btnImprimir.TabIndex = 2
        Me.btnImprimir.Text = "&Imprimir"
        '
        'frmCom_ConsultarAnualIns
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(900, 480)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.grdAnu)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.btnImprimir)
        Me.MinimumSize = New System.Drawing.Size(450, 240)
        Me.MinimizeBox = False
        Me.Name = "frmCom_ConsultarAnualIns"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Compra anual"
        CType(Me.grdAnu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
