<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListForm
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
        Me.SaveAndClose = New MetroFramework.Controls.MetroTile()
        Me.databox = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel1 = New MetroFramework.Controls.MetroLabel()
        Me.removefrom = New MetroFramework.Controls.MetroTile()
        Me.add2list = New MetroFramework.Controls.MetroTile()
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
        'SaveAndClose
        '
        Me.SaveAndClose.ActiveControl = Nothing
        Me.SaveAndClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveAndClose.Location = New System.Drawing.Point(555, 457)
        Me.SaveAndClose.Name = "SaveAndClose"
        Me.SaveAndClose.Size = New System.Drawing.Size(122, 57)
        Me.SaveAndClose.TabIndex = 4
        Me.SaveAndClose.Text = "Save && Close"
        Me.SaveAndClose.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.SaveAndClose.UseSelectable = True
        '
        'databox
        '
        Me.databox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.databox.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.databox.Lines = New String(-1) {}
        Me.databox.Location = New System.Drawing.Point(329, 113)
        Me.databox.MaxLength = 32767
        Me.databox.Name = "databox"
        Me.databox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.databox.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.databox.SelectedText = ""
        Me.databox.Size = New System.Drawing.Size(348, 23)
        Me.databox.TabIndex = 1
        Me.databox.UseSelectable = True
        '
        'MetroLabel1
        '
        Me.MetroLabel1.AutoSize = True
        Me.MetroLabel1.FontWeight = MetroFramework.MetroLabelWeight.Bold
        Me.MetroLabel1.Location = New System.Drawing.Point(329, 82)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(220, 19)
        Me.MetroLabel1.TabIndex = 3
        Me.MetroLabel1.Text = "Value to be added or removed:"
        '
        'removefrom
        '
        Me.removefrom.ActiveControl = Nothing
        Me.removefrom.Location = New System.Drawing.Point(329, 158)
        Me.removefrom.Name = "removefrom"
        Me.removefrom.Size = New System.Drawing.Size(154, 51)
        Me.removefrom.TabIndex = 2
        Me.removefrom.Text = "Remove from List"
        Me.removefrom.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.removefrom.UseSelectable = True
        '
        'add2list
        '
        Me.add2list.ActiveControl = Nothing
        Me.add2list.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.add2list.Location = New System.Drawing.Point(523, 158)
        Me.add2list.Name = "add2list"
        Me.add2list.Size = New System.Drawing.Size(154, 51)
        Me.add2list.TabIndex = 3
        Me.add2list.Text = "Add to List"
        Me.add2list.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.add2list.UseSelectable = True
        '
        'ListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 556)
        Me.Controls.Add(Me.add2list)
        Me.Controls.Add(Me.removefrom)
        Me.Controls.Add(Me.MetroLabel1)
        Me.Controls.Add(Me.databox)
        Me.Controls.Add(Me.SaveAndClose)
        Me.Controls.Add(Me.ListBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ListForm"
        Me.Text = "Selravio Dialog"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents SaveAndClose As MetroFramework.Controls.MetroTile
    Friend WithEvents databox As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel1 As MetroFramework.Controls.MetroLabel
    Friend WithEvents removefrom As MetroFramework.Controls.MetroTile
    Friend WithEvents add2list As MetroFramework.Controls.MetroTile
End Class
