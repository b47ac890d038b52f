Imports System.IO

''' <summary>
''' The Archive tab's list editors and the .txt files they keep in the mail configuration
''' folder.
''' </summary>
Public Class ListFormTests

    ''' <summary>
    ''' File.ReadAllLines throws when the file is missing, so every call here also requires that the
    ''' file exists.
    ''' </summary>
    Private Shared Function Saved(FileName As String) As String()
        Return File.ReadAllLines(SetupGUI.ConfigFolder & FileName)
    End Function

    Private Shared Sub Enter(Editor As ListForm, Value As String, Tile As Button)
        Editor.databox.Text = Value
        Tile.PerformClick()
    End Sub

    ''' <summary>
    ''' The ActionType decides which file is used and what is seeded, and Pump waits for Timer1 to
    ''' stop before the editor is returned.
    ''' </summary>
    Private Shared Function OpenEditor(Title As String, Action As ListForm.ActionType) As ListForm
        Dim Editor As New ListForm(Title, Action)
        Editor.Show()
        Pump(Function() Not Editor.Timer1.Enabled)
        Return Editor
    End Function

    <Fact>
    Public Sub LocalIPsTileOpensTheEditorThatSeedsAddsRemovesAndSaves()
        OnUiThread(Sub()
                       Dim Main As Form1 = OpenMain()
                       Main.Settings.SelectedTab = Main.ConfigTab
                       WhenOpen(Of ListForm)(Sub(Editor)
                                                 ' This waits for the seeded defaults to show in the
                                                 ' list, because this editor is opened by the tile
                                                 ' rather than by OpenEditor.
                                                 Pump(Function() Editor.ListBox1.Items.Count > 0)
                                                 Assert.Equal(New Drawing.Rectangle(35, 82, 276, 432), Editor.ListBox1.Bounds)
                                                 Assert.Contains("127.000.000.001", Items(Editor.ListBox1))
                                                 Enter(Editor, "10.1.2.3", Editor.add2list)
                                                 Assert.Contains("010.001.002.003", Items(Editor.ListBox1))
                                                 Assert.Contains("010.001.002.003", Saved("LocalIPs.txt"))
                                                 ' Removing uses the typed, unpadded value and still
                                                 ' finds the padded entry.
                                                 Enter(Editor, "10.1.2.3", Editor.removefrom)
                                                 Assert.DoesNotContain("010.001.002.003", Items(Editor.ListBox1))
                                                 Assert.DoesNotContain("010.001.002.003", Saved("LocalIPs.txt"))
                                             End Sub)
                       Main.LocalIPs.PerformClick()
                       ' After the editor closes, the seeded loopback entry is still in the file.
                       Assert.Contains("127.000.000.001", Saved("LocalIPs.txt"))
                   End Sub)
    End Sub

    ''' <summary>
    ''' Seeded is Nothing for the two lists without defaults. Those editors create no file on open,
    ''' while the others write their defaults as soon as they open.
    ''' </summary>
    <Theory>
    <InlineData("Local Domains", ListForm.ActionType.LocalDomains, "LocalDomains.txt", "selravio.local", "example.org", "example.org")>
    <InlineData("Endpoint Domains", ListForm.ActionType.Endpoints, "EndDomains.txt", "selravio.end", "example.org", "example.org")>
    <InlineData("Domain Whitelist", ListForm.ActionType.DomainWhitelist, "DomainWhiteList.txt", "partnerhost.example", "example.org", "example.org")>
    <InlineData("Domain Blacklist", ListForm.ActionType.DomainBlacklist, "DomainBlackList.txt", "163.com", "example.org", "example.org")>
    <InlineData("IP Whitelist", ListForm.ActionType.IPWhitelist, "WhitelistedIPs.txt", "203.000.113", "10.1.2.3", "010.001.002.003")>
    <InlineData("Autoblacklisting Mails", ListForm.ActionType.AutoBlacklist, "AutoBlackListMails.txt", Nothing, "spam@example.org", "spam@example.org")>
    <InlineData("IP Blacklist", ListForm.ActionType.IPBlacklist, "BlacklistedIPs.txt", Nothing, "10.1.2.3", "010.001.002.003")>
    Public Sub EachEditorSeedsItsDefaultsThenAddsRemovesAndSaves(Title As String, Action As ListForm.ActionType, FileName As String, Seeded As String, Typed As String, Stored As String)
        OnUiThread(Sub()
                       Dim Editor As ListForm = OpenEditor(Title, Action)
                       Assert.Equal(Seeded IsNot Nothing, File.Exists(SetupGUI.ConfigFolder & FileName))
                       If Seeded IsNot Nothing Then Assert.Contains(Seeded, Items(Editor.ListBox1))
                       Enter(Editor, Typed, Editor.add2list)
                       Assert.Contains(Stored, Saved(FileName))
                       Enter(Editor, Typed, Editor.removefrom)
                       Assert.DoesNotContain(Stored, Saved(FileName))
                       ' After adding and removing, the file equals the list entry for entry.
                       Assert.Equal(Items(Editor.ListBox1), Saved(FileName))
                   End Sub)
    End Sub

    <Fact>
    Public Sub DomainsMatchInAnyCaseAndRemovingTakesEveryCopy()
        OnUiThread(Sub()
                       ' The folder is created first because the file is written before any editor
                       ' has made it.
                       Directory.CreateDirectory(SetupGUI.ConfigFolder)
                       File.WriteAllText(SetupGUI.ConfigFolder & "LocalDomains.txt", Join({"dup.example", "dup.example", "other.example"}, vbCrLf))
                       Dim Editor As ListForm = OpenEditor("Local Domains", ListForm.ActionType.LocalDomains)
                       ' A single removal takes both copies of the duplicate entry.
                       Enter(Editor, "dup.example", Editor.removefrom)
                       Assert.Equal({"other.example"}, Items(Editor.ListBox1))
                       Enter(Editor, "Example.org", Editor.add2list)
                       ' The second add differs only in case, so it counts as a duplicate and is
                       ' skipped, and the entry that is kept is lower-cased.
                       Enter(Editor, "EXAMPLE.org", Editor.add2list)
                       Assert.Equal({"example.org", "other.example"}, Saved("LocalDomains.txt"))
                       ' Removal also matches regardless of case.
                       Enter(Editor, "Example.ORG", Editor.removefrom)
                       Assert.Equal({"other.example"}, Saved("LocalDomains.txt"))
                   End Sub)
    End Sub

    <Fact>
    Public Sub IPListsPadRefuseBadAddressesAndKeepNoDuplicates()
        OnUiThread(Sub()
                       Dim Editor As ListForm = OpenEditor("IP Blacklist", ListForm.ActionType.IPBlacklist)
                       Enter(Editor, "10.1.2.3", Editor.add2list)
                       ' This is the padded form of the first entry, so it is a duplicate and is
                       ' not added again.
                       Enter(Editor, "010.001.002.003", Editor.add2list)
                       Enter(Editor, "300.1.1.1", Editor.add2list)
                       Assert.Equal("", Editor.databox.Text)
                       ' The leading part of an address is accepted as an entry of its own.
                       Enter(Editor, "192.168", Editor.add2list)
                       ' The file holds exactly two entries, because the duplicate and the bad
                       ' address added no lines.
                       Assert.Equal({"010.001.002.003", "192.168"}, Saved("BlacklistedIPs.txt"))
                   End Sub)
    End Sub

End Class
