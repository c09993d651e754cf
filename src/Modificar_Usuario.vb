Option Compare Text

Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Public Class Modificar_Usuario

    ''' <summary>
    ''' Shows the logged-in customer's usuario, which cannot be changed, and mail.
    ''' </summary>
    Private Sub Modificar_Usuario_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        ' The connection stays closed here because da.Fill opens it for the query and closes it
        ' again afterwards.
        Dim MysqlConn As New MySqlConnection
        Dim dt_user As New DataTable
        MysqlConn.ConnectionString = My.Settings.Conexion
        Try
            Dim da As New MySqlDataAdapter("Select usuario, mail from torlavo.clientes where id_cliente = @id_cliente", MysqlConn)
            ' Login.id_user picks the row, so Login must have set it first.
            da.SelectCommand.Parameters.AddWithValue("@id_cliente", Login.id_user)
            da.SelectCommand.CommandTimeout = 120
            da.Fill(dt_user)
            ' If no row matches, Rows(0) throws and the catch below logs and shows that error
            ' instead of filling the boxes.
            txt_usuario.Text = dt_user.Rows(0).Item("usuario").ToString
            txt_email.Text = dt_user.Rows(0).Item("mail").ToString
        Catch ex As Exception
            ' The message and stack trace go into Error_log's fields before Error_logueo is
            ' called.
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        Dim MysqlConn As New MySqlConnection
        MysqlConn.ConnectionString = My.Settings.Conexion

        ' Both the new password and the mail are required, and both are tested because Or does not
        ' short-circuit; the usuario box is not checked since it is only displayed.
        If txt_contraseña.Text = "" Or txt_email.Text = "" Then
            MessageBox.Show("Complete la Contraseña nueva y el Email", "Modificar datos de Usuario", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Try
            MysqlConn.Open()
            ' The password is stored exactly as typed, and the number of rows updated is not
            ' checked.
            Dim comando As New MySqlCommand("UPDATE torlavo.clientes SET contrasena = @contrasena, mail = @mail WHERE id_cliente = @id_cliente", MysqlConn)
            comando.Parameters.AddWithValue("@contrasena", txt_contraseña.Text)
            comando.Parameters.AddWithValue("@mail", txt_email.Text)
            comando.Parameters.AddWithValue("@id_cliente", Login.id_user)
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

        MessageBox.Show("Se guardaron los datos del usuario " & txt_usuario.Text, "Modificar datos de Usuario", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Wizard_P1.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also runs for Me.Close above, so Wizard_P1 is shown on every way out of this window.
    ''' </summary>
    Private Sub Modificar_Usuario_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Wizard_P1.Show()
        Me.Hide()
    End Sub
End Class
