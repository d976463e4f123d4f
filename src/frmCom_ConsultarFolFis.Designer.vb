<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_ConsultarFolFis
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
    Friend WithEvents grdXml As System.Windows.Forms.DataGridView
    Friend WithEvents colUuid As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRfc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFec As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTot As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblCarpeta As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBuscar = New System.Windows.Forms.Label
        Me.txtBuscar = New System.Windows.Forms.TextBox
        Me.grdXml = New System.Windows.Forms.DataGridView
        Me.colUuid = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colRfc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNom = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFec = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colTot = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblCarpeta = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        CType(Me.grdXml, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBuscar
        '
        Me.lblBuscar.AutoSize = True
        Me.lblBuscar.Location = New System.Drawing.Point(12, 15)
        Me.lblBuscar.Name = "lblBuscar"
        Me.lblBuscar.Text = "Buscar (RFC, nombre o UUID):"
        '
        'txtBuscar
        '
        Me.txtBuscar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBuscar.Location = New System.Drawing.Point(190, 12)
        Me.txtBuscar.MaxLength = 60
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(578, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'grdXml
        '
        Me.grdXml.AllowUserToAddRows = False
        Me.grdXml.AllowUserToDeleteRows = False
        Me.grdXml.AllowUserToResizeRows = False
        Me.grdXml.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdXml.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colUuid, Me.colRfc, Me.colNom, Me.colFec, Me.colTot})
        Me.grdXml.Location = New System.Drawing.Point(12, 40)
        Me.grdXml.MultiSelect = False
        Me.grdXml.Name = "grdXml"
        Me.grdXml.ReadOnly = True
        Me.grdXml.RowHeadersVisible = False
        Me.grdXml.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdXml.Size = New System.Drawing.Size(756, 310)
        Me.grdXml.TabIndex = 1
        '
        'colUuid
        '
        Me.colUuid.DataPropertyName = "aUuid"
        Me.colUuid.HeaderText = "Folio fiscal (UUID)"
        Me.colUuid.Name = "colUuid"
        Me.colUuid.ReadOnly = True
        Me.colUuid.Width = 250
        '
        'colRfc
        '
        Me.colRfc.DataPropertyName = "aRfc"
        Me.colRfc.HeaderText = "RFC emisor"
        Me.colRfc.Name = "colRfc"
        Me.colRfc.ReadOnly = True
        Me.colRfc.Width = 110
        '
        'colNom
        '
        Me.colNom.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNom.DataPropertyName = "aNom"
        Me.colNom.HeaderText = "Emisor"
        Me.colNom.Name = "colNom"
        Me.colNom.ReadOnly = True
        '
        'colFec
        '
        Me.colFec.DataPropertyName = "aFec"
        Me.colFec.HeaderText = "Fecha"
        Me.colFec.Name = "colFec"
        Me.colFec.ReadOnly = True
        Me.colFec.Width = 80
        '
        'colTot
        '
        Me.colTot.DefaultCellStyle.Format = "#,##0.00"
        Me.colTot.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colTot.DataPropertyName = "aTot"
        Me.colTot.HeaderText = "Total"
        Me.colTot.Name = "colTot"
        Me.colTot.ReadOnly = True
        Me.colTot.Width = 95
        '
        'lblCarpeta
        '
        Me.lblCarpeta.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCarpeta.AutoEllipsis = True
        Me.lblCarpeta.Location = New System.Drawing.Point(12, 365)
        Me.lblCarpeta.Name = "lblCarpeta"
        Me.lblCarpeta.Size = New System.Drawing.Size(580, 13)
        Me.lblCarpeta.Text = "Carpeta:"
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(612, 360)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(693, 360)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "&Cancelar"
        '
        'frmCom_ConsultarFolFis
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(780, 395)
        Me.Controls.Add(Me.lblBuscar)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.grdXml)
        Me.Controls.Add(Me.lblCarpeta)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ConsultarFolFis"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Folios fiscales (CFDI) de compras"
        CType(Me.grdXml, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
