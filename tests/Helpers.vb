Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the programs' folder and dragon.ini, the patch-server stand-in, a fresh
''' start for each test, pumping the UI, raising control events, and answering message boxes.
''' </summary>
Public Module Helpers

    ' The programs read dragon.ini and write their logs in Application.StartupPath.
    Public ReadOnly IniPath As String = IO.Path.Combine(Application.StartupPath, "dragon.ini")
    Public ReadOnly TestDir As String = AppDomain.CurrentDomain.BaseDirectory
    Public Const Port As Integer = 18765
    Public ReadOnly Server As String = "http://127.0.0.1:" & Port & "/"
    Public Const NoServer As String = "http://127.0.0.1:18799/"
    Private started As Boolean

    ''' <summary>Starts the patch-server stand-in on 127.0.0.1 once, serving the data it ships.</summary>
    Public Sub StartPatchServer()
        If started Then Return
        started = True
        Dim serve As New Threading.Thread(Sub() PatchServer.Program.Serve(Port, IO.Path.Combine(TestDir, "data"))) With {.IsBackground = True}
        serve.Start()
        Threading.Thread.Sleep(300)
    End Sub

    ''' <summary>Closes every form, resets the launcher's shared state and writes dragon.ini.</summary>
    Public Sub Reset(ParamArray iniLines() As String)
        Dim assembly As Assembly = GetType(DragonZalnorio.FControl).Assembly
        Dim forms As Object = assembly.GetType("DragonZalnorio.My.MyProject").GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        For Each p As PropertyInfo In forms.GetType().GetProperties()
            If GetType(Form).IsAssignableFrom(p.PropertyType) Then p.SetValue(forms, Nothing)
        Next
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
        For Each list As ArrayList In {FControl.cfilename, FControl.cMD5code, FControl.errFilename, FControl.errMD5code}
            list.Clear()
        Next
        FControl.counts = 0
        FControl.m = 0
        FControl.SlimEXEC = 0
        FControl.SysLevel = ""
        FControl.AgentIP = ""
        FControl.SelLine = 0
        FControl.ServerSelect = 0
        FControl.AreaID = 2
        FControl.DownloadMax = 2000
        FControl.Patch_Path = "DRPatch2"
        FControl.HomePage_URL = Server
        ChDir(TestDir)
        IO.File.WriteAllText(IniPath, "[network]" & vbLf & String.Join(vbLf, iniLines) & vbLf)
        StartPatchServer()
    End Sub

    ''' <summary>
    ''' Runs a test on the one thread that serves as the programs' UI thread: under Mono the events of
    ''' downloads and workers come back to the thread that made the first form.
    ''' </summary>
    Public Sub OnUiThread(ByVal test As Action)
        Dim failure As Exception = Nothing
        Dim done As New Threading.ManualResetEventSlim()
        SyncLock tests
            If ui Is Nothing Then
                ui = New Threading.Thread(Sub()
                                              Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                              For Each run As Action In tests.GetConsumingEnumerable()
                                                  run()
                                              Next
                                          End Sub) With {.IsBackground = True}
                ui.SetApartmentState(Threading.ApartmentState.STA)
                ui.Start()
            End If
        End SyncLock
        tests.Add(Sub()
                      Try
                          Application.DoEvents() ' takes the quit message of an earlier Application.Exit
                          ' A message box that the test does not expect is closed too, so that it fails, not hangs.
                          Using New MessageBoxes(DialogResult.OK, 2000)
                              test()
                          End Using
                      Catch ex As Exception
                          failure = ex
                      End Try
                      done.Set()
                  End Sub)
        done.Wait()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Private ReadOnly tests As New Concurrent.BlockingCollection(Of Action)
    Private ui As Threading.Thread

    ''' <summary>Runs the UI until done() holds or the seconds pass; returns done().</summary>
    Public Function WaitFor(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 30) As Boolean
        Dim until As DateTime = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return done()
    End Function

    ''' <summary>The open form of type T, or Nothing.</summary>
    Public Function Find(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>Raises a control's event as a user would, e.g. Raise(pic, "OnClick").</summary>
    Public Sub Raise(ByVal control As Control, ByVal method As String, Optional ByVal args As EventArgs = Nothing)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {If(args, EventArgs.Empty)})
    End Sub

    ''' <summary>Presses Enter on a control.</summary>
    Public Sub PressEnter(ByVal control As Control)
        Raise(control, "OnKeyUp", New KeyEventArgs(Keys.Enter))
    End Sub

    ''' <summary>A hash in the form FControl.MD5 gives: upper-case hex, no leading zeros per byte.</summary>
    Public Function ListHash(ByVal file As String) As String
        Using md5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create()
            Return String.Concat(md5.ComputeHash(IO.File.ReadAllBytes(file)).Select(Function(b) b.ToString("X")))
        End Using
    End Function

    ''' <summary>A new empty folder.</summary>
    Public Function NewFolder() As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "dz-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Return folder
    End Function

End Module

''' <summary>
''' While it lives, answers each message box the code shows and keeps its text.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly answer As DialogResult
    Private ReadOnly answered As New HashSet(Of Form)
    Private WithEvents timer As New Timer With {.Interval = 50}

    Public Sub New(Optional ByVal answer As DialogResult = DialogResult.OK, Optional ByVal afterMilliseconds As Integer = 50)
        Me.answer = answer
        timer.Interval = afterMilliseconds
        timer.Start()
    End Sub

    Public Function Saw(ByVal part As String) As Boolean
        Return Texts.Any(Function(t) t.Contains(part))
    End Function

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" AndAlso answered.Add(f) Then
                Texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = answer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub

End Class
