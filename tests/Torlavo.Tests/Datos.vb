Imports System.IO
Imports MySql.Data.MySqlClient

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The demo database of stubs/servicios.sh, reloaded before each test class, and a fresh set of
''' the program's forms on the UI thread.
''' </summary>
Friend Module Datos

    Public ReadOnly Property F As Torlavo.My.MyProject.MyForms
        Get
            Return Torlavo.My.MyProject.Forms
        End Get
    End Property

    Public Function Raiz() As String
        Dim dir = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(dir, "db", "torlavo.sql"))
            dir = Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        Return dir
    End Function

    ''' <summary>Disposes every form the program made, without their Closing prompts, and reloads the data.</summary>
    Public Sub Reiniciar()
        Ui.Hacer(Sub()
                     For Each campo In GetType(Torlavo.My.MyProject.MyForms).GetFields()
                         Dim forma = TryCast(campo.GetValue(F), Form)
                         If forma IsNot Nothing Then forma.Dispose()
                         If GetType(Form).IsAssignableFrom(campo.FieldType) Then campo.SetValue(F, Nothing)
                     Next
                 End Sub)
        Using conn As New MySqlConnection(Torlavo.My.MySettings.Default.Conexion)
            conn.Open()
            For Each archivo In {"db/torlavo.sql", "stubs/demo_data.sql"}
                Dim script As New MySqlScript(conn, If(archivo.StartsWith("db"), "DROP DATABASE IF EXISTS torlavo;", "") & File.ReadAllText(Path.Combine(Raiz(), archivo)))
                script.Execute()
            Next
        End Using
        Torlavo.wizard_p2.Dt_archivos = New DataTable
        Torlavo.wizard_p2.dt_ordenes = New DataTable
        Torlavo.Subida_final.dt_configuracion = New DataTable
        Torlavo.Subida_final.dt_resumen_orden = New DataTable
    End Sub

    Public Function Valor(sql As String) As Object
        Using conn As New MySqlConnection(Torlavo.My.MySettings.Default.Conexion)
            conn.Open()
            Return New MySqlCommand(sql, conn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>Logs in through Login as the program does, answering the message boxes it shows.</summary>
    Public Sub Entrar(usuario As String, Optional contraseña As String = "1234")
        Ui.Responder()
        Ui.Hacer(Sub()
                     F.Login.Show()
                     F.Login.txt_user.Text = usuario
                     F.Login.txt_pass.Text = contraseña
                     F.Login.Btn_OK.PerformClick()
                 End Sub)
    End Sub
End Module
