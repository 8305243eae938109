''' <summary>The launcher's jobs, through frmMain as the program runs it.</summary>
Public Class LauncherTests

    ' A shown launcher window over an empty shared folder, with its patch server at the folder given.
    Private Function Start(ByVal server As String) As frmMain
        ' PatchServer reads this variable on every access, so setting it before the form is built
        ' points each later DownloadFiles call of this launcher at the given folder.
        Environment.SetEnvironmentVariable("VELSANO_PATCH_SERVER", Address(server))
        ' The game folders and Logs are removed so that no game counts as installed and any error
        ' log found later comes from this test alone.
        For Each folder In {"Vanilla", "Classic", "Logs"}
            If Directory.Exists(Root & folder) Then Directory.Delete(Root & folder, True)
        Next
        File.Delete(Root & "Velsano.ini")
        Dim launcher As New frmMain()
        ' Showing the form raises Load, which recreates Logs and clicks the US flag, so the texts
        ' start in English.
        launcher.Show()
        Return launcher
    End Function

    ''' <summary>
    ''' Copying Wow.exe into the folder makes the selector start the update worker instead of an
    ''' install, and local is the version that DownloadFiles compares each list entry against.
    ''' </summary>
    Private Sub Install(ByVal folder As String, Optional ByVal local As String = "0")
        Directory.CreateDirectory(Root & folder)
        File.Copy(Root & "Wow.exe", Root & folder & "/Wow.exe")
        Ini.INIWrite(Root & "Velsano.ini", folder, "local", local)
    End Sub

    ' Chooses a game in the combo box and waits until its install and update have ended.
    Private Function Choose(ByVal launcher As frmMain, ByVal game As Integer) As Label
        Dim status = Find(Of Label)(launcher, "status")
        ' Setting SelectedIndex raises SelectedIndexChanged, which starts a worker; these tests
        ' use index 0 for Vanilla and 1 for Classic.
        Find(Of ComboBox)(launcher, "ComboBox_WowServerSelector").SelectedIndex = game
        ' Only the completed handlers set these two texts. After an install, ready appears only
        ' once the chained update ends, while a failed install shows the error text at once.
        WaitFor(Function() status.Text = launcher.gameready OrElse status.Text = launcher.generalerror)
        Return status
    End Function

    <Fact>
    Public Sub StartsWithItsControlsIconAndLogsFolder()
        Run(Sub()
                Using launcher = Start(NewServer())
                    ' Controls counts only the form's direct children, not controls nested in
                    ' panels.
                    Assert.Equal(23, launcher.Controls.Count)
                    Assert.Equal(32, launcher.Icon.Width)
                    Assert.NotNull(Find(Of PictureBox)(launcher, "picflagESN").BackgroundImage)
                    Assert.True(Directory.Exists(Root & "Logs"))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SettingsOpensTheSettingsDialog()
        Run(Sub()
                Using launcher = Start(NewServer())
                    ' ShowDialog blocks until the dialog closes, so the click runs inside
                    ' CloseDialogsDuring, and the test expects FrmSettings to be the only window
                    ' it reports.
                    Dim opened = CloseDialogsDuring(launcher, Sub() Find(Of Button)(launcher, "BtnSettings").PerformClick())
                    Assert.Equal({"FrmSettings"}, opened)
                End Using
            End Sub)
    End Sub

    <Theory>
    <InlineData(0, "Vanilla")>
    <InlineData(1, "Classic")>
    Public Sub ChoosingAnInstalledGameUpdatesIt(ByVal game As Integer, ByVal folder As String)
        Run(Sub()
                Dim server = NewServer()
                ' Each entry pairs a version with a file. With local at 0, versions 1 and 2 are
                ' both newer, so both files are fetched and local is written after each one,
                ' ending at 2.
                AddList(server, folder.ToLower() & "/updates.xml", "1:patch-1.txt", "2:patch-2.txt")
                Using launcher = Start(server)
                    Install(folder)
                    Dim status = Choose(launcher, game)
                    Assert.Equal(launcher.gameready, status.Text)
                    Assert.True(File.Exists(Root & folder & "/patch-1.txt") AndAlso File.Exists(Root & folder & "/patch-2.txt"))
                    Assert.Equal("2", Ini.INIRead(Root & "Velsano.ini", folder, "local"))
                    Assert.True(Find(Of Button)(launcher, "gunaBtnPlay").Enabled)
                    ' The completed handler sets Maximum to 100 and then Value to 100 whatever the
                    ' last reported progress was.
                    Assert.Equal(100, Find(Of ProgressBar)(launcher, "ProgMain").Value)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub AnUpToDateGameDownloadsNothing()
        Run(Sub()
                Dim server = NewServer()
                AddList(server, "vanilla/updates.xml", "1:patch-1.txt", "2:patch-2.txt")
                Using launcher = Start(server)
                    ' The comparison is strictly greater, so with local 2 no entry qualifies:
                    ' nothing downloads, yet the game is still reported ready.
                    Install("Vanilla", "2")
                    Assert.Equal(launcher.gameready, Choose(launcher, 0).Text)
                    Assert.False(File.Exists(Root & "Vanilla/patch-1.txt") OrElse File.Exists(Root & "Vanilla/patch-2.txt"))
                End Using
            End Sub)
    End Sub

    ' An unreachable server, or a file of the list that cannot be had, ends in the error text.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub AFailedUpdateEndsInTheErrorText(ByVal fileMissing As Boolean)
        Run(Sub()
                Dim server = NewServer()
                If fileMissing Then
                    ' Removing a listed file makes its download fail. DownloadFiles throws before
                    ' INIWrite, so local stays at 0.
                    AddList(server, "classic/updates.xml", "1:patch-1.txt")
                    File.Delete(Path.Combine(server, "classic", "patch-1.txt"))
                Else
                    ' A folder that does not exist makes loading the list itself fail, before any
                    ' file is tried.
                    server = Path.Combine(server, "unreachable")
                End If
                Using launcher = Start(server)
                    Install("Classic")
                    Assert.Equal(launcher.generalerror, Choose(launcher, 1).Text)
                    Assert.False(Find(Of Button)(launcher, "gunaBtnPlay").Enabled)
                    Assert.Equal("0", Ini.INIRead(Root & "Velsano.ini", "Classic", "local"))
                    ' Both failures reach the catch in bgUpdateWowClassic_DoWork, which logs under
                    ' this label.
                    Assert.Contains("DOWNLOADING CLASSIC WOW UPDATE", ErrorLog(Root))
                End Using
            End Sub)
    End Sub

    <Theory>
    <InlineData("picflagUS", 0, "Vanilla", "install_en.xml")>
    <InlineData("picflagESN", 0, "Vanilla", "install_es.xml")>
    <InlineData("picflagUS", 1, "Classic", "install.xml")>
    Public Sub ChoosingAMissingGameInstallsThenUpdatesIt(ByVal flag As String, ByVal game As Integer, ByVal folder As String, ByVal list As String)
        Run(Sub()
                Dim server = NewServer()
                ' Install lists carry version 0 because install mode fetches every entry and
                ' writes no local version. Local is set only by the update that follows, here to
                ' 1.
                AddList(server, folder.ToLower() & "/" & list, "0:Wow.exe", "0:" & list & ".data")
                AddList(server, folder.ToLower() & "/updates.xml", "1:patch-1.txt")
                Using launcher = Start(server)
                    ' Choosing a flag copies its image to flagMain, and the selector compares that
                    ' image to pick the Spanish or English install list.
                    Click(Find(Of PictureBox)(launcher, flag))
                    Assert.Equal(launcher.gameready, Choose(launcher, game).Text)
                    Assert.True(File.Exists(Root & folder & "/Wow.exe") AndAlso File.Exists(Root & folder & "/" & list & ".data"))
                    Assert.True(File.Exists(Root & folder & "/patch-1.txt"))
                    Assert.Equal("1", Ini.INIRead(Root & "Velsano.ini", folder, "local"))
                    Assert.True(Find(Of Button)(launcher, "gunaBtnPlay").Enabled)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub AFailedInstallEndsInTheErrorText()
        Run(Sub()
                ' With no game folder the selector starts an install. The failed list load is
                ' logged by bgInstall_DoWork, and the install's completed handler then shows the
                ' error text through the Classic handler.
                Using launcher = Start(Path.Combine(NewServer(), "unreachable"))
                    Assert.Equal(launcher.generalerror, Choose(launcher, 1).Text)
                    Assert.False(Find(Of Button)(launcher, "gunaBtnPlay").Enabled)
                    Assert.Contains("INSTALLING GAME", ErrorLog(Root))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub PlayStartsTheChosenGame()
        Run(Sub()
                Dim server = NewServer()
                ' An empty update list fetches nothing, so the game becomes ready and Play is
                ' enabled at once.
                AddList(server, "classic/updates.xml")
                Using launcher = Start(server)
                    Install("Classic")
                    Choose(launcher, 1)
                    Find(Of Button)(launcher, "gunaBtnPlay").PerformClick()
                    ' The client waits a second before writing started.txt and writes it by
                    ' renaming a finished file, so once it exists its line is complete.
                    WaitFor(Function() File.Exists(Root & "Classic/started.txt"))
                    Assert.Contains("Wow.exe", File.ReadAllText(Root & "Classic/started.txt"))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub PlayWithTheClientGoneShowsAndLogsTheFailure()
        Run(Sub()
                Dim server = NewServer()
                AddList(server, "vanilla/updates.xml")
                Using launcher = Start(server)
                    Install("Vanilla")
                    Choose(launcher, 0)
                    ' The file is deleted after Play was enabled, so Process.Start throws and the
                    ' click handler shows a message box, which CloseDialogsDuring counts and
                    ' closes.
                    File.Delete(Root & "Vanilla/Wow.exe")
                    Dim shown = CloseDialogsDuring(launcher, Sub() Find(Of Button)(launcher, "gunaBtnPlay").PerformClick())
                    Assert.Single(shown)
                    Assert.Contains("ERROR STARTING CLIENT", ErrorLog(Root))
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub AFlagSetsTheTextsAndClosesThePanel()
        Run(Sub()
                Using launcher = Start(NewServer())
                    Dim panel = Find(Of Panel)(launcher, "panelLanguage")
                    Dim flag = Find(Of PictureBox)(launcher, "flagMain")
                    Dim portuguese = Find(Of PictureBox)(launcher, "picflagPOR")
                    Assert.Equal("Downloading update...", launcher.dlupdate)
                    ' The panel is shorter than picflagPOR.Bottom, so the first click opens it
                    ' down to that edge.
                    Click(flag)
                    Assert.True(panel.Height >= portuguese.Bottom)
                    Click(portuguese)
                    Assert.Equal({"Baixando atualização...", "Aplicando atualização...", "O jogo está pronto!", "Ocorreu um erro. Verifique a pasta Logs."},
                                 {launcher.dlupdate, launcher.applyupdate, launcher.gameready, launcher.generalerror})
                    Assert.Same(portuguese.BackgroundImage, flag.BackgroundImage)
                    ' Picking a flag shrinks the panel to flagMain.Bottom, which hides the flags
                    ' below it.
                    Assert.True(panel.Height <= portuguese.Top)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub NavigationButtonsShowTheirPagesInTheWebPanel()
        Run(Sub()
                Using launcher = Start(NewServer())
                    Dim web = Find(Of Microsoft.Web.WebView2.WinForms.WebView2)(launcher, "WebView21")
                    Dim pages = {("btnOneA", "Home", "https://velsano.example/"), ("btnTwoA", "News", "https://velsano.example/news"),
                                 ("gunaBtn3", "Register", "https://velsano.example/register"), ("gunaBtn4", "Forum", "https://velsano.example/forum"),
                                 ("gunaBtn5", "Vote", "https://velsano.example/vote"), ("gunaBtn6", "Community", "https://community.example/invite")}
                    ' Nav_Click builds each address from the button's text: btnOneA gives the site
                    ' root, gunaBtn6 the community page, and the others append their lowercased
                    ' text, so "News" gives "/news". Renaming a button therefore changes its page.
                    For Each page In pages
                        Dim button = Find(Of Button)(launcher, page.Item1)
                        Assert.Equal(page.Item2, button.Text)
                        button.PerformClick()
                        Assert.Equal(page.Item3, web.Source.AbsoluteUri)
                    Next
                End Using
            End Sub)
    End Sub

End Class
