Option Compare Text
Imports MySql.Data.MySqlClient
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.Net.NetworkInformation
''' <summary>
''' The login form checks that the server can be reached, remembers credentials if asked, and checks
''' the user against the torlavo.clientes table. Shared fields keep the user's id, session id and
''' permission flags after the form is hidden.
''' </summary>
Public Class Login
    Dim mysqlconn As MySqlConnection
    Dim command As MySqlCommand
    Dim da As MySqlDataAdapter
    ''' <summary>
    ''' Set only after a password match in Btn_OK_Click. Because it is Shared, it can be read
    ''' through the class without this form's instance.
    ''' </summary>
    Public Shared id_user As Integer
    Public Shared id_sesion As Integer
    Dim resultado_ping As String
    ''' <summary>
    ''' flag_cotizacion and flag_reduccion hold "SI" or "NO", copied from the user's cotizar and
    ''' reducir columns. user_login holds the lowercased name that was typed.
    ''' </summary>
    Public Shared flag_cotizacion, flag_reduccion,user_login As String
    Private Sub Login_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CenterToScreen()
        txt_user.Text = My.Settings.Usuario
        txt_pass.Text = My.Settings.Contraseña
        ' The checkbox shows as checked whenever a user name was saved by an earlier login with
        ' the box ticked.
        If (My.Settings.Usuario <> "") Then
            Check_recordar_u_p.Checked = True
        Else
            Check_recordar_u_p.Checked = False
        End If
        Timer1.Interval = 1000
        Try
            ' A failed Ping throws, and control goes to the outer Catch, which logs the error and
            ' exits. The Boolean reply of Ping is not stored.
            My.Computer.Network.Ping(My.Settings.Servidor, 1500)
            ' resultado_ping is a String, so it holds "True" here, and the Case True branch runs.
            resultado_ping = True
            Select Case resultado_ping
                Case False
                    MessageBox.Show("Revise su conexion de Internet y reintente la operacion", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Application.Exit()
                Case True
                    Try
                        ' The TcpClient constructor opens a connection at once. If nothing answers
                        ' on that port, it throws and the application exits.
                        Dim tcpclient As New TcpClient(My.Settings.Servidor, "3306")
                    Catch ex As Exception
                        Error_log.error_name = ex.Message
                        Error_log.error_number = ex.StackTrace
                        Error_log.Error_logueo()
                        MessageBox.Show("No se puede conectar con 'servidor.example', Revise su conexion de Internet")
                        Application.Exit()
                    End Try
            End Select
        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            MessageBox.Show("Revise su conexion de Internet y reintente la operacion", "ERROR", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Application.Exit()
        End Try
        ' The timer ticks once, after the 1000 ms set above, and stops itself in Timer1_Tick.
        Timer1.Start()
    End Sub
    Private Sub Lnk_crear_user_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Lnk_crear_user.LinkClicked
        Nuevo_Usuario.Show()
        Me.Hide()
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
    End Sub
    ''' <summary>
    ''' Login runs these checks in order: configuration row, maintenance flag, user and password,
    ''' session log, permission flags, version, and notices. Each failing check either exits the
    ''' application or leaves the sub before Wizard_P1 is shown.
    ''' </summary>
    Private Sub Btn_OK_Click(sender As Object, e As EventArgs) Handles Btn_OK.Click
        Dim version As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString
        '---------------------------------------------------------------VERIFICO CONEXION------------------------------------------------------------
        Dim sql As String
        Dim dt As New DataTable
        user_login = LCase(txt_user.Text)
        mysqlconn = New MySqlConnection
        mysqlconn.ConnectionString = My.Settings.Conexion
        ' dt is kept for the whole sub. Row 0 supplies both the activo maintenance flag and the
        ' version checked after login.
        sql = "Select version, activo from torlavo.configuracion"
        Try
            mysqlconn.Open()
            da = New MySqlDataAdapter(sql, mysqlconn)
            da.SelectCommand.CommandTimeout = 120
            da.Fill(dt)
            mysqlconn.Close()

        Catch myerror As MySqlException
            mysqlconn.Close()
            Error_log.error_name = myerror.Message
            Error_log.error_number = myerror.StackTrace
            Error_log.Error_logueo()
            MessageBox.Show(myerror.Message)
        End Try
        '---------------------------------------------------------------VERIFICO QUE LA APP NO ESTE EN MANTENIMIENTO---------------------------------
        Try
            ' If the configuration query failed, dt has no rows. This check then exits before
            ' Rows(0) is read below.
            If dt.Rows.Count = 0 Then

                MessageBox.Show("Revise su conexion de Internet y reintente la operacion", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

                Application.Exit()
                Exit Sub
            End If
        Catch myerror As MySqlException
            Error_log.error_name = myerror.Message
            Error_log.error_number = myerror.StackTrace
            Error_log.Error_logueo()
        End Try
        Try
            ' An activo value of 0 puts the system in maintenance, and every user is shut out
            ' before the credentials are checked.
            If dt.Rows(0).Item("activo") = 0 Then
                MessageBox.Show("El sistema esta bajo mantenimiento, disculpe las molestias ocasionadas", "Bajo Mantenimiento", MessageBoxButtons.OK, MessageBoxIcon.Information,
                                     MessageBoxDefaultButton.Button1, 0, "http: //www.servidor.example", "keyword")
                Application.Exit()
                Exit Sub
            End If
        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            MessageBox.Show(ex.Message)
        End Try
        '---------------------------------------------------------------VERIFICO USUARIO Y CONTRASEÑA------------------------------------------------
        Dim datatable As New DataTable
        Dim datatable2 As New DataTable


        ' When the box is unchecked, the saved values are cleared, so the next Load starts with
        ' empty fields.
        If Check_recordar_u_p.Checked = True Then
            My.Settings.Usuario = txt_user.Text
            My.Settings.Contraseña = txt_pass.Text
        Else
            My.Settings.Usuario = ""
            My.Settings.Contraseña = ""
        End If
        mysqlconn = New MySqlConnection
        mysqlconn.ConnectionString = My.Settings.Conexion
        Dim query As String = "Select * from torlavo.clientes where usuario = @usuario" 'selecciona todo de la db
        Try
            mysqlconn.Open()
            da = New MySqlDataAdapter(query, mysqlconn)
            ' The name is lowercased before the query, so a typed "ABC" looks up the row stored as
            ' "abc".
            da.SelectCommand.Parameters.AddWithValue("@usuario", LCase(txt_user.Text))
            da.SelectCommand.CommandTimeout = 120
            da.Fill(datatable)
            mysqlconn.Close()
            If (datatable.Rows.Count = 0) Then ' si el usuario no existe...
                MessageBox.Show("Usuario Incorrecto o Inexistente")
                Exit Sub
            End If
            ' Under Option Compare Text this match ignores case, so "inactivo" also blocks the
            ' login.
            If datatable.Rows(0).Item("estado") = "Inactivo" Then
                MessageBox.Show("Comuniquese con Torlavo y brinde el siguiente usuario para resolver el problema USUARIO: " & datatable.Rows(0).Item("usuario").ToString, "Error en Logueo", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If

            ' With Option Compare Text, a typed "ABC" equals the stored "abc". Because the query
            ' used the lowercased value, this check passes for any row found.
            If txt_user.Text = datatable.Rows(0).Item("usuario").ToString Then ' Se verifica que el Usuario

                ' String.Equals compares ordinally and is not affected by Option Compare Text. The
                ' password must match case exactly, so "Abc" does not match "abc".
                If String.Equals(txt_pass.Text, datatable.Rows(0).Item("contrasena").ToString) Then ' Se verifica que la Contraseña sea Correcta
                    id_user = CInt(datatable.Rows(0).Item("id_cliente"))
                    Try
                        ' Each successful login adds one log row stamped with the server's now().
                        ' That row's generated id_sesion is read back just after.
                        Dim sql2 As String = "INSERT INTO torlavo.log(id_cliente, fecha) VALUES (" & id_user & ",now())"
                        ' This reopens the same connection object created before the clientes
                        ' query. That connection was closed once its rows were filled.
                        mysqlconn.Open()
                        Dim command As New MySqlCommand(sql2, mysqlconn)
                        command.ExecuteNonQuery()
                        ' This picks the user's row with the latest fecha, which is the one just
                        ' inserted. If two rows share that timestamp, Rows(0) takes the first one
                        ' returned.
                        Dim sql3 = ("select * from torlavo.log where id_cliente =" & id_user & " and fecha = (select max(fecha) from torlavo.log where id_cliente =" & id_user & ")")
                        da = New MySqlDataAdapter(sql3, mysqlconn)
                        da.SelectCommand.CommandTimeout = 120
                        da.Fill(datatable2)
                        mysqlconn.Close()
                        id_sesion = datatable2.Rows(0).Item("id_sesion")
                        If datatable.Rows(0).Item("cotizar") = "NO" Then
                            wizard_p2.Text_precios.Visible = False
                            wizard_p2.Label2.Visible = False
                            flag_cotizacion = "NO"
                        Else
                            wizard_p2.Text_precios.Visible = True
                            wizard_p2.Label2.Visible = True
                            flag_cotizacion = "SI"
                        End If

                        ' Both blocks set wizard_p2.Text_precios, and this one runs second, so
                        ' reducir decides it. For example, cotizar "SI" with reducir "NO" leaves
                        ' Label2 visible but Text_precios hidden.
                        If datatable.Rows(0).Item("reducir") = "NO" Then
                            wizard_p2.Text_precios.Visible = False
                            Wizard_P1.Link_precios.Visible = False
                            flag_reduccion = "NO"
                        Else
                            wizard_p2.Text_precios.Visible = True
                            Wizard_P1.Link_precios.Visible = True
                            flag_reduccion = "SI"
                        End If
                    Catch myerror As MySqlException
                        mysqlconn.Close()
                        Error_log.error_name = myerror.Message
                        Error_log.error_number = myerror.StackTrace
                        Error_log.Error_logueo()
                        MessageBox.Show(myerror.Message)
                    End Try
                    '-----------------------------COMPARAR VERSION---------------------------------------
                    Try
                        ' Under Option Compare Text this is a plain string comparison with the
                        ' assembly version. Any difference shows Mensaje_version, and the notices
                        ' and Wizard_P1 are skipped.
                        If dt.Rows(0).Item("version") <> version Then
                            Mensaje_version.Show()
                            Me.Hide()
                            Exit Sub
                        End If
                    Catch ex As Exception
                        Error_log.error_name = ex.Message
                        Error_log.error_number = ex.StackTrace
                        Error_log.Error_logueo()
                        MessageBox.Show(ex.Message)
                    End Try
                    '-------------------------------------------VERIFICO SI HAY AVISO-------------------------------------
                    Dim dt_aviso As New DataTable
                    mysqlconn = New MySqlConnection
                    mysqlconn.ConnectionString = My.Settings.Conexion
                    sql = "Select id_cliente,desde,hasta,mensaje from torlavo.aviso"
                    Try
                        mysqlconn.Open()
                        da = New MySqlDataAdapter(sql, mysqlconn)
                        da.SelectCommand.CommandTimeout = 120
                        da.Fill(dt_aviso)
                        mysqlconn.Close()

                    Catch myerror As MySqlException
                        mysqlconn.Close()
                        Error_log.error_name = myerror.Message
                        Error_log.error_number = myerror.StackTrace
                        Error_log.Error_logueo()
                        MessageBox.Show(myerror.Message)
                    End Try
                    Try
                        Dim rows() As DataRow
                        ' id_cliente holds either "*" for everyone or ids wrapped in commas. For
                        ' id_user 7, ",3,7,12," matches "%,7,%", but ",17," does not, because the
                        ' commas bound the number.
                        rows = dt_aviso.Select("id_cliente like '%," & id_user & ",%' or id_cliente='*'")
                        For Each dr In rows
                            ' Both ends of the range are inclusive. A notice with desde and hasta
                            ' equal to today is shown, and each matching row opens its own message
                            ' box.
                            If (Date.Today >= dr.Item("desde") And Date.Today <= dr.Item("hasta")) Then
                                MessageBox.Show(dr.Item("mensaje"), "AVISO", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        Next
                    Catch ex As Exception
                        Error_log.error_name = ex.Message
                        Error_log.error_number = ex.StackTrace
                        Error_log.Error_logueo()
                        MessageBox.Show(ex.Message)
                    End Try
                    ' The wizard is reached only after a password match and a matching version.
                    Wizard_P1.Show()
                    Me.Hide()
                Else
                    MessageBox.Show("Usuario o Contraseña Erronea!")
                End If
            Else
                MessageBox.Show("Usuario o Contraseña Erronea!")
            End If
        Catch myerror As MySqlException
            mysqlconn.Close()
            Error_log.error_name = myerror.Message
            Error_log.error_number = myerror.StackTrace
            Error_log.Error_logueo()
            MessageBox.Show(myerror.Message)
        End Try
    End Sub

    Private Sub txt_pass_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_pass.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Pressing Enter in the password box runs the same login path as the OK button. The
            ' KeyEventArgs is passed on as the EventArgs.
            Btn_OK_Click(sender, e)
        End If
    End Sub
    Private Sub Btn_Cancel_Click(sender As Object, e As EventArgs) Handles Btn_Cancel.Click
        Dim result As Integer
        ' The DialogResult is stored as an Integer and compared with DialogResult.Yes. Choosing No
        ' leaves the form open.
        result = MessageBox.Show("Quiere salir de la aplicacion?", "Inicio de Sesion", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If result = DialogResult.Yes Then
            Application.Exit()
        End If

    End Sub
    Private Sub lnk_recupero_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnk_recupero.LinkClicked
        Recuperar_contraseña.Show()
        Me.Hide()

    End Sub
    ''' <summary>
    ''' This returns "True" only when a network is available and the ping answers within 2500 ms.
    ''' AndAlso skips the ping when no network is available.
    ''' </summary>
    Public Function ping() As String
        Dim resultado_internet As String = False
        ' Exceptions from Ping are caught and ignored, so on any failure this keeps its starting
        ' value, and the function returns "False".
        Dim resultado_ping As String = False

        'verificar conexion a internet
        Try
            resultado_ping = (My.Computer.Network.IsAvailable = True AndAlso My.Computer.Network.Ping("www.google.com", 2500))
        Catch ex As System.Net.NetworkInformation.PingException

        Catch ex As System.Net.NetworkInformation.NetworkInformationException

        End Try
        Return resultado_ping
    End Function
End Class
