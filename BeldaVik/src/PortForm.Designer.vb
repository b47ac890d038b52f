<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PortForm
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
        Me.PortList = New MetroFramework.Controls.MetroComboBox()
        Me.AddPort = New MetroFramework.Controls.MetroTile()
        Me.RemovePort = New MetroFramework.Controls.MetroTile()
        Me.MetroLabel1 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel2 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel3 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel4 = New MetroFramework.Controls.MetroLabel()
        Me.EnablePort = New MetroFramework.Controls.MetroToggle()
        Me.SSLForward = New MetroFramework.Controls.MetroTextBox()
        Me.SSLPlain = New MetroFramework.Controls.MetroTextBox()
        Me.SSLListen = New MetroFramework.Controls.MetroTextBox()
        Me.SSLName = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel5 = New MetroFramework.Controls.MetroLabel()
        Me.sslcert = New MetroFramework.Controls.MetroTextBox()
        Me.ssllocal = New MetroFramework.Controls.MetroToggle()
        Me.sslchoose = New MetroFramework.Controls.MetroTile()
        Me.MetroLabel6 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel7 = New MetroFramework.Controls.MetroLabel()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'PortList
        '
        Me.PortList.FormattingEnabled = True
        Me.PortList.ItemHeight = 23
        Me.PortList.Location = New System.Drawing.Point(23, 81)
        Me.PortList.Name = "PortList"
        Me.PortList.Size = New System.Drawing.Size(236, 29)
        Me.PortList.TabIndex = 0
        Me.PortList.UseSelectable = True
        '
        'AddPort
        '
        Me.AddPort.ActiveControl = Nothing
        Me.AddPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddPort.Location = New System.Drawing.Point(277, 454)
        Me.AddPort.Name = "AddPort"
        Me.AddPort.Size = New System.Drawing.Size(157, 49)
        Me.AddPort.TabIndex = 10
        Me.AddPort.Text = "Add/Change"
        Me.AddPort.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.AddPort.UseSelectable = True
        '
        'RemovePort
        '
        Me.RemovePort.ActiveControl = Nothing
        Me.RemovePort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RemovePort.Location = New System.Drawing.Point(286, 81)
        Me.RemovePort.Name = "RemovePort"
        Me.RemovePort.Size = New System.Drawing.Size(157, 29)
        Me.RemovePort.TabIndex = 1
        Me.RemovePort.Text = "Remove Port"
        Me.RemovePort.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.RemovePort.UseSelectable = True
        '
        'MetroLabel1
        '
        Me.MetroLabel1.AutoSize = True
        Me.MetroLabel1.Location = New System.Drawing.Point(24, 174)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(94, 19)
        Me.MetroLabel1.TabIndex = 3
        Me.MetroLabel1.Text = "SSL listen port:"
        '
        'MetroLabel2
        '
        Me.MetroLabel2.AutoSize = True
        Me.MetroLabel2.Location = New System.Drawing.Point(24, 206)
        Me.MetroLabel2.Name = "MetroLabel2"
        Me.MetroLabel2.Size = New System.Drawing.Size(119, 19)
        Me.MetroLabel2.TabIndex = 4
        Me.MetroLabel2.Text = "Plain forward port:"
        '
        'MetroLabel3
        '
        Me.MetroLabel3.AutoSize = True
        Me.MetroLabel3.Location = New System.Drawing.Point(23, 140)
        Me.MetroLabel3.Name = "MetroLabel3"
        Me.MetroLabel3.Size = New System.Drawing.Size(48, 19)
        Me.MetroLabel3.TabIndex = 5
        Me.MetroLabel3.Text = "Name:"
        '
        'MetroLabel4
        '
        Me.MetroLabel4.AutoSize = True
        Me.MetroLabel4.Location = New System.Drawing.Point(24, 245)
        Me.MetroLabel4.Name = "MetroLabel4"
        Me.MetroLabel4.Size = New System.Drawing.Size(89, 19)
        Me.MetroLabel4.TabIndex = 6
        Me.MetroLabel4.Text = "Forward host:"
        '
        'EnablePort
        '
        Me.EnablePort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnablePort.AutoSize = True
        Me.EnablePort.Location = New System.Drawing.Point(277, 409)
        Me.EnablePort.Name = "EnablePort"
        Me.EnablePort.Size = New System.Drawing.Size(80, 17)
        Me.EnablePort.TabIndex = 9
        Me.EnablePort.Text = "Off"
        Me.EnablePort.UseSelectable = True
        '
        'SSLForward
        '
        Me.SSLForward.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSLForward.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.SSLForward.Lines = New String(-1) {}
        Me.SSLForward.Location = New System.Drawing.Point(286, 241)
        Me.SSLForward.MaxLength = 32767
        Me.SSLForward.Name = "SSLForward"
        Me.SSLForward.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.SSLForward.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SSLForward.SelectedText = ""
        Me.SSLForward.Size = New System.Drawing.Size(157, 23)
        Me.SSLForward.TabIndex = 5
        Me.SSLForward.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SSLForward.UseSelectable = True
        '
        'SSLPlain
        '
        Me.SSLPlain.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSLPlain.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.SSLPlain.Lines = New String(-1) {}
        Me.SSLPlain.Location = New System.Drawing.Point(286, 206)
        Me.SSLPlain.MaxLength = 32767
        Me.SSLPlain.Name = "SSLPlain"
        Me.SSLPlain.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.SSLPlain.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SSLPlain.SelectedText = ""
        Me.SSLPlain.Size = New System.Drawing.Size(157, 23)
        Me.SSLPlain.TabIndex = 4
        Me.SSLPlain.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SSLPlain.UseSelectable = True
        '
        'SSLListen
        '
        Me.SSLListen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSLListen.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.SSLListen.Lines = New String(-1) {}
        Me.SSLListen.Location = New System.Drawing.Point(286, 170)
        Me.SSLListen.MaxLength = 32767
        Me.SSLListen.Name = "SSLListen"
        Me.SSLListen.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.SSLListen.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SSLListen.SelectedText = ""
        Me.SSLListen.Size = New System.Drawing.Size(157, 23)
        Me.SSLListen.TabIndex = 3
        Me.SSLListen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SSLListen.UseSelectable = True
        '
        'SSLName
        '
        Me.SSLName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSLName.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.SSLName.Lines = New String(-1) {}
        Me.SSLName.Location = New System.Drawing.Point(286, 136)
        Me.SSLName.MaxLength = 32767
        Me.SSLName.Name = "SSLName"
        Me.SSLName.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.SSLName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SSLName.SelectedText = ""
        Me.SSLName.Size = New System.Drawing.Size(157, 23)
        Me.SSLName.TabIndex = 2
        Me.SSLName.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SSLName.UseSelectable = True
        '
        'MetroLabel5
        '
        Me.MetroLabel5.AutoSize = True
        Me.MetroLabel5.Location = New System.Drawing.Point(24, 283)
        Me.MetroLabel5.Name = "MetroLabel5"
        Me.MetroLabel5.Size = New System.Drawing.Size(71, 19)
        Me.MetroLabel5.TabIndex = 22
        Me.MetroLabel5.Text = "Certificate:"
        '
        'sslcert
        '
        Me.sslcert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sslcert.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.sslcert.Lines = New String(-1) {}
        Me.sslcert.Location = New System.Drawing.Point(286, 283)
        Me.sslcert.MaxLength = 32767
        Me.sslcert.Name = "sslcert"
        Me.sslcert.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.sslcert.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.sslcert.SelectedText = ""
        Me.sslcert.Size = New System.Drawing.Size(157, 23)
        Me.sslcert.TabIndex = 6
        Me.sslcert.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.sslcert.UseSelectable = True
        '
        'ssllocal
        '
        Me.ssllocal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ssllocal.AutoSize = True
        Me.ssllocal.Location = New System.Drawing.Point(277, 375)
        Me.ssllocal.Name = "ssllocal"
        Me.ssllocal.Size = New System.Drawing.Size(80, 17)
        Me.ssllocal.TabIndex = 8
        Me.ssllocal.Text = "Off"
        Me.ssllocal.UseSelectable = True
        '
        'sslchoose
        '
        Me.sslchoose.ActiveControl = Nothing
        Me.sslchoose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sslchoose.Location = New System.Drawing.Point(286, 321)
        Me.sslchoose.Name = "sslchoose"
        Me.sslchoose.Size = New System.Drawing.Size(157, 29)
        Me.sslchoose.TabIndex = 7
        Me.sslchoose.Text = "Choose Certificate"
        Me.sslchoose.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.sslchoose.UseSelectable = True
        '
        'MetroLabel6
        '
        Me.MetroLabel6.AutoSize = True
        Me.MetroLabel6.Location = New System.Drawing.Point(23, 419)
        Me.MetroLabel6.Name = "MetroLabel6"
        Me.MetroLabel6.Size = New System.Drawing.Size(59, 19)
        Me.MetroLabel6.TabIndex = 26
        Me.MetroLabel6.Text = "Enabled:"
        '
        'MetroLabel7
        '
        Me.MetroLabel7.AutoSize = True
        Me.MetroLabel7.Location = New System.Drawing.Point(23, 373)
        Me.MetroLabel7.Name = "MetroLabel7"
        Me.MetroLabel7.Size = New System.Drawing.Size(94, 19)
        Me.MetroLabel7.TabIndex = 27
        Me.MetroLabel7.Text = "Localhost only:"
        '
        'PortForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(466, 524)
        Me.Controls.Add(Me.MetroLabel7)
        Me.Controls.Add(Me.MetroLabel6)
        Me.Controls.Add(Me.sslchoose)
        Me.Controls.Add(Me.ssllocal)
        Me.Controls.Add(Me.sslcert)
        Me.Controls.Add(Me.MetroLabel5)
        Me.Controls.Add(Me.SSLName)
        Me.Controls.Add(Me.SSLListen)
        Me.Controls.Add(Me.SSLPlain)
        Me.Controls.Add(Me.SSLForward)
        Me.Controls.Add(Me.EnablePort)
        Me.Controls.Add(Me.MetroLabel4)
        Me.Controls.Add(Me.MetroLabel3)
        Me.Controls.Add(Me.MetroLabel2)
        Me.Controls.Add(Me.MetroLabel1)
        Me.Controls.Add(Me.RemovePort)
        Me.Controls.Add(Me.AddPort)
        Me.Controls.Add(Me.PortList)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PortForm"
        Me.Resizable = False
        Me.Text = "SSL Security Gateway Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PortList As MetroFramework.Controls.MetroComboBox
    Friend WithEvents AddPort As MetroFramework.Controls.MetroTile
    Friend WithEvents RemovePort As MetroFramework.Controls.MetroTile
    Friend WithEvents MetroLabel1 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel2 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel3 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel4 As MetroFramework.Controls.MetroLabel
    Friend WithEvents EnablePort As MetroFramework.Controls.MetroToggle
    Friend WithEvents SSLForward As MetroFramework.Controls.MetroTextBox
    Friend WithEvents SSLPlain As MetroFramework.Controls.MetroTextBox
    Friend WithEvents SSLListen As MetroFramework.Controls.MetroTextBox
    Friend WithEvents SSLName As MetroFramework.Controls.MetroTextBox
    Friend WithEvents MetroLabel5 As MetroFramework.Controls.MetroLabel
    Friend WithEvents sslcert As MetroFramework.Controls.MetroTextBox
    Friend WithEvents ssllocal As MetroFramework.Controls.MetroToggle
    Friend WithEvents sslchoose As MetroFramework.Controls.MetroTile
    Friend WithEvents MetroLabel6 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel7 As MetroFramework.Controls.MetroLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
