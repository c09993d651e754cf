Imports System.IO

''' <summary>
''' Reiniciar runs before every test, since xUnit makes a new instance per test.
''' </summary>
Public Class PruebaLogin
    Public Sub New()
        Reiniciar()
    End Sub

    <Fact>
    Public Sub El_inicio_muestra_el_login_a_los_tres_segundos()
        ' Only Inicio is shown; Login is expected to appear on its own while Inicio is hidden.
        Ui.Hacer(Sub() F.Inicio.Show())
        Assert.True(Ui.Esperar(Function() F.Login.Visible, 10))
        Assert.False(Ui.Leer(Function() F.Inicio.Visible))
    End Sub

    <Fact>
    Public Sub Un_login_correcto_anota_la_sesion_muestra_el_aviso_y_abre_el_paso_1()
        Entrar("cliente")
        Assert.True(Ui.Leer(Function() F.Wizard_P1.Visible))
        Assert.False(Ui.Leer(Function() F.Login.Visible))
        Assert.True(Ui.Mensaje("Aviso de prueba para el cliente"))
        ' The session id kept in Login must be the newest log row for customer 1.
        Assert.Equal(CLng(Torlavo.Login.id_sesion), CLng(Valor("select max(id_sesion) from log where id_cliente = 1")))
        Assert.Equal("SI", Torlavo.Login.flag_cotizacion)
        Assert.Equal("SI", Torlavo.Login.flag_reduccion)
    End Sub

    <Fact>
    Public Sub Usuario_desconocido_inactivo_o_contraseña_erronea_no_entran()
        Entrar("nadie")
        Assert.True(Ui.Mensaje("Usuario Incorrecto o Inexistente"))
        Entrar("cliente", "mala")
        Assert.True(Ui.Mensaje("Usuario o Contraseña Erronea!"))
        ' The stored password differs from the typed one only in case, and login is still refused,
        ' so the password check is case-sensitive.
        Valor("update clientes set contrasena = 'Clave' where id_cliente = 1")
        Entrar("cliente", "clave")
        Assert.True(Ui.Mensaje("Usuario o Contraseña Erronea!"))
        Assert.False(Ui.Leer(Function() F.Wizard_P1.Visible))
        ' None of the failed attempts writes a session row to log.
        Assert.Equal(0L, CLng(Valor("select count(*) from log")))

        ' An inactive user is named in a message, and the application then exits.
        Dim salidas = Ui.Salidas
        Entrar("inactivo")
        Assert.True(Ui.Mensaje("USUARIO: inactivo"))
        Assert.True(Ui.Esperar(Function() Ui.Salidas > salidas))
    End Sub

    <Fact>
    Public Sub En_mantenimiento_avisa_y_sale()
        ' With activo at 0 the program warns of maintenance and exits before any session is
        ' logged.
        Valor("update configuracion set activo = 0")
        Dim salidas = Ui.Salidas
        Entrar("cliente")
        Assert.True(Ui.Mensaje("bajo mantenimiento"))
        Assert.True(Ui.Esperar(Function() Ui.Salidas > salidas))
        Assert.Equal(0L, CLng(Valor("select count(*) from log")))
    End Sub

    <Fact>
    Public Sub Otra_version_abre_el_mensaje_de_version()
        Valor("update configuracion set version = '0.9.0.0'")
        ' For sincotizar as well, the version mismatch opens Mensaje_version instead of Wizard_P1.
        Entrar("sincotizar")
        Assert.True(Ui.Leer(Function() F.Mensaje_version.Visible))
        Assert.False(Ui.Leer(Function() F.Wizard_P1.Visible))
    End Sub

    <Fact>
    Public Sub Recordar_usuario_y_contraseña_los_llena_al_volver_a_abrir()
        Ui.Hacer(Sub() F.Login.Show())
        Ui.Hacer(Sub() F.Login.Check_recordar_u_p.Checked = True)
        Entrar("sincotizar")
        ' Save and then Reload make the settings come from disk, and Reiniciar disposes Login so
        ' the new instance fills its boxes from them.
        Torlavo.My.MySettings.Default.Save()
        Torlavo.My.MySettings.Default.Reload()
        Reiniciar()
        Ui.Hacer(Sub() F.Login.Show())
        Assert.Equal("sincotizar", Ui.Leer(Function() F.Login.txt_user.Text))
        Assert.Equal("1234", Ui.Leer(Function() F.Login.txt_pass.Text))
        Assert.True(Ui.Leer(Function() F.Login.Check_recordar_u_p.Checked))
        ' Logging in with the box unchecked clears the saved Usuario.
        Ui.Hacer(Sub() F.Login.Check_recordar_u_p.Checked = False)
        Entrar("sincotizar")
        Assert.Equal("", Torlavo.My.MySettings.Default.Usuario)
    End Sub

    <Fact>
    Public Sub Cancelar_pregunta_y_solo_sale_con_si()
        Dim salidas = Ui.Salidas
        Ui.Hacer(Sub() F.Login.Show())
        ' Answered No, Cancel leaves Login open; answered Yes, the exit count must rise.
        Ui.Responder(DialogResult.No)
        Ui.Hacer(Sub() F.Login.Btn_Cancel.PerformClick())
        Assert.True(Ui.Mensaje("Quiere salir de la aplicacion?"))
        Assert.True(Ui.Leer(Function() F.Login.Visible))
        Ui.Responder(DialogResult.Yes)
        Ui.Hacer(Sub() F.Login.Btn_Cancel.PerformClick())
        Assert.True(Ui.Esperar(Function() Ui.Salidas > salidas))
    End Sub

    <Fact>
    Public Sub Recuperar_contraseña_marca_el_mail_conocido()
        Ui.Responder()
        Ui.Hacer(Sub()
                     F.Login.Show()
                     ' An empty email is refused first and then an unknown one; only the known
                     ' email marks recupero on customer 1 and returns to Login.
                     Ui.Pulsar(F.Login.lnk_recupero)
                     F.Recuperar_contraseña.btn_ok.PerformClick()
                 End Sub)
        Assert.True(Ui.Mensaje("Complete con un Email valido"))
        Ui.Hacer(Sub() F.Recuperar_contraseña.txt_email.Text = "desconocido@example.com")
        Ui.Hacer(Sub() F.Recuperar_contraseña.btn_ok.PerformClick())
        Assert.True(Ui.Mensaje("Usuario no encontrado"))
        Ui.Hacer(Sub() F.Recuperar_contraseña.txt_email.Text = "cliente@example.com")
        Ui.Hacer(Sub() F.Recuperar_contraseña.btn_ok.PerformClick())
        Assert.Equal("x", Valor("select recupero from clientes where id_cliente = 1"))
        Assert.True(Ui.Leer(Function() F.Login.Visible))
    End Sub

    <Fact>
    Public Sub Sin_el_servidor_en_el_puerto_3306_avisa_y_sale()
        Dim salidas = Ui.Salidas
        ' Pointing Servidor at an address with no server on port 3306 makes the connection fail
        ' once Login is shown, and Reload in Finally puts the saved server back.
        Torlavo.My.MySettings.Default("Servidor") = "127.0.0.2"
        Try
            Ui.Responder()
            Ui.Hacer(Sub() F.Login.Show())
        Finally
            Torlavo.My.MySettings.Default.Reload()
        End Try
        Assert.True(Ui.Mensaje("No se puede conectar"))
        Assert.True(Ui.Esperar(Function() Ui.Salidas > salidas))
    End Sub

    <Fact>
    Public Sub Un_fallo_atrapado_agrega_una_linea_a_Log_rb()
        ' The lines of Log.rb in Documents are counted before the failure, so the test only needs
        ' the file to grow.
        Dim log = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "Log.rb")
        Dim antes = If(File.Exists(log), File.ReadAllLines(log).Length, 0)
        ' The reserved .invalid domain never resolves, so connecting fails and the caught error is
        ' expected to append to Log.rb.
        Torlavo.My.MySettings.Default("Servidor") = "servidor.invalid"
        Try
            Ui.Hacer(Sub() F.Login.Show())
        Finally
            Torlavo.My.MySettings.Default.Reload()
        End Try
        Assert.True(File.ReadAllLines(log).Length > antes)
    End Sub

    <Fact>
    Public Sub Cerrar_una_ventana_pregunta_antes_de_salir()
        Entrar("cliente")
        Dim salidas = Ui.Salidas
        ' The first close, answered No, keeps Wizard_P1 visible; the second, answered Yes, must
        ' end in an exit.
        Ui.Responder(DialogResult.No)
        Ui.Hacer(Sub() F.Wizard_P1.Close())
        Assert.True(Ui.Mensaje("Quiere salir de la aplicacion?"))
        Assert.True(Ui.Leer(Function() F.Wizard_P1.Visible))
        Ui.Responder(DialogResult.Yes, DialogResult.Yes)
        Ui.Hacer(Sub() F.Wizard_P1.Close())
        Assert.True(Ui.Esperar(Function() Ui.Salidas > salidas))
    End Sub
End Class
