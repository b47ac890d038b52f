' Opens Form1 as the program does and checks how it loads, shows and stores its settings. The
' ports, relay host, checkboxes and last-used tab come from the registry, and each edit is written
' back at once. Open sets the HideInitialTab flag first, so the form starts past the first-start
' tab. It then runs an optional Prepare step to seed values before the form reads them. The port
' boxes' key filter and the localhost link labels are checked on the same form.
Imports System.Reflection

''' <summary>
''' Start, the Settings tab and the localhost labels, through Form1 as the program opens it.
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' Prepare runs after the flag is set and before OpenMain, so the form reads the seeded values
    ''' during its own load.
    ''' </summary>
    Private Shared Function Open(Optional Prepare As Action = Nothing) As Form1
        SetReg("HKLM\Software\Selravio\SMTP\HideInitialTab", 1)
        If Prepare IsNot Nothing Then Prepare()
        Return OpenMain()
    End Function

    <Fact>
    Public Sub StartShowsStoredSettingsAndTheLastTab()
        OnUiThread(Sub()
                       Dim Main As Form1 = Open(Sub()
                                                    ' The last tab is read from the per-user hive, and
                                                    ' the other settings from the machine hive.
                                                    SetReg("HKCU\Software\Selravio\LastMailAndArchiveTab", 2)
                                                    SetReg("HKLM\SOFTWARE\Selravio\WebServer\Port", 8090)
                                                    SetReg("HKLM\SOFTWARE\Selravio\SMTP\SSLPort", 4650)
                                                    SetReg("HKLM\SOFTWARE\Selravio\WebServer\SSLPort", 4430)
                                                    SetReg("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenPort", 2526)
                                                    SetReg("HKLM\SOFTWARE\Selravio\SMTP\RelayPort", 587)
                                                    SetReg("HKLM\SOFTWARE\Selravio\SMTP\RelayHost", "relay.example")
                                                    SetReg("HKLM\SOFTWARE\Selravio\SMTP\RelayHostForceSSL", 1)
                                                End Sub)
                       Assert.Equal({"8090", "4650", "4430", "2526", "587", "relay.example"}, {Main.WebPort.Text, Main.sSMTPPort.Text, Main.SSLPort.Text, Main.ProxyListenPort.Text, Main.RelayPort.Text, Main.RelayHost.Text})
                       Assert.True(Main.RelayHostForceSSL.Checked)
                       ' LocalHostOnly was never set, so its box starts unchecked.
                       Assert.False(Main.WebServerLocalHostOnly.Checked)
                       Assert.Equal(2, Main.Settings.SelectedIndex)
                   End Sub)
    End Sub

    <Fact>
    Public Sub EmptyOrUnusableValuesShowTheDefaults()
        OnUiThread(Sub()
                       Dim Main As Form1 = Open(Sub()
                                                    SetReg("HKLM\SOFTWARE\Selravio\WebServer\Port", "abc")
                                                    SetReg("HKLM\SOFTWARE\Selravio\SMTP\SSLPort", 0)
                                                    SetReg("HKLM\SOFTWARE\Selravio\SMTP\RelayHost", " ")
                                                End Sub)
                       ' Every unusable value falls back to its default: "abc" and 0 as ports, and
                       ' a blank host as "mx". Values that were never set, such as the proxy and
                       ' relay ports here, also show their defaults.
                       Assert.Equal({"8081", "465", "443", "2525", "25", "mx"}, {Main.WebPort.Text, Main.sSMTPPort.Text, Main.SSLPort.Text, Main.ProxyListenPort.Text, Main.RelayPort.Text, Main.RelayHost.Text})
                   End Sub)
    End Sub

    <Fact>
    Public Sub TypedSettingsAreStoredAtOnce()
        OnUiThread(Sub()
                       Dim Main As Form1 = Open()
                       Main.WebPort.Text = "8090"
                       Main.ProxyListenPort.Text = "2526"
                       Main.RelayPort.Text = "587"
                       Main.RelayHost.Text = "relay.example"
                       ' Changing CheckState stores the value at once, with a checked box stored
                       ' as "1".
                       Main.WebServerLocalHostOnly.CheckState = CheckState.Checked
                       Main.ProxyListenLocalHostOnly.CheckState = CheckState.Checked
                       Main.RelayHostForceSSL.CheckState = CheckState.Checked
                       Assert.Equal({"8090", "2526", "587", "relay.example", "1", "1", "1"},
                                    {GetReg("HKLM\SOFTWARE\Selravio\WebServer\Port"), GetReg("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenPort"),
                                     GetReg("HKLM\SOFTWARE\Selravio\SMTP\RelayPort"), GetReg("HKLM\SOFTWARE\Selravio\SMTP\RelayHost"),
                                     GetReg("HKLM\SOFTWARE\Selravio\WebServer\LocalHostOnly"), GetReg("HKLM\SOFTWARE\Selravio\SMTP\ProxyListenLocalHostOnly"),
                                     GetReg("HKLM\SOFTWARE\Selravio\SMTP\RelayHostForceSSL")})
                       ' Unchecking stores "0", so the value is overwritten rather than deleted.
                       Main.RelayHostForceSSL.CheckState = CheckState.Unchecked
                       Assert.Equal("0", GetReg("HKLM\SOFTWARE\Selravio\SMTP\RelayHostForceSSL"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub BlankHostStoresMxAndUnusablePortsStoreNothing()
        OnUiThread(Sub()
                       Dim Main As Form1 = Open()
                       ' An empty host is written as "mx", its default.
                       Main.RelayHost.Text = ""
                       Main.RelayPort.Text = "abc"
                       Main.WebPort.Text = "0"
                       Assert.Equal("mx", GetReg("HKLM\SOFTWARE\Selravio\SMTP\RelayHost"))
                       ' Unusable ports, whether a word or zero, leave the stored value reading
                       ' back as empty instead of as a number.
                       Assert.Equal("", GetReg("HKLM\SOFTWARE\Selravio\SMTP\RelayPort"))
                       Assert.Equal("", GetReg("HKLM\SOFTWARE\Selravio\WebServer\Port"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub PortBoxesLetDigitsAndBackspaceThrough()
        OnUiThread(Sub()
                       Dim Main As Form1 = Open()
                       ' OnKeyPress is protected on Control, so reflection is used to call it.
                       ' This raises KeyPress and runs each box's handlers with an event args
                       ' object the test can inspect afterwards.
                       Dim OnKeyPress As MethodInfo = GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic)
                       For Each Box As TextBox In {Main.WebPort, Main.ProxyListenPort, Main.RelayPort, Main.sSMTPPort, Main.SSLPort}
                           ' ChrW(8) is backspace. A digit and backspace must pass, while a letter
                           ' and a minus sign must be blocked.
                           For Each Key As Char In {"7"c, ChrW(8), "a"c, "-"c}
                               Dim Press As New KeyPressEventArgs(Key)
                               OnKeyPress.Invoke(Box, {Press})
                               ' Handled is True for a blocked key, so each passing key must leave
                               ' Not Handled True.
                               Assert.Equal(Key <> "a"c And Key <> "-"c, Not Press.Handled)
                           Next
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub LocalhostLabelsFollowTheWebPort()
        OnUiThread(Sub()
                       ' Port 8123 is stored before opening, so the labels start from the stored
                       ' port.
                       Dim Main As Form1 = Open(Sub() SetReg("HKLM\SOFTWARE\Selravio\WebServer\Port", 8123))
                       Dim Labels = {Main.InitialWebLink, Main.SettingsWebLink, Main.ConfigWebLink, Main.ServerWebLink, Main.ConnectorsWebLink, Main.LicenseWebLink}
                       Assert.All(Labels, Sub(Label) Assert.Equal("http://localhost:8123", Label.Text))
                       ' Typing a new port updates all six labels straight away.
                       Main.WebPort.Text = "9000"
                       Assert.All(Labels, Sub(Label) Assert.Equal("http://localhost:9000", Label.Text))
                   End Sub)
    End Sub

End Class
