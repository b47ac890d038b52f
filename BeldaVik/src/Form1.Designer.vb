Partial Class Form1
    Inherits MetroFramework.Forms.MetroForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.HtmlToolTip1 = New MetroFramework.Drawing.Html.HtmlToolTip()
        Me.RelayHost = New MetroFramework.Controls.MetroTextBox()
        Me.MailConfigPath = New MetroFramework.Controls.MetroTextBox()
        Me.HostConfigPath = New MetroFramework.Controls.MetroTextBox()
        Me.AttachmentArchive = New MetroFramework.Controls.MetroTextBox()
        Me.POP3ConfigFolder = New MetroFramework.Controls.MetroTextBox()
        Me.ExchangeConfigFolder = New MetroFramework.Controls.MetroTextBox()
        Me.ExchangeDownloadFolder = New MetroFramework.Controls.MetroTextBox()
        Me.SettingsWebLink = New MetroFramework.Drawing.Html.HtmlLabel()
        Me.InitialWebLink = New MetroFramework.Drawing.Html.HtmlLabel()
        Me.ConfigWebLink = New MetroFramework.Drawing.Html.HtmlLabel()
        Me.ServerWebLink = New MetroFramework.Drawing.Html.HtmlLabel()
        Me.ConnectorsWebLink = New MetroFramework.Drawing.Html.HtmlLabel()
        Me.LicenseWebLink = New MetroFramework.Drawing.Html.HtmlLabel()
        Me.MetroLabel5 = New MetroFramework.Controls.MetroLabel()
        Me.Endpoints = New MetroFramework.Controls.MetroTile()
        Me.MetroLabel18 = New MetroFramework.Controls.MetroLabel()
        Me.SMTPCert = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel19 = New MetroFramework.Controls.MetroLabel()
        Me.SSLCertificate = New MetroFramework.Controls.MetroTextBox()
        Me.Settings = New MetroFramework.Controls.MetroTabControl()
        Me.InitialSettings = New MetroFramework.Controls.MetroTabPage()
        Me.InitialSaveRestart = New MetroFramework.Controls.MetroTile()
        Me.ChooseExchangeDownloadFolder = New MetroFramework.Controls.MetroTile()
        Me.ChooseExchangeConfigFolder = New MetroFramework.Controls.MetroTile()
        Me.ChooseAttachmentArchive = New MetroFramework.Controls.MetroTile()
        Me.ChooseHostConfigPath = New MetroFramework.Controls.MetroTile()
        Me.folderpicker = New MetroFramework.Controls.MetroTile()
        Me.ChoosePOP3ConfigFolder = New MetroFramework.Controls.MetroTile()
        Me.MetroLabel13 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel12 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel11 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel10 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel9 = New MetroFramework.Controls.MetroLabel()
        Me.HtmlPanel1 = New MetroFramework.Drawing.Html.HtmlPanel()
        Me.MetroLabel8 = New MetroFramework.Controls.MetroLabel()
        Me.Tab_settings = New MetroFramework.Controls.MetroTabPage()
        Me.MetroLabel7 = New MetroFramework.Controls.MetroLabel()
        Me.SettingsSaveRestart = New MetroFramework.Controls.MetroTile()
        Me.MetroLabel6 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel1 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel4 = New MetroFramework.Controls.MetroLabel()
        Me.RelayPort = New MetroFramework.Controls.MetroTextBox()
        Me.MetroLabel3 = New MetroFramework.Controls.MetroLabel()
        Me.RelayHostForceSSL = New MetroFramework.Controls.MetroToggle()
        Me.MetroLabel2 = New MetroFramework.Controls.MetroLabel()
        Me.WebPort = New MetroFramework.Controls.MetroTextBox()
        Me.WebServerLocalHostOnly = New MetroFramework.Controls.MetroToggle()
        Me.ProxyListenPort = New MetroFramework.Controls.MetroTextBox()
        Me.ProxyListenLocalHostOnly = New MetroFramework.Controls.MetroToggle()
        Me.ConfigTab = New MetroFramework.Controls.MetroTabPage()
        Me.IPWL = New MetroFramework.Controls.MetroTile()
        Me.IPBL = New MetroFramework.Controls.MetroTile()
        Me.DomainBL = New MetroFramework.Controls.MetroTile()
        Me.LocalDomains = New MetroFramework.Controls.MetroTile()
        Me.DomainWL = New MetroFramework.Controls.MetroTile()
        Me.LocalIPs = New MetroFramework.Controls.MetroTile()
        Me.AutoBL = New MetroFramework.Controls.MetroTile()
        Me.ConfigSaveRestart = New MetroFramework.Controls.MetroTile()
        Me.tab_server = New MetroFramework.Controls.MetroTabPage()
        Me.LibraryIDs = New MetroFramework.Controls.MetroTile()
        Me.ServerSaveRestart = New MetroFramework.Controls.MetroTile()
        Me.ServerByUser = New MetroFramework.Controls.MetroTile()
        Me.UDMappings = New MetroFramework.Controls.MetroTile()
        Me.ServerByDomain = New MetroFramework.Controls.MetroTile()
        Me.Connectors = New MetroFramework.Controls.MetroTabPage()
        Me.ExchangeConfig = New MetroFramework.Controls.MetroTile()
        Me.POP3Config = New MetroFramework.Controls.MetroTile()
        Me.pop3label = New MetroFramework.Controls.MetroLabel()
        Me.ConnectorsSaveRestart = New MetroFramework.Controls.MetroTile()
        Me.ExchangeLabel = New MetroFramework.Controls.MetroLabel()
        Me.ExchangeToggle = New MetroFramework.Controls.MetroToggle()
        Me.POP3Toggle = New MetroFramework.Controls.MetroToggle()
        Me.ssltab = New MetroFramework.Controls.MetroTabPage()
        Me.otherSSL = New MetroFramework.Controls.MetroTile()
        Me.ChooseWebCert = New MetroFramework.Controls.MetroTile()
        Me.ChooseSMTPCert = New MetroFramework.Controls.MetroTile()
        Me.MetroLabel14 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel15 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel16 = New MetroFramework.Controls.MetroLabel()
        Me.MetroLabel17 = New MetroFramework.Controls.MetroLabel()
        Me.sSMTPPort = New MetroFramework.Controls.MetroTextBox()
        Me.EnableSMTP_SSL = New MetroFramework.Controls.MetroToggle()
        Me.SSLPort = New MetroFramework.Controls.MetroTextBox()
        Me.EnableSSL = New MetroFramework.Controls.MetroToggle()
        Me.lictab = New MetroFramework.Controls.MetroTabPage()
        Me.LicenseLabel = New MetroFramework.Controls.MetroLabel()
        Me.lictext = New MetroFramework.Controls.MetroTextBox()
        Me.liclabel = New MetroFramework.Controls.MetroLabel()
        Me.LicenseSaveRestart = New MetroFramework.Controls.MetroTile()
        Me.ServiceController1 = New System.ServiceProcess.ServiceController()
        Me.StartupTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.LicenseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Settings.SuspendLayout()
        Me.InitialSettings.SuspendLayout()
        Me.Tab_settings.SuspendLayout()
        Me.ConfigTab.SuspendLayout()
        Me.tab_server.SuspendLayout()
        Me.Connectors.SuspendLayout()
        Me.ssltab.SuspendLayout()
        Me.lictab.SuspendLayout()
        Me.SuspendLayout()
        '
        'HtmlToolTip1
        '
        Me.HtmlToolTip1.OwnerDraw = True
        '
        'RelayHost
        '
        Me.RelayHost.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RelayHost.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.RelayHost.Lines = New String() {"mx"}
        Me.RelayHost.Location = New System.Drawing.Point(375, 182)
        Me.RelayHost.MaxLength = 32767
        Me.RelayHost.Name = "RelayHost"
        Me.RelayHost.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.RelayHost.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.RelayHost.SelectedText = ""
        Me.RelayHost.Size = New System.Drawing.Size(201, 23)
        Me.RelayHost.TabIndex = 5
        Me.RelayHost.Text = "mx"
        Me.RelayHost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HtmlToolTip1.SetToolTip(Me.RelayHost, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS Lookups" &
        vbCrLf)
        Me.RelayHost.UseSelectable = True
        '
        'MailConfigPath
        '
        Me.MailConfigPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MailConfigPath.Lines = New String(-1) {}
        Me.MailConfigPath.Location = New System.Drawing.Point(225, 105)
        Me.MailConfigPath.MaxLength = 32767
        Me.MailConfigPath.Name = "MailConfigPath"
        Me.MailConfigPath.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.MailConfigPath.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.MailConfigPath.SelectedText = ""
        Me.MailConfigPath.Size = New System.Drawing.Size(235, 23)
        Me.MailConfigPath.TabIndex = 0
        Me.HtmlToolTip1.SetToolTip(Me.MailConfigPath, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS Lookups" &
        vbCrLf)
        Me.MailConfigPath.UseSelectable = True
        '
        'HostConfigPath
        '
        Me.HostConfigPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HostConfigPath.Lines = New String(-1) {}
        Me.HostConfigPath.Location = New System.Drawing.Point(225, 136)
        Me.HostConfigPath.MaxLength = 32767
        Me.HostConfigPath.Name = "HostConfigPath"
        Me.HostConfigPath.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.HostConfigPath.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.HostConfigPath.SelectedText = ""
        Me.HostConfigPath.Size = New System.Drawing.Size(235, 23)
        Me.HostConfigPath.TabIndex = 2
        Me.HtmlToolTip1.SetToolTip(Me.HostConfigPath, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS Lookups" &
        vbCrLf)
        Me.HostConfigPath.UseSelectable = True
        '
        'AttachmentArchive
        '
        Me.AttachmentArchive.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AttachmentArchive.Lines = New String(-1) {}
        Me.AttachmentArchive.Location = New System.Drawing.Point(225, 166)
        Me.AttachmentArchive.MaxLength = 32767
        Me.AttachmentArchive.Name = "AttachmentArchive"
        Me.AttachmentArchive.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.AttachmentArchive.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.AttachmentArchive.SelectedText = ""
        Me.AttachmentArchive.Size = New System.Drawing.Size(235, 23)
        Me.AttachmentArchive.TabIndex = 4
        Me.HtmlToolTip1.SetToolTip(Me.AttachmentArchive, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS Lookups" &
        vbCrLf)
        Me.AttachmentArchive.UseSelectable = True
        '
        'POP3ConfigFolder
        '
        Me.POP3ConfigFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.POP3ConfigFolder.Lines = New String(-1) {}
        Me.POP3ConfigFolder.Location = New System.Drawing.Point(225, 196)
        Me.POP3ConfigFolder.MaxLength = 32767
        Me.POP3ConfigFolder.Name = "POP3ConfigFolder"
        Me.POP3ConfigFolder.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.POP3ConfigFolder.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.POP3ConfigFolder.SelectedText = ""
        Me.POP3ConfigFolder.Size = New System.Drawing.Size(235, 23)
        Me.POP3ConfigFolder.TabIndex = 6
        Me.HtmlToolTip1.SetToolTip(Me.POP3ConfigFolder, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS Lookups" &
        vbCrLf)
        Me.POP3ConfigFolder.UseSelectable = True
        '
        'ExchangeConfigFolder
        '
        Me.ExchangeConfigFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExchangeConfigFolder.Lines = New String(-1) {}
        Me.ExchangeConfigFolder.Location = New System.Drawing.Point(225, 226)
        Me.ExchangeConfigFolder.MaxLength = 32767
        Me.ExchangeConfigFolder.Name = "ExchangeConfigFolder"
        Me.ExchangeConfigFolder.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ExchangeConfigFolder.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.ExchangeConfigFolder.SelectedText = ""
        Me.ExchangeConfigFolder.Size = New System.Drawing.Size(235, 23)
        Me.ExchangeConfigFolder.TabIndex = 8
        Me.HtmlToolTip1.SetToolTip(Me.ExchangeConfigFolder, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS Lookups" &
        vbCrLf)
        Me.ExchangeConfigFolder.UseSelectable = True
        '
        'ExchangeDownloadFolder
        '
        Me.ExchangeDownloadFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExchangeDownloadFolder.Lines = New String(-1) {}
        Me.ExchangeDownloadFolder.Location = New System.Drawing.Point(225, 256)
        Me.ExchangeDownloadFolder.MaxLength = 32767
        Me.ExchangeDownloadFolder.Name = "ExchangeDownloadFolder"
        Me.ExchangeDownloadFolder.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ExchangeDownloadFolder.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.ExchangeDownloadFolder.SelectedText = ""
        Me.ExchangeDownloadFolder.Size = New System.Drawing.Size(235, 23)
        Me.ExchangeDownloadFolder.TabIndex = 10
        Me.HtmlToolTip1.SetToolTip(Me.ExchangeDownloadFolder, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS Lookups" &
        vbCrLf)
        Me.ExchangeDownloadFolder.UseSelectable = True
        '
        'SettingsWebLink
        '
        Me.SettingsWebLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SettingsWebLink.AutoScroll = True
        Me.SettingsWebLink.AutoScrollMinSize = New System.Drawing.Size(152, 29)
        Me.SettingsWebLink.AutoSize = False
        Me.SettingsWebLink.BackColor = System.Drawing.SystemColors.Window
        Me.SettingsWebLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SettingsWebLink.Location = New System.Drawing.Point(17, 331)
        Me.SettingsWebLink.Name = "SettingsWebLink"
        Me.SettingsWebLink.Size = New System.Drawing.Size(300, 35)
        Me.SettingsWebLink.TabIndex = 15
        Me.SettingsWebLink.Text = "http://localhost:8081"
        Me.HtmlToolTip1.SetToolTip(Me.SettingsWebLink, "Click here for Web Interface")
        '
        'InitialWebLink
        '
        Me.InitialWebLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InitialWebLink.AutoScroll = True
        Me.InitialWebLink.AutoScrollMinSize = New System.Drawing.Size(152, 29)
        Me.InitialWebLink.AutoSize = False
        Me.InitialWebLink.BackColor = System.Drawing.SystemColors.Window
        Me.InitialWebLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.InitialWebLink.ForeColor = System.Drawing.SystemColors.ControlText
        Me.InitialWebLink.Location = New System.Drawing.Point(17, 331)
        Me.InitialWebLink.Name = "InitialWebLink"
        Me.InitialWebLink.Size = New System.Drawing.Size(300, 35)
        Me.InitialWebLink.TabIndex = 16
        Me.InitialWebLink.Text = "http://localhost:8081"
        Me.HtmlToolTip1.SetToolTip(Me.InitialWebLink, "Click here for Web Interface")
        '
        'ConfigWebLink
        '
        Me.ConfigWebLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ConfigWebLink.AutoScroll = True
        Me.ConfigWebLink.AutoScrollMinSize = New System.Drawing.Size(152, 29)
        Me.ConfigWebLink.AutoSize = False
        Me.ConfigWebLink.BackColor = System.Drawing.SystemColors.Window
        Me.ConfigWebLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConfigWebLink.Location = New System.Drawing.Point(15, 331)
        Me.ConfigWebLink.Name = "ConfigWebLink"
        Me.ConfigWebLink.Size = New System.Drawing.Size(300, 35)
        Me.ConfigWebLink.TabIndex = 16
        Me.ConfigWebLink.Text = "http://localhost:8081"
        Me.HtmlToolTip1.SetToolTip(Me.ConfigWebLink, "Click here for Web Interface")
        '
        'ServerWebLink
        '
        Me.ServerWebLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ServerWebLink.AutoScroll = True
        Me.ServerWebLink.AutoScrollMinSize = New System.Drawing.Size(152, 29)
        Me.ServerWebLink.AutoSize = False
        Me.ServerWebLink.BackColor = System.Drawing.SystemColors.Window
        Me.ServerWebLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ServerWebLink.Location = New System.Drawing.Point(15, 331)
        Me.ServerWebLink.Name = "ServerWebLink"
        Me.ServerWebLink.Size = New System.Drawing.Size(300, 35)
        Me.ServerWebLink.TabIndex = 16
        Me.ServerWebLink.Text = "http://localhost:8081"
        Me.HtmlToolTip1.SetToolTip(Me.ServerWebLink, "Click here for Web Interface")
        '
        'ConnectorsWebLink
        '
        Me.ConnectorsWebLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ConnectorsWebLink.AutoScroll = True
        Me.ConnectorsWebLink.AutoScrollMinSize = New System.Drawing.Size(152, 29)
        Me.ConnectorsWebLink.AutoSize = False
        Me.ConnectorsWebLink.BackColor = System.Drawing.SystemColors.Window
        Me.ConnectorsWebLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectorsWebLink.Location = New System.Drawing.Point(17, 331)
        Me.ConnectorsWebLink.Name = "ConnectorsWebLink"
        Me.ConnectorsWebLink.Size = New System.Drawing.Size(300, 35)
        Me.ConnectorsWebLink.TabIndex = 22
        Me.ConnectorsWebLink.Text = "http://localhost:8081"
        Me.HtmlToolTip1.SetToolTip(Me.ConnectorsWebLink, "Click here for Web Interface")
        '
        'LicenseWebLink
        '
        Me.LicenseWebLink.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LicenseWebLink.AutoScroll = True
        Me.LicenseWebLink.AutoScrollMinSize = New System.Drawing.Size(152, 29)
        Me.LicenseWebLink.AutoSize = False
        Me.LicenseWebLink.BackColor = System.Drawing.SystemColors.Window
        Me.LicenseWebLink.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LicenseWebLink.Location = New System.Drawing.Point(23, 331)
        Me.LicenseWebLink.Name = "LicenseWebLink"
        Me.LicenseWebLink.Size = New System.Drawing.Size(300, 35)
        Me.LicenseWebLink.TabIndex = 22
        Me.LicenseWebLink.Text = "http://localhost:8081"
        Me.HtmlToolTip1.SetToolTip(Me.LicenseWebLink, "Click here for Web Interface")
        '
        'MetroLabel5
        '
        Me.MetroLabel5.AutoSize = True
        Me.MetroLabel5.Location = New System.Drawing.Point(17, 186)
        Me.MetroLabel5.Name = "MetroLabel5"
        Me.MetroLabel5.Size = New System.Drawing.Size(80, 19)
        Me.MetroLabel5.TabIndex = 11
        Me.MetroLabel5.Text = "Default Host"
        Me.HtmlToolTip1.SetToolTip(Me.MetroLabel5, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS " &
        "Lookups")
        '
        'Endpoints
        '
        Me.Endpoints.ActiveControl = Nothing
        Me.Endpoints.BackColor = System.Drawing.SystemColors.Control
        Me.Endpoints.Location = New System.Drawing.Point(335, 26)
        Me.Endpoints.Name = "Endpoints"
        Me.Endpoints.Size = New System.Drawing.Size(144, 54)
        Me.Endpoints.TabIndex = 3
        Me.Endpoints.Text = "End Domains"
        Me.Endpoints.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.HtmlToolTip1.SetToolTip(Me.Endpoints, "Mail sent to End Domains are NOT forwarded anymore. They are ONLY archived.")
        Me.Endpoints.UseSelectable = True
        '
        'MetroLabel18
        '
        Me.MetroLabel18.AutoSize = True
        Me.MetroLabel18.Location = New System.Drawing.Point(17, 86)
        Me.MetroLabel18.Name = "MetroLabel18"
        Me.MetroLabel18.Size = New System.Drawing.Size(199, 19)
        Me.MetroLabel18.TabIndex = 18
        Me.MetroLabel18.Text = "Certificate Hash or Serialnumber"
        Me.HtmlToolTip1.SetToolTip(Me.MetroLabel18, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS " &
        "Lookups")
        '
        'SMTPCert
        '
        Me.SMTPCert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SMTPCert.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.SMTPCert.Lines = New String(-1) {}
        Me.SMTPCert.Location = New System.Drawing.Point(249, 86)
        Me.SMTPCert.MaxLength = 32767
        Me.SMTPCert.Name = "SMTPCert"
        Me.SMTPCert.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.SMTPCert.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SMTPCert.SelectedText = ""
        Me.SMTPCert.Size = New System.Drawing.Size(327, 23)
        Me.SMTPCert.TabIndex = 17
        Me.SMTPCert.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HtmlToolTip1.SetToolTip(Me.SMTPCert, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS " &
        "Lookups" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.SMTPCert.UseSelectable = True
        '
        'MetroLabel19
        '
        Me.MetroLabel19.AutoSize = True
        Me.MetroLabel19.Location = New System.Drawing.Point(13, 256)
        Me.MetroLabel19.Name = "MetroLabel19"
        Me.MetroLabel19.Size = New System.Drawing.Size(199, 19)
        Me.MetroLabel19.TabIndex = 20
        Me.MetroLabel19.Text = "Certificate Hash or Serialnumber"
        Me.HtmlToolTip1.SetToolTip(Me.MetroLabel19, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS " &
        "Lookups")
        '
        'SSLCertificate
        '
        Me.SSLCertificate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSLCertificate.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.SSLCertificate.Lines = New String(-1) {}
        Me.SSLCertificate.Location = New System.Drawing.Point(245, 256)
        Me.SSLCertificate.MaxLength = 32767
        Me.SSLCertificate.Name = "SSLCertificate"
        Me.SSLCertificate.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.SSLCertificate.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SSLCertificate.SelectedText = ""
        Me.SSLCertificate.Size = New System.Drawing.Size(327, 23)
        Me.SSLCertificate.TabIndex = 19
        Me.SSLCertificate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.HtmlToolTip1.SetToolTip(Me.SSLCertificate, "You can enter a hostname or IP here. If you use the string MX Selravio will use DNS " &
        "Lookups" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.SSLCertificate.UseSelectable = True
        '
        'Settings
        '
        Me.Settings.Controls.Add(Me.InitialSettings)
        Me.Settings.Controls.Add(Me.Tab_settings)
        Me.Settings.Controls.Add(Me.ConfigTab)
        Me.Settings.Controls.Add(Me.tab_server)
        Me.Settings.Controls.Add(Me.Connectors)
        Me.Settings.Controls.Add(Me.ssltab)
        Me.Settings.Controls.Add(Me.lictab)
        Me.Settings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Settings.Location = New System.Drawing.Point(20, 60)
        Me.Settings.Name = "Settings"
        Me.Settings.SelectedIndex = 1
        Me.Settings.Size = New System.Drawing.Size(602, 422)
        Me.Settings.TabIndex = 0
        Me.Settings.UseSelectable = True
        '
        'InitialSettings
        '
        Me.InitialSettings.Controls.Add(Me.InitialWebLink)
        Me.InitialSettings.Controls.Add(Me.InitialSaveRestart)
        Me.InitialSettings.Controls.Add(Me.ExchangeDownloadFolder)
        Me.InitialSettings.Controls.Add(Me.ExchangeConfigFolder)
        Me.InitialSettings.Controls.Add(Me.ChooseExchangeDownloadFolder)
        Me.InitialSettings.Controls.Add(Me.ChooseExchangeConfigFolder)
        Me.InitialSettings.Controls.Add(Me.ChooseAttachmentArchive)
        Me.InitialSettings.Controls.Add(Me.ChooseHostConfigPath)
        Me.InitialSettings.Controls.Add(Me.folderpicker)
        Me.InitialSettings.Controls.Add(Me.POP3ConfigFolder)
        Me.InitialSettings.Controls.Add(Me.AttachmentArchive)
        Me.InitialSettings.Controls.Add(Me.HostConfigPath)
        Me.InitialSettings.Controls.Add(Me.ChoosePOP3ConfigFolder)
        Me.InitialSettings.Controls.Add(Me.MailConfigPath)
        Me.InitialSettings.Controls.Add(Me.MetroLabel13)
        Me.InitialSettings.Controls.Add(Me.MetroLabel12)
        Me.InitialSettings.Controls.Add(Me.MetroLabel11)
        Me.InitialSettings.Controls.Add(Me.MetroLabel10)
        Me.InitialSettings.Controls.Add(Me.MetroLabel9)
        Me.InitialSettings.Controls.Add(Me.HtmlPanel1)
        Me.InitialSettings.Controls.Add(Me.MetroLabel8)
        Me.InitialSettings.HorizontalScrollbarBarColor = True
        Me.InitialSettings.HorizontalScrollbarHighlightOnWheel = False
        Me.InitialSettings.HorizontalScrollbarSize = 10
        Me.InitialSettings.Location = New System.Drawing.Point(4, 38)
        Me.InitialSettings.Name = "InitialSettings"
        Me.InitialSettings.Size = New System.Drawing.Size(594, 380)
        Me.InitialSettings.TabIndex = 5
        Me.InitialSettings.Tag = "InitialSettings"
        Me.InitialSettings.Text = "Initial Settings"
        Me.InitialSettings.VerticalScrollbarBarColor = True
        Me.InitialSettings.VerticalScrollbarHighlightOnWheel = False
        Me.InitialSettings.VerticalScrollbarSize = 10
        '
        'InitialSaveRestart
        '
        Me.InitialSaveRestart.ActiveControl = Nothing
        Me.InitialSaveRestart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.InitialSaveRestart.Location = New System.Drawing.Point(406, 316)
        Me.InitialSaveRestart.Name = "InitialSaveRestart"
        Me.InitialSaveRestart.Size = New System.Drawing.Size(170, 50)
        Me.InitialSaveRestart.TabIndex = 12
        Me.InitialSaveRestart.Text = "Save && Restart"
        Me.InitialSaveRestart.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.InitialSaveRestart.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.InitialSaveRestart.UseSelectable = True
        '
        'ChooseExchangeDownloadFolder
        '
        Me.ChooseExchangeDownloadFolder.ActiveControl = Nothing
        Me.ChooseExchangeDownloadFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChooseExchangeDownloadFolder.Location = New System.Drawing.Point(466, 256)
        Me.ChooseExchangeDownloadFolder.Name = "ChooseExchangeDownloadFolder"
        Me.ChooseExchangeDownloadFolder.Size = New System.Drawing.Size(110, 23)
        Me.ChooseExchangeDownloadFolder.TabIndex = 11
        Me.ChooseExchangeDownloadFolder.Text = "..."
        Me.ChooseExchangeDownloadFolder.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.ChooseExchangeDownloadFolder.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ChooseExchangeDownloadFolder.UseSelectable = True
        '
        'ChooseExchangeConfigFolder
        '
        Me.ChooseExchangeConfigFolder.ActiveControl = Nothing
        Me.ChooseExchangeConfigFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChooseExchangeConfigFolder.Location = New System.Drawing.Point(466, 226)
        Me.ChooseExchangeConfigFolder.Name = "ChooseExchangeConfigFolder"
        Me.ChooseExchangeConfigFolder.Size = New System.Drawing.Size(110, 23)
        Me.ChooseExchangeConfigFolder.TabIndex = 9
        Me.ChooseExchangeConfigFolder.Text = "..."
        Me.ChooseExchangeConfigFolder.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.ChooseExchangeConfigFolder.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ChooseExchangeConfigFolder.UseSelectable = True
        '
        'ChooseAttachmentArchive
        '
        Me.ChooseAttachmentArchive.ActiveControl = Nothing
        Me.ChooseAttachmentArchive.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChooseAttachmentArchive.Location = New System.Drawing.Point(466, 166)
        Me.ChooseAttachmentArchive.Name = "ChooseAttachmentArchive"
        Me.ChooseAttachmentArchive.Size = New System.Drawing.Size(110, 23)
        Me.ChooseAttachmentArchive.TabIndex = 5
        Me.ChooseAttachmentArchive.Text = "..."
        Me.ChooseAttachmentArchive.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.ChooseAttachmentArchive.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ChooseAttachmentArchive.UseSelectable = True
        '
        'ChooseHostConfigPath
        '
        Me.ChooseHostConfigPath.ActiveControl = Nothing
        Me.ChooseHostConfigPath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChooseHostConfigPath.Location = New System.Drawing.Point(466, 135)
        Me.ChooseHostConfigPath.Name = "ChooseHostConfigPath"
        Me.ChooseHostConfigPath.Size = New System.Drawing.Size(110, 23)
        Me.ChooseHostConfigPath.TabIndex = 3
        Me.ChooseHostConfigPath.Text = "..."
        Me.ChooseHostConfigPath.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.ChooseHostConfigPath.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ChooseHostConfigPath.UseSelectable = True
        '
        'folderpicker
        '
        Me.folderpicker.ActiveControl = Nothing
        Me.folderpicker.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.folderpicker.Location = New System.Drawing.Point(466, 106)
        Me.folderpicker.Name = "folderpicker"
        Me.folderpicker.Size = New System.Drawing.Size(110, 23)
        Me.folderpicker.TabIndex = 1
        Me.folderpicker.Text = "..."
        Me.folderpicker.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.folderpicker.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.folderpicker.UseSelectable = True
        '
        'ChoosePOP3ConfigFolder
        '
        Me.ChoosePOP3ConfigFolder.ActiveControl = Nothing
        Me.ChoosePOP3ConfigFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChoosePOP3ConfigFolder.Location = New System.Drawing.Point(466, 196)
        Me.ChoosePOP3ConfigFolder.Name = "ChoosePOP3ConfigFolder"
        Me.ChoosePOP3ConfigFolder.Size = New System.Drawing.Size(110, 23)
        Me.ChoosePOP3ConfigFolder.TabIndex = 7
        Me.ChoosePOP3ConfigFolder.Text = "..."
        Me.ChoosePOP3ConfigFolder.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.ChoosePOP3ConfigFolder.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ChoosePOP3ConfigFolder.UseSelectable = True
        '
        'MetroLabel13
        '
        Me.MetroLabel13.AutoSize = True
        Me.MetroLabel13.Location = New System.Drawing.Point(17, 200)
        Me.MetroLabel13.Name = "MetroLabel13"
        Me.MetroLabel13.Size = New System.Drawing.Size(172, 19)
        Me.MetroLabel13.TabIndex = 8
        Me.MetroLabel13.Text = "POP3 Configuration Folder:"
        '
        'MetroLabel12
        '
        Me.MetroLabel12.AutoSize = True
        Me.MetroLabel12.Location = New System.Drawing.Point(17, 110)
        Me.MetroLabel12.Name = "MetroLabel12"
        Me.MetroLabel12.Size = New System.Drawing.Size(167, 19)
        Me.MetroLabel12.TabIndex = 7
        Me.MetroLabel12.Text = "Main Configuration Folder:"
        '
        'MetroLabel11
        '
        Me.MetroLabel11.AutoSize = True
        Me.MetroLabel11.Location = New System.Drawing.Point(17, 140)
        Me.MetroLabel11.Name = "MetroLabel11"
        Me.MetroLabel11.Size = New System.Drawing.Size(169, 19)
        Me.MetroLabel11.TabIndex = 6
        Me.MetroLabel11.Text = "Hosts Configuration Folder:"
        '
        'MetroLabel10
        '
        Me.MetroLabel10.AutoSize = True
        Me.MetroLabel10.Location = New System.Drawing.Point(17, 260)
        Me.MetroLabel10.Name = "MetroLabel10"
        Me.MetroLabel10.Size = New System.Drawing.Size(147, 19)
        Me.MetroLabel10.TabIndex = 5
        Me.MetroLabel10.Text = "Exchange Temp Folder:"
        '
        'MetroLabel9
        '
        Me.MetroLabel9.AutoSize = True
        Me.MetroLabel9.Location = New System.Drawing.Point(17, 230)
        Me.MetroLabel9.Name = "MetroLabel9"
        Me.MetroLabel9.Size = New System.Drawing.Size(193, 19)
        Me.MetroLabel9.TabIndex = 4
        Me.MetroLabel9.Text = "Exchange Configuration Folder:"
        '
        'HtmlPanel1
        '
        Me.HtmlPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HtmlPanel1.AutoScroll = True
        Me.HtmlPanel1.AutoScrollMinSize = New System.Drawing.Size(598, 18)
        Me.HtmlPanel1.BackColor = System.Drawing.SystemColors.Window
        Me.HtmlPanel1.Location = New System.Drawing.Point(0, 28)
        Me.HtmlPanel1.Name = "HtmlPanel1"
        Me.HtmlPanel1.Size = New System.Drawing.Size(598, 71)
        Me.HtmlPanel1.TabIndex = 2
        Me.HtmlPanel1.Text = "HtmlPanel1"
        Me.HtmlPanel1.Visible = False
        '
        'MetroLabel8
        '
        Me.MetroLabel8.AutoSize = True
        Me.MetroLabel8.Location = New System.Drawing.Point(17, 170)
        Me.MetroLabel8.Name = "MetroLabel8"
        Me.MetroLabel8.Size = New System.Drawing.Size(84, 19)
        Me.MetroLabel8.TabIndex = 3
        Me.MetroLabel8.Text = "Mail Archive:"
        '
        'Tab_settings
        '
        Me.Tab_settings.Controls.Add(Me.SettingsWebLink)
        Me.Tab_settings.Controls.Add(Me.MetroLabel5)
        Me.Tab_settings.Controls.Add(Me.MetroLabel7)
        Me.Tab_settings.Controls.Add(Me.SettingsSaveRestart)
        Me.Tab_settings.Controls.Add(Me.MetroLabel6)
        Me.Tab_settings.Controls.Add(Me.MetroLabel1)
        Me.Tab_settings.Controls.Add(Me.MetroLabel4)
        Me.Tab_settings.Controls.Add(Me.RelayHost)
        Me.Tab_settings.Controls.Add(Me.RelayPort)
        Me.Tab_settings.Controls.Add(Me.MetroLabel3)
        Me.Tab_settings.Controls.Add(Me.RelayHostForceSSL)
        Me.Tab_settings.Controls.Add(Me.MetroLabel2)
        Me.Tab_settings.Controls.Add(Me.WebPort)
        Me.Tab_settings.Controls.Add(Me.WebServerLocalHostOnly)
        Me.Tab_settings.Controls.Add(Me.ProxyListenPort)
        Me.Tab_settings.Controls.Add(Me.ProxyListenLocalHostOnly)
        Me.Tab_settings.HorizontalScrollbarBarColor = True
        Me.Tab_settings.HorizontalScrollbarHighlightOnWheel = False
        Me.Tab_settings.HorizontalScrollbarSize = 10
        Me.Tab_settings.Location = New System.Drawing.Point(4, 38)
        Me.Tab_settings.Name = "Tab_settings"
        Me.Tab_settings.Size = New System.Drawing.Size(594, 380)
        Me.Tab_settings.TabIndex = 0
        Me.Tab_settings.Text = "Basic Settings"
        Me.Tab_settings.VerticalScrollbarBarColor = True
        Me.Tab_settings.VerticalScrollbarHighlightOnWheel = False
        Me.Tab_settings.VerticalScrollbarSize = 10
        '
        'MetroLabel7
        '
        Me.MetroLabel7.AutoSize = True
        Me.MetroLabel7.Location = New System.Drawing.Point(17, 256)
        Me.MetroLabel7.Name = "MetroLabel7"
        Me.MetroLabel7.Size = New System.Drawing.Size(54, 19)
        Me.MetroLabel7.TabIndex = 14
        Me.MetroLabel7.Text = "Use SSL"
        '
        'SettingsSaveRestart
        '
        Me.SettingsSaveRestart.ActiveControl = Nothing
        Me.SettingsSaveRestart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SettingsSaveRestart.Location = New System.Drawing.Point(406, 316)
        Me.SettingsSaveRestart.Name = "SettingsSaveRestart"
        Me.SettingsSaveRestart.Size = New System.Drawing.Size(170, 50)
        Me.SettingsSaveRestart.TabIndex = 8
        Me.SettingsSaveRestart.Text = "Save && Restart"
        Me.SettingsSaveRestart.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.SettingsSaveRestart.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.SettingsSaveRestart.UseSelectable = True
        '
        'MetroLabel6
        '
        Me.MetroLabel6.AutoSize = True
        Me.MetroLabel6.Location = New System.Drawing.Point(17, 221)
        Me.MetroLabel6.Name = "MetroLabel6"
        Me.MetroLabel6.Size = New System.Drawing.Size(122, 19)
        Me.MetroLabel6.TabIndex = 12
        Me.MetroLabel6.Text = "Port of default host"
        '
        'MetroLabel1
        '
        Me.MetroLabel1.AutoSize = True
        Me.MetroLabel1.Location = New System.Drawing.Point(17, 21)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(221, 19)
        Me.MetroLabel1.TabIndex = 2
        Me.MetroLabel1.Text = "Web Server listens on Localhost only"
        '
        'MetroLabel4
        '
        Me.MetroLabel4.AutoSize = True
        Me.MetroLabel4.Location = New System.Drawing.Point(17, 138)
        Me.MetroLabel4.Name = "MetroLabel4"
        Me.MetroLabel4.Size = New System.Drawing.Size(108, 19)
        Me.MetroLabel4.TabIndex = 8
        Me.MetroLabel4.Text = "SMTP Listen Port"
        '
        'RelayPort
        '
        Me.RelayPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RelayPort.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.RelayPort.Lines = New String() {"25"}
        Me.RelayPort.Location = New System.Drawing.Point(496, 217)
        Me.RelayPort.MaxLength = 32767
        Me.RelayPort.Name = "RelayPort"
        Me.RelayPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.RelayPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.RelayPort.SelectedText = ""
        Me.RelayPort.Size = New System.Drawing.Size(80, 23)
        Me.RelayPort.TabIndex = 6
        Me.RelayPort.Text = "25"
        Me.RelayPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.RelayPort.UseSelectable = True
        '
        'MetroLabel3
        '
        Me.MetroLabel3.AutoSize = True
        Me.MetroLabel3.Location = New System.Drawing.Point(17, 54)
        Me.MetroLabel3.Name = "MetroLabel3"
        Me.MetroLabel3.Size = New System.Drawing.Size(107, 19)
        Me.MetroLabel3.TabIndex = 6
        Me.MetroLabel3.Text = "Web Server Port"
        '
        'RelayHostForceSSL
        '
        Me.RelayHostForceSSL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RelayHostForceSSL.AutoSize = True
        Me.RelayHostForceSSL.FontSize = MetroFramework.MetroLinkSize.Medium
        Me.RelayHostForceSSL.Location = New System.Drawing.Point(496, 256)
        Me.RelayHostForceSSL.Name = "RelayHostForceSSL"
        Me.RelayHostForceSSL.Size = New System.Drawing.Size(80, 17)
        Me.RelayHostForceSSL.TabIndex = 7
        Me.RelayHostForceSSL.Text = "Off"
        Me.RelayHostForceSSL.UseMnemonic = False
        Me.RelayHostForceSSL.UseSelectable = True
        '
        'MetroLabel2
        '
        Me.MetroLabel2.AutoSize = True
        Me.MetroLabel2.Location = New System.Drawing.Point(17, 104)
        Me.MetroLabel2.Name = "MetroLabel2"
        Me.MetroLabel2.Size = New System.Drawing.Size(220, 19)
        Me.MetroLabel2.TabIndex = 4
        Me.MetroLabel2.Text = "SMTP Proxy listens on Locahost only"
        '
        'WebPort
        '
        Me.WebPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebPort.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.WebPort.Lines = New String() {"8081"}
        Me.WebPort.Location = New System.Drawing.Point(496, 50)
        Me.WebPort.MaxLength = 32767
        Me.WebPort.Name = "WebPort"
        Me.WebPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.WebPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WebPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.WebPort.SelectedText = ""
        Me.WebPort.Size = New System.Drawing.Size(80, 23)
        Me.WebPort.TabIndex = 2
        Me.WebPort.Text = "8081"
        Me.WebPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.WebPort.UseSelectable = True
        '
        'WebServerLocalHostOnly
        '
        Me.WebServerLocalHostOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.WebServerLocalHostOnly.AutoSize = True
        Me.WebServerLocalHostOnly.FontSize = MetroFramework.MetroLinkSize.Medium
        Me.WebServerLocalHostOnly.Location = New System.Drawing.Point(496, 23)
        Me.WebServerLocalHostOnly.Name = "WebServerLocalHostOnly"
        Me.WebServerLocalHostOnly.Size = New System.Drawing.Size(80, 17)
        Me.WebServerLocalHostOnly.TabIndex = 1
        Me.WebServerLocalHostOnly.Text = "Off"
        Me.WebServerLocalHostOnly.UseMnemonic = False
        Me.WebServerLocalHostOnly.UseSelectable = True
        '
        'ProxyListenPort
        '
        Me.ProxyListenPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProxyListenPort.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.ProxyListenPort.Lines = New String() {"25"}
        Me.ProxyListenPort.Location = New System.Drawing.Point(496, 134)
        Me.ProxyListenPort.MaxLength = 32767
        Me.ProxyListenPort.Name = "ProxyListenPort"
        Me.ProxyListenPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.ProxyListenPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.ProxyListenPort.SelectedText = ""
        Me.ProxyListenPort.Size = New System.Drawing.Size(80, 23)
        Me.ProxyListenPort.TabIndex = 4
        Me.ProxyListenPort.Text = "25"
        Me.ProxyListenPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ProxyListenPort.UseSelectable = True
        '
        'ProxyListenLocalHostOnly
        '
        Me.ProxyListenLocalHostOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProxyListenLocalHostOnly.AutoSize = True
        Me.ProxyListenLocalHostOnly.FontSize = MetroFramework.MetroLinkSize.Medium
        Me.ProxyListenLocalHostOnly.Location = New System.Drawing.Point(496, 104)
        Me.ProxyListenLocalHostOnly.Name = "ProxyListenLocalHostOnly"
        Me.ProxyListenLocalHostOnly.Size = New System.Drawing.Size(80, 17)
        Me.ProxyListenLocalHostOnly.TabIndex = 3
        Me.ProxyListenLocalHostOnly.Text = "Off"
        Me.ProxyListenLocalHostOnly.UseMnemonic = False
        Me.ProxyListenLocalHostOnly.UseSelectable = True
        '
        'ConfigTab
        '
        Me.ConfigTab.Controls.Add(Me.ConfigWebLink)
        Me.ConfigTab.Controls.Add(Me.IPWL)
        Me.ConfigTab.Controls.Add(Me.IPBL)
        Me.ConfigTab.Controls.Add(Me.DomainBL)
        Me.ConfigTab.Controls.Add(Me.LocalDomains)
        Me.ConfigTab.Controls.Add(Me.DomainWL)
        Me.ConfigTab.Controls.Add(Me.LocalIPs)
        Me.ConfigTab.Controls.Add(Me.Endpoints)
        Me.ConfigTab.Controls.Add(Me.AutoBL)
        Me.ConfigTab.Controls.Add(Me.ConfigSaveRestart)
        Me.ConfigTab.HorizontalScrollbarBarColor = True
        Me.ConfigTab.HorizontalScrollbarHighlightOnWheel = False
        Me.ConfigTab.HorizontalScrollbarSize = 10
        Me.ConfigTab.Location = New System.Drawing.Point(4, 38)
        Me.ConfigTab.Name = "ConfigTab"
        Me.ConfigTab.Size = New System.Drawing.Size(594, 380)
        Me.ConfigTab.TabIndex = 2
        Me.ConfigTab.Text = "Configuration"
        Me.ConfigTab.VerticalScrollbarBarColor = True
        Me.ConfigTab.VerticalScrollbarHighlightOnWheel = False
        Me.ConfigTab.VerticalScrollbarSize = 10
        '
        'IPWL
        '
        Me.IPWL.ActiveControl = Nothing
        Me.IPWL.Location = New System.Drawing.Point(15, 166)
        Me.IPWL.Name = "IPWL"
        Me.IPWL.Size = New System.Drawing.Size(144, 53)
        Me.IPWL.TabIndex = 6
        Me.IPWL.Text = "IP Whitelist"
        Me.IPWL.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.IPWL.UseSelectable = True
        '
        'IPBL
        '
        Me.IPBL.ActiveControl = Nothing
        Me.IPBL.Location = New System.Drawing.Point(174, 166)
        Me.IPBL.Name = "IPBL"
        Me.IPBL.Size = New System.Drawing.Size(144, 53)
        Me.IPBL.TabIndex = 7
        Me.IPBL.Text = "IP Blacklist"
        Me.IPBL.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.IPBL.UseSelectable = True
        '
        'DomainBL
        '
        Me.DomainBL.ActiveControl = Nothing
        Me.DomainBL.Location = New System.Drawing.Point(174, 98)
        Me.DomainBL.Name = "DomainBL"
        Me.DomainBL.Size = New System.Drawing.Size(144, 51)
        Me.DomainBL.TabIndex = 5
        Me.DomainBL.Text = "Domain Blacklist"
        Me.DomainBL.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.DomainBL.UseSelectable = True
        '
        'LocalDomains
        '
        Me.LocalDomains.ActiveControl = Nothing
        Me.LocalDomains.Location = New System.Drawing.Point(15, 26)
        Me.LocalDomains.Name = "LocalDomains"
        Me.LocalDomains.Size = New System.Drawing.Size(144, 54)
        Me.LocalDomains.TabIndex = 1
        Me.LocalDomains.Text = "Local Domains"
        Me.LocalDomains.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.LocalDomains.UseSelectable = True
        '
        'DomainWL
        '
        Me.DomainWL.ActiveControl = Nothing
        Me.DomainWL.Location = New System.Drawing.Point(15, 98)
        Me.DomainWL.Name = "DomainWL"
        Me.DomainWL.Size = New System.Drawing.Size(144, 51)
        Me.DomainWL.TabIndex = 4
        Me.DomainWL.Text = "Domain Whitelist"
        Me.DomainWL.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.DomainWL.UseSelectable = True
        '
        'LocalIPs
        '
        Me.LocalIPs.ActiveControl = Nothing
        Me.LocalIPs.Location = New System.Drawing.Point(174, 26)
        Me.LocalIPs.Name = "LocalIPs"
        Me.LocalIPs.Size = New System.Drawing.Size(144, 54)
        Me.LocalIPs.TabIndex = 2
        Me.LocalIPs.Text = "Local IPs"
        Me.LocalIPs.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.LocalIPs.UseSelectable = True
        '
        'AutoBL
        '
        Me.AutoBL.ActiveControl = Nothing
        Me.AutoBL.Location = New System.Drawing.Point(335, 167)
        Me.AutoBL.Name = "AutoBL"
        Me.AutoBL.Size = New System.Drawing.Size(144, 52)
        Me.AutoBL.TabIndex = 8
        Me.AutoBL.Text = "Autoblacklist Mails"
        Me.AutoBL.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.AutoBL.UseSelectable = True
        '
        'ConfigSaveRestart
        '
        Me.ConfigSaveRestart.ActiveControl = Nothing
        Me.ConfigSaveRestart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConfigSaveRestart.Location = New System.Drawing.Point(406, 316)
        Me.ConfigSaveRestart.Name = "ConfigSaveRestart"
        Me.ConfigSaveRestart.Size = New System.Drawing.Size(170, 50)
        Me.ConfigSaveRestart.TabIndex = 9
        Me.ConfigSaveRestart.Text = "Save && Restart"
        Me.ConfigSaveRestart.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.ConfigSaveRestart.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ConfigSaveRestart.UseSelectable = True
        '
        'tab_server
        '
        Me.tab_server.Controls.Add(Me.ServerWebLink)
        Me.tab_server.Controls.Add(Me.LibraryIDs)
        Me.tab_server.Controls.Add(Me.ServerSaveRestart)
        Me.tab_server.Controls.Add(Me.ServerByUser)
        Me.tab_server.Controls.Add(Me.UDMappings)
        Me.tab_server.Controls.Add(Me.ServerByDomain)
        Me.tab_server.HorizontalScrollbarBarColor = True
        Me.tab_server.HorizontalScrollbarHighlightOnWheel = False
        Me.tab_server.HorizontalScrollbarSize = 10
        Me.tab_server.Location = New System.Drawing.Point(4, 38)
        Me.tab_server.Name = "tab_server"
        Me.tab_server.Size = New System.Drawing.Size(594, 380)
        Me.tab_server.TabIndex = 3
        Me.tab_server.Text = "Server Settings"
        Me.tab_server.VerticalScrollbarBarColor = True
        Me.tab_server.VerticalScrollbarHighlightOnWheel = False
        Me.tab_server.VerticalScrollbarSize = 10
        '
        'LibraryIDs
        '
        Me.LibraryIDs.ActiveControl = Nothing
        Me.LibraryIDs.Location = New System.Drawing.Point(15, 97)
        Me.LibraryIDs.Name = "LibraryIDs"
        Me.LibraryIDs.Size = New System.Drawing.Size(144, 54)
        Me.LibraryIDs.TabIndex = 5
        Me.LibraryIDs.Text = "Library IDs"
        Me.LibraryIDs.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.LibraryIDs.UseSelectable = True
        '
        'ServerSaveRestart
        '
        Me.ServerSaveRestart.ActiveControl = Nothing
        Me.ServerSaveRestart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ServerSaveRestart.Location = New System.Drawing.Point(406, 316)
        Me.ServerSaveRestart.Name = "ServerSaveRestart"
        Me.ServerSaveRestart.Size = New System.Drawing.Size(170, 50)
        Me.ServerSaveRestart.TabIndex = 4
        Me.ServerSaveRestart.Text = "Save && Restart"
        Me.ServerSaveRestart.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.ServerSaveRestart.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ServerSaveRestart.UseSelectable = True
        '
        'ServerByUser
        '
        Me.ServerByUser.ActiveControl = Nothing
        Me.ServerByUser.Location = New System.Drawing.Point(179, 26)
        Me.ServerByUser.Name = "ServerByUser"
        Me.ServerByUser.Size = New System.Drawing.Size(144, 54)
        Me.ServerByUser.TabIndex = 2
        Me.ServerByUser.Text = "Server by User"
        Me.ServerByUser.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ServerByUser.UseSelectable = True
        '
        'UDMappings
        '
        Me.UDMappings.ActiveControl = Nothing
        Me.UDMappings.Location = New System.Drawing.Point(15, 176)
        Me.UDMappings.Name = "UDMappings"
        Me.UDMappings.Size = New System.Drawing.Size(144, 54)
        Me.UDMappings.TabIndex = 3
        Me.UDMappings.Text = "User and Domain Mappings"
        Me.UDMappings.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.UDMappings.UseSelectable = True
        '
        'ServerByDomain
        '
        Me.ServerByDomain.ActiveControl = Nothing
        Me.ServerByDomain.Location = New System.Drawing.Point(15, 26)
        Me.ServerByDomain.Name = "ServerByDomain"
        Me.ServerByDomain.Size = New System.Drawing.Size(144, 54)
        Me.ServerByDomain.TabIndex = 1
        Me.ServerByDomain.Text = "Server by Domain"
        Me.ServerByDomain.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ServerByDomain.UseSelectable = True
        '
        'Connectors
        '
        Me.Connectors.Controls.Add(Me.ConnectorsWebLink)
        Me.Connectors.Controls.Add(Me.ExchangeConfig)
        Me.Connectors.Controls.Add(Me.POP3Config)
        Me.Connectors.Controls.Add(Me.pop3label)
        Me.Connectors.Controls.Add(Me.ConnectorsSaveRestart)
        Me.Connectors.Controls.Add(Me.ExchangeLabel)
        Me.Connectors.Controls.Add(Me.ExchangeToggle)
        Me.Connectors.Controls.Add(Me.POP3Toggle)
        Me.Connectors.HorizontalScrollbarBarColor = True
        Me.Connectors.HorizontalScrollbarHighlightOnWheel = False
        Me.Connectors.HorizontalScrollbarSize = 10
        Me.Connectors.Location = New System.Drawing.Point(4, 38)
        Me.Connectors.Name = "Connectors"
        Me.Connectors.Size = New System.Drawing.Size(594, 380)
        Me.Connectors.TabIndex = 4
        Me.Connectors.Text = "Connectors"
        Me.Connectors.VerticalScrollbarBarColor = True
        Me.Connectors.VerticalScrollbarHighlightOnWheel = False
        Me.Connectors.VerticalScrollbarSize = 10
        '
        'ExchangeConfig
        '
        Me.ExchangeConfig.ActiveControl = Nothing
        Me.ExchangeConfig.Location = New System.Drawing.Point(185, 108)
        Me.ExchangeConfig.Name = "ExchangeConfig"
        Me.ExchangeConfig.Size = New System.Drawing.Size(144, 54)
        Me.ExchangeConfig.TabIndex = 3
        Me.ExchangeConfig.Text = "Configure Exchange Connector"
        Me.ExchangeConfig.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ExchangeConfig.UseSelectable = True
        '
        'POP3Config
        '
        Me.POP3Config.ActiveControl = Nothing
        Me.POP3Config.Location = New System.Drawing.Point(17, 108)
        Me.POP3Config.Name = "POP3Config"
        Me.POP3Config.Size = New System.Drawing.Size(144, 54)
        Me.POP3Config.TabIndex = 2
        Me.POP3Config.Text = "Configure POP3 Connector"
        Me.POP3Config.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.POP3Config.UseSelectable = True
        '
        'pop3label
        '
        Me.pop3label.AutoSize = True
        Me.pop3label.Location = New System.Drawing.Point(17, 21)
        Me.pop3label.Name = "pop3label"
        Me.pop3label.Size = New System.Drawing.Size(111, 19)
        Me.pop3label.TabIndex = 21
        Me.pop3label.Text = "POP3 Connector:"
        '
        'ConnectorsSaveRestart
        '
        Me.ConnectorsSaveRestart.ActiveControl = Nothing
        Me.ConnectorsSaveRestart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ConnectorsSaveRestart.Location = New System.Drawing.Point(406, 316)
        Me.ConnectorsSaveRestart.Name = "ConnectorsSaveRestart"
        Me.ConnectorsSaveRestart.Size = New System.Drawing.Size(170, 50)
        Me.ConnectorsSaveRestart.TabIndex = 4
        Me.ConnectorsSaveRestart.Text = "Save && Restart"
        Me.ConnectorsSaveRestart.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.ConnectorsSaveRestart.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ConnectorsSaveRestart.UseSelectable = True
        '
        'ExchangeLabel
        '
        Me.ExchangeLabel.AutoSize = True
        Me.ExchangeLabel.Location = New System.Drawing.Point(17, 54)
        Me.ExchangeLabel.Name = "ExchangeLabel"
        Me.ExchangeLabel.Size = New System.Drawing.Size(132, 19)
        Me.ExchangeLabel.TabIndex = 20
        Me.ExchangeLabel.Text = "Exchange Connector:"
        '
        'ExchangeToggle
        '
        Me.ExchangeToggle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExchangeToggle.AutoSize = True
        Me.ExchangeToggle.FontSize = MetroFramework.MetroLinkSize.Medium
        Me.ExchangeToggle.Location = New System.Drawing.Point(490, 56)
        Me.ExchangeToggle.Name = "ExchangeToggle"
        Me.ExchangeToggle.Size = New System.Drawing.Size(80, 17)
        Me.ExchangeToggle.TabIndex = 1
        Me.ExchangeToggle.Text = "Off"
        Me.ExchangeToggle.UseMnemonic = False
        Me.ExchangeToggle.UseSelectable = True
        '
        'POP3Toggle
        '
        Me.POP3Toggle.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.POP3Toggle.AutoSize = True
        Me.POP3Toggle.FontSize = MetroFramework.MetroLinkSize.Medium
        Me.POP3Toggle.Location = New System.Drawing.Point(490, 21)
        Me.POP3Toggle.Name = "POP3Toggle"
        Me.POP3Toggle.Size = New System.Drawing.Size(80, 17)
        Me.POP3Toggle.TabIndex = 0
        Me.POP3Toggle.Text = "Off"
        Me.POP3Toggle.UseMnemonic = False
        Me.POP3Toggle.UseSelectable = True
        '
        'ssltab
        '
        Me.ssltab.Controls.Add(Me.otherSSL)
        Me.ssltab.Controls.Add(Me.ChooseWebCert)
        Me.ssltab.Controls.Add(Me.ChooseSMTPCert)
        Me.ssltab.Controls.Add(Me.MetroLabel19)
        Me.ssltab.Controls.Add(Me.MetroLabel18)
        Me.ssltab.Controls.Add(Me.SMTPCert)
        Me.ssltab.Controls.Add(Me.SSLCertificate)
        Me.ssltab.Controls.Add(Me.MetroLabel14)
        Me.ssltab.Controls.Add(Me.MetroLabel15)
        Me.ssltab.Controls.Add(Me.MetroLabel16)
        Me.ssltab.Controls.Add(Me.MetroLabel17)
        Me.ssltab.Controls.Add(Me.sSMTPPort)
        Me.ssltab.Controls.Add(Me.EnableSMTP_SSL)
        Me.ssltab.Controls.Add(Me.SSLPort)
        Me.ssltab.Controls.Add(Me.EnableSSL)
        Me.ssltab.HorizontalScrollbarBarColor = True
        Me.ssltab.HorizontalScrollbarHighlightOnWheel = False
        Me.ssltab.HorizontalScrollbarSize = 10
        Me.ssltab.Location = New System.Drawing.Point(4, 38)
        Me.ssltab.Name = "ssltab"
        Me.ssltab.Size = New System.Drawing.Size(594, 380)
        Me.ssltab.TabIndex = 6
        Me.ssltab.Text = "Secure Sockets Layer"
        Me.ssltab.VerticalScrollbarBarColor = True
        Me.ssltab.VerticalScrollbarHighlightOnWheel = False
        Me.ssltab.VerticalScrollbarSize = 10
        '
        'otherSSL
        '
        Me.otherSSL.ActiveControl = Nothing
        Me.otherSSL.Location = New System.Drawing.Point(17, 297)
        Me.otherSSL.Name = "otherSSL"
        Me.otherSSL.Size = New System.Drawing.Size(144, 54)
        Me.otherSSL.TabIndex = 23
        Me.otherSSL.Text = "Configure other ports"
        Me.otherSSL.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.otherSSL.UseSelectable = True
        '
        'ChooseWebCert
        '
        Me.ChooseWebCert.ActiveControl = Nothing
        Me.ChooseWebCert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChooseWebCert.Location = New System.Drawing.Point(462, 297)
        Me.ChooseWebCert.Name = "ChooseWebCert"
        Me.ChooseWebCert.Size = New System.Drawing.Size(110, 23)
        Me.ChooseWebCert.TabIndex = 22
        Me.ChooseWebCert.Text = "..."
        Me.ChooseWebCert.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ChooseWebCert.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.ChooseWebCert.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ChooseWebCert.UseSelectable = True
        '
        'ChooseSMTPCert
        '
        Me.ChooseSMTPCert.ActiveControl = Nothing
        Me.ChooseSMTPCert.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChooseSMTPCert.Location = New System.Drawing.Point(462, 115)
        Me.ChooseSMTPCert.Name = "ChooseSMTPCert"
        Me.ChooseSMTPCert.Size = New System.Drawing.Size(110, 23)
        Me.ChooseSMTPCert.TabIndex = 21
        Me.ChooseSMTPCert.Text = "..."
        Me.ChooseSMTPCert.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.ChooseSMTPCert.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.ChooseSMTPCert.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.ChooseSMTPCert.UseSelectable = True
        '
        'MetroLabel14
        '
        Me.MetroLabel14.AutoSize = True
        Me.MetroLabel14.Location = New System.Drawing.Point(17, 21)
        Me.MetroLabel14.Name = "MetroLabel14"
        Me.MetroLabel14.Size = New System.Drawing.Size(131, 19)
        Me.MetroLabel14.TabIndex = 11
        Me.MetroLabel14.Text = "Enable SSL for SMTP"
        '
        'MetroLabel15
        '
        Me.MetroLabel15.AutoSize = True
        Me.MetroLabel15.Location = New System.Drawing.Point(13, 214)
        Me.MetroLabel15.Name = "MetroLabel15"
        Me.MetroLabel15.Size = New System.Drawing.Size(112, 19)
        Me.MetroLabel15.TabIndex = 16
        Me.MetroLabel15.Text = "HTTPS Listen Port"
        '
        'MetroLabel16
        '
        Me.MetroLabel16.AutoSize = True
        Me.MetroLabel16.Location = New System.Drawing.Point(17, 54)
        Me.MetroLabel16.Name = "MetroLabel16"
        Me.MetroLabel16.Size = New System.Drawing.Size(115, 19)
        Me.MetroLabel16.TabIndex = 15
        Me.MetroLabel16.Text = "Secure SMTP Port"
        '
        'MetroLabel17
        '
        Me.MetroLabel17.AutoSize = True
        Me.MetroLabel17.Location = New System.Drawing.Point(13, 175)
        Me.MetroLabel17.Name = "MetroLabel17"
        Me.MetroLabel17.Size = New System.Drawing.Size(125, 19)
        Me.MetroLabel17.TabIndex = 14
        Me.MetroLabel17.Text = "Enable SSL for Web"
        '
        'sSMTPPort
        '
        Me.sSMTPPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sSMTPPort.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.sSMTPPort.Lines = New String() {"465"}
        Me.sSMTPPort.Location = New System.Drawing.Point(496, 50)
        Me.sSMTPPort.MaxLength = 32767
        Me.sSMTPPort.Name = "sSMTPPort"
        Me.sSMTPPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.sSMTPPort.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sSMTPPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.sSMTPPort.SelectedText = ""
        Me.sSMTPPort.Size = New System.Drawing.Size(80, 23)
        Me.sSMTPPort.TabIndex = 10
        Me.sSMTPPort.Text = "465"
        Me.sSMTPPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.sSMTPPort.UseSelectable = True
        '
        'EnableSMTP_SSL
        '
        Me.EnableSMTP_SSL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnableSMTP_SSL.AutoSize = True
        Me.EnableSMTP_SSL.FontSize = MetroFramework.MetroLinkSize.Medium
        Me.EnableSMTP_SSL.Location = New System.Drawing.Point(496, 23)
        Me.EnableSMTP_SSL.Name = "EnableSMTP_SSL"
        Me.EnableSMTP_SSL.Size = New System.Drawing.Size(80, 17)
        Me.EnableSMTP_SSL.TabIndex = 9
        Me.EnableSMTP_SSL.Text = "Off"
        Me.EnableSMTP_SSL.UseMnemonic = False
        Me.EnableSMTP_SSL.UseSelectable = True
        '
        'SSLPort
        '
        Me.SSLPort.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SSLPort.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.SSLPort.Lines = New String() {"443"}
        Me.SSLPort.Location = New System.Drawing.Point(496, 210)
        Me.SSLPort.MaxLength = 32767
        Me.SSLPort.Name = "SSLPort"
        Me.SSLPort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.SSLPort.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.SSLPort.SelectedText = ""
        Me.SSLPort.Size = New System.Drawing.Size(80, 23)
        Me.SSLPort.TabIndex = 13
        Me.SSLPort.Text = "443"
        Me.SSLPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.SSLPort.UseSelectable = True
        '
        'EnableSSL
        '
        Me.EnableSSL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EnableSSL.AutoSize = True
        Me.EnableSSL.FontSize = MetroFramework.MetroLinkSize.Medium
        Me.EnableSSL.Location = New System.Drawing.Point(492, 177)
        Me.EnableSSL.Name = "EnableSSL"
        Me.EnableSSL.Size = New System.Drawing.Size(80, 17)
        Me.EnableSSL.TabIndex = 12
        Me.EnableSSL.Text = "Off"
        Me.EnableSSL.UseMnemonic = False
        Me.EnableSSL.UseSelectable = True
        '
        'lictab
        '
        Me.lictab.Controls.Add(Me.LicenseLabel)
        Me.lictab.Controls.Add(Me.LicenseWebLink)
        Me.lictab.Controls.Add(Me.lictext)
        Me.lictab.Controls.Add(Me.liclabel)
        Me.lictab.Controls.Add(Me.LicenseSaveRestart)
        Me.lictab.HorizontalScrollbarBarColor = True
        Me.lictab.HorizontalScrollbarHighlightOnWheel = False
        Me.lictab.HorizontalScrollbarSize = 10
        Me.lictab.Location = New System.Drawing.Point(4, 38)
        Me.lictab.Name = "lictab"
        Me.lictab.Size = New System.Drawing.Size(594, 380)
        Me.lictab.TabIndex = 1
        Me.lictab.Text = "Licensing"
        Me.lictab.VerticalScrollbarBarColor = True
        Me.lictab.VerticalScrollbarHighlightOnWheel = False
        Me.lictab.VerticalScrollbarSize = 10
        '
        'LicenseLabel
        '
        Me.LicenseLabel.AutoSize = True
        Me.LicenseLabel.Location = New System.Drawing.Point(23, 116)
        Me.LicenseLabel.Name = "LicenseLabel"
        Me.LicenseLabel.Size = New System.Drawing.Size(117, 19)
        Me.LicenseLabel.TabIndex = 23
        Me.LicenseLabel.Text = "Current Licenses: 0"
        '
        'lictext
        '
        Me.lictext.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lictext.FontSize = MetroFramework.MetroTextBoxSize.Medium
        Me.lictext.Lines = New String(-1) {}
        Me.lictext.Location = New System.Drawing.Point(23, 52)
        Me.lictext.MaxLength = 32767
        Me.lictext.Name = "lictext"
        Me.lictext.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.lictext.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.lictext.SelectedText = ""
        Me.lictext.Size = New System.Drawing.Size(553, 29)
        Me.lictext.TabIndex = 21
        Me.lictext.UseSelectable = True
        '
        'liclabel
        '
        Me.liclabel.AutoSize = True
        Me.liclabel.Location = New System.Drawing.Point(23, 17)
        Me.liclabel.Name = "liclabel"
        Me.liclabel.Size = New System.Drawing.Size(260, 19)
        Me.liclabel.TabIndex = 20
        Me.liclabel.Text = "Please copy && paste your licensekey below:"
        '
        'LicenseSaveRestart
        '
        Me.LicenseSaveRestart.ActiveControl = Nothing
        Me.LicenseSaveRestart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LicenseSaveRestart.Location = New System.Drawing.Point(406, 316)
        Me.LicenseSaveRestart.Name = "LicenseSaveRestart"
        Me.LicenseSaveRestart.Size = New System.Drawing.Size(170, 50)
        Me.LicenseSaveRestart.TabIndex = 19
        Me.LicenseSaveRestart.Text = "Save && Restart"
        Me.LicenseSaveRestart.TileTextFontSize = MetroFramework.MetroTileTextSize.Tall
        Me.LicenseSaveRestart.TileTextFontWeight = MetroFramework.MetroTileTextWeight.Bold
        Me.LicenseSaveRestart.UseSelectable = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.BackLocation = MetroFramework.Forms.BackLocation.TopRight
        Me.ClientSize = New System.Drawing.Size(642, 502)
        Me.Controls.Add(Me.Settings)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Resizable = False
        Me.ShadowType = MetroFramework.Forms.MetroFormShadowType.DropShadow
        Me.TopMost = True
        Me.Settings.ResumeLayout(False)
        Me.InitialSettings.ResumeLayout(False)
        Me.InitialSettings.PerformLayout()
        Me.Tab_settings.ResumeLayout(False)
        Me.Tab_settings.PerformLayout()
        Me.ConfigTab.ResumeLayout(False)
        Me.tab_server.ResumeLayout(False)
        Me.Connectors.ResumeLayout(False)
        Me.Connectors.PerformLayout()
        Me.ssltab.ResumeLayout(False)
        Me.ssltab.PerformLayout()
        Me.lictab.ResumeLayout(False)
        Me.lictab.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
