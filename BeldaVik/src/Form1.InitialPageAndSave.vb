Imports MetroFramework
Imports MetroFramework.Components
Imports System.IO
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports MetroFramework.Interfaces

Partial Public Class Form1
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Shows the shared folder dialog and returns the chosen folder with a trailing backslash.
    ''' DefaultFolder preselects the dialog only if it exists, and it is returned when the dialog
    ''' yields a blank path. The dialog result is not checked, so Cancel returns whatever
    ''' SelectedPath already holds: the preset default or a folder picked in an earlier call on this
    ''' shared instance. Example: DefaultFolder "C:\Data" exists and the user cancels, so the result
    ''' is "C:\Data\".
    ''' </summary>
    Private ReadOnly Property ConfigFolder(Title As String, DefaultFolder As String) As String
        Get
            ' Any error resumes at the next statement, so a failed dialog still reaches the
            ' fallback and slash steps below.
            On Error Resume Next

            ConfigFolder = ""

            FolderBrowserDialog1.Description = Title
            FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
            If Trim(DefaultFolder) <> "" Then
                If Directory.Exists(DefaultFolder) Then
                    FolderBrowserDialog1.SelectedPath = DefaultFolder
                End If
            End If

            FolderBrowserDialog1.ShowNewFolderButton = True
            FolderBrowserDialog1.ShowDialog()

            ConfigFolder = FolderBrowserDialog1.SelectedPath

            ' A blank selection falls back to DefaultFolder. If that is empty too, the result
            ' stays empty and no slash is added.
            If Trim(ConfigFolder) = "" Then ConfigFolder = DefaultFolder

            If ConfigFolder <> "" Then
                ' Callers get a trailing backslash, so "D:\Cfg" becomes "D:\Cfg\" and "D:\Cfg\" is
                ' left unchanged.
                If Strings.Right(ConfigFolder, 1) <> "\" Then ConfigFolder = ConfigFolder & "\"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Decides whether the first-run tab is shown. A HideInitialTab value of "1" hides it; any
    ''' other value fills each folder box and shows the tab. Each folder field is resolved the same
    ''' way: a registry read with second argument True, then False, then a built-in default, and
    ''' finally the directory is created if missing. Only the flag default is written back; the
    ''' folders are not.
    ''' </summary>
    Private Sub FillInitialPage()
        On Error Resume Next

        Dim HideInitialTab As String = ""

        If FillInitialPageLock = False Then
            FillInitialPageLock = True

            'First check a good default registry key and in case we cant find it check insecure registry also
            HideInitialTab = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\HideInitialTab", True, False))
            If Trim(HideInitialTab) = "" Then
                HideInitialTab = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\HideInitialTab", False, False))
            End If

            ' Neither lookup found a value, so "0" is written and used, which means the tab
            ' appears on this run.
            If Trim(HideInitialTab) = "" Then
                RegistryRW_STR("HKLM\Software\Selravio\SMTP\HideInitialTab", True, True) = "0"
                HideInitialTab = "0"
            End If

            ' Only the exact trimmed value "1" hides the tab. Values such as "yes" or "2" fall
            ' through to the Else branch.
            If Trim(HideInitialTab) = "1" Then
                Settings.TabPages.Remove(Settings.TabPages("InitialSettings"))
            Else
                'Fill this tab out....

                HtmlPanel1.Visible = False
                ' The panel is hidden while its text is built in two steps, then shown again.
                HtmlPanel1.Text = "This Tab is <b>ONLY</b> shown <b>ONCE</b>.<br />" & vbCrLf
                HtmlPanel1.Text = HtmlPanel1.Text & "Should you require it again please set <b>HKLM\SOFTWARE\<i>Wow6432Node</i>\Selravio\SMTP\HideInitialTab</b> to <b>0</b><br />" & vbCrLf
                HtmlPanel1.Visible = True

                AttachmentArchive.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\AttachmentArchive", True, False))
                If Trim(AttachmentArchive.Text) = "" Then
                    AttachmentArchive.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\AttachmentArchive", False, False))
                End If
                ' The default sits under the install folder: InstallDir "C:\App" becomes
                ' "C:\App\MailArchive\". If InstallDir is empty, the box stays empty and no folder
                ' is created.
                If Trim(AttachmentArchive.Text) = "" Then
                    AttachmentArchive.Text = InstallDir
                    If AttachmentArchive.Text <> "" Then
                        If Strings.Right(AttachmentArchive.Text, 1) <> "\" Then AttachmentArchive.Text = AttachmentArchive.Text & "\"
                        AttachmentArchive.Text = AttachmentArchive.Text & "MailArchive\"
                        Directory.CreateDirectory(AttachmentArchive.Text)
                    End If
                End If
                ' This covers a registry path that no longer exists on disk. For the default path
                ' the folder was already created just above, so this step then does nothing.
                If Trim(AttachmentArchive.Text) <> "" Then
                    If Not Directory.Exists(Trim(AttachmentArchive.Text)) Then Directory.CreateDirectory(Trim(AttachmentArchive.Text))
                End If

                ExchangeConfigFolder.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\ExchangeConfigFolder", True, False))
                If Trim(ExchangeConfigFolder.Text) = "" Then
                    ExchangeConfigFolder.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\ExchangeConfigFolder", False, False))
                End If
                ' Unlike the archive and download folders, this default comes from a SetupGUI
                ' member used as-is, with no trailing slash added.
                If Trim(ExchangeConfigFolder.Text) = "" Then
                    ExchangeConfigFolder.Text = SetupGUI.ExchangeConfigFolder
                End If
                If Trim(ExchangeConfigFolder.Text) <> "" Then
                    If Not Directory.Exists(Trim(ExchangeConfigFolder.Text)) Then Directory.CreateDirectory(Trim(ExchangeConfigFolder.Text))
                End If

                ExchangeDownloadFolder.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\ExchangeDownloadFolder", True, False))
                If Trim(ExchangeDownloadFolder.Text) = "" Then
                    ExchangeDownloadFolder.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\ExchangeDownloadFolder", False, False))
                End If
                If Trim(ExchangeDownloadFolder.Text) = "" Then
                    ' Same derivation as the archive folder with "ExchangeTemp\" appended, so
                    ' "C:\App" gives "C:\App\ExchangeTemp\".
                    ExchangeDownloadFolder.Text = InstallDir
                    If ExchangeDownloadFolder.Text <> "" Then
                        If Strings.Right(ExchangeDownloadFolder.Text, 1) <> "\" Then ExchangeDownloadFolder.Text = ExchangeDownloadFolder.Text & "\"
                        ExchangeDownloadFolder.Text = ExchangeDownloadFolder.Text & "ExchangeTemp\"
                        Directory.CreateDirectory(ExchangeDownloadFolder.Text)
                    End If
                End If
                If Trim(ExchangeDownloadFolder.Text) <> "" Then
                    If Not Directory.Exists(Trim(ExchangeDownloadFolder.Text)) Then Directory.CreateDirectory(Trim(ExchangeDownloadFolder.Text))
                End If

                HostConfigPath.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\HostConfigPath", True, False))
                If Trim(HostConfigPath.Text) = "" Then
                    HostConfigPath.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\HostConfigPath", False, False))
                End If
                If Trim(HostConfigPath.Text) = "" Then
                    HostConfigPath.Text = SetupGUI.HostConfigFolder
                End If
                If Trim(HostConfigPath.Text) <> "" Then
                    If Not Directory.Exists(Trim(HostConfigPath.Text)) Then Directory.CreateDirectory(Trim(HostConfigPath.Text))
                End If

                MailConfigPath.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\MailConfigPath", True, False))
                If Trim(MailConfigPath.Text) = "" Then
                    MailConfigPath.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\SMTP\MailConfigPath", False, False))
                End If
                If Trim(MailConfigPath.Text) = "" Then
                    MailConfigPath.Text = SetupGUI.ConfigFolder
                End If
                If Trim(MailConfigPath.Text) <> "" Then
                    If Not Directory.Exists(Trim(MailConfigPath.Text)) Then Directory.CreateDirectory(Trim(MailConfigPath.Text))
                End If

                ' Read from the POP3 key rather than the SMTP key used by the other folders.
                POP3ConfigFolder.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\POP3\POP3ConfigFolder", True, False))
                If Trim(POP3ConfigFolder.Text) = "" Then
                    POP3ConfigFolder.Text = Trim(RegistryRW_STR("HKLM\Software\Selravio\POP3\POP3ConfigFolder", False, False))
                End If
                If Trim(POP3ConfigFolder.Text) = "" Then
                    POP3ConfigFolder.Text = SetupGUI.POP3ConfigFolder
                End If
                If Trim(POP3ConfigFolder.Text) <> "" Then
                    If Not Directory.Exists(Trim(POP3ConfigFolder.Text)) Then Directory.CreateDirectory(Trim(POP3ConfigFolder.Text))
                End If

                ' Setting index 0 brings the first tab page to the front.
                Settings.TabPages("InitialSettings").Show()
                Settings.SelectedIndex = 0

            End If

            FillInitialPageLock = False
        End If

        Err.Clear()
    End Sub

    ''' <summary>
    ''' Disables the action tiles, stores a newly entered licence key, runs StartServiceWindow, then
    ''' re-enables the tiles. The tiles stay disabled for the whole StartServiceWindow call, so they
    ''' cannot be clicked to start a second run meanwhile.
    ''' </summary>
    Private Sub SaveAndRestartService()
        On Error Resume Next

        If _SaveAndRestartServiceLock = False Then
            _SaveAndRestartServiceLock = True

            SettingsSaveRestart.Enabled = False
            LicenseSaveRestart.Enabled = False
            ConfigSaveRestart.Enabled = False
            ServerSaveRestart.Enabled = False
            ConnectorsSaveRestart.Enabled = False
            InitialSaveRestart.Enabled = False

            ' The length test counts the raw text, so eleven spaces pass it. The Trim checks
            ' inside then skip all three saves, and only the box is cleared.
            If lictext.Text <> "" And Len(lictext.Text) > 10 Then
                ' SaveLicenseKey receives the trimmed text with inner spaces kept, while
                ' LicenseKey and Save_Key get every space removed. For example, " AB CD EF GH IJ "
                ' is passed as "AB CD EF GH IJ" and as "ABCDEFGHIJ".
                If Trim(lictext.Text) <> "" Then SaveLicenseKey(Trim(lictext.Text))
                If Trim(lictext.Text) <> "" Then LicenseKey = Replace(Trim(lictext.Text), " ", "")
                If Trim(lictext.Text) <> "" Then Save_Key(Replace(Trim(lictext.Text), " ", ""))
                ' Clearing the box means a later call with no new entry skips the licence steps.
                lictext.Text = ""
            End If
            ' Runs whether or not a licence key was entered.
            StartServiceWindow()

            SettingsSaveRestart.Enabled = True
            LicenseSaveRestart.Enabled = True
            ConfigSaveRestart.Enabled = True
            ServerSaveRestart.Enabled = True
            ConnectorsSaveRestart.Enabled = True
            InitialSaveRestart.Enabled = True

            _SaveAndRestartServiceLock = False
        End If

        Err.Clear()
    End Sub

    ''' <summary>
    ''' Writes the settings controls to the registry. Toggles become "1" when Checked and "0"
    ''' otherwise, so an indeterminate state saves as "0". Ports are stored only when they convert
    ''' to a positive Integer. A blank relay host is replaced by a fixed name, and empty certificate
    ''' boxes leave the stored value unchanged.
    ''' </summary>
    Private Sub SaveSettings()
        On Error Resume Next

        Dim tmpInt As Integer = 0

        If _SaveSettingsLock = False Then
            _SaveSettingsLock = True
            If _LoadSettingsLock = False Then
                If WebServerLocalHostOnly.CheckState = CheckState.Checked Then
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\LocalHostOnly", True, True) = "1"
                Else
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\LocalHostOnly", True, True) = "0"
                End If

                If ProxyListenLocalHostOnly.CheckState = CheckState.Checked Then
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenLocalHostOnly", True, True) = "1"
                Else
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenLocalHostOnly", True, True) = "0"
                End If

                If RelayHostForceSSL.CheckState = CheckState.Checked Then
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayHostForceSSL", True, True) = "1"
                Else
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayHostForceSSL", True, True) = "0"
                End If

                ' EnableSMTP_SSL maps to EnableSSL under the SMTP key, while the EnableSSL control
                ' below maps to the WebServer key.
                If EnableSMTP_SSL.CheckState = CheckState.Checked Then
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\EnableSSL", True, True) = "1"
                Else
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\EnableSSL", True, True) = "0"
                End If

                If EnableSSL.CheckState = CheckState.Checked Then
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\EnableSSL", True, True) = "1"
                Else
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\EnableSSL", True, True) = "0"
                End If

                tmpInt = 0
                ' Err is cleared first so the check below reflects only this conversion. Under On
                ' Error Resume Next a failed conversion skips the assignment, leaving tmpInt at 0
                ' so nothing is written. "2525" stores 2525; "abc" or "" leaves 0; "-25" converts
                ' but fails the > 0 test; a value too large for Integer raises an overflow and is
                ' skipped.
                Err.Clear()
                tmpInt = RelayPort.Text
                If tmpInt > 0 And Err.Number = 0 Then RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayPort", True, True) = tmpInt

                ' Reset to 0 for each field, so a failed conversion cannot write the previous port
                ' under this key.
                tmpInt = 0
                Err.Clear()
                tmpInt = ProxyListenPort.Text
                If tmpInt > 0 And Err.Number = 0 Then RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenPort", True, True) = tmpInt

                tmpInt = 0
                Err.Clear()
                tmpInt = WebPort.Text
                If tmpInt > 0 And Err.Number = 0 Then RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\Port", True, True) = tmpInt

                tmpInt = 0
                Err.Clear()
                ' sSMTPPort feeds SSLPort under the SMTP key, while the SSLPort box below feeds
                ' SSLPort under the WebServer key.
                tmpInt = sSMTPPort.Text
                If tmpInt > 0 And Err.Number = 0 Then RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\SSLPort", True, True) = tmpInt

                tmpInt = 0
                Err.Clear()
                tmpInt = SSLPort.Text
                If tmpInt > 0 And Err.Number = 0 Then RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\SSLPort", True, True) = tmpInt

                ' These string values are written with third argument False, unlike the toggles
                ' and ports above.
                If Trim(RelayHost.Text) <> "" Then
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayHost", True, False) = Trim(RelayHost.Text)
                Else
                    ' An empty host is stored as "mx" rather than left blank.
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayHost", True, False) = "mx"
                End If

                ' Blank certificate boxes are skipped, so clearing the field never removes a
                ' stored certificate value.
                If Trim(SSLCertificate.Text) <> "" Then
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\SSLCertificate", True, False) = Trim(SSLCertificate.Text)
                End If

                If Trim(SMTPCert.Text) <> "" Then
                    RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\SSLCertificate", True, False) = Trim(SMTPCert.Text)
                End If
            End If
            ' Released only inside the outer check, so a call that found the lock taken leaves it
            ' to the save already running.
            _SaveSettingsLock = False
        End If

        ' Clears any error left by the last resumed step so it does not carry over into the
        ' caller's Err state.
        Err.Clear()
    End Sub

End Class
