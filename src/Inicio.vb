''' <summary>
''' Sets the thread's UI and formatting cultures to Spanish, centres itself, and after a single
''' 3-second timer tick stops the timer, shows Login and hides itself.
''' </summary>
Public Class Inicio

    Private Sub Inicio_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("es")
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")

        Me.CenterToScreen()

        Me.Timer1.Interval = 3000
        Me.Timer1.Start()


    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Me.Timer1.Stop()
        Login.Show()
        Me.Hide()


    End Sub
End Class
