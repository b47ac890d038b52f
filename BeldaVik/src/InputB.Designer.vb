<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputB
    Inherits MetroFramework.Forms.MetroForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.InputBox = New MetroFramework.Controls.MetroTextBox()
        Me.OKButt = New MetroFramework.Controls.MetroTile()
        Me.SuspendLayout()
        '
        'InputBox
        '
        Me.InputBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InputBox.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.InputBox.FontWeight = MetroFramework.MetroTextBoxWeight.Bold
        Me.InputBox.Lines = New String(-1) {}
        Me.InputBox.Location = New System.Drawing.Point(24, 63)
        Me.InputBox.MaxLength = 32767
        Me.InputBox.Name = "InputBox"
        Me.InputBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.InputBox.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.InputBox.SelectedText = ""
        Me.InputBox.Size = New System.Drawing.Size(555, 23)
        Me.InputBox.TabIndex = 0
        Me.InputBox.UseSelectable = True
        '
        'OKButt
        '
        Me.OKButt.ActiveControl = Nothing
        Me.OKButt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OKButt.Location = New System.Drawing.Point(381, 105)
        Me.OKButt.Name = "OKButt"
        Me.OKButt.Size = New System.Drawing.Size(198, 68)
        Me.OKButt.TabIndex = 1
        Me.OKButt.Text = "OK"
        Me.OKButt.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.OKButt.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.OKButt.UseSelectable = True
        '
        'InputB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(597, 197)
        Me.Controls.Add(Me.OKButt)
        Me.Controls.Add(Me.InputBox)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputB"
        Me.Resizable = False
        Me.Text = "InputB"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents InputBox As MetroFramework.Controls.MetroTextBox
    Friend WithEvents OKButt As MetroFramework.Controls.MetroTile
End Class
