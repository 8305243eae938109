Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs a test's windows as the program does: on a thread with a Windows Forms context, whose
''' messages are pumped while the test waits. Also builds patch server folders.
''' </summary>
Module Ui

    ' The launcher's Root, the folder the tests run from, ending in a separator.
    ReadOnly Property Root As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c) & "/"

    ' One thread for all windows: Mono's Windows Forms context posts to the thread that made it first.
    Private ReadOnly Bodies As New Concurrent.BlockingCollection(Of Action)
    Private ReadOnly UiThread As Thread = StartUiThread()

    Private Function StartUiThread() As Thread
        ' Under Mono with no sound device, each sound of a failure holds a pool thread for seconds;
        ' with more pool threads ready, the next test's workers need not wait for them.
        ThreadPool.SetMinThreads(16, 16)
        Dim t As New Thread(Sub()
                                For Each body In Bodies.GetConsumingEnumerable()
                                    body()
                                Next
                            End Sub) With {.IsBackground = True}
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Return t
    End Function

    Sub Run(ByVal body As Action)
        Dim failure As ExceptionDispatchInfo = Nothing
        Using done As New ManualResetEventSlim()
            Bodies.Add(Sub()
                           Try
                               If SynchronizationContext.Current Is Nothing Then
                                   SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                               End If
                               body()
                           Catch ex As Exception
                               failure = ExceptionDispatchInfo.Capture(ex)
                           End Try
                           done.Set()
                       End Sub)
            done.Wait()
        End Using
        failure?.Throw()
    End Sub

    Sub WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 30)
        Dim clock = Stopwatch.StartNew()
        Do Until condition()
            If clock.Elapsed.TotalSeconds > seconds Then Throw New TimeoutException("The window did not reach the expected state.")
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
    End Sub

    Function Find(Of T As Control)(ByVal form As Form, ByVal name As String) As T
        Return DirectCast(form.Controls.Find(name, True)(0), T)
    End Function

    ' Raises a control's Click, as a mouse click does.
    Sub Click(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    ' Runs the action; each window that opens over the main one meanwhile is closed, and its type
    ' name returned.
    Function CloseDialogsDuring(ByVal main As Form, ByVal action As Action) As List(Of String)
        Dim closed As New List(Of String)
        Using closer As New Windows.Forms.Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot main AndAlso f.Visible).ToList()
                                            closed.Add(dialog.GetType().Name)
                                            dialog.Close()
                                        Next
                                    End Sub
            closer.Start()
            action()
        End Using
        Return closed
    End Function

    ''' <summary>A new patch server folder; its file:/// address is returned by Address.</summary>
    Function NewServer() As String
        Dim folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Function Address(ByVal server As String) As String
        Return New Uri(server & "/").AbsoluteUri
    End Function

    ''' <summary>
    ''' Writes a list in the updater's format, each entry "version:file", with a file for each
    ''' entry beside it; Wow.exe is the stand-in game client.
    ''' </summary>
    Sub AddList(ByVal server As String, ByVal list As String, ParamArray entries As String())
        Dim listPath = Path.Combine(server, list)
        Directory.CreateDirectory(Path.GetDirectoryName(listPath))
        Dim updates As New XElement("updates")
        For Each entry In entries
            Dim parts = entry.Split(":"c)
            updates.Add(New XElement("update", New XElement("version", parts(0)), New XElement("file", parts(1))))
            Dim target = Path.Combine(Path.GetDirectoryName(listPath), parts(1))
            If parts(1) = "Wow.exe" Then File.Copy(Path.Combine(Root, "Wow.exe"), target, True) Else File.WriteAllText(target, entry)
        Next
        updates.Save(listPath)
    End Sub

    Function ErrorLog(ByVal folder As String) As String
        Dim logs = Path.Combine(folder, "Logs")
        Return If(Directory.Exists(logs), String.Concat(Directory.GetFiles(logs).Select(AddressOf File.ReadAllText)), "")
    End Function

End Module
