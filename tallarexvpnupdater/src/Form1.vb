Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Threading

Public Class Form1

    Private Root As String = System.AppDomain.CurrentDomain.BaseDirectory()
    Private curVer As String
    Private updatefilename As String
    ''' <summary>
    ''' TimeLog2 is taken once, when the form is created, so every error logged in one run appends
    ''' to the same file and carries the same time, e.g. "3-07-42 PM".
    ''' </summary>
    Private fileUrl As String, svrversion As String, TimeLog2 = TimeOfDay.ToString("h-mm-ss tt")
    ''' <summary>
    ''' The server is fixed when the form is built, so frmMain.PatchServer must already hold its
    ''' value; every XML and update file is fetched relative to it.
    ''' </summary>
    Private server = frmMain.PatchServer & "launcher/"
    Private newsurl, website, svrip, svrport, servername, progColorR, progColorG, progColorB, exec, param As String
    Private dlError As Boolean
    Private WithEvents clUpdater As WebFileDownloader

    Private WithEvents clFileChecker As WebFileDownloader


    ''' <summary>
    ''' Returns True on success; on an exception it shows the message and falls through, returning
    ''' the default False.
    ''' </summary>
    Function DeleteFile(ByVal f As String) As Boolean
        Try
            File.Delete(f)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function


    Sub LoadSettings()
        Try
            Dim doc = XDocument.Load(server + "settings.xml")
            ' If several launcher elements exist, the last one's values win. A missing child
            ' element throws, which is logged below, and the remaining fields stay Nothing.
            For Each node In doc.Descendants("launcher")
                newsurl = node.Element("newsurl").Value
                website = node.Element("website").Value
                svrip = node.Element("svrip").Value
                svrport = node.Element("gameserverport").Value
                servername = node.Element("serverName").Value
                progColorR = node.Element("R").Value
                progColorG = node.Element("G").Value
                progColorB = node.Element("B").Value
                param = node.Element("param").Value
                exec = node.Element("exec").Value
            Next
        Catch ex As Exception
            SoundCritical()
            Using writer As New StreamWriter(Root & "\Logs\" & "[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                writer.WriteLine("[" & TimeLog2 & "]" & " SETTINGS: " & ex.Message & ".")
            End Using
        End Try
    End Sub


    Sub CheckCFG()
        ' When the ini is missing it writes version 1000 but leaves curVer unset; GetFiles rereads
        ' the ini itself.
        If Not File.Exists(Root + "Velsano.ini") Then
            Ini.INIWrite(Root + "Velsano.ini", "Version", "local", "1000")
        Else
            curVer = Ini.INIRead(Root + "Velsano.ini", "Version", "local")
        End If
    End Sub

    ''' <summary>
    ''' GetFullPath collapses ".." segments before the prefix test. The trailing separator stops a
    ''' sibling such as C:\App2 from matching C:\App. For example, "..\x.exe" under C:\App\ resolves
    ''' to C:\x.exe and throws.
    ''' </summary>
    Private Function ResolveUnderRoot(ByVal relative As String) As String
        Dim baseDir As String = Path.GetFullPath(Root)
        If Not baseDir.EndsWith(Path.DirectorySeparatorChar.ToString()) Then baseDir &= Path.DirectorySeparatorChar
        Dim full As String = Path.GetFullPath(baseDir & relative)
        If Not full.StartsWith(baseDir, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Update file path is outside the launcher folder: " & relative)
        End If
        Return full
    End Function

    Private Function GetFileNameFromURL(ByVal URL As String) As String
        If URL.IndexOf("/"c) = -1 Then Return String.Empty
        Return "\" + URL.Substring(URL.LastIndexOf("/"c) + 1)
    End Function


    Private Sub _Downloader_FileDownloadSizeObtained(iFileSize As Long) Handles clUpdater.FileDownloadSizeObtained
        progMain.Value = 0
        ' Convert.ToInt32 throws OverflowException for sizes above Int32.MaxValue, about 2 GB.
        progMain.Maximum = Convert.ToInt32(iFileSize)
    End Sub

    Private Sub _Downloader_FileDownloadComplete() Handles clUpdater.FileDownloadComplete
        status.Text = "Installing Update..."
    End Sub

    Private Sub _Downloader_FileDownloadFailed(ex As Exception) Handles clUpdater.FileDownloadFailed
        status.Text = "An error has occured during downloading of update."
    End Sub

    Private Sub _Downloader_AmountDownloadedChanged(iNewProgress As Long, speed As Double) Handles clUpdater.AmountDownloadedChanged
        progMain.Value = Convert.ToInt32(iNewProgress)
        status.Text = "Updating to version: " & svrversion & " - " & WebFileDownloader.FormatFileSize(iNewProgress) & " of " & WebFileDownloader.FormatFileSize(progMain.Maximum)
        Application.DoEvents()
    End Sub


    Sub GetFiles()
        Try
            ' This local curVer hides the field. Decimal.Parse throws on a non-numeric value,
            ' which lands in the Catch below and ends the process.
            Dim curVer As Decimal = Decimal.Parse(Ini.INIRead(Root + "Velsano.ini", "Version", "local"))
            Dim doc = XDocument.Load(server + "updates_test.xml")

            ' Entries are checked in document order, and only the first newer one is downloaded,
            ' because of the Exit For.
            For Each node In doc.Descendants("update")
                version = node.Element("version").Value
                Dim filename = node.Element("file").Value
                updatefilename = filename
                svrversion = version
                Dim filePath As String = server + filename
                ' The path is resolved before the version check, so an entry pointing outside the
                ' folder aborts the run even if it would not be downloaded.
                Dim fileDestination = ResolveUnderRoot(filename)
                If svrversion > curVer Then
                    clUpdater = New WebFileDownloader()
                    If Not clUpdater.DownloadFileWithProgress(filePath, fileDestination) Then
                        Throw New IOException("Failed to download " & filePath)
                    End If
                    ' The new version is written only after the download reports success, so a
                    ' failed download leaves the old version to retry next time.
                    Ini.INIWrite(Root + "Velsano.ini", "Version", "local", svrversion)
                    StartClient()
                    ' StartClient ends the program once the client runs, so it returns only after
                    ' showing its failure, which the completion handler must not repeat.
                    dlError = True
                    Thread.Sleep(3000)
                    Exit For
                End If
            Next

        Catch ex As Exception
            MsgBox("An error has occurred during downloading of update." + Chr(13) + Chr(10) + "Please check the \Logs\ folder for more information.", MsgBoxStyle.Critical)
            Using writer As New StreamWriter(Root & "\Logs\" & "[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                writer.WriteLine("[" & TimeLog2 & "]" & " DOWNLOADING UPDATE ERROR: " & ex.Message)
            End Using
            ' Environment.Exit ends the process at once, so RunWorkerCompleted never sees this
            ' flag on this path.
            dlError = True
            Environment.Exit(0)
        End Try
    End Sub

    ''' <summary>
    ''' The End statement terminates the whole application right after the client process starts;
    ''' only a failed start returns to the caller.
    ''' </summary>
    Sub StartClient()
        Try
            Dim cAppStart As New Process()
            With cAppStart.StartInfo
                .FileName = Path.Combine(Application.StartupPath, exec)
                .Arguments = param
                ' With UseShellExecute False, exec must name an executable file under the startup
                ' folder, and param is passed to it as given.
                .UseShellExecute = False
                .WorkingDirectory = Application.StartupPath
            End With
            cAppStart.Start()

            End
        Catch ex As Exception
            SoundCritical()
            MsgBox("Failed to start client: " + ex.Message, MsgBoxStyle.Critical)
            Using writer As New StreamWriter(Root & "\Logs\" & "[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                writer.WriteLine("[" & TimeLog2 & "]" & " ERROR STARTING CLIENT: " & ex.Message)
            End Using
        End Try
    End Sub
    Sub SoundInfo()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)
    End Sub
    Sub SoundCritical()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)
    End Sub
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        End
    End Sub

    ''' <summary>
    ''' Any exception during startup is swallowed, so a failed settings load still reaches the timer
    ''' with newsurl possibly Nothing.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            If Not Directory.Exists(Root & "\Logs") Then
                Directory.CreateDirectory(Root & "\Logs")
            End If
            CheckCFG()
            LoadSettings()
            webMain.Navigate(newsurl)
            tmrCheckUpdate.Interval = 5000
            tmrCheckUpdate.Start()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub tmrCheckUpdate_Tick(sender As Object, e As EventArgs) Handles tmrCheckUpdate.Tick
        ' The Static counter persists across ticks; the first tick starts the worker, stops the
        ' timer and resets the count.
        Static num As Integer
        Try
            num = num + 1
            If num = 1 Then
                ' RunWorkerAsync throws if the worker is already busy; that exception is logged as
                ' a STARTUP error.
                bgDownloader.RunWorkerAsync()
                tmrCheckUpdate.Stop()
                num = 0
            Else
                tmrCheckUpdate.Stop()
            End If
        Catch ex As Exception
            SoundCritical()
            Using writer As New StreamWriter(Root & "\Logs\" & "[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                writer.WriteLine("[" & TimeLog2 & "]" & " STARTUP: " & ex.Message)
            End Using
        End Try
    End Sub

    Dim version As String
    Private Sub bgDownloader_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgDownloader.DoWork
        GetFiles()
    End Sub
    Private Sub bgDownloader_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgDownloader.ProgressChanged
        Try
            progMain.Value = e.ProgressPercentage
            ' A progress value of 100 switches the label to the applying step; anything lower
            ' shows the version being downloaded.
            If progMain.Value = 100 Then
                status.Text = "Applying updates..."
            Else
                status.Text = "Downloading version " & version & "..."
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub bgDownloader_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgDownloader.RunWorkerCompleted
        Try
            ' dlError stays False only when no entry was newer than the local version, so in that
            ' case the client is started here after a one-second pause.
            If dlError = False Then
                status.Text = "Update complete!"
                progMain.Value = 100
                Thread.Sleep(1000)
                StartClient()
            Else
                SoundCritical()
                status.Text = "Update failure. Restart updater."
            End If
        Catch ex As Exception
            SoundCritical()
            Using writer As New StreamWriter(Root & "\Logs\" & "[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                writer.WriteLine("[" & TimeLog2 & "]" & " STARTUP: " & ex.Message)
            End Using
        End Try
    End Sub
End Class
