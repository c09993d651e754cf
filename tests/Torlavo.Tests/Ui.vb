Imports System.Reflection
Imports System.Threading

''' <summary>
''' Runs the program's forms on one UI thread, as the program does, and answers its message boxes:
''' each box shown is recorded in Mensajes and closed with the next queued answer (OK when none).
''' Each end of the message loop (Application.Exit) is counted in Salidas.
''' </summary>
Public NotInheritable Class Ui
    Private Shared hilo As Thread
    Private Shared marshal As Control
    Private Shared ReadOnly listo As New ManualResetEvent(False)
    Private Shared ReadOnly respuestas As New Queue(Of DialogResult)
    Public Shared ReadOnly Mensajes As New List(Of String)
    Public Shared Salidas As Integer

    Private Shared Sub Bucle()
        ' As Inicio sets it on the program's only UI thread.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        ' An exception that escapes a handler is recorded instead of opening Mono's modal error dialog.
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
        AddHandler Application.ThreadException, Sub(s, e) Mensajes.Add("Excepcion|" & e.Exception.ToString())
        marshal = New Control()
        marshal.CreateControl()
        Dim reloj As New Windows.Forms.Timer With {.Interval = 100}
        AddHandler reloj.Tick, AddressOf Responder
        reloj.Start()
        listo.Set()
        Do
            ' Mono leaves a plain context after an exit, which would run the BackgroundWorkers' events
            ' on pool threads.
            SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
            Application.Run()
            Salidas += 1
        Loop
    End Sub

    Private Shared Sub Responder(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Dim textos = f.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic) _
                    .Where(Function(c) c.FieldType Is GetType(String)).Select(Function(c) CStr(c.GetValue(f)))
                Mensajes.Add(f.Text & "|" & String.Join("|", textos))
                f.DialogResult = If(respuestas.Count > 0, respuestas.Dequeue(), DialogResult.OK)
            End If
        Next
    End Sub

    ''' <summary>Queues the answers for the next message boxes, in order, and forgets older messages.</summary>
    Public Shared Sub Responder(ParamArray cuales As DialogResult())
        Hacer(Sub()
                  respuestas.Clear()
                  Mensajes.Clear()
                  For Each r In cuales
                      respuestas.Enqueue(r)
                  Next
              End Sub)
    End Sub

    ''' <summary>Runs the action on the UI thread and waits for it, message boxes answered.</summary>
    Public Shared Sub Hacer(accion As Action)
        If hilo Is Nothing Then
            hilo = New Thread(AddressOf Bucle) With {.IsBackground = True}
            hilo.SetApartmentState(ApartmentState.STA)
            hilo.Start()
            listo.WaitOne()
        End If
        Dim fallo As Exception = Nothing
        Dim hecho As New ManualResetEvent(False)
        marshal.BeginInvoke(New MethodInvoker(Sub()
                                                  Try
                                                      accion()
                                                  Catch ex As Exception
                                                      fallo = ex
                                                  End Try
                                                  hecho.Set()
                                              End Sub))
        If Not hecho.WaitOne(60000) Then Throw New TimeoutException("La interfaz no respondio; mensajes: " & String.Join(" // ", Mensajes.ToArray()))
        If fallo IsNot Nothing Then Throw New Exception("Fallo en la interfaz: " & fallo.Message, fallo)
    End Sub

    Public Shared Function Leer(Of T)(valor As Func(Of T)) As T
        Dim resultado As T
        Hacer(Sub() resultado = valor())
        Return resultado
    End Function

    ''' <summary>Waits until the condition, read on the UI thread, holds, or fails with the messages seen.</summary>
    Public Shared Function Esperar(condicion As Func(Of Boolean), Optional segundos As Integer = 20) As Boolean
        Dim limite = DateTime.Now.AddSeconds(segundos)
        Do
            If Leer(condicion) Then Return True
            Thread.Sleep(100)
        Loop While DateTime.Now < limite
        Throw New TimeoutException("No se cumplio la espera; mensajes: " & String.Join(" // ", Mensajes.ToArray()))
    End Function

    ''' <summary>Clicks a link label as a user does.</summary>
    Public Shared Sub Pulsar(enlace As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(enlace, {New LinkLabelLinkClickedEventArgs(enlace.Links(0))})
    End Sub

    ''' <summary>
    ''' Whether a form of that name is shown. Unlike a default instance, it makes no form, so it can be
    ''' asked while a worker of the program reads the forms from its own thread.
    ''' </summary>
    Public Shared Function Abierta(nombre As String) As Boolean
        Return Application.OpenForms.Cast(Of Form).Any(Function(f) f.Name = nombre AndAlso f.Visible)
    End Function

    Public Shared Function Mensaje(parte As String) As Boolean
        Return Leer(Function() Mensajes.Any(Function(m) m.Contains(parte)))
    End Function
End Class
