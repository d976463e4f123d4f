' Makes sure the document folder tree exists, either on the current drive or on the SQL server's
' share, depending on the connection mode in modCnx. Each folder is checked and created
' independently, and any creation error is swallowed so the form keeps going. Modes other than the
' three handled leave the disk untouched, and strPath is left holding the last path built.
Imports System.IO

Partial Public Class frmCom_MenuPrincipal
    Inherits Form

    ''' <summary>
    ''' Builds each path into the shared strPath field and creates it if missing.
    ''' </summary>
    Private Sub Validar_CarpetaDocTrf()
        Select Case modCnx
            Case InstallCnx.Local, InstallCnx.SentinelaLocal
                ' Mid keeps the first two characters of the current directory, the drive and
                ' colon: "D:\Programas\App" gives "D:", so the root is "D:\SierraDocs".
                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs"
                If Not Directory.Exists(strPath) Then
                    Try
                        ' An empty Catch means a failure (no rights, read-only drive) leaves this
                        ' folder missing without notice, and the later folders are still
                        ' attempted.
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' Directory.CreateDirectory also builds any missing parents, so each child would
                ' still appear even if the step above had failed silently.
                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\DocTrf"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\DocTrf\Emisor"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\DocTrf\Receptor"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' Bak is nested under Receptor, so this depends on the Receptor step or on
                ' CreateDirectory building it.
                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\DocTrf\Receptor\Bak"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\Exp"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

                ' One folder per calendar year under Compras; Compras itself is created implicitly
                ' on the first run, and a new year folder appears on the first call in each new
                ' year.
                strPath = Mid(CurDir(), 1, 2) & "\SierraDocs\Compras\" & Today.Year.ToString
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception
                    End Try
                End If

            Case InstallCnx.Remoto
                ' A UNC path to the share named "c" on the server in modNomSvrSql. If the server
                ' is unreachable, Directory.Exists returns False and the failed create is
                ' swallowed.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception

                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\DocTrf"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception

                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\DocTrf\Emisor"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception

                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\DocTrf\Receptor"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception

                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\DocTrf\Receptor\Bak"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception

                    End Try
                End If

                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\Exp"
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception

                    End Try
                End If

                ' Same yearly folder on the server; after the call strPath holds this value.
                strPath = "\\" & modNomSvrSql & "\c\SierraDocs\Compras\" & Today.Year.ToString
                If Not Directory.Exists(strPath) Then
                    Try
                        Directory.CreateDirectory(strPath)
                    Catch ex As Exception

                    End Try
                End If

        End Select
    End Sub

End Class
