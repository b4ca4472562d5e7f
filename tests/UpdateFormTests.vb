' Each test starts the built updater as a user would, under the X display, and works its windows with xdotool.
Public Class UpdateFormTests
    Implements IDisposable

    ''' <summary>
    ''' Four folders up from the test binary's folder; the src/bin and stubs paths below are taken
    ''' relative to it.
    ''' </summary>
    Private ReadOnly Root As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../.."))
    ''' <summary>
    ''' The process of the current test, used by AssertEnds and HasExited.
    ''' </summary>
    Private updater As Process

    ' Starts a copy of the built updater whose UpdatePath names an update.xml of the test's own (or siteFile in its folder).
    Private Sub StartUpdater(ByVal version As String, ByVal url As String, Optional ByVal siteFile As String = "site.xml")
        ' Each start gets its own random temporary folder, so no two tests share an executable,
        ' config or site.xml.
        Dim dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(dir)
        File.Copy(Path.Combine(Root, "src/bin/Debug/net48/iWriterUpdate.exe"), Path.Combine(dir, "iWriterUpdate.exe"))
        File.WriteAllText(Path.Combine(dir, "site.xml"), "<update><win><version>" & version & "</version><url>" & url & "</url></win></update>")
        Dim config = File.ReadAllText(Path.Combine(Root, "stubs/iWriterUpdate.exe.config"))
        ' The stub config's update list address is replaced with a file URI. When siteFile is not
        ' site.xml, that URI names a file that was never written.
        File.WriteAllText(Path.Combine(dir, "iWriterUpdate.exe.config"), config.Replace("http://127.0.0.1:8765/update.xml", New Uri(Path.Combine(dir, siteFile)).AbsoluteUri))
        updater = Run("mono", Path.Combine(dir, "iWriterUpdate.exe"))
    End Sub

    Private Shared Function Run(ByVal file As String, ByVal args As String) As Process
        Dim info As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' Asks Mono to map file paths without regard to case or separator.
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    ' Waits for a shown window of this title and, for a button, clicks it.
    Private Shared Sub Find(ByVal title As String, Optional ByVal click As Boolean = False)
        ' timeout stops the search after 20 seconds. --sync waits until a matching window appears,
        ' and ^ and $ make the name match the whole title. %1 is the first window found, clicked 5
        ' pixels in from its corner.
        Dim xdotool = Run("timeout", "20 xdotool search --sync --onlyvisible --name ""^" & title & "$""" & If(click, " mousemove --window %1 5 5 click 1", ""))
        xdotool.WaitForExit()
        ' A nonzero exit code means the search timed out or xdotool failed.
        Assert.True(xdotool.ExitCode = 0, "no window " & title)
    End Sub

    Private Sub AssertEnds()
        ' Allows 20 seconds before failing.
        Assert.True(updater.WaitForExit(20000), "the updater did not end")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' -f matches the whole command line, so this also ends any updater a test left open on
        ' purpose.
        Run("pkill", "-f iWriterUpdate.exe").WaitForExit()
    End Sub

    <Fact>
    Public Sub NewerVersionIsOffered()
        StartUpdater("2.0.0.0", "")
        Find("iWriter Update Console")
        Find("iWriter 2.0.0.0")
        ' The offer window stays open and the updater keeps running until Dispose kills it.
        Assert.False(updater.HasExited)
    End Sub

    <Fact>
    Public Sub SameVersionSaysNoUpdatesAndEnds()
        StartUpdater("1.0.0.0", "")
        Find("No Available Updates")
        Find("OK", click:=True)
        AssertEnds()
    End Sub

    <Fact>
    Public Sub UnreachableUpdateListSaysSoAndEnds()
        StartUpdater("2.0.0.0", "", "no-such-site.xml")
        Find("Update Check Failed")
        Find("OK", click:=True)
        AssertEnds()
    End Sub

    <Fact>
    Public Sub TextThatIsNoVersionIsComparedAsText()
        StartUpdater("0.9 beta", "")
        ' The check still ends in the no-updates message, not the failure message.
        Find("No Available Updates")
    End Sub

    <Fact>
    Public Sub CloseEnds()
        StartUpdater("2.0.0.0", "")
        Find("Close", click:=True)
        AssertEnds()
    End Sub

    <Fact>
    Public Sub DownloadUpdateFetchesAndStartsTheInstaller()
        Dim updates = Path.Combine(Root, "src/bin/Debug/net48/updates")
        ' Deleting the old folder first means the final File.Exists can only pass if this run
        ' downloaded the file.
        If Directory.Exists(updates) Then Directory.Delete(updates, True)
        updater = Run("bash", Path.Combine(Root, "stubs/start"))
        Find("Download Update", click:=True)
        AssertEnds()
        Assert.Contains("iWriter stand-in started", updater.StandardOutput.ReadToEnd())
        Assert.True(File.Exists(Path.Combine(updates, "iwriter.exe")))
    End Sub

    <Fact>
    Public Sub InstallerMissingOnServerSaysSoAndEnds()
        ' Points at a file under Root that does not exist.
        StartUpdater("2.0.0.0", New Uri(Path.Combine(Root, "no-such-iwriter.exe")).AbsoluteUri)
        Find("Download Update", click:=True)
        Find("Not On Server")
        Find("OK", click:=True)
        AssertEnds()
    End Sub
End Class
