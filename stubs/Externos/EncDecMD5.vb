' Stand-in for EncDecMD5, the library that encrypts and decrypts the licence files. Its key is not
' had, so it refuses: no licence file can be read or written through it.
Public Class EncDecMD5
    Public Shared Function EncryptPassword(texto As String) As Object
        Throw New NotSupportedException("EncDecMD5: no hay llave de cifrado.")
    End Function

    Public Shared Function DecryptPassword(texto As String) As Object
        Throw New NotSupportedException("EncDecMD5: no hay llave de cifrado.")
    End Function
End Class
