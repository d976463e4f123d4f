<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_AltaInsMpCto
    Inherits frmCom_AltaInsMp

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents fraCto As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtPco As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtCdl As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.fraCto = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtPco = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtCdl = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.dtpFec = New System.Windows.Forms.DateTimePicker
        Me.fraCto.SuspendLayout()
        Me.SuspendLayout()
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
        'frmCom_AltaInsMpCto
        '
        Me.ClientSize = New System.Drawing.Size(624, 498)
        Me.Controls.Add(Me.fraCto)
        Me.Name = "frmCom_AltaInsMpCto"
        Me.Text = "Sistema de Compras - Insumos y Costos"
        Me.fraCto.ResumeLayout(False)
        Me.fraCto.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
