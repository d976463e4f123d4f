''' <summary>
''' Splash screen that reads the file version and last-write date of the purchasing executable under
''' Program Files and shows them with the company name. It then tries to load an icon and logo from
''' the current drive and starts a timer that closes the form. A click on most labels, group boxes
''' or the logo, or any key press, closes it early. Because the version and the date are read
''' outside any Try, a missing executable stops the load.
''' </summary>
Public Class frmCom_Splash
    Inherits System.Windows.Forms.Form
    Dim intI As Integer = 0
    Dim claExhibeLogo As New claseExhibeLogo
    Dim strSft, strInfo, strPath, strPf, strVersion, strCreado As String
    Dim info As FileVersionInfo
    Dim Arch As System.IO.FileInfo

    Private Sub frmCom_Splash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Beep()

        ' PROCESSOR_ARCHITECTURE reports "AMD64" only for a 64-bit process, and then the 32-bit
        ' Program Files folder is taken from the (x86) variable.
        strPf = System.Environment.GetEnvironmentVariable("processor_architecture")
        If strPf = "AMD64" Then
            strPf = System.Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPf = System.Environment.GetEnvironmentVariable("programfiles")
        End If

        strPath = "\Empresa Ejemplo\Compras\"
        strSft = "AlviLio.Exe"
        ' Joins the pieces into, for example, "C:\Program Files (x86)\Empresa
        ' Ejemplo\Compras\AlviLio.Exe".
        strSft = strPf & strPath & strSft
        ' Requires AlviLio.Exe to exist at this path, because this call is outside any Try.
        lblVer.Text = FileVersionInfo.GetVersionInfo(strSft).FileVersion

        Dim Arch As New System.IO.FileInfo(strSft) 'path 2 your file here
        ' The last-write time is formatted as a short date in the current culture.
        strCreado = Arch.LastWriteTime.ToShortDateString

        ' The shared version variable is set to the file date, so lblVersion shows the date while
        ' lblVer shows the file version number.
        modVersionSoftware = strCreado

        Me.lblEmpresa.Text = modNombreEmpresa
        Me.lblVersion.Text = modVersionSoftware

        Try
            ' Mid(CurDir(), 1, 2) keeps the drive, such as "D:" from "D:\App". The empty Catch
            ' keeps the default icon if the file is missing or unreadable.
            Me.Icon = New Icon(Mid(CurDir(), 1, 2) & "\EjemploDocs\Logos\LogoEjemplo_4s.ico")
        Catch ex As Exception

        End Try
        Try
            Me.PicLogo.Image = Image.FromFile(Mid(CurDir(), 1, 2) & "\EjemploDocs\Logos\LogoEjemplo_2m.png")
        Catch ex As Exception

        End Try

        Me.Timer1.Enabled = True
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Closes after Interval + 1 ticks, not after Interval milliseconds. With Interval = 100,
        ' that is 101 ticks, about 10.1 seconds.
        intI = intI + 1
        If intI > Me.Timer1.Interval Then
            Me.Timer1.Enabled = False
            Me.Close()
        End If
    End Sub

    Private Sub picSierra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' This handler and the ones after it close the splash, so a click on these controls dismisses
    ''' it before the timer ends.
    ''' </summary>
    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click
        Me.Close()
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub Label4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblVersion.Click
        Me.Close()
    End Sub

    Private Sub PicLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PicLogo.Click
        Me.Close()
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click
        Me.Close()
    End Sub

    Private Sub Label7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label7.Click
        Me.Close()
    End Sub

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
        Me.Close()
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblEmpresa.Click
        Me.Close()
    End Sub

    Private Sub GroupBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox3.Click
        Me.Close()
    End Sub

    Private Sub GroupBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Click
        Me.Close()
    End Sub

    Private Sub GroupBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Click
        Me.Close()
    End Sub

    Private Sub FrmAut_Splash_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Any key press on the form closes it at once.
        Me.Close()
    End Sub
End Class
