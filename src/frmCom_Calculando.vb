''' <summary>
''' Displays a status message in a resized, screen-centered form, then processes pending window
''' messages so it paints immediately.
''' </summary>
Public Class frmCom_Calculando

    Public Overloads Sub Show(ByVal Message As String)

        Me.lblStatus.Text = Message
        Dim ojbCF As New claseResizeForm
        ojbCF.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()
        Me.Show()
        Application.DoEvents()

    End Sub
End Class
