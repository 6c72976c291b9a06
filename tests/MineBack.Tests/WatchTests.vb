Imports System.IO
Imports System.IO.Compression

''' <summary>
''' The world list's refresh (F5 and the timer), automatic backups and world names from level.dat.
''' </summary>
Public Class WatchTests

    <Fact>
    Public Sub RefreshAddsRemovesAndMarksWorlds()
        Using data As New GameData("World1", "World2")
            Dim frmMain = data.ShowMain()
            GameData.SelectWorld(frmMain, "World1")
            ' Keeps World1's date cell so the test can show later that the refresh rewrote it.
            Dim strDated As String = frmMain.lvwWorlds.FindItemWithText("World1").SubItems(2).Text
            ' World2 goes from disk and World3 is added, then World1 is saved again. The pauses
            ' keep each save's time apart, so the order and the changed date can be told.
            Directory.Delete(Path.Combine(data.SavePath, "World2"), True)
            Threading.Thread.Sleep(1100)
            data.Save("World3")
            Threading.Thread.Sleep(1100)
            data.Save("World1")

            GameData.PressF5(frmMain)

            ' After the refresh, World2 is gone, World1 is first as the newest save, and World3
            ' follows.
            Assert.Equal({"World1", "World3"}, frmMain.lvwWorlds.Items.Cast(Of ListViewItem).Select(Function(r) r.Text))
            Dim liChanged As ListViewItem = frmMain.lvwWorlds.Items(0)
            Assert.Equal(File.GetLastWriteTime(Path.Combine(data.SavePath, "World1", "level.dat")).ToString, liChanged.SubItems(2).Text)
            Assert.NotEqual(strDated, liChanged.SubItems(2).Text)
            ' The changed world's row is tinted and keeps its selection. World3, added since the
            ' window opened, gets dark green text.
            Assert.Equal(Drawing.Color.PaleTurquoise, liChanged.BackColor)
            Assert.True(liChanged.Selected)
            Assert.Equal(Drawing.Color.DarkGreen, frmMain.lvwWorlds.Items(1).ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub WorldsWhoseNamesStartAlikeKeepTheirOwnRows()
        Using data As New GameData("World1")
            Threading.Thread.Sleep(1100)
            ' World10 starts with World1's text, so matching by prefix would mix up the rows.
            ' World10 is saved later, so it is listed first.
            data.Save("World10", "Ten")
            ' Setting this before the window shows makes it open with World1 selected.
            GameData.Settings.Last_World_Selected = "World1"
            Dim frmMain = data.ShowMain()
            Assert.Equal("World1", frmMain.lvwWorlds.SelectedItems(0).Text)

            GameData.PressF5(frmMain)

            ' Each row keeps its own level name through the refresh.
            Assert.Equal({"World10 | Ten", "World1 | World1"}, frmMain.lvwWorlds.Items.Cast(Of ListViewItem).Select(Function(r) GameData.Cells(r, 2)))
        End Using
    End Sub

    <Fact>
    Public Sub ChangedWorldWithoutBackupGetsItsFirstAutomaticBackup()
        Using data As New GameData()
            data.Save("World1", "Desert Run")
            Dim frmMain = data.ShowMain()
            GameData.SelectWorld(frmMain, "World1")
            ' The world is saved again after it was listed and selected, so F5 finds it changed.
            Threading.Thread.Sleep(1100)
            data.Save("World1", "Desert Run")

            GameData.PressF5(frmMain)

            ' With no earlier backup, the automatic one is named "(Auto)" and is described as the
            ' first.
            Assert.Equal({"World1 (Auto)"}, data.Backups("World1"))
            Dim strDescription As String = File.ReadAllText(Path.Combine(data.BackupPath, "World1", "World1 (Auto)", "BackupDescription.txt"))
            ' The description names the world by its level name, not its folder. The time part is
            ' only checked to be present.
            Assert.Matches("^First Automatic Backup of World 'Desert Run' at [^\x00]+$", strDescription)
            ' The backup row's fourth cell shows the same description.
            Assert.Equal(strDescription, frmMain.lvwWorldBackups.Items(0).SubItems(3).Text)
        End Using
    End Sub

    <Fact>
    Public Sub TimerBacksUpAWorldSavedAnIntervalAfterItsLastBackup()
        Using data As New GameData()
            data.Save("World1", "Desert Run")
            Dim frmMain = data.ShowMain()
            GameData.SelectWorld(frmMain, "World1")
            ' A manual backup is made first, so the later automatic one is not the first.
            frmMain.cmdBackup.PerformClick()
            ' The interval box takes 1, and the existing comment's "whole interval" makes the
            ' 61-second sleep below one minute.
            frmMain.txtBackupInterval.Text = "1"
            ' The pump lets the window take up the new interval before the wait.
            GameData.Pump(300)
            ' The timer checks when it ticks after half the interval; the world is saved a whole
            ' interval after its backup.
            Threading.Thread.Sleep(61000)
            data.Save("World1", "Desert Run")

            ' Pumping lets the timer tick and make the backup.
            GameData.Pump(500)

            ' "(Auto)" sits beside the manual "(1)". Because a backup already existed, the
            ' description lacks "First".
            Assert.Equal({"World1 (1)", "World1 (Auto)"}, data.Backups("World1"))
            Assert.Matches("^Automatic Backup of World 'Desert Run' at [^\x00]+$",
                           File.ReadAllText(Path.Combine(data.BackupPath, "World1", "World1 (Auto)", "BackupDescription.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub ManualModeWarnsInTheCaptionUntilAutomaticIsChecked()
        Using data As New GameData("World1")
            Dim frmMain = data.ShowMain()
            Dim strCaption As String = frmMain.Text
            GameData.SelectWorld(frmMain, "World1")

            ' Unchecking adds the warning to the caption and changes the back colour. The pump
            ' lets the window apply both.
            frmMain.chkAutoBackup.Checked = False
            GameData.Pump(500)
            Assert.Equal("*Backup DISABLED!!! Manual backup mode set. " & strCaption, frmMain.Text)
            Assert.NotEqual(Form.DefaultBackColor, frmMain.BackColor)

            ' Checking it again brings back the caption kept before and the default colour.
            frmMain.chkAutoBackup.Checked = True
            GameData.Pump(300)
            Assert.Equal(strCaption, frmMain.Text)
            Assert.Equal(Form.DefaultBackColor, frmMain.BackColor)
        End Using
    End Sub

    ''' <summary>
    ''' An NBT tag: type, big-endian name length, name, payload.
    ''' </summary>
    Private Shared Function Tag(ByVal bType As Byte, ByVal strName As String, ParamArray bPayload As Byte()) As Byte()
        ' The name length's high byte is always 0, so names here must stay under 256 bytes. For
        ' these names, the ASCII bytes match UTF-8.
        Dim bName As Byte() = Text.Encoding.ASCII.GetBytes(strName)
        Return {bType, CByte(0), CByte(bName.Length)}.Concat(bName).Concat(bPayload).ToArray()
    End Function

    ''' <summary>
    ''' Uses the same two-byte length with a zero high byte. The character count equals the byte
    ''' count for ASCII text.
    ''' </summary>
    Private Shared Function NbtText(ByVal strText As String) As Byte()
        Return {CByte(0), CByte(strText.Length)}.Concat(Text.Encoding.ASCII.GetBytes(strText)).ToArray()
    End Function

    <Fact>
    Public Sub WorldNamesAreFoundPastTagsOfOtherKinds()
        ' Each entry puts one tag of another type before LevelName, so finding the name depends on
        ' skipping that type's payload correctly. For example, the list holds type 6 with count 2,
        ' followed by 16 bytes. The byte array gives length 3 and then three bytes. The UUID entry
        ' holds two ints. The compound closes with its own end byte.
        Dim tagsBefore As New Dictionary(Of String, Byte()) From {
            {"Byte", Tag(1, "hardcore", 1)},
            {"Short", Tag(2, "Time", 0, 9)},
            {"Int", Tag(3, "SpawnX", 0, 0, 1, 2)},
            {"Long", Tag(4, "RandomSeed", 1, 2, 3, 4, 5, 6, 7, 8)},
            {"Double", Tag(6, "BorderSize", 64, 0, 0, 0, 0, 0, 0, 0)},
            {"String", Tag(8, "generatorName", NbtText("default"))},
            {"Array", Tag(7, "Blocks", 0, 0, 0, 3, 7, 7, 7)},
            {"UUID", Tag(11, "UUID", 0, 0, 0, 2, 0, 0, 0, 1, 0, 0, 0, 2)},
            {"List", Tag(9, "Pos", {CByte(6), CByte(0), CByte(0), CByte(0), CByte(2)}.Concat(New Byte(15) {}).ToArray())},
            {"Compound", Tag(10, "Player").Concat(Tag(1, "OnGround", 1)).Concat({CByte(0)}).ToArray()}}
        Using data As New GameData()
            For Each kind In tagsBefore
                Dim bLevel As Byte() = Tag(10, "").Concat(Tag(10, "Data")).Concat(kind.Value).
                    Concat(Tag(8, "LevelName", NbtText("Past " & kind.Key))).Concat({CByte(0), CByte(0)}).ToArray()
                Directory.CreateDirectory(Path.Combine(data.SavePath, kind.Key))
                Using gzs As New GZipStream(File.Create(Path.Combine(data.SavePath, kind.Key, "level.dat")), CompressionMode.Compress)
                    gzs.Write(bLevel, 0, bLevel.Length)
                End Using
            Next
            Directory.CreateDirectory(Path.Combine(data.SavePath, "NotGzip"))
            ' This level.dat is not gzipped. The window still lists the world, but with an empty
            ' level name.
            File.WriteAllBytes(Path.Combine(data.SavePath, "NotGzip", "level.dat"), Tag(8, "LevelName", NbtText("Hidden")))

            Dim frmMain = data.ShowMain()

            For Each kind In tagsBefore
                Assert.Equal("Past " & kind.Key, frmMain.lvwWorlds.FindItemWithText(kind.Key).SubItems(1).Text)
            Next
            Assert.Equal("", frmMain.lvwWorlds.FindItemWithText("NotGzip").SubItems(1).Text)
        End Using
    End Sub

End Class
