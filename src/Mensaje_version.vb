Imports MySql.Data.MySqlClient
''' <summary>
''' Reads a software file name from MySQL when the form loads. The download button fetches that file
''' from the address prefix in settings into the user's Documents folder, then opens both the folder
''' and the file and exits the application. If the download fails, it logs the error and re-enables
''' the buttons. The OK button exits straight away, and F11 or any typed character hides this form
''' and shows Wizard_P1.
''' </summary>
Public Class Mensaje_version

    Public Shared NOMBRE_SOFT As String

    Private Sub btn_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ok.Click

        Application.Exit()

    End Sub

    Private Sub Btn_descargar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_descargar.Click

        ' Both buttons stay disabled while the blocking download runs; only the catch block turns
        ' them back on.
        Btn_descargar.Enabled = False
        btn_ok.Enabled = False

        Dim carpeta = Environment.GetFolderPath(Environment.SpecialFolder.Personal)

        If System.IO.File.Exists(carpeta & "\" & NOMBRE_SOFT) Then

            System.IO.File.Delete(carpeta & "\" & NOMBRE_SOFT)

        End If

        Label2.Visible = True

        Try


            ' The arguments show a progress dialog, set a 500 ms connection timeout and overwrite
            ' an existing file; cancelling in the dialog throws, so it ends in the catch block.
            My.Computer.Network.DownloadFile(My.Settings.Descargas & NOMBRE_SOFT, carpeta & "\" & NOMBRE_SOFT, "", "", True, 500, True, FileIO.UICancelOption.ThrowException)

            Label2.Visible = False

            MessageBox.Show("Se descargo en " & carpeta & "\" & NOMBRE_SOFT)

            Dim path As String = carpeta & "\" & NOMBRE_SOFT
            Dim permiso As New System.Security.Permissions.FileIOPermission(Security.Permissions.FileIOPermissionAccess.AllAccess, path)

            permiso.Demand()


            Diagnostics.Process.Start(carpeta)
            ' Starting the file path opens or runs the downloaded file with its associated
            ' program.
            Diagnostics.Process.Start(carpeta & "\" & NOMBRE_SOFT)


            Application.Exit()

        Catch ex As Exception

            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.error_close = True
            Error_log.Error_logueo()

            Label2.Visible = False
            MessageBox.Show(ex.Message)
            Btn_descargar.Enabled = True
            btn_ok.Enabled = True
        End Try


    End Sub

    Private Sub Mensaje_version_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.CenterToScreen()

        Dim tb As New DataTable

        ' KeyPreview lets the form's key handlers fire even when a button has focus.
        KeyPreview = True

        ' conectar con mysql y obtener el nombre del archivo a descargar
        Dim conn As New MySqlConnection

        conn.ConnectionString = My.Settings.Conexion
        Dim sql As String = "SELECT NOMBRE_SOFT FROM torlavo.configuracion;"

        Try
            conn.Open()
            Dim da As New MySqlDataAdapter(sql, conn)
            da.SelectCommand.CommandTimeout = 120
            da.Fill(tb)
            conn.Close()

        Catch ex As MySqlException
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            conn.Close()
        End Try

        ' Only the file name is kept, so the download stays inside Documents.
        If tb.Rows.Count > 0 Then
            ' For example, "updates\setup.exe" becomes "updates/setup.exe" and then "setup.exe".
            ' With no rows, NOMBRE_SOFT keeps its previous value.
            NOMBRE_SOFT = IO.Path.GetFileName(Replace(tb.Rows(0).Item("NOMBRE_SOFT"), "\", "/"))
        End If

    End Sub

    Private Sub Mensaje_version_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.F11 Then

            Wizard_P1.Show()
            Me.Hide()

        End If

    End Sub

    Private Sub Mensaje_version_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        ' KeyPress fires for any character key, so typing anything switches to the wizard, not
        ' only F11.
        Wizard_P1.Show()
        Me.Hide()

    End Sub


End Class
