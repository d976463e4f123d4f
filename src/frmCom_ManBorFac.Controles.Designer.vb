Partial Class frmCom_ManBorFac
    Inherits System.Windows.Forms.Form

    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents panCnt As System.Windows.Forms.Panel
    Friend WithEvents lblBDCnt As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblNumFac As System.Windows.Forms.Label
End Class
