<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_ConsultarPresupuestos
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
    Friend WithEvents grdPre As System.Windows.Forms.DataGridView
    Friend WithEvents colMr As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colCve As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFec As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHoj As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOrd As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colImp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblPrv As System.Windows.Forms.Label
    Friend WithEvents lblAyuda As System.Windows.Forms.Label
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblBuscar = New System.Windows.Forms.Label
        Me.txtBuscar = New System.Windows.Forms.TextBox
        Me.grdPre = New System.Windows.Forms.DataGridView
        Me.colMr = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colCve = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFec = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colHoj = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOrd = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colImp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblPrv = New System.Windows.Forms.Label
        Me.lblAyuda = New System.Windows.Forms.Label
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnCancelar = New System.Windows.Forms.Button
        CType(Me.grdPre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBuscar
        '
        Me.lblBuscar.AutoSize = True
        Me.lblBuscar.Location = New System.Drawing.Point(12, 15)
        Me.lblBuscar.Name = "lblBuscar"
        Me.lblBuscar.Text = "Buscar (documento, remisión u orden):"
        '
        'txtBuscar
        '
        Me.txtBuscar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBuscar.Location = New System.Drawing.Point(190, 12)
        Me.txtBuscar.MaxLength = 60
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(398, 20)
        Me.txtBuscar.TabIndex = 0
        '
        'grdPre
        '
        Me.grdPre.AllowUserToAddRows = False
        Me.grdPre.AllowUserToDeleteRows = False
        Me.grdPre.AllowUserToResizeRows = False
        Me.grdPre.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdPre.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colMr, Me.colCve, Me.colFec, Me.colHoj, Me.colOrd, Me.colImp})
        Me.grdPre.Location = New System.Drawing.Point(12, 40)
        Me.grdPre.MultiSelect = False
        Me.grdPre.Name = "grdPre"
        Me.grdPre.ReadOnly = True
        Me.grdPre.RowHeadersVisible = False
        Me.grdPre.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdPre.Size = New System.Drawing.Size(576, 310)
        Me.grdPre.TabIndex = 1
        '
        'colMr
        '
        Me.colMr.DataPropertyName = "aMr"
        Me.colMr.FalseValue = 0
        Me.colMr.TrueValue = 1
        Me.colMr.HeaderText = "Recibir"
        Me.colMr.Name = "colMr"
        Me.colMr.ReadOnly = True
        Me.colMr.Width = 55
        '
        'colCve
        '
        Me.colCve.DataPropertyName = "aCve"
        Me.colCve.HeaderText = "Documento"
        Me.colCve.Name = "colCve"
        Me.colCve.ReadOnly = True
        Me.colCve.Width = 100
        '
        'colFec
        '
        Me.colFec.DefaultCellStyle.Format = "dd/MM/yyyy"
        Me.colFec.DataPropertyName = "aFec"
        Me.colFec.HeaderText = "Fecha"
        Me.colFec.Name = "colFec"
        Me.colFec.ReadOnly = True
        Me.colFec.Width = 85
        '
        'colHoj
        '
        Me.colHoj.DataPropertyName = "aHoj"
        Me.colHoj.HeaderText = "Remisión"
        Me.colHoj.Name = "colHoj"
        Me.colHoj.ReadOnly = True
        Me.colHoj.Width = 100
        '
        'colOrd
        '
        Me.colOrd.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colOrd.DataPropertyName = "aOrd"
        Me.colOrd.HeaderText = "Orden"
        Me.colOrd.Name = "colOrd"
        Me.colOrd.ReadOnly = True
        '
        'colImp
        '
        Me.colImp.DefaultCellStyle.Format = "#,##0.00"
        Me.colImp.DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colImp.DataPropertyName = "aImp"
        Me.colImp.HeaderText = "Importe"
        Me.colImp.Name = "colImp"
        Me.colImp.ReadOnly = True
        Me.colImp.Width = 100
        '
        'lblPrv
        '
        Me.lblPrv.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPrv.AutoSize = True
        Me.lblPrv.Location = New System.Drawing.Point(12, 358)
        Me.lblPrv.Name = "lblPrv"
        Me.lblPrv.Text = "Proveedor:"
        '
        'lblAyuda
        '
        Me.lblAyuda.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAyuda.AutoSize = True
        Me.lblAyuda.Location = New System.Drawing.Point(12, 374)
        Me.lblAyuda.Name = "lblAyuda"
        Me.lblAyuda.Text = "Clic o espacio marca varios; sin marcas se toma el renglón actual."
        '
        'btnAceptar
        '
        Me.btnAceptar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAceptar.Location = New System.Drawing.Point(432, 360)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(75, 23)
        Me.btnAceptar.TabIndex = 2
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(513, 360)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelar.TabIndex = 3
        Me.btnCancelar.Text = "&Cancelar"
        '
        'frmCom_ConsultarPresupuestos
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(600, 395)
        Me.Controls.Add(Me.lblBuscar)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.grdPre)
        Me.Controls.Add(Me.lblPrv)
        Me.Controls.Add(Me.lblAyuda)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnCancelar)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ConsultarPresupuestos"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Presupuestos y remisiones por recibir"
        CType(Me.grdPre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
