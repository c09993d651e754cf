' Collects one print order's files after Wizard_P1, lets the user set copies per size, quotes the
' order and writes it to MySQL. Btn_Abrir_Click turns each batch from the dialog, a drop or a
' carpetas placeholder into pending Dt_archivos rows with Id_Orden 0, plus grid rows with one
' quantity combo per size. Each cell change reruns CellValueChanged, which keeps monto_orden
' current. Siguiente_Click inserts the order, reads its id back, stamps the pending rows and
' starts BackgroundWorker1, which inserts the archivos rows and then opens Wizard_P3. Option
' Compare Text makes string comparisons here ignore case.
Option Compare Text
Imports System.IO
Imports System.Security.Permissions
Imports MySql.Data.MySqlClient
Public Class wizard_p2
    ''' <summary>
    ''' These parallel arrays follow the current batch of picked or dropped files and hold each
    ''' file's name, full path and size in bytes. Btn_Abrir_Click re-dimensions them to one slot
    ''' more than the batch. A file whose name starts with ".-" leaves its slot Nothing, and the
    ''' grid-filling loops use that to skip the index.
    ''' </summary>
    Public Shared a_archivos(6) As String
    Public Shared a_archivos_full(6) As String
    Public Shared a_archivos_size(6) As Decimal
    ''' <summary>
    ''' A Shared initializer runs once, when the class is first used. The field then keeps
    ''' Wizard_P1's value until Siguiente_Click copies it again before the insert. The order insert
    ''' and DoWork bind this field as papel. Load, Btn_Abrir_Click and CellValueChanged each declare
    ''' a local of the same name, read from the checked paper list instead.
    ''' </summary>
    Public Shared sel_papel As String = Wizard_P1.sel_papel
    ''' <summary>
    ''' This is the placeholder order id. Every row added to Dt_archivos gets this value (0) until
    ''' Siguiente_Click replaces it with the real id. As a result, the "Id_Orden=0" filters
    ''' throughout select the files of the order being prepared.
    ''' </summary>
    Public Shared count_orden As Integer = 0
    ''' <summary>
    ''' Holds this client's orders for the session. Siguiente_Click reads its last row as the new
    ''' order id, and DoWork reads that row again. RunWorkerCompleted then replaces it with the
    ''' summary table shown by Wizard_P3.
    ''' </summary>
    Public Shared dt_ordenes As New DataTable
    ''' <summary>
    ''' The table is Shared, so rows stamped with earlier order ids stay in it; only pending rows
    ''' (Id_Orden 0) belong to the current order. Its columns are added by name only, which makes
    ''' them String columns, so Id_Orden and Size are stored as text.
    ''' </summary>
    Public Shared Dt_archivos As New DataTable
    ''' <summary>
    ''' CellValueChanged reads the second column of row n as the unit price of the n-th size column
    ''' and counts DBNull as 0. The first loop there indexes it without a guard, so it must hold a
    ''' row per size column before quantities change.
    ''' </summary>
    Public Shared dt_precios As New DataTable
    ''' <summary>
    ''' Copied from Login when the form is constructed. Both values are bound as the client and
    ''' session of the new order and filter the order lists read back.
    ''' </summary>
    Dim id_user As Integer = Login.id_user
    Dim id_sesion As Integer = Login.id_sesion
    Dim mysqlconn As MySqlConnection
    Dim command As MySqlCommand
    Dim da As MySqlDataAdapter
    Dim query, query2 As String
    ''' <summary>
    ''' Btn_Abrir_Click sets it to the number of pending rows. Siguiente_Click then overwrites it
    ''' with the grid row count, which is what the order's archivos column receives.
    ''' </summary>
    Dim tot_files As Integer
    Public Shared flag_controles As Boolean
    ''' <summary>
    ''' Holds the size names chosen in Wizard_P1. Each becomes one quantity column whose Name is the
    ''' size, so Siguiente_Click and DoWork address cells by these strings.
    ''' </summary>
    Dim selected_tamaños As String() = Wizard_P1.selected_tamaños
    ''' <summary>
    ''' The quote total is rebuilt from zero on every grid change. It is shown in Text_precios and
    ''' in the confirmation message, and it is stored as the order's cotizacion.
    ''' </summary>
    Dim monto_orden As Decimal
    ''' <summary>
    ''' Stays False until the first load finishes, so the per-size price loop in CellValueChanged
    ''' does not run while the grid is still being built.
    ''' </summary>
    Dim flag_fin_datagrid As Boolean = False
    ''' <summary>
    ''' Rows 0 to 1000 form the item list of every quantity combo column, so a file can get 0 to
    ''' 1000 copies per size.
    ''' </summary>
    Dim dt_combo As New DataTable
    ''' <summary>
    ''' Holds the paths from the last drop, after folders are expanded and unsupported extensions
    ''' removed. Btn_Abrir_Click reads it when flag_drag_drop is set.
    ''' </summary>
    Dim MyFiles() As String
    ''' <summary>
    ''' DragDrop sets it just before calling Btn_Abrir_Click, so that method reads MyFiles instead
    ''' of opening the dialog. It is cleared at the end of a completed load.
    ''' </summary>
    Dim flag_drag_drop As Boolean
    ''' <summary>
    ''' A running sum built in CellValueChanged. Only zero versus non-zero matters: zero means no
    ''' copies in any size, and that blocks Siguiente_Click.
    ''' </summary>
    Dim flag_cero_file_sel As Integer
    ''' <summary>
    ''' Tells Btn_Abrir_Click to add one generated placeholder file from My Documents instead of
    ''' user files. It is set right before the direct calls from Load and from the Imprimir solo
    ''' Texto choice.
    ''' </summary>
    Dim flag_carpetas As Boolean
    ''' <summary>
    ''' When True, the next Closing event is a navigation done by code and passes without the exit
    ''' prompt. The Closing handler then resets it.
    ''' </summary>
    Public Shared flag_close As Boolean
    ''' <summary>
    ''' The first row of precios_plus. Its columns, named by copy-count ranges, hold the surcharge
    ''' added to reprint quotes.
    ''' </summary>
    Dim dt_precio_plus As New DataTable

    ''' <summary>
    ''' Loads the surcharge table and the combo source, then sets up the controls for one of three
    ''' families: new carpetas, reprinted carpetas, or any other paper with user files. For new
    ''' carpetas it finishes by loading the placeholder file at once.
    ''' </summary>
    Private Sub wizard_p2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        flag_close = False
        Btn_Abrir.Show()
        Label4.Show()
        Cmb_tipo_trabajo.SelectedItem = Nothing
        Me.CenterToScreen()
        mysqlconn = New MySqlConnection
        mysqlconn.ConnectionString = My.Settings.Conexion
        Dim strSQL As String
        strSQL = "select * from precios_plus"
        Try
            ' If a MySqlException occurs, the surcharge table stays empty and only a log entry is
            ' written. The reprint quote then fails inside its own Try and keeps the grid-based
            ' amount.
            mysqlconn.Open()
            da = New MySqlDataAdapter(strSQL, mysqlconn)
            da.SelectCommand.CommandTimeout = 120
            da.Fill(dt_precio_plus)
            mysqlconn.Close()
        Catch ex As MySqlException
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
        End Try

        Dim sel_rowview As DataRowView
        ' The first checked item of Wizard_P1's paper list decides the mode, and its display
        ' column gives the paper name compared below. The list needs at least one checked item,
        ' because CheckedItems(0) is read without a check.
        sel_rowview = Wizard_P1.CheckedListBox_papel.CheckedItems(0)
        Dim sel_row As DataRow = sel_rowview.Row
        Dim sel_papel As String = sel_row(Wizard_P1.CheckedListBox_papel.DisplayMember).ToString

        dt_combo.Columns.Add("index")
        ' Adds 1001 rows, values 0 through 1000, used by every quantity combo.
        For i As Integer = 0 To 1000
            Dim dr = dt_combo.NewRow()
            dr("index") = i
            dt_combo.Rows.Add(dr)
        Next

        ' "SI" turns on the quote display. Otherwise the price label and box stay hidden, although
        ' monto_orden is still computed.
        If Login.flag_cotizacion = "SI" Then
            Label2.Visible = True
            Text_precios.Visible = True
        Else
            Label2.Visible = False
            Text_precios.Visible = False
        End If
        ' Siguiente stays disabled until a Btn_Abrir_Click run reaches its end.
        Btn_Siguiente.Enabled = False
        Label5.Text = "Total de archivos: " & 0

        ' New carpetas take no user files. A jpg placeholder is created or rewritten in My
        ' Documents and then added as the order's only file, so the grid and the insert path work
        ' unchanged.
        If sel_papel = "CARPETAS_VELVEZA" Or sel_papel = "CARPETAS_DISCONTINUA" Then
            Btn_Abrir.Hide()
            Label1.Text = "TEXTO A SER IMPRESO"
            Label4.Text = "SELECCIONAR CANTIDAD DE CARPETAS"
            CheckBox_uni_cant.Hide()
            txt_uni_cant.Hide()
            DataGrid_archivos.AllowDrop = False
            Dim documentos As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            Dim Perm As New FileIOPermission(FileIOPermissionAccess.AllAccess, documentos)
            ' The demand runs before any file access, and an exception from it is not caught here.
            Perm.Demand()
            Dim NuevoArchivo As String = documentos & "\" & "carpetas_velveza.jpg"
            If System.IO.File.Exists(NuevoArchivo) = False Then
                Call System.IO.File.Create(NuevoArchivo).Dispose()
            End If
            ' Opened with append set to False, so any earlier content of the placeholder is
            ' replaced.
            Dim objWriter As New System.IO.StreamWriter(NuevoArchivo, False)
            Try
                objWriter.Write("xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx" & System.Environment.NewLine)
                objWriter.Dispose()

            Catch Except As Exception
                MessageBox.Show(Except.Message)
            End Try
            ' Set right before the direct call so Btn_Abrir_Click takes its placeholder branch.
            ' Nothing is passed for sender and e because that handler reads neither.
            flag_carpetas = True
            Btn_Abrir_Click(Nothing, Nothing)
        ElseIf sel_papel = "CARPETAS_VELVEZA_REIMPRESAS" Or sel_papel = "CARPETAS_DISCONTINUA_REIMP" Then
            Label1.Text = "TEXTO A SER IMPRESO"
            Label4.Text = "SELECCIONAR EL O LOS ARCHIVOS A SER IMPRESOS"
        Else
            Label1.Text = "Comentarios"
            Label4.Text = "Primero selccione todos los archivos de la orden y por ultimo la cantidad de copias por foto."
        End If

        ' For reprints, one quantity from combo_uni_cant (1 to 1000) applies to all files, and the
        ' size columns are hidden later. The open button and drops stay off until a work type is
        ' chosen in Cmb_tipo_trabajo.
        If sel_papel = "CARPETAS_VELVEZA_REIMPRESAS" Or sel_papel = "CARPETAS_DISCONTINUA_REIMP" Then
            Label6.Show()
            Label1.Text = "TEXTO A SER IMPRESO"
            Label4.Text = "SELECCIONAR EL O LOS ARCHIVOS A SER IMPRESOS"
            Label7.Show()
            CheckBox_uni_cant.Hide()
            txt_uni_cant.Hide()
            Cmb_tipo_trabajo.Show()
            Btn_Abrir.Enabled = False
            DataGrid_archivos.AllowDrop = False
            Txt_comentario.Enabled = False
            combo_uni_cant.Show()
            For i As Integer = 1 To 1000
                combo_uni_cant.Items.Add(i)
            Next
            ' Selecting index 0 fires combo_uni_cant_SelectedIndexChanged. No work type is
            ' selected yet, so the reprint formula's exception is swallowed and the price shows
            ' $0.
            combo_uni_cant.SelectedIndex = 0
        ElseIf sel_papel = "CARPETAS_VELVEZA" Or sel_papel = "CARPETAS_DISCONTINUA" Then
            Label1.Text = "TEXTO A SER IMPRESO"
            Label4.Text = "SELECCIONAR CANTIDAD DE CARPETAS"
        Else
            Label1.Text = "Comentarios"
            Label4.Text = "Primero selccione todos los archivos de la orden y por ultimo la cantidad de copias por foto."
            Label7.Hide()
        End If
    End Sub

    ''' <summary>
    ''' The core loader, shared by the button, drops and the carpetas paths. It adds the new files
    ''' as pending Dt_archivos rows and removes duplicates and ".-" names. It builds the grid
    ''' columns once and appends grid rows. Then it sets every quantity to 1 and enables Siguiente.
    ''' Callers choose the source through flag_carpetas and flag_drag_drop, which are cleared at the
    ''' end.
    ''' </summary>
    Private Sub Btn_Abrir_Click(sender As Object, e As EventArgs) Handles Btn_Abrir.Click

        ' The Shared table keeps its schema between form instances, so the columns are added only
        ' on the first run.
        If Dt_archivos.Columns.Count = 0 Then
            Dt_archivos.Columns.Add("Id_Orden")
            Dt_archivos.Columns.Add("Nombre")
            Dt_archivos.Columns.Add("Size")
            Dt_archivos.Columns.Add("path")
            Dt_archivos.Columns.Add("Estado")
            Dt_archivos.Columns.Add("Flag_Resize")
        End If

        Dim sel_rowview As DataRowView
        sel_rowview = Wizard_P1.CheckedListBox_papel.CheckedItems(0)
        Dim sel_row As DataRow = sel_rowview.Row
        Dim sel_papel As String = sel_row(Wizard_P1.CheckedListBox_papel.DisplayMember).ToString

        ' This is the placeholder path. A reprint with a photo work type jumps to normal file
        ' selection instead. Text-only reprints use carpetas_preimpresas.jpg and new carpetas use
        ' carpetas_velveza.jpg; the caller creates each file first.
        If flag_carpetas Then
            Dim newrow As DataRow = Dt_archivos.NewRow
            ' If FileInfo.Length or the work-type lookup throws, the empty Catch lets control fall
            ' past End If to archivos_nuevos, so the file dialog opens instead.
            Try


                If sel_papel = "CARPETAS_VELVEZA_REIMPRESAS" Or sel_papel = "CARPETAS_DISCONTINUA_REIMP" Then
                    Dim sel_tipo_trabajo As String = Cmb_tipo_trabajo.SelectedItem.ToString
                    Select Case sel_tipo_trabajo
                        Case "Imprimir solo Foto"
                            ' VB allows GoTo to leave a Try block; the unused new row is simply
                            ' dropped.
                            GoTo archivos_nuevos
                        Case "Imprimir Foto y Texto"
                            GoTo archivos_nuevos
                        Case Else
                            Dim myFile As New FileInfo(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & "carpetas_preimpresas.jpg")
                            Dim sizeInBytes = myFile.Length
                            newrow.Item("Nombre") = "carpetas_preimpresas.jpg"
                            newrow.Item("path") = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & "carpetas_preimpresas.jpg"
                            newrow.Item("Size") = sizeInBytes
                            newrow.Item("Id_Orden") = count_orden
                    End Select
                Else
                    Dim myFile As New FileInfo(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & "carpetas_velveza.jpg")
                    Dim sizeInBytes = myFile.Length
                    newrow.Item("Nombre") = "carpetas_velveza.jpg"
                    newrow.Item("path") = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & "carpetas_velveza.jpg"
                    newrow.Item("Size") = sizeInBytes
                    newrow.Item("Id_Orden") = count_orden
                End If
                Dt_archivos.Rows.Add(newrow)
                ' Skips file selection and the index-based grid filling, because the flag_carpetas
                ' block further down puts the placeholder row in the grid.
                GoTo controlo_repetidos

            Catch ex As Exception

            End Try

        End If
archivos_nuevos:
        ' Drops are handled in the Try below; this branch only serves the dialog.
        If flag_drag_drop Then

        Else
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.Filter = "Torlavo (*.JPG; *.PDF; *.TIF; *.TIFF; *.JPEG)|*.JPG; *.PDF; *.tif; *.tiff; *.jpeg"
            'VERIFICO SI SE SELECIONARON O NO ARCHIVOS
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                Label3.Text = "PROCESANDO INFORMACION, POR FAVOR ESPERE..."
                Label3.Refresh()
                ' Each array gets Count+1 slots. The extra last slot stays Nothing, and the grid
                ' loops, which stop at Count-1, never read it.
                ReDim a_archivos(OpenFileDialog1.FileNames.Count)
                ReDim a_archivos_full(OpenFileDialog1.FileNames.Count)
                ReDim a_archivos_size(OpenFileDialog1.FileNames.Count)

                For a As Integer = 0 To OpenFileDialog1.FileNames.Count - 1
                    ' Names that begin with ".-" are not added to Dt_archivos, and their array
                    ' slots stay Nothing, which the grid loop counts as skipped.
                    If Path.GetFileName(OpenFileDialog1.FileNames(a)).StartsWith(".-") Then
                    Else
                        a_archivos(a) = Path.GetFileName(OpenFileDialog1.FileNames(a))
                        a_archivos_full(a) = OpenFileDialog1.FileNames(a)
                        Dim myFile As New FileInfo(OpenFileDialog1.FileNames(a))
                        a_archivos_size(a) = myFile.Length
                        Dim newrow As DataRow = Dt_archivos.NewRow
                        ' The stored name is lowercased, ñ becomes n, spaces become underscores
                        ' and apostrophes are dropped, e.g. "Foto Niño's.JPG" becomes
                        ' "foto_ninos.jpg". The same rule is used when matching grid rows and in
                        ' DoWork. Without apostrophes, the Nombre='...' filters below stay well
                        ' formed.
                        newrow.Item("Nombre") = Replace(Replace(Replace(LCase(a_archivos(a)), "ñ", "n"), " ", "_"), "'", "")
                        newrow.Item("Size") = a_archivos_size(a)
                        newrow.Item("Id_Orden") = count_orden
                        newrow.Item("path") = a_archivos_full(a)
                        Dt_archivos.Rows.Add(newrow)
                    End If
                Next
            Else
                ' Cancelling the dialog leaves the tables, the grid and both flags unchanged.
                Exit Sub

            End If
        End If
        Try
            ' The drop batch is handled like the dialog batch. If one file's FileInfo.Length
            ' throws, the rest of the batch is skipped and only a log entry is written.
            If flag_drag_drop Then
                ReDim a_archivos(MyFiles.Length)
                ReDim a_archivos_full(MyFiles.Length)
                ReDim a_archivos_size(MyFiles.Length)

                For a As Integer = 0 To MyFiles.Length - 1
                    If Path.GetFileName(MyFiles(a)).StartsWith(".-") Then
                    Else
                        a_archivos(a) = Path.GetFileName(MyFiles(a))
                        a_archivos_full(a) = MyFiles(a)
                        Dim myFile As New FileInfo(MyFiles(a))
                        a_archivos_size(a) = myFile.Length
                        Dim newrow As DataRow = Dt_archivos.NewRow
                        newrow.Item("Nombre") = Replace(Replace(Replace(LCase(a_archivos(a)), "ñ", "n"), " ", "_"), "'", "")
                        newrow.Item("Size") = a_archivos_size(a)
                        newrow.Item("Id_Orden") = count_orden
                        newrow.Item("path") = a_archivos_full(a)
                        Dt_archivos.Rows.Add(newrow)
                    End If
                Next


            End If
        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
        End Try

controlo_repetidos:
        ' Groups the pending rows by name. rr("nombre") finds Nombre because DataRow lookup by
        ' name falls back to a case-insensitive match. The stored text "0" compares equal to 0 in
        ' this late-bound test.
        Dim repetidos = From rr In Dt_archivos
            Group rr By nombre = rr("nombre"), id_orden = rr("id_orden") Into Group
            Where id_orden = 0
            Select nombre, id_orden, cantidad = Group.Count()


        ' Collects every name taken out of Dt_archivos, so the matching grid rows can be removed
        ' afterwards. It is sized to the batch length plus one.
        Dim nombres_quitados(0) As String
        If flag_drag_drop Then
            ReDim nombres_quitados(MyFiles.Length)
        Else
            ReDim nombres_quitados(OpenFileDialog1.FileNames.Count)

        End If
        Dim cont As Integer = 0
        For Each element In repetidos
            If element.cantidad > 1 Then
                ' Every row with the repeated name is removed, the first copy included. The name
                ' is also queued in nombres_quitados so its grid rows go too, which means the file
                ' leaves the selection entirely.
                MessageBox.Show("El archivo " & element.nombre & " esta repetido y se quitara de la seleccion", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                nombres_quitados(cont) = element.nombre.ToString
                cont += 1

                ' The filter matches this name in every row of the Shared table, whatever order id
                ' the row carries.
                Dim delete_prod As DataRow() = Dt_archivos.Select("Nombre='" & element.nombre & "'")
                Try


                    For h As Integer = 0 To delete_prod.Count - 1
                        Dt_archivos.Rows.Remove(delete_prod(h))
                    Next
                Catch ex As Exception
                    Error_log.error_name = ex.Message
                    Error_log.error_number = ex.StackTrace
                    Error_log.Error_logueo()
                End Try
            End If
        Next

        Dim nombre_nulo As String
' The table cannot change while the LINQ query over it is enumerated, so after each removal
' control jumps back here and the query starts over. The pass ends when nothing matches. Like
' ignores case under Option Compare Text.
siga:
        'LIMPIO DEL DATATABLE LOS ARCHIVOS CUYO NOMBRE EMPIEZA CON ".-"
        Dim querynulos = From rr In Dt_archivos Where rr.Field(Of String)("Nombre") Like ".-*" Select rr.Field(Of String)("Nombre")
        Dim cont_nulos As Integer = 0
        For Each nombre_nulo In querynulos
            If nombre_nulo.Count > 0 Then
                nombres_quitados(cont_nulos) = nombre_nulo
                cont_nulos += 1

                Dim delete_prod As DataRow() = Dt_archivos.Select("Nombre='" & nombre_nulo & "'")
                Try


                    For h As Integer = 0 To delete_prod.Count - 1
                        Dt_archivos.Rows.Remove(delete_prod(h))
                    Next
                    GoTo siga
                Catch ex As Exception
                    Error_log.error_name = ex.Message
                    Error_log.error_number = ex.StackTrace
                    Error_log.Error_logueo()
                End Try

            End If

        Next

        ' Counts the pending files, which are this order's files after both clean-ups.
        tot_files = Dt_archivos.Select("Id_Orden=0").Length

        flag_controles = True
        selected_tamaños = Wizard_P1.selected_tamaños
        DataGrid_archivos.DefaultCellStyle.Font = New Font("Calibri", 10.25, FontStyle.Regular)
        DataGrid_archivos.ColumnHeadersDefaultCellStyle.Font = New Font("Calibri", 11, FontStyle.Regular)
        DataGrid_archivos.ColumnHeadersDefaultCellStyle.BackColor = Color.Aquamarine
        DataGrid_archivos.EnableHeadersVisualStyles = False
        DataGrid_archivos.RowHeadersVisible = False
        DataGrid_archivos.BackgroundColor = Color.White

        ' Grid columns are built once per grid. btn_volver clears them, so the next load rebuilds
        ' them for the sizes chosen then.
        For Each col As DataGridViewColumn In DataGrid_archivos.Columns
            If col.HeaderText = "Archivos" Then
                GoTo ya_esta
            End If
        Next

        Dim archivo_col As New DataGridViewTextBoxColumn()
        archivo_col.Name = "Archivos"
        DataGrid_archivos.Columns.Add(archivo_col)

        Dim directorio_imagen As New DataGridViewTextBoxColumn
        directorio_imagen.Name = "Directorio imagen"
        DataGrid_archivos.Columns.Add(directorio_imagen)

        ' Adds one combo column per size, named by the size, so the columns from index 2 follow
        ' the order of selected_tamaños. completo_dt_archivo and CellValueChanged rely on that
        ' layout. Empty cells display "0".
        For i As Integer = 0 To selected_tamaños.Count - 1
            Dim Selectcheck As New DataGridViewComboBoxColumn()
            Selectcheck.Name = selected_tamaños(i)
            Selectcheck.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGrid_archivos.Columns.Add(Selectcheck)
            Selectcheck.DataSource = dt_combo
            Selectcheck.DisplayMember = "index"
            Selectcheck.ValueMember = "index"
            DataGrid_archivos.Columns(selected_tamaños(i)).ValueType = GetType(Integer)
            Selectcheck.DefaultCellStyle.NullValue = "0"
            ' For reprints the size columns are hidden, because Siguiente_Click writes the
            ' combo_uni_cant quantity into the first one.
            If sel_papel = "CARPETAS_VELVEZA_REIMPRESAS" Or sel_papel = "CARPETAS_DISCONTINUA_REIMP" Then
                DataGrid_archivos.Columns(selected_tamaños(i)).Visible = False
            Else
                DataGrid_archivos.Columns(selected_tamaños(i)).Visible = True
            End If
        Next
ya_esta:

        If flag_drag_drop Then

        Else
            If flag_carpetas Then

            Else
                ' rowcount is the grid size before this batch, and cont_err counts the skipped
                ' slots so far. For example, with 3 existing rows and files a, .-b, c, file a
                ' lands in row 3 and c in row 2-1+3=4.
                Dim cont_err As Integer = 0
                Dim rowcount = DataGrid_archivos.RowCount

                For i As Integer = 0 To OpenFileDialog1.FileNames.Count - 1
                    If a_archivos(i) = Nothing Then
                        cont_err += 1
                    Else
                        DataGrid_archivos.Rows.Add()
                        DataGrid_archivos.Rows(i - cont_err + rowcount).Cells("Archivos").Value = a_archivos(i)
                        DataGrid_archivos.Rows(i - cont_err + rowcount).Cells("Directorio imagen").Value = a_archivos_full(i)
                    End If
                Next

            End If

        End If
        Try
            If flag_drag_drop Then

                ' Rows are placed the same way as for the dialog batch, but from the dropped list.
                Dim cont_err As Integer = 0
                Dim rowcount = DataGrid_archivos.RowCount

                For i As Integer = 0 To MyFiles.Length - 1
                    If a_archivos(i) = Nothing Then
                        cont_err += 1
                    Else
                        DataGrid_archivos.Rows.Add()
                        DataGrid_archivos.Rows(i - cont_err + rowcount).Cells("Archivos").Value = a_archivos(i)
                        DataGrid_archivos.Rows(i - cont_err + rowcount).Cells("Directorio imagen").Value = a_archivos_full(i)
                    End If

                Next


            End If
        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
        End Try
        Try
            ' In placeholder mode, adds one grid row at the end for each pending Dt_archivos row.
            If flag_carpetas Then
                Dim filas_seleccionadas As DataRow() = Dt_archivos.Select("Id_Orden=0")
                Dim tot_files = filas_seleccionadas.Count
                For i As Integer = 0 To tot_files - 1
                    DataGrid_archivos.Rows.Add()
                    Dim rowcount = DataGrid_archivos.Rows.Count - 1
                    DataGrid_archivos.Rows(rowcount).Cells("Archivos").Value = filas_seleccionadas(i).Item("Nombre")
                    DataGrid_archivos.Rows(rowcount).Cells("Directorio imagen").Value = filas_seleccionadas(i).Item("path")
                Next


            End If


        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
        End Try
        ' Removes every grid row whose normalized name matches a removed name. A removal shifts
        ' the indexes while the For bounds stay fixed, so the scan restarts through sigue after
        ' each one. Exit While runs only after a pass with no match.
        While 1 = 1
            For i As Integer = 0 To DataGrid_archivos.RowCount - 1
                For j As Integer = 0 To nombres_quitados.Count - 1
                    Dim cmp_datagrid As String
                    cmp_datagrid = DataGrid_archivos.Rows(i).Cells("Archivos").Value
                    cmp_datagrid = Replace(Replace(Replace(LCase(cmp_datagrid), "ñ", "n"), " ", "_"), "'", "")
                    Dim cmp_array As String
                    ' A local declared without an initializer inside a loop keeps its value
                    ' between iterations, so for an empty slot cmp_array still holds the earlier
                    ' name.
                    If Not IsNothing(nombres_quitados(j)) Then
                        cmp_array = nombres_quitados(j)
                    End If

                    If LCase(cmp_datagrid) = LCase(cmp_array) Then
                        Dim row As DataGridViewRow
                        row = DataGrid_archivos.Rows(i)
                        DataGrid_archivos.Rows.Remove(row)
                        GoTo sigue
                    End If
                Next
            Next

            Exit While
sigue:
        End While

        ' Both flags are cleared only here, so an early Exit Sub, such as a cancelled dialog,
        ' leaves them as they were.
        flag_drag_drop = False
        flag_carpetas = False
        DataGrid_archivos.AutoResizeColumns()
        ' Column 1 is "Directorio imagen", the full path, which DoWork reads but the user does not
        ' see.
        DataGrid_archivos.Columns(1).Visible = False
        ' From here on, every cell change recalculates the quote.
        flag_fin_datagrid = True
        Label3.Text = ""
        Btn_Siguiente.Enabled = True
        ' Writes 1 into every quantity cell. Each write fires CellValueChanged, so the quote
        ' reflects one copy per size per file when the load ends.
        completo_dt_archivo(selected_tamaños.Count, DataGrid_archivos.Rows.Count, 1)
        DataGrid_archivos.Columns("Archivos").ReadOnly = True

        ' Counts the pending rows, so after duplicate removal this can be lower than the number of
        ' files picked.
        Label5.Text = "Total de archivos: " & Dt_archivos.Select("id_orden=0").Count
    End Sub

    ''' <summary>
    ''' Writes the same quantity into every size cell, as text that readers convert with CInt. Size
    ''' columns start at index 2, after Archivos and Directorio imagen, so with 3 sizes it fills
    ''' columns 2 to 4 for rows 0 to _ROWSTOTAL-1.
    ''' </summary>
    Sub completo_dt_archivo(_COLUMAS_X_TAMAÑO As Integer, _ROWSTOTAL As Integer, _NUM_SEL As Integer)
        For i As Integer = 2 To _COLUMAS_X_TAMAÑO + 1
            For j As Integer = 0 To _ROWSTOTAL - 1
                DataGrid_archivos.Rows(j).Cells(i).Value = _NUM_SEL.ToString
            Next
        Next

    End Sub

    ''' <summary>
    ''' Validates the order and asks for confirmation. Then it inserts the ordenes row, reads its id
    ''' back, stamps the pending files with that id and starts the background insert of archivos
    ''' rows. An early exit leaves Dt_archivos untouched.
    ''' </summary>
    Private Sub Siguiente_Click(sender As Object, e As EventArgs) Handles Btn_Siguiente.Click
        ' Clear keeps the columns, so the Fill below reuses the same schema.
        dt_ordenes.Clear()

        Dim sel_rowview As DataRowView
        sel_rowview = Wizard_P1.CheckedListBox_papel.CheckedItems(0)
        Dim sel_row As DataRow = sel_rowview.Row
        Dim papel_seleccionado As String = sel_row(Wizard_P1.CheckedListBox_papel.DisplayMember).ToString

        ' The grid rows, not the pending Dt_archivos rows, set the file count stored with the
        ' order.
        tot_files = DataGrid_archivos.RowCount

        'FUCION PARA IGUALAR LAS CANTIDAD DE COPIAS EN EL CASO DE CANTIDAD AD CARPETAS ANTERIORES
        If papel_seleccionado = "CARPETAS_VELVEZA_REIMPRESAS" Or papel_seleccionado = "CARPETAS_DISCONTINUA_REIMP" Then
            ' Reprints use one quantity for all files: the combo_uni_cant value is copied into the
            ' first size column, and each write fires CellValueChanged.
            For i As Integer = 0 To DataGrid_archivos.RowCount - 1
                DataGrid_archivos.Rows(i).Cells(selected_tamaños(0)).Value = combo_uni_cant.SelectedItem
            Next
        End If

        'VERIFICA SI SE COMPLETO LA INFORMACION DE LA ORDEN ANTES DE PERMITIR SEGUIR

        Select Case papel_seleccionado
            ' Text-only reprints need only the comment text. Photo modes need at least one grid
            ' row and a non-zero flag_cero_file_sel, and photo-and-text needs both. Any other
            ' paper follows the photo rule.
            Case "CARPETAS_VELVEZA_REIMPRESAS", "CARPETAS_DISCONTINUA_REIMP", "CARPETAS_VELVEZA", "CARPETAS_DISCONTINUA"
                Select Case papel_seleccionado
                    Case "CARPETAS_VELVEZA_REIMPRESAS", "CARPETAS_DISCONTINUA_REIMP" 'CUANDO SE REIMPRIMEN
                        Dim sel_tipo_trabajo As String = Cmb_tipo_trabajo.SelectedItem.ToString
                        Select Case sel_tipo_trabajo
                            Case "Imprimir solo Texto"
                                If Txt_comentario.Text.Length < 1 Then
                                    MessageBox.Show("Complete el TEXTO para continuar!", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                End If
                            Case "Imprimir solo Foto"
                                If tot_files = 0 Then
                                    MessageBox.Show("Seleccione un archivo para continuar!", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                End If
                                If flag_cero_file_sel = 0 Then
                                    MessageBox.Show("Por favor seleccione al menos una medida para procesar la orden.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                End If
                            Case "Imprimir Foto y Texto"
                                If tot_files = 0 Then
                                    MessageBox.Show("Seleccione un archivo para continuar!", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                End If
                                If flag_cero_file_sel = 0 Then
                                    MessageBox.Show("Por favor seleccione al menos una medida para procesar la orden.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                End If

                                If Txt_comentario.Text.Length < 1 Then
                                    MessageBox.Show("Complete el TEXTO para continuar!", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                End If
                        End Select

                    Case "CARPETAS_VELVEZA", "CARPETAS_DISCONTINUA" 'CUANDO SE SUBEN ARCHIVOS NUEVOS A CARACRAZOS
                        If tot_files = 0 Then
                            MessageBox.Show("Seleccione un archivo para continuar!", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        If flag_cero_file_sel = 0 Then
                            MessageBox.Show("Por favor seleccione al menos una medida para procesar la orden.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                End Select


            Case Else
                If tot_files = 0 Then
                    MessageBox.Show("Seleccione un archivo para continuar!", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If flag_cero_file_sel = 0 Then
                    MessageBox.Show("Por favor seleccione al menos una medida para procesar la orden.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
        End Select


        '----------------------------------------------------
        'INICIO INSERT INTO TABLA PADRE 'ORDENES'
        '----------------------------------------------------
        mysqlconn = New MySqlConnection
        mysqlconn.ConnectionString = My.Settings.Conexion
        Dim result As Integer
        ' In quote mode the message shows monto_orden and the pending file count. For papers
        ' outside the carpetas family it adds a note that custom sizes are not priced.
        If Login.flag_cotizacion = "SI" Then
            ' This Like pattern covers all four carpetas paper names.
            If papel_seleccionado Like "CARPETA*" Then
                result = MessageBox.Show("Acepta generar la orden de trabajo por un total de $ " & monto_orden & " (archivos: " & Dt_archivos.Select("id_orden=0").Count & ") ?" & Environment.NewLine, "Orden de Trabajo", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            Else
                result = MessageBox.Show("Acepta generar la orden de trabajo por un total de $ " & monto_orden & " (archivos: " & Dt_archivos.Select("id_orden=0").Count & ") ?" & Environment.NewLine & Environment.NewLine & "RECUERDE QUE LAS MEDIDAS PERSONALIZADAS NO SERAN REFLEJADAS EN LA COTIZACION FINAL.", "Orden de Trabajo", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            End If
        Else
            result = MessageBox.Show("Acepta generar la orden de trabajo (archivos: " & Dt_archivos.Select("id_orden=0").Count & ") ? ", "Orden de Trabajo", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        End If

        If result = DialogResult.Yes Then

            Label5.Text = "Total de archivos: " & 0

            ' Refreshes the Shared sel_papel. The insert and DoWork bind this value, not the local
            ' papel_seleccionado.
            sel_papel = Wizard_P1.sel_papel

            Try
                Dim command As MySqlCommand
                ' Every branch below uses this same statement, so only the comment text differs.
                ' Each new order starts with estado 'subiendo'.
                Dim insert_orden As String = "INSERT INTO torlavo.ordenes(id_cliente, id_sesion, fecha_creacion, papel, archivos, cotizacion, estado, comentarios) VALUES (@id_cliente,@id_sesion,now(),@papel,@archivos,@cotizacion,'subiendo',@comentarios)"
                Dim comentario_orden As String = Txt_comentario.Text

                Try
                    ' Reprint comments get a suffix naming the work type. For example, the text
                    ' "abc" with Imprimir solo Foto is stored as "abc_(Foto)".
                    If papel_seleccionado = "CARPETAS_VELVEZA_REIMPRESAS" Or papel_seleccionado = "CARPETAS_DISCONTINUA_REIMP" Then
                        Dim sel_tipo_trabajo As String = Cmb_tipo_trabajo.SelectedItem.ToString
                        Select Case sel_tipo_trabajo
                            Case "Imprimir solo Texto"
                                query = insert_orden
                                comentario_orden = Txt_comentario.Text & "_(Texto)"
                            Case "Imprimir solo Foto"
                                query = insert_orden
                                comentario_orden = Txt_comentario.Text & "_(Foto)"
                            Case "Imprimir Foto y Texto"
                                query = insert_orden
                                comentario_orden = Txt_comentario.Text & "_(Foto y Texto)"
                            Case Else
                                query = insert_orden
                                comentario_orden = Txt_comentario.Text
                        End Select
                    ElseIf papel_seleccionado = "CARPETAS_VELVEZA" Or papel_seleccionado = "CARPETAS_DISCONTINUA" Then
                        query = insert_orden
                        comentario_orden = Txt_comentario.Text
                    Else
                        query = insert_orden
                        comentario_orden = Txt_comentario.Text
                    End If

                Catch ex As Exception
                End Try
                mysqlconn.Open()
                command = New MySqlCommand(query, mysqlconn)
                command.Parameters.AddWithValue("@id_cliente", id_user)
                command.Parameters.AddWithValue("@id_sesion", id_sesion)
                command.Parameters.AddWithValue("@papel", sel_papel)
                ' This is the grid row count set at the start of the click.
                command.Parameters.AddWithValue("@archivos", tot_files)
                command.Parameters.AddWithValue("@cotizacion", monto_orden)
                command.Parameters.AddWithValue("@comentarios", comentario_orden)
                command.ExecuteNonQuery()


                'INICIO SELECT FILTRADO PARA LLENAR EL DARAGRIA CON LAS ORDENES INSERTADAS A UN CUELO/CLIENTE DETERMINADO
                query2 = "Select ordenes.id_orden,fecha_creacion,papel,archivos,cantidad_copias,cotizacion,comentarios from ordenes left join " &
                            "(Select id_orden,sum(copias) As cantidad_copias from archivos group by id_orden) a " &
                            "On ordenes.id_orden = a.id_orden where id_cliente= @id_cliente And id_sesion=@id_sesion order by ordenes.id_orden"

                ' Reads back this session's orders, ordered by id, with total copies per order.
                ' The new order's total is still null, because its files are not inserted yet.
                da = New MySqlDataAdapter(query2, mysqlconn)
                da.SelectCommand.CommandTimeout = 120
                da.SelectCommand.Parameters.AddWithValue("@id_cliente", id_user)
                da.SelectCommand.Parameters.AddWithValue("@id_sesion", id_sesion)
                da.Fill(dt_ordenes)
                mysqlconn.Close()


                'NECESITO TOMAR EK ID_ORDEN RESULTANTE DEL INBSERT PREVIO Y AGREGARLO A TODAS LAS FILAS DEL DT_ARCHIVOS PARA LUEGO USARLO EN
                'INSERT A LA TABLA ARCHIVOS
                Dim lastrow As Integer = dt_ordenes.Rows.Count - 1
                ' The new order id is taken from the last row the session query returns, which is
                ' ordered by id.
                ' dt_ordenes was cleared at the start of this click, so it holds only this
                ' session's orders.
                Dim orden As Integer = dt_ordenes.Rows(lastrow).Item("id_orden")

                ' Stamps each pending row, whose Id_Orden equals count_orden (0), with the real
                ' id. From here on, DoWork finds this order's files with Id_Orden=orden.
                For i As Integer = 0 To Dt_archivos.Rows.Count - 1
                    If Dt_archivos.Rows(i).Item("Id_Orden") = count_orden Then
                        Dt_archivos.Rows(i).Item("Id_Orden") = orden
                    End If
                Next

                Try

                    ' Counter logins also store Wizard_P1.user_temp on the order. A failure in
                    ' this step is logged and does not stop the upload.
                    If Login.user_login = "mostrador" Then
                        query = " Update torlavo.ordenes Set usuario_temp = @usuario_temp WHERE id_orden = @id_orden"
                        mysqlconn.Open()
                        Dim command3 As MySqlCommand
                        command3 = New MySqlCommand(query, mysqlconn)
                        command3.Parameters.AddWithValue("@usuario_temp", Wizard_P1.user_temp)
                        command3.Parameters.AddWithValue("@id_orden", orden)
                        command3.ExecuteNonQuery()
                        mysqlconn.Close()
                    End If

                Catch ex As MySqlException
                    Error_log.error_name = ex.Message
                    Error_log.error_number = ex.StackTrace
                    Error_log.Error_logueo()
                End Try

            Catch ex As MySqlException
                ' Only MySqlException is caught here. The connection is closed, the error is
                ' logged and shown, and no upload starts.
                mysqlconn.Close()
                Error_log.error_name = ex.Message
                Error_log.error_number = ex.StackTrace
                Error_log.Error_logueo()
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try

            ' Reached only when the insert above succeeded.
            ProgressBar1.Visible = True
            BackgroundWorker1.WorkerReportsProgress = True
            Btn_Siguiente.Enabled = False
            ' The upload runs on the worker, and Siguiente stays disabled until
            ' RunWorkerCompleted.
            BackgroundWorker1.RunWorkerAsync()
        ElseIf result = DialogResult.No Then
            ' Declining leaves the tables and the grid as they were.
            Label3.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Recomputes the quote and flag_cero_file_sel from every grid cell, whichever cell changed.
    ''' Because of that, combo_uni_cant_SelectedIndexChanged can call it with Nothing arguments as a
    ''' plain recalculation.
    ''' </summary>
    Private Sub DataGrid_archivos_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGrid_archivos.CellValueChanged
        flag_cero_file_sel = 0
        Dim cant_graba As Integer = 0
        monto_orden = 0
        Dim monto_precio As Decimal = 0
        If flag_fin_datagrid Then 'SUMO TODAS LAS CANTIDADES DE CADA TAMAÑO DE FOTO SELECCIONADA Y MULTIPLICO POR EL PRECIO DE LA MILLA
            ' Size column i+1 pairs with dt_precios row i-1, so grid column 2 uses row 0. The
            ' bound ColumnCount-2 equals the number of size columns.
            For i As Integer = 1 To DataGrid_archivos.ColumnCount - 2
                If IsDBNull(dt_precios.Rows(i - 1)(1)) Then
                    monto_precio = 0
                Else
                    monto_precio = dt_precios.Rows(i - 1)(1)
                End If

                cant_graba = 0
                For ii As Integer = 0 To DataGrid_archivos.RowCount - 1
                    ' Example: with two sizes priced 10 and 15 and two files with quantities (1,
                    ' 2) and (3, 0), the first size sums to 4 for 40 and the second to 2 for 30, a
                    ' total of 70. CInt of an empty cell's Nothing gives 0.
                    cant_graba += CInt((DataGrid_archivos.Rows(ii).Cells(i + 1).Value))
                    ' Adds the partial column sum after each row, so the value grows faster than
                    ' the real copy count. It is only tested for zero.
                    flag_cero_file_sel += cant_graba
                Next
                monto_orden += cant_graba * monto_precio
            Next

        End If

        Try
            Dim sel_rowview As DataRowView
            sel_rowview = Wizard_P1.CheckedListBox_papel.CheckedItems(0)
            Dim sel_row As DataRow = sel_rowview.Row
            Dim sel_papel As String = sel_row(Wizard_P1.CheckedListBox_papel.DisplayMember).ToString
            Dim sel_tipo_trabajo As String = Cmb_tipo_trabajo.SelectedItem.ToString
            ' For reprints, the grid total is replaced by copies × the first price, plus a
            ' surcharge chosen by the copy-count band.
            If (sel_papel = "CARPETAS_VELVEZA_REIMPRESAS" Or sel_papel = "CARPETAS_DISCONTINUA_REIMP") And Cmb_tipo_trabajo.SelectedItem.ToString <> "" Then 'SUMO TODAS LAS CANTIDADES DE CADA TAMAÑO DE FOTO SELECCIONADA Y MULTIPLICO POR EL PRECIO DE LA MILLA
                If IsDBNull(dt_precios.Rows(0)(1)) Then
                    monto_precio = 0
                Else
                    monto_precio = dt_precios.Rows(0)(1)
                End If
                Dim cantcopias As Integer = combo_uni_cant.SelectedItem
                Dim costoplus As Decimal
                ' Example: 150 copies at price 2 gives 300 plus the value in column "100-199".
                ' Counts from 500 up use column "500-1000". A count of 0 matches no case and adds
                ' nothing.
                Select Case cantcopias
                    Case 1 To 99
                        costoplus = dt_precio_plus.Rows(0).Item("0-99").ToString
                    Case 100 To 199
                        costoplus = dt_precio_plus.Rows(0).Item("100-199").ToString
                    Case 200 To 299
                        costoplus = dt_precio_plus.Rows(0).Item("200-299").ToString
                    Case 300 To 399
                        costoplus = dt_precio_plus.Rows(0).Item("300-399").ToString
                    Case 400 To 499
                        costoplus = dt_precio_plus.Rows(0).Item("400-499").ToString
                    Case 500 To 10000
                        costoplus = dt_precio_plus.Rows(0).Item("500-1000").ToString
                End Select
                monto_orden = cantcopias * monto_precio + costoplus
            End If

        Catch ex As Exception

        End Try
        ' Any error in the block above, such as no work type being selected yet, is swallowed, and
        ' the grid-based total set earlier is shown.
        Text_precios.Text = "$" & monto_orden

    End Sub

    ''' <summary>
    ''' When checked, applies the quantity in txt_uni_cant to every size cell; when unchecked, sets
    ''' every cell to 0.
    ''' </summary>
    Private Sub CheckBox_uni_cant_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_uni_cant.CheckedChanged
        Try
            ' Non-integer text is logged, and if the box was checked it is unchecked. Unchecking
            ' re-enters this handler, which fails the same test but shows no message, because the
            ' box is now clear.
            Convert.ToInt32(txt_uni_cant.Text)
        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            If CheckBox_uni_cant.CheckState = CheckState.Checked Then
                MessageBox.Show("Inserte solamente valores numericos enteros", "Error de datos ingresados", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                CheckBox_uni_cant.CheckState = CheckState.Unchecked
            End If
            Exit Sub
        End Try

        ' The copies combos hold 0 to 1000, so larger values are refused.
        If CInt(txt_uni_cant.Text) > 1000 Then
            ' The check box keeps its state, and the grid is not changed.
            MessageBox.Show("Por favor seleccione un valor inferior a 1000", "Error", MessageBoxButtons.OK)

        Else
            If CheckBox_uni_cant.CheckState = CheckState.Checked Then
                txt_uni_cant.Enabled = False
                ' The text has already passed Convert.ToInt32, so its implicit conversion to the
                ' Integer parameter succeeds.
                completo_dt_archivo(selected_tamaños.Count, DataGrid_archivos.Rows.Count, txt_uni_cant.Text)
            Else
                txt_uni_cant.Text = "0"
                txt_uni_cant.Enabled = True
                completo_dt_archivo(selected_tamaños.Count, DataGrid_archivos.Rows.Count, 0)
            End If

        End If

    End Sub

    ''' <summary>
    ''' A close started by the user asks whether to quit the whole application, and No cancels the
    ''' close. Navigation done by code sets flag_close first; this handler then lets the close
    ''' through and clears the flag.
    ''' </summary>
    Private Sub wizard_p2_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        If flag_close = False Then
            Dim result As Integer = MessageBox.Show("Quiere salir de la aplicacion?", "Inicio de Sesion", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If result = DialogResult.Yes Then
                Application.Exit()
            Else
                e.Cancel = True
            End If
        Else
            flag_close = False
        End If

    End Sub

    ''' <summary>
    ''' Builds one multi-row INSERT into archivos with a row for each file and size that has a
    ''' positive quantity. Every value is bound through numbered parameters, and the statement runs
    ''' on mysqlconn. Exceptions are caught here, so RunWorkerCompleted runs the same way after
    ''' success or failure.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' The progress total is the cells plus all rows of the Shared Dt_archivos, so the bar
        ' usually stops short of 100. For example, 2 files, 1 size and 2 table rows give 4, and
        ' each inserted value adds 25.
        Dim totalmax As Integer = DataGrid_archivos.RowCount * selected_tamaños.Count + Dt_archivos.Rows.Count
        Dim actual As Integer = 0
        Dim strSQL2, strSQL As String
        Dim parametros As New List(Of MySqlParameter)
        For i As Integer = 0 To selected_tamaños.Count - 1
            For k As Integer = 0 To DataGrid_archivos.RowCount - 1
                Dim cellname As String = selected_tamaños(i)
                Dim cantpos As String = DataGrid_archivos.Rows(k).Cells(cellname).Value
                ' cantpos is compared with 0 numerically through late binding, so "0" and Nothing
                ' both count as no copies.
                If cantpos > 0 Then
                    Dim rowcount = dt_ordenes.Rows.Count - 1
                    ' The new order is the last row of dt_ordenes, as filled by Siguiente_Click.
                    Dim orden As Integer = dt_ordenes.Rows(rowcount).Item("id_orden")
                    Dim Archivo As String = DataGrid_archivos.Rows(k).Cells("Archivos").Value
                    Dim archivo_path As String = DataGrid_archivos.Rows(k).Cells("Directorio imagen").Value
                    ' Takes the k-th row among this order's Dt_archivos rows, which assumes their
                    ' order matches the grid row order.
                    Dim Size As Integer = Dt_archivos.Select("Id_Orden=" & orden)(k).Item("size")
                    ' Parameter names carry the running counter; the third group, for example, is
                    ' (@orden2,@papel2,...), so every group binds distinct parameters in one
                    ' statement.
                    Dim valores As String = "(@orden" & actual & ",@papel" & actual & ",@medida" & actual & ",@nombre" & actual & ",@size" & actual & ",@copias" & actual & ")"

                    ' Groups are separated by commas. A positive last cell adds no comma. If the
                    ' last cell is zero, the comma left after the previous group is stripped
                    ' instead, so quantities 2 then 0 give a single group with no comma.
                    If (k = DataGrid_archivos.RowCount - 1) And i = selected_tamaños.Count - 1 Then
                        strSQL = strSQL + valores
                    Else
                        strSQL = strSQL + valores & ","
                    End If
                    parametros.Add(New MySqlParameter("@orden" & actual, CStr(orden)))
                    parametros.Add(New MySqlParameter("@papel" & actual, sel_papel))
                    parametros.Add(New MySqlParameter("@medida" & actual, cellname))
                    parametros.Add(New MySqlParameter("@nombre" & actual, Replace(Replace(Replace(LCase(Archivo), "ñ", "n"), " ", "_"), "'", "")))
                    parametros.Add(New MySqlParameter("@size" & actual, CStr(Size)))
                    parametros.Add(New MySqlParameter("@copias" & actual, cantpos))
                    actual += 1
                    ' The Integer conversion rounds, so 1 of 3 gives 33.
                    Dim pct As Integer = ((actual / totalmax) * 100)
                    BackgroundWorker1.ReportProgress(pct)
                Else
                    If (i = selected_tamaños.Count - 1) And (k = DataGrid_archivos.RowCount - 1) Then
                        If strSQL(strSQL.Length - 1) = "," Then
                            strSQL = strSQL.Remove(strSQL.Length - 1)
                        End If

                    End If

                End If
            Next
        Next
        ' The parameter list stays in step with strSQL, six entries per group.
        strSQL2 = "INSERT INTO torlavo.archivos(id_orden, papel, medida, nombre, size, copias) VALUES " & strSQL
        Try
            mysqlconn.Open()
            Dim command2 As MySqlCommand
            command2 = New MySqlCommand(strSQL2, mysqlconn)
            For Each parametro As MySqlParameter In parametros
                command2.Parameters.Add(parametro)
            Next
            command2.ExecuteNonQuery()
            mysqlconn.Close()

        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            mysqlconn.Close()
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds dt_ordenes as a summary of the session's orders, gives it to Wizard_P3 and closes
    ''' this form without the exit prompt.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Btn_Siguiente.Enabled = True
        ProgressBar1.Visible = False
        Text_precios.Text = "$"

        mysqlconn.Open()
        'completo la segunda query para llenar el datatable de ordenes, con las ordenes disponibles para el cliente que realizo
        'el "Insert"
        dt_ordenes.Reset()
        ' Replacing the Shared field with a new DataTable gives the summary its own schema, since
        ' its columns differ from those of the earlier query.
        dt_ordenes = New DataTable
        If Login.flag_cotizacion = "SI" Then
            ' medidas_seleccionadas lists each size with its copy total; sizes A with 3 copies and
            ' B with 2 become "A(3), B(2)". Quote mode also returns cotizacion.
            query2 = "select ordenes.id_orden,fecha_creacion,papel,archivos,cantidad_copias,cotizacion,b.medidas as medidas_seleccionadas,comentarios from ordenes left join " &
                    "(select id_orden,sum(copias) as cantidad_copias from archivos where id_orden in (select id_orden from ordenes where id_cliente= @id_cliente and id_sesion=@id_sesion) group by id_orden) a " &
                    "on ordenes.id_orden = a.id_orden left join " &
                    "(select id_orden,group_concat(distinct medidas separator ', ') as Medidas from( " &
                    "select id_orden,concat(medida,'(',sum(copias),')') as medidas from archivos where id_orden in " &
                    "(select id_orden from ordenes where id_cliente= @id_cliente and id_sesion=@id_sesion) group by id_orden,medida " &
                    ") a group by id_orden) b " &
                    "on ordenes.id_orden = b.id_orden where id_cliente= @id_cliente and id_sesion=@id_sesion"

        Else
            query2 = "select ordenes.id_orden,fecha_creacion,papel,archivos,cantidad_copias,b.medidas as medidas_seleccionadas,comentarios from ordenes left join " &
                            "(select id_orden,sum(copias) as cantidad_copias from archivos where id_orden in (select id_orden from ordenes where id_cliente= @id_cliente and id_sesion=@id_sesion) group by id_orden) a " &
                            "on ordenes.id_orden = a.id_orden left join " &
                            "(select id_orden,group_concat(distinct medidas separator ', ') as Medidas from( " &
                            "select id_orden,concat(medida,'(',sum(copias),')') as medidas from archivos where id_orden in " &
                            "(select id_orden from ordenes where id_cliente= @id_cliente and id_sesion=@id_sesion) group by id_orden,medida " &
                            ") a group by id_orden) b " &
                            "on ordenes.id_orden = b.id_orden where id_cliente= @id_cliente and id_sesion=@id_sesion"

        End If
        da = New MySqlDataAdapter(query2, mysqlconn)
        da.SelectCommand.CommandTimeout = 120
        da.SelectCommand.Parameters.AddWithValue("@id_cliente", id_user)
        da.SelectCommand.Parameters.AddWithValue("@id_sesion", id_sesion)
        da.Fill(dt_ordenes)
        mysqlconn.Close()


        Wizard_P3.DataGrid_ordenes.DataSource = dt_ordenes
        Wizard_P3.Show()
        ' Set before Close so the Closing handler skips the exit prompt.
        flag_close = True
        Me.Close()
        BackgroundWorker1.Dispose()
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ProgressBar1.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Expands dropped folders into their files and keeps only .jpg, .jpeg, .pdf, .tif and .tiff.
    ''' It warns if anything was left out, then loads the rest through Btn_Abrir_Click.
    ''' </summary>
    Private Sub DataGrid_archivos_DragDrop(sender As Object, e As DragEventArgs) Handles DataGrid_archivos.DragDrop
        Dim flag_not_img As Boolean = False
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            MyFiles = e.Data.GetData(DataFormats.FileDrop)
            'ADICIONAL PARA VERIFICAR SI SE SELECCIONO UNA CARPETA, LEER SOLO LOS FICHEROS Y EVALUAR CADA UNO
            'verifico si hay carpetas en la seleccion
            Dim files() As String
            Dim salida As New List(Of String)

            For j As Integer = 0 To MyFiles.Length - 1
                Dim fi As New FileInfo(MyFiles(j))
                ' For a folder, the files of all its subfolders are added; the appended backslash
                ' makes GetFiles search inside the folder.
                If (fi.Attributes And FileAttributes.Directory) = FileAttributes.Directory Then
                    files = System.IO.Directory.GetFiles(MyFiles(j) & "\", "*.*", System.IO.SearchOption.AllDirectories)
                    'agrego todos los archivos de carpetas a una nueva lista
                    For i As Integer = 0 To files.Length - 1
                        salida.Add(files(i).ToString)
                    Next
                Else
                    salida.Add(MyFiles(j).ToString)
                End If
            Next
' A removal shifts indexes while the For bound stays fixed, so after each one the scan starts
' again. Exit While runs after a pass with no removal.
sigue:
            While 1 = 1
                For j As Integer = 0 To salida.Count - 1
                    ' LCase makes the extension test ignore case, so ".JPG" passes.
                    If LCase(System.IO.Path.GetExtension(salida(j))) = ".jpg" Or
                    LCase(System.IO.Path.GetExtension(salida(j))) = ".pdf" Or
                    LCase(System.IO.Path.GetExtension(salida(j))) = ".tif" Or
                    LCase(System.IO.Path.GetExtension(salida(j))) = ".tiff" Or
                    LCase(System.IO.Path.GetExtension(salida(j))) = ".jpeg" Then
                    Else
                        salida.Remove(salida(j).ToString)
                        flag_not_img = True
                        GoTo sigue
                    End If
                Next
                Exit While
            End While
            MyFiles = salida.ToArray
            If flag_not_img Then
                MessageBox.Show("Solo se admiten archivos con extension .jpg, .jpeg, .pdf, tif o tiff, los archivos distintos fueron omitidos en la orden.", "Alerta", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                flag_not_img = False
            End If
            flag_drag_drop = True
            ' An empty list after filtering still calls the loader, which then adds no files.
            Btn_Abrir_Click(Nothing, Nothing)

        End If

    End Sub

    ''' <summary>
    ''' Only file drops get an effect. Other data keeps the default None, so that drop is refused.
    ''' </summary>
    Private Sub DataGrid_archivos_DragEnter(sender As Object, e As DragEventArgs) Handles DataGrid_archivos.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.All
        End If

    End Sub

    ''' <summary>
    ''' Returns to Wizard_P1. It clears that form's paper choice, this grid's columns and the
    ''' pending files, then shows Wizard_P1 and closes this form without the exit prompt.
    ''' </summary>
    Private Sub btn_volver_Click(sender As Object, e As EventArgs) Handles btn_volver.Click
        For i As Integer = 0 To Wizard_P1.CheckedListBox_papel.CheckedIndices.Count - 1
            ' Each uncheck removes an entry from CheckedIndices, so index 0 always points at the
            ' next checked item. The loop count is read once, at the start.
            Wizard_P1.CheckedListBox_papel.SetItemChecked(Wizard_P1.CheckedListBox_papel.CheckedIndices(0), False)
        Next
        ' Removing the columns makes the next Btn_Abrir_Click build them again for the sizes
        ' chosen at that time.
        DataGrid_archivos.Columns.Clear()
        Btn_Abrir.Enabled = True
        Txt_comentario.Text = Nothing
        Wizard_P1.btn_volver.Visible = True
        Btn_Siguiente.Enabled = False
        Btn_Abrir.Show()
        Label4.Show()
        Try
            ' Only pending rows are deleted; rows with earlier order ids stay in the Shared table.
            Dim delete_prod As DataRow() = Dt_archivos.Select("Id_Orden=0")

            For i As Integer = 0 To delete_prod.Count - 1
                delete_prod(i).Delete()
            Next
        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
        End Try
        Wizard_P1.Show()
        flag_close = True
        Me.Close()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Changing the reprint work type discards the files chosen so far, both in the grid and in the
    ''' pending rows, then enables what the new type needs.
    ''' </summary>
    Private Sub Cmb_tipo_trabajo_DropDownClosed(sender As Object, e As EventArgs) Handles Cmb_tipo_trabajo.DropDownClosed
        Try


            Dim sel_tipo_trabajo As String = Cmb_tipo_trabajo.SelectedItem.ToString
            Select Case sel_tipo_trabajo
                Case "Imprimir solo Foto"
                    Btn_Abrir.Enabled = True
                    DataGrid_archivos.AllowDrop = True
                    Txt_comentario.Enabled = False
                    ' Rows are removed from the last one down, so the indexes still to visit do
                    ' not shift.
                    For i As Integer = DataGrid_archivos.Rows.Count - 1 To 0 Step -1
                        Dim row As DataGridViewRow
                        row = DataGrid_archivos.Rows(i)
                        DataGrid_archivos.Rows.Remove(row)
                    Next
                    DataGrid_archivos.DataSource = Nothing
                    Try
                        Dim delete_prod As DataRow() = Dt_archivos.Select("Id_Orden=0")

                        For i As Integer = 0 To delete_prod.Count - 1
                            Dt_archivos.Rows.Remove(delete_prod(i))
                        Next
                    Catch ex As Exception

                    End Try

                ' Text-only reprints take no user files. The carpetas_preimpresas.jpg placeholder
                ' is rewritten and loaded through Btn_Abrir_Click, which picks it because this
                ' type is not a photo type.
                Case "Imprimir solo Texto"
                    For i As Integer = DataGrid_archivos.Rows.Count - 1 To 0 Step -1
                        Dim row As DataGridViewRow
                        row = DataGrid_archivos.Rows(i)
                        DataGrid_archivos.Rows.Remove(row)
                    Next
                    DataGrid_archivos.DataSource = Nothing
                    Try
                        Dim delete_prod As DataRow() = Dt_archivos.Select("Id_Orden=0")

                        For i As Integer = 0 To delete_prod.Count - 1
                            Dt_archivos.Rows.Remove(delete_prod(i))
                        Next
                    Catch ex As Exception

                    End Try

                    Btn_Abrir.Enabled = False
                    DataGrid_archivos.AllowDrop = False
                    Txt_comentario.Enabled = True

                    Dim documentos As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
                    Dim Perm As New FileIOPermission(FileIOPermissionAccess.AllAccess, documentos)
                    Perm.Demand()
                    Dim NuevoArchivo As String = documentos & "\" & "carpetas_preimpresas.jpg"
                    If System.IO.File.Exists(NuevoArchivo) = False Then
                        Call System.IO.File.Create(NuevoArchivo).Dispose()
                    End If
                    Dim objWriter As New System.IO.StreamWriter(NuevoArchivo, False)
                    Try
                        objWriter.Write("xxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxxx" & System.Environment.NewLine)
                        objWriter.Dispose()

                    Catch Except As Exception
                        MessageBox.Show(Except.Message)
                    End Try
                    flag_carpetas = True
                    Btn_Abrir_Click(Nothing, Nothing)


                Case "Imprimir Foto y Texto"
                    Btn_Abrir.Enabled = True
                    DataGrid_archivos.AllowDrop = True
                    Txt_comentario.Enabled = True
                    For i As Integer = DataGrid_archivos.Rows.Count - 1 To 0 Step -1
                        Dim row As DataGridViewRow
                        row = DataGrid_archivos.Rows(i)
                        DataGrid_archivos.Rows.Remove(row)
                    Next
                    DataGrid_archivos.DataSource = Nothing
                    Try
                        Dim delete_prod As DataRow() = Dt_archivos.Select("Id_Orden=0")

                        For i As Integer = 0 To delete_prod.Count - 1
                            Dt_archivos.Rows.Remove(delete_prod(i))
                        Next
                    Catch ex As Exception

                    End Try

            End Select


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Recalculates the quote when the reprint quantity changes; CellValueChanged does not read its
    ''' arguments.
    ''' </summary>
    Private Sub combo_uni_cant_SelectedIndexChanged(sender As Object, e As EventArgs) Handles combo_uni_cant.SelectedIndexChanged
        DataGrid_archivos_CellValueChanged(Nothing, Nothing)

    End Sub
End Class
