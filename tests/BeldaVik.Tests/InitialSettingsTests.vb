' Covers the first-start Initial Settings tab of Form1 and the Save & Restart window. The tests
' check the folder boxes, the folders on disk and the registry values that the save tiles write.
' The first test runs the whole cycle: the defaults are shown and created, one box is changed and
' saved, and then the main form is reopened. On reopening, the tab must be gone, first because of
' the machine-wide flag and then because of the per-user flag alone.
Imports System.IO
Imports MetroFramework.Forms

''' <summary>
''' The Initial Settings tab of the first start; the Save &amp; Restart window.
''' </summary>
Public Class InitialSettingsTests

    <Fact>
    Public Sub FirstStartShowsAndCreatesTheFoldersAndTheSaveTileStoresThem()
        OnUiThread(Sub()
                       Dim Main As Form1 = OpenMain()
                       ' With no HideInitialTab flag set, the form opens on the Initial Settings
                       ' tab.
                       Assert.Same(Main.InitialSettings, Main.Settings.SelectedTab)
                       Dim Boxes = {Main.AttachmentArchive, Main.ExchangeConfigFolder, Main.ExchangeDownloadFolder, Main.HostConfigPath, Main.MailConfigPath, Main.POP3ConfigFolder}
                       ' The defaults are InstallDir subfolders with a trailing backslash, listed
                       ' in the same order as Boxes so the two arrays compare item by item.
                       Dim Folders = {"MailArchive", "ExchangeConfig", "ExchangeTemp", "HostConfigFiles", "MailConfigDir", "POPConfig"}.Select(Function(Name) InstallDir & "\" & Name & "\").ToArray()
                       Assert.Equal(Folders, Boxes.Select(Function(Box) Box.Text))
                       Assert.All(Folders, Sub(Folder) Assert.True(Directory.Exists(Folder)))

                       Main.AttachmentArchive.Text = InstallDir & "\Archive"
                       ' The expected path has a trailing backslash although it was typed without
                       ' one, because saving appends it and then creates that folder.
                       Folders(0) = InstallDir & "\Archive\"
                       Main.InitialSaveRestart.PerformClick()
                       ' Five of the six paths go under the SMTP key and the POP3 folder goes
                       ' under POP3, in the order of Boxes.
                       Dim Keys = {"SMTP\AttachmentArchive", "SMTP\ExchangeConfigFolder", "SMTP\ExchangeDownloadFolder", "SMTP\HostConfigPath", "SMTP\MailConfigPath", "POP3\POP3ConfigFolder"}
                       Assert.Equal(Folders, Keys.Select(Function(Key) GetReg("HKLM\Software\Selravio\" & Key)))
                       Assert.True(Directory.Exists(Folders(0)))
                       Assert.Equal("1", GetReg("HKLM\Software\Selravio\SMTP\HideInitialTab"))

                       Main.Dispose()
                       Dim Again As Form1 = OpenMain()
                       Assert.DoesNotContain(Again.InitialSettings, Again.Settings.TabPages.Cast(Of TabPage))

                       ' The flag may stand in the per-user hive alone.
                       Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Selravio\SMTP", True).DeleteValue("HideInitialTab")
                       ' This is set after the machine-wide value is deleted, so only the per-user
                       ' value can hide the tab.
                       SetReg("HKCU\Software\Selravio\SMTP\HideInitialTab", 1)
                       Again.Dispose()
                       Dim Flagged As Form1 = OpenMain()
                       Assert.DoesNotContain(Flagged.InitialSettings, Flagged.Settings.TabPages.Cast(Of TabPage))
                   End Sub)
    End Sub

    ''' <summary>
    ''' The dialog opens at the folder in the box; OK keeps that folder with a trailing backslash,
    ''' Cancel leaves the box as it was.
    ''' </summary>
    <Fact>
    Public Sub FolderTilesTakeTheFolderChosenInTheDialog()
        OnUiThread(Sub()
                       Dim Main As Form1 = OpenMain()
                       Dim Chosen As String = Path.Combine(InstallDir, "Chosen")
                       Directory.CreateDirectory(Chosen)
                       ' Each pass resets the box to the same folder first. Cancel is then checked
                       ' against the unchanged text, and OK against the same folder plus "\".
                       For Each Answer As String In {"Cancel", "OK"}
                           Main.AttachmentArchive.Text = Chosen
                           WhenOpen(Of Form)(Sub(Picker) Picker.Controls.OfType(Of Button)().First(Function(Tile) Tile.Text = Answer).PerformClick(), Close:=False)
                           Main.ChooseAttachmentArchive.PerformClick()
                           Assert.Equal(If(Answer = "OK", Chosen & "\", Chosen), Main.AttachmentArchive.Text)
                       Next
                   End Sub)
    End Sub

    <Fact>
    Public Sub RestartWindowEndsTheEngineProcessAndClosesItself()
        OnUiThread(Sub()
                       Dim Engine As String = Path.Combine(InstallDir, "SelravioWorkflowEngine")
                       ' Copying the sleep program under the engine's file name gives a process
                       ' with that name which runs for 120 seconds unless ended. WaitForExit(5000)
                       ' then shows that the restart window ended it.
                       File.Copy("/bin/sleep", Engine)
                       Dim Running As Process = Process.Start(Engine, "120")
                       Dim Main As Form1 = OpenMain()
                       Main.Settings.SelectedTab = Main.Tab_settings
                       Dim Shown As Boolean = False
                       ' The window counts as shown only if it holds a ServiceRestart control, and
                       ' Close:=False leaves closing to the window itself.
                       WhenOpen(Of MetroTaskWindow)(Sub(Window) Shown = Window.Controls.OfType(Of ServiceRestart).Any(), Close:=False)
                       Main.SettingsSaveRestart.PerformClick()
                       Assert.True(Shown)
                       Assert.True(Running.WaitForExit(5000))
                       ' Once the click has returned, no task window is left open.
                       Assert.Empty(Application.OpenForms.OfType(Of MetroTaskWindow))
                   End Sub)
    End Sub

End Class
