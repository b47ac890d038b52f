Partial Public Class Form1
    Inherits MetroFramework.Forms.MetroForm

    ''' <summary>
    ''' Fills the controls in a fixed order: the initial page, the on/off switches, the ports with
    ''' their defaults, the relay host, the two certificate thumbprints, and last the Exchange and
    ''' POP3 switches.
    ''' </summary>
    Private Sub LoadSettings()

        ' A failing registry read or conversion never stops the pass; the remaining settings still
        ' load. The Err.Clear calls keep Err.Number meaningful for the port checks.
        On Error Resume Next

        Dim settingValue As String = ""

        ' A call made while a pass is still running, for example from an event processed by
        ' Application.DoEvents below, skips the whole body.
        If _LoadSettingsLock = False Then

            _LoadSettingsLock = True

            FillInitialPage()

            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\LocalHostOnly", True, False)
            Err.Clear()
            ' Only the exact string "1" turns a switch on. "0", an empty value, or " 1" with a
            ' space leaves it off, and the next four switches follow the same rule.
            If settingValue = "1" Then
                WebServerLocalHostOnly.Checked = True
            Else
                WebServerLocalHostOnly.Checked = False
            End If

            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\EnableSSL", True, False)
            Err.Clear()
            If settingValue = "1" Then
                EnableSSL.Checked = True
            Else
                EnableSSL.Checked = False
            End If

            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\EnableSSL", True, False)
            Err.Clear()
            If settingValue = "1" Then
                EnableSMTP_SSL.Checked = True
            Else
                EnableSMTP_SSL.Checked = False
            End If

            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenLocalHostOnly", True, False)
            Err.Clear()
            If settingValue = "1" Then
                ProxyListenLocalHostOnly.Checked = True
            Else
                ProxyListenLocalHostOnly.Checked = False
            End If

            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayHostForceSSL", True, False)
            Err.Clear()
            If settingValue = "1" Then
                RelayHostForceSSL.Checked = True
            Else
                RelayHostForceSSL.Checked = False
            End If

            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\Port", True, False)
            ' Port rule, repeated for each port below: a value that converts to a positive integer
            ' is shown exactly as read, and anything else gets the default. When CInt fails,
            ' Resume Next continues into the Then branch, so the Err.Number test is what sends it
            ' to the default. Examples: "8080" shows 8080, "0" or "-3" shows 8081, and "abc"
            ' raises an error and shows 8081.
            If settingValue <> "" Then
                Err.Clear()
                If CInt(settingValue) > 0 Then
                    If (Err.Number = 0) Then
                        WebPort.Text = settingValue
                    Else
                        WebPort.Text = "8081"
                    End If
                Else
                    WebPort.Text = "8081"
                End If
            Else
                WebPort.Text = "8081"
            End If
            ' Receives the final port text, after any default has been applied.
            ChangeHTMLLabelPort(WebPort.Text)

            Err.Clear()
            settingValue = ""
            ' The SMTP SSL port goes into sSMTPPort with default 465, while the WebServer SSL port
            ' below goes into SSLPort with default 443.
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\SSLPort", True, False)
            If settingValue <> "" Then
                Err.Clear()
                If CInt(settingValue) > 0 Then
                    If (Err.Number = 0) Then
                        sSMTPPort.Text = settingValue
                    Else
                        sSMTPPort.Text = "465"
                    End If
                Else
                    sSMTPPort.Text = "465"
                End If
            Else
                sSMTPPort.Text = "465"
            End If


            Err.Clear()
            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\SSLPort", True, False)
            If settingValue <> "" Then
                Err.Clear()
                If CInt(settingValue) > 0 Then
                    If (Err.Number = 0) Then
                        SSLPort.Text = settingValue
                    Else
                        SSLPort.Text = "443"
                    End If
                Else
                    SSLPort.Text = "443"
                End If
            Else
                SSLPort.Text = "443"
            End If


            Err.Clear()
            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenPort", True, False)
            If settingValue <> "" Then
                Err.Clear()
                If CInt(settingValue) > 0 Then
                    If (Err.Number = 0) Then
                        ProxyListenPort.Text = settingValue
                    Else
                        ProxyListenPort.Text = "2525"
                    End If
                Else
                    ProxyListenPort.Text = "2525"
                End If
            Else
                ProxyListenPort.Text = "2525"
            End If

            Err.Clear()
            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayPort", True, False)
            If settingValue <> "" Then
                Err.Clear()
                If CInt(settingValue) > 0 Then
                    If (Err.Number = 0) Then
                        RelayPort.Text = settingValue
                    Else
                        RelayPort.Text = "25"
                    End If
                Else
                    RelayPort.Text = "25"
                End If
            Else
                RelayPort.Text = "25"
            End If

            Err.Clear()
            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayHost", True, False)
            ' A blank or whitespace-only relay host becomes "mx"; any other value is shown
            ' untrimmed.
            If Trim(settingValue) = "" Then
                settingValue = "mx"
            End If
            RelayHost.Text = settingValue

            settingValue = ""
            ' The web certificate uses its own thumbprint, else borrows the SMTP one, else obtains
            ' a localhost certificate. In that last case the new thumbprint is stored under the
            ' WebServer key only.
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\SSLCertificate", True, False)
            If Trim(settingValue) = "" Then
                settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\SSLCertificate", True, False)
            End If
            If Trim(settingValue) = "" Then
                settingValue = CertificateCreator.Certificate_BySubject(True, "localhost", PlainHelper.IsElevated, True).Thumbprint
                If settingValue <> "" Then
                    PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\SSLCertificate", True, False) = settingValue
                End If
            End If
            SSLCertificate.Text = settingValue

            settingValue = ""
            ' This block mirrors the web one. When both keys were empty, the block above has just
            ' saved a thumbprint under WebServer, so this fallback picks it up and no second
            ' certificate request is made. Both fields then show the same thumbprint, and the SMTP
            ' key stays empty.
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\SSLCertificate", True, False)
            If Trim(settingValue) = "" Then
                settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\SSLCertificate", True, False)
            End If
            If Trim(settingValue) = "" Then
                settingValue = CertificateCreator.Certificate_BySubject(True, "localhost", PlainHelper.IsElevated, True).Thumbprint
                If settingValue <> "" Then
                    PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\SSLCertificate", True, False) = settingValue
                End If
            End If
            SMTPCert.Text = settingValue

            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ExchangeEnabled", True, False)
            ' Unlike the earlier switches, Exchange and POP3 compare the trimmed value, so " 1"
            ' turns them on.
            If Trim(settingValue) = "1" Then
                ExchangeToggle.Checked = True
            Else
                ExchangeToggle.Checked = False
            End If

            settingValue = ""
            settingValue = PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\POP3\enabled", True, False)
            If Trim(settingValue) = "1" Then
                POP3Toggle.Checked = True
            Else
                POP3Toggle.Checked = False
            End If

            ' Processes pending window messages, including events raised by the control changes
            ' above, while the lock is still held.
            Application.DoEvents()

            LicenseTimer.Interval = 100
            LicenseTimer.Enabled = True

            ' Released last, so switch changes the user makes from now on are saved.
            _LoadSettingsLock = False

        End If

        Err.Clear()

    End Sub


    ''' <summary>
    ''' Saves "1" or "0" under SMTP\RelayHostForceSSL when the user flips the switch, and tells the
    ''' user when the write fails. The four handlers below follow the same pattern, each with its
    ''' own key.
    ''' </summary>
    Private Sub RelayHostForceSSL_CheckStateChanged(sender As Object, e As EventArgs) Handles RelayHostForceSSL.CheckStateChanged

        On Error Resume Next

        ' A blank title means Form1_Load has not yet reached the line that sets it, so the change
        ' is treated as part of start-up.
        If Trim(Me.Text) = "" Then _FormStarting = True

        ' Writes only outside LoadSettings and outside start-up; otherwise every loaded value
        ' would be written straight back.
        If _LoadSettingsLock = False And _FormStarting = False Then
            If RelayHostForceSSL.CheckState = CheckState.Checked Then
                PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayHostForceSSL", True, True) = "1"
            Else
                PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayHostForceSSL", True, True) = "0"
            End If
            If Err.Number <> 0 Then MessageBox.Show("The setting could not be saved: " & Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Err.Clear()

    End Sub


    ''' <summary>
    ''' Same pattern as above, for SMTP\ProxyListenLocalHostOnly.
    ''' </summary>
    Private Sub ProxyListenLocalHostOnly_CheckStateChanged(sender As Object, e As EventArgs) Handles ProxyListenLocalHostOnly.CheckStateChanged

        On Error Resume Next

        If Trim(Me.Text) = "" Then _FormStarting = True

        If _LoadSettingsLock = False And _FormStarting = False Then
            If ProxyListenLocalHostOnly.CheckState = CheckState.Checked Then
                PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenLocalHostOnly", True, True) = "1"
            Else
                PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenLocalHostOnly", True, True) = "0"
            End If
            If Err.Number <> 0 Then MessageBox.Show("The setting could not be saved: " & Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Err.Clear()

    End Sub


    ''' <summary>
    ''' Same pattern, for WebServer\LocalHostOnly.
    ''' </summary>
    Private Sub WebServerLocalHostOnly_CheckStateChanged(sender As Object, e As EventArgs) Handles WebServerLocalHostOnly.CheckStateChanged

        On Error Resume Next

        If Trim(Me.Text) = "" Then _FormStarting = True

        If _LoadSettingsLock = False And _FormStarting = False Then
            If WebServerLocalHostOnly.CheckState = CheckState.Checked Then
                PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\LocalHostOnly", True, True) = "1"
            Else
                PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\LocalHostOnly", True, True) = "0"
            End If
            If Err.Number <> 0 Then MessageBox.Show("The setting could not be saved: " & Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Err.Clear()

    End Sub


    ''' <summary>
    ''' Hooked to CheckedChanged rather than CheckStateChanged, but it reads CheckState. Checked
    ''' maps to "1" and any other state maps to "0".
    ''' </summary>
    Private Sub POP3Toggle_CheckedChanged(sender As Object, e As EventArgs) Handles POP3Toggle.CheckedChanged

        On Error Resume Next

        If Trim(Me.Text) = "" Then _FormStarting = True

        If _LoadSettingsLock = False And _FormStarting = False Then
            If POP3Toggle.CheckState = CheckState.Checked Then
                PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\POP3\enabled", True, True) = "1"
            Else
                PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\POP3\enabled", True, True) = "0"
            End If
            If Err.Number <> 0 Then MessageBox.Show("The setting could not be saved: " & Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Err.Clear()

    End Sub


    ''' <summary>
    ''' Same as the POP3 handler, for SMTP\ExchangeEnabled.
    ''' </summary>
    Private Sub ExchangeToggle_CheckedChanged(sender As Object, e As EventArgs) Handles ExchangeToggle.CheckedChanged

        On Error Resume Next

        If Trim(Me.Text) = "" Then _FormStarting = True

        If _LoadSettingsLock = False And _FormStarting = False Then
            If ExchangeToggle.CheckState = CheckState.Checked Then
                PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ExchangeEnabled", True, True) = "1"
            Else
                PlainHelper.RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ExchangeEnabled", True, True) = "0"
            End If
            If Err.Number <> 0 Then MessageBox.Show("The setting could not be saved: " & Err.Description, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Err.Clear()

    End Sub

    ''' <summary>
    ''' When HideInitialTab reads "1", removes the page keyed "InitialSettings" and selects the
    ''' first remaining page. Otherwise it only selects the first page.
    ''' </summary>
    Private Sub HideTab()

        On Error Resume Next

        Dim tp As TabPage = Nothing

        If Trim(PlainHelper.RegistryRW_STR("HKLM\Software\Selravio\SMTP\HideInitialTab", True, False)) = "1" Then

            Err.Clear()
            ' Looked up by the page's Name. Nothing means no such page exists, and the jump then
            ' skips the removal.
            tp = Settings.TabPages("InitialSettings")
            If (tp Is Nothing) Then GoTo Title
            ' Checks for an error in the lookup, which Resume Next would otherwise step past
            ' straight into the removal.
            If (Err.Number = 0) Then
                Settings.TabPages.Remove(tp)
                Settings.SelectedIndex = 0
            End If

        Else

            Settings.SelectedIndex = 0

        End If

Title:

        Err.Clear()

    End Sub


    ''' <summary>
    ''' The saved tab index is read before HideTab runs, so when the initial page is hidden, the
    ''' index counts positions in the shortened tab list. _FormStarting is set before the tab
    ''' changes, and the title is set last.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        On Error Resume Next

        ' The last selected tab index, saved per user; an empty value means none has been saved.
        Dim lastTab As String = Trim(PlainHelper.RegistryRW_STR("HKCU\Software\Selravio\LastMailAndArchiveTab", True, True))

        HideTab()

        _FormStarting = True

        ' Both timers stay off while the tab is being restored.
        StartupTimer.Enabled = False
        LicenseTimer.Enabled = False

        If Trim(lastTab) = "" Then
            Settings.SelectedIndex = 0
        Else
            ' A non-numeric saved value makes CInt fail, and Resume Next then steps into the If
            ' body. The CInt there fails as well, so index 0, chosen by HideTab, stays selected.
            If CInt(lastTab) <> Settings.SelectedIndex Then
                Settings.SelectedIndex = CInt(lastTab)
            End If
        End If

        StartupTimer.Interval = 100
        StartupTimer.Enabled = True

        ' Gives the window a non-blank title, so the switch handlers stop treating a blank title
        ' as start-up. _FormStarting itself is not cleared in this method.
        Me.Text = "Selravio Mail and Archive Configuration"

        PositionComponents()

        Err.Clear()

    End Sub


End Class
