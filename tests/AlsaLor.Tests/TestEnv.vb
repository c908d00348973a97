<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as it runs for a user: one UI thread with a message loop owns frmmain (the
''' default instance, as My.Application creates it) and every form it opens. Tests hand their
''' work to that thread. The data folder is a fresh temporary folder, and the stand-in server is
''' started on a free port and named in the preferences, as the README's start command does.
''' </summary>
Public Module TestEnv
    Public ReadOnly DataRoot As String = Path.Combine(Path.GetTempPath(), "alsalor-tests-" & Process.GetCurrentProcess().Id)
    Public StubPort As Integer
    Private uiThread As Thread
    Private uiControl As Control
    ''' <summary>Texts of the message boxes that were closed for the test, newest last.</summary>
    Public ReadOnly Messages As New List(Of String)

    Private started As Boolean
    Private ReadOnly startLock As New Object

    ''' <summary>Sets up the folder, the stand-in and the UI thread once, on first use.</summary>
    Private Sub EnsureStarted()
        SyncLock startLock
            If started Then Return
            started = True
        End SyncLock
        Directory.CreateDirectory(DataRoot)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", DataRoot)
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        StubPort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        StubServer.Program.Start(StubPort)
        Dim ready As New ManualResetEventSlim()
        uiThread = New Thread(Sub()
                                  ' As under My.Application, an exception in a window's message handler (WebView2
                                  ' paints through user32, which is not here) is reported and the loop goes on.
                                  AddHandler Application.ThreadException, Sub(o, ev) Console.Error.WriteLine("UI thread: " & ev.Exception.Message)
                                  Application.EnableVisualStyles()
                                  uiControl = New Control()
                                  Dim h = uiControl.Handle
                                  SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                  Dim closer As New Windows.Forms.Timer With {.Interval = 200}
                                  AddHandler closer.Tick, AddressOf CloseMessageBoxes
                                  closer.Start()
                                  ready.Set()
                                  Application.Run()
                              End Sub)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        ready.Wait()
    End Sub

    ''' <summary>The program's data folder (dirPref) for this test run.</summary>
    Public ReadOnly Property DataDir As String
        Get
            Return Path.Combine(DataRoot, "AlsaLor")
        End Get
    End Property

    ''' <summary>Address of the stand-in server, ending in "/".</summary>
    Public ReadOnly Property StubUrl As String
        Get
            EnsureStarted()
            Return "http://127.0.0.1:" & StubPort & "/"
        End Get
    End Property

    ''' <summary>Runs f on the UI thread and returns its result.</summary>
    Public Function Ui(Of T)(f As Func(Of T)) As T
        EnsureStarted()
        Dim result As T
        Dim err As Exception = Nothing
        uiControl.Invoke(Sub()
                             Try
                                 result = f()
                             Catch ex As Exception
                                 err = ex
                             End Try
                         End Sub)
        If err IsNot Nothing Then Throw New Exception("on the UI thread: " & err.Message, err)
        Return result
    End Function

    Public Sub Ui(a As Action)
        Ui(Function()
               a()
               Return True
           End Function)
    End Sub

    ''' <summary>Starts f on the UI thread and waits, with the loop running, until its task ends.</summary>
    Public Sub UiAwait(f As Func(Of Task), Optional timeoutSeconds As Integer = 60)
        Dim t As Task = Ui(f)
        If Not t.Wait(TimeSpan.FromSeconds(timeoutSeconds)) Then Throw New TimeoutException("UI task did not end")
    End Sub

    ''' <summary>The main window, created, shown and loaded once, as the program starts it.</summary>
    Public Function Main() As AlsaLor.frmmain
        Return Ui(Function()
                      Dim f = AlsaLor.My.MyProject.Forms.frmmain
                      If Not f.Visible Then f.Show()
                      ' A fetch shows the status bar's progress bar. Under Mono its finalizer, run at the
                      ' process's end when the X display is gone, throws and ends the runner before the
                      ' results are written; the window lives until then, so the finalizer is not needed.
                      GC.SuppressFinalize(f.pBar)
                      Application.DoEvents()
                      Return f
                  End Function)
    End Function

    ''' <summary>
    ''' Puts the local exchanges (stubs/custom_local.bti) into the data folder pointing at this
    ''' run's stand-in, as start.sh does, and loads the database again.
    ''' </summary>
    Public Sub UseLocalExchanges()
        AlsaLor.modPref.dirPref()
        File.WriteAllText(Path.Combine(DataDir, "custom_local.bti"),
                          File.ReadAllText(Path.Combine(StubServer.Program.DataDir, "custom_local.bti")).Replace("http://127.0.0.1:18080/", StubUrl))
        UiAwait(Function() AlsaLor.modExchange.LoadSettingsAsync(False))
    End Sub

    ''' <summary>Calls a private member of an object by name (handlers that nothing else exposes).</summary>
    Public Function CallPrivate(target As Object, name As String, ParamArray args As Object()) As Object
        Dim m = target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).
            First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    Public Function GetPrivate(target As Object, name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(target)
    End Function

    Private Sub CloseMessageBoxes(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name.Contains("MessageBox") Then
                Dim fld = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                SyncLock Messages
                    Messages.Add(If(fld Is Nothing, f.Text, CStr(fld.GetValue(f))))
                End SyncLock
                f.DialogResult = DialogResult.Yes
                f.Close()
            End If
        Next
    End Sub
End Module
