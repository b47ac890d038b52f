Imports System.IO

''' <summary>
''' Lets an administrator view and edit the files of one connector's configuration folder, chosen
''' by the form's ActionType. On Load a one-shot timer lists the folder's files in ListBox1; picking
''' one shows its text in FileText, Save writes that text back to the file, and New File creates an
''' empty file under a name asked through SetupGUI.MyInputBox, then lists and picks it.
''' </summary>
Public Class FileForm

    ''' <summary>
    ''' POP3 and Exchange pick the folder the Initial Settings tab sets up for that connector; with
    ''' unknown no folder is resolved and the list stays empty.
    ''' </summary>
    Public Enum ActionType
        unknown = 0
        POP3 = 1
        Exchange = 2
    End Enum

    Private _FormAction As ActionType = ActionType.unknown

    Public Sub New(Optional ByVal FormTitle As String = "", Optional ByVal FAction As ActionType = ActionType.unknown)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        If Trim(FormTitle) <> "" Then Me.Text = FormTitle
        _FormAction = FAction
    End Sub

    ''' <summary>
    ''' The connector's configuration folder, with a trailing backslash, or "" for unknown.
    ''' </summary>
    Private ReadOnly Property ConfigFolder As String
        Get
            On Error Resume Next
            ConfigFolder = ""
            If _FormAction = ActionType.POP3 Then ConfigFolder = SetupGUI.POP3ConfigFolder
            If _FormAction = ActionType.Exchange Then ConfigFolder = SetupGUI.ExchangeConfigFolder
            Err.Clear()
        End Get
    End Property

    Private Sub FileForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        If Trim(LCase(Me.Text)) = "fileform" Then Me.Text = ""
        ' The folder is listed on the first tick, after Load has returned.
        Timer1.Enabled = False
        Timer1.Interval = 50
        Timer1.Enabled = True
        Err.Clear()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        On Error Resume Next
        ' Stopping the timer first makes it a one-shot, so the folder is listed only once.
        Timer1.Enabled = False
        ListFiles("")
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Lists the names of the folder's files and picks Selected among them when it is given.
    ''' </summary>
    Private Sub ListFiles(ByVal Selected As String)
        On Error Resume Next
        ListBox1.Items.Clear()
        If ConfigFolder = "" Then Exit Sub
        For Each FilePath As String In Directory.GetFiles(ConfigFolder)
            ListBox1.Items.Add(Path.GetFileName(FilePath))
        Next
        If Selected <> "" Then ListBox1.SelectedItem = Selected
        Err.Clear()
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        On Error Resume Next
        FileText.Text = ""
        FileText.Text = File.ReadAllText(ConfigFolder & ListBox1.SelectedItem)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Writes the box back to the picked file; with no file picked nothing is written.
    ''' </summary>
    Private Sub SaveFile_Click(sender As Object, e As EventArgs) Handles SaveFile.Click
        On Error Resume Next
        If ListBox1.SelectedIndex > -1 Then File.WriteAllText(ConfigFolder & ListBox1.SelectedItem, FileText.Text)
        Err.Clear()
    End Sub

    ''' <summary>
    ''' A blank name or a cancelled prompt creates nothing, and a file that is already there keeps
    ''' its text.
    ''' </summary>
    Private Sub NewFile_Click(sender As Object, e As EventArgs) Handles NewFile.Click
        On Error Resume Next
        Dim FileName As String = Trim(SetupGUI.MyInputBox("New File Name"))
        If FileName <> "" And ConfigFolder <> "" Then
            If Not File.Exists(ConfigFolder & FileName) Then File.WriteAllText(ConfigFolder & FileName, "")
            ListFiles(FileName)
        End If
        Err.Clear()
    End Sub

    Private Sub CloseTile_Click(sender As Object, e As EventArgs) Handles CloseTile.Click
        Me.Close()
    End Sub

End Class
