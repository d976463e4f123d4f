' Lets the user edit a license key and SQL Server instance, kept as one "license/instance" line in
' a text file, then builds the shared connection string for the operations database. On load the
' line is read into the two text boxes. On continue the file is rewritten, and the connection
' string uses the module-level license and server when both boxes are blank.
Imports System.Data.SqlClient


Public Class frmCom_Instancia


    Dim strLInea As String
    Dim strTxt, strLic, strInst, strBdOpe, strSvrSql As String

    Private Sub frmCom_Instancia_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The drive letter comes from the current directory, so "C:\Work" gives
        ' "C:\SierraDocs\InstImport.txt".
        strTxt = Mid(CurDir(), 1, 2) & "\SierraDocs\InstImport.txt"
        Leer_Instancia()
        txtLic.Text = strLic
        txtInst.Text = strInst

        Dim cmpResizeForm As New claseResizeForm
        cmpResizeForm.ResizeForm(Me, mWidht, mHeight)
        CenterToScreen()
        Dim cmpLogoS As New claseLogoSierra
        cmpLogoS.clase_ExhibeLogo()

        ' Failures to load the logo or icon are ignored, so the form still opens.
        Try
            PicLogo.Image = cmpLogoS.clase_picLogo1c
        Catch ex As Exception
            Exit Try
        End Try

        Try
            Me.Icon = cmpLogoS.clase_icon
        Catch ex As Exception
            Exit Try
        End Try
    End Sub


    Private Sub btnCont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCont.Click
        FileOpen(1, strTxt, OpenMode.Output)
        Try
            strLic = txtLic.Text.Trim
        Catch ex As Exception
            strLic = ""
        End Try
        Try
            strInst = txtInst.Text.Trim
        Catch ex As Exception
            Exit Try
        End Try

        strLInea = strLic & "/" & strInst
        ' With only one box filled the line is still written, so license "" with instance "SRV1"
        ' gives "/SRV1" and a catalog name of "BDOpe__" plus the year.
        If strLic = "" And strInst = "" Then
            strLInea = ""
        End If

        Try
            Print(1, strLInea)
        Catch ex As Exception
            Exit Try
        End Try

        FileClose(1)

        If strLInea = "" Then
            strBdOpe = "BDOpe_" & modClaveLicencia & "_" & modAno
            modstrcnnBDOpe2 = "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBdOpe & ";POOLING=FALSE"
        Else
            strBdOpe = "BDOpe_" & strLic & "_" & modAno
            strSvrSql = strInst
            modstrcnnBDOpe2 = "Data Source=" & strSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & strBdOpe & ";POOLING=FALSE"
        End If
        Me.Close()
    End Sub

    Private Sub Leer_Instancia()
        strLInea = ""
        Try
            FileOpen(1, strTxt, OpenMode.Input)
        Catch ex As Exception
            Exit Try
        End Try
        Try
            strLInea = LineInput(1).Trim
        Catch ex As Exception
            strLInea = ""
        End Try
        Dim strloginDemo() As String
        ' "ABC/SRV1" splits into license "ABC" and instance "SRV1". With no slash, index 1 is
        ' missing and the Catch below blanks the instance.
        strloginDemo = Split(strLInea, "/")
        Try
            strLic = strloginDemo(0).Trim
        Catch ex As Exception
            strLic = ""
        End Try
        Try
            strInst = strloginDemo(1).Trim
        Catch ex As Exception
            strInst = ""
        End Try

        FileClose(1)
    End Sub
End Class
