' Shows the logged-in client's orders from the last 180 days, read from MySQL into
' DataGrid_historial, and a double-click opens one order's file list in Detalle_orden.
' Login.id_user filters every query and Login.flag_cotizacion picks which of two history queries
' runs. Navigation only hides this form and shows Wizard_P1 or Detalle_orden, and closing asks
' whether to exit the whole application. Option Compare Text makes the status checks in the load
' handler case-insensitive.
Option Compare Text
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types
Imports System.ComponentModel

Public Class Historial_cliente

    ''' <summary>
    ''' Used by the load handler only; the double-click handler declares its own local connection
    ''' and adapter with the same names, which shadow these.
    ''' </summary>
    Dim mysqlconn As MySqlConnection
    Dim command As MySqlCommand
    Dim da As MySqlDataAdapter


    Private Sub Historial_cliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Dt As New DataTable
        Dim Sql As String

        DataGrid_historial.DefaultCellStyle.Font = New Font("Calibri", 10.25, FontStyle.Regular)
        DataGrid_historial.ColumnHeadersDefaultCellStyle.Font = New Font("Calibri", 11, FontStyle.Regular)
        DataGrid_historial.ColumnHeadersDefaultCellStyle.BackColor = Color.Aquamarine

        DataGrid_historial.EnableHeadersVisualStyles = False
        DataGrid_historial.RowHeadersVisible = False
        DataGrid_historial.BackgroundColor = Color.White

        mysqlconn = New MySqlConnection

        mysqlconn.ConnectionString =
                    My.Settings.Conexion


        ' The "SI" branch adds the Cotizacion column and tells invoiced (comanda SI) from merely
        ' finished (comanda NO) orders; the other branch labels both FACTURADO.
        If Login.flag_cotizacion = "SI" Then


            ' Subquery a sums copies per order and subquery b builds a per-order size list: two A4
            ' files of 2 and 3 copies plus one A3 file of 1 copy give 5 copies and Medidas such as
            ' "A4(5), A3(1)". Both subqueries repeat the client and 180-day filter, and the LEFT
            ' JOINs keep orders without archivos rows, leaving those columns null. In LIKE, the
            ' underscore matches any single character.
            Sql = "SELECT 
                    clientes.usuario AS Ususario,
                    ordenes.fecha_creacion AS 'Fecha de Creacion',
                    ordenes.papel AS Papel,ordenes.id_orden AS 'Id Orden',
                    ordenes.archivos AS 'Cantidad de Archivos',
                    cantidad_copias AS 'Cantidad Copias',
                    b.Medidas,
                    case 
                    when (ordenes.estado like 'Finalizada_notificacion') and (ordenes.comanda = 'SI')  then 'FACTURADO'
                    when (ordenes.estado like 'Finalizada_notificacion') and (ordenes.comanda = 'NO')  then 'FINALIZADO'
                    when (ordenes.estado like 'Finalizada_Impresor') then 'EN COLA'
                    else ordenes.estado 
                    end AS 'Estado de la Orden',
                    ordenes.fecha_fin AS 'Fecha de Finalizacion',
                    ordenes.comentarios AS Comentarios,
                    ordenes.cotizacion as Cotizacion 
                    FROM ordenes 
                    LEFT JOIN 
                    clientes 
                    ON clientes.id_cliente = ordenes.id_cliente 
                    LEFT JOIN 
                    (SELECT id_orden, sum(copias) AS cantidad_copias 
                    FROM archivos where id_orden in 
                    ( select id_orden from ordenes WHERE id_cliente=@id_user 
                    and fecha_creacion >date_sub(CURDATE(), INTERVAL 180 DAY)) GROUP BY id_orden) a 
                    ON ordenes.id_orden = a.id_orden 
                    LEFT JOIN 
                    (SELECT id_orden,group_concat(DISTINCT medidas SEPARATOR ', ') AS Medidas FROM(SELECT id_orden,concat(medida,'(',sum(copias),')') AS medidas FROM archivos where id_orden in ( select id_orden from ordenes WHERE id_cliente=@id_user and fecha_creacion >date_sub(CURDATE(), INTERVAL 180 DAY)) GROUP BY id_orden,medida) a GROUP BY id_orden) b ON ordenes.id_orden = b.id_orden WHERE ordenes.id_cliente=@id_user AND ordenes.fecha_creacion >date_sub(CURDATE(), INTERVAL 180 DAY) ORDER BY ordenes.fecha_creacion desc"
        Else
            ' Same joins and filters without the Cotizacion column; here 'Finalizado_Impresor'
            ' becomes IMPRIMIENDO, and the CASE never yields FINALIZADO, so red cells appear only
            ' if a stored estado already reads that.
            Sql = "SELECT 
                    clientes.usuario AS Ususario,
                    ordenes.fecha_creacion AS 'Fecha de Creacion',
                    ordenes.papel AS Papel,ordenes.id_orden AS 'Id Orden',
                    ordenes.archivos AS 'Cantidad de Archivos',
                    cantidad_copias AS 'Cantidad Copias',
                    b.Medidas,
                    case 
                    when (ordenes.estado like 'Finalizada_notificacion') and (ordenes.comanda = 'SI')  then 'FACTURADO'
                    when (ordenes.estado like 'Finalizada_notificacion') and (ordenes.comanda = 'NO')  then 'FACTURADO'
                    when (ordenes.estado like 'Finalizado_Impresor') then 'IMPRIMIENDO'
                    else ordenes.estado 
                    end AS 'Estado de la Orden',
                    ordenes.fecha_fin AS 'Fecha de Finalizacion',
                    ordenes.comentarios AS Comentarios
                    FROM ordenes 
                    LEFT JOIN 
                    clientes 
                    ON clientes.id_cliente = ordenes.id_cliente 
                    LEFT JOIN 
                    (SELECT id_orden, sum(copias) AS cantidad_copias 
                    FROM archivos where id_orden in 
                    ( select id_orden from ordenes WHERE id_cliente=@id_user 
                    and fecha_creacion >date_sub(CURDATE(), INTERVAL 180 DAY)) GROUP BY id_orden) a 
                    ON ordenes.id_orden = a.id_orden 
                    LEFT JOIN 
                    (SELECT id_orden,group_concat(DISTINCT medidas SEPARATOR ', ') AS Medidas FROM(SELECT id_orden,concat(medida,'(',sum(copias),')') AS medidas FROM archivos where id_orden in ( select id_orden from ordenes WHERE id_cliente=@id_user and fecha_creacion >date_sub(CURDATE(), INTERVAL 180 DAY)) GROUP BY id_orden,medida) a GROUP BY id_orden) b ON ordenes.id_orden = b.id_orden WHERE ordenes.id_cliente=@id_user AND ordenes.fecha_creacion >date_sub(CURDATE(), INTERVAL 180 DAY) ORDER BY ordenes.fecha_creacion desc"
        End If

        ' A MySqlException is written to the log file and leaves Dt empty, so the grid binds to no
        ' rows; other exception types are not caught here.
        Try
            mysqlconn.Open()
            da = New MySqlDataAdapter(Sql, mysqlconn)
            ' One parameter binds all three @id_user occurrences in either query.
            da.SelectCommand.Parameters.AddWithValue("@id_user", CStr(Login.id_user))
            da.SelectCommand.CommandTimeout = 120
            da.Fill(Dt)
            mysqlconn.Close()
        Catch ex As MySqlException
            mysqlconn.Close()
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
        End Try

        DataGrid_historial.DataSource = Dt

        DataGrid_historial.AutoResizeColumns()

        ' Colours only the status cell: FINALIZADO red, FACTURADO green, any other status keeps
        ' the default style.
        For i As Integer = 0 To DataGrid_historial.Rows.Count - 1

            Dim estado As String = DataGrid_historial.Item("Estado de la Orden", i).Value

            If estado = "FINALIZADO" Then
                DataGrid_historial.Item("Estado de la Orden", i).Style.BackColor = Color.Red
            End If

            If estado = "FACTURADO" Then
                DataGrid_historial.Item("Estado de la Orden", i).Style.BackColor = Color.Green
            End If

        Next

    End Sub

    ''' <summary>
    ''' The form is hidden, not closed, so its instance and loaded grid remain while Wizard_P1 is
    ''' shown.
    ''' </summary>
    Private Sub Btn_salir_Click(sender As Object, e As EventArgs) Handles Btn_salir.Click

        Wizard_P1.Show()
        Me.Hide()

    End Sub

    Private Sub Historial_cliente_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        Dim answer As Integer

        ' Yes ends the whole application; any other answer hides this form and shows Wizard_P1
        ' instead.
        answer = MessageBox.Show("Quiere salir de la aplicacion?", "Inicio de Sesion", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)

        If answer = DialogResult.Yes Then
            Application.Exit()
        Else
            Wizard_P1.Show()
            Me.Hide()
        End If

    End Sub

    Private Sub DataGrid_historial_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGrid_historial.CellMouseDoubleClick

        ' Row index -1 is the header row, which has no order to open.
        If e.RowIndex < 0 Then Exit Sub

        Dim Dt As New DataTable
        DataGrid_historial.Rows(e.RowIndex).Selected = True

        Dim Sql As String


        ' Column 0 (the client user) is checked for null, and column 3 is read by position as Id
        ' Orden, so reordering the SELECT list in either history query changes what these read.
        If Not (IsDBNull(DataGrid_historial.Rows(e.RowIndex).Cells(0).Value)) Then
            Dim id_orden As Integer = DataGrid_historial.Rows(e.RowIndex).Cells(3).Value

            Dim mysqlconn As New MySqlConnection
            mysqlconn.ConnectionString =
            My.Settings.Conexion


            Dim da As MySqlDataAdapter

            ' Each file row gets a readable status from its flag: OK means uploaded to FTP,
            ' copiado_ok means uploaded and sent to the printer, anything else reads as in
            ' progress or failed; size is relabelled peso_en_kb.
            Sql = "select id_orden,nombre,medida,size as peso_en_kb,copias,case flag when 'OK' then concat ('Subido a FTP') when 'copiado_ok' then concat ('Subido a FTP y enviado a impresor') else concat ('En progreso o fallido') end as Estado from archivos where id_orden= @id_orden"
            Try
                mysqlconn.Open()
                da = New MySqlDataAdapter(Sql, mysqlconn)
                da.SelectCommand.Parameters.AddWithValue("@id_orden", id_orden)
                da.SelectCommand.CommandTimeout = 120
                da.Fill(Dt)
                mysqlconn.Close()
            Catch ex As MySqlException
                mysqlconn.Close()

                Error_log.error_name = ex.Message
                Error_log.error_number = ex.StackTrace
                Error_log.Error_logueo()

            End Try
        End If


        ' Detalle_orden opens even when the null check skipped the query or the query failed,
        ' showing an empty table in that case.
        Detalle_orden.Datagrid_detalle_archivos.DataSource = Dt

        Detalle_orden.Show()
        Me.Hide()


    End Sub
End Class
