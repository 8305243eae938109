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
    Public applyupdate As String
    Public gameready As String
    Public generalerror As String

    '###################################################
    '################## bgUpdateWow ####################
    '###################################################
    Dim dlError As Boolean
    Dim TimeLog2
    Dim Root As String

    '# Vanilla #
    Dim SetDownloadPriority As Boolean

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Exceptions are caught and logged here, so RunWorkerCompleted sees no error and, unless
    ''' cancelled, reports the game ready when dlError is False.
    ''' </summary>
    Private Sub bgUpdateWowClassic_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgUpdateWowClassic.DoWork
        Try
            GetUpdates_classic(e)
        Catch ex As Exception
            SoundCritical()
            ' Appends to one file per TimeLog2 and product, e.g. Root "C:\Game", TimeLog2 "1200",
            ' product "Launcher" gives "C:\Game\Logs\[Error]1200_Launcher.txt". The Logs folder
            ' must already exist, since StreamWriter does not create directories.
            Using sw As New System.IO.StreamWriter(Root & "\Logs\[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                sw.WriteLine("[" & TimeLog2 & "]" & " DOWNLOADING CLASSIC WOW UPDATE: " & ex.Message)
            End Using
        End Try
    End Sub

    '# Classic #
    Private Sub bgUpdateWowClassic_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgUpdateWowClassic.ProgressChanged
        Try
            ' A percentage outside the bar's range throws here, the exception is ignored, and the
            ' status text keeps its previous value.
            ProgMain.Value = e.ProgressPercentage
            ' Exactly 100 means the download finished and the apply step is running.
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
        Try
            ' A cancelled run clears both bars and keeps play disabled.
            If e.Cancelled = True Then
                status.Text = "Download Canceled"
                ProgMain.Value = 0
                ProgressTotal.Value = 0
                gunaBtnPlay.Enabled = False

            Else
                If dlError = False Then
                    status.Text = gameready
                    ' Maximum is reset before Value, so Value 100 is always within range.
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
            Using sw As New System.IO.StreamWriter(Root & "\Logs\[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                sw.WriteLine("[" & TimeLog2 & "]" & " DOWNLOADING CLASSIC WOW UPDATE: " & ex.Message)
            End Using
        End Try
    End Sub


    '# Vanilla #
    Private Sub bgUpdateWowVanilla_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgUpdateWowVanilla.DoWork
        Try
            GetUpdates(e)
        Catch ex As Exception
            SoundCritical()
            Using sw As New System.IO.StreamWriter(Root & "\Logs\[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                sw.WriteLine("[" & TimeLog2 & "]" & " DOWNLOADING VANILLA WOW UPDATE: " & ex.Message)
            End Using
        End Try
    End Sub
    Private Sub bgUpdateWowVanilla_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgUpdateWowVanilla.ProgressChanged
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

    Private Sub bgUpdateWowVanilla_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgUpdateWowVanilla.RunWorkerCompleted
        ' Holds True for the Case match below.
        Dim tf = True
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

                ' This runs after the dlError branch and overrides it: when SetDownloadPriority is
                ' False, play stays disabled with the error text even after a clean download.
                Select Case SetDownloadPriority
                    Case False
                        gunaBtnPlay.Enabled = False
                        status.Text = generalerror
                    ' tf is always True, so this case leaves the state set above unchanged.
                    Case tf
                End Select
            End If

        Catch ex As Exception
            SoundCritical()
            Using sw As New System.IO.StreamWriter(Root & "\Logs\[Error]" & TimeLog2 & "_" & Application.ProductName & ".txt", True)
                sw.WriteLine("[" & TimeLog2 & "]" & " DOWNLOADING VANILLA WOW UPDATE: " & ex.Message)
            End Using
        End Try

    End Sub

    Private Sub btnSettings_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        BtnSettings.BackColor = Color.Lime
    End Sub

    Private Sub btnSettings_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        BtnSettings.BackColor = Color.Transparent
    End Sub

    Private Sub Label3_Click(sender As Object, e As EventArgs)
        System.Diagnostics.Process.Start("https://community.example/invite")
    End Sub

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        ' Ends the process at once, including any running update worker, without running the
        ' form's normal closing events.
        Environment.Exit(0)
    End Sub

    Private Sub BtnSettings_Click(sender As Object, e As EventArgs) Handles BtnSettings.Click
        ' Modal: blocks this window's input until the settings dialog closes, while background
        ' updates keep running.
        FrmSettings.ShowDialog()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only on an explicit dispose are designer components released. The finally makes sure
            ' the base form is disposed even if that throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
