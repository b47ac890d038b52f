<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileForm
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
        Me.components = New System.ComponentModel.Container()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.FileText = New MetroFramework.Controls.MetroTextBox()
        Me.SaveFile = New MetroFramework.Controls.MetroTile()
        Me.NewFile = New MetroFramework.Controls.MetroTile()
        Me.CloseTile = New MetroFramework.Controls.MetroTile()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 24
        Me.ListBox1.Location = New System.Drawing.Point(35, 82)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.Size = New System.Drawing.Size(276, 432)
        Me.ListBox1.Sorted = True
        Me.ListBox1.TabIndex = 0
        '
        'FileText
        '
        Me.FileText.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FileText.Location = New System.Drawing.Point(329, 82)
        Me.FileText.Multiline = True
        Me.FileText.Name = "FileText"
        Me.FileText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.FileText.Size = New System.Drawing.Size(348, 355)
        Me.FileText.TabIndex = 1
        Me.FileText.UseSelectable = True
        Me.FileText.WordWrap = False
        '
        'SaveFile
        '
        Me.SaveFile.ActiveControl = Nothing
        Me.SaveFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SaveFile.Location = New System.Drawing.Point(329, 457)
        Me.SaveFile.Name = "SaveFile"
        Me.SaveFile.Size = New System.Drawing.Size(100, 57)
        Me.SaveFile.TabIndex = 2
        Me.SaveFile.Text = "Save"
        Me.SaveFile.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.SaveFile.UseSelectable = True
        '
        'NewFile
        '
        Me.NewFile.ActiveControl = Nothing
        Me.NewFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.NewFile.Location = New System.Drawing.Point(442, 457)
        Me.NewFile.Name = "NewFile"
        Me.NewFile.Size = New System.Drawing.Size(100, 57)
        Me.NewFile.TabIndex = 3
        Me.NewFile.Text = "New File"
        Me.NewFile.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.NewFile.UseSelectable = True
        '
        'CloseTile
        '
        Me.CloseTile.ActiveControl = Nothing
        Me.CloseTile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseTile.Location = New System.Drawing.Point(555, 457)
        Me.CloseTile.Name = "CloseTile"
        Me.CloseTile.Size = New System.Drawing.Size(122, 57)
        Me.CloseTile.TabIndex = 4
        Me.CloseTile.Text = "Close"
        Me.CloseTile.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.CloseTile.UseSelectable = True
        '
        'FileForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 556)
        Me.Controls.Add(Me.CloseTile)
        Me.Controls.Add(Me.NewFile)
        Me.Controls.Add(Me.SaveFile)
        Me.Controls.Add(Me.FileText)
        Me.Controls.Add(Me.ListBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FileForm"
        Me.Text = "FileForm"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents FileText As MetroFramework.Controls.MetroTextBox
    Friend WithEvents SaveFile As MetroFramework.Controls.MetroTile
    Friend WithEvents NewFile As MetroFramework.Controls.MetroTile
    Friend WithEvents CloseTile As MetroFramework.Controls.MetroTile
End Class
