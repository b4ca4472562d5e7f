Imports System.Xml

Public Class UpdateForm

    ''' <summary>
    ''' Filled by the Load handler from the downloaded update.xml; newLink is the address the update
    ''' handler downloads from.
    ''' </summary>
    Dim newVersion As String
    Dim newLink As String

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim strDown = System.Windows.Forms.Application.StartupPath() & "\updates\iwriter.exe"

        ' Any previous download is removed first, so a failed download cannot leave an old copy to
        ' be launched.
        If My.Computer.FileSystem.FileExists(strDown) Then
            My.Computer.FileSystem.DeleteFile(strDown)
        End If

        Try
            ' Arguments: no credentials, show the progress dialog, a 100000 ms (100 s) timeout,
            ' and overwrite the destination.
            My.Computer.Network.DownloadFile(newLink, strDown, "", "", True, 100000, True)

            Dim iW As New Process
            With iW
                .StartInfo.FileName = strDown
                .Start()
            End With

            ' The app exits whether the downloaded program started or the download failed.
            System.Windows.Forms.Application.Exit()
        Catch ex As Exception
            MessageBox.Show("The updated file could not be downloaded because the file was not found on the server or an unexpected error occurred.", "Not On Server", MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Application.Exit()
        End Try
    End Sub

    Private Sub UpdateForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strUp = System.Windows.Forms.Application.StartupPath() & "\update.xml"

        If My.Computer.FileSystem.FileExists(strUp) Then
            My.Computer.FileSystem.DeleteFile(strUp)
        End If

        Try
            ' The earlier delete means the XML parsed below always comes from this download; any
            ' failure here goes to the Catch.
            My.Computer.Network.DownloadFile(My.Settings.UpdatePath, strUp)

            Dim thisXmlDoc As New XmlDocument
            thisXmlDoc.Load(strUp)
            ' A missing node makes SelectSingleNode return Nothing, so InnerText throws and the
            ' Catch reports it.
            newVersion = thisXmlDoc.SelectSingleNode("update/win/version").InnerText
            newLink = thisXmlDoc.SelectSingleNode("update/win/url").InnerText
            thisXmlDoc = Nothing
        Catch ex As Exception
            MessageBox.Show("The update information could not be read because the server could not be reached or an unexpected error occurred.", "Update Check Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            System.Windows.Forms.Application.Exit()
            ' Application.Exit does not end this handler, so Exit Sub stops it from using an empty
            ' newVersion.
            Exit Sub
        End Try

        lblVersion.Text = "iWriter " & newVersion

        Dim isCurrent As Boolean
        Dim latestVersion As Version = Nothing
        ' Version compares each part as a number, so 1.10 counts as newer than 1.9.
        If Version.TryParse(newVersion, latestVersion) Then
            isCurrent = My.Application.Info.Version >= latestVersion
        Else
            isCurrent = My.Application.Info.Version.ToString >= newVersion
        End If

        If isCurrent Then
            MessageBox.Show("There are no updates available for the application.", "No Available Updates", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            System.Windows.Forms.Application.Exit()
        Else
            ' The update button is enabled here only when the server's version is newer.
            btnUpdate.Enabled = True
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
