<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_ConsultarPedimentos
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblBuscar As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents grdPed As System.Windows.Forms.DataGridView
    Friend WithEvents colPed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFec As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAdu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBuscar = New System.Windows.Forms.Label
        Me.txtBuscar = New System.Windows.Forms.TextBox
        Me.grdPed = New System.Windows.Forms.DataGridView
        Me.colPed = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFec = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAdu = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        CType(Me.grdPed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBuscar
        '
        Me.lblBuscar.AutoSize = True
        Me.lblBuscar.Location = New System.Drawing.Point(12, 15)
        Me.lblBuscar.Name = "lblBuscar"
        Me.lblBuscar.Text = "Buscar (pedimento o aduana):"
        '
        'txtBuscar
        '
        Me.txtBuscar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBuscar.Location = New System.Drawing.Point(190, 12)
        Me.txtBuscar.MaxLength = 60
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(318, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'grdPed
        '
        Me.grdPed.AllowUserToAddRows = False
        Me.grdPed.AllowUserToDeleteRows = False
        Me.grdPed.AllowUserToResizeRows = False
        Me.grdPed.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdPed.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPed, Me.colFec, Me.colAdu})
        Me.grdPed.Location = New System.Drawing.Point(12, 40)
        Me.grdPed.MultiSelect = False
        Me.grdPed.Name = "grdPed"
        Me.grdPed.ReadOnly = True
        Me.grdPed.RowHeadersVisible = False
        Me.grdPed.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdPed.Size = New System.Drawing.Size(496, 310)
        Me.grdPed.TabIndex = 1
        '
        'colPed
        '
        Me.colPed.DataPropertyName = "aPed"
        Me.colPed.HeaderText = "Pedimento"
        Me.colPed.Name = "colPed"
        Me.colPed.ReadOnly = True
        Me.colPed.Width = 160
        '
        'colFec
        '
        Me.colFec.DefaultCellStyle.Format = "dd/MM/yyyy"
        Me.colFec.DataPropertyName = "aFec"
        Me.colFec.HeaderText = "Fecha"
        Me.colFec.Name = "colFec"
        Me.colFec.ReadOnly = True
        Me.colFec.Width = 90
        '
        'colAdu
        '
        Me.colAdu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colAdu.DataPropertyName = "aAdu"
        Me.colAdu.HeaderText = "Aduana"
        Me.colAdu.Name = "colAdu"
        Me.colAdu.ReadOnly = True
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(352, 360)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(433, 360)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "&Cancelar"
        '
        'frmCom_ConsultarPedimentos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(520, 395)
        Me.Controls.Add(Me.lblBuscar)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.grdPed)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ConsultarPedimentos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Consulta de pedimentos"
        CType(Me.grdPed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
