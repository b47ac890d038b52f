Imports System.Collections.Concurrent
Imports System.IO
Imports System.Runtime.ExceptionServices
Imports System.Threading
Imports Microsoft.Win32

' The forms share one X display and SetupGUI keeps its folders for the whole process.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs each test's body on the one UI thread with an empty Selravio registry and an empty
''' install folder, drives the forms through their message loop, and reads and writes the
''' registry straight through Microsoft.Win32.
''' </summary>
Module Harness

    ''' <summary>
    ''' This run's INSTALLDIR, from which SetupGUI derives (and then keeps) every folder.
    ''' </summary>
    Public ReadOnly InstallDir As String = Path.Combine(Path.GetTempPath(), "beldavik-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' What went wrong inside a dialog that WhenOpen handled; thrown once the test body ends.
    ''' </summary>
    Private DialogFailure As Exception

    ''' <summary>
    ''' The test bodies, run one after another on one thread: Mono's WinForms hands the end of
    ''' background work (the restart window's) back only to the first thread that made a form.
    ''' </summary>
    Private ReadOnly Bodies As New BlockingCollection(Of Action)

    Private ReadOnly UiThread As Thread = StartUiThread()

    Private Function StartUiThread() As Thread
        Dim Worker As New Thread(Sub()
                                     For Each Body As Action In Bodies.GetConsumingEnumerable()
                                         Body()
                                     Next
                                 End Sub) With {.IsBackground = True}
        Worker.SetApartmentState(ApartmentState.STA)
        Worker.Start()
        Return Worker
    End Function

    Public Sub OnUiThread(Body As Action)
        ' The code builds its paths with backslashes, which Mono maps only with MONO_IOMAP=all.
        Assert.Equal("all", Environment.GetEnvironmentVariable("MONO_IOMAP"))
        Wipe(Registry.LocalMachine.OpenSubKey("Software", True), "Selravio")
        Wipe(Registry.CurrentUser.OpenSubKey("Software", True), "Selravio")
        If Directory.Exists(InstallDir) Then Directory.Delete(InstallDir, True)
        Directory.CreateDirectory(InstallDir)
        SetReg("HKLM\Software\Selravio\SMTP\INSTALLDIR", InstallDir)
        Dim Failure As Exception = Nothing
        DialogFailure = Nothing
        Using Done As New ManualResetEventSlim()
            Bodies.Add(Sub()
                           Try
                               Body()
                           Catch ex As Exception
                               Failure = ex
                           Finally
                               For Each Open As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                   Open.Dispose()
                               Next
                               Done.Set()
                           End Try
                       End Sub)
            Done.Wait()
        End Using
        If DialogFailure IsNot Nothing Then Failure = DialogFailure
        If Failure IsNot Nothing Then ExceptionDispatchInfo.Capture(Failure).Throw()
    End Sub

    ''' <summary>
    ''' Deletes the key Name under Parent with all below it, one key at a time from the bottom up:
    ''' Mono forgets the values it keeps in memory only for the very keys that are deleted.
    ''' </summary>
    Private Sub Wipe(Parent As RegistryKey, Name As String)
        Using Key As RegistryKey = Parent?.OpenSubKey(Name, True)
            If Key Is Nothing Then Return
            For Each Child As String In Key.GetSubKeyNames()
                Wipe(Key, Child)
            Next
        End Using
        Parent.DeleteSubKey(Name)
    End Sub

    ''' <summary>
    ''' Handles window messages until Done holds or Seconds have passed.
    ''' </summary>
    Public Sub Pump(Done As Func(Of Boolean), Optional Seconds As Integer = 20)
        Dim Deadline As Date = Date.Now.AddSeconds(Seconds)
        Do Until Done() OrElse Date.Now > Deadline
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    Public Sub Pump(Milliseconds As Integer)
        Dim Deadline As Date = Date.Now.AddMilliseconds(Milliseconds)
        Pump(Function() Date.Now > Deadline)
    End Sub

    ''' <summary>
    ''' Opens the main window as the program does and lets both of its start timers run.
    ''' </summary>
    Public Function OpenMain() As Form1
        Dim Main As New Form1()
        Main.Show()
        Pump(Function() Not Main.StartupTimer.Enabled AndAlso Not Main.LicenseTimer.Enabled, 60)
        Return Main
    End Function

    ''' <summary>
    ''' Once a modal form of type T shows (the newest, which the next click opens), runs Act on it
    ''' and, unless Close is False, closes it.
    ''' </summary>
    Public Sub WhenOpen(Of T As Form)(Act As Action(Of T), Optional Close As Boolean = True)
        Dim Poll As New Windows.Forms.Timer() With {.Interval = 50}
        AddHandler Poll.Tick, Sub()
                                  Dim Dialog As T = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(Open) Open.Visible AndAlso Open.Modal)
                                  If Dialog Is Nothing Then Return
                                  Poll.Dispose()
                                  Try
                                      Act(Dialog)
                                  Catch ex As Exception
                                      DialogFailure = If(DialogFailure, ex)
                                  End Try
                                  If Close Then Dialog.Close()
                              End Sub
        Poll.Start()
    End Sub

    Public Function Items(List As ListBox) As String()
        Return List.Items.Cast(Of Object).Select(Function(Item) CStr(Item)).ToArray()
    End Function

    ''' <summary>
    ''' Path is "HKLM\..." or "HKCU\..." with the value's name last; a missing value reads as "".
    ''' </summary>
    Public Function GetReg(Path As String) As String
        Return CStr(Registry.GetValue(FullKey(Path), Mid(Path, InStrRev(Path, "\") + 1), Nothing)) & ""
    End Function

    Public Sub SetReg(Path As String, Value As Object)
        Registry.SetValue(FullKey(Path), Mid(Path, InStrRev(Path, "\") + 1), Value)
    End Sub

    Private Function FullKey(Path As String) As String
        Return Left(Path, InStrRev(Path, "\") - 1).Replace("HKLM\", "HKEY_LOCAL_MACHINE\").Replace("HKCU\", "HKEY_CURRENT_USER\")
    End Function

End Module
