''' <summary>
''' Shows the shared dt_resumen_orden table in a grid styled on Load, where it is bound. This class
''' never fills the table. The exit button ends the whole application, not only this form.
''' </summary>
Public Class Resumen_ordenes

    ''' <summary>
    ''' Because it is Shared, the table outlives each form instance.
    ''' </summary>
    Public Shared dt_resumen_orden As New DataTable
    Private Sub Resumen_ordenes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.CenterToScreen()
        DataGrid_resumen.DefaultCellStyle.Font = New Font("Calibri", 10.25, FontStyle.Regular)
        DataGrid_resumen.ColumnHeadersDefaultCellStyle.Font = New Font("Calibri", 11, FontStyle.Regular)
        DataGrid_resumen.ColumnHeadersDefaultCellStyle.BackColor = Color.Aquamarine
        DataGrid_resumen.EnableHeadersVisualStyles = False
        DataGrid_resumen.RowHeadersVisible = False
        DataGrid_resumen.BackgroundColor = Color.White
        DataGrid_resumen.DataSource = dt_resumen_orden
    End Sub
    Private Sub Btn_salir_Click(sender As Object, e As EventArgs) Handles Btn_salir.Click
        Application.Exit()
    End Sub
End Class
