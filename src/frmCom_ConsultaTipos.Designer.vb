<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_ConsultaTipos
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
    Friend WithEvents grdTip As System.Windows.Forms.DataGridView
    Friend WithEvents colCve As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNcta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBuscar = New System.Windows.Forms.Label
        Me.txtBuscar = New System.Windows.Forms.TextBox
        Me.grdTip = New System.Windows.Forms.DataGridView
        Me.colCve = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDes = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNcta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        CType(Me.grdTip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBuscar
        '
        Me.lblBuscar.AutoSize = True
        Me.lblBuscar.Location = New System.Drawing.Point(12, 15)
        Me.lblBuscar.Name = "lblBuscar"
        Me.lblBuscar.Text = "Buscar (clave o descripción):"
        '
        'txtBuscar
        '
        Me.txtBuscar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBuscar.Location = New System.Drawing.Point(190, 12)
        Me.txtBuscar.MaxLength = 60
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(418, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'grdTip
        '
        Me.grdTip.AllowUserToAddRows = False
        Me.grdTip.AllowUserToDeleteRows = False
        Me.grdTip.AllowUserToResizeRows = False
        Me.grdTip.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTip.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCve, Me.colDes, Me.colCta, Me.colNcta})
        Me.grdTip.Location = New System.Drawing.Point(12, 40)
        Me.grdTip.MultiSelect = False
        Me.grdTip.Name = "grdTip"
        Me.grdTip.ReadOnly = True
        Me.grdTip.RowHeadersVisible = False
        Me.grdTip.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTip.Size = New System.Drawing.Size(596, 310)
        Me.grdTip.TabIndex = 1
        '
        'colCve
        '
        Me.colCve.DataPropertyName = "aCve"
        Me.colCve.HeaderText = "Clave"
        Me.colCve.Name = "colCve"
        Me.colCve.ReadOnly = True
        Me.colCve.Width = 50
        '
        'colDes
        '
        Me.colDes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colDes.DataPropertyName = "aDes"
        Me.colDes.HeaderText = "Descripción"
        Me.colDes.Name = "colDes"
        Me.colDes.ReadOnly = True
        '
        'colCta
        '
        Me.colCta.DataPropertyName = "aCta"
        Me.colCta.HeaderText = "Cuenta contable"
        Me.colCta.Name = "colCta"
        Me.colCta.ReadOnly = True
        Me.colCta.Width = 130
        '
        'colNcta
        '
        Me.colNcta.DataPropertyName = "aNcta"
        Me.colNcta.HeaderText = "Nombre de la cuenta"
        Me.colNcta.Name = "colNcta"
        Me.colNcta.ReadOnly = True
        Me.colNcta.Width = 180
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(452, 360)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(533, 360)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "&Cancelar"
        '
        'frmCom_ConsultaTipos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(620, 395)
        Me.Controls.Add(Me.lblBuscar)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.grdTip)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ConsultaTipos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Consulta de tipos"
        CType(Me.grdTip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
