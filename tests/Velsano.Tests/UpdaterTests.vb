Imports tallarex.vpn.updater

''' <summary>
''' The updater's jobs. It ends its own process, so it runs as a process under Mono, from a folder
''' of its own that holds it, the launcher beside it and the stand-in game client as the client.
''' </summary>
Public Class UpdaterTests

    <Fact>
    Public Sub UpdaterWindowIsCreatedWithItsControlsAndIcon()
        Run(Sub()
                Using updater As New Form1()
                    Assert.Equal(4, updater.Controls.Count)
                    Assert.Equal(32, updater.Icon.Width)
                End Using
            End Sub)
    End Sub

    ' A server folder whose launcher lists version 1001 and names the stand-in client as exec.
    Private Function NewUpdaterServer() As String
        Dim server = NewServer()
        AddList(server, "launcher/updates_test.xml", "1001:changelog.txt")
        Dim settings = <settings><launcher><newsurl>about:blank</newsurl><website/><svrip/><gameserverport/><serverName/>
                           <R/><G/><B/><param>-realm test</param><exec>Wow.exe</exec></launcher></settings>
        settings.Save(Path.Combine(server, "launcher", "settings.xml"))
        Return server
    End Function

    ' Starts the updater in a new folder with the given Velsano.ini; returns the folder and process.
    Private Function StartUpdater(ByVal server As String, ByVal ini As String, ByRef updater As Process) As String
        Dim folder = NewServer()
        For Each file In Directory.GetFiles(Root, "*.dll").Concat(Directory.GetFiles(Root, "*.exe"))
            IO.File.Copy(file, Path.Combine(folder, Path.GetFileName(file)))
        Next
        If ini IsNot Nothing Then IO.File.WriteAllText(Path.Combine(folder, "Velsano.ini"), ini)
        Dim start As New ProcessStartInfo("mono", """" & Path.Combine(folder, "tallarexvpnupdater.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = folder}
        start.EnvironmentVariables("VELSANO_PATCH_SERVER") = Address(server)
        updater = Process.Start(start)
        Return folder
    End Function

    <Fact>
    Public Sub ANewerVersionIsDownloadedAndTheClientStarted()
        Dim updater As Process = Nothing
        Dim folder = StartUpdater(NewUpdaterServer(), Nothing, updater)
        Assert.True(updater.WaitForExit(60000))
        Assert.True(File.Exists(Path.Combine(folder, "changelog.txt")))
        Assert.Equal("1001", Ini.INIRead(Path.Combine(folder, "Velsano.ini"), "Version", "local"))
        WaitFor(Function() File.Exists(Path.Combine(folder, "started.txt")))
        Assert.Contains("-realm test", File.ReadAllText(Path.Combine(folder, "started.txt")))
    End Sub

    <Fact>
    Public Sub AnUpToDateFolderDownloadsNothingAndStartsTheClient()
        Dim updater As Process = Nothing
        Dim folder = StartUpdater(NewUpdaterServer(), "[Version]" & vbCrLf & "local=1001", updater)
        Assert.True(updater.WaitForExit(60000))
        WaitFor(Function() File.Exists(Path.Combine(folder, "started.txt")))
        Assert.False(File.Exists(Path.Combine(folder, "changelog.txt")))
    End Sub

    <Fact>
    Public Sub AnUnreachableServerIsLogged()
        Dim updater As Process = Nothing
        Dim folder = StartUpdater(Path.Combine(NewServer(), "unreachable"), Nothing, updater)
        Try
            WaitFor(Function() ErrorLog(folder).Contains("SETTINGS"))
        Finally
            If Not updater.HasExited Then updater.Kill()
        End Try
        Assert.Equal("1000", Ini.INIRead(Path.Combine(folder, "Velsano.ini"), "Version", "local"))
        Assert.False(File.Exists(Path.Combine(folder, "started.txt")))
    End Sub

End Class
