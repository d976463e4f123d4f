<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_AltaInsMpCto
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
    Friend WithEvents GuardarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents BorrarToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SalirToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents fraDat As System.Windows.Forms.GroupBox
    Friend WithEvents fraCto As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbTip As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtIns As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDes As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtUco As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUem As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtEmp As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbIva As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbIes As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbGpo As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtUpc As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCatSat As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtUniSat As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtCtaPredial As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtPed As System.Windows.Forms.TextBox
    Friend WithEvents chkRecRes As System.Windows.Forms.CheckBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents clbSel As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtPco As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtCdl As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents cmsIns As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConIns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.tbaPrincipal = New System.Windows.Forms.ToolStrip
        Me.NuevoToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.GuardarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.BorrarToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SalirToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.fraDat = New System.Windows.Forms.GroupBox
        Me.fraCto = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbTip = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtIns = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDes = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtUco = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtUem = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtEmp = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbIva = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbIes = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbGpo = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtUpc = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtCatSat = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtUniSat = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtCtaPredial = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtPed = New System.Windows.Forms.TextBox
        Me.chkRecRes = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.clbSel = New System.Windows.Forms.CheckedListBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtPco = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtCdl = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.dtpFec = New System.Windows.Forms.DateTimePicker
        Me.cmsIns = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConIns = New System.Windows.Forms.ToolStripMenuItem
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tbaPrincipal.SuspendLayout()
        Me.fraDat.SuspendLayout()
        Me.fraCto.SuspendLayout()
        Me.cmsIns.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripButton, Me.GuardarToolStripButton, Me.BorrarToolStripButton, Me.SalirToolStripButton})
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.Size = New System.Drawing.Size(624, 25)
        Me.tbaPrincipal.TabIndex = 10
        '
        'NuevoToolStripButton
        '
        Me.NuevoToolStripButton.Name = "NuevoToolStripButton"
        Me.NuevoToolStripButton.Text = "&Nuevo"
        '
        'GuardarToolStripButton
        '
        Me.GuardarToolStripButton.Name = "GuardarToolStripButton"
        Me.GuardarToolStripButton.Text = "&Guardar"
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
        'fraDat
        '
        Me.fraDat.Controls.Add(Me.Label3)
        Me.fraDat.Controls.Add(Me.txtDes)
        Me.fraDat.Controls.Add(Me.Label4)
        Me.fraDat.Controls.Add(Me.txtUco)
        Me.fraDat.Controls.Add(Me.Label5)
        Me.fraDat.Controls.Add(Me.txtUem)
        Me.fraDat.Controls.Add(Me.Label6)
        Me.fraDat.Controls.Add(Me.txtEmp)
        Me.fraDat.Controls.Add(Me.Label7)
        Me.fraDat.Controls.Add(Me.cmbIva)
        Me.fraDat.Controls.Add(Me.Label8)
        Me.fraDat.Controls.Add(Me.cmbIes)
        Me.fraDat.Controls.Add(Me.Label9)
        Me.fraDat.Controls.Add(Me.cmbGpo)
        Me.fraDat.Controls.Add(Me.Label10)
        Me.fraDat.Controls.Add(Me.txtUpc)
        Me.fraDat.Controls.Add(Me.Label11)
        Me.fraDat.Controls.Add(Me.txtCatSat)
        Me.fraDat.Controls.Add(Me.Label12)
        Me.fraDat.Controls.Add(Me.txtUniSat)
        Me.fraDat.Controls.Add(Me.Label13)
        Me.fraDat.Controls.Add(Me.txtCtaPredial)
        Me.fraDat.Controls.Add(Me.Label14)
        Me.fraDat.Controls.Add(Me.txtPed)
        Me.fraDat.Controls.Add(Me.chkRecRes)
        Me.fraDat.Controls.Add(Me.Label15)
        Me.fraDat.Controls.Add(Me.clbSel)
        Me.fraDat.Location = New System.Drawing.Point(12, 66)
        Me.fraDat.Name = "fraDat"
        Me.fraDat.Size = New System.Drawing.Size(600, 362)
        Me.fraDat.TabIndex = 1
        Me.fraDat.TabStop = False
        Me.fraDat.Text = "Datos del insumo"
        '
        'fraCto
        '
        Me.fraCto.Controls.Add(Me.Label16)
        Me.fraCto.Controls.Add(Me.txtPco)
        Me.fraCto.Controls.Add(Me.Label17)
        Me.fraCto.Controls.Add(Me.txtCdl)
        Me.fraCto.Controls.Add(Me.Label18)
        Me.fraCto.Controls.Add(Me.dtpFec)
        Me.fraCto.Location = New System.Drawing.Point(12, 434)
        Me.fraCto.Name = "fraCto"
        Me.fraCto.Size = New System.Drawing.Size(600, 52)
        Me.fraCto.TabIndex = 2
        Me.fraCto.TabStop = False
        Me.fraCto.Text = "Costo"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Tipo"
        '
        'cmbTip
        '
        Me.cmbTip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTip.Location = New System.Drawing.Point(60, 34)
        Me.cmbTip.Name = "cmbTip"
        Me.cmbTip.Size = New System.Drawing.Size(180, 21)
        Me.cmbTip.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(256, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Número"
        '
        'txtIns
        '
        Me.txtIns.Location = New System.Drawing.Point(310, 34)
        Me.txtIns.MaxLength = 5
        Me.txtIns.Name = "txtIns"
        Me.txtIns.Size = New System.Drawing.Size(60, 20)
        Me.txtIns.TabIndex = 1
        Me.txtIns.ContextMenuStrip = Me.cmsIns
        Me.ToolTip1.SetToolTip(Me.txtIns, "Número del insumo (5 dígitos). Enter para leerlo; clic derecho para consultar insumos.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Descripción"
        '
        'txtDes
        '
        Me.txtDes.Location = New System.Drawing.Point(130, 20)
        Me.txtDes.MaxLength = 100
        Me.txtDes.Name = "txtDes"
        Me.txtDes.Size = New System.Drawing.Size(460, 20)
        Me.txtDes.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Unidad"
        '
        'txtUco
        '
        Me.txtUco.Location = New System.Drawing.Point(130, 46)
        Me.txtUco.MaxLength = 10
        Me.txtUco.Name = "txtUco"
        Me.txtUco.Size = New System.Drawing.Size(70, 20)
        Me.txtUco.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 75)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Unidad de empaque"
        '
        'txtUem
        '
        Me.txtUem.Location = New System.Drawing.Point(130, 72)
        Me.txtUem.MaxLength = 10
        Me.txtUem.Name = "txtUem"
        Me.txtUem.Size = New System.Drawing.Size(70, 20)
        Me.txtUem.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Factor de empaque"
        '
        'txtEmp
        '
        Me.txtEmp.Location = New System.Drawing.Point(130, 98)
        Me.txtEmp.MaxLength = 18
        Me.txtEmp.Name = "txtEmp"
        Me.txtEmp.Size = New System.Drawing.Size(70, 20)
        Me.txtEmp.TabIndex = 3
        Me.txtEmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtEmp, "Unidades de la unidad (de consumo) que trae cada empaque")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 127)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "Tabla de IVA"
        '
        'cmbIva
        '
        Me.cmbIva.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIva.Location = New System.Drawing.Point(130, 124)
        Me.cmbIva.Name = "cmbIva"
        Me.cmbIva.Size = New System.Drawing.Size(250, 21)
        Me.cmbIva.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 153)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "Tabla de IEPS"
        '
        'cmbIes
        '
        Me.cmbIes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIes.Location = New System.Drawing.Point(130, 150)
        Me.cmbIes.Name = "cmbIes"
        Me.cmbIes.Size = New System.Drawing.Size(250, 21)
        Me.cmbIes.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 179)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "Grupo"
        '
        'cmbGpo
        '
        Me.cmbGpo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGpo.Location = New System.Drawing.Point(130, 176)
        Me.cmbGpo.Name = "cmbGpo"
        Me.cmbGpo.Size = New System.Drawing.Size(250, 21)
        Me.cmbGpo.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 205)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "Código UPC"
        '
        'txtUpc
        '
        Me.txtUpc.Location = New System.Drawing.Point(130, 202)
        Me.txtUpc.MaxLength = 20
        Me.txtUpc.Name = "txtUpc"
        Me.txtUpc.Size = New System.Drawing.Size(160, 20)
        Me.txtUpc.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 231)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Clave producto SAT"
        '
        'txtCatSat
        '
        Me.txtCatSat.Location = New System.Drawing.Point(130, 228)
        Me.txtCatSat.MaxLength = 10
        Me.txtCatSat.Name = "txtCatSat"
        Me.txtCatSat.Size = New System.Drawing.Size(90, 20)
        Me.txtCatSat.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 257)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Clave unidad SAT"
        '
        'txtUniSat
        '
        Me.txtUniSat.Location = New System.Drawing.Point(130, 254)
        Me.txtUniSat.MaxLength = 5
        Me.txtUniSat.Name = "txtUniSat"
        Me.txtUniSat.Size = New System.Drawing.Size(50, 20)
        Me.txtUniSat.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(10, 283)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Cuenta predial"
        '
        'txtCtaPredial
        '
        Me.txtCtaPredial.Location = New System.Drawing.Point(130, 280)
        Me.txtCtaPredial.MaxLength = 20
        Me.txtCtaPredial.Name = "txtCtaPredial"
        Me.txtCtaPredial.Size = New System.Drawing.Size(160, 20)
        Me.txtCtaPredial.TabIndex = 10
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 309)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Pedimento"
        '
        'txtPed
        '
        Me.txtPed.Location = New System.Drawing.Point(130, 306)
        Me.txtPed.MaxLength = 20
        Me.txtPed.Name = "txtPed"
        Me.txtPed.Size = New System.Drawing.Size(160, 20)
        Me.txtPed.TabIndex = 11
        '
        'chkRecRes
        '
        Me.chkRecRes.AutoSize = True
        Me.chkRecRes.Location = New System.Drawing.Point(130, 332)
        Me.chkRecRes.Name = "chkRecRes"
        Me.chkRecRes.Text = "Recupera / reserva"
        Me.chkRecRes.TabIndex = 12
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(400, 49)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Selecciones"
        '
        'clbSel
        '
        Me.clbSel.CheckOnClick = True
        Me.clbSel.Location = New System.Drawing.Point(400, 72)
        Me.clbSel.Name = "clbSel"
        Me.clbSel.Size = New System.Drawing.Size(190, 274)
        Me.clbSel.TabIndex = 13
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 23)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Costo unitario"
        '
        'txtPco
        '
        Me.txtPco.Location = New System.Drawing.Point(100, 20)
        Me.txtPco.MaxLength = 18
        Me.txtPco.Name = "txtPco"
        Me.txtPco.Size = New System.Drawing.Size(90, 20)
        Me.txtPco.TabIndex = 0
        Me.txtPco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(205, 23)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Costo en dólares"
        '
        'txtCdl
        '
        Me.txtCdl.Location = New System.Drawing.Point(305, 20)
        Me.txtCdl.MaxLength = 18
        Me.txtCdl.Name = "txtCdl"
        Me.txtCdl.Size = New System.Drawing.Size(90, 20)
        Me.txtCdl.TabIndex = 1
        Me.txtCdl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(410, 23)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Fecha"
        '
        'dtpFec
        '
        Me.dtpFec.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFec.Location = New System.Drawing.Point(455, 20)
        Me.dtpFec.Name = "dtpFec"
        Me.dtpFec.Size = New System.Drawing.Size(100, 20)
        Me.dtpFec.TabIndex = 2
        '
        'cmsIns
        '
        Me.cmsIns.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConIns})
        Me.cmsIns.Name = "cmsIns"
        '
        'mnuConIns
        '
        Me.mnuConIns.Name = "mnuConIns"
        Me.mnuConIns.Text = "Consultar insumos"
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'frmCom_AltaInsMpCto
        '
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(624, 498)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbTip)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtIns)
        Me.Controls.Add(Me.fraDat)
        Me.Controls.Add(Me.fraCto)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_AltaInsMpCto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras - Insumos y Costos"
        Me.tbaPrincipal.ResumeLayout(False)
        Me.tbaPrincipal.PerformLayout()
        Me.fraDat.ResumeLayout(False)
        Me.fraDat.PerformLayout()
        Me.fraCto.ResumeLayout(False)
        Me.fraCto.PerformLayout()
        Me.cmsIns.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
