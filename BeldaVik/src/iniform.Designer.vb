<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class iniform
    Inherits MetroFramework.Forms.MetroForm

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.add2list = New MetroFramework.Controls.MetroTile()
        Me.removefrom = New MetroFramework.Controls.MetroTile()
        Me.ItemNameLabel = New MetroFramework.Controls.MetroLabel()
        Me.ItemName = New MetroFramework.Controls.MetroTextBox()
        Me.CloseTile = New MetroFramework.Controls.MetroTile()
        Me.ItemValue = New MetroFramework.Controls.MetroTextBox()
        Me.ItemValueLabel = New MetroFramework.Controls.MetroLabel()
        Me.EditServer = New MetroFramework.Controls.MetroTile()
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
        Me.ListBox1.TabIndex = 1
        '
        'Timer1
        '
        '
        'add2list
        '
        Me.add2list.ActiveControl = Nothing
        Me.add2list.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.add2list.Enabled = False
        Me.add2list.Location = New System.Drawing.Point(523, 212)
        Me.add2list.Name = "add2list"
        Me.add2list.Size = New System.Drawing.Size(154, 51)
        Me.add2list.TabIndex = 5
        Me.add2list.Text = "Add to List"
        Me.add2list.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.add2list.UseSelectable = True
        '
        'removefrom
        '
        Me.removefrom.ActiveControl = Nothing
        Me.removefrom.Enabled = False
        Me.removefrom.Location = New System.Drawing.Point(329, 212)
        Me.removefrom.Name = "removefrom"
        Me.removefrom.Size = New System.Drawing.Size(154, 51)
        Me.removefrom.TabIndex = 4
        Me.removefrom.Text = "Remove from List"
        Me.removefrom.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.removefrom.UseSelectable = True
        '
        'ItemNameLabel
        '
        Me.ItemNameLabel.AutoSize = True
        Me.ItemNameLabel.FontWeight = MetroFramework.MetroLabelWeight.Bold
        Me.ItemNameLabel.Location = New System.Drawing.Point(329, 82)
        Me.ItemNameLabel.Name = "ItemNameLabel"
        Me.ItemNameLabel.Size = New System.Drawing.Size(264, 19)
        Me.ItemNameLabel.TabIndex = 8
        Me.ItemNameLabel.Text = "Item to be added, edited or removed:"
        '
        'ItemName
        '
        Me.ItemName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemName.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.ItemName.Lines = New String(-1) {}
        Me.ItemName.Location = New System.Drawing.Point(329, 104)
        Me.ItemName.MaxLength = 32767
        Me.ItemName.Name = "ItemName"
        Me.ItemName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ItemName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.ItemName.SelectedText = ""
        Me.ItemName.Size = New System.Drawing.Size(348, 23)
        Me.ItemName.TabIndex = 2
        Me.ItemName.UseSelectable = True
        '
        'CloseTile
        '
        Me.CloseTile.ActiveControl = Nothing
        Me.CloseTile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseTile.Location = New System.Drawing.Point(555, 457)
        Me.CloseTile.Name = "CloseTile"
        Me.CloseTile.Size = New System.Drawing.Size(122, 57)
        Me.CloseTile.TabIndex = 7
        Me.CloseTile.Text = "Close"
        Me.CloseTile.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.CloseTile.UseSelectable = True
        '
        'ItemValue
        '
        Me.ItemValue.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemValue.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.ItemValue.Lines = New String(-1) {}
        Me.ItemValue.Location = New System.Drawing.Point(329, 171)
        Me.ItemValue.MaxLength = 32767
        Me.ItemValue.Name = "ItemValue"
        Me.ItemValue.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ItemValue.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.ItemValue.SelectedText = ""
        Me.ItemValue.Size = New System.Drawing.Size(348, 23)
        Me.ItemValue.TabIndex = 3
        Me.ItemValue.UseSelectable = True
        '
        'ItemValueLabel
        '
        Me.ItemValueLabel.AutoSize = True
        Me.ItemValueLabel.FontWeight = MetroFramework.MetroLabelWeight.Bold
        Me.ItemValueLabel.Location = New System.Drawing.Point(329, 149)
        Me.ItemValueLabel.Name = "ItemValueLabel"
        Me.ItemValueLabel.Size = New System.Drawing.Size(202, 19)
        Me.ItemValueLabel.TabIndex = 12
        Me.ItemValueLabel.Text = "Value to be added or edited:"
        '
        'EditServer
        '
        Me.EditServer.ActiveControl = Nothing
        Me.EditServer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EditServer.Enabled = False
        Me.EditServer.Location = New System.Drawing.Point(523, 280)
        Me.EditServer.Name = "EditServer"
        Me.EditServer.Size = New System.Drawing.Size(154, 51)
        Me.EditServer.TabIndex = 6
        Me.EditServer.Text = "Edit Server"
        Me.EditServer.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.EditServer.UseSelectable = True
        '
        'iniform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(700, 556)
        Me.Controls.Add(Me.EditServer)
        Me.Controls.Add(Me.ItemValueLabel)
        Me.Controls.Add(Me.ItemValue)
        Me.Controls.Add(Me.add2list)
        Me.Controls.Add(Me.removefrom)
        Me.Controls.Add(Me.ItemNameLabel)
        Me.Controls.Add(Me.ItemName)
        Me.Controls.Add(Me.CloseTile)
        Me.Controls.Add(Me.ListBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "iniform"
        Me.Text = "iniform"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents add2list As MetroFramework.Controls.MetroTile
    Friend WithEvents removefrom As MetroFramework.Controls.MetroTile
    Friend WithEvents ItemNameLabel As MetroFramework.Controls.MetroLabel
    Friend WithEvents ItemName As MetroFramework.Controls.MetroTextBox
    Friend WithEvents CloseTile As MetroFramework.Controls.MetroTile
    Friend WithEvents ItemValue As MetroFramework.Controls.MetroTextBox
    Friend WithEvents ItemValueLabel As MetroFramework.Controls.MetroLabel
    Friend WithEvents EditServer As MetroFramework.Controls.MetroTile

End Class
