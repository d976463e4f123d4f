' Declares a form class whose Load event handler runs no code, so loading the form adds no
' behaviour here.
Option Explicit On
Option Strict On
Public Class frmCom_AltaDiot

    Private Sub frmCom_AltaDiot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
