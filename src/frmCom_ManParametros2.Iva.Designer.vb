Partial Class frmCom_ManParametros2
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkDls As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtIva3 As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtIva2 As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtIva1 As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents txtIva0 As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents chkTabApl2 As System.Windows.Forms.CheckBox
End Class
