Partial Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Me.tabRestoreStart.SuspendLayout()
        CType(Me.dgvRestoreChooseBackup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRestoreStats.SuspendLayout()
        Me.tabRestoreWhat.SuspendLayout()
        Me.tbcRestoreWhat.SuspendLayout()
        Me.tabRestoreWhatFiles.SuspendLayout()
        Me.tabRestoreWhatDatabases.SuspendLayout()
        Me.tabRestoreWhere.SuspendLayout()
        Me.tbcRestoreWhere.SuspendLayout()
        Me.tabRestoreWhereFiles.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tabRestoreWhereDBs.SuspendLayout()
        Me.tabRestoreVersion.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.cmsOffsite.SuspendLayout()
        Me.tabRunNow.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.stsWizard.SuspendLayout()
        Me.cmsTrayIcon.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuWizard
        '
        Me.mnuWizard.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.mnuWizard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFile, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.mnuWizard.Location = New System.Drawing.Point(0, 0)
        Me.mnuWizard.Name = "mnuWizard"
        Me.mnuWizard.Padding = New System.Windows.Forms.Padding(7, 2, 0, 2)
        Me.mnuWizard.Size = New System.Drawing.Size(905, 24)
        Me.mnuWizard.TabIndex = 0
        '
        'tsmiFile
        '
        Me.tsmiFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFileMinimizeToTray, Me.ToolStripMenuItem12, Me.tsmiFileRestartClientOnly, Me.ToolStripMenuItem13, Me.tsmiFileRestartION, Me.tsmiFileShutdown})
        Me.tsmiFile.Name = "tsmiFile"
        Me.tsmiFile.Size = New System.Drawing.Size(36, 20)
        Me.tsmiFile.Text = "&File"
        '
        'tsmiFileMinimizeToTray
        '
        Me.tsmiFileMinimizeToTray.Name = "tsmiFileMinimizeToTray"
        Me.tsmiFileMinimizeToTray.Size = New System.Drawing.Size(206, 22)
        Me.tsmiFileMinimizeToTray.Text = "&Minimize to System Tray"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(203, 6)
        '
        'tsmiFileRestartClientOnly
        '
        Me.tsmiFileRestartClientOnly.Name = "tsmiFileRestartClientOnly"
        Me.tsmiFileRestartClientOnly.Size = New System.Drawing.Size(206, 22)
        Me.tsmiFileRestartClientOnly.Text = "Restart &Client Only"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(203, 6)
        '
        'tsmiFileRestartION
        '
        Me.tsmiFileRestartION.Name = "tsmiFileRestartION"
        Me.tsmiFileRestartION.Size = New System.Drawing.Size(206, 22)
        Me.tsmiFileRestartION.Text = "&Restart ION"
        '
        'tsmiFileShutdown
        '
        Me.tsmiFileShutdown.Name = "tsmiFileShutdown"
        Me.tsmiFileShutdown.Size = New System.Drawing.Size(206, 22)
        Me.tsmiFileShutdown.Text = "&Shutdown ION"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCheckConnectivityToServerAndEngine, Me.ToolStripMenuItem7, Me.tsmiRequestRemoteStationUpdate, Me.ToolStripMenuItem8, Me.tsmiCompactDatabase, Me.ToolStripMenuItem9, Me.tsmiIONService})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.ToolsToolStripMenuItem.Text = "&Options"
        '
        'tsmiCheckConnectivityToServerAndEngine
        '
        Me.tsmiCheckConnectivityToServerAndEngine.Name = "tsmiCheckConnectivityToServerAndEngine"
        Me.tsmiCheckConnectivityToServerAndEngine.Size = New System.Drawing.Size(324, 22)
        Me.tsmiCheckConnectivityToServerAndEngine.Text = "Check connectivity to main server and engine"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(321, 6)
        '
        'tsmiRequestRemoteStationUpdate
        '
        Me.tsmiRequestRemoteStationUpdate.Name = "tsmiRequestRemoteStationUpdate"
        Me.tsmiRequestRemoteStationUpdate.Size = New System.Drawing.Size(324, 22)
        Me.tsmiRequestRemoteStationUpdate.Text = "Request Remote Station Update"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(321, 6)
        '
        'tsmiCompactDatabase
        '
        Me.tsmiCompactDatabase.Name = "tsmiCompactDatabase"
        Me.tsmiCompactDatabase.Size = New System.Drawing.Size(324, 22)
        Me.tsmiCompactDatabase.Text = "Compact Database"
        Me.tsmiCompactDatabase.Visible = False
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(321, 6)
        Me.ToolStripMenuItem9.Visible = False
        '
        'tsmiIONService
        '
        Me.tsmiIONService.Name = "tsmiIONService"
        Me.tsmiIONService.Size = New System.Drawing.Size(324, 22)
        Me.tsmiIONService.Text = "Install ION as a service"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlineHelpToolStripMenuItem, Me.FAQsToolStripMenuItem, Me.ToolStripMenuItem1, Me.PurchaseToolStripMenuItem, Me.ToolStripMenuItem2, Me.tsmiCheckForUpdates, Me.ToolStripMenuItem4, Me.tsmiSendErrorLogsToUP, Me.tsmiSendSupportRequest, Me.ToolStripMenuItem6, Me.tsmiSendSuggestionOrComment, Me.ToolStripMenuItem3, Me.tsmiAbout})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(43, 20)
        Me.HelpToolStripMenuItem.Text = "&Help"
        '
        'OnlineHelpToolStripMenuItem
        '
        Me.OnlineHelpToolStripMenuItem.Name = "OnlineHelpToolStripMenuItem"
        Me.OnlineHelpToolStripMenuItem.Size = New System.Drawing.Size(259, 22)
        Me.OnlineHelpToolStripMenuItem.Text = "Online Help"
        '
        'FAQsToolStripMenuItem
        '
        Me.FAQsToolStripMenuItem.Name = "FAQsToolStripMenuItem"
        Me.FAQsToolStripMenuItem.Size = New System.Drawing.Size(259, 22)
        Me.FAQsToolStripMenuItem.Text = "FAQ's"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(256, 6)
        '
        'PurchaseToolStripMenuItem
        '
        Me.PurchaseToolStripMenuItem.Name = "PurchaseToolStripMenuItem"
        Me.PurchaseToolStripMenuItem.Size = New System.Drawing.Size(259, 22)
        Me.PurchaseToolStripMenuItem.Text = "Purchase"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(256, 6)
        '
        'tsmiCheckForUpdates
        '
        Me.tsmiCheckForUpdates.Name = "tsmiCheckForUpdates"
        Me.tsmiCheckForUpdates.Size = New System.Drawing.Size(259, 22)
        Me.tsmiCheckForUpdates.Text = "Check for Updates :-)"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(256, 6)
        '
        'tsmiSendErrorLogsToUP
        '
        Me.tsmiSendErrorLogsToUP.Name = "tsmiSendErrorLogsToUP"
        Me.tsmiSendErrorLogsToUP.Size = New System.Drawing.Size(259, 22)
        Me.tsmiSendErrorLogsToUP.Text = "Send Error Logs to TalroTix"
        '
        'tsmiSendSupportRequest
        '
        Me.tsmiSendSupportRequest.Name = "tsmiSendSupportRequest"
        Me.tsmiSendSupportRequest.Size = New System.Drawing.Size(259, 22)
        Me.tsmiSendSupportRequest.Text = "Send Support Request"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(256, 6)
        '
        'tsmiSendSuggestionOrComment
        '
        Me.tsmiSendSuggestionOrComment.Name = "tsmiSendSuggestionOrComment"
        Me.tsmiSendSuggestionOrComment.Size = New System.Drawing.Size(259, 22)
        Me.tsmiSendSuggestionOrComment.Text = "Send Suggestion or Comment"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(256, 6)
        '
        'tsmiAbout
        '
        Me.tsmiAbout.Name = "tsmiAbout"
        Me.tsmiAbout.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.tsmiAbout.Size = New System.Drawing.Size(259, 22)
        Me.tsmiAbout.Text = "About"
        '
        'tbcIO
        '
        Me.tbcIO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tbcIO.Controls.Add(Me.tabRegistration)
        Me.tbcIO.Controls.Add(Me.tabLicensing)
        Me.tbcIO.Controls.Add(Me.tabSettings)
        Me.tbcIO.Controls.Add(Me.tabSavedJobs)
        Me.tbcIO.Controls.Add(Me.tabJobHistory)
        Me.tbcIO.Controls.Add(Me.tabStations)
        Me.tbcIO.Controls.Add(Me.tabIncomingTransfers)
        Me.tbcIO.Controls.Add(Me.tabMonitoring)
        Me.tbcIO.Controls.Add(Me.tabWelcome)
        Me.tbcIO.Controls.Add(Me.tabJobTypeOfBackup)
        Me.tbcIO.Controls.Add(Me.tabJobName)
        Me.tbcIO.Controls.Add(Me.tabJobBackupType)
        Me.tbcIO.Controls.Add(Me.tabJobView)
        Me.tbcIO.Controls.Add(Me.tabJobWhat)
        Me.tbcIO.Controls.Add(Me.tabJobWhereBackup)
        Me.tbcIO.Controls.Add(Me.tabJobWhereTransfer)
        Me.tbcIO.Controls.Add(Me.tabJobOutput)
        Me.tbcIO.Controls.Add(Me.tabJobSchedule)
        Me.tbcIO.Controls.Add(Me.tabJobPurge)
        Me.tbcIO.Controls.Add(Me.tabJobPowerOptions)
        Me.tbcIO.Controls.Add(Me.tabJobSettings)
        Me.tbcIO.Controls.Add(Me.tabJobConfirm)
        Me.tbcIO.Controls.Add(Me.tabJobDone)
        Me.tbcIO.Controls.Add(Me.tabRemotelyAccessed)
        Me.tbcIO.Controls.Add(Me.tabRestoreType)
        Me.tbcIO.Controls.Add(Me.tabRestoreStart)
        Me.tbcIO.Controls.Add(Me.tabRestoreWhat)
        Me.tbcIO.Controls.Add(Me.tabRestoreWhere)
        Me.tbcIO.Controls.Add(Me.tabRestoreVersion)
        Me.tbcIO.Controls.Add(Me.tabRunNow)
        Me.tbcIO.Location = New System.Drawing.Point(0, 120)
        Me.tbcIO.Name = "tbcIO"
        Me.tbcIO.SelectedIndex = 0
        Me.tbcIO.Size = New System.Drawing.Size(905, 477)
        Me.tbcIO.TabIndex = 0
        '
        'tabRegistration
        '
        Me.tabRegistration.BackColor = System.Drawing.Color.Transparent
        Me.tabRegistration.Controls.Add(Me.tbcRegistration)
        Me.tabRegistration.Controls.Add(Me.picWelcomeIONGuy)
        Me.tabRegistration.Location = New System.Drawing.Point(4, 23)
        Me.tabRegistration.Name = "tabRegistration"
        Me.tabRegistration.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRegistration.Size = New System.Drawing.Size(897, 450)
        Me.tabRegistration.TabIndex = 9
        Me.tabRegistration.Text = "Registration"
        Me.tabRegistration.UseVisualStyleBackColor = True
        '
        'tbcRegistration
        '
        Me.tbcRegistration.Controls.Add(Me.tabRegistrationStep1)
        Me.tbcRegistration.Controls.Add(Me.tabRegistrationStep2)
        Me.tbcRegistration.Controls.Add(Me.tabRegistrationStep3)
        Me.tbcRegistration.Location = New System.Drawing.Point(311, 101)
        Me.tbcRegistration.Name = "tbcRegistration"
        Me.tbcRegistration.SelectedIndex = 0
        Me.tbcRegistration.Size = New System.Drawing.Size(464, 212)
        Me.tbcRegistration.TabIndex = 0
        '
        'tabRegistrationStep1
        '
        Me.tabRegistrationStep1.BackColor = System.Drawing.Color.Transparent
        Me.tabRegistrationStep1.Controls.Add(Me.upbRegistrationStep1Next)
        Me.tabRegistrationStep1.Controls.Add(Me.lnkHelpRegistrationCustomerID)
        Me.tabRegistrationStep1.Controls.Add(Me.txtRegisterCustomerID)
        Me.tabRegistrationStep1.Controls.Add(Me.lnkRegistrationCustomerID)
        Me.tabRegistrationStep1.Location = New System.Drawing.Point(4, 23)
        Me.tabRegistrationStep1.Name = "tabRegistrationStep1"
        Me.tabRegistrationStep1.Size = New System.Drawing.Size(456, 185)
        Me.tabRegistrationStep1.TabIndex = 0
        Me.tabRegistrationStep1.Text = "Step 1 - Customer ID"
        Me.tabRegistrationStep1.UseVisualStyleBackColor = True
        '
        'upbRegistrationStep1Next
        '
        Me.upbRegistrationStep1Next.AutoSizeToImage = True
        Me.upbRegistrationStep1Next.BackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep1Next.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRegistrationStep1Next.FlatAppearance.BorderSize = 0
        Me.upbRegistrationStep1Next.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbRegistrationStep1Next.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep1Next.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep1Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRegistrationStep1Next.Image = My.Resources.Resources.simple_btn_next
        Me.upbRegistrationStep1Next.Location = New System.Drawing.Point(371, 150)
        Me.upbRegistrationStep1Next.MouseDownImage = My.Resources.Resources.simple_btn_next_md
        Me.upbRegistrationStep1Next.MouseHoverImage = My.Resources.Resources.simple_btn_next_mo
        Me.upbRegistrationStep1Next.Name = "upbRegistrationStep1Next"
        Me.upbRegistrationStep1Next.NormalImage = My.Resources.Resources.simple_btn_next
        Me.upbRegistrationStep1Next.Size = New System.Drawing.Size(82, 26)
        Me.upbRegistrationStep1Next.TabIndex = 2
        Me.upbRegistrationStep1Next.UseVisualStyleBackColor = False
        '
        'lnkHelpRegistrationCustomerID
        '
        Me.lnkHelpRegistrationCustomerID.AutoSize = True
        Me.lnkHelpRegistrationCustomerID.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkHelpRegistrationCustomerID.LinkColor = System.Drawing.Color.Blue
        Me.lnkHelpRegistrationCustomerID.Location = New System.Drawing.Point(3, 153)
        Me.lnkHelpRegistrationCustomerID.Name = "lnkHelpRegistrationCustomerID"
        Me.lnkHelpRegistrationCustomerID.Size = New System.Drawing.Size(227, 18)
        Me.lnkHelpRegistrationCustomerID.TabIndex = 3
        Me.lnkHelpRegistrationCustomerID.TabStop = True
        Me.lnkHelpRegistrationCustomerID.Text = "I need help with my Customer ID"
        '
        'txtRegisterCustomerID
        '
        Me.txtRegisterCustomerID.Location = New System.Drawing.Point(151, 75)
        Me.txtRegisterCustomerID.MaxLength = 100
        Me.txtRegisterCustomerID.Name = "txtRegisterCustomerID"
        Me.txtRegisterCustomerID.Size = New System.Drawing.Size(245, 22)
        Me.txtRegisterCustomerID.TabIndex = 1
        '
        'lnkRegistrationCustomerID
        '
        Me.lnkRegistrationCustomerID.AutoSize = True
        Me.lnkRegistrationCustomerID.LinkColor = System.Drawing.Color.Black
        Me.lnkRegistrationCustomerID.Location = New System.Drawing.Point(48, 78)
        Me.lnkRegistrationCustomerID.Name = "lnkRegistrationCustomerID"
        Me.lnkRegistrationCustomerID.Size = New System.Drawing.Size(79, 14)
        Me.lnkRegistrationCustomerID.TabIndex = 0
        Me.lnkRegistrationCustomerID.TabStop = True
        Me.lnkRegistrationCustomerID.Text = "Customer ID:"
        '
        'tabRegistrationStep2
        '
        Me.tabRegistrationStep2.BackColor = System.Drawing.Color.Transparent
        Me.tabRegistrationStep2.Controls.Add(Me.upbRegistrationStep2Back)
        Me.tabRegistrationStep2.Controls.Add(Me.upbRegistrationStep2Next)
        Me.tabRegistrationStep2.Controls.Add(Me.lnkHelpRegistrationStationName)
        Me.tabRegistrationStep2.Controls.Add(Me.txtRegisterStationName)
        Me.tabRegistrationStep2.Controls.Add(Me.lnkRegistrationStationName)
        Me.tabRegistrationStep2.Location = New System.Drawing.Point(4, 23)
        Me.tabRegistrationStep2.Name = "tabRegistrationStep2"
        Me.tabRegistrationStep2.Size = New System.Drawing.Size(456, 185)
        Me.tabRegistrationStep2.TabIndex = 1
        Me.tabRegistrationStep2.Text = "Step 2 - Station Name"
        Me.tabRegistrationStep2.UseVisualStyleBackColor = True
        '
        'upbRegistrationStep2Back
        '
        Me.upbRegistrationStep2Back.AutoSizeToImage = True
        Me.upbRegistrationStep2Back.BackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep2Back.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRegistrationStep2Back.FlatAppearance.BorderSize = 0
        Me.upbRegistrationStep2Back.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep2Back.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep2Back.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep2Back.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRegistrationStep2Back.Image = My.Resources.Resources.simple_btn_back
        Me.upbRegistrationStep2Back.Location = New System.Drawing.Point(286, 150)
        Me.upbRegistrationStep2Back.MouseDownImage = My.Resources.Resources.simple_btn_back_md
        Me.upbRegistrationStep2Back.MouseHoverImage = My.Resources.Resources.simple_btn_back_mo
        Me.upbRegistrationStep2Back.Name = "upbRegistrationStep2Back"
        Me.upbRegistrationStep2Back.NormalImage = My.Resources.Resources.simple_btn_back
        Me.upbRegistrationStep2Back.Size = New System.Drawing.Size(79, 26)
        Me.upbRegistrationStep2Back.TabIndex = 3
        Me.upbRegistrationStep2Back.UseVisualStyleBackColor = False
        '
        'upbRegistrationStep2Next
        '
        Me.upbRegistrationStep2Next.AutoSizeToImage = True
        Me.upbRegistrationStep2Next.BackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep2Next.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRegistrationStep2Next.FlatAppearance.BorderSize = 0
        Me.upbRegistrationStep2Next.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep2Next.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep2Next.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep2Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRegistrationStep2Next.Image = My.Resources.Resources.simple_btn_next
        Me.upbRegistrationStep2Next.Location = New System.Drawing.Point(371, 150)
        Me.upbRegistrationStep2Next.MouseDownImage = My.Resources.Resources.simple_btn_next_md
        Me.upbRegistrationStep2Next.MouseHoverImage = My.Resources.Resources.simple_btn_next_mo
        Me.upbRegistrationStep2Next.Name = "upbRegistrationStep2Next"
        Me.upbRegistrationStep2Next.NormalImage = My.Resources.Resources.simple_btn_next
        Me.upbRegistrationStep2Next.Size = New System.Drawing.Size(82, 26)
        Me.upbRegistrationStep2Next.TabIndex = 2
        Me.upbRegistrationStep2Next.UseVisualStyleBackColor = False
        '
        'lnkHelpRegistrationStationName
        '
        Me.lnkHelpRegistrationStationName.AutoSize = True
        Me.lnkHelpRegistrationStationName.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.lnkHelpRegistrationStationName.LinkColor = System.Drawing.Color.Blue
        Me.lnkHelpRegistrationStationName.Location = New System.Drawing.Point(3, 151)
        Me.lnkHelpRegistrationStationName.Name = "lnkHelpRegistrationStationName"
        Me.lnkHelpRegistrationStationName.Size = New System.Drawing.Size(183, 18)
        Me.lnkHelpRegistrationStationName.TabIndex = 4
        Me.lnkHelpRegistrationStationName.TabStop = True
        Me.lnkHelpRegistrationStationName.Text = "What is the Station Name?"
        '
        'txtRegisterStationName
        '
        Me.txtRegisterStationName.Location = New System.Drawing.Point(156, 74)
        Me.txtRegisterStationName.MaxLength = 30
        Me.txtRegisterStationName.Name = "txtRegisterStationName"
        Me.txtRegisterStationName.Size = New System.Drawing.Size(245, 22)
        Me.txtRegisterStationName.TabIndex = 1
        '
        'lnkRegistrationStationName
        '
        Me.lnkRegistrationStationName.AutoSize = True
        Me.lnkRegistrationStationName.LinkColor = System.Drawing.Color.Black
        Me.lnkRegistrationStationName.Location = New System.Drawing.Point(49, 77)
        Me.lnkRegistrationStationName.Name = "lnkRegistrationStationName"
        Me.lnkRegistrationStationName.Size = New System.Drawing.Size(85, 14)
        Me.lnkRegistrationStationName.TabIndex = 0
        Me.lnkRegistrationStationName.TabStop = True
        Me.lnkRegistrationStationName.Text = "Station Name:"
        '
        'tabRegistrationStep3
        '
        Me.tabRegistrationStep3.BackColor = System.Drawing.Color.Transparent
        Me.tabRegistrationStep3.Controls.Add(Me.upbRegistrationStep3Back)
        Me.tabRegistrationStep3.Controls.Add(Me.upbRegistrationStep3Next)
        Me.tabRegistrationStep3.Controls.Add(Me.lnkHelpRegistrationHelpChooseLicense)
        Me.tabRegistrationStep3.Controls.Add(Me.lvwLicenses)
        Me.tabRegistrationStep3.Location = New System.Drawing.Point(4, 23)
        Me.tabRegistrationStep3.Name = "tabRegistrationStep3"
        Me.tabRegistrationStep3.Size = New System.Drawing.Size(456, 185)
        Me.tabRegistrationStep3.TabIndex = 2
        Me.tabRegistrationStep3.Text = "Step 3 - Choose License"
        Me.tabRegistrationStep3.UseVisualStyleBackColor = True
        '
        'upbRegistrationStep3Back
        '
        Me.upbRegistrationStep3Back.AutoSizeToImage = True
        Me.upbRegistrationStep3Back.BackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep3Back.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRegistrationStep3Back.FlatAppearance.BorderSize = 0
        Me.upbRegistrationStep3Back.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep3Back.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep3Back.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep3Back.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRegistrationStep3Back.Image = My.Resources.Resources.simple_btn_back
        Me.upbRegistrationStep3Back.Location = New System.Drawing.Point(286, 150)
        Me.upbRegistrationStep3Back.MouseDownImage = My.Resources.Resources.simple_btn_back_md
        Me.upbRegistrationStep3Back.MouseHoverImage = My.Resources.Resources.simple_btn_back_mo
        Me.upbRegistrationStep3Back.Name = "upbRegistrationStep3Back"
        Me.upbRegistrationStep3Back.NormalImage = My.Resources.Resources.simple_btn_back
        Me.upbRegistrationStep3Back.Size = New System.Drawing.Size(79, 26)
        Me.upbRegistrationStep3Back.TabIndex = 2
        Me.upbRegistrationStep3Back.UseVisualStyleBackColor = False
        '
        'upbRegistrationStep3Next
        '
        Me.upbRegistrationStep3Next.AutoSizeToImage = True
        Me.upbRegistrationStep3Next.BackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep3Next.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRegistrationStep3Next.FlatAppearance.BorderSize = 0
        Me.upbRegistrationStep3Next.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep3Next.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep3Next.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRegistrationStep3Next.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRegistrationStep3Next.Image = My.Resources.Resources.simple_btn_next
        Me.upbRegistrationStep3Next.Location = New System.Drawing.Point(371, 150)
        Me.upbRegistrationStep3Next.MouseDownImage = My.Resources.Resources.simple_btn_next_md
        Me.upbRegistrationStep3Next.MouseHoverImage = My.Resources.Resources.simple_btn_next_mo
        Me.upbRegistrationStep3Next.Name = "upbRegistrationStep3Next"
        Me.upbRegistrationStep3Next.NormalImage = My.Resources.Resources.simple_btn_next
        Me.upbRegistrationStep3Next.Size = New System.Drawing.Size(82, 26)
        Me.upbRegistrationStep3Next.TabIndex = 1
        Me.upbRegistrationStep3Next.UseVisualStyleBackColor = False
        '
        'lnkHelpRegistrationHelpChooseLicense
        '
        Me.lnkHelpRegistrationHelpChooseLicense.AutoSize = True
        Me.lnkHelpRegistrationHelpChooseLicense.Font = New System.Drawing.Font("Tahoma", 11.0!)
        Me.lnkHelpRegistrationHelpChooseLicense.LinkColor = System.Drawing.Color.Blue
        Me.lnkHelpRegistrationHelpChooseLicense.Location = New System.Drawing.Point(3, 151)
        Me.lnkHelpRegistrationHelpChooseLicense.Name = "lnkHelpRegistrationHelpChooseLicense"
        Me.lnkHelpRegistrationHelpChooseLicense.Size = New System.Drawing.Size(191, 18)
        Me.lnkHelpRegistrationHelpChooseLicense.TabIndex = 3
        Me.lnkHelpRegistrationHelpChooseLicense.TabStop = True
        Me.lnkHelpRegistrationHelpChooseLicense.Text = "Which one should I choose?"
        '
        'lvwLicenses
        '
        Me.lvwLicenses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStatus, Me.colType, Me.colCB, Me.colCS, Me.colReceive, Me.colMonitor, Me.colExpires})
        Me.lvwLicenses.Dock = System.Windows.Forms.DockStyle.Top
        Me.lvwLicenses.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lvwLicenses.FullRowSelect = True
        Me.lvwLicenses.GridLines = True
        Me.lvwLicenses.Location = New System.Drawing.Point(0, 0)
        Me.lvwLicenses.Name = "lvwLicenses"
        Me.lvwLicenses.Size = New System.Drawing.Size(456, 144)
        Me.lvwLicenses.TabIndex = 0
        Me.lvwLicenses.UseCompatibleStateImageBehavior = False
        Me.lvwLicenses.View = System.Windows.Forms.View.Details
        '
        'colStatus
        '
        Me.colStatus.Text = "Status"
        Me.colStatus.Width = 95
        '
        'colType
        '
        Me.colType.Text = "Type"
        Me.colType.Width = 45
        '
        'colCB
        '
        Me.colCB.Text = "Backup"
        Me.colCB.Width = 50
        '
        'colCS
        '
        Me.colCS.Text = "Send"
        Me.colCS.Width = 44
        '
        'colReceive
        '
        Me.colReceive.Text = "Receive"
        Me.colReceive.Width = 56
        '
        'colMonitor
        '
        Me.colMonitor.Text = "Monitor"
        Me.colMonitor.Width = 51
        '
        'colExpires
        '
        Me.colExpires.Text = "Expires"
        Me.colExpires.Width = 111
        '
        'picWelcomeIONGuy
        '
        Me.picWelcomeIONGuy.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picWelcomeIONGuy.Image = My.Resources.Resources.ionicon
        Me.picWelcomeIONGuy.Location = New System.Drawing.Point(128, 123)
        Me.picWelcomeIONGuy.Name = "picWelcomeIONGuy"
        Me.picWelcomeIONGuy.Size = New System.Drawing.Size(149, 190)
        Me.picWelcomeIONGuy.TabIndex = 12
        Me.picWelcomeIONGuy.TabStop = False
        '
        'tabLicensing
        '
        Me.tabLicensing.Controls.Add(Me.upbLicensingClose)
        Me.tabLicensing.Controls.Add(Me.upbLicensingReset)
        Me.tabLicensing.Controls.Add(Me.lnkLicensingHelp)
        Me.tabLicensing.Controls.Add(Me.GroupBox5)
        Me.tabLicensing.Controls.Add(Me.GroupBox6)
        Me.tabLicensing.Location = New System.Drawing.Point(4, 23)
        Me.tabLicensing.Name = "tabLicensing"
        Me.tabLicensing.Size = New System.Drawing.Size(897, 450)
        Me.tabLicensing.TabIndex = 10
        Me.tabLicensing.Text = "Licensing"
        Me.tabLicensing.UseVisualStyleBackColor = True
        '
        'upbLicensingClose
        '
        Me.upbLicensingClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbLicensingClose.AutoSizeToImage = True
        Me.upbLicensingClose.BackColor = System.Drawing.Color.Transparent
        Me.upbLicensingClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbLicensingClose.FlatAppearance.BorderSize = 0
        Me.upbLicensingClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbLicensingClose.Image = My.Resources.Resources.button_close
        Me.upbLicensingClose.Location = New System.Drawing.Point(733, 377)
        Me.upbLicensingClose.MouseDownImage = My.Resources.Resources.button_close_md
        Me.upbLicensingClose.MouseHoverImage = My.Resources.Resources.button_close_mo
        Me.upbLicensingClose.Name = "upbLicensingClose"
        Me.upbLicensingClose.NormalImage = My.Resources.Resources.button_close
        Me.upbLicensingClose.Size = New System.Drawing.Size(76, 23)
        Me.upbLicensingClose.TabIndex = 4
        Me.upbLicensingClose.UseVisualStyleBackColor = False
        '
        'upbLicensingReset
        '
        Me.upbLicensingReset.AutoSizeToImage = True
        Me.upbLicensingReset.BackColor = System.Drawing.Color.Transparent
        Me.upbLicensingReset.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbLicensingReset.FlatAppearance.BorderSize = 0
        Me.upbLicensingReset.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingReset.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingReset.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbLicensingReset.Image = My.Resources.Resources.button_resetlic
        Me.upbLicensingReset.Location = New System.Drawing.Point(85, 376)
        Me.upbLicensingReset.MouseDownImage = My.Resources.Resources.button_resetlic_md
        Me.upbLicensingReset.MouseHoverImage = My.Resources.Resources.button_resetlic_mo
        Me.upbLicensingReset.Name = "upbLicensingReset"
        Me.upbLicensingReset.NormalImage = My.Resources.Resources.button_resetlic
        Me.upbLicensingReset.Size = New System.Drawing.Size(128, 25)
        Me.upbLicensingReset.TabIndex = 2
        Me.upbLicensingReset.UseVisualStyleBackColor = True
        '
        'lnkLicensingHelp
        '
        Me.lnkLicensingHelp.AutoSize = True
        Me.lnkLicensingHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkLicensingHelp.Location = New System.Drawing.Point(411, 381)
        Me.lnkLicensingHelp.Name = "lnkLicensingHelp"
        Me.lnkLicensingHelp.Size = New System.Drawing.Size(103, 14)
        Me.lnkLicensingHelp.TabIndex = 3
        Me.lnkLicensingHelp.TabStop = True
        Me.lnkLicensingHelp.Text = "Help me with this"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.upbLicensingUpdateLicense)
        Me.GroupBox5.Controls.Add(Me.Label79)
        Me.GroupBox5.Controls.Add(Me.Label78)
        Me.GroupBox5.Controls.Add(Me.Label77)
        Me.GroupBox5.Controls.Add(Me.Label76)
        Me.GroupBox5.Controls.Add(Me.Label75)
        Me.GroupBox5.Controls.Add(Me.Label74)
        Me.GroupBox5.Controls.Add(Me.Label73)
        Me.GroupBox5.Controls.Add(Me.Label70)
        Me.GroupBox5.Controls.Add(Me.txtLicensingSQLServer)
        Me.GroupBox5.Controls.Add(Me.txtLicensingExchange)
        Me.GroupBox5.Controls.Add(Me.txtLicenseState)
        Me.GroupBox5.Controls.Add(Me.txtMonitored)
        Me.GroupBox5.Controls.Add(Me.txtLicensingCanReceive)
        Me.GroupBox5.Controls.Add(Me.txtLicensingCanSend)
        Me.GroupBox5.Controls.Add(Me.txtLicenseExpiration)
        Me.GroupBox5.Controls.Add(Me.txtLicenseType)
        Me.GroupBox5.Location = New System.Drawing.Point(85, 183)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(724, 183)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Licensing Status"
        '
        'upbLicensingUpdateLicense
        '
        Me.upbLicensingUpdateLicense.AutoSizeToImage = True
        Me.upbLicensingUpdateLicense.BackColor = System.Drawing.Color.Transparent
        Me.upbLicensingUpdateLicense.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbLicensingUpdateLicense.FlatAppearance.BorderSize = 0
        Me.upbLicensingUpdateLicense.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingUpdateLicense.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingUpdateLicense.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingUpdateLicense.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbLicensingUpdateLicense.Image = My.Resources.Resources.button_updatelic
        Me.upbLicensingUpdateLicense.Location = New System.Drawing.Point(501, 145)
        Me.upbLicensingUpdateLicense.MouseDownImage = My.Resources.Resources.button_updatelic_md
        Me.upbLicensingUpdateLicense.MouseHoverImage = My.Resources.Resources.button_updatelic_mo
        Me.upbLicensingUpdateLicense.Name = "upbLicensingUpdateLicense"
        Me.upbLicensingUpdateLicense.NormalImage = My.Resources.Resources.button_updatelic
        Me.upbLicensingUpdateLicense.Size = New System.Drawing.Size(205, 23)
        Me.upbLicensingUpdateLicense.TabIndex = 16
        Me.upbLicensingUpdateLicense.UseVisualStyleBackColor = True
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(357, 111)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(72, 14)
        Me.Label79.TabIndex = 14
        Me.Label79.Text = "SQL Server:"
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(357, 83)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(64, 14)
        Me.Label78.TabIndex = 12
        Me.Label78.Text = "Exchange:"
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(357, 55)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(107, 14)
        Me.Label77.TabIndex = 10
        Me.Label77.Text = "Receive Transfers:"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(357, 27)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(93, 14)
        Me.Label76.TabIndex = 8
        Me.Label76.Text = "Send Transfers:"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(28, 111)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(66, 14)
        Me.Label75.TabIndex = 6
        Me.Label75.Text = "Monitored:"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(28, 83)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(64, 14)
        Me.Label74.TabIndex = 4
        Me.Label74.Text = "Expiration:"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(28, 55)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(39, 14)
        Me.Label73.TabIndex = 2
        Me.Label73.Text = "Type:"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(28, 27)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(46, 14)
        Me.Label70.TabIndex = 0
        Me.Label70.Text = "Status:"
        '
        'txtLicensingSQLServer
        '
        Me.txtLicensingSQLServer.Location = New System.Drawing.Point(498, 108)
        Me.txtLicensingSQLServer.Name = "txtLicensingSQLServer"
        Me.txtLicensingSQLServer.ReadOnly = True
        Me.txtLicensingSQLServer.Size = New System.Drawing.Size(208, 22)
        Me.txtLicensingSQLServer.TabIndex = 15
        Me.txtLicensingSQLServer.TabStop = False
        '
        'txtLicensingExchange
        '
        Me.txtLicensingExchange.Location = New System.Drawing.Point(498, 80)
        Me.txtLicensingExchange.Name = "txtLicensingExchange"
        Me.txtLicensingExchange.ReadOnly = True
        Me.txtLicensingExchange.Size = New System.Drawing.Size(208, 22)
        Me.txtLicensingExchange.TabIndex = 13
        Me.txtLicensingExchange.TabStop = False
        '
        'txtLicenseState
        '
        Me.txtLicenseState.Location = New System.Drawing.Point(128, 24)
        Me.txtLicenseState.Name = "txtLicenseState"
        Me.txtLicenseState.ReadOnly = True
        Me.txtLicenseState.Size = New System.Drawing.Size(208, 22)
        Me.txtLicenseState.TabIndex = 1
        Me.txtLicenseState.TabStop = False
        '
        'txtMonitored
        '
        Me.txtMonitored.Location = New System.Drawing.Point(128, 108)
        Me.txtMonitored.Name = "txtMonitored"
        Me.txtMonitored.ReadOnly = True
        Me.txtMonitored.Size = New System.Drawing.Size(208, 22)
        Me.txtMonitored.TabIndex = 7
        Me.txtMonitored.TabStop = False
        '
        'txtLicensingCanReceive
        '
        Me.txtLicensingCanReceive.Location = New System.Drawing.Point(498, 52)
        Me.txtLicensingCanReceive.Name = "txtLicensingCanReceive"
        Me.txtLicensingCanReceive.ReadOnly = True
        Me.txtLicensingCanReceive.Size = New System.Drawing.Size(208, 22)
        Me.txtLicensingCanReceive.TabIndex = 11
        Me.txtLicensingCanReceive.TabStop = False
        '
        'txtLicensingCanSend
        '
        Me.txtLicensingCanSend.Location = New System.Drawing.Point(498, 24)
        Me.txtLicensingCanSend.Name = "txtLicensingCanSend"
        Me.txtLicensingCanSend.ReadOnly = True
        Me.txtLicensingCanSend.Size = New System.Drawing.Size(208, 22)
        Me.txtLicensingCanSend.TabIndex = 9
        Me.txtLicensingCanSend.TabStop = False
        '
        'txtLicenseExpiration
        '
        Me.txtLicenseExpiration.Location = New System.Drawing.Point(128, 80)
        Me.txtLicenseExpiration.Name = "txtLicenseExpiration"
        Me.txtLicenseExpiration.ReadOnly = True
        Me.txtLicenseExpiration.Size = New System.Drawing.Size(208, 22)
        Me.txtLicenseExpiration.TabIndex = 5
        Me.txtLicenseExpiration.TabStop = False
        '
        'txtLicenseType
        '
        Me.txtLicenseType.Location = New System.Drawing.Point(128, 52)
        Me.txtLicenseType.Name = "txtLicenseType"
        Me.txtLicenseType.ReadOnly = True
        Me.txtLicenseType.Size = New System.Drawing.Size(208, 22)
        Me.txtLicenseType.TabIndex = 3
        Me.txtLicenseType.TabStop = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.upbLicensingUpdateStation)
        Me.GroupBox6.Controls.Add(Me.Label72)
        Me.GroupBox6.Controls.Add(Me.Label71)
        Me.GroupBox6.Controls.Add(Me.Label69)
        Me.GroupBox6.Controls.Add(Me.txtStationEasyID)
        Me.GroupBox6.Controls.Add(Me.txtRegistrationStatus)
        Me.GroupBox6.Controls.Add(Me.txtRegistrationCustomerID)
        Me.GroupBox6.Location = New System.Drawing.Point(85, 23)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(724, 154)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Registration Status"
        '
        'upbLicensingUpdateStation
        '
        Me.upbLicensingUpdateStation.AutoSizeToImage = True
        Me.upbLicensingUpdateStation.BackColor = System.Drawing.Color.Transparent
        Me.upbLicensingUpdateStation.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbLicensingUpdateStation.FlatAppearance.BorderSize = 0
        Me.upbLicensingUpdateStation.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingUpdateStation.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingUpdateStation.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbLicensingUpdateStation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbLicensingUpdateStation.Image = My.Resources.Resources.button_update
        Me.upbLicensingUpdateStation.Location = New System.Drawing.Point(501, 114)
        Me.upbLicensingUpdateStation.MouseDownImage = My.Resources.Resources.button_update_md
        Me.upbLicensingUpdateStation.MouseHoverImage = My.Resources.Resources.button_update_mo
        Me.upbLicensingUpdateStation.Name = "upbLicensingUpdateStation"
        Me.upbLicensingUpdateStation.NormalImage = My.Resources.Resources.button_update
        Me.upbLicensingUpdateStation.Size = New System.Drawing.Size(205, 23)
        Me.upbLicensingUpdateStation.TabIndex = 6
        Me.upbLicensingUpdateStation.UseVisualStyleBackColor = True
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(21, 60)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(85, 14)
        Me.Label72.TabIndex = 2
        Me.Label72.Text = "Station Name:"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(21, 89)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(46, 14)
        Me.Label71.TabIndex = 4
        Me.Label71.Text = "Status:"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(21, 32)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(79, 14)
        Me.Label69.TabIndex = 0
        Me.Label69.Text = "Customer ID:"
        '
        'txtStationEasyID
        '
        Me.txtStationEasyID.Location = New System.Drawing.Point(128, 57)
        Me.txtStationEasyID.MaxLength = 30
        Me.txtStationEasyID.Name = "txtStationEasyID"
        Me.txtStationEasyID.Size = New System.Drawing.Size(208, 22)
        Me.txtStationEasyID.TabIndex = 3
        '
        'txtRegistrationStatus
        '
        Me.txtRegistrationStatus.Location = New System.Drawing.Point(128, 86)
        Me.txtRegistrationStatus.Name = "txtRegistrationStatus"
        Me.txtRegistrationStatus.ReadOnly = True
        Me.txtRegistrationStatus.Size = New System.Drawing.Size(578, 22)
        Me.txtRegistrationStatus.TabIndex = 5
        Me.txtRegistrationStatus.TabStop = False
        '
        'txtRegistrationCustomerID
        '
        Me.txtRegistrationCustomerID.Location = New System.Drawing.Point(128, 29)
        Me.txtRegistrationCustomerID.Name = "txtRegistrationCustomerID"
        Me.txtRegistrationCustomerID.ReadOnly = True
        Me.txtRegistrationCustomerID.Size = New System.Drawing.Size(208, 22)
        Me.txtRegistrationCustomerID.TabIndex = 1
        Me.txtRegistrationCustomerID.TabStop = False
        '
        'tabSettings
        '
        Me.tabSettings.Controls.Add(Me.TableLayoutPanel1)
        Me.tabSettings.Controls.Add(Me.tbcGlobalSettings)
        Me.tabSettings.Location = New System.Drawing.Point(4, 23)
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.Size = New System.Drawing.Size(897, 450)
        Me.tabSettings.TabIndex = 17
        Me.tabSettings.Text = "Settings"
        Me.tabSettings.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.upbSettingsSave, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.upbSettingsClose, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(704, 393)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 31)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'upbSettingsSave
        '
        Me.upbSettingsSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSettingsSave.AutoSizeToImage = True
        Me.upbSettingsSave.BackColor = System.Drawing.Color.Transparent
        Me.upbSettingsSave.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSettingsSave.FlatAppearance.BorderSize = 0
        Me.upbSettingsSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSettingsSave.Image = My.Resources.Resources.button_save
        Me.upbSettingsSave.Location = New System.Drawing.Point(6, 5)
        Me.upbSettingsSave.MouseDownImage = My.Resources.Resources.button_save_md
        Me.upbSettingsSave.MouseHoverImage = My.Resources.Resources.button_save_mo
        Me.upbSettingsSave.Name = "upbSettingsSave"
        Me.upbSettingsSave.NormalImage = My.Resources.Resources.button_save
        Me.upbSettingsSave.Size = New System.Drawing.Size(76, 23)
        Me.upbSettingsSave.TabIndex = 0
        Me.upbSettingsSave.UseVisualStyleBackColor = False
        '
        'upbSettingsClose
        '
        Me.upbSettingsClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSettingsClose.AutoSizeToImage = True
        Me.upbSettingsClose.BackColor = System.Drawing.Color.Transparent
        Me.upbSettingsClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSettingsClose.FlatAppearance.BorderSize = 0
        Me.upbSettingsClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSettingsClose.Image = My.Resources.Resources.button_close
        Me.upbSettingsClose.Location = New System.Drawing.Point(91, 5)
        Me.upbSettingsClose.MouseDownImage = My.Resources.Resources.button_close_md
        Me.upbSettingsClose.MouseHoverImage = My.Resources.Resources.button_close_mo
        Me.upbSettingsClose.Name = "upbSettingsClose"
        Me.upbSettingsClose.NormalImage = My.Resources.Resources.button_close
        Me.upbSettingsClose.Size = New System.Drawing.Size(76, 23)
        Me.upbSettingsClose.TabIndex = 1
        Me.upbSettingsClose.UseVisualStyleBackColor = False
        '
        'tbcGlobalSettings
        '
        Me.tbcGlobalSettings.Controls.Add(Me.tabGSGeneral)
        Me.tbcGlobalSettings.Controls.Add(Me.tabGSExcludeRules)
        Me.tbcGlobalSettings.Controls.Add(Me.tabGSBandwidth)
        Me.tbcGlobalSettings.Controls.Add(Me.tabGSRemoteAccess)
        Me.tbcGlobalSettings.Controls.Add(Me.tabGSAdvanced)
        Me.tbcGlobalSettings.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbcGlobalSettings.HotTrack = True
        Me.tbcGlobalSettings.Location = New System.Drawing.Point(18, 14)
        Me.tbcGlobalSettings.Multiline = True
        Me.tbcGlobalSettings.Name = "tbcGlobalSettings"
        Me.tbcGlobalSettings.SelectedIndex = 0
        Me.tbcGlobalSettings.Size = New System.Drawing.Size(860, 374)
        Me.tbcGlobalSettings.TabIndex = 0
        '
        'tabGSGeneral
        '
        Me.tabGSGeneral.BackColor = System.Drawing.Color.Transparent
        Me.tabGSGeneral.Controls.Add(Me.GroupBox22)
        Me.tabGSGeneral.Controls.Add(Me.lnkSettingsGeneralHelp)
        Me.tabGSGeneral.Controls.Add(Me.GroupBox18)
        Me.tabGSGeneral.Controls.Add(Me.GroupBox17)
        Me.tabGSGeneral.Location = New System.Drawing.Point(4, 23)
        Me.tabGSGeneral.Name = "tabGSGeneral"
        Me.tabGSGeneral.Size = New System.Drawing.Size(852, 347)
        Me.tabGSGeneral.TabIndex = 4
        Me.tabGSGeneral.Text = "General"
        Me.tabGSGeneral.UseVisualStyleBackColor = True
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Label68)
        Me.GroupBox22.Controls.Add(Me.chkSettingsShowHiddenFiles)
        Me.GroupBox22.Location = New System.Drawing.Point(37, 228)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(741, 61)
        Me.GroupBox22.TabIndex = 2
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "File Viewer"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(25, 28)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(222, 14)
        Me.Label68.TabIndex = 0
        Me.Label68.Text = "Show hidden and system files in viewer"
        '
        'chkSettingsShowHiddenFiles
        '
        Me.chkSettingsShowHiddenFiles.AutoSize = True
        Me.chkSettingsShowHiddenFiles.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSettingsShowHiddenFiles.Location = New System.Drawing.Point(295, 29)
        Me.chkSettingsShowHiddenFiles.Name = "chkSettingsShowHiddenFiles"
        Me.chkSettingsShowHiddenFiles.Size = New System.Drawing.Size(15, 14)
        Me.chkSettingsShowHiddenFiles.TabIndex = 1
        Me.chkSettingsShowHiddenFiles.UseVisualStyleBackColor = True
    End Sub

End Class
