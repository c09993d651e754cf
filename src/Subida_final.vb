' Uploads the files of saved orders to an FTP server and records the outcome in a MySQL database.
' The start button loads the FTP address and credentials into shared fields and runs a
' BackgroundWorker. Its DoWork walks the order files grouped by order, creates one remote folder
' per order and may send a half-size JPEG copy instead of the original. Each file is sent with
' UploadFile, checked by size through Comparacion_ftp and retried once on a mismatch. Cancelling
' turns the cancel button red; UploadFile asks for confirmation, and on Yes cancelar_trabajo marks
' the orders cancelled and sets flag_cancel so DoWork stops. RunWorkerCompleted then reports the
' cancel, or stores resized sizes and opens Resumen_ordenes, and removes the temporary resize
' folder.
Option Compare Text

Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System
Imports System.IO
Imports System.Net

Imports System.Threading
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D

Public Class Subida_final
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Per-order counters of sent and verified files, filled by DoWork and handed to
    ''' Resumen_ordenes; being Shared, its rows persist across runs of this form.
    ''' </summary>
    Public Shared dt_resumen_orden As New DataTable
    ''' <summary>
    ''' Shared and filled with Fill, which appends, so the start button reads only its first row.
    ''' </summary>
    Public Shared dt_configuracion As New DataTable
    Dim sel_papel As String = Wizard_P1.sel_papel
    ''' <summary>
    ''' Set by the start button before the worker starts and read by DoWork to build every FTP URI.
    ''' </summary>
    Public Shared ftp_dir As String
    Public Shared ftp_user As String
    Public Shared ftp_pass As String
    ''' <summary>
    ''' Set by cancelar_trabajo once an order is marked cancelled; DoWork checks it before each file
    ''' and before the retry.
    ''' </summary>
    Dim flag_cancel As Boolean = False
    Dim flag_resubida As Boolean = False

    Public Sub New()
        InitializeComponent()
        ' DoWork has no Handles clause, so it is wired here; ProgressChanged and
        ' RunWorkerCompleted are wired through Handles.
        AddHandler BackgroundWorker1.DoWork, AddressOf BackgroundWorker1_DoWork
    End Sub

    Private Sub Subida_final_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        Me.Btn_cancel_upload.Hide()
        Me.ProgressBar1.Minimum = 0
        ' Matches the 0–100 percentages that DoWork reports.
        Me.ProgressBar1.Maximum = 100
    End Sub

    Private Sub Btn_start_upload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_start_upload.Click
        Btn_cancel_upload.Enabled = True
        Btn_cancel_upload.Hide()

        Dim conn As New MySqlConnection
        conn.ConnectionString = My.Settings.Conexion

        Dim query As String = "SELECT FTP, USUARIO_FTP, PASS_FTP FROM torlavo.configuracion;"

        Try
            conn.Open()
            Dim da As New MySqlDataAdapter(query, conn)
            da.SelectCommand.CommandTimeout = 120
            ' A MySqlException is logged below, leaving the table empty, so the Rows.Count check
            ' is what stops the upload.
            da.Fill(dt_configuracion)
            conn.Close()

        Catch ex As MySqlException
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            conn.Close()
        End Try

        ' If the query failed or returned no rows, the upload does not start.
        If dt_configuracion.Rows.Count = 0 Then
            MessageBox.Show("Revise su conexion de Internet y reintente la operacion", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ftp_dir = dt_configuracion.Rows(0).Item("FTP")
        ftp_pass = dt_configuracion.Rows(0).Item("PASS_FTP")
        ftp_user = dt_configuracion.Rows(0).Item("USUARIO_FTP")

        Btn_start_upload.Enabled = False
        label_estado.Text = "Subiendo"
        Me.BackgroundWorker1.WorkerReportsProgress = True
        Me.BackgroundWorker1.WorkerSupportsCancellation = True


        ' Runs DoWork on a pool thread; it reads the shared ftp_* fields set just above.
        Me.BackgroundWorker1.RunWorkerAsync()

    End Sub

    Private Sub Btn_cancel_upload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Btn_cancel_upload.Click

        label_estado.Text = "Cancelando Subida"
        Me.Btn_cancel_upload.Hide()
        ' The red BackColor is how RunWorkerCompleted and UploadFile tell a cancelled run from a
        ' finished one; a No to the cancel question takes the colour back.
        Me.Btn_cancel_upload.BackColor = Color.Red
        Me.BackgroundWorker1.CancelAsync()
    End Sub

    ''' <summary>
    ''' Sends the files of the orders saved in this session, each order into a folder named after
    ''' its id, checks each size on the server and fills dt_resumen_orden for Resumen_ordenes.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim conn As New MySqlConnection
        conn.ConnectionString = My.Settings.Conexion
        Dim MyDocuments As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        ' Rows still at Id_Orden 0 belong to an order that was never saved.
        Dim filas As DataRow() = wizard_p2.Dt_archivos.Select("Id_Orden <> '0'", "Id_Orden")
        ' The rows are sorted by Id_Orden, so all files of one order are adjacent and a change in
        ' id marks the start of a new order.
        Dim orden_actual As String = ""
        Dim fila_resumen As DataRow = Nothing

        If dt_resumen_orden.Columns.Count = 0 Then
            dt_resumen_orden.Columns.Add("Id Orden")
            dt_resumen_orden.Columns.Add("Archivos enviados", GetType(Integer))
            dt_resumen_orden.Columns.Add("Archivos verificados", GetType(Integer))
        End If

        For i As Integer = 0 To filas.Length - 1

            If flag_cancel Then
                e.Cancel = True
                Exit Sub
            End If

            Dim id_orden As String = filas(i).Item("Id_Orden")
            Dim nombre As String = filas(i).Item("Nombre")
            Dim archivo As String = filas(i).Item("path")

            ' The order's folder is made before its first file.
            If id_orden <> orden_actual Then
                orden_actual = id_orden
                ' Rows.Add returns the new row, which holds this order's sent and verified
                ' counters until the next order begins.
                fila_resumen = dt_resumen_orden.Rows.Add(id_orden, 0, 0)
                Try
                    ' If the folder cannot be made, for example because it already exists, the
                    ' error is logged and the files are still sent to that path.
                    Dim _Dir_request As FtpWebRequest = DirectCast(FtpWebRequest.Create("ftp://" & ftp_dir & "/" & id_orden), FtpWebRequest)
                    _Dir_request.Credentials = New NetworkCredential(ftp_user, ftp_pass)
                    _Dir_request.Method = WebRequestMethods.Ftp.MakeDirectory
                    _Dir_request.Timeout = 5000
                    _Dir_request.GetResponse().Close()
                Catch ex As Exception
                    Error_log.error_name = ex.Message
                    Error_log.error_number = ex.StackTrace
                    Error_log.Error_logueo()
                End Try
            End If

            ' JPEG files of customers who allow it are sent as a copy at half size.
            Dim extension As String = Path.GetExtension(archivo)
            ' Option Compare Text makes these comparisons ignore case, so ".JPG" and "si" also
            ' match.
            If Login.flag_reduccion = "SI" And (extension = ".jpg" Or extension = ".jpeg") Then
                Try
                    Dim reducida As Image
                    ' Image.FromFile holds the source file open until disposal; the scaled copy is
                    ' a separate Bitmap, so the original can be released here.
                    Using original As Image = Image.FromFile(archivo)
                        reducida = ScaleByPercent(original, 50)
                    End Using
                    ' ScaleByPercent returns Nothing on any exception, in which case the original
                    ' file is sent unchanged.
                    If reducida IsNot Nothing Then
                        Directory.CreateDirectory(MyDocuments & "\resize\")
                        ' From here on the upload and the size check use the resized copy, so Size
                        ' is rewritten to the copy's length for Comparacion_ftp.
                        archivo = MyDocuments & "\resize\" & nombre
                        reducida.Save(archivo, ImageFormat.Jpeg)
                        reducida.Dispose()
                        ' RunWorkerCompleted uses this flag to store the new size and reducido =
                        ' 'SI' in the database.
                        filas(i).Item("Flag_Resize") = "SI"
                        filas(i).Item("Size") = New FileInfo(archivo).Length
                    End If
                Catch ex As Exception
                    Error_log.error_name = ex.Message
                    Error_log.error_number = ex.StackTrace
                    Error_log.Error_logueo()
                End Try
            End If

            Dim ruta_ftp As String = "ftp://" & ftp_dir & "/" & id_orden & "/" & nombre
            UploadFile(archivo, ruta_ftp, ftp_user, ftp_pass, id_orden)
            ' Counted whether or not the transfer succeeded, since UploadFile logs its errors
            ' instead of throwing.
            fila_resumen.Item("Archivos enviados") += 1

            ' Returns "1" only when the server's size equals the Size column; every other value
            ' counts as unverified.
            Dim comparacion As String = Comparacion_ftp(id_orden, ftp_dir, ftp_user, ftp_pass, nombre, filas(i).Item("Size"))
            ' After a confirmed cancel, flag_cancel is True and the retry is skipped.
            If comparacion <> "1" And Not flag_cancel Then
                ' One more try when the size on the server does not match.
                flag_resubida = True
                UploadFile(archivo, ruta_ftp, ftp_user, ftp_pass, id_orden)
                comparacion = Comparacion_ftp(id_orden, ftp_dir, ftp_user, ftp_pass, nombre, filas(i).Item("Size"))
            End If

            ' Only verified files are flagged OK in archivos and counted as verified in the
            ' summary.
            If comparacion = "1" Then
                Try
                    conn.Open()
                    Dim cmd As New MySqlCommand("UPDATE torlavo.archivos SET flag = 'OK' WHERE id_orden = @idorden AND nombre = @nombre", conn)
                    cmd.Parameters.AddWithValue("@idorden", id_orden)
                    cmd.Parameters.AddWithValue("@nombre", nombre)
                    cmd.ExecuteNonQuery()
                    conn.Close()
                    fila_resumen.Item("Archivos verificados") += 1
                Catch ex As Exception
                    conn.Close()
                    Error_log.error_name = ex.Message
                    Error_log.error_number = ex.StackTrace
                    Error_log.Error_logueo()
                End Try
            End If

            ' Example with 3 files: CInt(33.33) = 33, CInt(66.67) = 67, then 100.
            Me.BackgroundWorker1.ReportProgress(CInt((i + 1) * 100 / filas.Length))
        Next

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged

        ' Runs on the UI thread, so the controls can be set directly.
        Me.lbl_porcentaje.Text = e.ProgressPercentage & "%"
        Me.ProgressBar1.Value = e.ProgressPercentage

    End Sub


    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        Dim conn As New MySqlConnection
        conn.ConnectionString = My.Settings.Conexion

        ' Red means the user confirmed or at least requested a cancel; a No answer in UploadFile
        ' restores the normal colour.
        If Me.Btn_cancel_upload.BackColor = Color.Red Then

            Me.label_estado.Text = "Subida Cancelada"
        Else

            ' Field(Of String) yields Nothing for a null Flag_Resize, so only rows marked "SI" by
            ' DoWork are selected, across all of Dt_archivos.
            Dim reseize_images = From reduzidos In wizard_p2.Dt_archivos
                                 Where reduzidos.Field(Of String)("Flag_Resize") = "SI" Select reduzidos

            For i As Integer = 0 To reseize_images.Count - 1

                Dim idorden As String = reseize_images(i).Item("Id_Orden")
                Dim nombre As String = reseize_images(i).Item("Nombre")
                ' Reads the Size value DoWork wrote for the resized copy; DataRow column lookup
                ' falls back to a case-insensitive match.
                Dim size As String = reseize_images(i).Item("size")

                Try

                    Dim update As String = "UPDATE torlavo.archivos SET reducido = 'SI', size = @size where id_orden = @idorden and nombre= @nombre"

                    conn.Open()

                    Dim cmd As New MySqlCommand(update, conn)
                    cmd.Parameters.AddWithValue("@size", size)
                    cmd.Parameters.AddWithValue("@idorden", idorden)
                    cmd.Parameters.AddWithValue("@nombre", nombre)
                    cmd.ExecuteNonQuery()
                    conn.Close()

                Catch ex As Exception
                    conn.Close()
                    Error_log.error_name = ex.Message
                    Error_log.error_number = ex.StackTrace
                    Error_log.Error_logueo()

                End Try


            Next

            Me.label_estado.Text = "Subido"

            ' Resumen_ordenes receives the same table instance, so it sees every row added in this
            ' and earlier runs.
            Resumen_ordenes.dt_resumen_orden = dt_resumen_orden
            Resumen_ordenes.Show()
            Me.Hide()
        End If

        Try
            Dim MyDocuments As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
            ' Recursive delete of the temporary copies; when no JPEG was resized the folder is
            ' absent and the exception is only logged.
            Directory.Delete(MyDocuments & "\resize\", True)
        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
        End Try

        ' The worker is disposed after every run, whether cancelled or finished.
        BackgroundWorker1.Dispose()

    End Sub


    ''' <summary>
    ''' Streams one local file to _UploadPath in 16000-byte chunks; a 40000-byte file goes as 16000,
    ''' 16000 and 8000 bytes, then Read returns 0 and the loop ends. Before and during the transfer
    ''' it offers a cancel when one is pending, and a Yes marks the orders cancelled and stops.
    ''' Errors are logged and the request aborted rather than thrown.
    ''' </summary>
    Public Sub UploadFile(ByVal _FileName As String, ByVal _UploadPath As String, ByVal _FTPUser As String, ByVal _FTPPass As String, ByVal _idorden As Integer)

        ' The check before the transfer covers a cancel requested between files, before the file
        ' is even opened.
        If Me.BackgroundWorker1.CancellationPending And Me.Btn_cancel_upload.BackColor = Color.Red Then

            Dim dialogresult As Integer
            dialogresult = MessageBox.Show("Quiere cancelar la subida y anular todas las ordenes?, ademas se cerrara la aplicacion", "Cancelar Orden", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            ' CancellationPending stays True after a No, so the colour is taken back and the
            ' question is not asked again.
            If dialogresult = vbYes Then
                cancelar_trabajo(_idorden)
                Exit Sub
            Else
                Me.Btn_cancel_upload.BackColor = SystemColors.Control
            End If

        End If

        Dim _FileInfo As New System.IO.FileInfo(_FileName)
        Dim _FtpWebRequest As System.Net.FtpWebRequest = DirectCast(FtpWebRequest.Create(New System.Uri(_UploadPath)), System.Net.FtpWebRequest)
        _FtpWebRequest.Credentials = New System.Net.NetworkCredential(_FTPUser, _FTPPass)
        _FtpWebRequest.KeepAlive = True
        _FtpWebRequest.Timeout = 5000
        _FtpWebRequest.UsePassive = True
        _FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile
        _FtpWebRequest.UseBinary = True
        ' ContentLength is the whole local file's length, taken before any chunk is read.
        _FtpWebRequest.ContentLength = _FileInfo.Length

        Dim buffLength As Integer = 16000
        Dim buff(buffLength - 1) As Byte
        Dim _FileStream As System.IO.FileStream = _FileInfo.OpenRead()

        Try
            Dim _Stream As System.IO.Stream = _FtpWebRequest.GetRequestStream()
            Dim contentLen As Integer = _FileStream.Read(buff, 0, buffLength)

            Do While contentLen <> 0
                ' Checked once per chunk, so a cancel takes effect after at most one more
                ' 16000-byte write.
                If Me.BackgroundWorker1.CancellationPending And Me.Btn_cancel_upload.BackColor = Color.Red Then

                    Dim dialogresult As Integer
                    dialogresult = MessageBox.Show("Quiere cancelar la subida y anular todas las ordenes?, ademas se cerrara la aplicacion", "Cancelar Orden", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

                    If dialogresult = vbYes Then
                        cancelar_trabajo(_idorden)
                        _FileStream.Close()
                        ' Aborting leaves whatever part of the file was already written on the
                        ' server.
                        _FtpWebRequest.Abort()
                        Exit Sub
                    Else
                        Me.Btn_cancel_upload.BackColor = SystemColors.Control
                    End If

                End If
                _Stream.Write(buff, 0, contentLen)
                contentLen = _FileStream.Read(buff, 0, buffLength)

            Loop
            _Stream.Close()
            _Stream.Dispose()
            _FileStream.Close()
            _FileStream.Dispose()
        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            _FileStream.Close()
            _FileStream.Dispose()
            _FtpWebRequest.Abort()
        End Try
    End Sub


    ''' <summary>
    ''' Asks the server for the size of _File_name in _Folder and returns "1" when it equals
    ''' _Filesize, otherwise "0" or "error". Errors are logged and the request aborted, so a missing
    ''' file or a timeout gives a non-"1" result rather than an exception.
    ''' </summary>
    Public Function Comparacion_ftp(ByVal _Folder As String, ByVal _Ftp As String, ByVal _Ftp_user As String, ByVal _Ftp_pass As String, ByVal _File_name As String, ByVal _Filesize As Integer) As String

        Dim estado As String = "0"
        Dim _Ftp_request As System.Net.FtpWebRequest = Nothing

        Try
            _Ftp_request = DirectCast(FtpWebRequest.Create("ftp://" & _Ftp & "/" & _Folder & "/" & _File_name), FtpWebRequest)

            _Ftp_request.Credentials = New NetworkCredential(_Ftp_user, _Ftp_pass)
            _Ftp_request.Method = WebRequestMethods.Ftp.GetFileSize
            _Ftp_request.UseBinary = True
            _Ftp_request.UsePassive = True
            _Ftp_request.Timeout = 5000

            Dim _Ftp_response As FtpWebResponse = DirectCast(_Ftp_request.GetResponse(), FtpWebResponse)


            If _Ftp_response.StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable Then
                Return False
            End If


            Dim size As Long

            Dim sizecod As Boolean = CInt(_Ftp_response.StatusCode) <> 0

            If sizecod = False Then
                estado = "error"
            Else

                ' For a GetFileSize request the response's ContentLength carries the remote file's
                ' size.
                size = _Ftp_response.ContentLength
            End If

            _Ftp_response.Close()

            ' Example: a 204800-byte local file and a 204800-byte remote file give "1"; a partial
            ' upload of 16000 bytes leaves "0".
            If _Filesize = size Then
                estado = "1"
            End If

        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            _Ftp_request.Abort()
            Error_log.Error_logueo()

            If Err.Number = 5 Then
                estado = "error"
            End If
        End Try

        Return estado

    End Function

    ''' <summary>
    ''' The prompt appears on every close. A No answer cancels the close.
    ''' </summary>
    Private Sub Subida_final_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        Dim dialogresult As Integer
        dialogresult = MessageBox.Show("Quiere salir de la aplicacion?", "Inicio de Sesion", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

        If dialogresult = vbYes Then
            Application.Exit()
        Else
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Marks every order listed in wizard_p2.dt_ordenes as 'Cancelada_por_usuario', one connection
    ''' per order, and sets flag_cancel after each successful update. If every update fails,
    ''' flag_cancel stays False and DoWork keeps uploading.
    ''' </summary>
    Public Sub cancelar_trabajo(ByVal _id_orden As String)

        For i As Integer = 0 To wizard_p2.dt_ordenes.Rows.Count - 1

            Dim id_orden As String = wizard_p2.dt_ordenes.Rows(i).Item("id_orden").ToString

            Dim conn_Del As New MySqlConnection
            conn_Del.ConnectionString = My.Settings.Conexion
            Try

                Dim query_del_data As String = "UPDATE torlavo.ordenes SET estado = 'Cancelada_por_usuario' where ordenes.id_orden = @id_orden"

                conn_Del.Open()

                Dim cmd_del_data As New MySqlCommand(query_del_data, conn_Del)
                cmd_del_data.Parameters.AddWithValue("@id_orden", id_orden)
                cmd_del_data.ExecuteNonQuery()
                conn_Del.Close()
                flag_cancel = True

            Catch ex As Exception
                conn_Del.Close()
                Error_log.error_name = ex.Message
                Error_log.error_number = ex.StackTrace
                Error_log.Error_logueo()
            End Try

        Next


    End Sub
    ''' <summary>
    ''' Returns a new Bitmap scaled by Percent on both axes with the source resolution and metadata,
    ''' or Nothing if anything throws. Example at 50: a 3001×2000 image gives 1500.5, which rounds
    ''' to the even 1500, by 1000.
    ''' </summary>
    Public Shared Function ScaleByPercent(ByVal imgPhoto As Image, ByVal Percent As Integer) As Image

        Try

            Dim nPercent As Single = CType(Percent / 100, Single)

            Dim sourceWidth As Integer = imgPhoto.Width
            Dim sourceHeight As Integer = imgPhoto.Height
            Dim sourceX As Integer = 0
            Dim sourceY As Integer = 0

            Dim destX As Integer = 0
            Dim destY As Integer = 0
            Dim destWidth As Integer = CType(sourceWidth * nPercent, Integer)
            Dim destHeight As Integer = CType(sourceHeight * nPercent, Integer)

            Dim bmPhoto As New Bitmap(destWidth, destHeight, PixelFormat.Format48bppRgb)

            bmPhoto.SetResolution(imgPhoto.HorizontalResolution, imgPhoto.VerticalResolution)

            Dim grPhoto As Graphics = Graphics.FromImage(bmPhoto)
            ' SourceCopy writes the drawn pixels as they are instead of blending them with the
            ' empty bitmap.
            grPhoto.CompositingMode = CompositingMode.SourceCopy
            grPhoto.CompositingQuality = CompositingQuality.HighQuality
            grPhoto.SmoothingMode = SmoothingMode.HighQuality
            grPhoto.PixelOffsetMode = PixelOffsetMode.HighQuality
            grPhoto.InterpolationMode = InterpolationMode.HighQualityBicubic

            grPhoto.DrawImage(imgPhoto, New Rectangle(destX, destY, destWidth, destHeight), New Rectangle(sourceX, sourceY, sourceWidth, sourceHeight), GraphicsUnit.Pixel)

            grPhoto.Dispose()


            Dim item As Imaging.PropertyItem
            ' Copying the property items keeps the source image's metadata in the JPEG that DoWork
            ' saves.
            For Each item In imgPhoto.PropertyItems

                bmPhoto.SetPropertyItem(item)

            Next item

            Return bmPhoto

        Catch ex As Exception

        End Try

    End Function

End Class
