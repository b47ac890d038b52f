<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class server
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
        Me.MetroLabel1 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel2 = New MetroFramework.Controls.MetroLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.password = New MetroFramework.Controls.MetroTextBox()
        Me.username = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel4 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel3 = New MetroFramework.Controls.MetroLabel()
        Me.servername = New MetroFramework.Controls.MetroTextBox()
        Me.port = New MetroFramework.Controls.MetroTextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SSLToggle = New MetroFramework.Controls.MetroToggle()
        Me.MetroLabel5 = New MetroFramework.Controls.MetroLabel()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MetroLabel1
        '
        Me.MetroLabel1.AutoSize = True
        Me.MetroLabel1.FontWeight = MetroFramework.MetroLabelWeight.Bold
        Me.MetroLabel1.Location = New System.Drawing.Point(43, 73)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(120, 19)
        Me.MetroLabel1.TabIndex = 0
        Me.MetroLabel1.Text = "Server Name/IP:"
        '
        'MetroLabel2
        '
        Me.MetroLabel2.AutoSize = True
        Me.MetroLabel2.FontWeight = MetroFramework.MetroLabelWeight.Bold
        Me.MetroLabel2.Location = New System.Drawing.Point(43, 111)
        Me.MetroLabel2.Name = "MetroLabel2"
        Me.MetroLabel2.Size = New System.Drawing.Size(90, 19)
        Me.MetroLabel2.TabIndex = 1
        Me.MetroLabel2.Text = "Server Port:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.password)
        Me.GroupBox1.Controls.Add(Me.username)
        Me.GroupBox1.Controls.Add(Me.MetroLabel4)
        Me.GroupBox1.Controls.Add(Me.MetroLabel3)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(43, 200)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(480, 128)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Authentication"
        '
        'password
        '
        Me.password.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.password.FontWeight = MetroFramework.MetroTextBoxWeight.Bold
        Me.password.Lines = New String(-1) {}
        Me.password.Location = New System.Drawing.Point(141, 72)
        Me.password.MaxLength = 32767
        Me.password.Name = "password"
        Me.password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.password.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.password.SelectedText = ""
        Me.password.Size = New System.Drawing.Size(313, 23)
        Me.password.TabIndex = 3
        Me.password.UseSelectable = True
        '
        'username
        '
        Me.username.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.username.FontWeight = MetroFramework.MetroTextBoxWeight.Bold
        Me.username.Lines = New String(-1) {}
        Me.username.Location = New System.Drawing.Point(141, 31)
        Me.username.MaxLength = 32767
        Me.username.Name = "username"
        Me.username.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.username.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.username.SelectedText = ""
        Me.username.Size = New System.Drawing.Size(313, 23)
        Me.username.TabIndex = 2
        Me.username.UseSelectable = True
        '
        'MetroLabel4
        '
        Me.MetroLabel4.AutoSize = True
        Me.MetroLabel4.FontWeight = MetroFramework.MetroLabelWeight.Bold
        Me.MetroLabel4.Location = New System.Drawing.Point(28, 76)
        Me.MetroLabel4.Name = "MetroLabel4"
        Me.MetroLabel4.Size = New System.Drawing.Size(77, 19)
        Me.MetroLabel4.TabIndex = 1
        Me.MetroLabel4.Text = "Password:"
        '
        'MetroLabel3
        '
        Me.MetroLabel3.AutoSize = True
        Me.MetroLabel3.FontWeight = MetroFramework.MetroLabelWeight.Bold
        Me.MetroLabel3.Location = New System.Drawing.Point(28, 35)
        Me.MetroLabel3.Name = "MetroLabel3"
        Me.MetroLabel3.Size = New System.Drawing.Size(80, 19)
        Me.MetroLabel3.TabIndex = 0
        Me.MetroLabel3.Text = "Username:"
        '
        'servername
        '
        Me.servername.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.servername.FontWeight = MetroFramework.MetroTextBoxWeight.Bold
        Me.servername.Lines = New String(-1) {}
        Me.servername.Location = New System.Drawing.Point(184, 69)
        Me.servername.MaxLength = 32767
        Me.servername.Name = "servername"
        Me.servername.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.servername.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.servername.SelectedText = ""
        Me.servername.Size = New System.Drawing.Size(313, 23)
        Me.servername.TabIndex = 3
        Me.servername.UseSelectable = True
        '
        'port
        '
        Me.port.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.port.FontWeight = MetroFramework.MetroTextBoxWeight.Bold
        Me.port.Lines = New String(-1) {}
        Me.port.Location = New System.Drawing.Point(184, 107)
        Me.port.MaxLength = 32767
        Me.port.Name = "port"
        Me.port.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.port.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.port.SelectedText = ""
        Me.port.Size = New System.Drawing.Size(313, 23)
        Me.port.TabIndex = 4
        Me.port.UseSelectable = True
        '
        'Timer1
        '
        '
        'SSLToggle
        '
        Me.SSLToggle.AutoSize = True
        Me.SSLToggle.Location = New System.Drawing.Point(417, 148)
        Me.SSLToggle.Name = "SSLToggle"
        Me.SSLToggle.Size = New System.Drawing.Size(80, 17)
        Me.SSLToggle.TabIndex = 5
        Me.SSLToggle.Text = "Off"
        Me.SSLToggle.UseSelectable = True
        '
        'MetroLabel5
        '
        Me.MetroLabel5.AutoSize = True
        Me.MetroLabel5.FontWeight = MetroFramework.MetroLabelWeight.Bold
        Me.MetroLabel5.Location = New System.Drawing.Point(43, 148)
        Me.MetroLabel5.Name = "MetroLabel5"
        Me.MetroLabel5.Size = New System.Drawing.Size(64, 19)
        Me.MetroLabel5.TabIndex = 6
        Me.MetroLabel5.Text = "Use SSL:"
        '
        'server
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(565, 351)
        Me.Controls.Add(Me.MetroLabel5)
        Me.Controls.Add(Me.SSLToggle)
        Me.Controls.Add(Me.port)
        Me.Controls.Add(Me.servername)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MetroLabel2)
        Me.Controls.Add(Me.MetroLabel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "server"
        Me.Text = "server"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MetroLabel1 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel2 As MetroFramework.Controls.MetroLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents MetroLabel4 As MetroFramework.Controls.MetroLabel
    Friend WithEvents MetroLabel3 As MetroFramework.Controls.MetroLabel
    Friend WithEvents password As MetroFramework.Controls.MetroTextBox
    Friend WithEvents username As MetroFramework.Controls.MetroTextBox
    Friend WithEvents servername As MetroFramework.Controls.MetroTextBox
    Friend WithEvents port As MetroFramework.Controls.MetroTextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SSLToggle As MetroFramework.Controls.MetroToggle
    Friend WithEvents MetroLabel5 As MetroFramework.Controls.MetroLabel
End Class
