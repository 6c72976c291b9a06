Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A temporary MineCraft data folder whose worlds the stand-in game saves. MineBack's settings
''' point at it and at the stand-in as the game client, so a start asks for nothing.
''' </summary>
Public Class GameData
    Implements IDisposable

    Public Shared ReadOnly Client As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "game", "MineCraft.exe")
    Public ReadOnly DataPath As String = Path.Combine(Path.GetTempPath(), "mineback-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly SavePath As String = Path.Combine(DataPath, "Saves")
    Public ReadOnly BackupPath As String = Path.Combine(DataPath, "Backups")

    Sub New(ParamArray worlds As String())
        Directory.CreateDirectory(SavePath)
        For Each spSetting As Configuration.SettingsProperty In Settings.Properties
            Settings(spSetting.Name) = Convert.ChangeType(spSetting.DefaultValue, spSetting.PropertyType)
        Next
        Settings.Mine_Craft_Data_Path = DataPath
        Settings.Mine_Craft_Game_Client_FileSpec = Client
        For Each strWorld As String In worlds
            Save(strWorld)
        Next
    End Sub

    Friend Shared ReadOnly Property Settings As Global.MineBack.My.MySettings
        Get
            Return Global.MineBack.My.MySettings.Default
        End Get
    End Property

    ''' <summary>
    ''' Runs the stand-in game, which saves the world in the save folder.
    ''' </summary>
    Public Sub Save(ByVal strWorld As String, Optional ByVal strLevelName As String = "")
        RunGame("""" & Path.Combine(SavePath, strWorld) & """" & If(strLevelName = "", "", " """ & strLevelName & """"))
    End Sub

    Public Shared Sub RunGame(ByVal strArguments As String)
        Using game As Process = Process.Start(New ProcessStartInfo(Client, strArguments) With {.UseShellExecute = False})
            game.WaitForExit()
        End Using
    End Sub

    ''' <summary>
    ''' Waits, as a user would, until the game that MineBack launched has saved the world, and a
    ''' little longer, so that its level.dat is whole.
    ''' </summary>
    Public Shared Sub WaitForSave(ByVal strWorldFolder As String)
        Dim fiLevel As New FileInfo(Path.Combine(strWorldFolder, "level.dat"))
        Dim dtUntil As Date = Now.AddSeconds(30)
        Do Until Now > dtUntil OrElse (fiLevel.Exists AndAlso fiLevel.Length > 0)
            Pump()
            fiLevel.Refresh()
        Loop
        Pump(500)
    End Sub

    ''' <summary>
    ''' The names of the world's backup folders, sorted.
    ''' </summary>
    Public Function Backups(ByVal strWorld As String) As String()
        Dim strFolder As String = Path.Combine(BackupPath, strWorld)
        If Not Directory.Exists(strFolder) Then Return {}
        Return Directory.GetDirectories(strFolder).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s).ToArray()
    End Function

    ''' <summary>
    ''' Shows MineBack's main window, the default instance that the program starts.
    ''' </summary>
    Public Function ShowMain() As Global.MineBack.frmMineBack
        Dim frmMain As Global.MineBack.frmMineBack = Global.MineBack.My.MyProject.Forms.frmMineBack
        frmMain.Show()
        Pump()
        Return frmMain
    End Function

    ''' <summary>
    ''' Selects the world's row as a click would.
    ''' </summary>
    Public Shared Function SelectWorld(ByVal frmMain As Global.MineBack.frmMineBack, ByVal strWorld As String) As ListViewItem
        Dim liWorld As ListViewItem = frmMain.lvwWorlds.FindItemWithText(strWorld)
        liWorld.Selected = True
        Pump()
        Return liWorld
    End Function

    ''' <summary>
    ''' The row's first iCount cells, joined by " | ".
    ''' </summary>
    Public Shared Function Cells(ByVal liRow As ListViewItem, ByVal iCount As Integer) As String
        Return String.Join(" | ", liRow.SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(iCount).Select(Function(s) s.Text))
    End Function

    ''' <summary>
    ''' Presses F5 in the window.
    ''' </summary>
    Public Shared Sub PressF5(ByVal frmMain As Global.MineBack.frmMineBack)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frmMain, {New KeyEventArgs(Keys.F5)})
        Pump()
    End Sub

    ''' <summary>
    ''' Lets the window handle what is waiting: events, paints and timer ticks.
    ''' </summary>
    Public Shared Sub Pump(Optional ByVal iMilliseconds As Integer = 50)
        Dim dtUntil As Date = Now.AddMilliseconds(iMilliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Now < dtUntil
    End Sub

    ''' <summary>
    ''' Closes the window as a user would, which saves its settings, then removes the folder.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList()
            frmOpen.Close()
        Next
        Pump()
        Directory.Delete(DataPath, True)
    End Sub

End Class

''' <summary>
''' While it lives, answers each dialog that opens with the next of the given answers, the way a
''' user would, and keeps each box's caption (and a message box's text) in Shown. A message box is
''' answered by clicking the named button; a folder or file prompt by picking the path given and
''' clicking OK or Open, or by clicking Open as it stands or Cancel. A dialog beyond the answers is
''' closed.
''' </summary>
Public Class DialogAnswers
    Implements IDisposable

    Private WithEvents tmrLook As New Timer With {.Interval = 100}
    Private ReadOnly qAnswers As Queue(Of String)
    Private ReadOnly lstAnswered As New List(Of Form)
    Public ReadOnly Shown As New List(Of String)

    Sub New(ParamArray answers As String())
        qAnswers = New Queue(Of String)(answers)
        tmrLook.Start()
    End Sub

    Private Shared Function AllControls(ByVal ctlParent As Control) As IEnumerable(Of Control)
        Return ctlParent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Private Shared Sub Click(ByVal frmDialog As Form, ByVal strButton As String)
        AllControls(frmDialog).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = strButton).PerformClick()
    End Sub

    Private Shared Function RealPath(ByVal tnFolder As TreeNode) As String
        Return CStr(tnFolder.GetType().GetProperty("RealPath").GetValue(tnFolder)) & ""
    End Function

    ''' <summary>
    ''' Opens a folder prompt's tree down to strPath, as a user clicks through it: from the desktop
    ''' into My Computer, then each time into the folder that holds the path.
    ''' </summary>
    Private Shared Function FindFolder(ByVal tvFolders As TreeView, ByVal strPath As String) As TreeNode
        Dim tnFolder As TreeNode = tvFolders.Nodes(0)
        Do
            tnFolder.Expand()
            Dim tnNext As TreeNode = tnFolder.Nodes.Cast(Of TreeNode).
                Where(Function(n) strPath = RealPath(n) OrElse strPath.StartsWith(RealPath(n).TrimEnd("/"c) & "/")).
                OrderByDescending(Function(n) RealPath(n).Length).FirstOrDefault()
            If tnNext Is Nothing AndAlso tnFolder Is tvFolders.Nodes(0) Then tnNext = tnFolder.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "My Computer")
            If tnNext Is Nothing Then Return tnFolder
            tnFolder = tnNext
        Loop Until RealPath(tnFolder) = strPath
        Return tnFolder
    End Function

    Private Sub tmrLook_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrLook.Tick
        For Each frmDialog As Form In Application.OpenForms.Cast(Of Form).ToList()
            If frmDialog.GetType().Assembly IsNot GetType(Form).Assembly OrElse Not frmDialog.Visible OrElse lstAnswered.Contains(frmDialog) Then Continue For
            lstAnswered.Add(frmDialog)
            ' A prompt's form is shown again for its next use, so once hidden it may be answered again.
            AddHandler frmDialog.VisibleChanged, Sub() lstAnswered.Remove(frmDialog)
            ' A prompt that this box covers is answered again once the box has gone.
            lstAnswered.RemoveAll(Function(f) f IsNot frmDialog)
            Dim fiText As FieldInfo = frmDialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Shown.Add(frmDialog.Text & If(fiText Is Nothing, "", ": " & CStr(fiText.GetValue(frmDialog))))
            If qAnswers.Count = 0 Then
                frmDialog.Close()
                Continue For
            End If
            Dim strAnswer As String = qAnswers.Dequeue()
            Dim tvFolders As TreeView = AllControls(frmDialog).OfType(Of TreeView).FirstOrDefault()
            If fiText IsNot Nothing OrElse strAnswer = "Cancel" OrElse strAnswer = "Open" Then
                ' Clicked after the tick, so that a box the click opens is answered by later ticks.
                frmDialog.BeginInvoke(New Action(Sub() Click(frmDialog, strAnswer)))
            ElseIf tvFolders IsNot Nothing Then
                tvFolders.SelectedNode = FindFolder(tvFolders, strAnswer)
                Click(frmDialog, "OK")
            Else
                AllControls(frmDialog).OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = strAnswer
                Click(frmDialog, "Open")
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrLook.Dispose()
    End Sub

End Class
