Option Strict Off
Option Explicit On

Imports System
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic

''' <summary>
''' Shows modImagen stretched to fill picImg, with modstrImagen in the caption.
''' </summary>
Public Class frmCom_MaxImg    '---Para ampliar la imagen del producto

    Private Sub frmPru_MaxImg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Caption
        Me.Text = "Sistema de Compras - " & modstrImagen

        '---Desplegar la imagen
        Try
            ' If the assignment throws, the box stays empty rather than stopping the form from
            ' loading.
            picImg.Image = modImagen
        Catch ex As Exception
            picImg.Image = Nothing
        End Try

        '---Ajustar el formato de acuerdo al tamano de la pantalla
        Dim mResizeForm As New claseResizeForm()
        mResizeForm.ResizeForm(Me, mWidht, mHeight)


        Call CenterToScreen()

        'Exhibir un logo en las ventanas
        Dim cls As New claseLogoSierra()
        cls.clase_ExhibeLogo()
        '------------------------

        Try
            ' An icon failure is ignored so the form still opens.
            Me.Icon = cls.clase_icon
        Catch ex As Exception
        End Try
    End Sub

End Class
