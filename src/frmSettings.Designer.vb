<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.folderBrowse = New System.Windows.Forms.FolderBrowserDialog()
        Me.lblMineCraftExecutable = New System.Windows.Forms.Label()
        Me.lblDataPath = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSaveFolder = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmdDataPath = New System.Windows.Forms.Button()
        Me.cmdAppPath = New System.Windows.Forms.Button()
        Me.cmdSavePath = New System.Windows.Forms.Button()
        Me.cmdBackupPath = New System.Windows.Forms.Button()
        Me.cmdClientSpec = New System.Windows.Forms.Button()
        Me.fileBrowse = New System.Windows.Forms.OpenFileDialog()
        Me.cmdReset = New System.Windows.Forms.Button()
        Me.ttToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdSkin = New System.Windows.Forms.Button()
        Me.txtGameClient = New System.Windows.Forms.TextBox()
        Me.txtDataPath = New System.Windows.Forms.TextBox()
        Me.cmdRemoveSkin = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSkin = New System.Windows.Forms.TextBox()
        Me.txtBackupFolder = New System.Windows.Forms.TextBox()
        Me.txtSaveFolder = New System.Windows.Forms.TextBox()
        Me.txtAppPath = New System.Windows.Forms.TextBox()
        Me.txtGameExecutable = New System.Windows.Forms.TextBox()
        Me.lblNote = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblMineCraftExecutable
        '
        Me.lblMineCraftExecutable.AutoSize = True
        Me.lblMineCraftExecutable.Location = New System.Drawing.Point(16, 18)
        Me.lblMineCraftExecutable.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMineCraftExecutable.Name = "lblMineCraftExecutable"
        Me.lblMineCraftExecutable.Size = New System.Drawing.Size(158, 17)
        Me.lblMineCraftExecutable.TabIndex = 1
        Me.lblMineCraftExecutable.Text = "Game Client Executable"
        '
        'lblDataPath
        '
        Me.lblDataPath.AutoSize = True
        Me.lblDataPath.Location = New System.Drawing.Point(16, 50)
        Me.lblDataPath.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDataPath.Name = "lblDataPath"
        Me.lblDataPath.Size = New System.Drawing.Size(71, 17)
        Me.lblDataPath.TabIndex = 3
        Me.lblDataPath.Text = "Data Path"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 82)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(110, 17)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Application Path"
        '
        'lblSaveFolder
        '
        Me.lblSaveFolder.AutoSize = True
        Me.lblSaveFolder.Location = New System.Drawing.Point(16, 114)
        Me.lblSaveFolder.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSaveFolder.Name = "lblSaveFolder"
        Me.lblSaveFolder.Size = New System.Drawing.Size(84, 17)
        Me.lblSaveFolder.TabIndex = 7
        Me.lblSaveFolder.Text = "Save Folder"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 146)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 17)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Backups Location"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 178)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(141, 17)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Game Client Filespec"
        '
        'cmdDataPath
        '
        Me.cmdDataPath.Location = New System.Drawing.Point(585, 47)
        Me.cmdDataPath.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdDataPath.Name = "cmdDataPath"
        Me.cmdDataPath.Size = New System.Drawing.Size(28, 23)
        Me.cmdDataPath.TabIndex = 12
        Me.cmdDataPath.Text = ".."
        Me.cmdDataPath.UseVisualStyleBackColor = True
        '
        'cmdAppPath
        '
        Me.cmdAppPath.Location = New System.Drawing.Point(585, 80)
        Me.cmdAppPath.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdAppPath.Name = "cmdAppPath"
        Me.cmdAppPath.Size = New System.Drawing.Size(28, 23)
        Me.cmdAppPath.TabIndex = 13
        Me.cmdAppPath.Text = ".."
        Me.ttToolTip.SetToolTip(Me.cmdAppPath, "Browse to the location where the MineCraft application is stored.")
        Me.cmdAppPath.UseVisualStyleBackColor = True
        '
        'cmdSavePath
        '
        Me.cmdSavePath.Location = New System.Drawing.Point(585, 111)
        Me.cmdSavePath.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdSavePath.Name = "cmdSavePath"
        Me.cmdSavePath.Size = New System.Drawing.Size(28, 23)
        Me.cmdSavePath.TabIndex = 14
        Me.cmdSavePath.Text = ".."
        Me.ttToolTip.SetToolTip(Me.cmdSavePath, "Browse for the location of your MineCraft saves.")
        Me.cmdSavePath.UseVisualStyleBackColor = True
        '
        'cmdBackupPath
        '
        Me.cmdBackupPath.Location = New System.Drawing.Point(585, 143)
        Me.cmdBackupPath.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdBackupPath.Name = "cmdBackupPath"
        Me.cmdBackupPath.Size = New System.Drawing.Size(28, 23)
        Me.cmdBackupPath.TabIndex = 15
        Me.cmdBackupPath.Text = ".."
        Me.ttToolTip.SetToolTip(Me.cmdBackupPath, "Browse for the location to store the backups.")
        Me.cmdBackupPath.UseVisualStyleBackColor = True
        '
        'cmdClientSpec
        '
        Me.cmdClientSpec.Location = New System.Drawing.Point(585, 175)
        Me.cmdClientSpec.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdClientSpec.Name = "cmdClientSpec"
        Me.cmdClientSpec.Size = New System.Drawing.Size(28, 23)
        Me.cmdClientSpec.TabIndex = 16
        Me.cmdClientSpec.Text = ".."
        Me.ttToolTip.SetToolTip(Me.cmdClientSpec, "Browse for game client executable.")
        Me.cmdClientSpec.UseVisualStyleBackColor = True
        '
        'fileBrowse
        '
        Me.fileBrowse.FileName = "fileBrowse"
        '
        'cmdReset
        '
        Me.cmdReset.Location = New System.Drawing.Point(513, 11)
        Me.cmdReset.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdReset.Name = "cmdReset"
        Me.cmdReset.Size = New System.Drawing.Size(100, 28)
        Me.cmdReset.TabIndex = 17
        Me.cmdReset.Text = "Reset"
        Me.cmdReset.UseVisualStyleBackColor = True
        '
        'cmdSkin
        '
        Me.cmdSkin.Enabled = False
        Me.cmdSkin.Location = New System.Drawing.Point(585, 239)
        Me.cmdSkin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdSkin.Name = "cmdSkin"
        Me.cmdSkin.Size = New System.Drawing.Size(28, 23)
        Me.cmdSkin.TabIndex = 20
        Me.cmdSkin.Text = ".."
        Me.ttToolTip.SetToolTip(Me.cmdSkin, "Browse for the location to store the backups.")
        Me.cmdSkin.UseVisualStyleBackColor = True
        '
        'txtGameClient
        '
        Me.txtGameClient.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Mine_Craft_Game_Client_FileSpec", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtGameClient.Location = New System.Drawing.Point(184, 175)
        Me.txtGameClient.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtGameClient.Name = "txtGameClient"
        Me.txtGameClient.Size = New System.Drawing.Size(392, 22)
        Me.txtGameClient.TabIndex = 10
        Me.txtGameClient.Text = My.MySettings.Default.Mine_Craft_Game_Client_FileSpec
        Me.ttToolTip.SetToolTip(Me.txtGameClient, "Enter path of game client executable or enter command line which will launch the " &
        "game.")
        '
        'txtDataPath
        '
        Me.txtDataPath.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Mine_Craft_Data_Path", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtDataPath.Enabled = False
        Me.txtDataPath.Location = New System.Drawing.Point(184, 47)
        Me.txtDataPath.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtDataPath.Name = "txtDataPath"
        Me.txtDataPath.ReadOnly = True
        Me.txtDataPath.Size = New System.Drawing.Size(392, 22)
        Me.txtDataPath.TabIndex = 2
        Me.txtDataPath.Text = My.MySettings.Default.Mine_Craft_Data_Path
        Me.ttToolTip.SetToolTip(Me.txtDataPath, "Browse for the location where MineCraft stores its settings.")
        '
        'cmdRemoveSkin
        '
        Me.cmdRemoveSkin.Enabled = False
        Me.cmdRemoveSkin.Location = New System.Drawing.Point(499, 239)
        Me.cmdRemoveSkin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmdRemoveSkin.Name = "cmdRemoveSkin"
        Me.cmdRemoveSkin.Size = New System.Drawing.Size(79, 25)
        Me.cmdRemoveSkin.TabIndex = 21
        Me.cmdRemoveSkin.Text = "&Remove"
        Me.ttToolTip.SetToolTip(Me.cmdRemoveSkin, "Browse for the location to store the backups.")
        Me.cmdRemoveSkin.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.AppWorkspace
        Me.Label1.Location = New System.Drawing.Point(16, 242)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 17)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Skin Graphic"
        '
        'txtSkin
        '
        Me.txtSkin.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Skin_Graphic", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtSkin.Enabled = False
        Me.txtSkin.Location = New System.Drawing.Point(184, 239)
        Me.txtSkin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSkin.Name = "txtSkin"
        Me.txtSkin.ReadOnly = True
        Me.txtSkin.Size = New System.Drawing.Size(305, 22)
        Me.txtSkin.TabIndex = 18
        Me.txtSkin.Text = My.MySettings.Default.Skin_Graphic
        '
        'txtBackupFolder
        '
        Me.txtBackupFolder.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Mine_Craft_Backup_Folder", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtBackupFolder.Enabled = False
        Me.txtBackupFolder.Location = New System.Drawing.Point(184, 143)
        Me.txtBackupFolder.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtBackupFolder.Name = "txtBackupFolder"
        Me.txtBackupFolder.ReadOnly = True
        Me.txtBackupFolder.Size = New System.Drawing.Size(392, 22)
        Me.txtBackupFolder.TabIndex = 8
        Me.txtBackupFolder.Text = My.MySettings.Default.Mine_Craft_Backup_Folder
        '
        'txtSaveFolder
        '
        Me.txtSaveFolder.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Mine_Craft_Save_Folder", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtSaveFolder.Enabled = False
        Me.txtSaveFolder.Location = New System.Drawing.Point(184, 111)
        Me.txtSaveFolder.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtSaveFolder.Name = "txtSaveFolder"
        Me.txtSaveFolder.ReadOnly = True
        Me.txtSaveFolder.Size = New System.Drawing.Size(392, 22)
        Me.txtSaveFolder.TabIndex = 6
        Me.txtSaveFolder.Text = My.MySettings.Default.Mine_Craft_Save_Folder
        '
        'txtAppPath
        '
        Me.txtAppPath.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Mine_Craft_Application_Path", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtAppPath.Enabled = False
        Me.txtAppPath.Location = New System.Drawing.Point(184, 79)
        Me.txtAppPath.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtAppPath.Name = "txtAppPath"
        Me.txtAppPath.ReadOnly = True
        Me.txtAppPath.Size = New System.Drawing.Size(392, 22)
        Me.txtAppPath.TabIndex = 4
        Me.txtAppPath.Text = My.MySettings.Default.Mine_Craft_Application_Path
        '
        'txtGameExecutable
        '
        Me.txtGameExecutable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtGameExecutable.DataBindings.Add(New System.Windows.Forms.Binding("Text", My.MySettings.Default, "Mine_Craft_Executable_Name", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtGameExecutable.Enabled = False
        Me.txtGameExecutable.Location = New System.Drawing.Point(184, 15)
        Me.txtGameExecutable.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtGameExecutable.Name = "txtGameExecutable"
        Me.txtGameExecutable.ReadOnly = True
        Me.txtGameExecutable.Size = New System.Drawing.Size(99, 22)
        Me.txtGameExecutable.TabIndex = 0
        Me.txtGameExecutable.Text = My.MySettings.Default.Mine_Craft_Executable_Name
        '
        'lblNote
        '
        Me.lblNote.AutoSize = True
        Me.lblNote.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblNote.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblNote.Location = New System.Drawing.Point(16, 218)
        Me.lblNote.Name = "lblNote"
        Me.lblNote.Size = New System.Drawing.Size(534, 17)
        Me.lblNote.TabIndex = 22
        Me.lblNote.Text = "For a skinnable version of MineBack please consider purchasing MineBack Ultimate"
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 278)
        Me.Controls.Add(Me.lblNote)
        Me.Controls.Add(Me.cmdRemoveSkin)
        Me.Controls.Add(Me.cmdSkin)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSkin)
        Me.Controls.Add(Me.cmdReset)
        Me.Controls.Add(Me.cmdClientSpec)
        Me.Controls.Add(Me.cmdBackupPath)
        Me.Controls.Add(Me.cmdSavePath)
        Me.Controls.Add(Me.cmdAppPath)
        Me.Controls.Add(Me.cmdDataPath)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtGameClient)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtBackupFolder)
        Me.Controls.Add(Me.lblSaveFolder)
        Me.Controls.Add(Me.txtSaveFolder)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAppPath)
        Me.Controls.Add(Me.lblDataPath)
        Me.Controls.Add(Me.txtDataPath)
        Me.Controls.Add(Me.lblMineCraftExecutable)
        Me.Controls.Add(Me.txtGameExecutable)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.Text = " Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents folderBrowse As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtGameExecutable As System.Windows.Forms.TextBox
    Friend WithEvents lblMineCraftExecutable As System.Windows.Forms.Label
    Friend WithEvents lblDataPath As System.Windows.Forms.Label
    Friend WithEvents txtDataPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAppPath As System.Windows.Forms.TextBox
    Friend WithEvents lblSaveFolder As System.Windows.Forms.Label
    Friend WithEvents txtSaveFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBackupFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtGameClient As System.Windows.Forms.TextBox
    Friend WithEvents cmdDataPath As System.Windows.Forms.Button
    Friend WithEvents cmdAppPath As System.Windows.Forms.Button
    Friend WithEvents cmdSavePath As System.Windows.Forms.Button
    Friend WithEvents cmdBackupPath As System.Windows.Forms.Button
    Friend WithEvents cmdClientSpec As System.Windows.Forms.Button
    Friend WithEvents fileBrowse As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdReset As System.Windows.Forms.Button
    Friend WithEvents ttToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents cmdSkin As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSkin As System.Windows.Forms.TextBox
    Friend WithEvents cmdRemoveSkin As System.Windows.Forms.Button
    Friend WithEvents lblNote As System.Windows.Forms.Label
End Class
