Imports MetroFramework.Forms
Partial Public Class Form1
    Inherits MetroForm
    Dim LK As New LicKey("PhiNieJoe")
    ''' <summary>
    ''' Handlers that write to the registry skip their write while this is True. They set it
    ''' themselves when the form's caption is blank. Nothing in these handlers sets it back to
    ''' False, so once set, those writes stop.
    ''' </summary>
    Dim _FormStarting As Boolean = False
    Dim _RestartServiceLock As Boolean = False
    Dim _SaveSettingsLock As Boolean = False
    ''' <summary>
    ''' While True, the TextChanged and CheckStateChanged handlers skip their registry writes, so
    ''' control values filled in during a load are not written straight back.
    ''' </summary>
    Dim _LoadSettingsLock As Boolean = False
    Dim _SaveAndRestartServiceLock As Boolean = False
    ''' <summary>
    ''' Re-entry flag for the port TextChanged handlers. SSLPort and sSMTPPort both use it, so while
    ''' one is writing, the other's write is skipped.
    ''' </summary>
    Dim _RelayPortLock As Boolean = False
    Dim _ProxyListenPortLock As Boolean = False
    Dim _WebPortLock As Boolean = False
    ''' <summary>
    ''' Re-entry flag shared by RelayHost_TextChanged and SSLCertificate_TextChanged.
    ''' </summary>
    Dim _RelayHostLock As Boolean = False
    Dim _FirstLabelDistances As Integer = 0
    ''' <summary>
    ''' Shows the ServiceRestart control inside a modal MetroTaskWindow. ServiceWindowStarted stops
    ''' a second call from opening another window. ShowDialog blocks until the window closes, and
    ''' ServiceWindow_FormClosed or ServiceRestartControl_UnloadMePlease clears the flag, so a later
    ''' call can open it again.
    ''' </summary>
    Private Sub StartServiceWindow()
        On Error Resume Next
        If ServiceWindowStarted = False Then
            ServiceWindowStarted = True
            ' A new ServiceRestart is built on every opening. The field is declared WithEvents, so
            ' this instance's UnloadMePlease is handled below.
            ServiceRestartControl = New ServiceRestart()
            ServiceWindow = New MetroTaskWindow(101, ServiceRestartControl)
            ServiceWindow.Text = "Selravio Workflow Engine"
            ServiceWindow.MaximizeBox = False
            ServiceWindow.MinimizeBox = False
            ' Kept here: closing the window may drop the field before ShowDialog returns.
            Dim Window As Form = ServiceWindow
            ServiceWindow.ShowDialog()
            Window.Dispose()
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' True from the moment StartServiceWindow begins building the window until the window closes
    ''' or the control asks to be unloaded.
    ''' </summary>
    Dim ServiceWindowStarted As Boolean = False
    ''' <summary>
    ''' Clears the guard however the window closes, including the title-bar button, so
    ''' StartServiceWindow can show it again.
    ''' </summary>
    Private Sub ServiceWindow_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles ServiceWindow.FormClosed
        On Error Resume Next
        ServiceWindowStarted = False
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Writes the trimmed relay host to the registry on every keystroke. A blank or whitespace-only
    ''' box stores the fixed value "mx" instead of an empty string, so once this handler writes, the
    ''' key always holds something.
    ''' </summary>
    Private Sub RelayHost_TextChanged(sender As Object, e As EventArgs) Handles RelayHost.TextChanged
        On Error Resume Next
        ' A blank caption is taken to mean the form is still being built. It latches
        ' _FormStarting, so no write happens.
        If Trim(Me.Text) = "" Then _FormStarting = True
        If _RelayHostLock = False And _LoadSettingsLock = False And _FormStarting = False Then
            _RelayHostLock = True
            If Trim(RelayHost.Text) <> "" Then RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayHost", True, False) = Trim(RelayHost.Text) Else RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayHost", True, False) = "mx"
            _RelayHostLock = False
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Closes the window and drops both references, so the next StartServiceWindow builds a fresh
    ''' ServiceRestart control instead of reusing this one.
    ''' </summary>
    Private Sub ServiceRestartControl_UnloadMePlease() Handles ServiceRestartControl.UnloadMePlease
        On Error Resume Next
        ServiceWindow.Close()
        ServiceWindow = Nothing
        ServiceRestartControl = Nothing
        ServiceWindowStarted = False
        Err.Clear()
    End Sub
    ''' <summary>
    ''' The Enabled check means the save-and-restart only runs while the tile is enabled, even if
    ''' its Click is raised.
    ''' </summary>
    Private Sub LicenseSaveRestart_Click(sender As Object, e As EventArgs) Handles LicenseSaveRestart.Click
        On Error Resume Next
        If LicenseSaveRestart.Enabled = True Then
            SaveAndRestartService()
        End If
        Err.Clear()
    End Sub
    Private Sub ConfigSaveRestart_Click(sender As Object, e As EventArgs) Handles ConfigSaveRestart.Click
        On Error Resume Next
        If ConfigSaveRestart.Enabled = True Then
            SaveAndRestartService()
        End If
        Err.Clear()
    End Sub
    Dim _ListForm As ListForm = Nothing
    Dim _IniForm As iniform = Nothing
    ''' <summary>
    ''' Each editor button follows one pattern. It drops TopMost so the editor can sit above this
    ''' form, disposes any earlier editor and opens a new one modally. It restores TopMost after the
    ''' editor closes. On the first click _ListForm is Nothing, so Dispose raises an error that On
    ''' Error Resume Next skips, and the new editor still opens.
    ''' </summary>
    Private Sub LocalDomains_Click(sender As Object, e As EventArgs) Handles LocalDomains.Click
        On Error Resume Next
        Me.TopMost = False
        _ListForm.Dispose()
        _ListForm = Nothing
        _ListForm = New ListForm("Local Domains", ListForm.ActionType.LocalDomains)
        _ListForm.TopMost = True
        _ListForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub
    Private Sub LocalIPs_Click(sender As Object, e As EventArgs) Handles LocalIPs.Click
        On Error Resume Next
        Me.TopMost = False
        _ListForm.Dispose()
        _ListForm = Nothing
        _ListForm = New ListForm("Local IPs", ListForm.ActionType.LocalIPs)
        _ListForm.TopMost = True
        _ListForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub
    Private Sub Endpoints_Click(sender As Object, e As EventArgs) Handles Endpoints.Click
        On Error Resume Next
        Me.TopMost = False
        _ListForm.Dispose()
        _ListForm = Nothing
        _ListForm = New ListForm("Endpoint Domains", ListForm.ActionType.Endpoints)
        _ListForm.TopMost = True
        _ListForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub
    Private Sub DomainWL_Click(sender As Object, e As EventArgs) Handles DomainWL.Click
        On Error Resume Next
        Me.TopMost = False
        _ListForm.Dispose()
        _ListForm = Nothing
        _ListForm = New ListForm("Domain Whitelist", ListForm.ActionType.DomainWhitelist)
        _ListForm.TopMost = True
        _ListForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub
    Private Sub DomainBL_Click(sender As Object, e As EventArgs) Handles DomainBL.Click
        On Error Resume Next
        Me.TopMost = False
        _ListForm.Dispose()
        _ListForm = Nothing
        _ListForm = New ListForm("Domain Blacklist", ListForm.ActionType.DomainBlacklist)
        _ListForm.TopMost = True
        _ListForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub
    Private Sub IPWL_Click(sender As Object, e As EventArgs) Handles IPWL.Click
        On Error Resume Next
        Me.TopMost = False
        _ListForm.Dispose()
        _ListForm = Nothing
        _ListForm = New ListForm("IP Whitelist", ListForm.ActionType.IPWhitelist)
        _ListForm.TopMost = True
        _ListForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub
    Private Sub IPBL_Click(sender As Object, e As EventArgs) Handles IPBL.Click
        On Error Resume Next
        Me.TopMost = False
        _ListForm.Dispose()
        _ListForm = Nothing
        _ListForm = New ListForm("IP Blacklist", ListForm.ActionType.IPBlacklist)
        _ListForm.TopMost = True
        _ListForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub
    Private Sub AutoBL_Click(sender As Object, e As EventArgs) Handles AutoBL.Click
        On Error Resume Next
        Me.TopMost = False
        _ListForm.Dispose()
        _ListForm = Nothing
        _ListForm = New ListForm("Autoblacklisting Mails", ListForm.ActionType.AutoBlacklist)
        _ListForm.TopMost = True
        _ListForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Same pattern as the list editors, but with an iniform held in _IniForm. The title and
    ''' ActionType choose which mapping it edits.
    ''' </summary>
    Private Sub ServerByDomain_Click(sender As Object, e As EventArgs) Handles ServerByDomain.Click
        On Error Resume Next
        Me.TopMost = False
        _IniForm.Dispose()
        _IniForm = Nothing
        _IniForm = New iniform("Server by Domain Mapping", iniform.ActionType.ServerByDomain)
        _IniForm.TopMost = True
        _IniForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub
    Private Sub UDMappings_Click(sender As Object, e As EventArgs) Handles UDMappings.Click
        On Error Resume Next
        Me.TopMost = False
        _IniForm.Dispose()
        _IniForm = Nothing
        _IniForm = New iniform("User and Domain Mappings", iniform.ActionType.UserMapping)
        _IniForm.TopMost = True
        _IniForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub

    Private Sub ServerByUser_Click(sender As Object, e As EventArgs) Handles ServerByUser.Click
        On Error Resume Next
        Me.TopMost = False
        _IniForm.Dispose()
        _IniForm = Nothing
        _IniForm = New iniform("Server by User Mapping", iniform.ActionType.ServerByUser)
        _IniForm.TopMost = True
        _IniForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub


    ''' <summary>
    ''' Same pattern with a FileForm held in File_Form. This form is also made visible before the
    ''' connector editor opens over it.
    ''' </summary>
    Private Sub POP3Config_Click(sender As Object, e As EventArgs) Handles POP3Config.Click
        On Error Resume Next
        Me.TopMost = False
        File_Form.Dispose()
        File_Form = Nothing
        File_Form = New FileForm("Configure POP3 Connector", FileForm.ActionType.POP3)
        Me.Visible = True
        File_Form.TopMost = True
        File_Form.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub
    Private Sub ExchangeConfig_Click(sender As Object, e As EventArgs) Handles ExchangeConfig.Click
        On Error Resume Next
        Me.TopMost = False
        File_Form.Dispose()
        File_Form = Nothing
        File_Form = New FileForm("Configure Exchange Connector", FileForm.ActionType.Exchange)
        Me.Visible = True
        File_Form.TopMost = True
        File_Form.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Remembers the selected tab per user under HKCU so New can reopen it. The stored value is
    ''' compared first, so clicking the tab already saved causes no write.
    ''' </summary>
    Private Sub Settings_MouseClick(sender As Object, e As MouseEventArgs) Handles Settings.MouseClick
        On Error Resume Next
        If _FormStarting = False Then
            If Trim(RegistryRW_STR("HKCU\Software\Selravio\LastMailAndArchiveTab", True, True)) <> CStr(Settings.SelectedIndex) Then
                RegistryRW_STR("HKCU\Software\Selravio\LastMailAndArchiveTab", True, True) = CStr(Settings.SelectedIndex)
            End If
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Writes the same per-user tab value as Settings_MouseClick, here whenever the selected tab
    ''' changes (by keyboard too), and is also skipped while the form is starting, which a blank
    ''' title marks as in the switch handlers.
    ''' </summary>
    Private Sub Settings_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Settings.SelectedIndexChanged
        On Error Resume Next
        If Trim(Me.Text) = "" Then _FormStarting = True
        If _FormStarting = False Then
            If Trim(RegistryRW_STR("HKCU\Software\Selravio\LastMailAndArchiveTab", True, True)) <> CStr(Settings.SelectedIndex) Then
                RegistryRW_STR("HKCU\Software\Selravio\LastMailAndArchiveTab", True, True) = CStr(Settings.SelectedIndex)
            End If
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Restores the tab saved by Settings_MouseClick. A stored "2" converts cleanly and selects the
    ''' third tab. A stored "abc" makes CInt fail, Err.Number is nonzero, and the selection is left
    ''' alone. If the tab control rejects the index, the error from the assignment is swallowed too.
    ''' </summary>
    Public Sub New()
        On Error Resume Next
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Dim TempSTR As String = Trim(RegistryRW_STR("HKCU\Software\Selravio\LastMailAndArchiveTab", True, True))
        If Trim(TempSTR) <> "" Then
            ' Clears earlier errors so that Err.Number below reflects only the CInt conversion.
            Err.Clear()
            TempSTR = CStr(CInt(TempSTR))
            If Err.Number = 0 Then
                If Settings.SelectedIndex <> CInt(TempSTR) Then Settings.SelectedIndex = CInt(TempSTR)
            End If
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' The folder pickers all keep a result only if it is non-blank and names an existing
    ''' directory, and they add a trailing backslash. For example, "C:\Mail" becomes "C:\Mail\", and
    ''' a blank result leaves the text box unchanged. They only change text boxes;
    ''' InitialSaveRestart_Click does the registry writes.
    ''' </summary>
    Private Sub folderpicker_Click(sender As Object, e As EventArgs) Handles folderpicker.Click
        On Error Resume Next
        Dim ResultDirectory As String = XFolderBrowserDialog.ShowDialog("Choose Main Configuration Folder", MailConfigPath.Text)
        If Trim(ResultDirectory) <> "" Then
            If System.IO.Directory.Exists(ResultDirectory) Then
                If Strings.Right(ResultDirectory, 1) <> "\" Then ResultDirectory &= "\"
                MailConfigPath.Text = ResultDirectory
            End If
        End If
        Err.Clear()
    End Sub

    Private Sub ChooseHostConfigPath_Click(sender As Object, e As EventArgs) Handles ChooseHostConfigPath.Click
        On Error Resume Next
        Dim ResultDirectory As String = XFolderBrowserDialog.ShowDialog("Choose Hosts Configuration Folder", HostConfigPath.Text)
        If Trim(ResultDirectory) <> "" Then
            If System.IO.Directory.Exists(ResultDirectory) Then
                If Strings.Right(ResultDirectory, 1) <> "\" Then ResultDirectory &= "\"
                HostConfigPath.Text = ResultDirectory
            End If
        End If
        Err.Clear()
    End Sub

    Private Sub ChooseAttachmentArchive_Click(sender As Object, e As EventArgs) Handles ChooseAttachmentArchive.Click
        On Error Resume Next
        Dim ResultDirectory As String = XFolderBrowserDialog.ShowDialog("Choose Mail Archive Folder", AttachmentArchive.Text)
        If Trim(ResultDirectory) <> "" Then
            If System.IO.Directory.Exists(ResultDirectory) Then
                If Strings.Right(ResultDirectory, 1) <> "\" Then ResultDirectory &= "\"
                AttachmentArchive.Text = ResultDirectory
            End If
        End If
        Err.Clear()
    End Sub

    Private Sub ChoosePOP3ConfigFolder_Click(sender As Object, e As EventArgs) Handles ChoosePOP3ConfigFolder.Click
        On Error Resume Next
        Dim ResultDirectory As String = XFolderBrowserDialog.ShowDialog("Choose POP3 Configuration Folder", POP3ConfigFolder.Text)
        If Trim(ResultDirectory) <> "" Then
            If System.IO.Directory.Exists(ResultDirectory) Then
                If Strings.Right(ResultDirectory, 1) <> "\" Then ResultDirectory &= "\"
                POP3ConfigFolder.Text = ResultDirectory
            End If
        End If
        Err.Clear()
    End Sub

    Private Sub ChooseExchangeConfigFolder_Click(sender As Object, e As EventArgs) Handles ChooseExchangeConfigFolder.Click
        On Error Resume Next
        Dim ResultDirectory As String = XFolderBrowserDialog.ShowDialog("Choose Exchange Configuration Folder", ExchangeConfigFolder.Text)
        If Trim(ResultDirectory) <> "" Then
            If System.IO.Directory.Exists(ResultDirectory) Then
                If Strings.Right(ResultDirectory, 1) <> "\" Then ResultDirectory &= "\"
                ExchangeConfigFolder.Text = ResultDirectory
            End If
        End If
        Err.Clear()
    End Sub

    Private Sub ChooseExchangeDownloadFolder_Click(sender As Object, e As EventArgs) Handles ChooseExchangeDownloadFolder.Click
        On Error Resume Next
        Dim ResultDirectory As String = XFolderBrowserDialog.ShowDialog("Choose Exchange Temp Folder", ExchangeDownloadFolder.Text)
        If Trim(ResultDirectory) <> "" Then
            If System.IO.Directory.Exists(ResultDirectory) Then
                If Strings.Right(ResultDirectory, 1) <> "\" Then ResultDirectory &= "\"
                ExchangeDownloadFolder.Text = ResultDirectory
            End If
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Re-entry guard for InitialSaveRestart_Click. The tile is also disabled while the handler runs.
    ''' </summary>
    Dim InitialSaveRestart_ClickLock As Boolean = False
    ''' <summary>
    ''' Stores the six folder text boxes in the registry. A non-blank entry is created on disk if
    ''' missing. If it still does not exist afterwards, because creation failed and its error was
    ''' skipped, that folder is not stored. For example, a missing "D:\Archive" is created and
    ''' stored as "D:\Archive\". The POP3 folder goes under the POP3 key and the other five under
    ''' SMTP. After the loop, the same sender and arguments go on to SettingsSaveRestart_Click.
    ''' </summary>
    Private Sub InitialSaveRestart_Click(sender As Object, e As EventArgs) Handles InitialSaveRestart.Click
        On Error Resume Next
        Dim Counter As Integer = 0, ResultDirectory As String = "", RegPath As String = ""
        If InitialSaveRestart_ClickLock = False Then
            InitialSaveRestart_ClickLock = True
            InitialSaveRestart.Enabled = False
            For Counter = 1 To 6
                ResultDirectory = ""
                RegPath = ""
                Select Case Counter
                    Case 1
                        ResultDirectory = AttachmentArchive.Text
                        RegPath = "HKLM\Software\Selravio\SMTP\AttachmentArchive"
                    Case 2
                        ResultDirectory = ExchangeConfigFolder.Text
                        RegPath = "HKLM\Software\Selravio\SMTP\ExchangeConfigFolder"
                    Case 3
                        ResultDirectory = ExchangeDownloadFolder.Text
                        RegPath = "HKLM\Software\Selravio\SMTP\ExchangeDownloadFolder"
                    Case 4
                        ResultDirectory = HostConfigPath.Text
                        RegPath = "HKLM\Software\Selravio\SMTP\HostConfigPath"
                    Case 5
                        ResultDirectory = MailConfigPath.Text
                        RegPath = "HKLM\Software\Selravio\SMTP\MailConfigPath"
                    Case 6
                        ResultDirectory = POP3ConfigFolder.Text
                        RegPath = "HKLM\Software\Selravio\POP3\POP3ConfigFolder"
                End Select
                If ResultDirectory <> "" And RegPath <> "" Then
                    ' Written as soon as any folder field is non-blank, before that folder is
                    ' checked, so it is set even if the folder itself is then dropped.
                    RegistryRW_STR("HKLM\Software\Selravio\SMTP\HideInitialTab", True, True) = "1"
                    If System.IO.Directory.Exists(ResultDirectory) = False Then System.IO.Directory.CreateDirectory(ResultDirectory)
                    If System.IO.Directory.Exists(ResultDirectory) = False Then ResultDirectory = ""
                    If ResultDirectory <> "" Then
                        If Strings.Right(ResultDirectory, 1) <> "\" Then ResultDirectory &= "\"
                        RegistryRW_STR(RegPath, True, False) = ResultDirectory
                    End If
                End If
            Next Counter
            SettingsSaveRestart_Click(sender, e)
            InitialSaveRestart.Enabled = True
            ' Under On Error Resume Next execution still reaches these lines after a failed step,
            ' so the tile is re-enabled and the lock released.
            InitialSaveRestart_ClickLock = False
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Keeps the tile disabled for the length of the SettingsSaveRestart_Click call, then enables it
    ''' again. ConnectorsSaveRestart_Click does the same for its own tile.
    ''' </summary>
    Private Sub ServerSaveRestart_Click(sender As Object, e As EventArgs) Handles ServerSaveRestart.Click
        On Error Resume Next
        ServerSaveRestart.Enabled = False
        SettingsSaveRestart_Click(sender, e)
        ServerSaveRestart.Enabled = True
        Err.Clear()
    End Sub

    Private Sub ConnectorsSaveRestart_Click(sender As Object, e As EventArgs) Handles ConnectorsSaveRestart.Click
        On Error Resume Next
        ConnectorsSaveRestart.Enabled = False
        SettingsSaveRestart_Click(sender, e)
        ConnectorsSaveRestart.Enabled = True
        Err.Clear()
    End Sub

    Private Sub LibraryIDs_Click(sender As Object, e As EventArgs) Handles LibraryIDs.Click
        On Error Resume Next
        Me.TopMost = False
        _IniForm.Dispose()
        _IniForm = Nothing
        _IniForm = New iniform("Library IDs", iniform.ActionType.LibraryIDs)
        _IniForm.TopMost = True
        _IniForm.ShowDialog()
        Me.TopMost = True
        Err.Clear()
    End Sub


    ''' <summary>
    ''' Opens a URL with the named browser executable, or with the system's default handler. If
    ''' starting the named browser throws, it falls back to the default handler. There is no error
    ''' trap here, so a failure of the fallback passes to the caller, and each HtmlLabel handler
    ''' swallows it with On Error Resume Next.
    ''' </summary>
    Private Sub NavigateWebURL(URL As String, Optional browser As String = "default")
        If browser <> "default" Then
            Try
                System.Diagnostics.Process.Start(browser, URL)
            Catch ex As Exception
                System.Diagnostics.Process.Start(URL)
            End Try
        Else
            System.Diagnostics.Process.Start(URL)
        End If
    End Sub

    Private Sub ChangeHTMLLabelPort(portSTR As String)
        On Error Resume Next
        InitialWebLink.Text = "http://localhost:" & portSTR
        SettingsWebLink.Text = "http://localhost:" & portSTR
        ConfigWebLink.Text = "http://localhost:" & portSTR
        ServerWebLink.Text = "http://localhost:" & portSTR
        ConnectorsWebLink.Text = "http://localhost:" & portSTR
        LicenseWebLink.Text = "http://localhost:" & portSTR
        Err.Clear()
    End Sub
    ''' <summary>
    ''' The label's own text is the URL passed to NavigateWebURL, so a click opens whatever address
    ''' the label currently shows, such as one set by ChangeHTMLLabelPort.
    ''' </summary>
    Private Sub InitialWebLink_Click(sender As Object, e As EventArgs) Handles InitialWebLink.Click
        On Error Resume Next
        NavigateWebURL(InitialWebLink.Text)
        Err.Clear()
    End Sub

    Private Sub SettingsWebLink_Click(sender As Object, e As EventArgs) Handles SettingsWebLink.Click
        On Error Resume Next
        NavigateWebURL(SettingsWebLink.Text)
        Err.Clear()
    End Sub

    Private Sub ConfigWebLink_Click(sender As Object, e As EventArgs) Handles ConfigWebLink.Click
        On Error Resume Next
        NavigateWebURL(ConfigWebLink.Text)
        Err.Clear()
    End Sub

    Private Sub ServerWebLink_Click(sender As Object, e As EventArgs) Handles ServerWebLink.Click
        On Error Resume Next
        NavigateWebURL(ServerWebLink.Text)
        Err.Clear()
    End Sub

    Private Sub ConnectorsWebLink_Click(sender As Object, e As EventArgs) Handles ConnectorsWebLink.Click
        On Error Resume Next
        NavigateWebURL(ConnectorsWebLink.Text)
        Err.Clear()
    End Sub

    Private Sub LicenseWebLink_Click(sender As Object, e As EventArgs) Handles LicenseWebLink.Click
        On Error Resume Next
        NavigateWebURL(LicenseWebLink.Text)
        Err.Clear()
    End Sub
    Private FillInitialPageLock As Boolean = False
    Private LicenseCache As Integer = 0
    Private LicenseLock As Boolean = False

    ''' <summary>
    ''' Stores "1" only for Checked; Unchecked and Indeterminate both store "0". Unlike the text
    ''' handlers, it has no re-entry flag.
    ''' </summary>
    Private Sub EnableSMTP_SSL_CheckStateChanged(sender As Object, e As EventArgs) Handles EnableSMTP_SSL.CheckStateChanged
        On Error Resume Next
        If Trim(Me.Text) = "" Then _FormStarting = True
        If _LoadSettingsLock = False And _FormStarting = False Then
            If EnableSMTP_SSL.CheckState = CheckState.Checked Then
                RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\EnableSSL", True, True) = "1"
            Else
                RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\EnableSSL", True, True) = "0"
            End If
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Same mapping as EnableSMTP_SSL, but under the web server key.
    ''' </summary>
    Private Sub EnableSSL_CheckStateChanged(sender As Object, e As EventArgs) Handles EnableSSL.CheckStateChanged
        On Error Resume Next
        If Trim(Me.Text) = "" Then _FormStarting = True
        If _LoadSettingsLock = False And _FormStarting = False Then
            If EnableSSL.CheckState = CheckState.Checked Then
                RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\EnableSSL", True, True) = "1"
            Else
                RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\EnableSSL", True, True) = "0"
            End If
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Only characters that IsNumber accepts get through; anything else is marked handled and never
    ''' reaches the box. Pasted text skips this filter, which is why SSLPort_TextChanged converts
    ''' with CInt and checks the error.
    ''' </summary>
    Private Sub SSLPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SSLPort.KeyPress
        On Error Resume Next
        If IsNumber(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
        Err.Clear()
    End Sub

    Private Sub sSMTPPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles sSMTPPort.KeyPress
        On Error Resume Next
        If IsNumber(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Stores the web server SSL port. CInt must succeed and give a value above zero. "0443" is
    ''' stored as "443". A blank box, or text too large for an Integer, raises an error that leaves
    ''' Err.Number set, so nothing is written. Any value from 1 up to Integer.MaxValue passes this
    ''' check.
    ''' </summary>
    Private Sub SSLPort_TextChanged(sender As Object, e As EventArgs) Handles SSLPort.TextChanged
        On Error Resume Next
        Dim tempPortNumber As Integer = 0
        If Trim(Me.Text) = "" Then _FormStarting = True
        If _LoadSettingsLock = False And _RelayPortLock = False And _FormStarting = False Then
            _RelayPortLock = True
            ' Clears any earlier error so the Err.Number test reflects only this CInt.
            Err.Clear()
            tempPortNumber = CInt(SSLPort.Text)
            If tempPortNumber > 0 And Err.Number = 0 Then RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\SSLPort", True, True) = CStr(tempPortNumber)
            _RelayPortLock = False
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Same rules as SSLPort_TextChanged, but stored under the SMTP key. It shares _RelayPortLock
    ''' with that handler.
    ''' </summary>
    Private Sub sSMTPPort_TextChanged(sender As Object, e As EventArgs) Handles sSMTPPort.TextChanged
        On Error Resume Next
        Dim tempPortNumber As Integer = 0
        If Trim(Me.Text) = "" Then _FormStarting = True
        If _LoadSettingsLock = False And _RelayPortLock = False And _FormStarting = False Then
            _RelayPortLock = True
            Err.Clear()
            tempPortNumber = CInt(sSMTPPort.Text)
            If tempPortNumber > 0 And Err.Number = 0 Then RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\SSLPort", True, True) = CStr(tempPortNumber)
            _RelayPortLock = False
        End If
        Err.Clear()
    End Sub

    ''' <summary>
    ''' Stores the trimmed certificate text. Unlike RelayHost, a blank box writes nothing, so the
    ''' previously stored value stays. It shares _RelayHostLock with RelayHost_TextChanged.
    ''' </summary>
    Private Sub SSLCertificate_TextChanged(sender As Object, e As EventArgs) Handles SSLCertificate.TextChanged
        On Error Resume Next
        If Trim(Me.Text) = "" Then _FormStarting = True
        If _RelayHostLock = False And _LoadSettingsLock = False And _FormStarting = False Then
            _RelayHostLock = True
            If Trim(SSLCertificate.Text) <> "" Then RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\SSLCertificate", True, False) = Trim(SSLCertificate.Text)
            _RelayHostLock = False
        End If
        Err.Clear()
    End Sub

End Class
