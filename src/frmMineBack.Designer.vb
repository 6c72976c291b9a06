<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMineBack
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
        Me.lblWorldList = New System.Windows.Forms.Label()
        Me.lblWorldBackups = New System.Windows.Forms.Label()
        Me.cmdBackup = New System.Windows.Forms.Button()
        Me.cmdRestore = New System.Windows.Forms.Button()
        Me.cmdLaunch = New System.Windows.Forms.Button()
        Me.ttToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdCull = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.chkBackupSonar = New System.Windows.Forms.CheckBox()
        Me.cmdOptions = New System.Windows.Forms.Button()
        Me.txtDescribe = New System.Windows.Forms.TextBox()
        Me.tmrCheckRunning = New System.Windows.Forms.Timer(Me.components)
        Me.chkAutoBackup = New System.Windows.Forms.CheckBox()
        Me.txtBackupInterval = New System.Windows.Forms.TextBox()
        Me.lblMin = New System.Windows.Forms.Label()
        Me.pannelDelete = New System.Windows.Forms.Panel()
        Me.cmbCullWhat = New System.Windows.Forms.ComboBox()
        Me.txtOlderThan = New System.Windows.Forms.TextBox()
        Me.lblBackupsOlderThan = New System.Windows.Forms.Label()
        Me.cmbPeriod = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblOfSelectedWorld = New System.Windows.Forms.Label()
        Me.lvwWorlds = New System.Windows.Forms.ListView()
        Me.colFolder = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colWorldName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDated = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colLastBackup = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colMinsSinceLastBackup = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lvwWorldBackups = New System.Windows.Forms.ListView()
        Me.colFileName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBackupDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colWorldDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colBackupDescription = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.lnkHome = New System.Windows.Forms.LinkLabel()
        Me.pannelDelete.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblWorldList
        '
        Me.lblWorldList.AutoSize = True
        Me.lblWorldList.BackColor = System.Drawing.Color.Transparent
        Me.lblWorldList.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWorldList.Location = New System.Drawing.Point(12, 18)
        Me.lblWorldList.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWorldList.Name = "lblWorldList"
        Me.lblWorldList.Size = New System.Drawing.Size(62, 17)
        Me.lblWorldList.TabIndex = 2
        Me.lblWorldList.Text = "World(s)"
        '
        'lblWorldBackups
        '
        Me.lblWorldBackups.AutoSize = True
        Me.lblWorldBackups.BackColor = System.Drawing.Color.Transparent
        Me.lblWorldBackups.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWorldBackups.Location = New System.Drawing.Point(13, 258)
        Me.lblWorldBackups.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWorldBackups.Name = "lblWorldBackups"
        Me.lblWorldBackups.Size = New System.Drawing.Size(72, 17)
        Me.lblWorldBackups.TabIndex = 3
        Me.lblWorldBackups.Text = "Backup(s)"
        '
        'cmdBackup
        '
        Me.cmdBackup.Enabled = False
        Me.cmdBackup.ForeColor = System.Drawing.Color.DarkSeaGreen
        Me.cmdBackup.Location = New System.Drawing.Point(760, 7)
        Me.cmdBackup.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdBackup.Name = "cmdBackup"
        Me.cmdBackup.Size = New System.Drawing.Size(120, 34)
        Me.cmdBackup.TabIndex = 4
        Me.cmdBackup.Text = "&Backup"
        Me.ttToolTip.SetToolTip(Me.cmdBackup, "Click to backup the selected world.")
        Me.cmdBackup.UseVisualStyleBackColor = True
        '
        'cmdRestore
        '
        Me.cmdRestore.Enabled = False
        Me.cmdRestore.ForeColor = System.Drawing.Color.Green
        Me.cmdRestore.Location = New System.Drawing.Point(15, 391)
        Me.cmdRestore.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdRestore.Name = "cmdRestore"
        Me.cmdRestore.Size = New System.Drawing.Size(120, 36)
        Me.cmdRestore.TabIndex = 5
        Me.cmdRestore.Text = "&Restore"
        Me.ttToolTip.SetToolTip(Me.cmdRestore, "Restore the selected backup over the current world (a backup is made of the curre" & _
        "nt world first)")
        Me.cmdRestore.UseVisualStyleBackColor = True
        '
        'cmdLaunch
        '
        Me.cmdLaunch.Location = New System.Drawing.Point(140, 391)
        Me.cmdLaunch.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdLaunch.Name = "cmdLaunch"
        Me.cmdLaunch.Size = New System.Drawing.Size(120, 36)
        Me.cmdLaunch.TabIndex = 8
        Me.cmdLaunch.Text = "&Launch Game"
        Me.cmdLaunch.UseVisualStyleBackColor = True
        '
        'cmdCull
        '
        Me.cmdCull.AccessibleDescription = ""
        Me.cmdCull.Enabled = False
        Me.cmdCull.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCull.ForeColor = System.Drawing.Color.Maroon
        Me.cmdCull.Location = New System.Drawing.Point(0, 0)
        Me.cmdCull.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdCull.Name = "cmdCull"
        Me.cmdCull.Size = New System.Drawing.Size(120, 36)
        Me.cmdCull.TabIndex = 16
        Me.cmdCull.Text = "&Cull"
        Me.ttToolTip.SetToolTip(Me.cmdCull, "Delete archive backups which are older than 1 month (excluding first backup if a" & _
        "ll backups are historic)")
        Me.cmdCull.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.AccessibleDescription = "Delete selected backup."
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdDelete.Location = New System.Drawing.Point(485, 0)
        Me.cmdDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(120, 36)
        Me.cmdDelete.TabIndex = 20
        Me.cmdDelete.Text = "&Delete"
        Me.ttToolTip.SetToolTip(Me.cmdDelete, "Permenantly delete the selected backup archive.")
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'chkBackupSonar
        '
        Me.chkBackupSonar.AutoSize = True
        Me.chkBackupSonar.BackColor = System.Drawing.Color.Transparent
        Me.chkBackupSonar.Location = New System.Drawing.Point(611, 258)
        Me.chkBackupSonar.Margin = New System.Windows.Forms.Padding(4)
        Me.chkBackupSonar.Name = "chkBackupSonar"
        Me.chkBackupSonar.Size = New System.Drawing.Size(147, 21)
        Me.chkBackupSonar.TabIndex = 19
        Me.chkBackupSonar.Text = "Beep (On Backup)"
        Me.ttToolTip.SetToolTip(Me.chkBackupSonar, "When checked MineBack will emit a beep everytime a backup is made. Just for your " & _
        "peace of mind in game.")
        Me.chkBackupSonar.UseVisualStyleBackColor = False
        '
        'cmdOptions
        '
        Me.cmdOptions.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmdOptions.Location = New System.Drawing.Point(760, 251)
        Me.cmdOptions.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOptions.Name = "cmdOptions"
        Me.cmdOptions.Size = New System.Drawing.Size(120, 34)
        Me.cmdOptions.TabIndex = 20
        Me.cmdOptions.Text = "&Settings"
        Me.ttToolTip.SetToolTip(Me.cmdOptions, "Click to set MineCraft path settings.")
        Me.cmdOptions.UseVisualStyleBackColor = True
        '
        'txtDescribe
        '
        Me.txtDescribe.BackColor = System.Drawing.Color.White
        Me.txtDescribe.Location = New System.Drawing.Point(335, 14)
        Me.txtDescribe.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescribe.Name = "txtDescribe"
        Me.txtDescribe.Size = New System.Drawing.Size(366, 22)
        Me.txtDescribe.TabIndex = 6
        Me.ttToolTip.SetToolTip(Me.txtDescribe, "Enter a description to be saved with the backup.")
        '
        'tmrCheckRunning
        '
        Me.tmrCheckRunning.Enabled = True
        '
        'chkAutoBackup
        '
        Me.chkAutoBackup.AutoSize = True
        Me.chkAutoBackup.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoBackup.Location = New System.Drawing.Point(326, 257)
        Me.chkAutoBackup.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAutoBackup.Name = "chkAutoBackup"
        Me.chkAutoBackup.Size = New System.Drawing.Size(181, 21)
        Me.chkAutoBackup.TabIndex = 10
        Me.chkAutoBackup.Text = "A&utomatic backup every"
        Me.chkAutoBackup.UseVisualStyleBackColor = False
        '
        'txtBackupInterval
        '
        Me.txtBackupInterval.Location = New System.Drawing.Point(513, 256)
        Me.txtBackupInterval.Margin = New System.Windows.Forms.Padding(4)
        Me.txtBackupInterval.Name = "txtBackupInterval"
        Me.txtBackupInterval.Size = New System.Drawing.Size(39, 22)
        Me.txtBackupInterval.TabIndex = 11
        Me.txtBackupInterval.Text = "5"
        '
        'lblMin
        '
        Me.lblMin.AutoSize = True
        Me.lblMin.BackColor = System.Drawing.Color.Transparent
        Me.lblMin.Location = New System.Drawing.Point(560, 259)
        Me.lblMin.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMin.Name = "lblMin"
        Me.lblMin.Size = New System.Drawing.Size(47, 17)
        Me.lblMin.TabIndex = 12
        Me.lblMin.Text = "Min(s)"
        '
        'pannelDelete
        '
        Me.pannelDelete.BackColor = System.Drawing.Color.Transparent
        Me.pannelDelete.Controls.Add(Me.cmbCullWhat)
        Me.pannelDelete.Controls.Add(Me.cmdDelete)
        Me.pannelDelete.Controls.Add(Me.txtOlderThan)
        Me.pannelDelete.Controls.Add(Me.lblBackupsOlderThan)
        Me.pannelDelete.Controls.Add(Me.cmbPeriod)
        Me.pannelDelete.Controls.Add(Me.cmdCull)
        Me.pannelDelete.Location = New System.Drawing.Point(272, 391)
        Me.pannelDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.pannelDelete.Name = "pannelDelete"
        Me.pannelDelete.Size = New System.Drawing.Size(605, 36)
        Me.pannelDelete.TabIndex = 16
        '
        'cmbCullWhat
        '
        Me.cmbCullWhat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCullWhat.FormattingEnabled = True
        Me.cmbCullWhat.Location = New System.Drawing.Point(128, 6)
        Me.cmbCullWhat.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbCullWhat.Name = "cmbCullWhat"
        Me.cmbCullWhat.Size = New System.Drawing.Size(89, 24)
        Me.cmbCullWhat.TabIndex = 21
        '
        'txtOlderThan
        '
        Me.txtOlderThan.Location = New System.Drawing.Point(346, 7)
        Me.txtOlderThan.Margin = New System.Windows.Forms.Padding(4)
        Me.txtOlderThan.Name = "txtOlderThan"
        Me.txtOlderThan.Size = New System.Drawing.Size(37, 22)
        Me.txtOlderThan.TabIndex = 19
        Me.txtOlderThan.Text = "1"
        '
        'lblBackupsOlderThan
        '
        Me.lblBackupsOlderThan.AutoSize = True
        Me.lblBackupsOlderThan.Location = New System.Drawing.Point(224, 10)
        Me.lblBackupsOlderThan.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblBackupsOlderThan.Name = "lblBackupsOlderThan"
        Me.lblBackupsOlderThan.Size = New System.Drawing.Size(129, 17)
        Me.lblBackupsOlderThan.TabIndex = 18
        Me.lblBackupsOlderThan.Text = "backups older than"
        '
        'cmbPeriod
        '
        Me.cmbPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPeriod.FormattingEnabled = True
        Me.cmbPeriod.Location = New System.Drawing.Point(389, 6)
        Me.cmbPeriod.Margin = New System.Windows.Forms.Padding(4)
        Me.cmbPeriod.Name = "cmbPeriod"
        Me.cmbPeriod.Size = New System.Drawing.Size(90, 24)
        Me.cmbPeriod.TabIndex = 17
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(95, 18)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(231, 17)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Backup Description Personalisation"
        '
        'lblOfSelectedWorld
        '
        Me.lblOfSelectedWorld.AutoSize = True
        Me.lblOfSelectedWorld.BackColor = System.Drawing.Color.Transparent
        Me.lblOfSelectedWorld.Location = New System.Drawing.Point(82, 258)
        Me.lblOfSelectedWorld.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblOfSelectedWorld.Name = "lblOfSelectedWorld"
        Me.lblOfSelectedWorld.Size = New System.Drawing.Size(124, 17)
        Me.lblOfSelectedWorld.TabIndex = 18
        Me.lblOfSelectedWorld.Text = "(of selected world)"
        '
        'lvwWorlds
        '
        Me.lvwWorlds.AllowColumnReorder = True
        Me.lvwWorlds.BackColor = System.Drawing.Color.White
        Me.lvwWorlds.BackgroundImageTiled = True
        Me.lvwWorlds.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFolder, Me.colWorldName, Me.colDated, Me.colLastBackup, Me.colMinsSinceLastBackup})
        Me.lvwWorlds.FullRowSelect = True
        Me.lvwWorlds.GridLines = True
        Me.lvwWorlds.HideSelection = False
        Me.lvwWorlds.Location = New System.Drawing.Point(16, 48)
        Me.lvwWorlds.MultiSelect = False
        Me.lvwWorlds.Name = "lvwWorlds"
        Me.lvwWorlds.Size = New System.Drawing.Size(861, 199)
        Me.lvwWorlds.TabIndex = 21
        Me.lvwWorlds.UseCompatibleStateImageBehavior = False
        Me.lvwWorlds.View = System.Windows.Forms.View.Details
        '
        'colFolder
        '
        Me.colFolder.Text = "Folder"
        Me.colFolder.Width = 96
        '
        'colWorldName
        '
        Me.colWorldName.Text = "World Name"
        Me.colWorldName.Width = 127
        '
        'colDated
        '
        Me.colDated.Text = "Dated"
        Me.colDated.Width = 115
        '
        'colLastBackup
        '
        Me.colLastBackup.Text = "Last Backup"
        Me.colLastBackup.Width = 115
        '
        'colMinsSinceLastBackup
        '
        Me.colMinsSinceLastBackup.Text = "Min(s) since Last Backup"
        Me.colMinsSinceLastBackup.Width = 61
        '
        'lvwWorldBackups
        '
        Me.lvwWorldBackups.AllowColumnReorder = True
        Me.lvwWorldBackups.BackColor = System.Drawing.Color.White
        Me.lvwWorldBackups.BackgroundImageTiled = True
        Me.lvwWorldBackups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colBackupDate, Me.colWorldDate, Me.colBackupDescription})
        Me.lvwWorldBackups.FullRowSelect = True
        Me.lvwWorldBackups.GridLines = True
        Me.lvwWorldBackups.HideSelection = False
        Me.lvwWorldBackups.Location = New System.Drawing.Point(16, 289)
        Me.lvwWorldBackups.Margin = New System.Windows.Forms.Padding(4)
        Me.lvwWorldBackups.Name = "lvwWorldBackups"
        Me.lvwWorldBackups.Size = New System.Drawing.Size(861, 93)
        Me.lvwWorldBackups.TabIndex = 1
        Me.lvwWorldBackups.UseCompatibleStateImageBehavior = False
        Me.lvwWorldBackups.View = System.Windows.Forms.View.Details
        '
        'colFileName
        '
        Me.colFileName.Text = "File Name"
        Me.colFileName.Width = 129
        '
        'colBackupDate
        '
        Me.colBackupDate.Text = "Backup Dated"
        Me.colBackupDate.Width = 115
        '
        'colWorldDate
        '
        Me.colWorldDate.Text = "World Dated"
        Me.colWorldDate.Width = 115
        '
        'colBackupDescription
        '
        Me.colBackupDescription.Text = "Description"
        Me.colBackupDescription.Width = 431
        '
        'lnkHome
        '
        Me.lnkHome.AutoSize = True
        Me.lnkHome.Location = New System.Drawing.Point(208, 258)
        Me.lnkHome.Name = "lnkHome"
        Me.lnkHome.Size = New System.Drawing.Size(110, 17)
        Me.lnkHome.TabIndex = 22
        Me.lnkHome.TabStop = True
        Me.lnkHome.Text = "&About MineBack"
        '
        'frmMineBack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(893, 434)
        Me.Controls.Add(Me.lnkHome)
        Me.Controls.Add(Me.lvwWorlds)
        Me.Controls.Add(Me.cmdOptions)
        Me.Controls.Add(Me.chkBackupSonar)
        Me.Controls.Add(Me.lblOfSelectedWorld)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pannelDelete)
        Me.Controls.Add(Me.lblMin)
        Me.Controls.Add(Me.txtBackupInterval)
        Me.Controls.Add(Me.chkAutoBackup)
        Me.Controls.Add(Me.cmdLaunch)
        Me.Controls.Add(Me.txtDescribe)
        Me.Controls.Add(Me.cmdRestore)
        Me.Controls.Add(Me.cmdBackup)
        Me.Controls.Add(Me.lblWorldBackups)
        Me.Controls.Add(Me.lblWorldList)
        Me.Controls.Add(Me.lvwWorldBackups)
        Me.DoubleBuffered = True
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMineBack"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "MineBack - MineCraft Backup & Restore"
        Me.pannelDelete.ResumeLayout(False)
        Me.pannelDelete.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblWorldList As System.Windows.Forms.Label
    Friend WithEvents lblWorldBackups As System.Windows.Forms.Label
    Friend WithEvents cmdBackup As System.Windows.Forms.Button
    Friend WithEvents cmdRestore As System.Windows.Forms.Button
    Friend WithEvents colFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colBackupDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colBackupDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents colWorldDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdLaunch As System.Windows.Forms.Button
    Friend WithEvents ttToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents tmrCheckRunning As System.Windows.Forms.Timer
    Friend WithEvents chkAutoBackup As System.Windows.Forms.CheckBox
    Friend WithEvents txtBackupInterval As System.Windows.Forms.TextBox
    Friend WithEvents lblMin As System.Windows.Forms.Label
    Friend WithEvents pannelDelete As System.Windows.Forms.Panel
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents txtOlderThan As System.Windows.Forms.TextBox
    Friend WithEvents lblBackupsOlderThan As System.Windows.Forms.Label
    Friend WithEvents cmbPeriod As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCull As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblOfSelectedWorld As System.Windows.Forms.Label
    Friend WithEvents chkBackupSonar As System.Windows.Forms.CheckBox
    Friend WithEvents cmdOptions As System.Windows.Forms.Button
    Friend WithEvents lvwWorlds As System.Windows.Forms.ListView
    Friend WithEvents colFolder As System.Windows.Forms.ColumnHeader
    Friend WithEvents colWorldName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDated As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLastBackup As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMinsSinceLastBackup As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwWorldBackups As System.Windows.Forms.ListView
    Friend WithEvents txtDescribe As System.Windows.Forms.TextBox
    Friend WithEvents lnkHome As System.Windows.Forms.LinkLabel
    Friend WithEvents cmbCullWhat As System.Windows.Forms.ComboBox
End Class
