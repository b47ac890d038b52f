''' <summary>
''' A folder dialog that answers with the chosen folder as text.
''' </summary>
Public NotInheritable Class XFolderBrowserDialog

    ''' <summary>
    ''' Shows a folder dialog with Title as its description, opening at StartFolder where that
    ''' exists; gives the chosen folder, or "" when the dialog is cancelled.
    ''' </summary>
    Public Shared Function ShowDialog(Title As String, StartFolder As String) As String
        Using Dialog As New FolderBrowserDialog()
            Dialog.Description = Title
            If IO.Directory.Exists(StartFolder) Then Dialog.SelectedPath = StartFolder
            If Dialog.ShowDialog() = DialogResult.OK Then Return Dialog.SelectedPath
        End Using
        Return ""
    End Function

End Class
