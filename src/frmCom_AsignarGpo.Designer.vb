<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_AsignarGpo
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
    Friend WithEvents grdIns As System.Windows.Forms.DataGridView
    Friend WithEvents lblIns As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents clbAcc As System.Windows.Forms.CheckedListBox
    Friend WithEvents btnGuardar As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtBuscar = New System.Windows.Forms.TextBox
        Me.grdIns = New System.Windows.Forms.DataGridView
        Me.lblIns = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.clbAcc = New System.Windows.Forms.CheckedListBox
        Me.btnGuardar = New System.Windows.Forms.Button
        CType(Me.grdIns, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'grdIns
        '
        Me.grdIns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdIns.AllowUserToAddRows = False
        Me.grdIns.AllowUserToDeleteRows = False
        Me.grdIns.ReadOnly = True
        Me.grdIns.RowHeadersVisible = False
        Me.grdIns.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdIns.MultiSelect = False
        Me.grdIns.BackgroundColor = System.Drawing.Color.White
        Me.grdIns.Location = New System.Drawing.Point(12, 42)
        Me.grdIns.Name = "grdIns"
        Me.grdIns.Size = New System.Drawing.Size(460, 426)
        Me.grdIns.TabIndex = 1
        '
        'lblIns
        '
        Me.lblIns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblIns.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIns.Location = New System.Drawing.Point(484, 16)
        Me.lblIns.Name = "lblIns"
        Me.lblIns.Size = New System.Drawing.Size(264, 20)
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(484, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Grupos para póliza de compras"
        '
        'clbAcc
        '
        Me.clbAcc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbAcc.CheckOnClick = True
        Me.clbAcc.Location = New System.Drawing.Point(484, 62)
        Me.clbAcc.Name = "clbAcc"
        Me.clbAcc.Size = New System.Drawing.Size(264, 370)
        Me.clbAcc.TabIndex = 2
        '
        'btnGuardar
        '
        Me.btnGuardar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGuardar.Location = New System.Drawing.Point(663, 442)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(85, 23)
        Me.btnGuardar.TabIndex = 3
        Me.btnGuardar.Text = "&Guardar"
        '
        'frmCom_AsignarGpo
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.grdIns)
        Me.Controls.Add(Me.lblIns)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.clbAcc)
        Me.Controls.Add(Me.btnGuardar)
        Me.MinimumSize = New System.Drawing.Size(380, 240)
        Me.MinimizeBox = False
        Me.Name = "frmCom_AsignarGpo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Asignar grupos de póliza a insumos"
        CType(Me.grdIns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
