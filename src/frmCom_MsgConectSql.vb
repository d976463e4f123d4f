Partial Public Class frmCom_MsgConectSql

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Overloads Sub Show(ByVal Message As String)
        lblStatus.Text = Message
        Me.Show()
        ' Pumps pending messages so the new status text paints straight away.
        Application.DoEvents()
    End Sub
End Class
