' This form is the first step of an order wizard: it loads the enabled paper types from MySQL into
' a checklist, and when a paper is checked it loads the sizes that have a price in that paper's
' column of the precios table. Pressing Next runs a parameterized IN query for the checked sizes
' and fills the shared dt_precios. It then appends zero-priced custom sizes, hands the table to
' wizard_p2 and hides itself. Public Shared fields expose the chosen paper, sizes, prices and
' customer to other forms. Option Compare Text makes the Like "CARPETA*" test and the "mostrador"
' check case-insensitive.
Option Compare Text

Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Public Class Wizard_P1
    Private mysqlconn As MySqlConnection
    Private command As MySqlCommand
    Private da As MySqlDataAdapter
    Private query As String
    Private query2 As String
    ''' <summary>
    ''' Holds enabled paper rows; bound to CheckedListBox_papel, whose "descripcion" values double
    ''' as column names in precios.
    ''' </summary>
    Private dt_papel As New DataTable
    ''' <summary>
    ''' Replaced on every paper ItemCheck; custom sizes are added straight into it, so they appear
    ''' in the bound size list.
    ''' </summary>
    Private dt_medidas As New DataTable
    ''' <summary>
    ''' Index of the last checked paper, used to uncheck it when another is checked so only one
    ''' paper stays checked.
    ''' </summary>
    Private sel_check As Integer
    ''' <summary>
    ''' Same single-check role for sizes, used only for the two reprint folder papers.
    ''' </summary>
    Private sel_tam_check As Integer
    Public Shared sel_papel As String
    Public Shared sel_tamaño As String
    Public Shared sel_medidas As String
    ''' <summary>
    ''' Rows of (medidas, price) for the checked sizes, rebuilt on each Next and passed to
    ''' wizard_p2.
    ''' </summary>
    Public Shared dt_precios As New DataTable
    Public Shared selected_tamaños() As String
    Private selected_tamaño_papel As String
    Public Shared flag_controles As Boolean
    Public Shared user_temp As String
    ''' <summary>
    ''' Set by Btn_tamaño_per_Click; nothing in this class sets it back to False, so after one
    ''' custom size every later Next appends any missing size with price 0.
    ''' </summary>
    Private flag_nuevo_valor As Boolean = False
    Private dt_user As New DataTable

    Private Sub Wizard_P1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only the "mostrador" login sees the controls for entering or picking another customer's
        ' user.
        If Login.user_login = "mostrador" Then
            TextBox_user_temp.Visible = True
            L_user_temp.Visible = True
            Combo_user_temp.Visible = True
            CheckBox_user_existente.Visible = True
        Else
            TextBox_user_temp.Visible = False
            L_user_temp.Visible = False
            Combo_user_temp.Visible = False
            CheckBox_user_existente.Visible = False
        End If

        If Login.flag_cotizacion = "SI" Then
            Link_precios.Visible = True
        Else
            Link_precios.Visible = False
        End If

        Me.CenterToScreen()

        mysqlconn = New MySqlConnection
        mysqlconn.ConnectionString = My.Settings.Conexion
        query = "Select * from torlavo.papel where habilitado ='Si'"
        query2 = "Select * from torlavo.medidas"
        ' On a MySQL error the failure is logged and dt_papel stays empty, but it is still bound
        ' below.
        Try
            mysqlconn.Open()
            da = New MySqlDataAdapter(query, mysqlconn)
            da.SelectCommand.CommandTimeout = 120
            da.Fill(dt_papel)
            mysqlconn.Close()
        Catch myerror As MySqlException
            Error_log.error_name = myerror.Message
            Error_log.error_number = myerror.StackTrace
            Error_log.Error_logueo()
        End Try
        ' ValueMember "descripcion" makes SelectedValue the description text, which later becomes
        ' the price column name.
        CheckedListBox_papel.DataSource = dt_papel
        CheckedListBox_papel.DisplayMember = "descripcion"
        CheckedListBox_papel.ValueMember = "descripcion"
        CheckedListBox_papel.SelectionMode = SelectionMode.One
        CheckedListBox_papel.CheckOnClick = True
    End Sub

    Private Sub CheckedListBox_papel_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBox_papel.ItemCheck
        dt_medidas.Reset()
        dt_medidas = New DataTable
        ' ItemCheck fires before the state changes, so CheckedItems does not yet include the
        ' clicked item. For example, with index 2 checked and index 5 clicked, the count is 1,
        ' index 2 is unchecked (re-entering this handler with Unchecked), then sel_check becomes
        ' 5.
        If e.NewValue = CheckState.Checked Then
            If CheckedListBox_papel.CheckedItems.Count > 0 Then
                CheckedListBox_papel.SetItemCheckState(sel_check, CheckState.Unchecked)
            End If

            ' Reads the selected row rather than e.Index; with CheckOnClick a click both selects
            ' and checks the same row.
            sel_papel = CheckedListBox_papel.SelectedValue
            sel_check = e.Index

            ' Papers starting with CARPETA hide the custom size controls, so folders can only use
            ' listed sizes.
            If sel_papel Like "CARPETA*" Then
                Btn_tamaño_per.Hide()
                txt_alto.Hide()
                txt_largo.Hide()
                Label1.Hide()
                Label2.Hide()
            Else
                Btn_tamaño_per.Show()
                txt_alto.Show()
                txt_largo.Show()
                Label1.Show()
                Label2.Show()
            End If

            mysqlconn = New MySqlConnection
            mysqlconn.ConnectionString = My.Settings.Conexion
            ' Backticks in the description are doubled so it stays a single quoted identifier,
            ' e.g. a`b becomes `a``b`; "> 0" keeps only sizes priced for this paper.
            Dim columna_papel As String = "`" & Replace(sel_papel, "`", "``") & "`"
            query = "Select medidas, " & columna_papel & " from torlavo.precios where " & columna_papel & " > 0"

            Try
                mysqlconn.Open()
                da = New MySqlDataAdapter(query, mysqlconn)
                da.SelectCommand.CommandTimeout = 120
                da.Fill(dt_medidas)
                mysqlconn.Close()
            Catch err As MySqlException
                Error_log.error_name = err.Message
                Error_log.error_number = err.StackTrace
                Error_log.Error_logueo()
            End Try

            Try
                CheckedListBox_tamaño_papel.DataSource = dt_medidas
                CheckedListBox_tamaño_papel.DisplayMember = "medidas"
                CheckedListBox_tamaño_papel.ValueMember = "medidas"
                CheckedListBox_tamaño_papel.SelectionMode = SelectionMode.One
                CheckedListBox_tamaño_papel.CheckOnClick = True
            Catch ex As Exception
                Error_log.error_name = ex.Message
                Error_log.error_number = ex.StackTrace
                Error_log.Error_logueo()
            End Try
        End If

    End Sub

    Private Sub Btn_Siguiente_Click(sender As Object, e As EventArgs) Handles Btn_Siguiente.Click
        Dim alias_medida As String
        Dim medida_final As String

        If CheckedListBox_papel.CheckedItems.Count = 0 Then
            MessageBox.Show("seleccione un papel para continuar", "Error en Selección", MessageBoxButtons.OK, MessageBoxIcon.Information)

        ElseIf CheckedListBox_tamaño_papel.CheckedItems.Count = 0 Then
            MessageBox.Show("seleccione una medida para continuar", "Error en Selección", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Else
            ' When the box is unchecked the typed name is used; otherwise the value picked in the
            ' combo.
            If CheckBox_user_existente.CheckState = CheckState.Unchecked Then
                user_temp = TextBox_user_temp.Text
            Else
                user_temp = Combo_user_temp.SelectedValue
            End If

            ' When flag_controles is True, wizard_p2's file grid is emptied and its open button
            ' re-enabled before the new prices are sent.
            If flag_controles = True Then
                wizard_p2.DataGrid_archivos.DataSource = Nothing
                wizard_p2.DataGrid_archivos.Rows.Clear()
                wizard_p2.DataGrid_archivos.Columns.Clear()
                flag_controles = False
                wizard_p2.Btn_Abrir.Enabled = True
            End If

            ' Checked sizes are joined with commas and split again, so a size text that itself
            ' contains a comma would become two entries.
            For i = 0 To CheckedListBox_tamaño_papel.CheckedItems.Count - 1
                Dim row_tamaño As DataRowView = CheckedListBox_tamaño_papel.CheckedItems(i)
                Dim rw_tamaño As DataRow = row_tamaño.Row
                Dim val_tamaño As String = rw_tamaño(CheckedListBox_tamaño_papel.ValueMember).ToString()
                If i = 0 Then
                    selected_tamaño_papel = val_tamaño
                Else
                    selected_tamaño_papel = selected_tamaño_papel & "," & val_tamaño
                End If
            Next

            selected_tamaños = selected_tamaño_papel.Split(",")

            ' Builds one placeholder per size, e.g. three sizes give "@medida0,@medida1,@medida2"
            ' for the IN list.
            For r = 0 To selected_tamaños.Count - 1
                alias_medida = "@medida" & r
                If r = 0 Then
                    medida_final = alias_medida
                Else
                    medida_final = medida_final & "," & alias_medida
                End If
            Next

            dt_precios = New DataTable

            query = "select medidas, `" & Replace(sel_papel, "`", "``") & "` from torlavo.precios where medidas in (" & medida_final & ")"
            Try
                ' Reopens whichever connection was last created in this form; its connection
                ' string is always My.Settings.Conexion.
                mysqlconn.Open()
                da = New MySqlDataAdapter(query, mysqlconn)
                da.SelectCommand.CommandTimeout = 120
                For r = 0 To selected_tamaños.Count - 1
                    ' Parameter names match the placeholders by index; values are trimmed of
                    ' surrounding spaces.
                    da.SelectCommand.Parameters.AddWithValue("@medida" & r, Trim(selected_tamaños(r)))
                Next
                da.Fill(dt_precios)
                mysqlconn.Close()
            Catch myerror As MySqlException
                ' On failure the error is logged and shown, and Exit Sub keeps the wizard on this
                ' page.
                mysqlconn.Close()
                Error_log.error_name = myerror.Message
                Error_log.error_number = myerror.StackTrace
                Error_log.Error_logueo()
                MessageBox.Show(myerror.Message)
                Exit Sub
            End Try
            ' Custom sizes do not exist in precios, so the query cannot return them. Each checked
            ' custom size gets its own row with price 0, after the priced ones.
            If flag_nuevo_valor = True Then
                For Each medida In selected_tamaños
                    ' Single quotes are doubled for the DataTable filter syntax; a size the query
                    ' already returned is skipped, so a custom size equal to a priced one keeps
                    ' its real price.
                    If dt_precios.Select("medidas = '" & Replace(medida, "'", "''") & "'").Length = 0 Then dt_precios.Rows.Add(medida, 0)
                Next
            End If
            ' wizard_p2 receives the same table instance held in the shared dt_precios.
            wizard_p2.dt_precios = dt_precios
            wizard_p2.Show()
            Me.Hide()

        End If
    End Sub

    Private Sub Wizard_P1_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        ' Yes ends the whole application; No cancels the close. Me.Hide elsewhere does not raise
        ' this event.
        Dim respuesta_salir As Integer = MessageBox.Show("Quiere salir de la aplicacion?", "Inicio de Sesion", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        If respuesta_salir = vbYes Then
            Application.Exit()
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub Btn_tamaño_per_Click(sender As Object, e As EventArgs) Handles Btn_tamaño_per.Click
        Dim combinacion As String
        If CheckedListBox_papel.CheckedItems.Count = 0 Then
            MessageBox.Show("Primero Seleccione un tipo de Papel", "Error en Selección", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            If txt_alto.Text = "" Or txt_largo.Text = "" Then
                MessageBox.Show("Complete las medidas de 'Alto' y 'Largo'", "Error en Selección", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Builds the size text from the two boxes, e.g. alto 30 and largo 45 give "30X45".
                ' The text is not checked to be numeric.
                combinacion = txt_alto.Text & "X" & txt_largo.Text
                ' Two values match the two columns of dt_medidas (medidas and the paper's price
                ' column); price 0 marks it as custom.
                dt_medidas.Rows.Add(combinacion, 0)
                flag_nuevo_valor = True
            End If
        End If

    End Sub

    Private Sub LinkLabel_historial_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_historial.LinkClicked
        Historial_cliente.Show()
        Me.Hide()
    End Sub

    Private Sub Link_precios_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles Link_precios.LinkClicked
        Dim carpetapath As String
        carpetapath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        Try
            ' The old PDF is deleted first because DownloadFile does not overwrite an existing
            ' file by default.
            If System.IO.File.Exists(carpetapath & "\torlavo.pdf") = True Then
                System.IO.File.Delete(carpetapath & "\torlavo.pdf")
            End If

            My.Computer.Network.DownloadFile(My.Settings.ListaPrecios, carpetapath & "\torlavo.pdf")
            ' Opens the downloaded list with the system's default PDF handler.
            System.Diagnostics.Process.Start(carpetapath & "\torlavo.pdf")
        Catch ex As Exception
            Error_log.error_name = ex.Message
            Error_log.error_number = ex.StackTrace
            Error_log.Error_logueo()
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub btn_volver_Click(sender As Object, e As EventArgs) Handles btn_volver.Click
        Wizard_P3.Show()
        Me.Hide()
    End Sub

    Private Sub LinkLabel_edit_user_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel_edit_user.LinkClicked

        Modificar_Usuario.Show()
        Me.Hide()
    End Sub

    Private Sub CheckBox_user_existente_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_user_existente.CheckedChanged
        If CheckBox_user_existente.CheckState = CheckState.Checked Then
            Combo_user_temp.Enabled = True
            mysqlconn = New MySqlConnection
            mysqlconn.ConnectionString = My.Settings.Conexion
            Dim query_user As String = "SELECT usuario FROM torlavo.clientes"
            Try
                mysqlconn.Open()
                da = New MySqlDataAdapter(query_user, mysqlconn)
                da.SelectCommand.CommandTimeout = 120
                ' Cleared before filling so repeated checks do not duplicate customers.
                dt_user.Clear()
                da.Fill(dt_user)
                mysqlconn.Close()
            Catch myerror As MySqlException
                Error_log.error_name = myerror.Message
                Error_log.error_number = myerror.StackTrace
                Error_log.Error_logueo()
            End Try
        Else
            Combo_user_temp.Enabled = False
        End If

        ' Binding runs in both branches; when unchecked, the combo keeps its last list but is
        ' disabled.
        Combo_user_temp.DataSource = dt_user
        Combo_user_temp.DisplayMember = "usuario"
        Combo_user_temp.ValueMember = "usuario"

    End Sub

    Private Sub CheckedListBox_tamaño_papel_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBox_tamaño_papel.ItemCheck
        ' Needs a checked paper; the size list is only filled after a paper is checked.
        Dim row_papel As DataRowView = CheckedListBox_papel.CheckedItems(0)
        Dim rw_papel As DataRow = row_papel.Row
        Dim disp_papel As String = rw_papel(CheckedListBox_papel.DisplayMember).ToString()

        ' Only these two reprint folder papers limit sizes to one checked item; other papers allow
        ' several sizes, which Next joins into one query.
        If disp_papel = "CARPETAS_VELVEZA_REIMPRESAS" Or disp_papel = "CARPETAS_DISCONTINUA_REIMP" Then
            If e.NewValue = CheckState.Checked Then
                If CheckedListBox_tamaño_papel.CheckedItems.Count > 0 Then
                    CheckedListBox_tamaño_papel.SetItemCheckState(sel_tam_check, CheckState.Unchecked)
                End If

                ' Records the selected size and its index so the next check can uncheck it, using
                ' the same pre-change rule as the paper list.
                sel_tamaño = CheckedListBox_tamaño_papel.SelectedValue
                sel_tam_check = e.Index

            End If
        End If

    End Sub
End Class
