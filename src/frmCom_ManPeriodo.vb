' Shows and changes the operating month kept in the OpePrm row whose key is strClave. On load,
' Leer_Parametros reads the stored period, pads it to two digits and shows it in cmbMes and
' nupMes, setting bolExisteRegistro when the row exists. Saving runs Grabar_parametros, which
' needs that flag and a selected month, then Calcular_UltDia, then Registra_seguridad, and closes
' the form. The month travels through module-level modMesOpe, modNomMes and modDia, which
' cmbMes_SelectedIndexChanged keeps in step with the combo.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Management
Imports Microsoft.VisualBasic



Public Class frmCom_ManPeriodo

    Private claExhibeLogo As New claseExhibeLogo

    'Variables para conexion - Produccion
    Private cnnBDOpe As New SqlConnection()
    Private dapOpe As New SqlDataAdapter()
    Private darOpe As SqlDataReader
    Private cmdOpe As New SqlCommand()
    Private strPrm As String

    Private cmdDatos As New SqlCommand
    Private darDatos As SqlDataReader
    Private strDatos As String

    Private strMes(12) As String
    Private strClave As String = "0001"
    Private bolExisteRegistro As Boolean

    '---Para cargar los datos principales
    Private Sub Leer_Parametros()
        ' Stays False when no row matches the key or the query fails.
        bolExisteRegistro = False
        Try
            ' The shared connection is closed and disposed at the end of each call, so every use
            ' sets its string and opens it again.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strPrm = "SELECT * FROM OpePrm WHERE OpePrm_Cve = @Cve"
            cmdOpe = New SqlCommand(strPrm, cnnBDOpe)
            cmdOpe.Parameters.AddWithValue("@Cve", strClave.Trim)

            dapOpe.SelectCommand = New SqlCommand(strPrm, cnnBDOpe)
            dapOpe.SelectCommand.Parameters.AddWithValue("@Cve", strClave.Trim)
            darOpe = cmdOpe.ExecuteReader

            If darOpe.HasRows = True Then
                If darOpe.Read() Then
                    bolExisteRegistro = True
                    Try
                        ' Column 7 holds the period: a stored "9" becomes "09", giving combo index
                        ' 8 and nupMes 9. Setting the index raises cmbMes_SelectedIndexChanged,
                        ' which rewrites modMesOpe from lblNum.
                        modMesOpe = darOpe.GetString(7) 'Per
                        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim
                        cmbMes.SelectedIndex = Val(modMesOpe) - 1
                        nupMes.Value = Val(modMesOpe)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdOpe.Dispose()
            dapOpe.Dispose()
            ' The reader is Nothing when the open or the query fails before ExecuteReader returns.
            If darOpe IsNot Nothing Then
                darOpe.Close()
            End If
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    '-----------------------------

    '--- Actualiza la fuente de datos ----
    Private Sub Actualiza_datos(ByVal ParamArray prmDatos() As SqlParameter)
        ' Runs strDatos, so callers must set it first. Errors are shown here and rethrown, so
        ' the caller skips Beep and the audit entry.
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.Parameters.AddRange(prmDatos)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        Finally
            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub
    '----------------------------------

    Private Sub Grabar_parametros()
        '---Grabar la informacion del formato
        Try
            ' Throwing makes GuardarToolStripButton_Click skip the day calculation, the audit
            ' entry and closing, which leaves the form open.
            If Not bolExisteRegistro OrElse cmbMes.SelectedIndex < 0 Then
                MessageBox.Show("No hay período válido para grabar", "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Throw New InvalidOperationException("No hay período válido para grabar")
            End If
            strPrm = "UPDATE OpePrm SET OpePrm_Per = @Per WHERE OpePrm_Cve = @Cve"
            dapOpe.UpdateCommand = New SqlCommand(strPrm, cnnBDOpe)

            strDatos = strPrm
            ' The month is written unpadded: index 8 stores "9", which Leer_Parametros pads back
            ' to "09".
            Actualiza_datos(New SqlParameter("@Per", CStr(cmbMes.SelectedIndex + 1)), New SqlParameter("@Cve", strClave.Trim))
            Beep()

        Finally
            dapOpe.Dispose()
        End Try
    End Sub

    Private Function PreparaStr(ByVal strValor As String) As String
        ' Blank or whitespace input yields the unquoted literal NULL. Otherwise quotes are doubled
        ' and the trimmed text is wrapped, so "it's " gives 'it''s'.
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
            Exit Function
        End If
        strValor = Replace(strValor, "'", "''")
        PreparaStr = "'" & strValor.Trim & "'"
    End Function


    Private Sub frmCom_ManPeriodo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Leer_Parametros()


        Dim mResizeForm As New claseResizeForm()
        mResizeForm.ResizeForm(Me, mWidht, mHeight)


        Call CenterToScreen()

        'Exhibir un logo en las ventanas
        Dim cls As New claseLogoSierra()
        cls.clase_ExhibeLogo()
        '------------------------

        Try
            ' Missing logo or icon resources are ignored, so the form still opens.
            Me.PicLogo.Image = cls.clase_picLogo1c
        Catch ex As Exception
        End Try

        Try
            Me.Icon = cls.clase_icon
        Catch ex As Exception
        End Try
    End Sub

    Private Sub nupMes_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nupMes.ValueChanged
        Me.lblNum.Text = Me.nupMes.Value.ToString
    End Sub

    Private Sub Calcular_UltDia()
        'Para validar el paramertro 12570.
        Select Case Val(modMesOpe)
            Case 1, 3, 5, 7, 8, 10, 12
                modDia = CStr(31)
            Case 4, 6, 9, 11
                modDia = CStr(30)
            Case 2
                ' February has 29 days when modAno minus 1900 is a multiple of four.
                If (Val(modAno) - 1900) Mod 4 = 0 Then
                    modDia = CStr(29)
                Else
                    modDia = CStr(28)
                End If
        End Select
    End Sub

    Private Sub GuardarToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GuardarToolStripButton.Click
        ' Errors are swallowed here because Grabar_parametros and Actualiza_datos have already
        ' shown a message.
        Try
            Grabar_parametros()
            Calcular_UltDia()
            strTipo = "M"
            strActividad = "Modificación: a período " & modMesOpe
            Registra_seguridad()
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub cmbMes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMes.SelectedIndexChanged
        ' Option Strict Off lets the number become text. With no selection the index is -1 and the
        ' label shows 0.
        Me.lblNum.Text = (cmbMes.SelectedIndex + 1)

        modNomMes = cmbMes.SelectedItem
        ' Keeps modMesOpe as the two-digit month from the label, so index 0 gives "01".
        modMesOpe = Me.lblNum.Text
        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim

    End Sub
End Class
