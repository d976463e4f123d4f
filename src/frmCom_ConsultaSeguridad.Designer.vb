<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_ConsultaSeguridad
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
    Friend WithEvents dtpFec1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpFec2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUsr As System.Windows.Forms.TextBox
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBuscar As System.Windows.Forms.TextBox
    Friend WithEvents grdSeg As System.Windows.Forms.DataGridView
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents btnUsuarios As System.Windows.Forms.Button
    Friend WithEvents btnImprimir As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpFec1 = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpFec2 = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtUsr = New System.Windows.Forms.TextBox
        Me.btnConsultar = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtBuscar = New System.Windows.Forms.TextBox
        Me.grdSeg = New System.Windows.Forms.DataGridView
        Me.lblReg = New System.Windows.Forms.Label
        Me.btnUsuarios = New System.Windows.Forms.Button
        Me.btnImprimir = New System.Windows.Forms.Button
        CType(Me.grdSeg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Del"
        '
        'dtpFec1
        '
        Me.dtpFec1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFec1.Location = New System.Drawing.Point(40, 12)
        Me.dtpFec1.Name = "dtpFec1"
        Me.dtpFec1.Size = New System.Drawing.Size(100, 20)
        Me.dtpFec1.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(150, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "al"
        '
        'dtpFec2
        '
        Me.dtpFec2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFec2.Location = New System.Drawing.Point(170, 12)
        Me.dtpFec2.Name = "dtpFec2"
        Me.dtpFec2.Size = New System.Drawing.Size(100, 20)
        Me.dtpFec2.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(285, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Usuario"
        '
        'txtUsr
        '
        Me.txtUsr.Location = New System.Drawing.Point(340, 12)
        Me.txtUsr.MaxLength = 4
        Me.txtUsr.Name = "txtUsr"
        Me.txtUsr.Size = New System.Drawing.Size(50, 20)
        Me.txtUsr.TabIndex = 2
        '
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(400, 10)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(85, 23)
        Me.btnConsultar.TabIndex = 3
        Me.btnConsultar.Text = "&Consultar"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Buscar"
        '
        'txtBuscar
        '
        Me.txtBuscar.Location = New System.Drawing.Point(60, 42)
        Me.txtBuscar.Name = "txtBuscar"
        Me.txtBuscar.Size = New System.Drawing.Size(330, 20)
        Me.txtBuscar.TabIndex = 4
        '
        'grdSeg
        '
        Me.grdSeg.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdSeg.AllowUserToAddRows = False
        Me.grdSeg.AllowUserToDeleteRows = False
        Me.grdSeg.ReadOnly = True
        Me.grdSeg.RowHeadersVisible = False
        Me.grdSeg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdSeg.MultiSelect = False
        Me.grdSeg.BackgroundColor = System.Drawing.Color.White
        Me.grdSeg.Location = New System.Drawing.Point(12, 72)
        Me.grdSeg.Name = "grdSeg"
        Me.grdSeg.Size = New System.Drawing.Size(736, 360)
        Me.grdSeg.TabIndex = 5
        '
        'lblReg
        '
        Me.lblReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblReg.AutoSize = True
        Me.lblReg.Location = New System.Drawing.Point(12, 447)
        Me.lblReg.Name = "lblReg"
        '
        'btnUsuarios
        '
        Me.btnUsuarios.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUsuarios.Location = New System.Drawing.Point(572, 442)
        Me.btnUsuarios.Name = "btnUsuarios"
        Me.btnUsuarios.Size = New System.Drawing.Size(85, 23)
        Me.btnUsuarios.TabIndex = 6
        Me.btnUsuarios.Text = "&Usuarios"
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Location = New System.Drawing.Point(663, 442)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(85, 23)
        Me.btnImprimir.TabIndex = 7
        Me.btnImprimir.Text = "&Imprimir"
        '
        'frmCom_ConsultaSeguridad
        '
        Me.AcceptButton = Me.btnConsultar
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpFec1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpFec2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtUsr)
        Me.Controls.Add(Me.btnConsultar)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtBuscar)
        Me.Controls.Add(Me.grdSeg)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.btnUsuarios)
        Me.Controls.Add(Me.btnImprimir)
        Me.MinimumSize = New System.Drawing.Size(380, 240)
        Me.MinimizeBox = False
        Me.Name = "frmCom_ConsultaSeguridad"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consultar seguridad"
        CType(Me.grdSeg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
