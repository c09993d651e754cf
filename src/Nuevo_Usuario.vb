Option Compare Text

Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Public Class Nuevo_Usuario

    ''' <summary>
    ''' Creates the customer in lower case, as Login looks it up; estado, cotizar and reducir take
    ''' the defaults of torlavo.clientes.
    ''' </summary>
    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        Dim MysqlConn As New MySqlConnection
        Dim da As MySqlDataAdapter
        Dim comando As MySqlCommand
        Dim dt_user As New DataTable
        MysqlConn.ConnectionString = My.Settings.Conexion

        ' All three boxes are required before the database is touched.
        If txt_usuario.Text = "" Or txt_contraseña.Text = "" Or txt_email.Text = "" Then
            MessageBox.Show("Complete Usuario, Contraseña y Email", "Crear Usuario", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Try
            ' The duplicate check lowercases the name the same way as the insert below, so typing
            ' "Cliente" is checked against "cliente".
            da = New MySqlDataAdapter("Select usuario from torlavo.clientes where usuario = @usuario", MysqlConn)
            da.SelectCommand.Parameters.AddWithValue("@usuario", LCase(txt_usuario.Text))
            da.SelectCommand.CommandTimeout = 120
            ' Fill opens and closes the still-closed connection itself, so the connection is
            ' closed again when MysqlConn.Open runs below.
            da.Fill(dt_user)
            ' A matching row means the name is taken, so nothing is inserted and the form stays
            ' open for another name.
            If dt_user.Rows.Count > 0 Then
                MessageBox.Show("El usuario ya existe, elija otro", "Crear Usuario", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            MysqlConn.Open()
            ' Only usuario is lowercased; the password and mail are stored as typed.
            comando = New MySqlCommand("INSERT INTO torlavo.clientes(usuario, contrasena, mail) VALUES (@usuario, @contrasena, @mail)", MysqlConn)
            comando.Parameters.AddWithValue("@usuario", LCase(txt_usuario.Text))
            comando.Parameters.AddWithValue("@contrasena", txt_contraseña.Text)
            comando.Parameters.AddWithValue("@mail", txt_email.Text)
            comando.ExecuteNonQuery()
            MysqlConn.Close()
        Catch ex As MySqlException
            MysqlConn.Close()
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' The message repeats the lowercased name that was actually stored.
        MessageBox.Show("Se creo el usuario " & LCase(txt_usuario.Text), "Crear Usuario", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Login.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also runs for Me.Close above, so Login is shown on every way out of this window.
    ''' </summary>
    Private Sub Nuevo_Usuario_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Login.Show()
        Me.Hide()
    End Sub

    Private Sub Nuevo_Usuario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
    End Sub
End Class
