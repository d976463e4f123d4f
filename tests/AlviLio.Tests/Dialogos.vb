Imports System.Reflection

''' <summary>
''' Cierra los diálogos modales (MessageBox y formas abiertas con ShowDialog) que aparecen mientras
''' corre una acción de prueba, para que ninguna prueba espere a un usuario. Guarda el texto de
''' cada mensaje; a cada forma modal se le puede dar un manejador que la llene antes de cerrarla.
''' </summary>
Public Class Dialogos

    Public ReadOnly Mensajes As New List(Of String)
    Private ReadOnly manejadores As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly atendidas As New HashSet(Of Form)
    ''' <summary>Respuesta que se da a un MessageBox (Yes para las preguntas de confirmación).</summary>
    Public Respuesta As DialogResult = DialogResult.Yes

    Public Function Al(Of T As Form)(manejador As Action(Of T)) As Dialogos
        manejadores(GetType(T)) = Sub(f) manejador(CType(f, T))
        Return Me
    End Function

    Public Sub Ejecutar(accion As Action)
        Threading.Interlocked.Increment(enCurso)
        Try
            Using reloj As New Timer With {.Interval = 30}
                AddHandler reloj.Tick, Sub() Atender()
                reloj.Start()
                accion()
            End Using
        Finally
            Threading.Interlocked.Decrement(enCurso)
        End Try
    End Sub

    Private Shared enCurso As Integer
    Private Shared guardia As Threading.Timer
    Private Shared ReadOnly vistas As New HashSet(Of Form)

    ''' <summary>
    ''' Red de seguridad para lo que corre fuera de Ejecutar: un diálogo modal que sigue abierto en dos
    ''' revisiones seguidas (un error que la prueba no esperaba) se cierra desde su propio hilo, para que
    ''' la prueba siga y falle en vez de esperar a un usuario.
    ''' </summary>
    Public Shared Sub Vigilar()
        If guardia Is Nothing Then guardia = New Threading.Timer(AddressOf Revisar, Nothing, 3000, 3000)
    End Sub

    Private Shared Sub Revisar(estado As Object)
        Try
            Dim abiertas = If(enCurso > 0, New List(Of Form), Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal AndAlso x.Visible).ToList)
            For Each f In abiertas.Where(Function(x) vistas.Contains(x))
                f.BeginInvoke(New MethodInvoker(Sub() If f.GetType.Name = "MessageBoxForm" Then f.DialogResult = DialogResult.Cancel Else f.Close()))
            Next
            vistas.Clear() : vistas.UnionWith(abiertas)
        Catch ex As InvalidOperationException
            ' La lista de formas cambió mientras se leía: se revisa en la siguiente vuelta.
        End Try
    End Sub

    Private Sub Atender()
        ' El diálogo de más adentro es la última forma modal visible; se le insiste en cada tic hasta que cierra.
        Dim f = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
        If f Is Nothing Then Return
        Dim nueva = atendidas.Add(f)
        If f.GetType.Name = "MessageBoxForm" Then
            Dim campo = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If nueva Then Mensajes.Add(f.Text & ": " & If(campo Is Nothing, "", CStr(campo.GetValue(f))))
            f.DialogResult = Respuesta
        ElseIf nueva AndAlso manejadores.ContainsKey(f.GetType) Then
            ' Con su propio reloj: el de Mono no da otro tic mientras corre este, y el manejador puede abrir otro diálogo.
            Ejecutar(Sub() manejadores(f.GetType)(f))
            If f.Visible Then f.Close()
        Else
            If nueva Then Mensajes.Add(f.GetType.Name)
            f.Close()
        End If
    End Sub

End Class
