''' <summary>
''' Tests the user creation and user edit screens end to end: each step runs on the program's UI
''' thread through Ui.Hacer, message boxes are answered by Ui and checked with Ui.Mensaje, and the
''' database is read back with Valor. xUnit builds a new instance for each Fact, so Reiniciar runs
''' before every test.
''' </summary>
Public Class PruebaUsuario
    Public Sub New()
        Reiniciar()
    End Sub

    <Fact>
    Public Sub Crear_usuario_rechaza_vacios_y_repetidos_y_el_nuevo_entra()
        ' With no answers given, this clears recorded messages and pending answers, so later boxes
        ' close with OK and Mensaje sees only this test's boxes.
        Ui.Responder()
        Ui.Hacer(Sub()
                     F.Login.Show()
                     ' Pulsar raises the link's click through reflection, as a user's click would.
                     Ui.Pulsar(F.Login.Lnk_crear_user)
                 End Sub)
        Assert.True(Ui.Leer(Function() F.Nuevo_Usuario.Visible))
        Ui.Hacer(Sub()
                     F.Nuevo_Usuario.txt_usuario.Text = "Cliente"
                     F.Nuevo_Usuario.txt_contraseña.Text = "clave"
                     F.Nuevo_Usuario.btn_ok.PerformClick()
                 End Sub)
        ' The email is still empty, so saving is refused.
        Assert.True(Ui.Mensaje("Complete Usuario, Contraseña y Email"))
        Ui.Hacer(Sub()
                     F.Nuevo_Usuario.txt_email.Text = "nueva@example.com"
                     F.Nuevo_Usuario.btn_ok.PerformClick()
                 End Sub)
        Assert.True(Ui.Mensaje("El usuario ya existe"))
        ' The refused attempt must leave the clientes row count at 4.
        Assert.Equal(4L, CLng(Valor("select count(*) from clientes")))

        Ui.Hacer(Sub()
                     F.Nuevo_Usuario.txt_usuario.Text = "Nueva"
                     F.Nuevo_Usuario.btn_ok.PerformClick()
                 End Sub)
        Assert.Equal("Activo", Valor("select estado from clientes where usuario = 'nueva'"))
        Assert.True(Ui.Leer(Function() F.Login.Visible))
        Entrar("nueva", "clave")
        Assert.True(Ui.Leer(Function() F.Wizard_P1.Visible))
    End Sub

    <Fact>
    Public Sub Modificar_usuario_guarda_la_clave_y_el_mail_nuevos()
        Entrar("cliente")
        Ui.Hacer(Sub() Ui.Pulsar(F.Wizard_P1.LinkLabel_edit_user))
        Assert.Equal("cliente", Ui.Leer(Function() F.Modificar_Usuario.txt_usuario.Text))
        Assert.Equal("cliente@example.com", Ui.Leer(Function() F.Modificar_Usuario.txt_email.Text))
        Ui.Responder()
        Ui.Hacer(Sub() F.Modificar_Usuario.btn_ok.PerformClick())
        Assert.True(Ui.Mensaje("Complete la Contraseña nueva y el Email"))
        ' The refused save leaves the stored password unchanged.
        Assert.Equal("1234", Valor("select contrasena from clientes where id_cliente = 1"))

        Ui.Hacer(Sub()
                     F.Modificar_Usuario.txt_contraseña.Text = "nueva"
                     F.Modificar_Usuario.txt_email.Text = "otro@example.com"
                     F.Modificar_Usuario.btn_ok.PerformClick()
                 End Sub)
        Assert.True(Ui.Leer(Function() F.Wizard_P1.Visible))
        Assert.Equal("otro@example.com", Valor("select mail from clientes where id_cliente = 1"))
        Entrar("cliente")
        ' After the change, logging in without the new key must fail.
        Assert.True(Ui.Mensaje("Usuario o Contraseña Erronea!"))
        Entrar("cliente", "nueva")
        Assert.Equal(2L, CLng(Valor("select count(*) from log")))
    End Sub
End Class
