' Shows the third wizard step, a grid of orders. From it the user can start a new order, go on to
' Subida_final, or delete an order by double-clicking its row. A delete removes the order's rows
' from wizard_p2's in-memory tables dt_ordenes and Dt_archivos, then from the MySQL tables ordenes
' and archivos, matched on id_orden. Starting a new order resets controls on Wizard_P1 and
' wizard_p2 and closes wizard_p2 after raising its flag_close. The local flag_close decides
' whether closing this form asks to quit the whole application.
Imports System.ComponentModel

Public Class Wizard_P3

    Dim mysqlconn As MySql.Data.MySqlClient.MySqlConnection
    Dim command As MySql.Data.MySqlClient.MySqlCommand
    Dim da As MySql.Data.MySqlClient.MySqlDataAdapter
    Dim query As String

    ''' <summary>
    ''' Copied from wizard_p2.flag_close when the form is created; Load then sets it False, and the
    ''' Closing handler reads it.
    ''' </summary>
    Dim flag_close As Boolean = wizard_p2.flag_close

    Private Sub Btn_nueva_orden_Click(sender As Object, e As EventArgs) Handles Btn_nueva_orden.Click

        Dim x As Integer
        '  Limpiando la seleccion de papeles
        For x = 0 To Wizard_P1.CheckedListBox_papel.CheckedIndices.Count - 1
            Wizard_P1.CheckedListBox_papel.SetItemChecked(Wizard_P1.CheckedListBox_papel.CheckedIndices(0), False)
        Next

        wizard_p2.DataGrid_archivos.Columns.Clear()
        wizard_p2.Btn_Abrir.Enabled = True
        wizard_p2.Txt_comentario.Text = Nothing
        Wizard_P1.btn_volver.Visible = True
        wizard_p2.Btn_Siguiente.Enabled = False
        Wizard_P1.Show()
        Me.Hide()
        ' Set before Close so the flag is already true when wizard_p2's Closing event runs.
        wizard_p2.flag_close = True
        wizard_p2.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Subida_final.Show()
        Me.Hide()
    End Sub

    Private Sub DataGrid_ordenes_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGrid_ordenes.CellMouseDoubleClick
        Dim id_seleccionado As Integer

        Dim fila_orden As DataRow

        Try
            ' A double-click on the column header gives RowIndex -1, which makes Rows throw; the
            ' error is logged and nothing is deleted.
            DataGrid_ordenes.Rows(e.RowIndex).Selected = True
        Catch ex As Exception
            ' Graba registros de error en el log de errores.
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            Exit Sub
        End Try

        ' Column 0 carries the order id; a row whose id is DBNull is ignored.
        If Not IsDBNull(DataGrid_ordenes.Rows(e.RowIndex).Cells(0).Value) Then

            id_seleccionado = CInt(DataGrid_ordenes.Rows(e.RowIndex).Cells(0).Value)
            Dim respuesta As Integer = MessageBox.Show("Seguro quiere BORRAR la orden Numero " & id_seleccionado & "?", "Borrar Orden", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            If respuesta = vbYes Then
                Try
                    Dim comando_orden, comando_archivos As MySql.Data.MySqlClient.MySqlCommand

                    ' The filter becomes, for example, "id_orden =17"; AcceptChanges then removes
                    ' the deleted rows from dt_ordenes outright.
                    For Each fila_orden In wizard_p2.dt_ordenes.Select("id_orden =" & id_seleccionado)
                        fila_orden.Delete()
                    Next
                    wizard_p2.dt_ordenes.AcceptChanges()

                    ' These rows are only marked Deleted here; no AcceptChanges follows for
                    ' Dt_archivos.
                    For Each fila_archivo As DataRow In wizard_p2.Dt_archivos.Select("id_orden =" & id_seleccionado)
                        fila_archivo.Delete()
                    Next

                    '   conexion con MySql
                    mysqlconn = New MySql.Data.MySqlClient.MySqlConnection
                    mysqlconn.ConnectionString = My.Settings.Conexion

                    ' Borrando la orden
                    query = "DELETE  FROM torlavo.ordenes WHERE id_orden = @id_orden"
                    ' The same connection object is opened and closed once for each DELETE,
                    ' ordenes first, then archivos.
                    mysqlconn.Open()
                    comando_orden = New MySql.Data.MySqlClient.MySqlCommand(query, mysqlconn)
                    comando_orden.Parameters.AddWithValue("@id_orden", id_seleccionado)
                    comando_orden.ExecuteNonQuery()

                    '   Debe depurar toda la orden, porque si no puede haber errores en el Wizard 2
                    mysqlconn.Close()

                    ' Borrando los archivos
                    query = "DELETE  FROM torlavo.archivos WHERE id_orden = @id_orden"
                    mysqlconn.Open()
                    comando_archivos = New MySql.Data.MySqlClient.MySqlCommand(query, mysqlconn)
                    comando_archivos.Parameters.AddWithValue("@id_orden", id_seleccionado)
                    comando_archivos.ExecuteNonQuery()

                    mysqlconn.Close()
                    MessageBox.Show("Se Borro la orden " & id_seleccionado, "Borrado de Orden", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Catch ex As MySql.Data.MySqlClient.MySqlException
                    ' Only MySqlException is caught here, so any other exception leaves the
                    ' handler uncaught.
                    mysqlconn.Close()
                    ' Graba registros de error en el log de errores.
                    Error_log.error_name = ex.Message
                    Error_log.error_number = ex.StackTrace
                    Error_log.Error_logueo()
                    MessageBox.Show(ex.Message)
                End Try
            End If
        End If
    End Sub

    Private Sub DataGrid_ordenes_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGrid_ordenes.CellMouseUp
    End Sub

    Private Sub Wizard_P3_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        ' False means the user is closing this form directly: Yes exits the application and No
        ' cancels the close. True lets the close go ahead once and clears the flag.
        If flag_close = False Then
            Dim confirmar As Integer
            confirmar = MessageBox.Show("Quiere salir de la aplicacion?", "Inicio de Sesion", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            If confirmar = vbYes Then
                Application.Exit()
            Else
                e.Cancel = True
            End If
        Else
            ' Condicion switch para ir a la orden nueva
            flag_close = False
        End If
    End Sub

    Private Sub Wizard_P3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        flag_close = False                  ' Pone el flag en negativo cuando se carga.

        Me.DataGrid_ordenes.DefaultCellStyle.Font = New Font("Calibri", 10.25, FontStyle.Regular)
        Me.DataGrid_ordenes.ColumnHeadersDefaultCellStyle.Font = New Font("Calibri", 11, FontStyle.Regular)
        Me.DataGrid_ordenes.ColumnHeadersDefaultCellStyle.BackColor = Color.Aquamarine
        Me.DataGrid_ordenes.EnableHeadersVisualStyles = False
        Me.DataGrid_ordenes.RowHeadersVisible = False
        Me.DataGrid_ordenes.BackgroundColor = Color.White
        ' Using the grid's own ForeColor keeps selected text unchanged, so only the background
        ' turns light blue.
        Me.DataGrid_ordenes.DefaultCellStyle.SelectionBackColor = Color.LightBlue
        Me.DataGrid_ordenes.DefaultCellStyle.SelectionForeColor = Me.DataGrid_ordenes.ForeColor
    End Sub
End Class
