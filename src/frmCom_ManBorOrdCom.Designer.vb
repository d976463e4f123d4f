<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_ManBorOrdCom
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
    Friend WithEvents BuscarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BorrarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAno As System.Windows.Forms.Label
    Friend WithEvents txtOc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblFec As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblPrv As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblAlm As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblMon As System.Windows.Forms.Label
    Friend WithEvents grdMoc As System.Windows.Forms.DataGridView
    Friend WithEvents colIns As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCan As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSur As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUni As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblSub As System.Windows.Forms.Label

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tbaPrincipal = New System.Windows.Forms.ToolStrip
        Me.BuscarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.BorrarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SalirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblAno = New System.Windows.Forms.Label
        Me.txtOc = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblFec = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblPrv = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblAlm = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblMon = New System.Windows.Forms.Label
        Me.grdMoc = New System.Windows.Forms.DataGridView
        Me.colIns = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDes = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCan = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSur = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colUni = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colExt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblSub = New System.Windows.Forms.Label
        Me.tbaPrincipal.SuspendLayout()
        CType(Me.grdMoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BuscarToolStripButton, Me.BorrarToolStripButton, Me.SalirToolStripButton})
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.Size = New System.Drawing.Size(620, 25)
        Me.tbaPrincipal.TabIndex = 0
        '
        'BuscarToolStripButton
        '
        Me.BuscarToolStripButton.Name = "BuscarToolStripButton"
        Me.BuscarToolStripButton.Text = "B&uscar"
        Me.BuscarToolStripButton.ToolTipText = "Consultar las órdenes de compra"
        '
        'BorrarToolStripButton
        '
        Me.BorrarToolStripButton.Name = "BorrarToolStripButton"
        Me.BorrarToolStripButton.Text = "&Borrar"
        '
        'SalirToolStripButton
        '
        Me.SalirToolStripButton.Name = "SalirToolStripButton"
        Me.SalirToolStripButton.Text = "&Salir"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Orden"
        '
        'lblAno
        '
        Me.lblAno.Location = New System.Drawing.Point(80, 38)
        Me.lblAno.Name = "lblAno"
        Me.lblAno.Size = New System.Drawing.Size(36, 16)
        '
        'txtOc
        '
        Me.txtOc.Location = New System.Drawing.Point(118, 35)
        Me.txtOc.MaxLength = 6
        Me.txtOc.Name = "txtOc"
        Me.txtOc.Size = New System.Drawing.Size(60, 20)
        Me.txtOc.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Fecha"
        '
        'lblFec
        '
        Me.lblFec.Location = New System.Drawing.Point(245, 38)
        Me.lblFec.Name = "lblFec"
        Me.lblFec.Size = New System.Drawing.Size(90, 16)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Proveedor"
        '
        'lblPrv
        '
        Me.lblPrv.Location = New System.Drawing.Point(80, 64)
        Me.lblPrv.Name = "lblPrv"
        Me.lblPrv.Size = New System.Drawing.Size(360, 16)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Almacén"
        '
        'lblAlm
        '
        Me.lblAlm.Location = New System.Drawing.Point(80, 88)
        Me.lblAlm.Name = "lblAlm"
        Me.lblAlm.Size = New System.Drawing.Size(360, 16)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(450, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Moneda"
        '
        'lblMon
        '
        Me.lblMon.Location = New System.Drawing.Point(505, 38)
        Me.lblMon.Name = "lblMon"
        Me.lblMon.Size = New System.Drawing.Size(100, 16)
        '
        'grdMoc
        '
        Me.grdMoc.AllowUserToAddRows = False
        Me.grdMoc.AllowUserToDeleteRows = False
        Me.grdMoc.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIns, Me.colDes, Me.colCan, Me.colSur, Me.colUni, Me.colExt})
        Me.grdMoc.Location = New System.Drawing.Point(12, 112)
        Me.grdMoc.MultiSelect = False
        Me.grdMoc.Name = "grdMoc"
        Me.grdMoc.ReadOnly = True
        Me.grdMoc.RowHeadersWidth = 24
        Me.grdMoc.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdMoc.Size = New System.Drawing.Size(596, 260)
        Me.grdMoc.TabIndex = 2
        '
        'colIns
        '
        Me.colIns.DataPropertyName = "aIns"
        Me.colIns.HeaderText = "Insumo"
        Me.colIns.Name = "colIns"
        Me.colIns.Width = 60
        '
        'colDes
        '
        Me.colDes.DataPropertyName = "aDes"
        Me.colDes.HeaderText = "Descripción"
        Me.colDes.Name = "colDes"
        Me.colDes.Width = 190
        '
        'colCan
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "N4"
        Me.colCan.DataPropertyName = "aCan"
        Me.colCan.DefaultCellStyle = DataGridViewCellStyle1
        Me.colCan.HeaderText = "Cantidad"
        Me.colCan.Name = "colCan"
        Me.colCan.Width = 80
        '
        'colSur
        '
        Me.colSur.DataPropertyName = "aSur"
        Me.colSur.DefaultCellStyle = DataGridViewCellStyle1
        Me.colSur.HeaderText = "Surtido"
        Me.colSur.Name = "colSur"
        Me.colSur.Width = 75
        '
        'colUni
        '
        Me.colUni.DataPropertyName = "aUni"
        Me.colUni.DefaultCellStyle = DataGridViewCellStyle1
        Me.colUni.HeaderText = "Unitario"
        Me.colUni.Name = "colUni"
        Me.colUni.Width = 75
        '
        'colExt
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N2"
        Me.colExt.DataPropertyName = "aExt"
        Me.colExt.DefaultCellStyle = DataGridViewCellStyle2
        Me.colExt.HeaderText = "Importe"
        Me.colExt.Name = "colExt"
        Me.colExt.Width = 80
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(460, 384)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Subtotal"
        '
        'lblSub
        '
        Me.lblSub.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSub.Location = New System.Drawing.Point(518, 380)
        Me.lblSub.Name = "lblSub"
        Me.lblSub.Size = New System.Drawing.Size(90, 20)
        Me.lblSub.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmCom_ManBorOrdCom
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(620, 410)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblAno)
        Me.Controls.Add(Me.txtOc)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblFec)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblPrv)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblAlm)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblMon)
        Me.Controls.Add(Me.grdMoc)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblSub)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_ManBorOrdCom"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Borrar orden de compra"
        Me.tbaPrincipal.ResumeLayout(False)
        Me.tbaPrincipal.PerformLayout()
        CType(Me.grdMoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
