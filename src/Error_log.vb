' Appends one semicolon-separated line per error to Log.rb in the user's Documents folder. Callers
' first set the shared error_name and error_number fields, then call Error_logueo, which writes
' the current timestamp followed by those two values.
Imports System.IO
Imports System.Security.Permissions
Public Class Error_log

    Public Shared error_name As String
    Public Shared error_number As String
    Public Shared error_form_name As String
    Public Shared error_close As Boolean

    Private Sub Error_log_Load(sender As Object, e As EventArgs) Handles MyBase.Load


    End Sub

    Sub Error_logueo()
        Dim Hoy As Date = DateTime.Now
        ' Month and day carry no leading zeros but hours and minutes do, e.g. 9:05 on day 3 of
        ' month 4 gives the ending _4_3_09_05.
        Dim Formato As String = "yyyy_M_d_HH_mm"
        Dim Cadena As String
        Dim dir As String

        dir = My.Computer.FileSystem.SpecialDirectories.MyDocuments

        Dim salida_permiso As New FileIOPermission(FileIOPermissionAccess.AllAccess, dir)
        salida_permiso.Demand()

        Dim archivo2 As String = dir + "\Log.rb"

        If File.Exists(archivo2) = False Then
            File.Create(archivo2).Dispose()
        End If

        Dim file_archivos_precheck As New StreamWriter(archivo2, True)
        Cadena = Hoy.ToString(Formato)

        Try
            file_archivos_precheck.Write(Cadena + ";" + error_name + ";" + error_number + Environment.NewLine)
            file_archivos_precheck.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub


End Class
