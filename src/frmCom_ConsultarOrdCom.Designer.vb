<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_ConsultarOrdCom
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
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents chkPen As System.Windows.Forms.CheckBox
    Friend WithEvents grdOco As System.Windows.Forms.DataGridView
    Friend WithEvents colAno As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOco As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFec As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNom As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAlm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMon As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSub As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnAceptar As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button
    Friend WithEvents btnOrden As System.Windows.Forms.Button
    Friend WithEvents btnSalir As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNombre = New System.Windows.Forms.TextBox
        Me.chkPen = New System.Windows.Forms.CheckBox
        Me.grdOco = New System.Windows.Forms.DataGridView
        Me.colAno = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOco = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colFec = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNum = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colNom = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAlm = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colMon = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSub = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colPen = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnAceptar = New System.Windows.Forms.Button
        Me.btnImprimir = New System.Windows.Forms.Button
        Me.btnOrden = New System.Windows.Forms.Button
        Me.btnSalir = New System.Windows.Forms.Button
        CType(Me.grdOco, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Proveedor"
        '
        'txtNombre
        '
        Me.txtNombre.Location = New System.Drawing.Point(80, 10)
        Me.txtNombre.MaxLength = 60
        Me.txtNombre.Name = "txtNombre"
        Me.txtNombre.Size = New System.Drawing.Size(250, 20)
        Me.txtNombre.TabIndex = 0
        '
        'chkPen
        '
        Me.chkPen.AutoSize = True
        Me.chkPen.Location = New System.Drawing.Point(350, 12)
        Me.chkPen.Name = "chkPen"
        Me.chkPen.TabIndex = 1
        Me.chkPen.Text = "Sólo pendientes de surtir"
        '
        'grdOco
        '
        Me.grdOco.AllowUserToAddRows = False
        Me.grdOco.AllowUserToDeleteRows = False
        Me.grdOco.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAno, Me.colOco, Me.colFec, Me.colNum, Me.colNom, Me.colAlm, Me.colMon, Me.colSub, Me.colPen})
        Me.grdOco.Location = New System.Drawing.Point(12, 38)
        Me.grdOco.MultiSelect = False
        Me.grdOco.Name = "grdOco"
        Me.grdOco.ReadOnly = True
        Me.grdOco.RowHeadersWidth = 24
        Me.grdOco.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdOco.Size = New System.Drawing.Size(736, 390)
        Me.grdOco.TabIndex = 2
        '
        'colAno
        '
        Me.colAno.DataPropertyName = "aAno"
        Me.colAno.HeaderText = "Año"
        Me.colAno.Name = "colAno"
        Me.colAno.Width = 45
        '
        'colOco
        '
        Me.colOco.DataPropertyName = "aOco"
        Me.colOco.HeaderText = "Orden"
        Me.colOco.Name = "colOco"
        Me.colOco.Width = 60
        '
        'colFec
        '
        DataGridViewCellStyle1.Format = "d"
        Me.colFec.DataPropertyName = "aFec"
        Me.colFec.DefaultCellStyle = DataGridViewCellStyle1
        Me.colFec.HeaderText = "Fecha"
        Me.colFec.Name = "colFec"
        Me.colFec.Width = 75
        '
        'colNum
        '
        Me.colNum.DataPropertyName = "aNum"
        Me.colNum.HeaderText = "Prov."
        Me.colNum.Name = "colNum"
        Me.colNum.Width = 50
        '
        'colNom
        '
        Me.colNom.DataPropertyName = "aNom"
        Me.colNom.HeaderText = "Nombre"
        Me.colNom.Name = "colNom"
        Me.colNom.Width = 230
        '
        'colAlm
        '
        Me.colAlm.DataPropertyName = "aAlm"
        Me.colAlm.HeaderText = "Alm."
        Me.colAlm.Name = "colAlm"
        Me.colAlm.Width = 40
        '
        'colMon
        '
        Me.colMon.DataPropertyName = "aMoneda"
        Me.colMon.HeaderText = "Moneda"
        Me.colMon.Name = "colMon"
        Me.colMon.Width = 60
        '
        'colSub
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        Me.colSub.DataPropertyName = "aSub"
        Me.colSub.DefaultCellStyle = DataGridViewCellStyle2
        Me.colSub.HeaderText = "Importe"
        Me.colSub.Name = "colSub"
        Me.colSub.Width = 85
        '
        'colPen
        '
        Me.colPen.DataPropertyName = "aPen"
        Me.colPen.HeaderText = "Renglones pendientes"
        Me.colPen.Name = "colPen"
        Me.colPen.Width = 70
        '
        'btnAceptar
        '
        Me.btnAceptar.Location = New System.Drawing.Point(12, 440)
        Me.btnAceptar.Name = "btnAceptar"
        Me.btnAceptar.Size = New System.Drawing.Size(90, 23)
        Me.btnAceptar.TabIndex = 3
        Me.btnAceptar.Text = "&Aceptar"
        '
        'btnImprimir
        '
        Me.btnImprimir.Location = New System.Drawing.Point(108, 440)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(100, 23)
        Me.btnImprimir.TabIndex = 4
        Me.btnImprimir.Text = "&Imprimir lista"
        '
        'btnOrden
        '
        Me.btnOrden.Location = New System.Drawing.Point(214, 440)
        Me.btnOrden.Name = "btnOrden"
        Me.btnOrden.Size = New System.Drawing.Size(100, 23)
        Me.btnOrden.TabIndex = 5
        Me.btnOrden.Text = "Imprimir &orden"
        '
        'btnSalir
        '
        Me.btnSalir.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSalir.Location = New System.Drawing.Point(658, 440)
        Me.btnSalir.Name = "btnSalir"
        Me.btnSalir.Size = New System.Drawing.Size(90, 23)
        Me.btnSalir.TabIndex = 6
        Me.btnSalir.Text = "&Salir"
        '
        'frmCom_ConsultarOrdCom
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnSalir
        Me.ClientSize = New System.Drawing.Size(760, 474)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNombre)
        Me.Controls.Add(Me.chkPen)
        Me.Controls.Add(Me.grdOco)
        Me.Controls.Add(Me.btnAceptar)
        Me.Controls.Add(Me.btnImprimir)
        Me.Controls.Add(Me.btnOrden)
        Me.Controls.Add(Me.btnSalir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ConsultarOrdCom"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Ordenes de compra"
        CType(Me.grdOco, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
