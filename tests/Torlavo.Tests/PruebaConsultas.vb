Imports System.IO
Imports System.Reflection

''' <summary>
''' xUnit builds a new instance for every test, so the constructor's Reiniciar gives each test fresh
''' forms and reloaded demo data.
''' </summary>
Public Class PruebaConsultas
    ''' <summary>
    ''' Downloads are expected in the user's Documents folder, where the assertions below read them.
    ''' </summary>
    Private ReadOnly documentos As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

    Public Sub New()
        Reiniciar()
    End Sub

    <Fact>
    Public Sub El_historial_colorea_estados_y_el_detalle_muestra_los_archivos()
        ' Orders 7 and 8 share estado but differ in age and comanda. Order 9 is 200 days old and
        ' in another state, and the grid is expected to list only 8 and then 7.
        Valor("insert into ordenes (id_orden, id_cliente, id_sesion, fecha_creacion, papel, archivos, estado, comanda) values " &
              "(7, 1, 1, now() - interval 1 day, 'BRILLANTE', 2, 'Finalizada_notificacion', 'NO'), " &
              "(8, 1, 1, now(), 'BRILLANTE', 1, 'Finalizada_notificacion', 'SI'), " &
              "(9, 1, 1, now() - interval 200 day, 'BRILLANTE', 1, 'subiendo', 'NO')")
        ' Order 7 gets one file flagged OK and one with a null flag, and the detail below expects
        ' these as "Subido a FTP" and "En progreso o fallido".
        Valor("insert into archivos (id_orden, nombre, medida, size, copias, flag) values " &
              "(7, 'a.jpg', '10X15', 10, 1, 'OK'), (7, 'b.jpg', '10X15', 20, 2, null), (8, 'c.jpg', '13X18', 5, 1, 'copiado_ok')")
        Entrar("cliente")
        Ui.Hacer(Sub() Ui.Pulsar(F.Wizard_P1.LinkLabel_historial))
        Dim grilla = Function() F.Historial_cliente.DataGrid_historial
        Assert.Equal({"8", "7"}, Ui.Leer(Function() grilla().Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Id Orden").Value)).ToArray()))
        ' Row 1 is order 7 (comanda NO) and is expected red; row 0 is order 8 (comanda SI) and is
        ' expected green.
        Assert.Equal("FINALIZADO", Ui.Leer(Function() CStr(grilla().Item("Estado de la Orden", 1).Value)))
        Assert.Equal(Drawing.Color.Red, Ui.Leer(Function() grilla().Item("Estado de la Orden", 1).Style.BackColor))
        Assert.Equal(Drawing.Color.Green, Ui.Leer(Function() grilla().Item("Estado de la Orden", 0).Style.BackColor))

        ' OnCellMouseDoubleClick is protected, so it is invoked by reflection to raise the grid's
        ' double-click on column 0, row 1, which is order 7.
        Ui.Hacer(Sub() GetType(DataGridView).GetMethod("OnCellMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic) _
                     .Invoke(grilla(), {New DataGridViewCellMouseEventArgs(0, 1, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))}))
        Assert.True(Ui.Leer(Function() F.Detalle_orden.Visible))
        Assert.Equal({"Subido a FTP", "En progreso o fallido"}, Ui.Leer(Function() F.Detalle_orden.Datagrid_detalle_archivos.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Estado").Value)).ToArray()))
        Ui.Hacer(Sub() F.Detalle_orden.Btn_volver.PerformClick())
        Assert.True(Ui.Leer(Function() F.Historial_cliente.Visible))
        Assert.False(Ui.Leer(Function() F.Detalle_orden.Visible))
    End Sub

    <Fact>
    Public Sub Con_otra_version_una_tecla_sigue_al_paso_1_y_salir_termina()
        ' A version that differs from the program's makes login open Mensaje_version, and any key
        ' pressed there is expected to continue to Wizard_P1.
        Valor("update configuracion set version = '0.9.0.0'")
        Entrar("cliente")
        Ui.Hacer(Sub() GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic) _
                     .Invoke(F.Mensaje_version, {New KeyPressEventArgs("a"c)}))
        Assert.True(Ui.Leer(Function() F.Wizard_P1.Visible))
        Assert.False(Ui.Leer(Function() F.Mensaje_version.Visible))

        ' salidas holds the exit count before the click, so the wait passes only on a new exit
        ' after the Yes answer.
        Dim salidas = Ui.Salidas
        Ui.Responder(DialogResult.Yes)
        Ui.Hacer(Sub()
                     F.Mensaje_version.Show()
                     F.Mensaje_version.btn_ok.PerformClick()
                 End Sub)
        Assert.True(Ui.Esperar(Function() Ui.Salidas > salidas))
    End Sub

    <Fact>
    Public Sub Con_otra_version_descargar_trae_el_instalador_a_documentos()
        ' The old installer is deleted first so the read below proves a new download; File.Delete
        ' does not throw when the file is missing.
        File.Delete(Path.Combine(documentos, "torlavo_setup.exe"))
        Valor("update configuracion set version = '2.0.0.0'")
        Entrar("mostrador")
        Ui.Hacer(Sub() F.Mensaje_version.Btn_descargar.PerformClick())
        Assert.Equal("placeholder installer", File.ReadAllText(Path.Combine(documentos, "torlavo_setup.exe")).Trim())
        Assert.True(Ui.Mensaje("Se descargo en " & documentos))
    End Sub

    <Fact>
    Public Sub Una_descarga_fallida_avisa_y_deja_reintentar_o_salir()
        ' NOMBRE_SOFT names a file the server lacks, so the download fails with 404, and both
        ' buttons must stay enabled to retry or leave.
        Valor("update configuracion set version = '2.0.0.0', NOMBRE_SOFT = 'no_existe.exe'")
        Entrar("mostrador")
        Ui.Hacer(Sub() F.Mensaje_version.Btn_descargar.PerformClick())
        Assert.True(Ui.Mensaje("404"))
        Assert.True(Ui.Leer(Function() F.Mensaje_version.Btn_descargar.Enabled AndAlso F.Mensaje_version.btn_ok.Enabled))
    End Sub

    <Fact>
    Public Sub La_lista_de_precios_se_descarga_en_documentos()
        File.Delete(Path.Combine(documentos, "torlavo.pdf"))
        Entrar("cliente")
        Assert.True(Ui.Leer(Function() F.Wizard_P1.Link_precios.Visible))
        Ui.Hacer(Sub() Ui.Pulsar(F.Wizard_P1.Link_precios))
        Assert.StartsWith("%PDF", File.ReadAllText(Path.Combine(documentos, "torlavo.pdf")))

        ' The setting is changed only in memory. Reload in Finally restores the saved value even
        ' if the click throws, so later tests download the real list.
        Torlavo.My.MySettings.Default("ListaPrecios") = "http://localhost:8000/panel/precios/no_existe.pdf"
        Try
            Ui.Responder()
            Ui.Hacer(Sub() Ui.Pulsar(F.Wizard_P1.Link_precios))
        Finally
            Torlavo.My.MySettings.Default.Reload()
        End Try
        Assert.True(Ui.Mensaje("404"))
    End Sub
End Class
