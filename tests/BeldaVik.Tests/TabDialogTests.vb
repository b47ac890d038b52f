' These tests drive the settings window's tabs on the UI thread and check both the controls and
' the registry values each action writes. The tabs covered are the connector tiles that open a
' file editor on a config folder, the SSL switches and ports, the certificate picker, the proxy
' ports dialog and the licence text box. Every dialog is handled by a callback registered with
' WhenOpen before the click that opens it, and the assertions run inside that callback.
' Certificate tests use the personal store, machine-wide when elevated and per-user otherwise, and
' remove what they add.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports Microsoft.Win32

''' <summary>
''' The Connectors tab, the SSL tab, other ports and the Licensing tab.
''' </summary>
Public Class TabDialogTests

    ''' <summary>
    ''' Runs once per connector; the flag chooses the config folder, the tile button, the toggle and
    ''' the registry value together.
    ''' </summary>
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub ConnectorTilesEditTheFilesOfTheirFolderAndSwitchesAreStored(POP3 As Boolean)
        OnUiThread(Sub()
                       Dim Main As Form1 = OpenMain()
                       Main.Settings.SelectedTab = Main.Connectors
                       Dim Folder As String = If(POP3, SetupGUI.POP3ConfigFolder, SetupGUI.ExchangeConfigFolder)
                       ' The file name is appended with no separator, so the folder values must
                       ' end in one; the later count of two files shows the file lands inside the
                       ' folder.
                       File.WriteAllText(Folder & "account.cfg", "user=anna")
                       WhenOpen(Of FileForm)(Sub(Editor)
                                                 ' The list can still be empty right after the editor
                                                 ' opens, so the test pumps messages until items
                                                 ' appear before it selects one.
                                                 Pump(Function() Editor.ListBox1.Items.Count > 0)
                                                 Editor.ListBox1.SelectedItem = "account.cfg"
                                                 Assert.Equal("user=anna", Editor.FileText.Text)
                                                 Editor.FileText.Text = "user=bert"
                                                 Editor.SaveFile.PerformClick()
                                                 Assert.Equal("user=bert", File.ReadAllText(Folder & "account.cfg"))

                                                 ' The name prompt opens from inside the editor, so
                                                 ' its callback is registered before NewFile is
                                                 ' clicked.
                                                 WhenOpen(Of InputB)(Sub(Prompt)
                                                                         Prompt.InputBox.Text = "new.cfg"
                                                                         Prompt.OKButt.PerformClick()
                                                                     End Sub)
                                                 Editor.NewFile.PerformClick()
                                                 ' A new file is created empty on disk and becomes
                                                 ' the selected item at once.
                                                 Assert.Equal("", File.ReadAllText(Folder & "new.cfg"))
                                                 Assert.Equal("new.cfg", Editor.ListBox1.SelectedItem)
                                                 ' Accepting the prompt a second time with no typing
                                                 ' leaves exactly two files, account.cfg and new.cfg,
                                                 ' both on disk and in the list.
                                                 WhenOpen(Of InputB)(Sub(Prompt) Prompt.OKButt.PerformClick())
                                                 Editor.NewFile.PerformClick()
                                                 Assert.Equal(2, Directory.GetFiles(Folder).Length)
                                                 Assert.Equal(2, Editor.ListBox1.Items.Count)
                                             End Sub)
                       If POP3 Then Main.POP3Config.PerformClick() Else Main.ExchangeConfig.PerformClick()
                       ' No editor window remains once the tile click returns.
                       Assert.Empty(Application.OpenForms.OfType(Of FileForm))

                       Dim Switch As CheckBox = If(POP3, Main.POP3Toggle, Main.ExchangeToggle)
                       ' Each toggle writes its own value, "1" when checked and "0" when
                       ' unchecked, as soon as the state changes.
                       Dim Key As String = If(POP3, "HKLM\SOFTWARE\Selravio\POP3\enabled", "HKLM\SOFTWARE\Selravio\SMTP\ExchangeEnabled")
                       Switch.CheckState = CheckState.Checked
                       Assert.Equal("1", GetReg(Key))
                       Switch.CheckState = CheckState.Unchecked
                       Assert.Equal("0", GetReg(Key))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SslTabGetsOneCertificateAndStoresItsSwitchesAndPorts()
        OnUiThread(Sub()
                       Dim Main As Form1 = OpenMain()
                       ' Opening the window already supplies a 40-digit upper-case hex thumbprint
                       ' and shares it between the web server and SMTP fields.
                       Dim Thumbprint As String = Main.SSLCertificate.Text
                       Assert.Matches("^[0-9A-F]{40}$", Thumbprint)
                       Assert.Equal(Thumbprint, Main.SMTPCert.Text)
                       Assert.Equal(Thumbprint, GetReg("HKLM\SOFTWARE\Selravio\WebServer\SSLCertificate"))
                       Main.Dispose()
                       ' The stored thumbprint is deleted and the window reopened; getting the
                       ' same thumbprint back shows that the existing certificate is found again
                       ' and no second one is made.
                       Registry.LocalMachine.OpenSubKey("SOFTWARE\Selravio\WebServer", True).DeleteValue("SSLCertificate")

                       Main = OpenMain()
                       Assert.Equal(Thumbprint, Main.SSLCertificate.Text)
                       Main.Settings.SelectedTab = Main.ssltab
                       Main.EnableSMTP_SSL.CheckState = CheckState.Checked
                       Main.EnableSSL.CheckState = CheckState.Checked
                       Main.sSMTPPort.Text = "4650"
                       Main.SSLPort.Text = "4430"
                       ' Checkboxes and port boxes write to the registry as soon as they change,
                       ' with no save step.
                       Assert.Equal({"1", "1", "4650", "4430"}, {GetReg("HKLM\SOFTWARE\Selravio\SMTP\EnableSSL"), GetReg("HKLM\SOFTWARE\Selravio\WebServer\EnableSSL"),
                                                               GetReg("HKLM\SOFTWARE\Selravio\SMTP\SSLPort"), GetReg("HKLM\SOFTWARE\Selravio\WebServer\SSLPort")})
                       Main.EnableSMTP_SSL.CheckState = CheckState.Unchecked
                       Assert.Equal("0", GetReg("HKLM\SOFTWARE\Selravio\SMTP\EnableSSL"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub SmtpTileStoresTheCertificatePickedFromTheList()
        OnUiThread(Sub()
                       ' Passing True creates the certificate when it is missing, so a second
                       ' certificate is present for the picker to offer.
                       Dim Other As X509Certificate2 = CertificateCreator.Certificate_BySubject(True, "beldavik-picked.example", PlainHelper.IsElevated, True)
                       Dim Store As New X509Store(StoreName.My, If(PlainHelper.IsElevated, StoreLocation.LocalMachine, StoreLocation.CurrentUser))
                       Try
                           Dim Main As Form1 = OpenMain()
                           Main.Settings.SelectedTab = Main.ssltab
                           Assert.NotEqual(Other.Thumbprint, Main.SMTPCert.Text)
                           WhenOpen(Of Form)(Sub(Picker)
                                                 Dim List As ListView = Picker.Controls.OfType(Of ListView)().Single()
                                                 ' The picker lists the default CN=localhost
                                                 ' certificate next to the new one, and the row is
                                                 ' chosen by matching its Subject text.
                                                 Assert.Contains(List.Items.Cast(Of ListViewItem)(), Function(Row) Row.Text = "CN=localhost")
                                                 List.Items.Cast(Of ListViewItem)().Single(Function(Row) Row.Text = Other.Subject).Selected = True
                                                 Picker.AcceptButton.PerformClick()
                                             End Sub, Close:=False)
                           Main.ChooseSMTPCert.PerformClick()
                           Assert.Equal(Other.Thumbprint, Main.SMTPCert.Text)
                           Assert.Equal(Other.Thumbprint, GetReg("HKLM\SOFTWARE\Selravio\SMTP\SSLCertificate"))
                           ' Cancelling the picker leaves the thumbprint already chosen.
                           WhenOpen(Of Form)(Sub(Picker) Picker.CancelButton.PerformClick(), Close:=False)
                           Main.ChooseSMTPCert.PerformClick()
                           Assert.Equal(Other.Thumbprint, Main.SMTPCert.Text)
                       Finally
                           ' Removal sits in Finally, so the extra certificate is removed even
                           ' when an assertion fails.
                           Store.Open(OpenFlags.ReadWrite)
                           Store.Remove(Other)
                           Store.Close()
                       End Try
                   End Sub)
    End Sub

    <Fact>
    Public Sub CertificateIsMadeOnlyWhenAskedAndFoundAgainWithItsKey()
        Const Subject As String = "beldavik-tests.example"
        Dim Store As New X509Store(StoreName.My, If(PlainHelper.IsElevated, StoreLocation.LocalMachine, StoreLocation.CurrentUser))
        Store.Open(OpenFlags.ReadWrite)
        Try
            ' Certificates left over from earlier runs are removed first, so the lookup that
            ' follows finds nothing.
            For Each Old As X509Certificate2 In Store.Certificates.Find(X509FindType.FindBySubjectName, Subject, False)
                Store.Remove(Old)
            Next
            ' With False the call only looks up the certificate and returns Nothing when it is
            ' absent. With True it makes one with a private key, and a second call with True
            ' returns the same thumbprint instead of creating another.
            Assert.Null(CertificateCreator.Certificate_BySubject(False, Subject, PlainHelper.IsElevated, True))
            Dim Made As X509Certificate2 = CertificateCreator.Certificate_BySubject(True, Subject, PlainHelper.IsElevated, True)
            Assert.Equal("CN=" & Subject, Made.Subject)
            Assert.True(Made.HasPrivateKey)
            Assert.Equal(Made.Thumbprint, CertificateCreator.Certificate_BySubject(True, Subject, PlainHelper.IsElevated, True).Thumbprint)
            ' Mono's store removes only what it listed when it was opened.
            Store.Close()
            Store.Open(OpenFlags.ReadWrite)
            Store.Remove(Made)
        Finally
            Store.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OtherPortsAddsShowsAndRemovesProxyEntries()
        OnUiThread(Sub()
                       Dim Main As Form1 = OpenMain()
                       Main.Settings.SelectedTab = Main.ssltab
                       WhenOpen(Of PortForm)(Sub(Ports)
                                                 ' The fields are filled only after Timer1 has
                                                 ' stopped.
                                                 Pump(Function() Not Ports.Timer1.Enabled)
                                                 Ports.SSLName.Text = "mail"
                                                 Ports.SSLListen.Text = "995"
                                                 Ports.SSLPlain.Text = "110"
                                                 ' An empty forward host is stored as "localhost", as
                                                 ' the next assertion shows.
                                                 Ports.SSLForward.Text = ""
                                                 Ports.sslcert.Text = "ABC123"
                                                 Ports.EnablePort.Checked = True
                                                 Ports.ssllocal.Checked = True
                                                 Ports.AddPort.PerformClick()
                                                 Dim Entry As String = "HKLM\Software\Selravio\SSLProxy\mail\"
                                                 ' The inputs are read back value by value. For
                                                 ' example, "995" becomes SSLPort and the two ticked
                                                 ' boxes become "1" for enabled and "1" for
                                                 ' LocalHostOnly.
                                                 Assert.Equal({"995", "110", "localhost", "ABC123", "1", "1"},
                                                              {"SSLPort", "PlainPort", "TargetHost", "SSLCertificate", "enabled", "LocalHostOnly"}.Select(Function(Name) GetReg(Entry & Name)))

                                                 Ports.SSLName.Text = "imap"
                                                 Ports.SSLListen.Text = "993"
                                                 Ports.sslcert.Text = ""
                                                 Ports.EnablePort.Checked = False
                                                 Ports.AddPort.PerformClick()
                                                 ' imap is listed ahead of mail even though it was
                                                 ' added after it.
                                                 Assert.Equal({"imap", "mail"}, Ports.PortList.Items.Cast(Of String))
                                                 Assert.Equal(GetReg("HKLM\SOFTWARE\Selravio\WebServer\SSLCertificate"), Ports.sslcert.Text)

                                                 ' Selecting an entry loads all of its stored values
                                                 ' back into the fields and checkboxes.
                                                 Ports.PortList.SelectedItem = "mail"
                                                 Assert.Equal({"mail", "995", "110", "localhost", "ABC123"}, {Ports.SSLName.Text, Ports.SSLListen.Text, Ports.SSLPlain.Text, Ports.SSLForward.Text, Ports.sslcert.Text})
                                                 Assert.True(Ports.EnablePort.Checked And Ports.ssllocal.Checked)
                                                 ' Cancelling the picker from the ports dialog keeps
                                                 ' the certificate text already in the box.
                                                 WhenOpen(Of Form)(Sub(Picker) Picker.CancelButton.PerformClick(), Close:=False)
                                                 Ports.sslchoose.PerformClick()
                                                 Assert.Equal("ABC123", Ports.sslcert.Text)
                                                 Ports.RemovePort.PerformClick()
                                                 Assert.Equal({"imap"}, Ports.PortList.Items.Cast(Of String))
                                                 ' Removing an entry also deletes its registry
                                                 ' subkey, so only imap is left under SSLProxy.
                                                 Assert.Equal({"imap"}, Registry.LocalMachine.OpenSubKey("Software\Selravio\SSLProxy").GetSubKeyNames())
                                             End Sub)
                       Main.otherSSL.PerformClick()
                   End Sub)
    End Sub

    <Fact>
    Public Sub PastedKeyIsStoredAndNoLicenceIsCounted()
        OnUiThread(Sub()
                       Dim Main As Form1 = OpenMain()
                       Main.Settings.SelectedTab = Main.lictab
                       Main.lictext.Text = "KEY-ONE,KEY-TWO"
                       ' Comma-separated keys pasted into the box are stored as CSV and read back
                       ' through LicKey, and none of them counts as a licence.
                       Assert.Equal("KEY-ONE,KEY-TWO", New LicKey("PhiNieJoe").RegistryLicenseCSV(LicKey.Products.Mail))
                       Assert.Equal("Current Licenses: 0", Main.LicenseLabel.Text)

                       ' Six groups of nine letters joined by dashes make a 59-character single
                       ' key, which is stored as the LicenseKey value while the licensed count
                       ' stays 0.
                       Dim SingleKey As String = String.Join("-", Enumerable.Repeat("ABCDEFGHI", 6))
                       Main.lictext.Text = SingleKey
                       Assert.Equal(SingleKey, PlainHelper.LicenseKey)
                       Assert.Equal(SingleKey, GetReg("HKLM\Software\Selravio\Mail\LicenseKey"))
                       Assert.Equal(0, PlainHelper.LicensedHighestCount)
                   End Sub)
    End Sub

End Class
