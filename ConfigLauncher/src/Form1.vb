Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO
Imports Microsoft.Win32
''' <summary>
''' Invisible main form whose only job is a single timer tick that finds the mail configuration
''' tool, starts it and closes the form, which ends the application.
''' </summary>
Public Class Form1

    Public Sub New()
        InitializeComponent()
        ' Any failing statement is skipped for the rest of this constructor, so sizing errors
        ' never stop startup.
        On Error Resume Next

        Me.Size = New System.Drawing.Size(0, 0)

        Err.Clear()
    End Sub

    ' This application do NOTHING more then launching on BeldaVik
    '   executable which folder location is stored in the system registry.
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        ' The work is deferred to the timer, so it runs after Load returns and the message loop
        ' starts.
        Timer1.Enabled = False
        Timer1.Interval = 50
        Me.Size = New System.Drawing.Size(0, 0)
        Me.Visible = False
        Timer1.Interval = 50
        Timer1.Enabled = True

        Err.Clear()

    End Sub

    ' No need to shows this form window and it will occur in the blink of an eye.
    '   This event is just to start the BeldaVik.exe 
    '   and immediatly close everything like the app never existed.
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next

        Dim RegLocation As String = ""
        Const keyA As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Selravio\pdf"
        Const keyX As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\Selravio\pdf"

        ' Disabling first makes the tick run only once.
        Timer1.Enabled = False

        ' If the key is missing, GetValue returns Nothing, and Trim turns that into an empty
        ' string, so the checks below only test for empty.
        RegLocation = VB.Trim(Microsoft.Win32.Registry.GetValue(keyA, "commondir", ""))
        If RegLocation = "" Then ' Must be a 64 bits OS
            RegLocation = VB.Trim(Microsoft.Win32.Registry.GetValue(keyX, "commondir", ""))
        End If
        If RegLocation = "" Then ' uncertain
            RegLocation = VB.Trim(Microsoft.Win32.Registry.GetValue(keyA, "commondir", ""))
        End If


        If RegLocation <> "" Then
            ' we're not sure the directory is there
            If System.IO.Directory.Exists(RegLocation) Then
                ' Guarantees a trailing backslash so the appends below build a valid path.
                If VB.Right(RegLocation, 1) <> "\" Then RegLocation = RegLocation & "\"


                ' It's 99% sure those folders exists
                If InStr(LCase(RegLocation), "selravio") = 0 Then RegLocation = RegLocation & "selravio\"
                If VB.Right(RegLocation, 1) <> "\" Then RegLocation = RegLocation & "\"

                ' Each segment is added only if the path does not already contain it anywhere,
                ' ignoring case. For example, "C:\Common" becomes
                ' "C:\Common\selravio\dotNETLibs\BeldaVik.exe", while "D:\Selravio" only
                ' gains "dotNETLibs\".
                If InStr(LCase(RegLocation), LCase("dotNETLibs")) = 0 Then RegLocation = RegLocation & "dotNETLibs\"
                If VB.Right(RegLocation, 1) <> "\" Then RegLocation = RegLocation & "\"

                RegLocation = RegLocation & "BeldaVik.exe"

                ' Most probable this file exists, no big deal if not anyway.
                If System.IO.File.Exists(RegLocation) Then
                    ' Starts the tool without waiting for it to exit.
                    Call System.Diagnostics.Process.Start(RegLocation)
                    ' Blocks the UI thread for 2222 ms before closing.
                    Threading.Thread.Sleep(2222)
                End If
            End If
        End If
        Err.Clear()
        ' The app is set to shut down after the main form closes, so this line ends the process.
        Me.Close()
    End Sub
End Class
