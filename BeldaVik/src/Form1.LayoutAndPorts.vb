Imports System.Security.AccessControl
Imports System.Net.NetworkInformation
Imports System.Net.Sockets

Partial Public Class Form1
    Inherits MetroFramework.Forms.MetroForm

    Private Sub PositionComponents()
        ' Errors in this routine never stop it: a failing statement is skipped and layout goes on
        ' with the next one, so a missing or misplaced control leaves only its own lines undone.
        On Error Resume Next
        Dim AddToX As Integer = 5
        Dim BaseButtonX As Integer = 0
        ' The last tab index is read from the per-user hive. A blank value selects the first tab;
        ' a value that does not convert to an Integer fails in both conversions and leaves the
        ' current tab selected.
        Dim LiveLastTab As String = Trim(RegistryRW_STR("HKCU\Software\Selravio\LastMailAndArchiveTab", True, True))
        If Trim(LiveLastTab) = "" Then
            Settings.SelectedIndex = 0
        Else
            If CType(LiveLastTab, Integer) <> Settings.SelectedIndex Then
                Settings.SelectedIndex = CType(LiveLastTab, Integer)
            End If
        End If
        ' The vertical gap between the first two label rows becomes the row pitch for the proxy
        ' and relay rows. With MetroLabel1 at 20 and MetroLabel3 at 50 the pitch is 30, so
        ' MetroLabel4 lands at MetroLabel2.Top + 30.
        _FirstLabelDistances = MetroLabel3.Top - MetroLabel1.Top
        ' Bottom-aligns the input with its label: label top 20, label height 19 and control height
        ' 23 give a control top of 16, so both bottoms sit at 39.
        WebServerLocalHostOnly.Top = MetroLabel1.Top + MetroLabel1.Height - WebServerLocalHostOnly.Height
        WebPort.Top = MetroLabel3.Top + MetroLabel3.Height - WebPort.Height
        ' When the pitch is zero or negative, the proxy and relay rows keep their designed
        ' positions.
        If _FirstLabelDistances > 0 Then
            'MetroLabel2.Top stays the same
            MetroLabel4.Top = MetroLabel2.Top + _FirstLabelDistances
            ProxyListenLocalHostOnly.Top = MetroLabel2.Top + MetroLabel2.Height - ProxyListenLocalHostOnly.Height
            ProxyListenPort.Top = MetroLabel4.Top + MetroLabel4.Height - ProxyListenPort.Height
            MetroLabel6.Top = MetroLabel5.Top + _FirstLabelDistances
            MetroLabel7.Top = MetroLabel6.Top + _FirstLabelDistances
            RelayHost.Top = MetroLabel5.Top + MetroLabel5.Height - RelayHost.Height
            RelayPort.Top = MetroLabel6.Top + MetroLabel6.Height - RelayPort.Height
            RelayHostForceSSL.Top = MetroLabel7.Top + MetroLabel7.Height - RelayHostForceSSL.Height
        End If
        UDMappings.Text = "User and Domain" & vbNewLine & "Mappings"
        'General: Align all fields with same left offset
        MetroLabel2.Left = MetroLabel1.Left
        MetroLabel3.Left = MetroLabel1.Left
        MetroLabel4.Left = MetroLabel1.Left
        MetroLabel5.Left = MetroLabel1.Left
        MetroLabel6.Left = MetroLabel1.Left
        MetroLabel7.Left = MetroLabel1.Left
        MetroLabel14.Left = MetroLabel1.Left
        MetroLabel15.Left = MetroLabel1.Left
        MetroLabel16.Left = MetroLabel1.Left
        MetroLabel17.Left = MetroLabel1.Left
        MetroLabel18.Left = MetroLabel1.Left
        MetroLabel19.Left = MetroLabel1.Left
        'General: Position certs
        MetroLabel18.Top = MetroLabel16.Top + Math.Abs(MetroLabel14.Top - MetroLabel16.Top)
        EnableSMTP_SSL.Top = MetroLabel14.Top
        sSMTPPort.Top = MetroLabel16.Top
        SMTPCert.Top = MetroLabel18.Top
        ChooseSMTPCert.Top = SMTPCert.Top + Math.Abs(MetroLabel14.Top - MetroLabel16.Top)
        EnableSSL.Top = MetroLabel17.Top
        MetroLabel15.Top = MetroLabel17.Top + Math.Abs(MetroLabel14.Top - MetroLabel16.Top)
        MetroLabel19.Top = MetroLabel15.Top + Math.Abs(MetroLabel14.Top - MetroLabel16.Top)
        EnableSSL.Top = MetroLabel17.Top
        SSLPort.Top = MetroLabel15.Top
        SSLCertificate.Top = MetroLabel19.Top
        ChooseWebCert.Top = SSLCertificate.Top + Math.Abs(MetroLabel14.Top - MetroLabel16.Top)
        'General: Align certs
        EnableSMTP_SSL.Left = WebServerLocalHostOnly.Left
        ' Each value field is right-aligned with the toggle above it. Its left edge is the
        ' toggle's right edge minus its own width, so fields of different widths end at the same
        ' x.
        sSMTPPort.Left = EnableSMTP_SSL.Left + EnableSMTP_SSL.Width - sSMTPPort.Width
        SMTPCert.Left = EnableSMTP_SSL.Left + EnableSMTP_SSL.Width - SMTPCert.Width
        ChooseSMTPCert.Left = EnableSMTP_SSL.Left + EnableSMTP_SSL.Width - ChooseSMTPCert.Width
        EnableSSL.Left = WebServerLocalHostOnly.Left
        SSLPort.Left = EnableSMTP_SSL.Left + EnableSMTP_SSL.Width - SSLPort.Width
        SSLCertificate.Left = EnableSMTP_SSL.Left + EnableSMTP_SSL.Width - SSLCertificate.Width
        ChooseWebCert.Left = EnableSMTP_SSL.Left + EnableSMTP_SSL.Width - ChooseWebCert.Width
        liclabel.Left = MetroLabel1.Left
        LicenseLabel.Left = liclabel.Left
        lictext.Left = liclabel.Left
        ' The other tabs' Save & Restart tiles are stacked on SettingsSaveRestart's exact bounds, so
        ' every tab's tile occupies the same spot.
        LicenseSaveRestart.Location = SettingsSaveRestart.Location : LicenseSaveRestart.Size = SettingsSaveRestart.Size
        ConfigSaveRestart.Location = SettingsSaveRestart.Location : ConfigSaveRestart.Size = SettingsSaveRestart.Size
        ServerSaveRestart.Location = SettingsSaveRestart.Location : ServerSaveRestart.Size = SettingsSaveRestart.Size
        ConnectorsSaveRestart.Location = SettingsSaveRestart.Location : ConnectorsSaveRestart.Size = SettingsSaveRestart.Size

        ' The license text is stretched so that its right edge meets the right edge of the stacked
        ' tiles.
        lictext.Width = LicenseSaveRestart.Left + LicenseSaveRestart.Width - lictext.Left

        'Archive Tab
        LocalIPs.Width = LocalDomains.Width : Endpoints.Width = LocalDomains.Width
        LocalIPs.Height = LocalDomains.Height : Endpoints.Height = LocalDomains.Height
        LocalIPs.Top = LocalDomains.Top : Endpoints.Top = LocalDomains.Top
        ' The gap is 20% of the room right of the tile, and BaseButtonX is the tile's right edge.
        ' With Settings.Width 700 and a tile right edge of 600, AddToX is 20 and each button is
        ' (600 - 60) \ 3 = 180 wide. The width is positive only while BaseButtonX exceeds 3 *
        ' AddToX.
        AddToX = CType((Settings.Width - (ConfigSaveRestart.Left + ConfigSaveRestart.Width)) * 0.2, Integer)
        BaseButtonX = ConfigSaveRestart.Left + ConfigSaveRestart.Width
        ' Spaces in the caption become line breaks, so multi-word captions stack one word per line
        ' on the tall buttons.
        LocalDomains.Text = Replace(LocalDomains.Text, " ", vbNewLine)
        LocalDomains.Width = ((BaseButtonX - (3 * AddToX))) \ 3
        LocalDomains.Left = AddToX
        ' ServerByDomain takes the same grid cell as LocalDomains.
        ServerByDomain.Size = LocalDomains.Size : ServerByDomain.Location = LocalDomains.Location
        ServerByDomain.Text = "Server" & vbNewLine & "by Domain"

        LocalIPs.Text = Replace(LocalIPs.Text, " ", vbNewLine)
        LocalIPs.Width = LocalDomains.Width
        ' The second column starts one button width plus one gap to the right. In the example
        ' above the columns begin at 20, 220 and 420.
        LocalIPs.Left = LocalDomains.Left + LocalDomains.Width + AddToX
        ServerByUser.Size = LocalIPs.Size : ServerByUser.Location = LocalIPs.Location
        ServerByUser.Text = "Server" & vbNewLine & "by User"

        Endpoints.Text = Replace(Endpoints.Text, " ", vbNewLine)
        Endpoints.Top = LocalIPs.Top
        Endpoints.Width = LocalDomains.Width
        Endpoints.Left = LocalIPs.Left + LocalIPs.Width + AddToX

        DomainWL.Text = Replace(DomainWL.Text, " ", vbNewLine)
        ' The second row sits one AddToX gap below the first row's bottom edge.
        DomainWL.Top = LocalDomains.Top + LocalDomains.Height + AddToX
        DomainWL.Left = LocalDomains.Left
        DomainWL.Width = LocalDomains.Width
        DomainWL.Height = LocalDomains.Height

        DomainBL.Text = Replace(DomainBL.Text, " ", vbNewLine)
        DomainBL.Top = DomainWL.Top
        DomainBL.Left = DomainWL.Left + DomainWL.Width + AddToX
        DomainBL.Width = DomainWL.Width
        DomainBL.Height = DomainWL.Height

        IPWL.Text = Replace(IPWL.Text, " ", vbNewLine)
        ' IPWL, IPBL and AutoBL form the third row. IPBL and AutoBL take their top from DomainBL,
        ' which shares DomainWL's top, so the row stays level.
        IPWL.Top = DomainWL.Top + DomainWL.Height + AddToX
        IPWL.Left = LocalDomains.Left
        IPWL.Width = LocalDomains.Width
        IPWL.Height = DomainBL.Height


        IPBL.Text = Replace(IPBL.Text, " ", vbNewLine)
        IPBL.Top = DomainBL.Top + DomainBL.Height + AddToX
        IPBL.Left = IPWL.Left + IPWL.Width + AddToX
        IPBL.Width = IPWL.Width
        IPBL.Height = IPWL.Height

        AutoBL.Text = Replace(AutoBL.Text, " ", vbNewLine)
        AutoBL.Top = DomainBL.Top + DomainBL.Height + AddToX
        AutoBL.Left = IPBL.Left + IPBL.Width + AddToX
        AutoBL.Width = IPWL.Width
        AutoBL.Height = IPWL.Height

        'Connector Tab
        POP3Label.Left = MetroLabel1.Left : POP3Label.Top = MetroLabel1.Top
        ExchangeLabel.Left = MetroLabel1.Left : ExchangeLabel.Top = MetroLabel3.Top

        ExchangeToggle.Left = WebServerLocalHostOnly.Left : POP3Toggle.Left = WebServerLocalHostOnly.Left
        POP3Config.Left = LocalDomains.Left : POP3Config.Top = DomainWL.Top : POP3Config.Size = LocalDomains.Size
        POP3Config.Text = "Configure" & vbNewLine & "POP3 Connector"
        ExchangeConfig.Left = LocalIPs.Left : ExchangeConfig.Top = DomainBL.Top : ExchangeConfig.Size = LocalIPs.Size
        ExchangeConfig.Text = "Configure" & vbNewLine & "Exchange Connector"

        LicenseSaveRestart.Location = SettingsSaveRestart.Location : LicenseSaveRestart.Size = SettingsSaveRestart.Size
        ConfigSaveRestart.Location = SettingsSaveRestart.Location : ConfigSaveRestart.Size = SettingsSaveRestart.Size
        ServerSaveRestart.Location = SettingsSaveRestart.Location : ServerSaveRestart.Size = SettingsSaveRestart.Size
        ConnectorsSaveRestart.Location = SettingsSaveRestart.Location : ConnectorsSaveRestart.Size = SettingsSaveRestart.Size

        otherSSL.Text = "Configure" & vbNewLine & "other ports" : otherSSL.Left = MetroLabel19.Left : otherSSL.Top = ChooseWebCert.Top
        ' UDMappings and LibraryIDs take over the IPWL and DomainWL cells.
        UDMappings.Location = IPWL.Location : UDMappings.Size = IPWL.Size
        LibraryIDs.Location = DomainWL.Location : LibraryIDs.Size = DomainWL.Size

        ' PositionHTML reads positions set above, so it has to run last.
        PositionHTML()
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Each HTML label is left-aligned with a leading control of its tab and bottom-aligned with
    ''' that tab's tile, so it must run after PositionComponents has placed those controls.
    ''' </summary>
    Private Sub PositionHTML()
        On Error Resume Next
        InitialWebLink.Left = MetroLabel12.Location.X
        InitialWebLink.Top = InitialSaveRestart.Top + InitialSaveRestart.Height - InitialWebLink.Height
        SettingsWebLink.Left = MetroLabel1.Location.X
        SettingsWebLink.Top = SettingsSaveRestart.Top + SettingsSaveRestart.Height - SettingsWebLink.Height
        ConfigWebLink.Left = LocalDomains.Location.X
        ConfigWebLink.Top = ConfigSaveRestart.Top + ConfigSaveRestart.Height - ConfigWebLink.Height
        ServerWebLink.Left = ServerByDomain.Location.X
        ServerWebLink.Top = ServerSaveRestart.Top + ServerSaveRestart.Height - ServerWebLink.Height
        ConnectorsWebLink.Left = POP3Config.Location.X
        ConnectorsWebLink.Top = ConnectorsSaveRestart.Top + ConnectorsSaveRestart.Height - ConnectorsWebLink.Height
        LicenseWebLink.Left = liclabel.Location.X
        LicenseWebLink.Top = LicenseSaveRestart.Top + LicenseSaveRestart.Height - LicenseWebLink.Height
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Processes pending window messages once the worker has finished; any error is discarded.
    ''' </summary>
    Private Sub ServiceWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        On Error Resume Next
        System.Windows.Forms.Application.DoEvents()
        Err.Clear()
    End Sub
    ''' <summary>
    ''' The timer is disabled first, so layout and loading run only once. _FormStarting is cleared
    ''' only after LoadSettings, so text changes made while loading are not written back to the
    ''' registry.
    ''' </summary>
    Private Sub StartupTimer_Tick(sender As Object, e As EventArgs) Handles StartupTimer.Tick
        On Error Resume Next
        StartupTimer.Enabled = False
        PositionComponents()
        LoadSettings()
        _FormStarting = False
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Setting Handled to True discards the key, so only characters that IsNumber accepts reach the
    ''' box. Pasted text does not pass through this check and is filtered later by the conversion in
    ''' TextChanged.
    ''' </summary>
    Private Sub WebPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles WebPort.KeyPress
        On Error Resume Next
        If IsNumber(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' Delegates to SetupGUI.IsNumber. If that call raises an error, the function returns its
    ''' default of False and the key is rejected.
    ''' </summary>
    Private Function IsNumber(ByRef InputChar As Char) As Boolean
        On Error Resume Next
        IsNumber = SetupGUI.IsNumber(InputChar)
        Err.Clear()
    End Function
    Private Sub ProxyListenPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ProxyListenPort.KeyPress
        On Error Resume Next
        If IsNumber(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
        Err.Clear()
    End Sub
    Private Sub RelayPort_KeyPress(sender As Object, e As KeyPressEventArgs) Handles RelayPort.KeyPress
        On Error Resume Next
        If IsNumber(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
        Err.Clear()
    End Sub
    ''' <summary>
    ''' The blank check reads the form's own Text, not the port box. When it is blank, _FormStarting
    ''' is set, and all three port handlers stop saving until it is cleared again.
    ''' </summary>
    Private Sub RelayPort_TextChanged(sender As Object, e As EventArgs) Handles RelayPort.TextChanged
        On Error Resume Next
        Dim NewPort As Integer = 0
        If Trim(Me.Text) = "" Then _FormStarting = True
        ' Saving happens only outside LoadSettings, outside a save already in progress for this
        ' box, and after startup has finished.
        If _LoadSettingsLock = False And _RelayPortLock = False And _FormStarting = False Then
            _RelayPortLock = True
            ' Err is cleared first, so Err.Number afterward reflects only the string-to-Integer
            ' conversion. An empty, non-numeric or too-large value raises an error and leaves
            ' NewPort at 0, and nothing is written.
            Err.Clear()
            NewPort = RelayPort.Text
            If NewPort > 0 And Err.Number = 0 Then
                ' Every accepted keystroke is saved. Typing 2525 writes 2, 25, 252 and then 2525;
                ' a text of 0 is skipped because only positive values are written.
                RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\RelayPort", True, True) = NewPort
            End If
            _RelayPortLock = False
        End If
        Err.Clear()
    End Sub
    Private Sub ProxyListenPort_TextChanged(sender As Object, e As EventArgs) Handles ProxyListenPort.TextChanged
        On Error Resume Next
        Dim NewPort As Integer = 0
        If Trim(Me.Text) = "" Then _FormStarting = True
        If _LoadSettingsLock = False And _ProxyListenPortLock = False And _FormStarting = False Then
            _ProxyListenPortLock = True
            Err.Clear()
            ' Follows the same conversion and positive-value rule as the relay port, saved under
            ' the proxy listen key.
            NewPort = ProxyListenPort.Text
            If NewPort > 0 And Err.Number = 0 Then
                RegistryRW_STR("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenPort", True, True) = NewPort
            End If
            _ProxyListenPortLock = False
        End If
        Err.Clear()
    End Sub
    Private Sub WebPort_TextChanged(sender As Object, e As EventArgs) Handles WebPort.TextChanged
        On Error Resume Next
        Dim NewPort As Integer = 0
        If Trim(Me.Text) = "" Then _FormStarting = True
        If _LoadSettingsLock = False And _WebPortLock = False And _FormStarting = False Then
            _WebPortLock = True
            Err.Clear()
            ' Follows the same conversion and positive-value rule as the relay port.
            NewPort = WebPort.Text
            If NewPort > 0 And Err.Number = 0 Then
                'Change ALL HTML LABELS FIRST
                ChangeHTMLLabelPort(NewPort)
                RegistryRW_STR("HKLM\SOFTWARE\Selravio\WebServer\Port", True, True) = NewPort
            End If
            _WebPortLock = False
        End If
        Err.Clear()
    End Sub
    Private Sub SettingsSaveRestart_Click(sender As Object, e As EventArgs) Handles SettingsSaveRestart.Click
        On Error Resume Next
        ' A click starts a save and restart only while the tile is enabled.
        If SettingsSaveRestart.Enabled = True Then
            SaveAndRestartService()
        End If
        Err.Clear()
    End Sub
End Class
