Imports System.Net
Imports System.Net.Sockets

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Arranca el sustituto de SQL Server (stubs/SqlServer) en un puerto libre con una carpeta de datos nueva
''' y deja en Module1 la conexión que arman Define_conexion y la carga del menú detrás de la licencia.
''' Reiniciar lo vuelve a arrancar con otra carpeta vacía: cada base nace de su script de src/BD al
''' abrirla, sin tocar archivos de una base que un servidor tenga abierta.
''' </summary>
Public Module Servidor

    Public ReadOnly Raiz As String = BuscarRaiz()
    Public Puerto As Integer
    Private proceso As Process
    Private datos As String

    Private Function BuscarRaiz() As String
        Dim dir = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not Directory.Exists(Path.Combine(dir.FullName, "stubs", "SqlServer"))
            dir = dir.Parent
        End While
        Return dir.FullName
    End Function

    Private Sub Iniciar()
        If proceso IsNot Nothing Then
            If Not proceso.HasExited Then proceso.Kill()
            proceso.WaitForExit()
            Directory.Delete(datos, True)
        End If
        Dim libre As New TcpListener(IPAddress.Loopback, 0)
        libre.Start() : Puerto = CType(libre.LocalEndpoint, IPEndPoint).Port : libre.Stop()
        datos = Path.Combine(Path.GetTempPath(), "alvilio-" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(datos)
        Dim dll = Directory.GetFiles(Path.Combine(Raiz, "stubs", "SqlServer", "bin"), "SqlServer.dll", SearchOption.AllDirectories).
            OrderByDescending(Function(f) File.GetLastWriteTime(f)).First()
        Dim inicio As New ProcessStartInfo("dotnet", """" & dll & """ " & Puerto & " """ & datos & """ """ & Path.Combine(Raiz, "src", "BD") & """ " & Process.GetCurrentProcess.Id) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        proceso = Process.Start(inicio)
        Dim errores As New Text.StringBuilder
        AddHandler proceso.ErrorDataReceived, Sub(s, e) errores.AppendLine(e.Data)
        proceso.BeginErrorReadLine()
        Dim linea As String
        Do
            linea = proceso.StandardOutput.ReadLine()
            If linea Is Nothing Then Throw New InvalidOperationException("El sustituto de SQL Server no arrancó: " & errores.ToString)
        Loop Until linea.StartsWith("listening")
    End Sub

    Public Function Cadena(bd As String) As String
        Return "Data Source=" & modSvrSql & ";User ID=sa;Password=" & modPswSql & ";Initial Catalog=" & bd & ";POOLING=FALSE"
    End Function

    ''' <summary>Las cadenas de conexión y el usuario, como quedan después del acceso y el año 2024.</summary>
    Public Sub Conectar()
        Dialogos.Vigilar()
        If proceso Is Nothing Then Iniciar()
        modSvrSql = "127.0.0.1," & Puerto : modPswSql = "prueba"
        modClaveLicencia = "000999" : modAno = "2024" : modMesOpe = "01"
        modClaveUsuarioAcceso = "0001" : modNombreUsuarioAcceso = "PRUEBA"
        modClaveUsuario = modClaveUsuarioAcceso : modNombreUsuario = modNombreUsuarioAcceso
        modstrBDSEG = "BDSeg" : modstrCnnBDSEG = Cadena(modstrBDSEG)
        modstrBDOpe = "BDOpe" : modstrcnnBDOpe = Cadena(modstrBDOpe)
        modstrBDPdv = "BDPdv" : modstrcnnBDPdv = Cadena(modstrBDPdv)
        modstrBDDot = "BDDot" : modstrcnnBDDot = Cadena(modstrBDDot)
        modstrBDCnt = "BDCnt_000999_2024" : modstrcnnBDCnt = Cadena(modstrBDCnt)
        modstrBDCxp = "BDCxp_000999_2024" : modstrcnnBDCxp = Cadena(modstrBDCxp)
    End Sub

    ''' <summary>Bases nuevas, como las crean los scripts, y la conexión de Conectar.</summary>
    Public Sub Reiniciar()
        Iniciar()
        Conectar()
    End Sub

    Public Function Ejecutar(bd As String, sql As String, ParamArray valores() As Object) As Integer
        Using cnn As New SqlConnection(Cadena(bd)), cmd As New SqlCommand(sql, cnn)
            For i = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            cnn.Open()
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function Leer(bd As String, sql As String, ParamArray valores() As Object) As DataTable
        Using cnn As New SqlConnection(Cadena(bd)), cmd As New SqlCommand(sql, cnn)
            For i = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            Dim tabla As New DataTable
            Using dap As New SqlDataAdapter(cmd)
                dap.Fill(tabla)
            End Using
            Return tabla
        End Using
    End Function

End Module

''' <summary>Llama por reflexión a un método privado de una forma, como lo haría su propio código.</summary>
Public Module Privado
    Public Function Llamar(objeto As Object, metodo As String, ParamArray args() As Object) As Object
        Return objeto.GetType.GetMethod(metodo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(objeto, args)
    End Function

    ''' <summary>Da valor a un campo privado de una forma, como lo haría su propio código.</summary>
    Public Sub Asignar(objeto As Object, campo As String, valor As Object)
        objeto.GetType.GetField(campo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(objeto, valor)
    End Sub
End Module
