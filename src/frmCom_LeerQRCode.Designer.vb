<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCom_LeerQRCode
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCom_LeerQRCode))
        Me.txtSku = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblFol = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblFac = New System.Windows.Forms.Label()
        Me.lblFec = New System.Windows.Forms.Label()
        Me.lblIns = New System.Windows.Forms.Label()
        Me.lblDes = New System.Windows.Forms.Label()
        Me.lblNomFis = New System.Windows.Forms.Label()
        Me.btnBorrar = New System.Windows.Forms.Button()
        Me.PicLogo = New System.Windows.Forms.PictureBox()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtSku
        '
        Me.txtSku.Location = New System.Drawing.Point(12, 59)
        Me.txtSku.Multiline = True
        Me.txtSku.Name = "txtSku"
        Me.txtSku.Size = New System.Drawing.Size(73, 20)
        Me.txtSku.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "QRCode"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFol
        '
        Me.lblFol.ForeColor = System.Drawing.Color.DimGray
        Me.lblFol.Location = New System.Drawing.Point(12, 104)
        Me.lblFol.Name = "lblFol"
        Me.lblFol.Size = New System.Drawing.Size(73, 18)
        Me.lblFol.TabIndex = 2
        Me.lblFol.Text = "123456"
        Me.lblFol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(13, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Folio"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 18)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Factura compra"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 177)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(87, 18)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Fecha"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 223)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 18)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "Insumo"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(9, 273)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 18)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Nombre fiscal"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFac
        '
        Me.lblFac.ForeColor = System.Drawing.Color.DimGray
        Me.lblFac.Location = New System.Drawing.Point(12, 149)
        Me.lblFac.Name = "lblFac"
        Me.lblFac.Size = New System.Drawing.Size(73, 18)
        Me.lblFac.TabIndex = 8
        Me.lblFac.Text = "6789012"
        Me.lblFac.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFec
        '
        Me.lblFec.ForeColor = System.Drawing.Color.DimGray
        Me.lblFec.Location = New System.Drawing.Point(12, 195)
        Me.lblFec.Name = "lblFec"
        Me.lblFec.Size = New System.Drawing.Size(73, 18)
        Me.lblFec.TabIndex = 9
        Me.lblFec.Text = "28/03/2025"
        Me.lblFec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblIns
        '
        Me.lblIns.ForeColor = System.Drawing.Color.DimGray
        Me.lblIns.Location = New System.Drawing.Point(12, 242)
        Me.lblIns.Name = "lblIns"
        Me.lblIns.Size = New System.Drawing.Size(60, 18)
        Me.lblIns.TabIndex = 10
        Me.lblIns.Text = "1010001"
        Me.lblIns.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDes
        '
        Me.lblDes.ForeColor = System.Drawing.Color.DimGray
        Me.lblDes.Location = New System.Drawing.Point(78, 242)
        Me.lblDes.Name = "lblDes"
        Me.lblDes.Size = New System.Drawing.Size(429, 18)
        Me.lblDes.TabIndex = 11
        Me.lblDes.Text = "INSUMO"
        Me.lblDes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNomFis
        '
        Me.lblNomFis.ForeColor = System.Drawing.Color.DimGray
        Me.lblNomFis.Location = New System.Drawing.Point(12, 292)
        Me.lblNomFis.Name = "lblNomFis"
        Me.lblNomFis.Size = New System.Drawing.Size(599, 18)
        Me.lblNomFis.TabIndex = 12
        Me.lblNomFis.Text = "EMPRESA EJEMPLO"
        Me.lblNomFis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBorrar
        '
        Me.btnBorrar.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnBorrar.ForeColor = System.Drawing.SystemColors.Window
        Me.btnBorrar.Location = New System.Drawing.Point(415, 365)
        Me.btnBorrar.Name = "btnBorrar"
        Me.btnBorrar.Size = New System.Drawing.Size(75, 36)
        Me.btnBorrar.TabIndex = 66
        Me.btnBorrar.Text = "Borrar"
        Me.btnBorrar.UseVisualStyleBackColor = False
        '
        'PicLogo
        '
        Me.PicLogo.Image = CType(resources.GetObject("PicLogo.Image"), System.Drawing.Image)
        Me.PicLogo.Location = New System.Drawing.Point(16, 424)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(52, 22)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicLogo.TabIndex = 209
        Me.PicLogo.TabStop = False
        '
        'frmCom_LeerQRCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(516, 466)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.btnBorrar)
        Me.Controls.Add(Me.lblNomFis)
        Me.Controls.Add(Me.lblDes)
        Me.Controls.Add(Me.lblIns)
        Me.Controls.Add(Me.lblFec)
        Me.Controls.Add(Me.lblFac)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblFol)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSku)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCom_LeerQRCode"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Compras  - Leer QRCode"
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtSku As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblFol As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblFac As System.Windows.Forms.Label
    Friend WithEvents lblFec As System.Windows.Forms.Label
    Friend WithEvents lblIns As System.Windows.Forms.Label
    Friend WithEvents lblDes As System.Windows.Forms.Label
    Friend WithEvents lblNomFis As System.Windows.Forms.Label
    Friend WithEvents btnBorrar As System.Windows.Forms.Button
    Friend WithEvents PicLogo As PictureBox
End Class
