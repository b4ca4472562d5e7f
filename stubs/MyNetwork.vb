' Stand-in for one member of Mono's Visual Basic run-time library, compiled in when not built on Windows:
' there, My.Computer.Network.DownloadFile with showUI True fails in its progress dialog, and no download
' makes the missing target folder. This one makes the folder and downloads without the dialog.
Namespace My
    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Network As New MyNetwork
    End Class

    Friend Class MyNetwork
        Inherits Microsoft.VisualBasic.Devices.Network

        Public Overloads Sub DownloadFile(ByVal address As String, ByVal destinationFileName As String, ByVal userName As String, ByVal password As String, ByVal showUI As Boolean, ByVal connectionTimeout As Integer, ByVal overwrite As Boolean)
            My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.GetParentPath(destinationFileName))
            MyBase.DownloadFile(address, destinationFileName, userName, password, False, connectionTimeout, overwrite)
        End Sub
    End Class
End Namespace
