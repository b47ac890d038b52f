Option Explicit On
Option Strict On

Public Class InputB

    Private Sub InputB_Load(sender As Object, e As EventArgs) Handles Me.Load

        On Error Resume Next
        ' Load runs after New, so this blanks the designer caption "InputB" (in any case, ignoring
        ' spaces) when no title was passed.
        If LCase(Trim(Me.Text)) = "inputb" Then Me.Text = ""

    End Sub

    Sub New(Optional Title As String = "")
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        On Error Resume Next

        If Trim(Title) <> "" Then
            Me.Text = Title
        End If

        Err.Clear()
    End Sub

    Private Sub OKButt_Click(sender As Object, e As EventArgs) Handles OKButt.Click

        On Error Resume Next
        ' The result goes back through a shared field on SetupGUI rather than a return value, and
        ' this dialog writes it only when OK is clicked.
        SetupGUI.InputBoxResult = Trim(Me.InputBox.Text)
        Err.Clear()
        Me.Close()

    End Sub

End Class
