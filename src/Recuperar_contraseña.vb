' Looks up customers by the entered email and, if at least one matches, sets their recupero column
' to 'x' with a parameterized update, then confirms and returns to Login. Both queries use one
' connection: the adapter's Fill opens and closes it on its own, while the update opens and closes
' it explicitly. Any close of this form shows Login and hides this form.
Option Compare Text

Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Public Class Recuperar_contraseña
    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        Dim usuario_sql As String
        Dim MysqlConn As New MySqlConnection
        Dim da As MySqlDataAdapter = Nothing
        Dim comando As MySqlCommand = Nothing
        Dim dt_user As New DataTable
        MysqlConn.ConnectionString = My.Settings.Conexion
        If txt_email.Text <> "" Then
            Try
                usuario_sql = "Select usuario from torlavo.clientes where mail = @mail"
                da = New MySqlDataAdapter(usuario_sql, MysqlConn)
                da.SelectCommand.Parameters.AddWithValue("@mail", txt_email.Text)
                da.SelectCommand.CommandTimeout = 120
                da.Fill(dt_user)
            Catch ex As MySqlException
                Error_log.error_name = ex.Message
                Error_log.error_number = ex.StackTrace
                Error_log.Error_logueo()
                MessageBox.Show(ex.Message)
            End Try
            ' A failed lookup leaves dt_user empty, so after the error message the user also sees
            ' "Usuario no encontrado".
            If dt_user.Rows.Count = 0 Then
                MessageBox.Show("Usuario no encontrado", "Recupero de Contraseña", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                Try
                    ' Every row with this mail gets the mark, not just the first one found.
                    usuario_sql = "UPDATE torlavo.clientes SET recupero = 'x' WHERE mail = @mail"
                    MysqlConn.Open()
                    comando = New MySqlCommand(usuario_sql, MysqlConn)
                    comando.Parameters.AddWithValue("@mail", txt_email.Text)
                    comando.ExecuteNonQuery()
                    MysqlConn.Close()
                Catch ex As MySqlException
                    ' If the update throws, the Close inside the Try is skipped, so the connection
                    ' is closed here instead.
                    MysqlConn.Close()
                    Error_log.error_name = ex.Message
                    Error_log.error_number = ex.StackTrace
                    Error_log.Error_logueo()
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try
            End If
        Else
            MessageBox.Show("Complete con un Email valido", "Recupero de Contraseña", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If


        ' Reached only after the update succeeded; empty input, no match and a failed update
        ' return early.
        MessageBox.Show("Se le enviara la CLAVE  al mail suministrado " & txt_email.Text,
                        "Recupero de Contraseña",
                        MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
        ' Me.Close raises Closing, which calls Login.Show again and hides this form.
        Login.Show()
        Me.Close()

    End Sub

    ''' <summary>
    ''' The close is never cancelled.
    ''' </summary>
    Private Sub Recuperar_contraseña_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Login.Show()
        Me.Hide()
    End Sub

    Private Sub Recuperar_contraseña_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
    End Sub
End Class
