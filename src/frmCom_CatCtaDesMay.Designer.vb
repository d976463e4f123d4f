<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_CatCtaDesMay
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
    Friend WithEvents grdCta As System.Windows.Forms.DataGridView
    Friend WithEvents colCve As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNiv As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblNiveles As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBuscar = New System.Windows.Forms.Label
        Me.txtBuscar = New System.Windows.Forms.TextBox
        Me.grdCta = New System.Windows.Forms.DataGridView
        Me.colCve = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNom = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNiv = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblNiveles = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        CType(Me.grdCta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBuscar
        '
        Me.lblBuscar.AutoSize = True
        Me.lblBuscar.Location = New System.Drawing.Point(12, 15)
        Me.lblBuscar.Name = "lblBuscar"
        Me.lblBuscar.Text = "Buscar (cuenta o nombre):"
        '
        'txtBuscar
        '
        Me.txtBuscar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBuscar.Location = New System.Drawing.Point(190, 12)
        Me.txtBuscar.MaxLength = 60
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(358, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'grdCta
        '
        Me.grdCta.AllowUserToAddRows = False
        Me.grdCta.AllowUserToDeleteRows = False
        Me.grdCta.AllowUserToResizeRows = False
        Me.grdCta.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdCta.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCve, Me.colNom, Me.colNiv})
        Me.grdCta.Location = New System.Drawing.Point(12, 40)
        Me.grdCta.MultiSelect = False
        Me.grdCta.Name = "grdCta"
        Me.grdCta.ReadOnly = True
        Me.grdCta.RowHeadersVisible = False
        Me.grdCta.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdCta.Size = New System.Drawing.Size(536, 250)
        Me.grdCta.TabIndex = 1
        '
        'colCve
        '
        Me.colCve.DataPropertyName = "aCve"
        Me.colCve.HeaderText = "Cuenta"
        Me.colCve.Name = "colCve"
        Me.colCve.ReadOnly = True
        Me.colCve.Width = 130
        '
        'colNom
        '
        Me.colNom.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNom.DataPropertyName = "aNom"
        Me.colNom.HeaderText = "Nombre"
        Me.colNom.Name = "colNom"
        Me.colNom.ReadOnly = True
        '
        'colNiv
        '
        Me.colNiv.DataPropertyName = "aNiv"
        Me.colNiv.HeaderText = "Nivel"
        Me.colNiv.Name = "colNiv"
        Me.colNiv.ReadOnly = True
        Me.colNiv.Width = 45
        '
        'lblNiveles
        '
        Me.lblNiveles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNiveles.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNiveles.Location = New System.Drawing.Point(12, 296)
        Me.lblNiveles.Name = "lblNiveles"
        Me.lblNiveles.Size = New System.Drawing.Size(536, 58)
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(392, 360)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(473, 360)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "&Cancelar"
        '
        'frmCom_CatCtaDesMay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(560, 395)
        Me.Controls.Add(Me.lblBuscar)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.grdCta)
        Me.Controls.Add(Me.lblNiveles)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_CatCtaDesMay"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Catálogo de cuentas"
        CType(Me.grdCta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
