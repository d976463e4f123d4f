''' <summary>
''' Drives the login form and the year-of-operation form as a user would, running the typing and
''' clicks inside Dialogos.Ejecutar and then checking the module variables the forms leave behind
''' and the messages gathered in Mensajes. Each login test resets the server and inserts one user
''' into SegUsuarios of BDSeg, so it starts from the same single account. A good login must set
''' modAccesoAutorizado, close with DialogResult.OK and fill both the plain and the Acceso key and
''' name variables. Any rejection must leave the form visible with exactly one message.
''' </summary>
Public Class AccesoTests

    Private Shared Function Entrar(usuario As String, contrasena As String, d As Dialogos) As frmCom_Acceso
        Dim frm As New frmCom_Acceso
        d.Ejecutar(Sub()
                       frm.Show()
                       frm.txtUsr.Text = usuario
                       frm.txtPsw.Text = contrasena
                       frm.btnAceptar.PerformClick()
                   End Sub)
        Return frm
    End Function

    <Fact>
    Public Sub Con_la_contrasena_correcta_entra_y_deja_la_clave_y_el_nombre_del_usuario()
        Servidor.Reiniciar()
        Servidor.Ejecutar("BDSeg", "INSERT INTO SegUsuarios VALUES (@p0, @p1, @p2)", "0007", "MARIA LOPEZ", "secreto")
        modClaveUsuarioAcceso = "" : modNombreUsuarioAcceso = ""
        Dim d As New Dialogos
        Dim frm = Entrar("0007", "secreto", d)
        Assert.Empty(d.Mensajes)
        Assert.True(modAccesoAutorizado)
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        Assert.Equal("0007", modClaveUsuarioAcceso)
        Assert.Equal("MARIA LOPEZ", modNombreUsuarioAcceso)
        Assert.Equal("0007", modClaveUsuario)
        Assert.Equal("MARIA LOPEZ", modNombreUsuario)
    End Sub

    <Fact>
    Public Sub Rechaza_contrasena_equivocada_usuario_inexistente_y_campos_vacios()
        Servidor.Reiniciar()
        Servidor.Ejecutar("BDSeg", "INSERT INTO SegUsuarios VALUES (@p0, @p1, @p2)", "0007", "MARIA LOPEZ", "secreto")
        For Each intento In {({"0007", "otra"}), ({"0009", "secreto"}), ({"0007", ""}), ({"", "secreto"})}
            Dim d As New Dialogos
            Dim frm = Entrar(intento(0), intento(1), d)
            Assert.False(modAccesoAutorizado)
            Assert.True(frm.Visible)
            Assert.Single(d.Mensajes)
            frm.Close()
        Next
    End Sub

End Class

Public Class AnoOperacionTests

    <Fact>
    Public Sub Lista_los_anos_habilitados_y_deja_el_elegido_en_modAno()
        ' Characters 23 and 24 of the 100-character vector are '1' and all others '0', and the
        ' form is expected to list exactly 2023 and 2024.
        modVectorAnos = StrDup(22, "0") & "11" & StrDup(76, "0")
        Dim frm As New frmCom_AnoOperacion
        Dim d As New Dialogos
        d.Ejecutar(Sub()
                       frm.Show()
                       Assert.Equal({"2023", "2024"}, frm.cmbAno.Items.Cast(Of String).ToArray())
                       frm.cmbAno.SelectedIndex = 0
                       frm.btnAceptar.PerformClick()
                   End Sub)
        Assert.Equal("2023", modAno)
    End Sub

End Class
