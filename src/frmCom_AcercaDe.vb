''' <summary>
''' Acerca de: nombre del programa, versión (modVersionSoftware) y empresa (modNombreEmpresa).
''' </summary>
Public Class frmCom_AcercaDe

    Private Sub frmCom_AcercaDe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = "Versión " & modVersionSoftware
        lblEmpresa.Text = modNombreEmpresa
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Me.Close()
    End Sub

End Class
