Partial Class frmCom_Compras
    Inherits System.Windows.Forms.Form

    Friend WithEvents EliminarToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImportarToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents fraDesc As System.Windows.Forms.Panel
    Friend WithEvents fraTipFac As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblBDCxp As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents panCnt As System.Windows.Forms.Panel
    Friend WithEvents lblBDCnt As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents fraDls As System.Windows.Forms.Panel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents fraIva As System.Windows.Forms.Panel
    Friend WithEvents fraTabIva As System.Windows.Forms.Panel
    Friend WithEvents fraTipCam As System.Windows.Forms.Panel
    Friend WithEvents fraTipo As System.Windows.Forms.Panel
    Friend WithEvents fraPedimento As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents fraPoliza2 As System.Windows.Forms.Panel
    Friend WithEvents txtRetIva As System.Windows.Forms.TextBox
    Friend WithEvents txtRetIsr As System.Windows.Forms.TextBox
    Friend WithEvents InsumoToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents NombreToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents btnCalc As System.Windows.Forms.Button
    Friend WithEvents picCalc As System.Windows.Forms.PictureBox
    Friend WithEvents chkSinTax As System.Windows.Forms.CheckBox
    Friend WithEvents AsignarToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnZro As System.Windows.Forms.Button
    Friend WithEvents chkDscImp As System.Windows.Forms.CheckBox
End Class
