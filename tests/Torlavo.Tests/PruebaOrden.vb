Imports System.Drawing
Imports System.IO
Imports System.Reflection

''' <summary>
''' Each test starts from reset forms and data plus an empty photo folder, and the private helpers
''' drive the three wizard steps the way a user would.
''' </summary>
Public Class PruebaOrden
    ''' <summary>
    ''' All generated photos live in this one temp folder, which each test wipes and recreates.
    ''' </summary>
    Private ReadOnly carpeta As String = Path.Combine(Path.GetTempPath(), "torlavo-fotos")

    Public Sub New()
        Reiniciar()
        ' Deleting recursively first means files left by an earlier test are never dropped into
        ' this one.
        If Directory.Exists(carpeta) Then Directory.Delete(carpeta, True)
        Directory.CreateDirectory(carpeta)
    End Sub

    ''' <summary>
    ''' Writes a blank square JPEG of lado pixels and returns its full path. A name with a folder,
    ''' such as "sub/b.JPG", creates that subfolder, and different sides give files of different
    ''' sizes for the size checks.
    ''' </summary>
    Private Function Foto(nombre As String, Optional lado As Integer = 40) As String
        Dim ruta = Path.Combine(carpeta, nombre)
        Directory.CreateDirectory(Path.GetDirectoryName(ruta))
        Using imagen As New Bitmap(lado, lado)
            imagen.Save(ruta, Imaging.ImageFormat.Jpeg)
        End Using
        Return ruta
    End Function

    ''' <summary>Clicks an item of a checked list, which selects and checks it.</summary>
    Private Shared Sub Marcar(lista As CheckedListBox, texto As String)
        ' Items are found by their displayed text. First throws if no item matches, so the test
        ' fails at the wrong name.
        Dim i = Enumerable.Range(0, lista.Items.Count).First(Function(n) lista.GetItemText(lista.Items(n)) = texto)
        ' Selecting before checking mirrors a click, so both the selection handlers and the check
        ' handlers run.
        lista.SelectedIndex = i
        lista.SetItemChecked(i, True)
    End Sub

    Private Shared Function Items(lista As ListControl) As List(Of String)
        ' Accepts a ListBox, including a CheckedListBox, or a ComboBox; any other ListControl
        ' fails the DirectCast.
        Dim cuales = If(TypeOf lista Is ListBox, DirectCast(lista, ListBox).Items.Cast(Of Object), DirectCast(lista, ComboBox).Items.Cast(Of Object))
        ' GetItemText returns the display text, so bound items compare as they appear on screen.
        Return cuales.Select(Function(o) lista.GetItemText(o)).ToList()
    End Function

    ''' <summary>Drops files or folders on the step 2 grid, as the desktop does.</summary>
    Private Shared Sub Soltar(ParamArray rutas As String())
        ' The paths travel as one string array in the FileDrop format that a desktop drop uses.
        Dim datos As New DataObject(DataFormats.FileDrop, rutas)
        ' OnDragDrop is protected, so it is invoked by reflection on the step 2 grid to raise its
        ' DragDrop event.
        GetType(Control).GetMethod("OnDragDrop", BindingFlags.Instance Or BindingFlags.NonPublic) _
            .Invoke(F.wizard_p2.DataGrid_archivos, {New DragEventArgs(datos, 0, 0, 0, DragDropEffects.All, DragDropEffects.All)})
    End Sub

    ''' <summary>
    ''' The paper, the sizes and the Next click run in one UI call, in that order, so the sizes are
    ''' checked after the paper.
    ''' </summary>
    Private Sub Paso1(papel As String, ParamArray medidas As String())
        Ui.Hacer(Sub()
                     Marcar(F.Wizard_P1.CheckedListBox_papel, papel)
                     For Each medida In medidas
                         Marcar(F.Wizard_P1.CheckedListBox_tamaño_papel, medida)
                     Next
                     F.Wizard_P1.Btn_Siguiente.PerformClick()
                 End Sub)
    End Sub

    <Fact>
    Public Sub El_paso_1_lista_papeles_y_medidas_con_precio_y_pide_ambos()
        Entrar("cliente")
        Assert.Equal({"BRILLANTE", "CARPETAS_VELVEZA", "CARPETAS_VELVEZA_REIMPRESAS"}, Ui.Leer(Function() Items(F.Wizard_P1.CheckedListBox_papel)))
        Ui.Hacer(Sub() F.Wizard_P1.Btn_Siguiente.PerformClick())
        Assert.True(Ui.Mensaje("seleccione un papel para continuar"))
        ' Checking a second paper unchecks the first, so only BRILLANTE remains checked.
        Ui.Hacer(Sub() Marcar(F.Wizard_P1.CheckedListBox_papel, "CARPETAS_VELVEZA"))
        Ui.Hacer(Sub() Marcar(F.Wizard_P1.CheckedListBox_papel, "BRILLANTE"))
        Assert.Equal({"BRILLANTE"}, Ui.Leer(Function() F.Wizard_P1.CheckedListBox_papel.CheckedItems.Cast(Of Object).Select(Function(o) F.Wizard_P1.CheckedListBox_papel.GetItemText(o)).ToArray()))
        Assert.Equal({"10X15", "13X18"}, Ui.Leer(Function() Items(F.Wizard_P1.CheckedListBox_tamaño_papel)))
        Ui.Hacer(Sub() F.Wizard_P1.Btn_Siguiente.PerformClick())
        Assert.True(Ui.Mensaje("seleccione una medida para continuar"))
        ' Alto 21 and largo 30 add the custom size "21X30" to the list, and 20 by 25 is added the
        ' same way and used below.
        Ui.Hacer(Sub()
                     F.Wizard_P1.txt_alto.Text = "21"
                     F.Wizard_P1.txt_largo.Text = "30"
                     F.Wizard_P1.Btn_tamaño_per.PerformClick()
                 End Sub)
        Assert.Contains("21X30", Ui.Leer(Function() Items(F.Wizard_P1.CheckedListBox_tamaño_papel)))
        Ui.Hacer(Sub()
                     F.Wizard_P1.txt_alto.Text = "20"
                     F.Wizard_P1.txt_largo.Text = "25"
                     F.Wizard_P1.Btn_tamaño_per.PerformClick()
                 End Sub)
        Paso1("BRILLANTE", "10X15", "21X30", "20X25")
        Assert.True(Ui.Leer(Function() F.wizard_p2.Visible))
        ' dt_precios keeps the checked sizes in the order they were checked.
        Assert.Equal({"10X15", "21X30", "20X25"}, Torlavo.wizard_p2.dt_precios.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray())
        ' The custom sizes are quoted at 0.
        Ui.Hacer(Sub() Soltar(Foto("a.jpg")))
        ' One copy of 10X15 at 10, plus the two custom sizes at 0, gives $10.00; the pattern
        ' accepts either decimal separator.
        Assert.Matches("^\$10[.,]00$", Ui.Leer(Function() F.wizard_p2.Text_precios.Text))
    End Sub

    <Fact>
    Public Sub Una_orden_con_archivos_soltados_se_cotiza_guarda_y_lista_en_el_paso_3()
        Entrar("cliente")
        Paso1("BRILLANTE", "10X15", "13X18")
        ' The folder gets four entries: a JPEG, a JPEG in a subfolder with an upper-case
        ' extension, a text file, and a name that starts with a dot and a dash.
        Foto("a.jpg")
        Foto("sub/b.JPG")
        File.WriteAllText(Path.Combine(carpeta, "notas.txt"), "x")
        Foto(".-oculta.jpg")
        Ui.Responder()
        Ui.Hacer(Sub() Soltar(carpeta))
        ' A message is expected for the rejected entries, and the grid keeps two rows.
        Assert.True(Ui.Mensaje("Solo se admiten archivos"))
        Assert.Equal(2, Ui.Leer(Function() F.wizard_p2.DataGrid_archivos.RowCount))
        Assert.Equal(4, Ui.Leer(Function() F.wizard_p2.DataGrid_archivos.ColumnCount))
        ' One copy of each size for each file: 2 x 10 + 2 x 15.
        Assert.Matches("^\$50[.,]00$", Ui.Leer(Function() F.wizard_p2.Text_precios.Text))
        ' Three copies of every row triple the quote: 3 x 50 = 150.
        Ui.Hacer(Sub()
                     F.wizard_p2.txt_uni_cant.Text = "3"
                     F.wizard_p2.CheckBox_uni_cant.Checked = True
                 End Sub)
        Assert.Matches("^\$150[.,]00$", Ui.Leer(Function() F.wizard_p2.Text_precios.Text))

        Ui.Responder(DialogResult.Yes)
        Ui.Hacer(Sub() F.wizard_p2.Btn_Siguiente.PerformClick())
        Assert.True(Ui.Esperar(Function() Ui.Abierta("Wizard_P3")))
        Dim orden = CInt(Valor("select max(id_orden) from ordenes"))
        ' The saved quote matches the screen, and each of the two files gets one row per size,
        ' which gives four rows with 3 copies each.
        Assert.Equal(150D, CDec(Valor("select cotizacion from ordenes where id_orden = " & orden)))
        Assert.Equal(4L, CLng(Valor("select count(*) from archivos where copias = 3 and id_orden = " & orden)))
        Assert.Equal(1, Ui.Leer(Function() F.Wizard_P3.DataGrid_ordenes.RowCount))
    End Sub

    ''' <summary>Makes one order from Wizard_P1 to Wizard_P3 with one copy of each file.</summary>
    Private Sub Orden(medida As String, ParamArray fotos As String())
        Paso1("BRILLANTE", medida)
        Ui.Responder(DialogResult.Yes)
        Ui.Hacer(Sub() Soltar(fotos))
        Ui.Hacer(Sub() F.wizard_p2.Btn_Siguiente.PerformClick())
        ' Each call ends only once Wizard_P3 is open, so the next step can rely on it.
        Assert.True(Ui.Esperar(Function() Ui.Abierta("Wizard_P3")))
    End Sub

    <Fact>
    Public Sub El_paso_3_junta_las_ordenes_de_la_sesion_y_borra_la_elegida()
        Entrar("cliente")
        Orden("10X15", Foto("a.jpg", 40))
        Ui.Hacer(Sub() F.Wizard_P3.Btn_nueva_orden.PerformClick())
        Assert.True(Ui.Leer(Function() F.Wizard_P1.Visible))
        ' A 120-pixel photo makes the second file's size differ from the first, so the size check
        ' below proves the right file was measured.
        Dim c = Foto("c.jpg", 120)
        Orden("13X18", c)
        Dim segunda = CInt(Valor("select max(id_orden) from ordenes"))
        Assert.Equal(New FileInfo(c).Length, CLng(Valor("select size from archivos where id_orden = " & segunda)))
        Assert.Equal(2, Ui.Leer(Function() F.Wizard_P3.DataGrid_ordenes.RowCount))

        Ui.Responder(DialogResult.Yes)
        ' Double-clicking row 1 picks the second order, and the Yes answer confirms its deletion.
        Ui.Hacer(Sub() GetType(DataGridView).GetMethod("OnCellMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic) _
                     .Invoke(F.Wizard_P3.DataGrid_ordenes, {New DataGridViewCellMouseEventArgs(0, 1, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))}))
        Assert.True(Ui.Mensaje("Se Borro la orden " & segunda))
        Assert.Equal(0L, CLng(Valor("select count(*) from ordenes where id_orden = " & segunda)))
        Assert.Equal(0L, CLng(Valor("select count(*) from archivos where id_orden = " & segunda)))
        ' Only the first order's single file remains in the shared Dt_archivos table.
        Assert.Equal(1, Torlavo.wizard_p2.Dt_archivos.Rows.Count)
    End Sub

    <Fact>
    Public Sub Subir_envia_cada_archivo_a_la_carpeta_de_su_orden_y_lo_marca()
        Entrar("cliente")
        Orden("10X15", Foto("a.jpg", 40), Foto("b.jpg", 80))
        Ui.Hacer(Sub() F.Wizard_P3.Btn_nueva_orden.PerformClick())
        Orden("13X18", Foto("c.jpg", 120), Foto("d.jpg", 160))
        ' Button1 on Wizard_P3 leads to Subida_final, whose start button runs the upload for both
        ' orders.
        Ui.Hacer(Sub() F.Wizard_P3.Button1.PerformClick())
        Ui.Hacer(Sub() F.Subida_final.Btn_start_upload.PerformClick())
        Assert.True(Ui.Esperar(Function() Ui.Abierta("Resumen_ordenes"), 60))

        ' Each file must arrive with the same length in a folder named after its order id under
        ' the FTP root.
        For Each fila As DataRow In Torlavo.wizard_p2.Dt_archivos.Rows
            Dim enviado = Path.Combine("/tmp/torlavo-ftp", CStr(fila("Id_Orden")), CStr(fila("Nombre")))
            Assert.Equal(New FileInfo(CStr(fila("path"))).Length, New FileInfo(enviado).Length)
        Next
        Assert.Equal(4L, CLng(Valor("select count(*) from archivos where flag = 'OK'")))
        Assert.Equal(100, Ui.Leer(Function() F.Subida_final.ProgressBar1.Value))
        ' Column 2 of the summary holds the uploaded count, which is two for each order.
        Assert.Equal({"2", "2"}, Ui.Leer(Function() F.Resumen_ordenes.DataGrid_resumen.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray()))
    End Sub

    <Fact>
    Public Sub Una_subida_rechazada_no_marca_nada_y_el_resumen_lo_dice()
        ' With a wrong FTP password every transfer fails, so no file is flagged OK and the summary
        ' shows 0.
        Valor("update configuracion set PASS_FTP = 'mala'")
        Entrar("sincotizar")
        Orden("10X15", Foto("a.jpg"))
        Ui.Hacer(Sub() F.Wizard_P3.Button1.PerformClick())
        Ui.Hacer(Sub() F.Subida_final.Btn_start_upload.PerformClick())
        Assert.True(Ui.Esperar(Function() Ui.Abierta("Resumen_ordenes"), 60))
        Assert.Equal(0L, CLng(Valor("select count(*) from archivos where flag = 'OK'")))
        Assert.Equal("0", Ui.Leer(Function() CStr(F.Resumen_ordenes.DataGrid_resumen.Rows(0).Cells(2).Value)))
    End Sub
    <Fact>
    Public Sub Cancelar_la_subida_y_responder_no_la_termina_con_su_resumen()
        Entrar("cliente")
        Orden("10X15", Foto("a.jpg"))
        Ui.Hacer(Sub() F.Wizard_P3.Button1.PerformClick())
        Ui.Responder(DialogResult.No)
        ' Start and cancel run in the same UI call. The cancel button is shown first because
        ' PerformClick does nothing on a hidden button.
        Ui.Hacer(Sub()
                     F.Subida_final.Btn_start_upload.PerformClick()
                     F.Subida_final.Btn_cancel_upload.Show()
                     F.Subida_final.Btn_cancel_upload.PerformClick()
                 End Sub)
        Assert.True(Ui.Esperar(Function() Ui.Abierta("Resumen_ordenes"), 60))
        ' The cancel question is asked exactly once, and the order's one file still ends flagged
        ' OK.
        Assert.Equal(1, Ui.Leer(Function() Ui.Mensajes.Where(Function(m) m.Contains("Quiere cancelar la subida")).Count()))
        Assert.Equal(1L, CLng(Valor("select count(*) from archivos where flag = 'OK'")))
    End Sub

    <Fact>
    Public Sub Los_fallos_de_la_base_avisan_y_dejan_reintentar_cada_paso()
        Entrar("cliente")
        Ui.Hacer(Sub()
                     Marcar(F.Wizard_P1.CheckedListBox_papel, "BRILLANTE")
                     Marcar(F.Wizard_P1.CheckedListBox_tamaño_papel, "10X15")
                 End Sub)
        ' Renaming precios makes the Next query fail with MySQL's missing-table error. The step
        ' stays on Wizard_P1 and succeeds once the name is restored.
        Valor("rename table precios to precios_x")
        Ui.Hacer(Sub() F.Wizard_P1.Btn_Siguiente.PerformClick())
        Assert.True(Ui.Mensaje("doesn't exist"))
        Assert.True(Ui.Leer(Function() F.Wizard_P1.Visible))
        Valor("rename table precios_x to precios")
        Ui.Hacer(Sub() F.Wizard_P1.Btn_Siguiente.PerformClick())

        Ui.Hacer(Sub() Soltar(Foto("a.jpg")))
        Valor("rename table ordenes to ordenes_x")
        Ui.Responder(DialogResult.Yes)
        Ui.Hacer(Sub() F.wizard_p2.Btn_Siguiente.PerformClick())
        ' The save runs in BackgroundWorker1, so the test waits for it to finish before looking
        ' for the error.
        Ui.Esperar(Function() Not F.wizard_p2.BackgroundWorker1.IsBusy)
        Assert.True(Ui.Mensaje("doesn't exist"))
        ' No upload of files starts for an order that was not saved, and the quote stays.
        Assert.Matches("^\$10[.,]00$", Ui.Leer(Function() F.wizard_p2.Text_precios.Text))
        Valor("rename table ordenes_x to ordenes")
        Ui.Responder(DialogResult.Yes)
        Ui.Hacer(Sub() F.wizard_p2.Btn_Siguiente.PerformClick())
        Assert.True(Ui.Esperar(Function() Ui.Abierta("Wizard_P3")))
        ' After the retry only one file row exists, so the failed attempt left none behind.
        Assert.Equal(1L, CLng(Valor("select count(*) from archivos")))

        ' With configuracion empty, starting the upload shows a connection message and keeps the
        ' start button enabled; closing with the answer No keeps Subida_final open.
        Valor("delete from configuracion")
        Ui.Responder()
        Ui.Hacer(Sub()
                     F.Wizard_P3.Button1.PerformClick()
                     F.Subida_final.Btn_start_upload.PerformClick()
                 End Sub)
        Assert.True(Ui.Mensaje("Revise su conexion"))
        Assert.True(Ui.Leer(Function() F.Subida_final.Btn_start_upload.Enabled))
        Ui.Responder(DialogResult.No)
        Ui.Hacer(Sub() F.Subida_final.Close())
        Assert.True(Ui.Leer(Function() F.Subida_final.Visible))
    End Sub

    <Fact>
    Public Sub El_mostrador_guarda_la_orden_con_el_cliente_elegido()
        Entrar("mostrador")
        ' The mostrador user sees the box for a temporary customer name.
        Assert.True(Ui.Leer(Function() F.Wizard_P1.TextBox_user_temp.Visible))
        Ui.Hacer(Sub() F.Wizard_P1.CheckBox_user_existente.Checked = True)
        Assert.Contains("sincotizar", Ui.Leer(Function() Items(F.Wizard_P1.Combo_user_temp)))
        ' Choosing an existing customer stores that name as usuario_temp on the order.
        Ui.Hacer(Sub() F.Wizard_P1.Combo_user_temp.SelectedValue = "sincotizar")
        Orden("10X15", Foto("a.jpg"))
        Assert.Equal("sincotizar", Valor("select usuario_temp from ordenes"))
    End Sub

    <Fact>
    Public Sub Las_carpetas_llevan_el_archivo_de_muestra_y_el_texto()
        Entrar("cliente")
        Paso1("CARPETAS_VELVEZA", "CARPETA_A4")
        ' The folder paper puts its sample file into the grid without any drop, quoted at $50.00.
        Assert.Equal("carpetas_velveza.jpg", Ui.Leer(Function() CStr(F.wizard_p2.DataGrid_archivos.Rows(0).Cells("Archivos").Value)))
        Assert.Matches("^\$50[.,]00$", Ui.Leer(Function() F.wizard_p2.Text_precios.Text))
        Ui.Responder(DialogResult.Yes)
        Ui.Hacer(Sub()
                     F.wizard_p2.Txt_comentario.Text = "Juan y Ana"
                     F.wizard_p2.Btn_Siguiente.PerformClick()
                 End Sub)
        Assert.True(Ui.Esperar(Function() Ui.Abierta("Wizard_P3")))
        Assert.Equal("Juan y Ana", Valor("select comentarios from ordenes"))
        ' The sample file is saved with the chosen folder size as its medida.
        Assert.Equal("CARPETA_A4", Valor("select medida from archivos where nombre = 'carpetas_velveza.jpg'"))
    End Sub

    <Theory>
    <InlineData("CARPETAS_VELVEZA_REIMPRESAS")>
    <InlineData("CARPETAS_DISCONTINUA_REIMP")>
    Public Sub Las_reimpresiones_cotizan_copias_por_precio_mas_el_recargo_de_su_banda(papel As String)
        ' The second case renames the paper and its price column, so the same prices are reached
        ' under that other name.
        If papel <> "CARPETAS_VELVEZA_REIMPRESAS" Then
            Valor("update papel set descripcion = '" & papel & "' where descripcion = 'CARPETAS_VELVEZA_REIMPRESAS'")
            Valor("alter table precios rename column CARPETAS_VELVEZA_REIMPRESAS to " & papel)
        End If
        Entrar("cliente")
        Paso1(papel, "CARPETA_A5", "CARPETA_A4")
        ' Checking A5 and then A4 leaves only A4 checked, and sel_tamaño follows the last choice.
        Assert.Equal(1, Ui.Leer(Function() F.Wizard_P1.CheckedListBox_tamaño_papel.CheckedItems.Count))
        Assert.Equal("CARPETA_A4", Torlavo.Wizard_P1.sel_tamaño)
        Ui.Hacer(Sub()
                     F.wizard_p2.Cmb_tipo_trabajo.SelectedItem = "Imprimir solo Texto"
                     ' Setting SelectedItem does not raise DropDownClosed, so the protected
                     ' OnDropDownClosed is invoked to run the work-type handler.
                     GetType(ComboBox).GetMethod("OnDropDownClosed", BindingFlags.Instance Or BindingFlags.NonPublic) _
                         .Invoke(F.wizard_p2.Cmb_tipo_trabajo, {EventArgs.Empty})
                     F.wizard_p2.combo_uni_cant.SelectedItem = 150
                 End Sub)
        ' 150 copies x 2 + the "100-199" band, 10.
        Assert.Matches("^\$310[.,]00$", Ui.Leer(Function() F.wizard_p2.Text_precios.Text))
        Ui.Responder(DialogResult.Yes)
        Ui.Hacer(Sub() F.wizard_p2.Btn_Siguiente.PerformClick())
        ' Text-only work needs the comment. The text is then saved with "_(Texto)" appended, and
        ' the sample file gets the 150 copies.
        Assert.True(Ui.Mensaje("Complete el TEXTO para continuar!"))
        Ui.Responder(DialogResult.Yes)
        Ui.Hacer(Sub()
                     F.wizard_p2.Txt_comentario.Text = "Feliz dia"
                     F.wizard_p2.Btn_Siguiente.PerformClick()
                 End Sub)
        Assert.True(Ui.Esperar(Function() Ui.Abierta("Wizard_P3")))
        Assert.Equal("Feliz dia_(Texto)", Valor("select comentarios from ordenes"))
        Assert.Equal(150L, CLng(Valor("select copias from archivos where nombre = 'carpetas_preimpresas.jpg'")))
    End Sub

    <Fact>
    Public Sub Repetidos_cantidades_invalidas_y_volver_atras_dejan_la_orden_limpia()
        Entrar("cliente")
        Paso1("BRILLANTE", "10X15")
        Foto("x/a.jpg")
        ' Two files named a.jpg in different subfolders count as repeated names, so the whole drop
        ' is refused and the grid stays empty.
        Foto("y/a.jpg")
        Ui.Responder()
        Ui.Hacer(Sub() Soltar(carpeta))
        Assert.True(Ui.Mensaje("esta repetido"))
        Assert.Equal(0, Ui.Leer(Function() F.wizard_p2.DataGrid_archivos.RowCount))

        Ui.Hacer(Sub() Soltar(Foto("b.jpg")))
        Ui.Hacer(Sub()
                     ' A non-numeric count is refused and unchecks the box, and 2000 is refused
                     ' for not being below 1000.
                     F.wizard_p2.txt_uni_cant.Text = "dos"
                     F.wizard_p2.CheckBox_uni_cant.Checked = True
                 End Sub)
        Assert.True(Ui.Mensaje("Inserte solamente valores numericos enteros"))
        Assert.False(Ui.Leer(Function() F.wizard_p2.CheckBox_uni_cant.Checked))
        Ui.Hacer(Sub()
                     F.wizard_p2.txt_uni_cant.Text = "2000"
                     F.wizard_p2.CheckBox_uni_cant.Checked = True
                 End Sub)
        Assert.True(Ui.Mensaje("inferior a 1000"))
        Ui.Hacer(Sub() F.wizard_p2.CheckBox_uni_cant.Checked = False)
        Ui.Hacer(Sub()
                     ' A count of 0 followed by Next is expected to ask for a size.
                     F.wizard_p2.txt_uni_cant.Text = "0"
                     F.wizard_p2.CheckBox_uni_cant.Checked = True
                     F.wizard_p2.Btn_Siguiente.PerformClick()
                 End Sub)
        Assert.True(Ui.Mensaje("Por favor seleccione al menos una medida"))

        ' Going back clears step 1's paper choice, and the next order saves only c.jpg, so b.jpg
        ' from the abandoned order is not kept.
        Ui.Hacer(Sub() F.wizard_p2.btn_volver.PerformClick())
        Assert.True(Ui.Leer(Function() F.Wizard_P1.Visible))
        Assert.Equal(0, Ui.Leer(Function() F.Wizard_P1.CheckedListBox_papel.CheckedItems.Count))
        Orden("13X18", Foto("c.jpg"))
        Assert.Equal("c.jpg", Valor("select group_concat(nombre) from archivos"))
    End Sub
End Class
