<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_ConsultarAudCnt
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
    Friend WithEvents btnConsultar As System.Windows.Forms.Button
    Friend WithEvents rad0 As System.Windows.Forms.RadioButton
    Friend WithEvents rad1 As System.Windows.Forms.RadioButton
    Friend WithEvents chkDif As System.Windows.Forms.CheckBox
    Friend WithEvents grdAud As System.Windows.Forms.DataGridView
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents btnImprimir As System.Windows.Forms.Button

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpFec1 = New System.Windows.Forms.DateTimePicker
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpFec2 = New System.Windows.Forms.DateTimePicker
        Me.btnConsultar = New System.Windows.Forms.Button
        Me.rad0 = New System.Windows.Forms.RadioButton
        Me.rad1 = New System.Windows.Forms.RadioButton
        Me.chkDif = New System.Windows.Forms.CheckBox
        Me.grdAud = New System.Windows.Forms.DataGridView
        Me.lblReg = New System.Windows.Forms.Label
        Me.btnImprimir = New System.Windows.Forms.Button
        CType(Me.grdAud, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'btnConsultar
        '
        Me.btnConsultar.Location = New System.Drawing.Point(285, 10)
        Me.btnConsultar.Name = "btnConsultar"
        Me.btnConsultar.Size = New System.Drawing.Size(85, 23)
        Me.btnConsultar.TabIndex = 2
        Me.btnConsultar.Text = "&Consultar"
        '
        'rad0
        '
        Me.rad0.AutoSize = True
        Me.rad0.Checked = True
        Me.rad0.Location = New System.Drawing.Point(390, 14)
        Me.rad0.Name = "rad0"
        Me.rad0.TabIndex = 3
        Me.rad0.Text = "Compras con su póliza"
        '
        'rad1
        '
        Me.rad1.AutoSize = True
        Me.rad1.Location = New System.Drawing.Point(550, 14)
        Me.rad1.Name = "rad1"
        Me.rad1.TabIndex = 4
        Me.rad1.Text = "Compras sin póliza registrada"
        '
        'chkDif
        '
        Me.chkDif.AutoSize = True
        Me.chkDif.Location = New System.Drawing.Point(390, 38)
        Me.chkDif.Name = "chkDif"
        Me.chkDif.TabIndex = 5
        Me.chkDif.Text = "Sólo diferencias"
        '
        'grdAud
        '
        Me.grdAud.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdAud.AllowUserToAddRows = False
        Me.grdAud.AllowUserToDeleteRows = False
        Me.grdAud.ReadOnly = True
        Me.grdAud.RowHeadersVisible = False
        Me.grdAud.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdAud.MultiSelect = False
        Me.grdAud.BackgroundColor = System.Drawing.Color.White
        Me.grdAud.Location = New System.Drawing.Point(12, 64)
        Me.grdAud.Name = "grdAud"
        Me.grdAud.Size = New System.Drawing.Size(836, 368)
        Me.grdAud.TabIndex = 6
        '
        'lblReg
        '
        Me.lblReg.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblReg.AutoSize = True
        Me.lblReg.Location = New System.Drawing.Point(12, 447)
        Me.lblReg.Name = "lblReg"
        '
        'btnImprimir
        '
        Me.btnImprimir.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImprimir.Location = New System.Drawing.Point(763, 442)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(85, 23)
        Me.btnImprimir.TabIndex = 7
        Me.btnImprimir.Text = "&Imprimir"
        '
        'frmCom_ConsultarAudCnt
        '
        Me.AcceptButton = Me.btnConsultar
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(860, 480)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpFec1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpFec2)
        Me.Controls.Add(Me.btnConsultar)
        Me.Controls.Add(Me.rad0)
        Me.Controls.Add(Me.rad1)
        Me.Controls.Add(Me.chkDif)
        Me.Controls.Add(Me.grdAud)
        Me.Controls.Add(Me.lblReg)
        Me.Controls.Add(Me.btnImprimir)
        Me.MinimumSize = New System.Drawing.Size(430, 240)
        Me.MinimizeBox = False
        Me.Name = "frmCom_ConsultarAudCnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Auditoría COM-CNT"
        CType(Me.grdAud, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
