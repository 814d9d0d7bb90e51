Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart10()
        'uscRestoreWhat
        uscRestoreWhat.Location = New System.Drawing.Point(0, 0)
        uscRestoreWhat.Name = "uscRestoreWhat"
        uscRestoreWhat.Size = New System.Drawing.Size(897, 450)
        uscRestoreWhat.TabIndex = 0
        'tabRestoreWhere
        Me.tabRestoreWhere.Controls.Add(Me.tbcRestoreWhere)
        Me.tabRestoreWhere.Controls.Add(Me.uscRestoreWhere)
        Me.tabRestoreWhere.Location = New System.Drawing.Point(4, 23)
        Me.tabRestoreWhere.Name = "tabRestoreWhere"
        Me.tabRestoreWhere.Size = New System.Drawing.Size(897, 450)
        Me.tabRestoreWhere.TabIndex = 22
        Me.tabRestoreWhere.Text = "Where to Restore"
        Me.tabRestoreWhere.UseVisualStyleBackColor = True
        'tbcRestoreWhere
        Me.tbcRestoreWhere.Controls.Add(Me.tabRestoreWhereFiles)
        Me.tbcRestoreWhere.Controls.Add(Me.tabRestoreWhereDBs)
        Me.tbcRestoreWhere.Location = New System.Drawing.Point(319, 18)
        Me.tbcRestoreWhere.Name = "tbcRestoreWhere"
        Me.tbcRestoreWhere.SelectedIndex = 0
        Me.tbcRestoreWhere.Size = New System.Drawing.Size(578, 364)
        Me.tbcRestoreWhere.TabIndex = 1
        'tabRestoreWhereFiles
        Me.tabRestoreWhereFiles.BackColor = System.Drawing.Color.White
        Me.tabRestoreWhereFiles.Controls.Add(Me.upbRestoreWhereBrowse)
        Me.tabRestoreWhereFiles.Controls.Add(Me.GroupBox4)
        Me.tabRestoreWhereFiles.Controls.Add(Me.txtRestoreAlternateLocation)
        Me.tabRestoreWhereFiles.Controls.Add(Me.optRestoreToAlternateLocation)
        Me.tabRestoreWhereFiles.Controls.Add(Me.optRestoreToOriginalLocation)
        Me.tabRestoreWhereFiles.Location = New System.Drawing.Point(4, 23)
        Me.tabRestoreWhereFiles.Name = "tabRestoreWhereFiles"
        Me.tabRestoreWhereFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRestoreWhereFiles.Size = New System.Drawing.Size(570, 337)
        Me.tabRestoreWhereFiles.TabIndex = 0
        Me.tabRestoreWhereFiles.Text = "Files"
        'upbRestoreWhereBrowse
        Me.upbRestoreWhereBrowse.AutoSizeToImage = True
        Me.upbRestoreWhereBrowse.BackColor = System.Drawing.Color.Transparent
        Me.upbRestoreWhereBrowse.Enabled = False
        Me.upbRestoreWhereBrowse.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRestoreWhereBrowse.FlatAppearance.BorderSize = 0
        Me.upbRestoreWhereBrowse.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbRestoreWhereBrowse.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRestoreWhereBrowse.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRestoreWhereBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRestoreWhereBrowse.Image = Global.ION_Backup.My.Resources.Resources.button_dots
        Me.upbRestoreWhereBrowse.Location = New System.Drawing.Point(536, 70)
        Me.upbRestoreWhereBrowse.MouseDownImage = Global.ION_Backup.My.Resources.Resources.button_dots_md
        Me.upbRestoreWhereBrowse.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.button_dots
        Me.upbRestoreWhereBrowse.Name = "upbRestoreWhereBrowse"
        Me.upbRestoreWhereBrowse.NormalImage = Global.ION_Backup.My.Resources.Resources.button_dots
        Me.upbRestoreWhereBrowse.Size = New System.Drawing.Size(28, 29)
        Me.upbRestoreWhereBrowse.TabIndex = 6
        Me.upbRestoreWhereBrowse.UseVisualStyleBackColor = False
        'GroupBox4
        Me.GroupBox4.Controls.Add(Me.optRestoreNoOverwrite)
        Me.GroupBox4.Controls.Add(Me.optRestoreOnlyNewer)
        Me.GroupBox4.Controls.Add(Me.optRestoreAllFiles)
        Me.GroupBox4.Location = New System.Drawing.Point(18, 102)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(512, 115)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Restore File Options"
        'optRestoreNoOverwrite
        Me.optRestoreNoOverwrite.AutoSize = True
        Me.optRestoreNoOverwrite.Location = New System.Drawing.Point(29, 51)
        Me.optRestoreNoOverwrite.Name = "optRestoreNoOverwrite"
        Me.optRestoreNoOverwrite.Size = New System.Drawing.Size(188, 18)
        Me.optRestoreNoOverwrite.TabIndex = 1
        Me.optRestoreNoOverwrite.TabStop = True
        Me.optRestoreNoOverwrite.Text = "Do not overwrite existing files"
        Me.optRestoreNoOverwrite.UseVisualStyleBackColor = True
        'optRestoreOnlyNewer
        Me.optRestoreOnlyNewer.AutoSize = True
        Me.optRestoreOnlyNewer.Location = New System.Drawing.Point(29, 81)
        Me.optRestoreOnlyNewer.Name = "optRestoreOnlyNewer"
        Me.optRestoreOnlyNewer.Size = New System.Drawing.Size(215, 18)
        Me.optRestoreOnlyNewer.TabIndex = 2
        Me.optRestoreOnlyNewer.TabStop = True
        Me.optRestoreOnlyNewer.Text = "Restore only if backup file is newer"
        Me.optRestoreOnlyNewer.UseVisualStyleBackColor = True
        'optRestoreAllFiles
        Me.optRestoreAllFiles.AutoSize = True
        Me.optRestoreAllFiles.Location = New System.Drawing.Point(29, 21)
        Me.optRestoreAllFiles.Name = "optRestoreAllFiles"
        Me.optRestoreAllFiles.Size = New System.Drawing.Size(105, 18)
        Me.optRestoreAllFiles.TabIndex = 0
        Me.optRestoreAllFiles.TabStop = True
        Me.optRestoreAllFiles.Text = "Restore all files"
        Me.optRestoreAllFiles.UseVisualStyleBackColor = True
        'txtRestoreAlternateLocation
        Me.txtRestoreAlternateLocation.Enabled = False
        Me.txtRestoreAlternateLocation.Location = New System.Drawing.Point(18, 74)
        Me.txtRestoreAlternateLocation.Name = "txtRestoreAlternateLocation"
        Me.txtRestoreAlternateLocation.Size = New System.Drawing.Size(512, 22)
        Me.txtRestoreAlternateLocation.TabIndex = 2
        'optRestoreToAlternateLocation
        Me.optRestoreToAlternateLocation.AutoSize = True
        Me.optRestoreToAlternateLocation.Location = New System.Drawing.Point(18, 52)
        Me.optRestoreToAlternateLocation.Name = "optRestoreToAlternateLocation"
        Me.optRestoreToAlternateLocation.Size = New System.Drawing.Size(182, 18)
        Me.optRestoreToAlternateLocation.TabIndex = 1
        Me.optRestoreToAlternateLocation.Text = "Restore to alternate location"
        Me.optRestoreToAlternateLocation.UseVisualStyleBackColor = True
        'optRestoreToOriginalLocation
        Me.optRestoreToOriginalLocation.AutoSize = True
        Me.optRestoreToOriginalLocation.Checked = True
        Me.optRestoreToOriginalLocation.Location = New System.Drawing.Point(18, 28)
        Me.optRestoreToOriginalLocation.Name = "optRestoreToOriginalLocation"
        Me.optRestoreToOriginalLocation.Size = New System.Drawing.Size(170, 18)
        Me.optRestoreToOriginalLocation.TabIndex = 0
        Me.optRestoreToOriginalLocation.TabStop = True
        Me.optRestoreToOriginalLocation.Text = "Restore to original location"
        Me.optRestoreToOriginalLocation.UseVisualStyleBackColor = True
        'tabRestoreWhereDBs
        Me.tabRestoreWhereDBs.BackColor = System.Drawing.Color.White
        Me.tabRestoreWhereDBs.Controls.Add(Me.cboRestoreDatabaseServer)
        Me.tabRestoreWhereDBs.Controls.Add(Me.lnkRestoreWhereAssignDatabase)
        Me.tabRestoreWhereDBs.Controls.Add(Me.lnkRestoreWherePassword)
        Me.tabRestoreWhereDBs.Controls.Add(Me.lnkRestoreWhereUserName)
        Me.tabRestoreWhereDBs.Controls.Add(Me.lnkRestoreChooseServer)
        Me.tabRestoreWhereDBs.Controls.Add(Me.lvwRestoreDatabase)
        Me.tabRestoreWhereDBs.Controls.Add(Me.optRestoreSQLAuthentication)
        Me.tabRestoreWhereDBs.Controls.Add(Me.optRestoreDBWindowsAuthentication)
        Me.tabRestoreWhereDBs.Controls.Add(Me.txtRestoreSQLPassword)
        Me.tabRestoreWhereDBs.Controls.Add(Me.txtRestoreSQLUsername)
        Me.tabRestoreWhereDBs.Controls.Add(Me.lnkRestoreDBServerConnect)
        Me.tabRestoreWhereDBs.Location = New System.Drawing.Point(4, 23)
        Me.tabRestoreWhereDBs.Name = "tabRestoreWhereDBs"
        Me.tabRestoreWhereDBs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRestoreWhereDBs.Size = New System.Drawing.Size(570, 337)
        Me.tabRestoreWhereDBs.TabIndex = 1
        Me.tabRestoreWhereDBs.Text = "Databases"
        'cboRestoreDatabaseServer
        Me.cboRestoreDatabaseServer.FormattingEnabled = True
        Me.cboRestoreDatabaseServer.Location = New System.Drawing.Point(124, 22)
        Me.cboRestoreDatabaseServer.Name = "cboRestoreDatabaseServer"
        Me.cboRestoreDatabaseServer.Size = New System.Drawing.Size(344, 22)
        Me.cboRestoreDatabaseServer.TabIndex = 1
        'lnkRestoreWhereAssignDatabase
        Me.lnkRestoreWhereAssignDatabase.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkRestoreWhereAssignDatabase.AutoSize = True
        Me.lnkRestoreWhereAssignDatabase.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkRestoreWhereAssignDatabase.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkRestoreWhereAssignDatabase.LinkColor = System.Drawing.Color.Black
        Me.lnkRestoreWhereAssignDatabase.Location = New System.Drawing.Point(15, 149)
        Me.lnkRestoreWhereAssignDatabase.Name = "lnkRestoreWhereAssignDatabase"
        Me.lnkRestoreWhereAssignDatabase.Size = New System.Drawing.Size(153, 14)
        Me.lnkRestoreWhereAssignDatabase.TabIndex = 9
        Me.lnkRestoreWhereAssignDatabase.TabStop = True
        Me.lnkRestoreWhereAssignDatabase.Text = "Assign to restore database"
        Me.lnkRestoreWhereAssignDatabase.VisitedLinkColor = System.Drawing.Color.Black
        'lnkRestoreWherePassword
        Me.lnkRestoreWherePassword.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkRestoreWherePassword.AutoSize = True
        Me.lnkRestoreWherePassword.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkRestoreWherePassword.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkRestoreWherePassword.LinkColor = System.Drawing.Color.Black
        Me.lnkRestoreWherePassword.Location = New System.Drawing.Point(15, 103)
        Me.lnkRestoreWherePassword.Name = "lnkRestoreWherePassword"
        Me.lnkRestoreWherePassword.Size = New System.Drawing.Size(62, 14)
        Me.lnkRestoreWherePassword.TabIndex = 7
        Me.lnkRestoreWherePassword.TabStop = True
        Me.lnkRestoreWherePassword.Text = "Password:"
        Me.lnkRestoreWherePassword.VisitedLinkColor = System.Drawing.Color.Black
        'lnkRestoreWhereUserName
        Me.lnkRestoreWhereUserName.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkRestoreWhereUserName.AutoSize = True
        Me.lnkRestoreWhereUserName.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkRestoreWhereUserName.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkRestoreWhereUserName.LinkColor = System.Drawing.Color.Black
        Me.lnkRestoreWhereUserName.Location = New System.Drawing.Point(15, 75)
        Me.lnkRestoreWhereUserName.Name = "lnkRestoreWhereUserName"
        Me.lnkRestoreWhereUserName.Size = New System.Drawing.Size(70, 14)
        Me.lnkRestoreWhereUserName.TabIndex = 5
        Me.lnkRestoreWhereUserName.TabStop = True
        Me.lnkRestoreWhereUserName.Text = "User Name:"
        Me.lnkRestoreWhereUserName.VisitedLinkColor = System.Drawing.Color.Black
        'lnkRestoreChooseServer
        Me.lnkRestoreChooseServer.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkRestoreChooseServer.AutoSize = True
        Me.lnkRestoreChooseServer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkRestoreChooseServer.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkRestoreChooseServer.LinkColor = System.Drawing.Color.Black
        Me.lnkRestoreChooseServer.Location = New System.Drawing.Point(15, 25)
        Me.lnkRestoreChooseServer.Name = "lnkRestoreChooseServer"
        Me.lnkRestoreChooseServer.Size = New System.Drawing.Size(90, 14)
        Me.lnkRestoreChooseServer.TabIndex = 0
        Me.lnkRestoreChooseServer.TabStop = True
        Me.lnkRestoreChooseServer.Text = "Choose Server:"
        Me.lnkRestoreChooseServer.VisitedLinkColor = System.Drawing.Color.Black
        'lvwRestoreDatabase
        Me.lvwRestoreDatabase.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colRestoreDatabaseSource, Me.colRestoreDatabaseDestination})
        Me.lvwRestoreDatabase.ContextMenuStrip = Me.cmsRestoreDatabases
        Me.lvwRestoreDatabase.FullRowSelect = True
        Me.lvwRestoreDatabase.Location = New System.Drawing.Point(17, 170)
        Me.lvwRestoreDatabase.Name = "lvwRestoreDatabase"
        Me.lvwRestoreDatabase.Size = New System.Drawing.Size(529, 156)
        Me.lvwRestoreDatabase.TabIndex = 10
        Me.lvwRestoreDatabase.UseCompatibleStateImageBehavior = False
        Me.lvwRestoreDatabase.View = System.Windows.Forms.View.Details
        'colRestoreDatabaseSource
        Me.colRestoreDatabaseSource.Text = "Database"
        Me.colRestoreDatabaseSource.Width = 272
        'colRestoreDatabaseDestination
        Me.colRestoreDatabaseDestination.Text = "Restore To"
        Me.colRestoreDatabaseDestination.Width = 248
        'cmsRestoreDatabases
        Me.cmsRestoreDatabases.Name = "cmsRestoreDatabases"
        Me.cmsRestoreDatabases.Size = New System.Drawing.Size(61, 4)
        'optRestoreSQLAuthentication
        Me.optRestoreSQLAuthentication.AutoSize = True
        Me.optRestoreSQLAuthentication.Location = New System.Drawing.Point(339, 48)
        Me.optRestoreSQLAuthentication.Name = "optRestoreSQLAuthentication"
        Me.optRestoreSQLAuthentication.Size = New System.Drawing.Size(195, 18)
        Me.optRestoreSQLAuthentication.TabIndex = 4
        Me.optRestoreSQLAuthentication.Text = "Use SQL Server Authentication"
        Me.optRestoreSQLAuthentication.UseVisualStyleBackColor = True
        'optRestoreDBWindowsAuthentication
        Me.optRestoreDBWindowsAuthentication.AutoSize = True
        Me.optRestoreDBWindowsAuthentication.Checked = True
        Me.optRestoreDBWindowsAuthentication.Location = New System.Drawing.Point(124, 48)
        Me.optRestoreDBWindowsAuthentication.Name = "optRestoreDBWindowsAuthentication"
        Me.optRestoreDBWindowsAuthentication.Size = New System.Drawing.Size(184, 18)
        Me.optRestoreDBWindowsAuthentication.TabIndex = 3
        Me.optRestoreDBWindowsAuthentication.TabStop = True
        Me.optRestoreDBWindowsAuthentication.Text = "Use Windows Authentication"
        Me.optRestoreDBWindowsAuthentication.UseVisualStyleBackColor = True
        'txtRestoreSQLPassword
        Me.txtRestoreSQLPassword.Enabled = False
        Me.txtRestoreSQLPassword.Location = New System.Drawing.Point(133, 100)
        Me.txtRestoreSQLPassword.Name = "txtRestoreSQLPassword"
        Me.txtRestoreSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtRestoreSQLPassword.Size = New System.Drawing.Size(207, 22)
        Me.txtRestoreSQLPassword.TabIndex = 8
        'txtRestoreSQLUsername
        Me.txtRestoreSQLUsername.Enabled = False
        Me.txtRestoreSQLUsername.Location = New System.Drawing.Point(133, 72)
        Me.txtRestoreSQLUsername.Name = "txtRestoreSQLUsername"
        Me.txtRestoreSQLUsername.Size = New System.Drawing.Size(207, 22)
        Me.txtRestoreSQLUsername.TabIndex = 6
        'lnkRestoreDBServerConnect
        Me.lnkRestoreDBServerConnect.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lnkRestoreDBServerConnect.AutoSize = True
        Me.lnkRestoreDBServerConnect.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lnkRestoreDBServerConnect.LinkColor = System.Drawing.Color.Blue
        Me.lnkRestoreDBServerConnect.Location = New System.Drawing.Point(490, 52)
        Me.lnkRestoreDBServerConnect.Name = "lnkRestoreDBServerConnect"
        Me.lnkRestoreDBServerConnect.Size = New System.Drawing.Size(53, 14)
        Me.lnkRestoreDBServerConnect.TabIndex = 2
        Me.lnkRestoreDBServerConnect.TabStop = True
        Me.lnkRestoreDBServerConnect.Text = "Connect"
        Me.lnkRestoreDBServerConnect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'uscRestoreWhere
        Me.uscRestoreWhere.BackButtonVisible = False
        Me.uscRestoreWhere.BackColor = System.Drawing.Color.White
        Me.uscRestoreWhere.BubbleImage = Nothing
        Me.uscRestoreWhere.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscRestoreWhere.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscRestoreWhere.HelpLinkText = "Help"
        Me.uscRestoreWhere.HideHelpLink = True
        Me.uscRestoreWhere.HideIONGuy = False
        Me.uscRestoreWhere.HideNavigationButtons = False
        Me.uscRestoreWhere.Location = New System.Drawing.Point(0, 0)
        Me.uscRestoreWhere.Name = "uscRestoreWhere"
        Me.uscRestoreWhere.Size = New System.Drawing.Size(897, 450)
        Me.uscRestoreWhere.TabIndex = 0
        'tabRestoreVersion
        Me.tabRestoreVersion.Controls.Add(Me.upbVersionRestore)
        Me.tabRestoreVersion.Controls.Add(Me.txtVersionRestoreFileSize)
        Me.tabRestoreVersion.Controls.Add(Me.Label117)
        Me.tabRestoreVersion.Controls.Add(Me.txtVersionRestoreVersions)
        Me.tabRestoreVersion.Controls.Add(Me.Label118)
        Me.tabRestoreVersion.Controls.Add(Me.GroupBox8)
        Me.tabRestoreVersion.Controls.Add(Me.btnVersionRestoreExpandCollapse)
        Me.tabRestoreVersion.Controls.Add(Me.txtVersionRestoreStatus)
        Me.tabRestoreVersion.Controls.Add(Me.Label116)
        Me.tabRestoreVersion.Controls.Add(Me.Label114)
        Me.tabRestoreVersion.Controls.Add(Me.Label115)
        Me.tabRestoreVersion.Controls.Add(Me.txtVersionRestoreLastBackup)
        Me.tabRestoreVersion.Controls.Add(Me.cboRestoreVersionJob)
        Me.tabRestoreVersion.Controls.Add(Me.upbOffsiteClose)
        Me.tabRestoreVersion.Controls.Add(Me.uofVersions)
        Me.tabRestoreVersion.Controls.Add(Me.uscVersionRestore)
        Me.tabRestoreVersion.Location = New System.Drawing.Point(4, 23)
        Me.tabRestoreVersion.Name = "tabRestoreVersion"
        Me.tabRestoreVersion.Size = New System.Drawing.Size(897, 450)
        Me.tabRestoreVersion.TabIndex = 40
        Me.tabRestoreVersion.Text = "Version Restore"
        Me.tabRestoreVersion.UseVisualStyleBackColor = True
        'upbVersionRestore
        Me.upbVersionRestore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbVersionRestore.AutoSizeToImage = True
        Me.upbVersionRestore.BackColor = System.Drawing.Color.Transparent
        Me.upbVersionRestore.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbVersionRestore.FlatAppearance.BorderSize = 0
        Me.upbVersionRestore.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbVersionRestore.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbVersionRestore.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbVersionRestore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbVersionRestore.Image = Global.ION_Backup.My.Resources.Resources.btn_restore
        Me.upbVersionRestore.Location = New System.Drawing.Point(490, 407)
        Me.upbVersionRestore.MouseDownImage = Global.ION_Backup.My.Resources.Resources.btn_restore_md
        Me.upbVersionRestore.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.btn_restore_mo
        Me.upbVersionRestore.Name = "upbVersionRestore"
        Me.upbVersionRestore.NormalImage = Global.ION_Backup.My.Resources.Resources.btn_restore
        Me.upbVersionRestore.Size = New System.Drawing.Size(120, 31)
        Me.upbVersionRestore.TabIndex = 15
        Me.upbVersionRestore.UseVisualStyleBackColor = False
        'txtVersionRestoreFileSize
        Me.txtVersionRestoreFileSize.Location = New System.Drawing.Point(736, 318)
        Me.txtVersionRestoreFileSize.Name = "txtVersionRestoreFileSize"
        Me.txtVersionRestoreFileSize.ReadOnly = True
        Me.txtVersionRestoreFileSize.Size = New System.Drawing.Size(147, 22)
        Me.txtVersionRestoreFileSize.TabIndex = 12
        'Label117
        Me.Label117.AutoSize = True
        Me.Label117.Location = New System.Drawing.Point(736, 297)
        Me.Label117.Name = "Label117"
        Me.Label117.Size = New System.Drawing.Size(32, 14)
        Me.Label117.TabIndex = 11
        Me.Label117.Text = "Size:"
        'txtVersionRestoreVersions
        Me.txtVersionRestoreVersions.Location = New System.Drawing.Point(736, 267)
        Me.txtVersionRestoreVersions.Name = "txtVersionRestoreVersions"
        Me.txtVersionRestoreVersions.ReadOnly = True
        Me.txtVersionRestoreVersions.Size = New System.Drawing.Size(147, 22)
        Me.txtVersionRestoreVersions.TabIndex = 10
        'Label118
        Me.Label118.AutoSize = True
        Me.Label118.Location = New System.Drawing.Point(733, 246)
        Me.Label118.Name = "Label118"
        Me.Label118.Size = New System.Drawing.Size(56, 14)
        Me.Label118.TabIndex = 9
        Me.Label118.Text = "Versions:"
        'GroupBox8
        Me.GroupBox8.Controls.Add(Me.txtVersionRestoreLocation)
        Me.GroupBox8.Controls.Add(Me.Label121)
        Me.GroupBox8.Controls.Add(Me.txtVersionRestoreFileCount)
        Me.GroupBox8.Controls.Add(Me.Label120)
        Me.GroupBox8.Controls.Add(Me.txtVersionRestoreLastRan)
        Me.GroupBox8.Controls.Add(Me.Label119)
        Me.GroupBox8.Location = New System.Drawing.Point(347, 48)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(542, 87)
        Me.GroupBox8.TabIndex = 3
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Job Info:"
        'txtVersionRestoreLocation
        Me.txtVersionRestoreLocation.Location = New System.Drawing.Point(96, 56)
        Me.txtVersionRestoreLocation.Name = "txtVersionRestoreLocation"
        Me.txtVersionRestoreLocation.ReadOnly = True
        Me.txtVersionRestoreLocation.Size = New System.Drawing.Size(440, 22)
        Me.txtVersionRestoreLocation.TabIndex = 5
        'Label121
        Me.Label121.AutoSize = True
        Me.Label121.Location = New System.Drawing.Point(5, 59)
        Me.Label121.Name = "Label121"
        Me.Label121.Size = New System.Drawing.Size(53, 14)
        Me.Label121.TabIndex = 4
        Me.Label121.Text = "Location"
        'txtVersionRestoreFileCount
        Me.txtVersionRestoreFileCount.Location = New System.Drawing.Point(380, 27)
        Me.txtVersionRestoreFileCount.Name = "txtVersionRestoreFileCount"
        Me.txtVersionRestoreFileCount.ReadOnly = True
        Me.txtVersionRestoreFileCount.Size = New System.Drawing.Size(156, 22)
        Me.txtVersionRestoreFileCount.TabIndex = 3
        'Label120
        Me.Label120.AutoSize = True
        Me.Label120.Location = New System.Drawing.Point(289, 30)
        Me.Label120.Name = "Label120"
        Me.Label120.Size = New System.Drawing.Size(65, 14)
        Me.Label120.TabIndex = 2
        Me.Label120.Text = "File Count:"
        'txtVersionRestoreLastRan
        Me.txtVersionRestoreLastRan.Location = New System.Drawing.Point(96, 27)
        Me.txtVersionRestoreLastRan.Name = "txtVersionRestoreLastRan"
        Me.txtVersionRestoreLastRan.ReadOnly = True
        Me.txtVersionRestoreLastRan.Size = New System.Drawing.Size(156, 22)
        Me.txtVersionRestoreLastRan.TabIndex = 1
        'Label119
        Me.Label119.AutoSize = True
        Me.Label119.Location = New System.Drawing.Point(6, 30)
        Me.Label119.Name = "Label119"
        Me.Label119.Size = New System.Drawing.Size(57, 14)
        Me.Label119.TabIndex = 0
        Me.Label119.Text = "Last Ran:"
        'btnVersionRestoreExpandCollapse
        Me.btnVersionRestoreExpandCollapse.Image = Global.ION_Backup.My.Resources.Resources.BringToFrontHS
        Me.btnVersionRestoreExpandCollapse.Location = New System.Drawing.Point(736, 350)
        Me.btnVersionRestoreExpandCollapse.Name = "btnVersionRestoreExpandCollapse"
        Me.btnVersionRestoreExpandCollapse.Size = New System.Drawing.Size(30, 26)
        Me.btnVersionRestoreExpandCollapse.TabIndex = 13
        Me.totWizard.SetToolTip(Me.btnVersionRestoreExpandCollapse, "Expand or Collapse files")
        Me.btnVersionRestoreExpandCollapse.UseVisualStyleBackColor = True
        'txtVersionRestoreStatus
        Me.txtVersionRestoreStatus.Location = New System.Drawing.Point(736, 214)
        Me.txtVersionRestoreStatus.Name = "txtVersionRestoreStatus"
        Me.txtVersionRestoreStatus.ReadOnly = True
        Me.txtVersionRestoreStatus.Size = New System.Drawing.Size(147, 22)
        Me.txtVersionRestoreStatus.TabIndex = 8
        'Label116
        Me.Label116.AutoSize = True
        Me.Label116.Location = New System.Drawing.Point(736, 193)
        Me.Label116.Name = "Label116"
        Me.Label116.Size = New System.Drawing.Size(46, 14)
        Me.Label116.TabIndex = 7
        Me.Label116.Text = "Status:"
        'Label114
        Me.Label114.AutoSize = True
        Me.Label114.BackColor = System.Drawing.Color.Transparent
        Me.Label114.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label114.Location = New System.Drawing.Point(352, 19)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(67, 18)
        Me.Label114.TabIndex = 1
        Me.Label114.Text = "Backup:"
        'Label115
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(736, 141)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(94, 14)
        Me.Label115.TabIndex = 5
        Me.Label115.Text = "Last backed up:"
        'txtVersionRestoreLastBackup
        Me.txtVersionRestoreLastBackup.Location = New System.Drawing.Point(736, 162)
        Me.txtVersionRestoreLastBackup.Name = "txtVersionRestoreLastBackup"
        Me.txtVersionRestoreLastBackup.ReadOnly = True
        Me.txtVersionRestoreLastBackup.Size = New System.Drawing.Size(147, 22)
        Me.txtVersionRestoreLastBackup.TabIndex = 6
        'cboRestoreVersionJob
        Me.cboRestoreVersionJob.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRestoreVersionJob.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRestoreVersionJob.FormattingEnabled = True
        Me.cboRestoreVersionJob.Items.AddRange(New Object() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cboRestoreVersionJob.Location = New System.Drawing.Point(504, 18)
        Me.cboRestoreVersionJob.Name = "cboRestoreVersionJob"
        Me.cboRestoreVersionJob.Size = New System.Drawing.Size(297, 24)
        Me.cboRestoreVersionJob.TabIndex = 2
        'upbOffsiteClose
        Me.upbOffsiteClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbOffsiteClose.AutoSizeToImage = True
        Me.upbOffsiteClose.BackColor = System.Drawing.Color.Transparent
        Me.upbOffsiteClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbOffsiteClose.FlatAppearance.BorderSize = 0
        Me.upbOffsiteClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbOffsiteClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbOffsiteClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbOffsiteClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbOffsiteClose.Image = Global.ION_Backup.My.Resources.Resources.button_close
        Me.upbOffsiteClose.Location = New System.Drawing.Point(813, 413)
        Me.upbOffsiteClose.MouseDownImage = Global.ION_Backup.My.Resources.Resources.button_close_md
        Me.upbOffsiteClose.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.button_close_mo
        Me.upbOffsiteClose.Name = "upbOffsiteClose"
        Me.upbOffsiteClose.NormalImage = Global.ION_Backup.My.Resources.Resources.button_close
        Me.upbOffsiteClose.Size = New System.Drawing.Size(76, 23)
        Me.upbOffsiteClose.TabIndex = 16
        Me.upbOffsiteClose.UseVisualStyleBackColor = False
        'uofVersions
        Me.uofVersions.ContextMenuStrip = Me.cmsOffsite
        Me.uofVersions.ImageIndex = 0
        Me.uofVersions.Location = New System.Drawing.Point(347, 141)
        Me.uofVersions.Name = "uofVersions"
        Me.uofVersions.SelectedImageIndex = 0
        Me.uofVersions.Size = New System.Drawing.Size(383, 265)
        Me.uofVersions.TabIndex = 4
        'cmsOffsite
        Me.cmsOffsite.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiOffsiteRestoreOriginal, Me.tsmiOffsiteRestoreAlternate, Me.tsmiOffsiteRestorePreviousVersion})
        Me.cmsOffsite.Name = "cmsOffsite"
        Me.cmsOffsite.Size = New System.Drawing.Size(217, 70)
        'tsmiOffsiteRestoreOriginal
        Me.tsmiOffsiteRestoreOriginal.Name = "tsmiOffsiteRestoreOriginal"
        Me.tsmiOffsiteRestoreOriginal.Size = New System.Drawing.Size(216, 22)
        Me.tsmiOffsiteRestoreOriginal.Text = "Restore to original location"
        'tsmiOffsiteRestoreAlternate
        Me.tsmiOffsiteRestoreAlternate.Name = "tsmiOffsiteRestoreAlternate"
        Me.tsmiOffsiteRestoreAlternate.Size = New System.Drawing.Size(216, 22)
        Me.tsmiOffsiteRestoreAlternate.Text = "Restore to..."
        'tsmiOffsiteRestorePreviousVersion
        Me.tsmiOffsiteRestorePreviousVersion.Name = "tsmiOffsiteRestorePreviousVersion"
        Me.tsmiOffsiteRestorePreviousVersion.Size = New System.Drawing.Size(216, 22)
        Me.tsmiOffsiteRestorePreviousVersion.Text = "Restore Previous Version..."
        'uscVersionRestore
        Me.uscVersionRestore.BackButtonVisible = False
        Me.uscVersionRestore.BackColor = System.Drawing.Color.Transparent
        Me.uscVersionRestore.BubbleImage = Nothing
        Me.uscVersionRestore.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscVersionRestore.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscVersionRestore.HelpLinkText = "Help me"
        Me.uscVersionRestore.HideHelpLink = False
        Me.uscVersionRestore.HideIONGuy = False
        Me.uscVersionRestore.HideNavigationButtons = True
        Me.uscVersionRestore.Location = New System.Drawing.Point(0, 0)
        Me.uscVersionRestore.Name = "uscVersionRestore"
        Me.uscVersionRestore.Size = New System.Drawing.Size(897, 450)
        Me.uscVersionRestore.TabIndex = 0
        'tabRunNow
        Me.tabRunNow.Controls.Add(Me.lnkExecuteNowPerformanceMessage)
        Me.tabRunNow.Controls.Add(Me.cboRunNowJobName)
        Me.tabRunNow.Controls.Add(Me.txtExecuteNowDatabasesProcessed)
        Me.tabRunNow.Controls.Add(Me.Label37)
        Me.tabRunNow.Controls.Add(Me.txtRunNowAmountLeftToProcess)
        Me.tabRunNow.Controls.Add(Me.Label26)
        Me.tabRunNow.Controls.Add(Me.txtRunNowFilesLeftToProcess)
        Me.tabRunNow.Controls.Add(Me.Label15)
        Me.tabRunNow.Controls.Add(Me.lnkExecuteNowHelp)
        Me.tabRunNow.Controls.Add(Me.txtRunNowErrors)
        Me.tabRunNow.Controls.Add(Me.Label25)
        Me.tabRunNow.Controls.Add(Me.txtExecuteNowCompressionRatio)
        Me.tabRunNow.Controls.Add(Me.Label21)
        Me.tabRunNow.Controls.Add(Me.txtRunNowTimeElapsed)
        Me.tabRunNow.Controls.Add(Me.Label1)
        Me.tabRunNow.Controls.Add(Me.GroupBox15)
        Me.tabRunNow.Controls.Add(Me.txtExecuteNowDestination)
        Me.tabRunNow.Controls.Add(Me.lblExecuteNowDestination)
        Me.tabRunNow.Controls.Add(Me.Label67)
        Me.tabRunNow.Controls.Add(Me.Label65)
        Me.tabRunNow.Controls.Add(Me.pbrRunNowFile)
        Me.tabRunNow.Controls.Add(Me.txtRunNowTransferRate)
        Me.tabRunNow.Controls.Add(Me.Label3)
        Me.tabRunNow.Controls.Add(Me.txtExecuteNowFilesVerifiedFailed)
        Me.tabRunNow.Controls.Add(Me.Label53)
        Me.tabRunNow.Controls.Add(Me.txtExecuteNowFilesVerified)
        Me.tabRunNow.Controls.Add(Me.Label52)
        Me.tabRunNow.Controls.Add(Me.txtRunNowState)
        Me.tabRunNow.Controls.Add(Me.Label49)
        Me.tabRunNow.Controls.Add(Me.txtRunNowTotalFileSize)
        Me.tabRunNow.Controls.Add(Me.lblTotalFileSize)
        Me.tabRunNow.Controls.Add(Me.txtRunNowFilesSkipped)
        Me.tabRunNow.Controls.Add(Me.Label47)
        Me.tabRunNow.Controls.Add(Me.txtRunNowFilesProcessed)
        Me.tabRunNow.Controls.Add(Me.Label46)
        Me.tabRunNow.Controls.Add(Me.txtRunNowEstimatedTimeRemaining)
        Me.tabRunNow.Controls.Add(Me.Label45)
        Me.tabRunNow.Controls.Add(Me.txtRunNowCurrentlyProcessing)
        Me.tabRunNow.Controls.Add(Me.Label23)
        Me.tabRunNow.Controls.Add(Me.txtRunNowTotalFiles)
        Me.tabRunNow.Controls.Add(Me.lbl)
        Me.tabRunNow.Controls.Add(Me.txtRunNowStartTime)
        Me.tabRunNow.Controls.Add(Me.Label22)
        Me.tabRunNow.Controls.Add(Me.lblExecuteNowJobName)
        Me.tabRunNow.Controls.Add(Me.pbrRunNowOverall)
        Me.tabRunNow.Location = New System.Drawing.Point(4, 23)
        Me.tabRunNow.Name = "tabRunNow"
        Me.tabRunNow.Size = New System.Drawing.Size(897, 450)
        Me.tabRunNow.TabIndex = 13
        Me.tabRunNow.Text = "Run Now"
        Me.tabRunNow.UseVisualStyleBackColor = True
        'lnkExecuteNowPerformanceMessage
        Me.lnkExecuteNowPerformanceMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lnkExecuteNowPerformanceMessage.AutoSize = True
        Me.lnkExecuteNowPerformanceMessage.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkExecuteNowPerformanceMessage.LinkColor = System.Drawing.Color.Blue
        Me.lnkExecuteNowPerformanceMessage.Location = New System.Drawing.Point(177, 359)
        Me.lnkExecuteNowPerformanceMessage.Name = "lnkExecuteNowPerformanceMessage"
        Me.lnkExecuteNowPerformanceMessage.Size = New System.Drawing.Size(565, 14)
        Me.lnkExecuteNowPerformanceMessage.TabIndex = 45
        Me.lnkExecuteNowPerformanceMessage.TabStop = True
        Me.lnkExecuteNowPerformanceMessage.Text = "Important:  Jobs will run much faster when this window is closed.  Click here for " & _
            "more info"
        Me.lnkExecuteNowPerformanceMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'cboRunNowJobName
        Me.cboRunNowJobName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRunNowJobName.FormattingEnabled = True
        Me.cboRunNowJobName.Location = New System.Drawing.Point(180, 33)
        Me.cboRunNowJobName.Name = "cboRunNowJobName"
        Me.cboRunNowJobName.Size = New System.Drawing.Size(508, 22)
        Me.cboRunNowJobName.TabIndex = 44
        'txtExecuteNowDatabasesProcessed
        Me.txtExecuteNowDatabasesProcessed.Location = New System.Drawing.Point(180, 313)
        Me.txtExecuteNowDatabasesProcessed.Name = "txtExecuteNowDatabasesProcessed"
        Me.txtExecuteNowDatabasesProcessed.ReadOnly = True
        Me.txtExecuteNowDatabasesProcessed.Size = New System.Drawing.Size(77, 22)
        Me.txtExecuteNowDatabasesProcessed.TabIndex = 24
        Me.txtExecuteNowDatabasesProcessed.TabStop = False
        Me.txtExecuteNowDatabasesProcessed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label37
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(16, 316)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(125, 14)
        Me.Label37.TabIndex = 23
        Me.Label37.Text = "Databases Processed:"
        'txtRunNowAmountLeftToProcess
        Me.txtRunNowAmountLeftToProcess.Location = New System.Drawing.Point(180, 285)
        Me.txtRunNowAmountLeftToProcess.Name = "txtRunNowAmountLeftToProcess"
        Me.txtRunNowAmountLeftToProcess.ReadOnly = True
        Me.txtRunNowAmountLeftToProcess.Size = New System.Drawing.Size(77, 22)
        Me.txtRunNowAmountLeftToProcess.TabIndex = 22
        Me.txtRunNowAmountLeftToProcess.TabStop = False
        Me.txtRunNowAmountLeftToProcess.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label26
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(16, 288)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(138, 14)
        Me.Label26.TabIndex = 21
        Me.Label26.Text = "Amount left to process:"
        'txtRunNowFilesLeftToProcess
        Me.txtRunNowFilesLeftToProcess.Location = New System.Drawing.Point(180, 257)
        Me.txtRunNowFilesLeftToProcess.Name = "txtRunNowFilesLeftToProcess"
        Me.txtRunNowFilesLeftToProcess.ReadOnly = True
        Me.txtRunNowFilesLeftToProcess.Size = New System.Drawing.Size(77, 22)
        Me.txtRunNowFilesLeftToProcess.TabIndex = 20
        Me.txtRunNowFilesLeftToProcess.TabStop = False
        Me.txtRunNowFilesLeftToProcess.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label15
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 260)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(116, 14)
        Me.Label15.TabIndex = 19
        Me.Label15.Text = "Files left to process:"
        'lnkExecuteNowHelp
        Me.lnkExecuteNowHelp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lnkExecuteNowHelp.AutoSize = True
        Me.lnkExecuteNowHelp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkExecuteNowHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkExecuteNowHelp.Location = New System.Drawing.Point(705, 316)
        Me.lnkExecuteNowHelp.Name = "lnkExecuteNowHelp"
        Me.lnkExecuteNowHelp.Size = New System.Drawing.Size(103, 14)
        Me.lnkExecuteNowHelp.TabIndex = 39
        Me.lnkExecuteNowHelp.TabStop = True
        Me.lnkExecuteNowHelp.Text = "Help me with this"
        Me.lnkExecuteNowHelp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        'txtRunNowErrors
        Me.txtRunNowErrors.Location = New System.Drawing.Point(437, 257)
        Me.txtRunNowErrors.Name = "txtRunNowErrors"
        Me.txtRunNowErrors.ReadOnly = True
        Me.txtRunNowErrors.Size = New System.Drawing.Size(77, 22)
        Me.txtRunNowErrors.TabIndex = 28
        Me.txtRunNowErrors.TabStop = False
        Me.txtRunNowErrors.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label25
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(275, 258)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(42, 14)
        Me.Label25.TabIndex = 27
        Me.Label25.Text = "Errors:"
        'txtExecuteNowCompressionRatio
        Me.txtExecuteNowCompressionRatio.Location = New System.Drawing.Point(708, 285)
        Me.txtExecuteNowCompressionRatio.Name = "txtExecuteNowCompressionRatio"
        Me.txtExecuteNowCompressionRatio.ReadOnly = True
        Me.txtExecuteNowCompressionRatio.Size = New System.Drawing.Size(77, 22)
        Me.txtExecuteNowCompressionRatio.TabIndex = 38
        Me.txtExecuteNowCompressionRatio.TabStop = False
        Me.txtExecuteNowCompressionRatio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label21
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(520, 288)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(110, 14)
        Me.Label21.TabIndex = 37
        Me.Label21.Text = "Compression Ratio:"
        'txtRunNowTimeElapsed
        Me.txtRunNowTimeElapsed.Location = New System.Drawing.Point(708, 257)
        Me.txtRunNowTimeElapsed.Name = "txtRunNowTimeElapsed"
        Me.txtRunNowTimeElapsed.ReadOnly = True
        Me.txtRunNowTimeElapsed.Size = New System.Drawing.Size(174, 22)
        Me.txtRunNowTimeElapsed.TabIndex = 36
        Me.txtRunNowTimeElapsed.TabStop = False
        Me.txtRunNowTimeElapsed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(520, 260)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 14)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "Time Elapsed:"
        'GroupBox15
        Me.GroupBox15.Controls.Add(Me.upbRunNowSummary)
        Me.GroupBox15.Controls.Add(Me.upbRunNowStop)
        Me.GroupBox15.Controls.Add(Me.upbRunNowStart)
        Me.GroupBox15.Controls.Add(Me.upbRunNowPause)
        Me.GroupBox15.Controls.Add(Me.upbRunNowRefresh)
        Me.GroupBox15.Controls.Add(Me.upbRunNowClose)
        Me.GroupBox15.Location = New System.Drawing.Point(694, 28)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(189, 106)
        Me.GroupBox15.TabIndex = 0
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Commands"
        'upbRunNowSummary
        Me.upbRunNowSummary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbRunNowSummary.AutoSizeToImage = True
        Me.upbRunNowSummary.BackColor = System.Drawing.Color.Transparent
        Me.upbRunNowSummary.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRunNowSummary.FlatAppearance.BorderSize = 0
        Me.upbRunNowSummary.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowSummary.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowSummary.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowSummary.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRunNowSummary.Image = Global.ION_Backup.My.Resources.Resources.button_summarizethis
        Me.upbRunNowSummary.Location = New System.Drawing.Point(107, 22)
        Me.upbRunNowSummary.MouseDownImage = Global.ION_Backup.My.Resources.Resources.button_summarizethis_md
        Me.upbRunNowSummary.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.button_summarizethis_mo
        Me.upbRunNowSummary.Name = "upbRunNowSummary"
        Me.upbRunNowSummary.NormalImage = Global.ION_Backup.My.Resources.Resources.button_summarizethis
        Me.upbRunNowSummary.Size = New System.Drawing.Size(76, 23)
        Me.upbRunNowSummary.TabIndex = 48
        Me.upbRunNowSummary.UseVisualStyleBackColor = False
        'upbRunNowStop
        Me.upbRunNowStop.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbRunNowStop.AutoSizeToImage = True
        Me.upbRunNowStop.BackColor = System.Drawing.Color.Transparent
        Me.upbRunNowStop.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRunNowStop.FlatAppearance.BorderSize = 0
        Me.upbRunNowStop.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowStop.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowStop.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowStop.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRunNowStop.Image = Global.ION_Backup.My.Resources.Resources.button_stop
        Me.upbRunNowStop.Location = New System.Drawing.Point(9, 76)
        Me.upbRunNowStop.MouseDownImage = Global.ION_Backup.My.Resources.Resources.button_stop_md
        Me.upbRunNowStop.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.button_stop_mo
        Me.upbRunNowStop.Name = "upbRunNowStop"
        Me.upbRunNowStop.NormalImage = Global.ION_Backup.My.Resources.Resources.button_stop
        Me.upbRunNowStop.Size = New System.Drawing.Size(76, 23)
        Me.upbRunNowStop.TabIndex = 47
        Me.upbRunNowStop.UseVisualStyleBackColor = False
        'upbRunNowStart
        Me.upbRunNowStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbRunNowStart.AutoSizeToImage = True
        Me.upbRunNowStart.BackColor = System.Drawing.Color.Transparent
        Me.upbRunNowStart.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRunNowStart.FlatAppearance.BorderSize = 0
        Me.upbRunNowStart.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowStart.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowStart.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRunNowStart.Image = Global.ION_Backup.My.Resources.Resources.button_start
        Me.upbRunNowStart.Location = New System.Drawing.Point(9, 22)
        Me.upbRunNowStart.MouseDownImage = Global.ION_Backup.My.Resources.Resources.button_start_md
        Me.upbRunNowStart.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.button_start_mo
        Me.upbRunNowStart.Name = "upbRunNowStart"
        Me.upbRunNowStart.NormalImage = Global.ION_Backup.My.Resources.Resources.button_start
        Me.upbRunNowStart.Size = New System.Drawing.Size(76, 23)
        Me.upbRunNowStart.TabIndex = 47
        Me.upbRunNowStart.UseVisualStyleBackColor = False
        'upbRunNowPause
        Me.upbRunNowPause.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbRunNowPause.AutoSizeToImage = True
        Me.upbRunNowPause.BackColor = System.Drawing.Color.Transparent
        Me.upbRunNowPause.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRunNowPause.FlatAppearance.BorderSize = 0
        Me.upbRunNowPause.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowPause.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowPause.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowPause.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRunNowPause.Image = Global.ION_Backup.My.Resources.Resources.button_pause
        Me.upbRunNowPause.Location = New System.Drawing.Point(9, 49)
        Me.upbRunNowPause.MouseDownImage = Global.ION_Backup.My.Resources.Resources.button_pause_md
        Me.upbRunNowPause.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.button_pause_mo
        Me.upbRunNowPause.Name = "upbRunNowPause"
        Me.upbRunNowPause.NormalImage = Global.ION_Backup.My.Resources.Resources.button_pause
        Me.upbRunNowPause.Size = New System.Drawing.Size(76, 23)
        Me.upbRunNowPause.TabIndex = 46
        Me.upbRunNowPause.UseVisualStyleBackColor = False
        'upbRunNowRefresh
        Me.upbRunNowRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbRunNowRefresh.AutoSizeToImage = True
        Me.upbRunNowRefresh.BackColor = System.Drawing.Color.Transparent
        Me.upbRunNowRefresh.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRunNowRefresh.FlatAppearance.BorderSize = 0
        Me.upbRunNowRefresh.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRunNowRefresh.Image = Global.ION_Backup.My.Resources.Resources.button_refresh
        Me.upbRunNowRefresh.Location = New System.Drawing.Point(107, 76)
        Me.upbRunNowRefresh.MouseDownImage = Global.ION_Backup.My.Resources.Resources.button_refresh_md
        Me.upbRunNowRefresh.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.button_refresh_mo
        Me.upbRunNowRefresh.Name = "upbRunNowRefresh"
        Me.upbRunNowRefresh.NormalImage = Global.ION_Backup.My.Resources.Resources.button_refresh
        Me.upbRunNowRefresh.Size = New System.Drawing.Size(76, 23)
        Me.upbRunNowRefresh.TabIndex = 46
        Me.upbRunNowRefresh.UseVisualStyleBackColor = False
        'upbRunNowClose
        Me.upbRunNowClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbRunNowClose.AutoSizeToImage = True
        Me.upbRunNowClose.BackColor = System.Drawing.Color.Transparent
        Me.upbRunNowClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRunNowClose.FlatAppearance.BorderSize = 0
        Me.upbRunNowClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRunNowClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRunNowClose.Image = Global.ION_Backup.My.Resources.Resources.button_close
        Me.upbRunNowClose.Location = New System.Drawing.Point(107, 49)
        Me.upbRunNowClose.MouseDownImage = Global.ION_Backup.My.Resources.Resources.button_close_md
        Me.upbRunNowClose.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.button_close_mo
        Me.upbRunNowClose.Name = "upbRunNowClose"
        Me.upbRunNowClose.NormalImage = Global.ION_Backup.My.Resources.Resources.button_close
        Me.upbRunNowClose.Size = New System.Drawing.Size(76, 23)
        Me.upbRunNowClose.TabIndex = 46
        Me.upbRunNowClose.UseVisualStyleBackColor = False
        'txtExecuteNowDestination
        Me.txtExecuteNowDestination.Location = New System.Drawing.Point(180, 145)
        Me.txtExecuteNowDestination.Name = "txtExecuteNowDestination"
        Me.txtExecuteNowDestination.ReadOnly = True
        Me.txtExecuteNowDestination.Size = New System.Drawing.Size(702, 22)
        Me.txtExecuteNowDestination.TabIndex = 8
        Me.txtExecuteNowDestination.TabStop = False
        'lblExecuteNowDestination
        Me.lblExecuteNowDestination.AutoSize = True
        Me.lblExecuteNowDestination.Location = New System.Drawing.Point(16, 148)
    End Sub

End Class
