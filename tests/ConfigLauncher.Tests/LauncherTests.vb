' These tests compile a small executable that only writes a marker file and place it in a
' dotNETLibs folder under a fresh temporary folder. They then run ConfigLauncher under mono and
' check whether that executable was started. The launcher must start it only when the pdf registry
' key names the temporary folder as commondir. Each test has its own folder and removes it in
' Dispose.
Imports System.CodeDom.Compiler
Imports System.IO
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Runs the built ConfigLauncher.exe with mono, as a user starts it, against a BeldaVik.exe made
''' here that only leaves a marker file.
''' </summary>
Public Class LauncherTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit creates a new instance for each test, so every test gets its own GUID-named folder and
    ''' marker path.
    ''' </summary>
    Private ReadOnly Common As String = Path.Combine(Path.GetTempPath(), "launcher-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Marker As String = Path.Combine(Common, "started.txt")

    Public Sub New()
        Dim Libs As String = Path.Combine(Common, "selravio", "dotNETLibs")
        Directory.CreateDirectory(Libs)
        Dim Options As New CompilerParameters() With {.GenerateExecutable = True, .OutputAssembly = Path.Combine(Libs, "BeldaVik.exe")}
        Dim Result As CompilerResults = New Microsoft.CSharp.CSharpCodeProvider().CompileAssemblyFromSource(Options,
            "class P { static void Main() { System.IO.File.WriteAllText(@""" & Marker & """, ""started""); } }")
        Assert.Empty(Result.Errors)
        ' Passing False means no exception is thrown when the key is absent, and every test starts
        ' with no commondir value.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Selravio\pdf", False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Common, True)
    End Sub

    Private Sub RunLauncher()
        Dim Start As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ConfigLauncher.exe") & """") With {.UseShellExecute = False}
        ' MONO_IOMAP=all tells mono to ignore case and separator differences in file paths.
        Start.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim Launcher As Process = Process.Start(Start)
        Assert.True(Launcher.WaitForExit(60000), "ConfigLauncher did not end")
    End Sub

    <Fact>
    Public Sub StartsBeldaVikFromCommonDir()
        Using Key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Selravio\pdf")
            Key.SetValue("commondir", Common)
        End Using
        RunLauncher()
        Dim Waited As Integer = 0
        ' The launcher can exit before the program it started writes the marker, so the test polls
        ' every 100 ms for up to 30 seconds.
        Do While Not File.Exists(Marker) And Waited < 30000
            Threading.Thread.Sleep(100) : Waited += 100
        Loop
        Assert.Equal("started", File.ReadAllText(Marker))
    End Sub

    <Fact>
    Public Sub StartsNothingWithoutCommonDir()
        RunLauncher()
        ' A fixed three-second wait gives any wrongly started program time to write the marker
        ' before its absence is checked.
        Threading.Thread.Sleep(3000)
        Assert.False(File.Exists(Marker))
    End Sub

End Class
