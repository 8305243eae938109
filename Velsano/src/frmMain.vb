' Runs a launcher window that installs and updates two game clients, Vanilla and Classic, from a
' patch server, then starts the chosen one. Choosing a game in the selector starts one background
' worker. That is an install worker when the game's Wow.exe is missing, and an update worker
' otherwise. Both call DownloadFiles, which reads an XML list from the server and reports progress
' per file for the ProgressChanged handlers to show. A finished install starts the update worker,
' and the update's completion enables Play unless dlError was set. The language flags fill the
' status strings, and the navigation buttons point the web panel at site pages.
Imports System.ComponentModel
Imports System.Drawing.Text
Imports System.IO
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Media
Imports File = System.IO.File


Imports System.Runtime.InteropServices.ComTypes

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '###################################################
    '################# TEXTES PATCHER ##################
    '###################################################
    Public dlupdate As String
    ''' <summary>
    ''' Filled by picflag_Click for the chosen language. frmMain_Load applies the English texts
    ''' first, so these are set before any worker reports.
    ''' </summary>
    Public applyupdate As String
    Public gameready As String
    Public generalerror As String

    '###################################################
    '################## bgUpdateWow ####################
    '###################################################
    Dim dlError As Boolean
    ''' <summary>
    ''' Captured once when the form is built, so every error in one session appends to the same log
    ''' file. The hour has no leading zero, and tt adds the culture's AM/PM designator.
    ''' </summary>
    Dim TimeLog2 = TimeOfDay.ToString("h-mm-ss tt")
    ''' <summary>
    ''' Folder of the running program. The game folders, the Logs folder and Velsano.ini all sit
    ''' below it.
    ''' </summary>
    Dim Root As String = System.AppDomain.CurrentDomain.BaseDirectory()

    '# Vanilla #
    Dim SetDownloadPriority As Boolean

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Exceptions are caught and logged here and set dlError, so RunWorkerCompleted reports the
    ''' error instead of the game ready.
    ''' </summary>
    Private Sub bgUpdateWowClassic_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgUpdateWowClassic.DoWork
        Try
            ' e is passed on but never read. Progress goes through bgUpdateWowClassic, which
            ' DownloadFiles is given directly.
            GetUpdates_classic(e)
        Catch ex As Exception
            ' Set on the worker thread and read by RunWorkerCompleted once DoWork has returned.
            dlError = True
            SoundCritical()
            ' Appends to one file per TimeLog2 and product, e.g. Root "C:\Game", TimeLog2 "1200",
            ' product "Launcher" gives "C:\Game\Logs\[Error]1200_Launcher.txt". frmMain_Load makes
            ' the Logs folder, since StreamWriter does not create directories.
            Using sw As New System.IO.StreamWriter(Root & "\Logs\[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                sw.WriteLine("[" & TimeLog2 & "]" & " DOWNLOADING CLASSIC WOW UPDATE: " & ex.Message)
            End Using
        End Try
    End Sub

    '# Classic #
    Private Sub bgUpdateWowClassic_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgUpdateWowClassic.ProgressChanged, bgInstall114.ProgressChanged
        ' Setting ProgMain.Value out of range throws. The empty Catch drops that, and the bar
        ' keeps its last value.
        Try
            ProgMain.Value = e.ProgressPercentage
            ' DownloadFiles reports 100 after each file. The label reads applyupdate between files
            ' and returns to dlupdate once the next file reports less.
            If ProgMain.Value = 100 Then
                status.Text = applyupdate
            Else
                status.Text = dlupdate
            End If
        Catch ex As Exception

        End Try
    End Sub

    '# Classic #
    Private Sub bgUpdateWowClassic_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgUpdateWowClassic.RunWorkerCompleted
        ' Handles the Classic update. bgInstall_RunWorkerCompleted also calls it for a cancelled
        ' or failed install of either game.
        Try
            If e.Cancelled = True Then
                status.Text = "Download Canceled"
                ProgMain.Value = 0
                ProgressTotal.Value = 0
                gunaBtnPlay.Enabled = False

            Else
                ' dlError stays True after a failed run until
                ' ComboBox_WowServerSelector_SelectedIndexChanged clears it before the next one.
                If dlError = False Then
                    status.Text = gameready
                    ' Maximum is set before Value, so the value 100 is within range even if the
                    ' maximum was lower.
                    ProgMain.Maximum = 100
                    ProgMain.Value = 100
                    ProgressTotal.Maximum = 100
                    ProgressTotal.Value = 100
                    gunaBtnPlay.Enabled = True
                Else
                    SoundCritical()
                    status.Text = generalerror
                End If
            End If
        Catch ex As Exception
            SoundCritical()
            ' Uses the same log file as the DoWork handler, so both failures of one session land
            ' together.
            Using sw As New System.IO.StreamWriter(Root & "\Logs\[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                sw.WriteLine("[" & TimeLog2 & "]" & " DOWNLOADING CLASSIC WOW UPDATE: " & ex.Message)
            End Using
        End Try
    End Sub


    '# Vanilla #
    Private Sub bgUpdateWowVanilla_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgUpdateWowVanilla.DoWork
        Try
            ' Unlike the Classic path, GetUpdates also sets SetDownloadPriority once every file is
            ' in.
            GetUpdates(e)
        Catch ex As Exception
            dlError = True
            SoundCritical()
            Using sw As New System.IO.StreamWriter(Root & "\Logs\[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                sw.WriteLine("[" & TimeLog2 & "]" & " DOWNLOADING VANILLA WOW UPDATE: " & ex.Message)
            End Using
        End Try
    End Sub
    ''' <summary>
    ''' Same logic as the Classic handler. It is shared by the Vanilla update and both Vanilla
    ''' install workers.
    ''' </summary>
    Private Sub bgUpdateWowVanilla_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgUpdateWowVanilla.ProgressChanged, bgInstall112EN.ProgressChanged, bgInstall112ES.ProgressChanged
        Try
            ProgMain.Value = e.ProgressPercentage
            If ProgMain.Value = 100 Then
                status.Text = applyupdate
            Else
                status.Text = dlupdate
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Differs from the Classic handler only in the SetDownloadPriority check below.
    ''' </summary>
    Private Sub bgUpdateWowVanilla_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgUpdateWowVanilla.RunWorkerCompleted
        Try
            If e.Cancelled = True Then
                status.Text = "Download Canceled"
                ProgMain.Value = 0
                ProgressTotal.Value = 0
                gunaBtnPlay.Enabled = False

            Else
                If dlError = False Then
                    status.Text = gameready
                    ProgMain.Maximum = 100
                    ProgMain.Value = 100
                    ProgressTotal.Maximum = 100
                    ProgressTotal.Value = 100
                    gunaBtnPlay.Enabled = True
                Else
                    SoundCritical()
                    status.Text = generalerror
                End If

                ' This runs after the dlError branch and overrides it: GetUpdates sets
                ' SetDownloadPriority when it has finished, so an update that did not finish keeps
                ' play disabled with the error text.
                Select Case SetDownloadPriority
                    Case False
                        gunaBtnPlay.Enabled = False
                        status.Text = generalerror
                    ' This case leaves the state set above unchanged.
                    Case True
                End Select
            End If

        Catch ex As Exception
            SoundCritical()
            Using sw As New System.IO.StreamWriter(Root & "\Logs\[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                sw.WriteLine("[" & TimeLog2 & "]" & " DOWNLOADING VANILLA WOW UPDATE: " & ex.Message)
            End Using
        End Try

    End Sub

    Private Sub btnSettings_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BtnSettings.MouseMove
        ' Lime while the pointer is over the button. MouseLeave restores it.
        BtnSettings.BackColor = Color.Lime
    End Sub

    Private Sub btnSettings_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnSettings.MouseLeave
        BtnSettings.BackColor = Color.Transparent
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click
        ' Opens the same Community address that gunaBtn6 shows in the web panel.
        System.Diagnostics.Process.Start(Community)
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        ' Environment.Exit ends the process at once, including any worker still downloading,
        ' instead of closing the form.
        Environment.Exit(0)
    End Sub

    Private Sub BtnSettings_Click(sender As Object, e As EventArgs) Handles BtnSettings.Click
        ' ShowDialog blocks this form until the settings window closes. Background workers keep
        ' running meanwhile.
        FrmSettings.ShowDialog()
    End Sub

    '###################################################
    '################### Patch server ##################
    '###################################################
    ' VELSANO_PATCH_SERVER replaces the default address when it is set; the updater reads it here too.
    Public Shared ReadOnly Property PatchServer As String
        Get
            ' The value is used as is, so it needs its trailing slash. DownloadFiles appends the
            ' lowercased game name, e.g. the default plus vanilla/.
            Return If(Environment.GetEnvironmentVariable("VELSANO_PATCH_SERVER"), "https://updates.example/patch/")
        End Get
    End Property

    '# Pages of the web panel #
    Dim Website As String = "https://velsano.example/"
    ''' <summary>
    ''' Website is the base that Nav_Click appends page names to.
    ''' </summary>
    Dim Community As String = "https://community.example/invite"

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Must run before any worker can log, because the log writers append into Logs without
        ' creating it. CreateDirectory does nothing if the folder already exists.
        Directory.CreateDirectory(Root & "\Logs")
        ' Applies the US flag's texts, so the status strings are set before a game is chosen.
        picflag_Click(picflagUS, e)
    End Sub

    Sub SoundCritical()
        My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)
    End Sub

    Sub WriteErrorLog(ByVal text As String)
        ' Writes to the same file as the inline writers in the worker handlers. The text follows
        ' the bracketed time directly, so callers start it with a space.
        Using sw As New System.IO.StreamWriter(Root & "\Logs\[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
            sw.WriteLine("[" & TimeLog2 & "]" & text)
        End Using
    End Sub

    Private Sub ComboBox_WowServerSelector_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_WowServerSelector.SelectedIndexChanged
        ' Play is disabled and dlError cleared before each run, so an earlier failure does not
        ' carry over.
        gunaBtnPlay.Enabled = False
        dlError = False
        ' Matched on the displayed text. Any other text starts no worker.
        Select Case ComboBox_WowServerSelector.Text
            Case "WoW Vanilla 1.12"
                If File.Exists(Root & "\Vanilla\Wow.exe") Then
                    ' RunWorkerAsync needs the worker to be idle. It throws
                    ' InvalidOperationException while an earlier run of the same worker is busy.
                    bgUpdateWowVanilla.RunWorkerAsync()
                ElseIf flagMain.BackgroundImage Is picflagESN.BackgroundImage Then
                    bgInstall112ES.RunWorkerAsync()
                Else
                    bgInstall112EN.RunWorkerAsync()
                End If
            Case "WoW Classic 1.14"
                If File.Exists(Root & "\Classic\Wow.exe") Then
                    bgUpdateWowClassic.RunWorkerAsync()
                Else
                    ' Classic has a single install list, whatever the language.
                    bgInstall114.RunWorkerAsync()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Downloads the files of a list in the game's folder on the patch server into Root\game\:
    ''' every file for an install; else, as the updater's GetFiles does, each file whose version is
    ''' above the game's local version in Velsano.ini, writing local after it. Each file's progress
    ''' is reported through the worker, 100 once the file is in.
    ''' </summary>
    Private Sub DownloadFiles(ByVal worker As BackgroundWorker, ByVal game As String, ByVal list As String, ByVal install As Boolean)
        ' For game Vanilla this gives PatchServer plus vanilla/. The list name and each file name
        ' are appended to it.
        Dim server = PatchServer & game.ToLower() & "/"
        ' Read even for an install. Decimal.Parse throws when the value is not a number, which
        ' ends the run through the worker's Catch. It parses with the current culture's decimal
        ' separator.
        Dim curVer As Decimal = Decimal.Parse(Ini.INIRead(Root & "\Velsano.ini", game, "local"))
        ' Each update element needs version and file children. A missing child makes .Value throw
        ' a NullReferenceException.
        Dim doc = XDocument.Load(server + list)
        Directory.CreateDirectory(Root & "\" & game)
        For Each node In doc.Descendants("update")
            Dim version = node.Element("version").Value
            Dim filename = node.Element("file").Value
            ' version is a String compared with a Decimal, and VB converts it to a number for the
            ' comparison. For example, version "1.3" against local 1.2 downloads, and "1.2" does
            ' not.
            If install OrElse version > curVer Then
                Dim size As Long
                Dim downloader As New WebFileDownloader()
                ' The progress handler divides by size, so it relies on FileDownloadSizeObtained
                ' having set size first. For example, 512 of 2048 bytes reports 25.
                AddHandler downloader.FileDownloadSizeObtained, Sub(iFileSize) size = iFileSize
                AddHandler downloader.AmountDownloadedChanged, Sub(iNewProgress, speed) worker.ReportProgress(CInt(iNewProgress * 100 / size))
                ' A False result becomes an IOException, so the caller's Catch sets dlError. Files
                ' already finished keep their written version.
                If Not downloader.DownloadFileWithProgress(server + filename, Root & "\" & game & "\" & filename) Then
                    Throw New IOException("Failed to download " & server + filename)
                End If
                worker.ReportProgress(100)
                ' Writing local after each file lets a failed update resume at the first file not
                ' yet in. An install leaves local unchanged, so the update that follows compares
                ' against the old value.
                If Not install Then Ini.INIWrite(Root & "\Velsano.ini", game, "local", version)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only this path sets SetDownloadPriority, and only after DownloadFiles returns without
    ''' throwing.
    ''' </summary>
    Sub GetUpdates(ByVal e As DoWorkEventArgs)
        DownloadFiles(bgUpdateWowVanilla, "Vanilla", "updates.xml", False)
        SetDownloadPriority = True
    End Sub

    ''' <summary>
    ''' Sets no flag, so the Classic completion handler relies on dlError alone.
    ''' </summary>
    Sub GetUpdates_classic(ByVal e As DoWorkEventArgs)
        DownloadFiles(bgUpdateWowClassic, "Classic", "updates.xml", False)
    End Sub

    '# Install: fails as the updates do #
    Private Sub bgInstall_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgInstall112EN.DoWork, bgInstall112ES.DoWork, bgInstall114.DoWork
        Try
            ' One handler serves three workers, told apart by sender.
            If sender Is bgInstall114 Then
                DownloadFiles(bgInstall114, "Classic", "install.xml", True)
            Else
                ' sender is an Object converted to BackgroundWorker at run time. Only
                ' bgInstall112ES gets the Spanish list.
                DownloadFiles(sender, "Vanilla", If(sender Is bgInstall112ES, "install_es.xml", "install_en.xml"), True)
            End If
        Catch ex As Exception
            dlError = True
            SoundCritical()
            WriteErrorLog(" INSTALLING GAME: " & ex.Message)
        End Try
    End Sub

    ' An installed game is updated next; a cancelled or failed install shows its state as the
    ' update handlers do.
    Private Sub bgInstall_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgInstall112EN.RunWorkerCompleted, bgInstall112ES.RunWorkerCompleted, bgInstall114.RunWorkerCompleted
        ' Vanilla installs also report through the Classic handler, which does not check
        ' SetDownloadPriority.
        If e.Cancelled OrElse dlError Then
            bgUpdateWowClassic_RunWorkerCompleted(sender, e)
        ElseIf sender Is bgInstall114 Then
            ' Runs from RunWorkerCompleted, after the install worker has finished. The update then
            ' fetches any list entries newer than local.
            bgUpdateWowClassic.RunWorkerAsync()
        Else
            bgUpdateWowVanilla.RunWorkerAsync()
        End If
    End Sub

    '# Play: starts the chosen game's client, as the updater's StartClient does #
    Private Sub gunaBtnPlay_Click(sender As Object, e As EventArgs) Handles gunaBtnPlay.Click
        ' Any text other than the Classic item is treated as Vanilla.
        Dim folder = Root & If(ComboBox_WowServerSelector.Text = "WoW Classic 1.14", "\Classic", "\Vanilla")
        Try
            Dim cAppStart As New Process()
            With cAppStart.StartInfo
                .FileName = folder & "\Wow.exe"
                ' With UseShellExecute False, WorkingDirectory sets the client's current folder,
                ' so it can find the files next to Wow.exe.
                .UseShellExecute = False
                .WorkingDirectory = folder
            End With
            ' Start returns once the process is launched. The launcher keeps running alongside the
            ' client.
            cAppStart.Start()
        Catch ex As Exception
            SoundCritical()
            MsgBox("Failed to start client: " + ex.Message, MsgBoxStyle.Critical)
            WriteErrorLog(" ERROR STARTING CLIENT: " & ex.Message)
        End Try
    End Sub

    '# Language: flagMain opens and closes the panel of flags; a flag chooses the texts #
    Private Sub flagMain_Click(sender As Object, e As EventArgs) Handles flagMain.Click
        ' Toggles the panel. With flagMain.Bottom 40 and picflagPOR.Bottom 120, a height of 40
        ' opens to 120, and 120 closes back to 40.
        panelLanguage.Height = If(panelLanguage.Height < picflagPOR.Bottom, picflagPOR.Bottom, flagMain.Bottom)
    End Sub

    Private Sub picflag_Click(sender As Object, e As EventArgs) Handles picflagUS.Click, picflagESN.Click, picflagPOR.Click
        ' Late-bound read of the sender's image. The selector later compares this reference to
        ' choose the Spanish install.
        flagMain.BackgroundImage = sender.BackgroundImage
        If sender Is picflagESN Then
            dlupdate = "Descargando actualización..."
            applyupdate = "Aplicando actualización..."
            gameready = "¡El juego está listo!"
            generalerror = "Se ha producido un error. Consulte la carpeta Logs."
        ElseIf sender Is picflagPOR Then
            dlupdate = "Baixando atualização..."
            applyupdate = "Aplicando atualização..."
            gameready = "O jogo está pronto!"
            generalerror = "Ocorreu um erro. Verifique a pasta Logs."
        Else
            dlupdate = "Downloading update..."
            applyupdate = "Applying update..."
            gameready = "The game is ready!"
            generalerror = "An error has occurred. Please check the Logs folder."
        End If
        ' Closes the flag panel once a language is chosen.
        panelLanguage.Height = flagMain.Bottom
    End Sub

    '# Navigation: each button shows its page of the site in the web panel #
    Private Sub Nav_Click(sender As Object, e As EventArgs) Handles btnOneA.Click, btnTwoA.Click, gunaBtn3.Click, gunaBtn4.Click, gunaBtn5.Click, gunaBtn6.Click
        ' gunaBtn6 shows Community, and btnOneA shows the site root. The other buttons append
        ' their lowercased caption, e.g. a button captioned News shows Website plus news.
        WebView21.Source = New Uri(If(sender Is gunaBtn6, Community, Website & If(sender Is btnOneA, "", LCase(sender.Text))))
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' MyBase.Dispose runs in Finally, so the form is released even if disposing components
            ' throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
