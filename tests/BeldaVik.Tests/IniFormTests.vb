' Drives the mapping editor form (iniform) and the host form (server) through their controls, and
' checks the INI files they write under SetupGUI's folders after each click or keystroke.
' OpenEditor and Add form the shared path. OpenEditor builds an editor for one ActionType, shows
' it and lets its Timer1 finish. Add fills the name and value boxes and presses the add tile. Each
' assertion reads the whole file again through Lines, so it checks the exact lines and their
' order, and a missing file counts as no lines. Tests that open a form from another form register
' WhenOpen before the click that opens it.
Imports System.IO

''' <summary>
''' The Server tab's mapping editors and their INI files; the server form they open.
''' </summary>
Public Class IniFormTests

    ''' <summary>
    ''' A missing file yields an empty array instead of an exception, so a test can assert that
    ''' nothing was written even when the file does not exist.
    ''' </summary>
    Private Shared Function Lines(FilePath As String) As String()
        Return If(File.Exists(FilePath), File.ReadAllLines(FilePath), New String() {})
    End Function

    ''' <summary>
    ''' Every action gets the "Mappings" title. The assertions run only once Pump's condition holds,
    ''' with Timer1 switched off, so the editor's timed start-up has already run.
    ''' </summary>
    Private Shared Function OpenEditor(Action As iniform.ActionType) As iniform
        Dim Editor As New iniform("Mappings", Action)
        Editor.Show()
        Pump(Function() Not Editor.Timer1.Enabled)
        Return Editor
    End Function

    ''' <summary>
    ''' Both boxes are set before the click because the add tile reads them at that moment, and the
    ''' click alone writes the file.
    ''' </summary>
    Private Shared Sub Add(Editor As iniform, Name As String, Value As String)
        Editor.ItemName.Text = Name
        Editor.ItemValue.Text = Value
        Editor.add2list.PerformClick()
    End Sub

    <Fact>
    Public Sub ServerByDomainTileAddsEditsAndRemovesAMapping()
        OnUiThread(Sub()
                       Dim Main As Form1 = OpenMain()
                       Main.Settings.SelectedTab = Main.tab_server
                       Dim IniFile As String = SetupGUI.ConfigFolder & "ServerByDomain.ini"
                       ' The handler is registered before the tile is clicked, because the click
                       ' opens the editor and the checks must run while it is open.
                       WhenOpen(Of iniform)(Sub(Editor)
                                                Pump(Function() Not Editor.Timer1.Enabled)
                                                Assert.Equal(New Drawing.Rectangle(35, 82, 276, 432), Editor.ListBox1.Bounds)
                                                ' The name is typed as "Example.org", but the next
                                                ' two checks expect "example.org", so the key is
                                                ' lower-cased in both the file and the list.
                                                Add(Editor, "Example.org", "mx1")
                                                Assert.Equal({"[Mapping]", "example.org=mx1"}, Lines(IniFile))
                                                Assert.Equal({"example.org"}, Items(Editor.ListBox1))
                                                ' Adding the same key with mx2 replaces its line
                                                ' instead of adding a second one, so the file still
                                                ' holds one entry.
                                                Add(Editor, "example.org", "mx2")
                                                Assert.Equal({"[Mapping]", "example.org=mx2"}, Lines(IniFile))
                                                Editor.ListBox1.SelectedIndex = 0
                                                ' Removing the only entry leaves the section header
                                                ' behind, so the file keeps "[Mapping]" with no
                                                ' entries.
                                                Editor.removefrom.PerformClick()
                                                Assert.Equal({"[Mapping]"}, Lines(IniFile))
                                                Assert.Empty(Items(Editor.ListBox1))
                                            End Sub)
                       Main.ServerByDomain.PerformClick()
                       ' This runs after the editor has closed, and the file is still on disk.
                       Assert.True(File.Exists(IniFile))
                   End Sub)
    End Sub

    ''' <summary>
    ''' LibraryIDs keeps the ID (typed in the value box) as the key and the e-mail as its value.
    ''' </summary>
    <Theory>
    <InlineData(iniform.ActionType.ServerByUser, "ServerByUser.ini", "anna@example.org", "mx1", "mx2", "Mapping", "anna@example.org")>
    <InlineData(iniform.ActionType.UserMapping, "UserMapping.ini", "old.example", "new.example", "other.example", "Mapping", "old.example")>
    <InlineData(iniform.ActionType.LibraryIDs, "WebIDs.ini", "anna@example.org", "lib1", "lib1", "WebID", "lib1")>
    Public Sub EachEditorAddsEditsAndRemovesAnEntry(Action As iniform.ActionType, FileName As String, Name As String, Value As String, NewValue As String, Section As String, Listed As String)
        OnUiThread(Sub()
                       Dim Editor As iniform = OpenEditor(Action)
                       Dim IniFile As String = SetupGUI.ConfigFolder & FileName
                       ' For LibraryIDs the key and value swap places. A name that is an e-mail
                       ' address and a value of "lib1" give "lib1=" followed by that address,
                       ' which is why the Listed column shows "lib1".
                       Dim Entry As Func(Of String, String, String) = Function(N, V) If(Action = iniform.ActionType.LibraryIDs, V & "=" & N, N & "=" & V)
                       Add(Editor, Name, Value)
                       Assert.Equal({"[" & Section & "]", Entry(Name, Value)}, Lines(IniFile))
                       Assert.Equal({Listed}, Items(Editor.ListBox1))
                       ' LibraryIDs keys on the ID, so this edit keeps "lib1" and changes the
                       ' e-mail, while the other editors keep the name and change the value. In
                       ' both cases the next check expects one entry that was replaced, not a
                       ' second one.
                       Dim Edited As String = If(Action = iniform.ActionType.LibraryIDs, "bert@example.org", Name)
                       Add(Editor, Edited, NewValue)
                       Assert.Equal({"[" & Section & "]", Entry(Edited, NewValue)}, Lines(IniFile))
                       Editor.ListBox1.SelectedIndex = 0
                       Editor.removefrom.PerformClick()
                       Assert.Equal({"[" & Section & "]"}, Lines(IniFile))
                   End Sub)
    End Sub

    <Fact>
    Public Sub LibraryIDsStripSeparatorsAndServerByUserRefusesANameWithoutAt()
        OnUiThread(Sub()
                       Dim Library As iniform = OpenEditor(iniform.ActionType.LibraryIDs)
                       ' Typing is filtered as it happens. Dots, "@", slashes, backslashes and
                       ' commas are dropped, so "a.b@c/d\e,f" reads back as "abcdef".
                       Library.ItemValue.Text = "a.b@c/d\e,f"
                       Assert.Equal("abcdef", Library.ItemValue.Text)

                       Dim ByUser As iniform = OpenEditor(iniform.ActionType.ServerByUser)
                       ByUser.ItemValue.Text = "mx1"
                       ByUser.ItemName.Text = "anna"
                       ' Neither name contains "@", so both adds are refused and the file is never
                       ' written, which Lines reports as no lines.
                       ByUser.add2list.PerformClick()
                       ByUser.ItemName.Text = "bert"
                       ByUser.ItemValue.Text = "mx2"
                       ByUser.add2list.PerformClick()
                       Assert.Empty(Lines(SetupGUI.ConfigFolder & "ServerByUser.ini"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub EditServerWritesTheHostFile()
        OnUiThread(Sub()
                       Dim Editor As iniform = OpenEditor(iniform.ActionType.ServerByDomain)
                       Dim HostFile As String = SetupGUI.HostConfigFolder & "mx1.ini"
                       Editor.ItemName.Text = "example.org"
                       Editor.ItemValue.Text = "mx1"
                       ' The server form is opened for the host name in ItemValue, and its file is
                       ' already seeded with that server name and the default port 25.
                       WhenOpen(Of server)(Sub(Host)
                                               Pump(Function() Host.servername.Text <> "")
                                               Assert.Equal({"mx1", "25"}, {Host.servername.Text, Host.port.Text})
                                               Assert.Equal({"[SMTP]", "Server=mx1", "Port=25"}, Lines(HostFile))
                                               Host.servername.Text = "smtp.example.org"
                                               Host.port.Text = "587"
                                               Host.SSLToggle.Checked = True
                                               Host.username.Text = "anna"
                                               Host.password.Text = "secret"
                                               ' Each edit is written at once. Checking the SSL
                                               ' toggle adds UseSSL=1 under [SMTP], and the user
                                               ' fields start a [Generic] section.
                                               Assert.Equal({"[SMTP]", "Server=smtp.example.org", "Port=587", "UseSSL=1", "[Generic]", "Username=anna", "Password=secret"}, Lines(HostFile))
                                               Host.password.Text = ""
                                               ' An emptied password is stored as the word "none",
                                               ' not as an empty value.
                                               Assert.Contains("Password=none", Lines(HostFile))
                                           End Sub)
                       Editor.EditServer.PerformClick()
                       Assert.True(File.Exists(HostFile))
                   End Sub)
    End Sub

    <Fact>
    Public Sub ServerFormNormalisesStoredValuesAndRefusesANonNumericPort()
        OnUiThread(Sub()
                       Dim HostFile As String = SetupGUI.HostConfigFolder & "mx2.ini"
                       ' The file is written in advance with a zero-padded port and a "none" user
                       ' name, to see how the form treats stored values on load.
                       File.WriteAllLines(HostFile, {"[SMTP]", "Server=relay.example", "Port=0587", "UseSSL=1", "[Generic]", "UserName=none"})
                       Dim Host As New server("mx2.ini", HostFile)
                       Host.Show()
                       Pump(Function() Not Host.Timer1.Enabled)
                       ' On load, "0587" shows as 587 and a "none" user name shows as an empty
                       ' box.
                       Assert.Equal({"relay.example", "587", ""}, {Host.servername.Text, Host.port.Text, Host.username.Text})
                       Assert.True(Host.SSLToggle.Checked)
                       ' Loading also drops the UserName line from the file, in whatever case it
                       ' was written.
                       Assert.DoesNotContain(Lines(HostFile), Function(Line) Line.StartsWith("UserName", StringComparison.OrdinalIgnoreCase))
                       Host.port.Text = "abc"
                       ' A non-numeric port falls back to 25, both in the box and in the file.
                       Assert.Equal("25", Host.port.Text)
                       Assert.Contains("Port=25", Lines(HostFile))
                   End Sub)
    End Sub

End Class
