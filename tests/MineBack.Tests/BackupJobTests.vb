Imports System.IO

''' <summary>
''' Backup, restore, delete and cull, each clicked in the window.
''' </summary>
Public Class BackupJobTests

    ''' <summary>
    ''' Sets the description before clicking, because the Backup click reads this box;
    ''' BackupCopiesTheWorldAndListsIt shows that text landing in the backup's
    ''' BackupDescription.txt.
    ''' </summary>
    Private Shared Sub Backup(ByVal frmMain As Global.MineBack.frmMineBack, ByVal strDescription As String)
        frmMain.txtDescribe.Text = strDescription
        frmMain.cmdBackup.PerformClick()
    End Sub

    ''' <summary>
    ''' Shows the window with World1 selected, then backs it up once for each description.
    ''' </summary>
    Private Shared Function ShowWithBackups(ByVal data As GameData, ParamArray descriptions As String()) As Global.MineBack.frmMineBack
        ' ShowMain returns the program's default form instance. Selecting World1's row makes every
        ' Backup click below act on that world.
        Dim frmMain = data.ShowMain()
        GameData.SelectWorld(frmMain, "World1")
        For Each strDescription As String In descriptions
            Backup(frmMain, strDescription)
        Next
        Return frmMain
    End Function

    ''' <summary>
    ''' Replaces the selection rather than adding to it. Any row whose text is not among the names
    ''' is deselected, so an earlier selection cannot carry over into the next Delete.
    ''' </summary>
    Private Shared Sub SelectBackups(ByVal frmMain As Global.MineBack.frmMineBack, ParamArray names As String())
        For Each liBackup As ListViewItem In frmMain.lvwWorldBackups.Items
            liBackup.Selected = names.Contains(liBackup.Text)
        Next
    End Sub

    ''' <summary>
    ''' Clicks Cull for backups of the kind (0 any, 1 automatic, 2 manual) that are a second old.
    ''' </summary>
    Private Shared Function Cull(ByVal frmMain As Global.MineBack.frmMineBack, ByVal iKind As Integer, ParamArray answers As String()) As List(Of String)
        ' The same three values are set on each call. Index 0 of cmbPeriod with an age of 1 is the
        ' cut-off that the tests' sleeps of over a second get past.
        frmMain.cmbCullWhat.SelectedIndex = iKind
        frmMain.cmbPeriod.SelectedIndex = 0
        frmMain.txtOlderThan.Text = "1"
        ' The answers are created before the click because the click shows modal boxes. Their
        ' timer answers the confirmation and then the report in order, and Shown is returned while
        ' the timer still runs.
        Using boxes As New DialogAnswers(answers)
            frmMain.cmdCull.PerformClick()
            Return boxes.Shown
        End Using
    End Function

    <Fact>
    Public Sub BackupCopiesTheWorldAndListsIt()
        Using data As New GameData("World1")
            Dim frmMain = ShowWithBackups(data)

            ' Sonar is checked before the backup. The assertions cover the copied level.dat, the
            ' description file and the listed row.
            frmMain.chkBackupSonar.Checked = True
            Backup(frmMain, "Before the castle")

            ' The first backup of a world is named after it with "(1)", in a folder named after
            ' the world under the backup path.
            Dim strBackup As String = Path.Combine(data.BackupPath, "World1", "World1 (1)")
            Assert.Equal({"World1 (1)"}, data.Backups("World1"))
            Assert.Equal(File.ReadAllBytes(Path.Combine(data.SavePath, "World1", "level.dat")), File.ReadAllBytes(Path.Combine(strBackup, "level.dat")))
            Assert.Equal("Before the castle", File.ReadAllText(Path.Combine(strBackup, "BackupDescription.txt")))
            ' The row's cells are the name, the folder's creation time, the copied level.dat's
            ' write time and the description. The times go through Date.ToString so that they
            ' match the window's local format.
            Assert.Equal("World1 (1) | " & Directory.GetCreationTime(strBackup).ToString & " | " &
                         File.GetLastWriteTime(Path.Combine(strBackup, "level.dat")).ToString & " | Before the castle",
                         GameData.Cells(frmMain.lvwWorldBackups.Items(0), 4))
            ' The backup's creation time also fills the world row's fourth cell (index 3).
            Assert.Equal(Directory.GetCreationTime(strBackup).ToString, frmMain.lvwWorlds.Items(0).SubItems(3).Text)
        End Using
    End Sub

    <Fact>
    Public Sub BackupNumberMovesOnWhenTheNameIsTaken()
        Using data As New GameData("World1")
            Dim frmMain = ShowWithBackups(data, "one", "two", "three")
            SelectBackups(frmMain, "World1 (1)")
            ' Yes answers Delete's confirmation, which removes (1) and leaves (2) and (3).
            Using New DialogAnswers("Yes")
                frmMain.cmdDelete.PerformClick()
            End Using

            ' Two are listed, so (3) is offered; it is taken, so the backup becomes (4).
            Backup(frmMain, "four")

            ' Name order puts (4) last. The taken "(3)" is not written over, and a second "(3)"
            ' never appears.
            Assert.Equal({"World1 (2)", "World1 (3)", "World1 (4)"}, data.Backups("World1"))
        End Using
    End Sub

    <Fact>
    Public Sub RestoreBacksUpTheWorldThenPutsTheBackupBack()
        Using data As New GameData("World1")
            Dim frmMain = ShowWithBackups(data, "Original")
            ' bOriginal is the level.dat that backup (1) holds.
            Dim bOriginal As Byte() = File.ReadAllBytes(Path.Combine(data.SavePath, "World1", "level.dat"))
            Threading.Thread.Sleep(1100)
            ' Saving under another level name changes level.dat's bytes, so bChanged differs from
            ' bOriginal.
            data.Save("World1", "Changed")
            Dim bChanged As Byte() = File.ReadAllBytes(Path.Combine(data.SavePath, "World1", "level.dat"))

            ' Yes confirms the restore warning and OK closes the result box. The last caption
            ' shown is that result.
            Using boxes As New DialogAnswers("Yes", "OK")
                frmMain.cmdRestore.PerformClick()

                Assert.Equal("Restore Successfull: Restore Successfull.", boxes.Shown.Last)
            End Using
            Assert.Equal(bOriginal, File.ReadAllBytes(Path.Combine(data.SavePath, "World1", "level.dat")))
            ' Before putting (1) back, restore backs up the current world as the next numbered
            ' backup, (2). That backup holds the changed level.dat and a generated description.
            Assert.Equal(bChanged, File.ReadAllBytes(Path.Combine(data.BackupPath, "World1", "World1 (2)", "level.dat")))
            Assert.StartsWith("Backup of World on ", File.ReadAllText(Path.Combine(data.BackupPath, "World1", "World1 (2)", "BackupDescription.txt")))
            ' Answering Yes keeps the warning on for later restores.
            Assert.True(GameData.Settings.Show_Restore_Warning)
        End Using
    End Sub

    <Fact>
    Public Sub RestoreNoticeAnsweredNoIsNotShownAgain()
        Using data As New GameData("World1")
            Dim frmMain = ShowWithBackups(data, "Original")

            ' No on the warning still restores and also turns the warning off. The second click
            ' therefore shows only its result box, which makes three boxes in all, the third being
            ' the second result.
            Using boxes As New DialogAnswers("No", "OK", "OK")
                frmMain.cmdRestore.PerformClick()
                frmMain.cmdRestore.PerformClick()

                Assert.False(GameData.Settings.Show_Restore_Warning)
                Assert.Equal(3, boxes.Shown.Count)
                Assert.StartsWith("Restore Successfull", boxes.Shown(2))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesEverySelectedBackupOnlyOnYes()
        Using data As New GameData("World1")
            Dim frmMain = ShowWithBackups(data, "one", "two", "three")
            SelectBackups(frmMain, "World1 (1)", "World1 (2)")

            ' Answered No, the confirmation leaves all three folders.
            Using New DialogAnswers("No")
                frmMain.cmdDelete.PerformClick()
            End Using
            Assert.Equal(3, data.Backups("World1").Length)

            Using New DialogAnswers("Yes")
                frmMain.cmdDelete.PerformClick()
            End Using
            ' Yes removes both selected backups from disk and drops their rows from the list.
            Assert.Equal({"World1 (3)"}, data.Backups("World1"))
            Assert.Equal(1, frmMain.lvwWorldBackups.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub CullDeletesOldBackupsButNotTheNewest()
        Using data As New GameData("World1")
            Dim frmMain = ShowWithBackups(data, "one")
            ' The pauses give each backup its own age. After the last pause, all three are more
            ' than a second old.
            Threading.Thread.Sleep(1100)
            Backup(frmMain, "two")
            Threading.Thread.Sleep(1100)
            Backup(frmMain, "three")
            Threading.Thread.Sleep(1100)

            ' Kind 0 takes backups of any kind. The answers confirm the cull and then close its
            ' report.
            Dim shown = Cull(frmMain, 0, "Yes", "OK")

            ' Only the newest, (3), survives, even though it is also past the cut-off.
            Assert.Equal({"World1 (3)"}, data.Backups("World1"))
            Assert.StartsWith("Culled Old Backups: Culled 2", shown.Last)
        End Using
    End Sub

    <Fact>
    Public Sub CullByKindDeletesOnlyThatKind()
        Using data As New GameData("World1")
            Dim frmMain = ShowWithBackups(data)
            Threading.Thread.Sleep(1100)
            ' The save after a pause changes World1. With no backup yet, F5's refresh makes an
            ' automatic backup named "(Auto)".
            data.Save("World1")
            GameData.PressF5(frmMain)
            Threading.Thread.Sleep(1100)
            ' One backup is listed, so this one is offered and gets "(2)", and the next one gets
            ' "(3)".
            Backup(frmMain, "mine")
            Threading.Thread.Sleep(1100)
            Backup(frmMain, "newest")
            Threading.Thread.Sleep(1100)
            Assert.Equal({"World1 (2)", "World1 (3)", "World1 (Auto)"}, data.Backups("World1"))

            ' Kind 1 deletes only the automatic backup.
            Cull(frmMain, 1, "Yes", "OK")
            Assert.Equal({"World1 (2)", "World1 (3)"}, data.Backups("World1"))

            ' Kind 2 deletes manual (2) and keeps (3), since it is the newest.
            Cull(frmMain, 2, "Yes", "OK")
            Assert.Equal({"World1 (3)"}, data.Backups("World1"))
        End Using
    End Sub

    <Fact>
    Public Sub CullDeclinedDeletesNothing()
        Using data As New GameData("World1")
            Dim frmMain = ShowWithBackups(data, "one", "two")
            ' Both backups are over two seconds old when the cull runs.
            Threading.Thread.Sleep(2100)

            ' Only the confirmation appears. Answered No, it deletes nothing and no report
            ' follows.
            Dim shown = Cull(frmMain, 0, "No")

            Assert.Single(shown)
            Assert.Equal(2, data.Backups("World1").Length)
        End Using
    End Sub

    <Fact>
    Public Sub CullAndCloseTakeAnAgeThatIsNoNumber()
        Using data As New GameData("World1")
            Dim frmMain = ShowWithBackups(data, "one", "two")
            frmMain.cmbCullWhat.SelectedIndex = 0
            ' An empty age is read as 0, as the confirmation text shows.
            frmMain.txtOlderThan.Text = ""

            Using boxes As New DialogAnswers("No")
                frmMain.cmdCull.PerformClick()

                Assert.StartsWith("Delete Archive Backups: Are you sure you want to permenently delete Any backups which are older than 0 ", boxes.Shown.Single())
            End Using

            ' A non-number is left in the box as the window closes. Closing still stores the
            ' settings, which the reloaded last world shows.
            frmMain.txtOlderThan.Text = "x"
            frmMain.Close()
            ' Reload rereads the stored settings, so the assertion sees what Close saved.
            GameData.Settings.Reload()
            Assert.Equal("World1", GameData.Settings.Last_World_Selected)
        End Using
    End Sub

    <Fact>
    Public Sub CullNeverTakesTheOnlyBackup()
        Using data As New GameData("World1")
            Dim frmMain = ShowWithBackups(data, "one")
            Threading.Thread.Sleep(1100)

            ' A single backup is both the only one and the newest, so the cull shows one box and
            ' keeps it.
            Dim shown = Cull(frmMain, 0, "OK")

            Assert.StartsWith("No Suitalbe Backups: There is only the current backup", shown.Single())
            Assert.Single(data.Backups("World1"))
        End Using
    End Sub

    <Fact>
    Public Sub CullWithNoWorldSelectedAsksForOne()
        Using data As New GameData("World1", "World2")
            Dim frmMain = ShowWithBackups(data, "one", "two")
            ' The selected world's folder goes, and the timer's refresh drops its row.
            Directory.Delete(Path.Combine(data.SavePath, "World1"), True)
            ' Setting the interval box and pumping lets the timer tick and refresh. Because
            ' World1's row was the selected one, no row is selected afterwards.
            frmMain.txtBackupInterval.Text = "0"
            GameData.Pump(500)
            Assert.Empty(frmMain.lvwWorlds.SelectedItems)

            ' With no world selected, the cull refuses in one OK box, and World1's two backup
            ' folders stay.
            Dim shown = Cull(frmMain, 0, "OK")

            Assert.Equal("All Worlds culling not supported: Please Select a world to Cull", shown.Single())
            Assert.Equal(2, data.Backups("World1").Length)
        End Using
    End Sub

End Class
