' Stand-in for the framework's certificate picker, X509Certificate2UI in System.Security, which
' Mono leaves unimplemented (it throws NotImplementedException). It shows a plain modal window
' that lists the certificates and hands back the one picked.
Namespace System.Security.Cryptography.X509Certificates

    Public Enum X509SelectionFlag
        SingleSelection
    End Enum

    Public NotInheritable Class X509Certificate2UI

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Lists each certificate's subject, thumbprint and expiry date under title and message.
        ''' OK returns the picked certificate; Cancel, or OK with none picked, an empty collection.
        ''' </summary>
        Public Shared Function SelectFromCollection(certificates As X509Certificate2Collection, title As String, message As String, selectionFlag As X509SelectionFlag) As X509Certificate2Collection
            Dim Picked As New X509Certificate2Collection()
            Using Picker As New Form() With {.Text = title, .ClientSize = New Size(640, 320), .StartPosition = FormStartPosition.CenterScreen,
                                              .FormBorderStyle = FormBorderStyle.FixedDialog, .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False}
                Dim List As New ListView() With {.View = View.Details, .FullRowSelect = True, .MultiSelect = False, .HideSelection = False, .Dock = DockStyle.Fill}
                List.Columns.Add("Subject", 250)
                List.Columns.Add("Thumbprint", 280)
                List.Columns.Add("Expires", 90)
                For Each Certificate As X509Certificate2 In certificates
                    List.Items.Add(New ListViewItem({Certificate.Subject, Certificate.Thumbprint, Certificate.NotAfter.ToShortDateString()}) With {.Tag = Certificate})
                Next
                Dim Prompt As New Label() With {.Text = message, .Dock = DockStyle.Top, .Height = 36, .Padding = New Padding(6)}
                Dim OK As New Button() With {.Text = "OK", .DialogResult = DialogResult.OK}
                Dim Cancel As New Button() With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
                Dim Buttons As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 36, .FlowDirection = FlowDirection.RightToLeft}
                Buttons.Controls.AddRange({Cancel, OK})
                ' Docking runs from the last control added to the first, so the list fills what is left.
                Picker.Controls.AddRange({List, Prompt, Buttons})
                Picker.AcceptButton = OK
                Picker.CancelButton = Cancel
                If Picker.ShowDialog() = DialogResult.OK AndAlso List.SelectedItems.Count > 0 Then
                    Picked.Add(CType(List.SelectedItems(0).Tag, X509Certificate2))
                End If
            End Using
            Return Picked
        End Function

    End Class

End Namespace
