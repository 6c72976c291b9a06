Imports System.IO
Imports System.Reflection

''' <summary>
''' Launch Game, the Settings dialog, settings kept between runs, and About.
''' </summary>
Public Class WindowTests

    <Fact>
    Public Sub LaunchRunsTheClientWhichSavesTheWorld()
        Using data As New GameData("World1")
            GameData.Settings.Mine_Craft_Game_Client_FileSpec = GameData.Client & " " & Path.Combine(data.SavePath, "Launched") & " Castle"
            Dim frmMain = data.ShowMain()

            frmMain.cmdLaunch.PerformClick()
            ' The click returns before the game is done, so WaitForSave polls for a non-empty
            ' level.dat. F5 then lists the new world.
            GameData.WaitForSave(Path.Combine(data.SavePath, "Launched"))
            GameData.PressF5(frmMain)

            Assert.Equal("Launched | Castle", GameData.Cells(frmMain.lvwWorlds.FindItemWithText("Launched"), 2))
        End Using
    End Sub

    <Fact>
    Public Sub LaunchTakesAQuotedClientPath()
        Using data As New GameData("World1")
            ' The exe path is quoted and the argument follows the closing quote. The new world
            ' only appears if the quoted path is run with that argument.
            GameData.Settings.Mine_Craft_Game_Client_FileSpec = """" & GameData.Client & """ " & Path.Combine(data.SavePath, "Quoted")
            Dim frmMain = data.ShowMain()

            frmMain.cmdLaunch.PerformClick()
            GameData.WaitForSave(Path.Combine(data.SavePath, "Quoted"))

            Assert.True(File.Exists(Path.Combine(data.SavePath, "Quoted", "level.dat")))
        End Using
    End Sub

    <Fact>
    Public Sub LaunchLeavesTheWindowWorkingWhileTheGameRuns()
        Using data As New GameData("World1")
            ' A command that runs five seconds stands in for the game.
            GameData.Settings.Mine_Craft_Game_Client_FileSpec = "/bin/sleep 5"
            Dim frmMain = data.ShowMain()

            ' The game plays for five seconds, and the click comes back before it ends.
            Dim swClick As Stopwatch = Stopwatch.StartNew()
            frmMain.cmdLaunch.PerformClick()

            ' Coming back within three seconds shows the click did not wait for the process.
            Assert.InRange(swClick.ElapsedMilliseconds, 0, 3000)
        End Using
    End Sub

    <Fact>
    Public Sub LaunchWithAMissingClientSaysSoAndRunsNothing()
        Using data As New GameData("World1")
            ' A copy of the client whose folder is set while the window opens. It is deleted
            ' afterwards, so the file is gone only when Launch is clicked.
            Dim strCopy As String = Path.Combine(data.DataPath, "Game", "MineCraft.exe")
            Directory.CreateDirectory(Path.GetDirectoryName(strCopy))
            File.Copy(GameData.Client, strCopy)
            GameData.Settings.Mine_Craft_Game_Client_FileSpec = strCopy & " " & Path.Combine(data.SavePath, "Launched")
            Dim frmMain = data.ShowMain()
            File.Delete(strCopy)

            Using boxes As New DialogAnswers("OK")
                frmMain.cmdLaunch.PerformClick()

                ' One OK box names the missing exe, and since nothing ran, no world folder
                ' appears.
                Assert.Matches("^Cannot Locate Executable: Cannot find .*MineCraft\.exe!$", boxes.Shown.Single())
            End Using
            Assert.False(Directory.Exists(Path.Combine(data.SavePath, "Launched")))
        End Using
    End Sub

    ''' <summary>
    ''' cmdOptions first shows a notice, and OK accepts it. The settings dialog stays open after the
    ''' click returns, so it is found among the open forms after a pump. The answers are already
    ''' disposed by then, so they leave the dialog alone.
    ''' </summary>
    Private Shared Function OpenSettings(ByVal frmMain As Global.MineBack.frmMineBack) As Global.MineBack.frmSettings
        Using New DialogAnswers("OK")
            frmMain.cmdOptions.PerformClick()
        End Using
        GameData.Pump()
        Return Application.OpenForms.OfType(Of Global.MineBack.frmSettings).Single()
    End Function

    <Fact>
    Public Sub SettingsDialogPutsPickedPathsInTheSettingsAndTheWindowFollows()
        Using data As New GameData("World1")
            Dim strOther As String = Path.Combine(data.DataPath, "Other")
            ' Sets up a second data folder with a saved World7 and an empty backups folder for the
            ' prompts to pick.
            GameData.RunGame("""" & Path.Combine(strOther, "Saves", "World7") & """")
            Directory.CreateDirectory(Path.Combine(strOther, "Backups"))
            Dim frmMain = data.ShowMain()

            Dim frmSetup = OpenSettings(frmMain)
            ' Accepting the notice sets the acknowledgment. The skin buttons stay disabled.
            Assert.True(GameData.Settings.Custom_Settings_Acknowledged)
            Assert.False(frmSetup.cmdSkin.Enabled Or frmSetup.cmdRemoveSkin.Enabled)
            Dim strGameFolder As String = Path.GetDirectoryName(GameData.Client)
            ' The answers go in button order. Each click opens a folder or file prompt, and the
            ' timer picks the next path: data, application, saves, backups, then client.
            Using New DialogAnswers(strOther, strGameFolder, Path.Combine(strOther, "Saves"), Path.Combine(strOther, "Backups"), GameData.Client)
                frmSetup.cmdDataPath.PerformClick()
                frmSetup.cmdAppPath.PerformClick()
                frmSetup.cmdSavePath.PerformClick()
                frmSetup.cmdBackupPath.PerformClick()
                frmSetup.cmdClientSpec.PerformClick()
            End Using

            Assert.Equal(strOther, GameData.Settings.Mine_Craft_Data_Path)
            Assert.Equal(strGameFolder, GameData.Settings.Mine_Craft_Application_Path)
            Assert.Equal(Path.Combine(strOther, "Saves"), GameData.Settings.Mine_Craft_Save_Folder)
            Assert.Equal(Path.Combine(strOther, "Backups"), GameData.Settings.Mine_Craft_Backup_Folder)
            Assert.Equal(GameData.Client, GameData.Settings.Mine_Craft_Game_Client_FileSpec)

            ' A client typed in the box stays when its prompt is opened and left as it is. The copy
            ' outlasts the test, since the prompt opens next time in the folder it last showed.
            Dim strCopy As String = Path.Combine(strGameFolder, "MineCraft2.exe")
            File.Copy(GameData.Client, strCopy, True)
            frmSetup.txtGameClient.Text = strCopy
            ' Clicking Open on the prompt as it stands keeps the typed path. Only the file prompt
            ' appears.
            Using boxes As New DialogAnswers("Open")
                frmSetup.cmdClientSpec.PerformClick()

                Assert.Single(boxes.Shown)
            End Using
            Assert.Equal(strCopy, GameData.Settings.Mine_Craft_Game_Client_FileSpec)
            frmSetup.Close()
            ' The save folder is now Other's Saves, so the refresh lists only World7.
            GameData.PressF5(frmMain)
            Assert.Equal({"World7"}, frmMain.lvwWorlds.Items.Cast(Of ListViewItem).Select(Function(r) r.Text))
        End Using
    End Sub

    <Fact>
    Public Sub ResetFindsTheDefaultPathsAgain()
        Using data As New GameData("World1")
            Dim strOther As String = Path.Combine(data.DataPath, "Other")
            Directory.CreateDirectory(strOther)
            ' The save folder points elsewhere, so the reset has something to change.
            GameData.Settings.Mine_Craft_Save_Folder = strOther
            Dim frmMain = data.ShowMain()
            Dim frmSetup = OpenSettings(frmMain)

            ' Reset asks for two paths, first the client file and then the data folder. The save
            ' and backup folders are then derived from the data folder by adding \Saves and
            ' \Backups.
            Using boxes As New DialogAnswers(GameData.Client, data.DataPath)
                frmSetup.cmdReset.PerformClick()

                Assert.Equal(2, boxes.Shown.Count)
            End Using

            Assert.Equal(data.DataPath, GameData.Settings.Mine_Craft_Data_Path)
            Assert.Equal(data.DataPath & "\Saves", GameData.Settings.Mine_Craft_Save_Folder)
            Assert.Equal(data.DataPath & "\Backups", GameData.Settings.Mine_Craft_Backup_Folder)
            Assert.Equal(GameData.Client, GameData.Settings.Mine_Craft_Game_Client_FileSpec)
        End Using
    End Sub

    <Fact>
    Public Sub DecliningTheNoticeOpensNoDialog()
        Using data As New GameData("World1")
            Dim frmMain = data.ShowMain()

            ' Cancel on the notice means the dialog never opens and the acknowledgment stays
            ' unset.
            Using boxes As New DialogAnswers("Cancel")
                frmMain.cmdOptions.PerformClick()

                Assert.StartsWith("Notice: These settings are intended for advanced users", boxes.Shown.Single())
            End Using
            Assert.Empty(Application.OpenForms.OfType(Of Global.MineBack.frmSettings))
            Assert.False(GameData.Settings.Custom_Settings_Acknowledged)
        End Using
    End Sub

    <Fact>
    Public Sub ClosingKeepsTheSettingsForTheNextStart()
        Using data As New GameData("World1", "World2")
            ' The test starts with automatic backup off. Every control below is then changed, so
            ' the next start can show each one kept.
            GameData.Settings.Automatic_Backup = False
            Dim frmMain = data.ShowMain()
            GameData.SelectWorld(frmMain, "World2")
            frmMain.cmdBackup.PerformClick()
            frmMain.cmbCullWhat.SelectedIndex = 2
            frmMain.cmbPeriod.SelectedIndex = 1
            frmMain.txtOlderThan.Text = "3"
            frmMain.chkAutoBackup.Checked = True
            frmMain.chkBackupSonar.Checked = True
            frmMain.txtBackupInterval.Text = "7"

            ' Close stores the settings, and Reload reads them back. Because the closed default
            ' form is disposed, ShowMain then gets a new instance built from those settings.
            frmMain.Close()
            GameData.Settings.Reload()
            frmMain = data.ShowMain()

            Assert.Equal({2, 1}, {frmMain.cmbCullWhat.SelectedIndex, frmMain.cmbPeriod.SelectedIndex})
            Assert.Equal("3 7", frmMain.txtOlderThan.Text & " " & frmMain.txtBackupInterval.Text)
            Assert.True(frmMain.chkAutoBackup.Checked And frmMain.chkBackupSonar.Checked)
            Assert.Equal("World2", frmMain.lvwWorlds.SelectedItems(0).Text)
            ' The selected world's backup list comes back along with its selection.
            Assert.Equal("World2 (1)", frmMain.lvwWorldBackups.Items(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AutomaticBackupIsSavedOffWhenNoWorldIsSelected()
        Using data As New GameData("World1")
            Dim frmMain = data.ShowMain()
            ' Automatic backup shows as checked while no world is selected. Even so, closing
            ' stores it as off.
            Assert.True(frmMain.chkAutoBackup.Checked)

            frmMain.Close()
            GameData.Settings.Reload()

            Assert.False(GameData.Settings.Automatic_Backup)
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsTheAboutBoxWhereNoBrowserOpens()
        Using data As New GameData("World1")
            Dim frmMain = data.ShowMain()

            Using boxes As New DialogAnswers("OK")
                ' Raises OnLinkClicked by reflection, as a click on the link would. The window
                ' answers with the about box instead of a browser, and OK closes it.
                GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).
                    Invoke(frmMain.lnkHome, {New LinkLabelLinkClickedEventArgs(frmMain.lnkHome.Links(0))})

                Assert.StartsWith("MineBack (Free) - Copyright 2011: MineBack (Free) by J. Doe", boxes.Shown.Single())
            End Using
        End Using
    End Sub

End Class
