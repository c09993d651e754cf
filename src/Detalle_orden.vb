Imports System.ComponentModel

Public Class Detalle_orden

    ''' <summary>
    ''' Shows the files of the order that Historial_cliente handed in through
    ''' Datagrid_detalle_archivos.DataSource.
    ''' </summary>
    Private Sub Detalle_orden_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Only the look of the grid is set here; its rows are already bound when the form loads,
        ' so AutoResizeColumns below has data to measure.
        Me.CenterToScreen()
        Datagrid_detalle_archivos.DefaultCellStyle.Font = New Font("Calibri", 10.25, FontStyle.Regular)
        Datagrid_detalle_archivos.ColumnHeadersDefaultCellStyle.Font = New Font("Calibri", 11, FontStyle.Regular)
        Datagrid_detalle_archivos.ColumnHeadersDefaultCellStyle.BackColor = Color.Aquamarine
        ' Header visual styles must be off, or WinForms ignores the header BackColor set just
        ' above.
        Datagrid_detalle_archivos.EnableHeadersVisualStyles = False
        Datagrid_detalle_archivos.RowHeadersVisible = False
        Datagrid_detalle_archivos.BackgroundColor = Color.White
        ' This runs after the fonts are set, so column widths are measured with the new font.
        Datagrid_detalle_archivos.AutoResizeColumns()
    End Sub

    ''' <summary>
    ''' The form is hidden instead of closed, so a later Show reuses this default instance.
    ''' </summary>
    Private Sub Btn_volver_Click(sender As Object, e As EventArgs) Handles Btn_volver.Click
        Historial_cliente.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The close is not cancelled; Historial_cliente is shown so that closing the detail also
    ''' returns to the history, as Btn_volver does.
    ''' </summary>
    Private Sub Detalle_orden_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        Historial_cliente.Show()
        Me.Hide()
    End Sub
End Class
