''' <summary>
''' Lee de la licencia (modPathLics\SS&lt;licencia&gt;.key, cifrada con EncDecMD5) el servidor SQL, su
''' clave y el tipo de acceso. Si la licencia no se puede leer, modSvrSql queda vacío y el menú
''' principal rechaza el acceso.
''' </summary>
Public Class claseLicenciamiento

    Public Sub Leer_servidor()
        modSvrSql = ""
        mErrorLeerSvr = False
        Try
            Dim strLinea As String = File.ReadAllLines(modPathLics & "\SS" & modClaveLicencia & ".key")(1)
            strLinea = EncDecMD5.DecryptPassword(strLinea).ToString
            modSvrSql = Mid(strLinea, 1, 50).Trim
            modPswSql = Mid(strLinea, 51, 20).Trim
            modAccBD = Mid(strLinea, 71, 6).Trim
            modNomSvrSql = Mid(strLinea, 77, 50).Trim
        Catch ex As Exception
            modSvrSql = ""
            mErrorLeerSvr = True
        End Try
    End Sub

End Class

''' <summary>
''' Llena modLicMacAdr(1..10) con las direcciones físicas de los adaptadores de red de esta PC, que
''' el menú compara con la licencia de la PC (mLicPc).
''' </summary>
Public Class claseMacAdr

    Public Sub Licencia_MacAdr()
        Dim intI As Integer = 0
        Array.Clear(modLicMacAdr, 0, modLicMacAdr.Length)
        For Each nic In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            Dim strMac As String = nic.GetPhysicalAddress.ToString
            If strMac <> "" AndAlso intI < 10 Then
                intI += 1
                modLicMacAdr(intI) = strMac
            End If
        Next
    End Sub

End Class

''' <summary>
''' La misma lectura de adaptadores para Windows Vista y posteriores.
''' </summary>
Public Class claseMacAdrVista
    Inherits claseMacAdr

    Public Sub Licencia_MacAdrVista()
        Licencia_MacAdr()
    End Sub

End Class

' Clases de licenciamiento que el menú principal declara y aún no usa.
Public Class claseLeerSSkey
End Class

Public Class claseLeerLicMacAdr
End Class

Public Class claseLicsServidor
End Class

Public Class claseInstalaLicencia
End Class

Public Class claseVersionAutorizada
End Class

Public Class claseValidaUtiKeyDoc
End Class

Public Class claseValidarFormatoFecha
End Class
