' Displays the fields of a scanned or typed code string. Text entered in txtSku is parsed when
' Enter is pressed. It is split on "^", and up to six parts are shown in the labels. Inicializar
' clears every label and returns focus to the input box. It runs on load, on btnBorrar, and before
' each parse.
Imports System
Imports System.Data.SqlClient
Imports System.Math
Public Class frmCom_LeerQRCode

    Private Sub frmCom_LeerQRCode_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'centrar la forma en la pantalla
        Dim Resize As New claseResizeForm()
        Resize.ResizeForm(Me, mWidht, mHeight)
        Me.CenterToScreen()

        Dim Logo As New claseLogoSierra()
        Logo.clase_ExhibeLogo()
        ' The logo image and the icon are each set in their own Try, so a failure in one leaves
        ' the other and the form still loads.
        Try
            PicLogo.Image = Logo.clase_picLogo1c
        Catch ex As Exception
        End Try
        Try
            Me.Icon = Logo.clase_icon
        Catch ex As Exception
        End Try

        Inicializar()

        txtSku.Focus()

    End Sub

    Private Sub txtSku_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtSku.KeyDown
        ' Input accumulates until Enter, so only a complete string is parsed.
        If e.KeyCode = Keys.Enter Then
            Leer_QRC()
        End If

    End Sub

    Private Sub btnBorrar_Click(sender As System.Object, e As System.EventArgs) Handles btnBorrar.Click
        Inicializar()
    End Sub

    Private Sub Leer_QRC()
        ' Clearing first keeps values from an earlier read off the screen when the new string has
        ' fewer parts.
        Inicializar()

        ' For example, "A1^F9^X" yields three parts, so arr(3) to arr(5) throw, are caught, and
        ' those labels stay blank.
        Dim arr As String() = Split(txtSku.Text, "^")

        Try
            lblFol.Text = arr(0).Trim
        Catch ex As Exception
            lblFol.Text = ""
        End Try
        Try
            lblFac.Text = arr(1).Trim
        Catch ex As Exception
            lblFac.Text = ""
        End Try
        Try
            lblFec.Text = arr(2).Trim
        Catch ex As Exception
            lblFec.Text = ""
        End Try
        Try
            lblIns.Text = arr(3).Trim
        Catch ex As Exception
            lblIns.Text = ""
        End Try
        Try
            lblDes.Text = arr(4).Trim
        Catch ex As Exception
            lblDes.Text = ""
        End Try
        Try
            lblNomFis.Text = arr(5).Trim
        Catch ex As Exception
            lblNomFis.Text = ""
        End Try

        ' Emptying the box readies it for the next read.
        txtSku.Text = ""
    End Sub
    Private Sub Inicializar()
        lblFol.Text = ""
        lblFac.Text = ""
        lblFec.Text = ""
        lblIns.Text = ""
        lblDes.Text = ""
        lblNomFis.Text = ""
        txtSku.Focus()
    End Sub

End Class
