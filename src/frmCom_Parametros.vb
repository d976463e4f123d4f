' Edits one flag stored in a parameter string. On load, the form reads the parameter row keyed by
' strClave into the shared modVecCom and shows that string's first character as a checkbox. Saving
' writes the checkbox back into that character, updates the row, logs the change and closes the
' form. Leer_Parametros has to run before any save, because Grabar_parametros changes modVecCom in
' place rather than rebuilding it. Each database step opens and disposes cnnBDOpe on its own, and
' PreparaStr quotes the values placed into the SQL text.
Imports Microsoft.VisualBasic
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient

Public Class frmCom_Parametros
    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo  'Instancia a clase
    Dim cnnBDOpe As New SqlConnection
    Dim dapOpe As New SqlDataAdapter
    Dim darOpe As SqlDataReader
    Dim cmdOpe As New SqlCommand
    Dim strPrm As String

    Dim cmdDatos As New SqlCommand
    Dim strDatos As String

    Dim intColor As Integer
    Dim strTip As String

    Dim strVecRep As String
    Dim strVecSup As String
    Dim strIva As String
    Dim decIva As Decimal
    Dim strCon As String
    Dim strDep As String
    Dim strDes As String
    Dim decUsoher As Decimal
    Dim decInd As Decimal

    ''' <summary>
    ''' Key of the single OpePrm row that is both read and updated.
    ''' </summary>
    Dim strClave As String = "0001"
    Dim bolExisteRegistro As Boolean
    Dim intI As Integer
    Dim intJ As Integer
    Dim strLbl As String

    Private Sub frmPru_Parametros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Para que cargue el logo
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo

        intColor = 0

        Leer_Parametros()
        Exhibe_parametros()
    End Sub
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick

        'Evento Click de los botones de la barra de herramientas
        Dim intTag As Integer = tbaPrincipal.Buttons.IndexOf(e.Button)
        ' The index is the button's position in the Buttons collection, so case 2 is its third
        ' entry.
        Select Case intTag
            Case 2   'Grabar parámetros
                ' Any exception, including one rethrown by Actualiza_datos, is discarded here and
                ' skips Registra_seguridad, yet the form still closes.
                Try
                    Grabar_parametros()

                    strTipo = "M"
                    strActividad = "Modificación parámetros "
                    Registra_seguridad()

                Catch exErr As Exception
                End Try
                Me.Close()
        End Select

    End Sub
    Private Sub Leer_Parametros()
        Try
            'Determina si existe ya registro con estos datos

            bolExisteRegistro = False

            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            ' With strClave "0001" the condition becomes OpePrm_Cve = '0001'.
            strPrm = "SELECT * FROM OpePrm WHERE OpePrm_Cve = " & PreparaStr(strClave)
            cmdOpe = New SqlCommand(strPrm, cnnBDOpe)
            dapOpe.SelectCommand() = New SqlCommand(strPrm, cnnBDOpe)
            darOpe = cmdOpe.ExecuteReader

            If darOpe.HasRows Then
                If darOpe.Read Then
                    Try
                        ' Reads the column at ordinal 26 of SELECT *. If that value is NULL or not
                        ' a string, GetString throws, and 250 zeros are used instead, which shows
                        ' the flag as unchecked. If no row is found, modVecCom keeps its previous
                        ' value.
                        modVecCom = darOpe.GetString(26)
                    Catch exErr As Exception
                        modVecCom = StrDup(250, "0")
                    End Try
                    bolExisteRegistro = True
                End If
            End If

        Catch exError As Exception
            MessageBox.Show(exError.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            dapOpe.Dispose()
            If darOpe IsNot Nothing Then
                darOpe.Close()
            End If
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    Private Sub Exhibe_parametros()
        ' Only the first character counts. Any value other than "1" leaves the box unchecked.
        If Mid(modVecCom, 1, 1) = "1" Then
            chkForCve.Checked = True
        Else
            chkForCve.Checked = False
        End If
    End Sub
    Private Sub Actualiza_datos()

        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch exError As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Rethrows so Grabar_parametros skips the redisplay and beep, and the toolbar handler
            ' skips logging.
            Throw
        Finally
            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    Private Sub Grabar_parametros()
        If chkForCve.Checked Then
            ' The Mid statement overwrites only the first character, so the other characters and
            ' the length of the string stay the same.
            Mid(modVecCom, 1, 1) = "1"
        Else
            Mid(modVecCom, 1, 1) = "0"
        End If
        Try
            strPrm = "UPDATE OpePrm SET OpePrm_VecCom = " & PreparaStr(modVecCom) & _
                     " WHERE OpePrm_Cve = " & PreparaStr(strClave)
            dapOpe.UpdateCommand() = New SqlCommand(strPrm, cnnBDOpe)
            ' Actualiza_datos runs whatever SQL strDatos holds. The UpdateCommand set above is not
            ' what gets executed.
            strDatos = strPrm
            Actualiza_datos()
            ' Redisplays from modVecCom, which already holds the new flag.
            Exhibe_parametros()
            Beep()
        Finally
            dapOpe.Dispose()
        End Try
    End Sub
    Private Function PreparaStr(ByVal strValor As String) As String

        ' A blank or all-space value becomes the unquoted literal NULL. Otherwise quotes are
        ' doubled and the value is trimmed and wrapped, so " ab'c " becomes 'ab''c'.
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If

    End Function

End Class
