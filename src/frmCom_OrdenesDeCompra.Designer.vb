<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_OrdenesDeCompra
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
    Friend WithEvents NuevoToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BuscarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents fraEnc As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblAno As System.Windows.Forms.Label
    Friend WithEvents txtOc As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPrv As System.Windows.Forms.TextBox
    Friend WithEvents lblPrv As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAlm As System.Windows.Forms.TextBox
    Friend WithEvents lblAlm As System.Windows.Forms.Label
    Friend WithEvents fraMon As System.Windows.Forms.GroupBox
    Friend WithEvents radP As System.Windows.Forms.RadioButton
    Friend WithEvents radD As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTca As System.Windows.Forms.TextBox
    Friend WithEvents fraIns As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtIns As System.Windows.Forms.TextBox
    Friend WithEvents lblIns As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtCan As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtUni As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtTxt As System.Windows.Forms.TextBox
    Friend WithEvents btnAgregar As System.Windows.Forms.Button
    Friend WithEvents btnQuitar As System.Windows.Forms.Button
    Friend WithEvents grdMoc As System.Windows.Forms.DataGridView
    Friend WithEvents colIns As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDes As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCan As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUni As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colIva As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSur As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTxt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblSub As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents cmnuPrv As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConPrv As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuAlm As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConAlm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConIns As System.Windows.Forms.ToolStripMenuItem

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.components = New System.ComponentModel.Container
        Me.tbaPrincipal = New System.Windows.Forms.ToolStrip
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.BuscarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SalirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.fraEnc = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblAno = New System.Windows.Forms.Label
        Me.txtOc = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpFec = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPrv = New System.Windows.Forms.TextBox
        Me.lblPrv = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtAlm = New System.Windows.Forms.TextBox
        Me.lblAlm = New System.Windows.Forms.Label
        Me.fraMon = New System.Windows.Forms.GroupBox
        Me.radP = New System.Windows.Forms.RadioButton
        Me.radD = New System.Windows.Forms.RadioButton
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtTca = New System.Windows.Forms.TextBox
        Me.fraIns = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtIns = New System.Windows.Forms.TextBox
        Me.lblIns = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtCan = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtUni = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtTxt = New System.Windows.Forms.TextBox
        Me.btnAgregar = New System.Windows.Forms.Button
        Me.btnQuitar = New System.Windows.Forms.Button
        Me.grdMoc = New System.Windows.Forms.DataGridView
        Me.colIns = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDes = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colCan = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colUni = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colExt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colIva = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSur = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colTxt = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblSub = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblIva = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.lblTot = New System.Windows.Forms.Label
        Me.cmnuPrv = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConPrv = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuAlm = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConAlm = New System.Windows.Forms.ToolStripMenuItem
        Me.cmnuIns = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConIns = New System.Windows.Forms.ToolStripMenuItem
        Me.tbaPrincipal.SuspendLayout()
        Me.fraEnc.SuspendLayout()
        Me.fraMon.SuspendLayout()
        Me.fraIns.SuspendLayout()
        CType(Me.grdMoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.BuscarToolStripButton, Me.GuardarToolStripButton, Me.SalirToolStripButton})
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.Size = New System.Drawing.Size(760, 25)
        Me.tbaPrincipal.TabIndex = 0
        '
        'NuevoToolStripButton
        '
        Me.NuevoToolStripButton.Name = "NuevoToolStripButton"
        Me.NuevoToolStripButton.Text = "&Nuevo"
        '
        'BuscarToolStripButton
        '
        Me.BuscarToolStripButton.Name = "BuscarToolStripButton"
        Me.BuscarToolStripButton.Text = "&Buscar"
        Me.BuscarToolStripButton.ToolTipText = "Consultar las órdenes de compra"
        Me.BuscarToolStripButton.Visible = False
        '
        'GuardarToolStripButton
        '
        Me.GuardarToolStripButton.Name = "GuardarToolStripButton"
        Me.GuardarToolStripButton.Text = "&Guardar"
        '
        'SalirToolStripButton
        '
        Me.SalirToolStripButton.Name = "SalirToolStripButton"
        Me.SalirToolStripButton.Text = "&Salir"
        '
        'fraEnc
        '
        Me.fraEnc.Controls.Add(Me.Label1)
        Me.fraEnc.Controls.Add(Me.lblAno)
        Me.fraEnc.Controls.Add(Me.txtOc)
        Me.fraEnc.Controls.Add(Me.Label2)
        Me.fraEnc.Controls.Add(Me.dtpFec)
        Me.fraEnc.Controls.Add(Me.Label3)
        Me.fraEnc.Controls.Add(Me.txtPrv)
        Me.fraEnc.Controls.Add(Me.lblPrv)
        Me.fraEnc.Controls.Add(Me.Label4)
        Me.fraEnc.Controls.Add(Me.txtAlm)
        Me.fraEnc.Controls.Add(Me.lblAlm)
        Me.fraEnc.Controls.Add(Me.fraMon)
        Me.fraEnc.Location = New System.Drawing.Point(8, 30)
        Me.fraEnc.Name = "fraEnc"
        Me.fraEnc.Size = New System.Drawing.Size(744, 112)
        Me.fraEnc.TabIndex = 1
        Me.fraEnc.TabStop = False
        Me.fraEnc.Text = "Orden de compra"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Orden"
        '
        'lblAno
        '
        Me.lblAno.Location = New System.Drawing.Point(80, 24)
        Me.lblAno.Name = "lblAno"
        Me.lblAno.Size = New System.Drawing.Size(36, 16)
        '
        'txtOc
        '
        Me.txtOc.Location = New System.Drawing.Point(118, 21)
        Me.txtOc.MaxLength = 6
        Me.txtOc.Name = "txtOc"
        Me.txtOc.ReadOnly = True
        Me.txtOc.Size = New System.Drawing.Size(60, 20)
        Me.txtOc.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(200, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Fecha"
        '
        'dtpFec
        '
        Me.dtpFec.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFec.Location = New System.Drawing.Point(245, 21)
        Me.dtpFec.Name = "dtpFec"
        Me.dtpFec.Size = New System.Drawing.Size(100, 20)
        Me.dtpFec.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Proveedor"
        '
        'txtPrv
        '
        Me.txtPrv.ContextMenuStrip = Me.cmnuPrv
        Me.txtPrv.Location = New System.Drawing.Point(80, 51)
        Me.txtPrv.MaxLength = 5
        Me.txtPrv.Name = "txtPrv"
        Me.txtPrv.Size = New System.Drawing.Size(50, 20)
        Me.txtPrv.TabIndex = 2
        '
        'lblPrv
        '
        Me.lblPrv.Location = New System.Drawing.Point(136, 54)
        Me.lblPrv.Name = "lblPrv"
        Me.lblPrv.Size = New System.Drawing.Size(310, 16)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Almacén"
        '
        'txtAlm
        '
        Me.txtAlm.ContextMenuStrip = Me.cmnuAlm
        Me.txtAlm.Location = New System.Drawing.Point(80, 81)
        Me.txtAlm.MaxLength = 3
        Me.txtAlm.Name = "txtAlm"
        Me.txtAlm.Size = New System.Drawing.Size(50, 20)
        Me.txtAlm.TabIndex = 3
        '
        'lblAlm
        '
        Me.lblAlm.Location = New System.Drawing.Point(136, 84)
        Me.lblAlm.Name = "lblAlm"
        Me.lblAlm.Size = New System.Drawing.Size(310, 16)
        '
        'fraMon
        '
        Me.fraMon.Controls.Add(Me.radP)
        Me.fraMon.Controls.Add(Me.radD)
        Me.fraMon.Controls.Add(Me.Label5)
        Me.fraMon.Controls.Add(Me.txtTca)
        Me.fraMon.Location = New System.Drawing.Point(460, 14)
        Me.fraMon.Name = "fraMon"
        Me.fraMon.Size = New System.Drawing.Size(270, 88)
        Me.fraMon.TabIndex = 4
        Me.fraMon.TabStop = False
        Me.fraMon.Text = "Moneda"
        '
        'radP
        '
        Me.radP.AutoSize = True
        Me.radP.Checked = True
        Me.radP.Location = New System.Drawing.Point(12, 22)
        Me.radP.Name = "radP"
        Me.radP.TabIndex = 0
        Me.radP.TabStop = True
        Me.radP.Text = "Pesos"
        '
        'radD
        '
        Me.radD.AutoSize = True
        Me.radD.Location = New System.Drawing.Point(12, 52)
        Me.radD.Name = "radD"
        Me.radD.TabIndex = 1
        Me.radD.Text = "Dólares"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(120, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Tipo de cambio"
        '
        'txtTca
        '
        Me.txtTca.Location = New System.Drawing.Point(120, 49)
        Me.txtTca.MaxLength = 12
        Me.txtTca.Name = "txtTca"
        Me.txtTca.Size = New System.Drawing.Size(90, 20)
        Me.txtTca.TabIndex = 2
        Me.txtTca.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'fraIns
        '
        Me.fraIns.Controls.Add(Me.Label6)
        Me.fraIns.Controls.Add(Me.txtIns)
        Me.fraIns.Controls.Add(Me.lblIns)
        Me.fraIns.Controls.Add(Me.Label7)
        Me.fraIns.Controls.Add(Me.txtCan)
        Me.fraIns.Controls.Add(Me.Label8)
        Me.fraIns.Controls.Add(Me.txtUni)
        Me.fraIns.Controls.Add(Me.Label9)
        Me.fraIns.Controls.Add(Me.txtTxt)
        Me.fraIns.Controls.Add(Me.btnAgregar)
        Me.fraIns.Controls.Add(Me.btnQuitar)
        Me.fraIns.Location = New System.Drawing.Point(8, 148)
        Me.fraIns.Name = "fraIns"
        Me.fraIns.Size = New System.Drawing.Size(744, 100)
        Me.fraIns.TabIndex = 2
        Me.fraIns.TabStop = False
        Me.fraIns.Text = "Renglón (doble clic en un renglón para cambiarlo)"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Insumo"
        '
        'txtIns
        '
        Me.txtIns.ContextMenuStrip = Me.cmnuIns
        Me.txtIns.Location = New System.Drawing.Point(12, 38)
        Me.txtIns.MaxLength = 6
        Me.txtIns.Name = "txtIns"
        Me.txtIns.Size = New System.Drawing.Size(60, 20)
        Me.txtIns.TabIndex = 0
        '
        'lblIns
        '
        Me.lblIns.Location = New System.Drawing.Point(78, 41)
        Me.lblIns.Name = "lblIns"
        Me.lblIns.Size = New System.Drawing.Size(250, 16)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(335, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Cantidad"
        '
        'txtCan
        '
        Me.txtCan.Location = New System.Drawing.Point(335, 38)
        Me.txtCan.MaxLength = 14
        Me.txtCan.Name = "txtCan"
        Me.txtCan.Size = New System.Drawing.Size(80, 20)
        Me.txtCan.TabIndex = 1
        Me.txtCan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(421, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Precio unitario"
        '
        'txtUni
        '
        Me.txtUni.Location = New System.Drawing.Point(421, 38)
        Me.txtUni.MaxLength = 14
        Me.txtUni.Name = "txtUni"
        Me.txtUni.Size = New System.Drawing.Size(90, 20)
        Me.txtUni.TabIndex = 2
        Me.txtUni.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Texto"
        '
        'txtTxt
        '
        Me.txtTxt.Location = New System.Drawing.Point(78, 67)
        Me.txtTxt.MaxLength = 250
        Me.txtTxt.Name = "txtTxt"
        Me.txtTxt.Size = New System.Drawing.Size(433, 20)
        Me.txtTxt.TabIndex = 3
        '
        'btnAgregar
        '
        Me.btnAgregar.Location = New System.Drawing.Point(530, 36)
        Me.btnAgregar.Name = "btnAgregar"
        Me.btnAgregar.Size = New System.Drawing.Size(90, 23)
        Me.btnAgregar.TabIndex = 4
        Me.btnAgregar.Text = "&Agregar"
        '
        'btnQuitar
        '
        Me.btnQuitar.Location = New System.Drawing.Point(530, 65)
        Me.btnQuitar.Name = "btnQuitar"
        Me.btnQuitar.Size = New System.Drawing.Size(90, 23)
        Me.btnQuitar.TabIndex = 5
        Me.btnQuitar.Text = "&Quitar"
        '
        'grdMoc
        '
        Me.grdMoc.AllowUserToAddRows = False
        Me.grdMoc.AllowUserToDeleteRows = False
        Me.grdMoc.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIns, Me.colDes, Me.colCan, Me.colUni, Me.colExt, Me.colIva, Me.colSur, Me.colTxt})
        Me.grdMoc.Location = New System.Drawing.Point(8, 254)
        Me.grdMoc.MultiSelect = False
        Me.grdMoc.Name = "grdMoc"
        Me.grdMoc.ReadOnly = True
        Me.grdMoc.RowHeadersWidth = 24
        Me.grdMoc.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdMoc.Size = New System.Drawing.Size(744, 250)
        Me.grdMoc.TabIndex = 3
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
        Me.colDes.Width = 170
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
        'colUni
        '
        Me.colUni.DataPropertyName = "aUni"
        Me.colUni.DefaultCellStyle = DataGridViewCellStyle1
        Me.colUni.HeaderText = "Unitario"
        Me.colUni.Name = "colUni"
        Me.colUni.Width = 80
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
        'colIva
        '
        Me.colIva.DataPropertyName = "aIva"
        Me.colIva.DefaultCellStyle = DataGridViewCellStyle2
        Me.colIva.HeaderText = "IVA"
        Me.colIva.Name = "colIva"
        Me.colIva.Width = 70
        '
        'colSur
        '
        Me.colSur.DataPropertyName = "aSur"
        Me.colSur.DefaultCellStyle = DataGridViewCellStyle1
        Me.colSur.HeaderText = "Surtido"
        Me.colSur.Name = "colSur"
        Me.colSur.Width = 70
        '
        'colTxt
        '
        Me.colTxt.DataPropertyName = "aTxt"
        Me.colTxt.HeaderText = "Texto"
        Me.colTxt.Name = "colTxt"
        Me.colTxt.Width = 150
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(380, 516)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Subtotal"
        '
        'lblSub
        '
        Me.lblSub.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSub.Location = New System.Drawing.Point(430, 512)
        Me.lblSub.Name = "lblSub"
        Me.lblSub.Size = New System.Drawing.Size(90, 20)
        Me.lblSub.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(530, 516)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "IVA"
        '
        'lblIva
        '
        Me.lblIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIva.Location = New System.Drawing.Point(556, 512)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(70, 20)
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(632, 516)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Total"
        '
        'lblTot
        '
        Me.lblTot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTot.Location = New System.Drawing.Point(662, 512)
        Me.lblTot.Name = "lblTot"
        Me.lblTot.Size = New System.Drawing.Size(90, 20)
        Me.lblTot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmnuPrv
        '
        Me.cmnuPrv.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConPrv})
        Me.cmnuPrv.Name = "cmnuPrv"
        '
        'mnuConPrv
        '
        Me.mnuConPrv.Name = "mnuConPrv"
        Me.mnuConPrv.Text = "Consultar proveedores"
        '
        'cmnuAlm
        '
        Me.cmnuAlm.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConAlm})
        Me.cmnuAlm.Name = "cmnuAlm"
        '
        'mnuConAlm
        '
        Me.mnuConAlm.Name = "mnuConAlm"
        Me.mnuConAlm.Text = "Consultar almacenes"
        '
        'cmnuIns
        '
        Me.cmnuIns.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConIns})
        Me.cmnuIns.Name = "cmnuIns"
        '
        'mnuConIns
        '
        Me.mnuConIns.Name = "mnuConIns"
        Me.mnuConIns.Text = "Consultar insumos"
        '
        'frmCom_OrdenesDeCompra
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(760, 542)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.fraEnc)
        Me.Controls.Add(Me.fraIns)
        Me.Controls.Add(Me.grdMoc)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblSub)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblIva)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblTot)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_OrdenesDeCompra"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Orden de compra"
        Me.tbaPrincipal.ResumeLayout(False)
        Me.tbaPrincipal.PerformLayout()
        Me.fraEnc.ResumeLayout(False)
        Me.fraEnc.PerformLayout()
        Me.fraMon.ResumeLayout(False)
        Me.fraMon.PerformLayout()
        Me.fraIns.ResumeLayout(False)
        Me.fraIns.PerformLayout()
        CType(Me.grdMoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
