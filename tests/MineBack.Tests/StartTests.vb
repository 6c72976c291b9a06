' Checks that MineBack, on start, lists each world in the save folder with its newest save first,
' giving its folder, level name, save time and backup state.
Imports System.IO

Public Class StartTests

    <Fact>
    Public Sub StartListsTheSavedWorldsNewestFirst()
        Using data As New GameData()
            data.Save("World1", "Desert Run")
            ' Waits over a second, so the two level.dat times differ even when shown to the
            ' second.
            Threading.Thread.Sleep(1100)
            data.Save("World2")

            Dim frmMain = data.ShowMain()

            Assert.Equal(2, frmMain.lvwWorlds.Items.Count)
            Assert.Equal("World2 | World2 | " & File.GetLastWriteTime(Path.Combine(data.SavePath, "World2", "level.dat")).ToString & " | No Backup Made",
                         GameData.Cells(frmMain.lvwWorlds.Items(0), 4))
            Assert.Equal("World1 | Desert Run | " & File.GetLastWriteTime(Path.Combine(data.SavePath, "World1", "level.dat")).ToString & " | No Backup Made",
                         GameData.Cells(frmMain.lvwWorlds.Items(1), 4))
        End Using
    End Sub

End Class
