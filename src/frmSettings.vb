'*******************************************************************************
' MineBack Settings
'*******************************************************************************

''' <summary>
''' Dialog whose text boxes are bound to My.Settings with OnPropertyChanged, so each browse result
''' is written to the setting as soon as the box changes.
''' </summary>
Public Class frmSettings

#Region "Routine"
    ''' <summary>
    ''' Input variable by reference, browse for folder and fill variable with selected path from browse
    ''' </summary>
    ''' <param name="txtFolder">Textbox to update with the selected folder</param>
    Private Sub BrowseForFolder(ByRef txtFolder As TextBox)
        'Setup the location path
        folderBrowse.SelectedPath = txtFolder.Text.ToString()

        'Put up the Folder Browse and ask User to pick a location
        Dim result As DialogResult = folderBrowse.ShowDialog(Me)
        'If we did not fail let´s go update the TEXT DataPath
        If (result = Windows.Forms.DialogResult.OK) Then
            ' Setting Text updates the bound setting only when the user picks OK; a cancel leaves
            ' it unchanged.
            txtFolder.Text = folderBrowse.SelectedPath.ToString
        End If
    End Sub

    ''' <summary>
    ''' Input Variable By Reference, browse for file and fill variable with selected file from browse
    ''' </summary>
    ''' <param name="txtFile">Textbox to update with the selected file</param>
    Private Sub BrowseForFile(ByRef txtFile As TextBox, Optional strTitle As String = "Select MineCraft Game Client Executable", Optional strFilter As String = "Executable|*.exe|Java Archive|*.jar", Optional strExt As String = ".exe")
        'Setup the location path and file
        fileBrowse.FileName = txtFile.Text.ToString()
        ' With AddExtension on, a typed name with no extension gets this default appended.
        fileBrowse.DefaultExt = strExt
        fileBrowse.AddExtension = True
        fileBrowse.FileName = txtFile.Text.ToString()
        fileBrowse.CheckPathExists = True
        fileBrowse.InitialDirectory = txtGameClient.Text.ToString()
        fileBrowse.Title = strTitle
        fileBrowse.Filter = strFilter
        'Put up the File Browse and ask User to pick a file
        Dim result As DialogResult = fileBrowse.ShowDialog(Me)
        'If we did not fail let's go update the Text File
        If (result = Windows.Forms.DialogResult.OK) Then
            txtFile.Text = fileBrowse.FileName.ToString
        End If
    End Sub
#End Region

#Region "Click Events"
    Private Sub cmdDataPath_Click(sender As System.Object, e As System.EventArgs) Handles cmdDataPath.Click
        BrowseForFolder(txtDataPath)
    End Sub

    Private Sub cmdAppPath_Click(sender As System.Object, e As System.EventArgs) Handles cmdAppPath.Click
        BrowseForFolder(txtAppPath)
    End Sub

    Private Sub cmdSavePath_Click(sender As System.Object, e As System.EventArgs) Handles cmdSavePath.Click
        BrowseForFolder(txtSaveFolder)
    End Sub

    Private Sub cmdBackupPath_Click(sender As System.Object, e As System.EventArgs) Handles cmdBackupPath.Click
        BrowseForFolder(txtBackupFolder)
    End Sub

    Private Sub cmdClientSpec_Click(sender As System.Object, e As System.EventArgs) Handles cmdClientSpec.Click
        BrowseForFile(txtGameClient)
    End Sub
#End Region

#Region "Form"
    ''' <summary>
    ''' Runs on every close path, because the dialog has no OK or Cancel button.
    ''' </summary>
    Private Sub frmSettings_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '' File locations and skin may have changed, so reload the settings
        frmMineBack.LoadSettings(False)

    End Sub

    ''' <summary>
    ''' Layout can fire many times, so the form is re-centred on each pass. Example: parent Top 100,
    ''' Height 600, own Height 300 gives Top = 100 + 300 - 150 = 250.
    ''' </summary>
    Private Sub frmSettings_Layout(sender As System.Object, e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        'Move the form to the center of MineBack
        Me.Top = frmMineBack.Top + ((frmMineBack.Height / 2) - (Me.Height / 2))
        Me.Left = frmMineBack.Left + ((frmMineBack.Width / 2) - (Me.Width / 2))
    End Sub

#End Region

    Private Sub frmSettings_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub cmdReset_Click(sender As System.Object, e As System.EventArgs) Handles cmdReset.Click
        frmMineBack.LoadSettings(True)
        frmMineBack.SaveSettings(True)
        Me.Refresh()
    End Sub

    Private Sub cmdSkin_Click(sender As System.Object, e As System.EventArgs) Handles cmdSkin.Click
        BrowseForFile(txtSkin, "Select Skin Graphic", "Portable Network Graphic|*.png|JPG Picture|*.jpg|GIF Picture|*.gif", "*.jpg")
        ' The reload runs even when the file dialog was cancelled.
        frmMineBack.ReLoadSkin()
    End Sub

    Private Sub cmdRemoveSkin_Click(sender As System.Object, e As System.EventArgs) Handles cmdRemoveSkin.Click
        ' Clearing the bound box clears Skin_Graphic, so this must come before the reload.
        txtSkin.Text = ""
        frmMineBack.ReLoadSkin()
    End Sub

End Class
