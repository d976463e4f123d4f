' Menu form routines that load security data from the SEG database into module-level variables,
' run update statements against either the SEG or the Ope database, and derive month names and
' month lengths. Each database routine opens a shared connection object, stores its command and
' reader in shared fields, and closes them in its Finally block, so one routine must finish before
' the next starts. Query values travel either as parameters through ValorParametro or as quoted
' literals from PreparaStr. Results reach the rest of the program through the mod-prefixed
' variables.
Partial Public Class frmCom_MenuPrincipal

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the year vector for the key in strClaveAnos from SegAnos and copies it to
    ''' modVectorAnos. A missing row or a failed read shows a message box and leaves both variables
    ''' unchanged.
    ''' </summary>
    Private Sub Leer_VectorAnos()
        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG
            cnnBDSEG.Open()
            strAnos = "SELECT * FROM SegAnos WHERE SegAnos_Clave = @Clave"

            cmdDatos = New SqlClient.SqlCommand(strAnos, cnnBDSEG)
            ' A blank key becomes DBNull, and "= NULL" matches no row, so it ends in the "No
            ' existe" message.
            cmdDatos.Parameters.AddWithValue("@Clave", ValorParametro(strClaveAnos.ToString))
            darTemp = cmdDatos.ExecuteReader

            If darTemp.HasRows Then

                If darTemp.Read Then

                    ' Column index 1 is the second column of the row, read as a string.
                    strVectorAnos = darTemp.GetString(1)
                    modVectorAnos = strVectorAnos

                Else

                    MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            Else

                MessageBox.Show("No existe: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If

        Catch ex As Exception

            MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            ' Runs even after a failure, so the connection is never left open for the next
            ' routine.
            cmdDatos.Dispose()
            If darTemp IsNot Nothing Then darTemp.Close()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Runs the statement the caller has already placed in strDatos against the SEG database.
    ''' Failures are shown to the user rather than raised.
    ''' </summary>
    Private Sub Actualiza_datos()

        Try
            cnnBDSEG.ConnectionString = modstrCnnBDSEG
            cnnBDSEG.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDSEG)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception

            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            cmdDatos.Dispose()

            cnnBDSEG.Close()
            cmdDatos.Dispose()

        End Try
    End Sub

    ''' <summary>
    ''' Same as Actualiza_datos, but runs strDatos on the Ope connection.
    ''' </summary>
    Private Sub Actualiza_datosOpe()

        Try

            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlClient.SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()

        Catch ex As Exception

            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cmdDatos.Dispose()

        End Try
    End Sub

    ' esta funcion se encarga de poner condiciones dentro de los strReader

    Private Function PreparaStr(ByVal strValor As String) As String

        ' A blank value becomes the unquoted SQL literal NULL.
        If strValor.Trim = "" Then

            PreparaStr = "NULL"
            Exit Function

        End If

        ' Doubling single quotes keeps the text inside one literal: "ab'c " gives 'ab''c'.
        strValor = Replace(strValor, "'", "''")

        PreparaStr = "'" & strValor.Trim & "'"

    End Function

    ''' <summary>
    ''' Builds a parameter value: blank text gives DBNull.Value, so SQL NULL is sent; other text is
    ''' trimmed.
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object

        If strValor.Trim = "" Then

            ValorParametro = DBNull.Value
            Exit Function

        End If

        ValorParametro = strValor.Trim

    End Function

    ' Esta subruituna carga los valores de los paths para leer imagenes
    Private Sub Carga_ParametrosImagenes()

        ' modPathImag must be set before this runs, because each path joins it to a fixed file
        ' name with a backslash.
        modLogoChico = modPathImag & "\" & "Sierra1x.png"
        modLogoGrande = modPathImag & "\" & "Sierra1.png"
        modLogoSolo = modPathImag & "\" & "Sierra6.jpg"
        modLogoSierra = modPathImag & "\" & "Sierra4.jpg"
        modSierraNet = modPathImag & "\" & "SierraNet.png"

    End Sub

    ''' <summary>
    ''' Sets bolExisteLicPc when mLicPc matches one of entries 1 to 10 of modLicMacAdr.
    ''' </summary>
    Private Sub Leer_mLicPc()

        bolExisteLicPc = False

        ' When modCnx is 1 the comparison is skipped and the flag is set directly.
        If modCnx = 1 Then
            bolExisteLicPc = True
            Exit Sub
        End If

        claLicMacAdr.Licencia_MacAdr()

        For intI = 1 To 10

            If modLicMacAdr(intI) = mLicPc Then
                bolExisteLicPc = True
                Exit Sub
            End If
        Next

        ' This is a string comparison, so only a version string sorting at or after "6" triggers
        ' the second fill and scan of modLicMacAdr.
        If strVerSO >= "6" Then
            claLicMacAdrVista.Licencia_MacAdrVista()

            For intI = 1 To 10

                If modLicMacAdr(intI) = mLicPc Then
                    bolExisteLicPc = True
                    Exit Sub
                End If
            Next


        End If

    End Sub

    ''' <summary>
    ''' Reads the option vector for strUsuarioSistema from SegOpciones. intOpc gets the sum of its
    ''' first intMaxOpc digits; "1021" with intMaxOpc 4 gives 4.
    ''' </summary>
    Private Sub Leer_Opciones()

        Try

            cnnBDSEG.ConnectionString = modstrCnnBDSEG
            cnnBDSEG.Open()
            strOpciones = "SELECT * FROM SegOpciones WHERE SegOpciones_ClaveUsuarioSistema = @Clave"

            cmdDatos = New SqlClient.SqlCommand(strOpciones, cnnBDSEG)
            cmdDatos.Parameters.AddWithValue("@Clave", ValorParametro(strUsuarioSistema.ToString))
            darTemp = cmdDatos.ExecuteReader

            If darTemp.HasRows Then

                If darTemp.Read Then

                    strNombre = darTemp.GetString(1).Trim
                    strVectorOpciones = darTemp.GetString(2)

                    intOpc = 0
                    ' Mid past the end of the string returns empty text, and Val of that is 0, so
                    ' a short vector adds nothing.
                    For intI = 1 To intMaxOpc
                        intOpc += Val(Mid(strVectorOpciones, intI, 1))
                    Next intI

                Else

                    MessageBox.Show("Error al leer registro: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End If

            Else

                intOpc = 0

            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally

            cmdDatos.Dispose()
            If darTemp IsNot Nothing Then darTemp.Close()
            cnnBDSEG.Close()
            cnnBDSEG.Dispose()

        End Try

        ' An empty strNombre counts as no user record, and the vector defaults to 100 zeros. A
        ' record with an empty vector gets the same default.
        If strNombre = "" Then

            bolExisteRegistro = False
            strVectorOpciones = StrDup(100, "0")

        Else

            bolExisteRegistro = True

            If strVectorOpciones = "" Then

                strVectorOpciones = StrDup(100, "0")

            End If

        End If

        modOpciones = strVectorOpciones

    End Sub

    ''' <summary>
    ''' Maps Val(modMesOpe) from 1 to 12 to a Spanish month name. Any other value leaves modNomMes
    ''' unchanged.
    ''' </summary>
    Private Sub Nombre_Mes()

        Select Case Val(modMesOpe)

            Case 1
                modNomMes = "Enero"
            Case 2
                modNomMes = "Febrero"
            Case 3
                modNomMes = "Marzo"
            Case 4
                modNomMes = "Abril"
            Case 5
                modNomMes = "Mayo"
            Case 6
                modNomMes = "Junio"
            Case 7
                modNomMes = "Julio"
            Case 8
                modNomMes = "Agosto"
            Case 9
                modNomMes = "Septiembre"
            Case 10
                modNomMes = "Octubre"
            Case 11
                modNomMes = "Noviembre"
            Case 12
                modNomMes = "Diciembre"

        End Select

    End Sub

    ''' <summary>
    ''' Sets modDia to the last day of month modMesOpe in year modAno. A month outside 1 to 12
    ''' leaves modDia unchanged.
    ''' </summary>
    Private Sub Calcular_UltDia()

        Select Case Val(modMesOpe)

            Case 1, 3, 5, 7, 8, 10, 12
                modDia = 31
            Case 4, 6, 9, 11
                modDia = 30
            Case 2
                ' For 2024, 2024 minus 1900 is 124, which divides by 4 with no remainder, so
                ' February gets 29 days.
                If ((Val(modAno) - 1900) Mod 4) = 0 Then
                    modDia = 29
                Else
                    modDia = 28
                End If

        End Select

    End Sub

End Class
