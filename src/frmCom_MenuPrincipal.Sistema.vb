' Handles the main form's system menu. Most handlers set the wait cursor, show a modal dialog,
' then restore the default cursor. The purchases toolbar button may reload parameters first, and
' after its dialog closes it calls Conexion_a_Contabilidad. Actualiza_Usr and Verifica_Usr write
' and read a one-line User.dat file under SierraDocs on the current drive, sharing fields such as
' strLinea and the user key and name. Verifica_Usr leaves intUsr at 1 only when the file was read
' and its stored date is today.
Imports System.IO
Partial Public Class frmCom_MenuPrincipal
    Inherits System.Windows.Forms.Form
#Region "Declaraciones "
    Public Structure CARPETA
        ''' <summary>
        ''' VBFixedString(2) makes Linea a two-character fixed-length string for Visual Basic file
        ''' I/O and marshaling.
        ''' </summary>
        <VBFixedString(2)> Public Linea As String
    End Structure
#End Region
#Region "Modulo de sistema "
    Private Sub FacturasDeCompraToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturasDeCompraToolStripMenuItem2.Click
        Cursor.Current = Cursors.WaitCursor
        Dim Solicita As New frmCom_ManBorFac
        Solicita.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub OrdenesDeCompraToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrdenesDeCompraToolStripMenuItem2.Click
        Cursor.Current = Cursors.WaitCursor
        Dim Solicita As New frmCom_ManBorOrdCom
        Solicita.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub ConsultarSeguridadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarSeguridadToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim Solicita As New frmCom_ConsultaSeguridad
        Solicita.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub BorrarSeguridadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BorrarSeguridadToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim Solicita As New frmCom_BorrarSeguridad
        Solicita.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub AuditoríaCOMCXPToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuditoríaCOMCXPToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim Solicita As New frmCom_ConsultarAudCxp
        Solicita.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub AuditoríaCOMCNTToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AuditoríaCOMCNTToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim Solicita As New frmCom_ConsultarAudCnt
        Solicita.ShowDialog()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub Registrar_Compras() Handles ComprasToolStripButton.Click
        Cursor.Current = Cursors.WaitCursor
        ' Mid is 1-based, so this tests the 120th character of modVecCom; if the string is
        ' shorter, Mid returns an empty string and no parameters are reloaded.
        If Mid(modVecCom, 120, 1) = "1" Then
            Call Leer_Parametros()
        End If
        Dim Solicita As New frmCom_Compras
        Solicita.ShowDialog()
        ' ShowDialog blocks, so this runs only after the purchases dialog has closed.
        Call Conexion_a_Contabilidad()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub Actualiza_Usr()
        Try
            ' Mid(CurDir(), 1, 2) keeps the drive, for example "C:" from "C:\App", giving
            ' "C:\SierraDocs\User.dat"; passing False overwrites the file instead of appending.
            objStreamWriter = My.Computer.FileSystem.OpenTextFileWriter(Mid(CurDir(), 1, 2) & "\SierraDocs\User.dat", False)
            ' The line layout is the key, then the short date padded to 10 characters, then the
            ' name. Verifica_Usr reads the key from characters 1-4, the date from 5-14 and the
            ' name from 15 on, so this only round-trips when the key is four characters long.
            strLinea = modClaveUsuario & Now.ToShortDateString.PadRight(10) & modNombreUsuarioAcceso
            objStreamWriter.WriteLine(strLinea)
            objStreamWriter.Close()
        Catch ex As Exception
            ' Closing here keeps a failed write from leaving the file open.
            If objStreamWriter IsNot Nothing Then
                objStreamWriter.Close()
            End If
        End Try
    End Sub
    Private Sub Verifica_Usr()
        ' Starts at 0 so that any failure below leaves the user unverified.
        intUsr = 0
        Try
            strLinea = Mid(CurDir(), 1, 2) & "\SierraDocs\User.dat"

            objStreamReader = New StreamReader(strLinea)
            strLinea2 = objStreamReader.ReadLine()
            objStreamReader.Close()
            Try
                modClaveUsuarioAcceso = Mid(strLinea2, 1, 4)
            Catch ex As Exception
                modClaveUsuarioAcceso = ""
            End Try
            modClaveUsuario = modClaveUsuarioAcceso
            Try
                ' CDate parses with the current culture; text that can't be parsed falls back to
                ' yesterday, which the date check at the end then rejects.
                datFecUsr = CDate(Mid(strLinea2, 5, 10))
            Catch ex As Exception
                datFecUsr = Today.AddDays(-1)
            End Try
            Try
                ' With no length given, Mid takes the rest of the line as the name.
                modNombreUsuarioAcceso = Mid(strLinea2, 15)
            Catch ex As Exception
                modNombreUsuarioAcceso = ""
            End Try
            modNombreUsuario = modNombreUsuarioAcceso
            intUsr = 1
        Catch ex As Exception
            If objStreamReader IsNot Nothing Then
                objStreamReader.Close()
            End If
        End Try
        ' Even a successful read is rejected when the stored date is not today's, so the saved
        ' user only counts on the day it was written.
        If datFecUsr <> Now.Date Then
            intUsr = 0 : Exit Sub
        End If
    End Sub
#End Region
    Private Sub ACercaDeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ACercaDeToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor
        Dim fmracercade As New frmCom_AcercaDe
        fmracercade.ShowDialog()
        ' A form shown with ShowDialog is not disposed on close, so it is released here.
        fmracercade.Dispose()
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub PeríodoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PeríodoToolStripMenuItem1.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim fmraSolPeriodo As New frmCom_ManPeriodo
            fmraSolPeriodo.ShowDialog()
            lblNomMes.Text = modNomMes
            ' Left-pads the month to two digits, for example "3" becomes "03" and "12" gets no
            ' padding; a value longer than two characters makes StrDup's count negative, which
            ' throws and is reported below.
            modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim
            Call Nombre_Mes()
            Call Calcular_UltDia()
            ' The label is set again after Nombre_Mes and Calcular_UltDia have run, so it shows
            ' modNomMes as those calls left it.
            lblNomMes.Text = modNomMes
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Cursor.Current = Cursors.Default
    End Sub
    Private Sub CalculadoraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalculadoraToolStripMenuItem.Click
        ' The path is plain concatenation, so strPF and strDirUti must already contain any needed
        ' separators.
        strPathCalc = strPF & strDirUti & "Calc.exe"
        Try
            Process.Start(strPathCalc)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub ManualDeoperaciónToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManualDeoperaciónToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        modManualSis = "Man_Compras.pdf"
        modPathMan = "/SierraDocumentacion/Sierra/Manuales/Software/Operacion/"
        Try
            ' modManualSis and modPathMan are set just before this call; any error it throws is
            ' ignored and the cursor is still restored.
            claManUsu.Proc_ManualUsuario()
        Catch ex As Exception
        End Try

        Cursor.Current = Cursors.Default

    End Sub
    Private Sub ManualDeactualizacionesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ManualDeactualizacionesToolStripMenuItem.Click
        Cursor.Current = Cursors.WaitCursor

        modManualSis = "Act_Compras.pdf"
        modPathMan = "/SierraDocumentacion/Sierra/Actualizaciones/Operacion/"
        Try
            ' Same flow as the operations manual, but with the updates file and folder.
            claManUsu.Proc_ManualUsuario()
        Catch ex As Exception
        End Try

        Cursor.Current = Cursors.Default

    End Sub
End Class
