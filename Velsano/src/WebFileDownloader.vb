' Downloads a URL to a local file and reports progress through events while it runs.
' DownloadFileWithProgress records the file name, raises the size event, then copies the response
' stream to disk in 4096-byte chunks, raising a progress event roughly once per second.
' CancelDownload only sets a flag that the copy loop checks, so it takes effect within one chunk.
' FormatFileSize is a standalone helper for turning byte counts into readable text.
Imports System.Net

Public Class WebFileDownloader

    Public Event AmountDownloadedChanged(ByVal iNewProgress As Long, speed As Double)
    Public Event FileDownloadSizeObtained(ByVal iFileSize As Long)
    Public Event FileDownloadComplete()
    Public Event FileDownloadFailed(ByVal ex As Exception)

    Private mCurrentFile As String = String.Empty
    ''' <summary>
    ''' If this is set while no download is running, the next download stops before its first read.
    ''' </summary>
    Private cancelRequested As Boolean = False

    Public ReadOnly Property CurrentFile() As String
        Get
            Return mCurrentFile
        End Get
    End Property

    Public Sub CancelDownload()
        cancelRequested = True
    End Sub

    Public Function DownloadFileWithProgress(ByVal URL As String, ByVal Location As String) As Boolean

        Try
            mCurrentFile = GetFileName(URL)

            Dim chunckSize As Integer = 4096
            Dim data_buffer(chunckSize - 1) As Byte
            Dim bytes_read As Integer

            Using resp As WebResponse = WebRequest.Create(URL).GetResponse

                ' ContentLength is -1 when the server sends no length, and that value is passed on
                ' to the event unchanged.
                Dim mFileSize = resp.ContentLength
                RaiseEvent FileDownloadSizeObtained(mFileSize)

                Using input As IO.Stream = resp.GetResponseStream
                    Using output As New IO.FileStream(Location, IO.FileMode.Create, IO.FileAccess.Write)

                        Dim iBytesProcessed As Long = 0
                        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
                        Dim bytesSinceLastNotification As Long = 0

                        Do

                            ' The flag is checked before each read, so a cancel stops the copy
                            ' after at most one more 4096-byte chunk.
                            If cancelRequested Then
                                Exit Do
                            End If

                            bytes_read = input.Read(data_buffer, 0, chunckSize)

                            If bytes_read > 0 Then
                                ' Write the data to the local file.
                                output.Write(data_buffer, 0, bytes_read)

                                'Increment the total bytes processed
                                iBytesProcessed += bytes_read

                                ' At least 1000 ms have passed, so speed is KB since the last
                                ' report, roughly per second. For example, 300,000 new bytes gives
                                ' 300000 / 1024 ≈ 292.97.
                                If stpWatch.ElapsedMilliseconds >= 1000 Then
                                    Dim speed As Double = (iBytesProcessed - bytesSinceLastNotification) / 1024
                                    bytesSinceLastNotification = iBytesProcessed
                                    stpWatch.Restart()

                                    RaiseEvent AmountDownloadedChanged(iBytesProcessed, speed)
                                End If
                            End If

                        Loop While bytes_read > 0

                    End Using
                End Using
            End Using

            ' A cancelled download leaves no partial file. FileDownloadComplete is still raised,
            ' and only the False return value shows the cancel.
            If cancelRequested AndAlso IO.File.Exists(Location) Then
                IO.File.Delete(Location)
            End If

            RaiseEvent FileDownloadComplete()
            Return Not cancelRequested

        Catch ex As Exception
            RaiseEvent FileDownloadFailed(ex)
            Return False
        Finally
            ' A cancel stops only the download it reaches, so the next one runs.
            cancelRequested = False
        End Try

    End Function

    Public Shared Function FormatFileSize(ByVal Size As Long) As String
        Try
            Const KB As Long = 1024
            Const MB As Long = KB * 1024
            Const GB As Long = MB * 1024
            Const TB As Long = GB * 1024

            ' Each case divides by the largest unit the size reaches. For example, 1536 falls
            ' under MB, so it gives 1536 / 1024 = "1.50 KB".
            Select Case Size
                Case < KB : Return Size.ToString("N0") & " bytes"
                Case < MB : Return (Size / KB).ToString("N2") & " KB"
                Case < GB : Return (Size / MB).ToString("N2") & " MB"
                Case < TB : Return (Size / GB).ToString("N2") & " GB"
                Case Else : Return (Size / TB).ToString("N2") & " TB"
            End Select
        Catch ex As Exception
            Return Size.ToString
        End Try
    End Function

    Private Function GetFileName(ByVal URL As String) As String

        Try
            Return URL.Substring(URL.LastIndexOf("/") + 1)
        Catch ex As Exception
            Return URL
        End Try

    End Function

End Class
