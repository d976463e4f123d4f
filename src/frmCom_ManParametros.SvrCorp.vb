' Filters keys in the corporate-server license box and guards the chkEnviar checkbox on the
' parameters form. The license box takes only digits and control keys. On Enter it left-pads the
' value with zeros to six characters, clears an all-zero value and moves focus to txtIdSuc.
' Checking chkEnviar outside of loading asks for an access key and unchecks the box when the key
' does not match.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Management
Imports Microsoft.VisualBasic
Imports System.Math



Partial Public Class frmCom_ManParametros
    Inherits System.Windows.Forms.Form


    Private Sub txtLicSvrCorpCxp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLicSvrCorpCxp.KeyDown
        If e.KeyCode = 13 Then
            If Len(txtLicSvrCorpCxp.Text) <> 0 Then
                ' Pads to six digits, so "42" becomes "000042".
                txtLicSvrCorpCxp.Text = StrDup(6 - Len(txtLicSvrCorpCxp.Text), "0") & txtLicSvrCorpCxp.Text
            End If
            If txtLicSvrCorpCxp.Text = "000000" Then
                txtLicSvrCorpCxp.Text = ""
            End If
            txtIdSuc.Focus()
        End If
    End Sub


    Private Sub txtLicSvrCorpCxp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLicSvrCorpCxp.KeyPress
        ' Enter, Tab and Esc are swallowed here; the KeyDown handler has already acted on Enter.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
                Exit Sub
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub chkEnviar_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkEnviar.CheckedChanged
        'Desabilita la opcion de enviar al servidor del proveedor.
        Dim strPass As String

        ' bLoad keeps the prompt from appearing while the form loads. Unchecking the box raises
        ' this event again, but that pass skips the prompt.
        If chkEnviar.Checked = True AndAlso bLoad = False Then
            strPass = InputBox("Para uso exclusivo de Altamar...", "Clave de acceso...")
            If strPass = "<CLAVE_DE_ACCESO>" Then 'Clave fija para desabilitar.
            Else
                Beep()
                MessageBox.Show("Contraseña inválida", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
                chkEnviar.Checked = False
                Exit Sub
            End If
        End If
    End Sub

End Class
