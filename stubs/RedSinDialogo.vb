' Stand-in for one member of the Visual Basic runtime, compiled into src/Torlavo.vbproj only where the
' build is not on Windows. Mono's Visual Basic runtime cannot build the progress dialog that
' My.Computer.Network.DownloadFile shows when showUI is True (NullReferenceException in
' MyProgressDialog), so Mensaje_version's download stopped there. Here My.Computer.Network downloads
' through the runtime's own DownloadFile without the dialog; every other member stays the runtime's.
Namespace My

    Partial Friend Class MyComputer

        Private ReadOnly red As New RedSinDialogo()

        Public Shadows ReadOnly Property Network As RedSinDialogo
            Get
                Return red
            End Get
        End Property

    End Class

    Friend Class RedSinDialogo
        Inherits Microsoft.VisualBasic.Devices.Network

        ' The user cannot cancel a download with no dialog, so onUserCancel never applies.
        Public Overloads Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String, ByVal userName As String, ByVal password As String, ByVal showUI As Boolean, ByVal connectionTimeout As Integer, ByVal overwrite As Boolean, ByVal onUserCancel As FileIO.UICancelOption)

            MyBase.DownloadFile(address, destinationFileName, userName, password, False, connectionTimeout, overwrite)

        End Sub

    End Class

End Namespace
