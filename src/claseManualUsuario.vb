''' <summary>
''' Abre el manual (modManualSis) de la carpeta modPathMan del servidor de documentación (mstrUrl).
''' </summary>
Public Class claseManualUsuario

    Public Sub Proc_ManualUsuario()
        Process.Start(mstrUrl & modPathMan & modManualSis)
    End Sub

End Class
