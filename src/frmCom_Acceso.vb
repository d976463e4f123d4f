''' <summary>
''' Acceso al sistema: la clave y la contraseña del usuario se validan contra SegUsuarios de BDSeg.
''' Al aceptar deja el usuario en modClaveUsuarioAcceso, modNombreUsuarioAcceso, modClaveUsuario y
''' modNombreUsuario, y modAccesoAutorizado en True.
''' </summary>
Public Class frmCom_Acceso

    Private cnnBDSeg As New SqlConnection()
    Private cmdSeg As New SqlCommand()
    Private darSeg As SqlDataReader

    ''' <summary>
    ''' Cleared on every load, so a caller reading modAccesoAutorizado afterwards sees True only
    ''' when this showing of the form accepted a user.
    ''' </summary>
    Private Sub frmCom_Acceso_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        modAccesoAutorizado = False
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        ' Both fields are trimmed first, so entries of only spaces count as empty and no database
        ' call is made.
        If txtUsr.Text.Trim = "" Or txtPsw.Text.Trim = "" Then
            MessageBox.Show("Capture el usuario y la contraseña.", "Acceso", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtUsr.Focus()
            Exit Sub
        End If
        Try
            cnnBDSeg.ConnectionString = modstrCnnBDSEG
            cnnBDSeg.Open()
            cmdSeg = New SqlCommand("SELECT SegUsuarios_Cve, SegUsuarios_Nom, SegUsuarios_Psw FROM SegUsuarios WHERE SegUsuarios_Cve = @Cve", cnnBDSeg)
            cmdSeg.Parameters.AddWithValue("@Cve", txtUsr.Text.Trim)
            darSeg = cmdSeg.ExecuteReader
            ' Only the first matching row is read and both passwords are trimmed before comparing;
            ' an unknown user makes Read return False, leaving the flag False for the rejection
            ' branch below.
            If darSeg.Read() AndAlso darSeg.GetString(2).Trim = txtPsw.Text.Trim Then
                modClaveUsuarioAcceso = darSeg.GetString(0).Trim
                modNombreUsuarioAcceso = darSeg.GetString(1).Trim
                modClaveUsuario = modClaveUsuarioAcceso
                modNombreUsuario = modNombreUsuarioAcceso
                modPasswordAcceso = txtPsw.Text.Trim
                modAccesoAutorizado = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The reader can be unset when Open or ExecuteReader failed, hence the check before
            ' Close.
            If darSeg IsNot Nothing Then darSeg.Close()
            cmdSeg.Dispose()
            cnnBDSeg.Close()
        End Try
        ' Also reached after an exception, which leaves the flag False, so the user sees the error
        ' box and then the rejection message.
        If modAccesoAutorizado Then
            ' Setting DialogResult lets a caller using ShowDialog test for OK.
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Usuario o contraseña incorrectos.", "Acceso no autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtPsw.Text = ""
            txtPsw.Focus()
        End If
    End Sub

End Class
