Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>The launcher's public parts: Overlay and WebFileDownloader.</summary>
Public Class PartsTests

    <Fact>
    Public Sub OverlayFillsItsParentOnTopOverTheDarkenedCapture()
        ' Run executes the body on the shared Windows Forms thread from Ui, so the forms are
        ' created and shown where their messages are pumped.
        Run(Sub()
                Using parent As New Form With {.BackColor = Color.White, .FormBorderStyle = FormBorderStyle.None, .Size = New Size(300, 200)}
                    parent.Controls.Add(New Button())
                    parent.Show()
                    Dim shown = Stopwatch.StartNew()
                    ' WaitFor pumps messages for half a second, giving the white parent and its
                    ' button time to be shown and painted before the Overlay is built over it.
                    WaitFor(Function() shown.ElapsedMilliseconds > 500)
                    Dim child As New Form()
                    Dim overlay As New Overlay(parent, child, 128)
                    Assert.Equal(DockStyle.Fill, child.Dock)
                    Assert.Equal(parent.ClientSize, child.Size)
                    ' In Windows Forms, index 0 is the front of the z-order, so the child must be
                    ' in front of the button added earlier.
                    Assert.Same(child, parent.Controls(0))
                    Dim pixel = DirectCast(child.BackgroundImage, Bitmap).GetPixel(150, 100)
                    ' The centre pixel of a white parent has R 255; the check expects it near 128,
                    ' the value passed to Overlay, with the range 120 to 135 allowing for
                    ' rounding.
                    Assert.InRange(pixel.R, 120, 135)
                End Using
            End Sub)
    End Sub

    ' Serves size bytes at a free local port: half of them, then the rest after a second and more.
    Private Function ServeSlowly(ByVal size As Integer) As String
        ' Port 0 lets the system choose a free port; the listener is stopped again so HttpListener
        ' can take that port.
        Dim port As New TcpListener(IPAddress.Loopback, 0)
        port.Start()
        Dim prefix = "http://localhost:" & DirectCast(port.LocalEndpoint, IPEndPoint).Port & "/"
        port.Stop()
        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Dim server As New Thread(Sub()
                                     Dim context = listener.GetContext()
                                     ' The full length is sent before any body bytes, which is
                                     ' what lets the test expect a size event of 4000.
                                     context.Response.ContentLength64 = size
                                     ' Integer division splits the body; for 4000 it is 2000 now
                                     ' and 2000 after the pause, and for 4001 the second part gets
                                     ' the extra byte (2000 then 2001).
                                     context.Response.OutputStream.Write(New Byte(size \ 2 - 1) {}, 0, size \ 2)
                                     context.Response.OutputStream.Flush()
                                     Thread.Sleep(1300)
                                     context.Response.OutputStream.Write(New Byte(size - size \ 2 - 1) {}, 0, size - size \ 2)
                                     context.Response.Close()
                                     ' The listener stops after one request, so each address
                                     ' serves a single download.
                                     listener.Stop()
                                 End Sub)
        server.Start()
        Return prefix & "file.bin"
    End Function

    <Fact>
    Public Sub DownloadRaisesSizeProgressAndCompletion()
        Dim target = Path.GetTempFileName()
        Dim downloader As New WebFileDownloader()
        Dim events As New List(Of String)
        AddHandler downloader.FileDownloadSizeObtained, Sub(size) events.Add("size " & size)
        ' The expected sequence holds only if exactly one progress report arrives, and only after
        ' more than the first 2000 bytes.
        AddHandler downloader.AmountDownloadedChanged, Sub(done, speed) events.Add(If(done > 2000, "progress", "early progress"))
        AddHandler downloader.FileDownloadComplete, Sub() events.Add("complete")
        Assert.True(downloader.DownloadFileWithProgress(ServeSlowly(4000), target))
        Assert.Equal({"size 4000", "progress", "complete"}, events)
        Assert.Equal(4000, New FileInfo(target).Length)
        Assert.Equal("file.bin", downloader.CurrentFile)
    End Sub

    <Fact>
    Public Sub AFailedDownloadRaisesFailureAndReturnsFalse()
        Dim downloader As New WebFileDownloader()
        Dim failure As Exception = Nothing
        AddHandler downloader.FileDownloadFailed, Sub(ex) failure = ex
        Assert.False(downloader.DownloadFileWithProgress(Address(Path.Combine(NewServer(), "missing.bin")), Path.GetTempFileName()))
        Assert.NotNull(failure)
    End Sub

    <Fact>
    Public Sub ACancelledDownloadReturnsFalseAndLeavesNoFileAndTheNextOneRuns()
        Dim server = NewServer()
        File.WriteAllText(Path.Combine(server, "file.bin"), "data")
        Dim target = Path.Combine(server, "copy.bin")
        Dim downloader As New WebFileDownloader()
        ' The cancel comes before any download; the test requires it to stop only the next
        ' download, which returns False and leaves no file, while the one after runs to the end.
        downloader.CancelDownload()
        Assert.False(downloader.DownloadFileWithProgress(Address(server) & "file.bin", target))
        Assert.False(File.Exists(target))
        Assert.True(downloader.DownloadFileWithProgress(Address(server) & "file.bin", target))
        Assert.Equal("data", File.ReadAllText(target))
    End Sub

    <Fact>
    Public Sub FormatFileSizeTakesTheUnitBelowEachLimit()
        ' The invariant culture fixes "," as the thousands separator and "." as the decimal point.
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Assert.Equal("1,023 bytes", WebFileDownloader.FormatFileSize(1023))
        ' 1536 divided by 1024 is 1.5, shown with two decimals.
        Assert.Equal("1.50 KB", WebFileDownloader.FormatFileSize(1536))
        Assert.Equal("2.00 MB", WebFileDownloader.FormatFileSize(2L * 1024 ^ 2))
        Assert.Equal("3.00 GB", WebFileDownloader.FormatFileSize(3L * 1024 ^ 3))
        Assert.Equal("4.00 TB", WebFileDownloader.FormatFileSize(4L * 1024 ^ 4))
    End Sub

End Class
