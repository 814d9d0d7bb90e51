Partial Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart11()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizardGUI))
        Me.lblExecuteNowDestination.Name = "lblExecuteNowDestination"
        Me.lblExecuteNowDestination.Size = New System.Drawing.Size(72, 14)
        Me.lblExecuteNowDestination.TabIndex = 7
        Me.lblExecuteNowDestination.Text = "Destination:"
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(456, 397)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(97, 14)
        Me.Label67.TabIndex = 42
        Me.Label67.Text = "Overall Progress:"
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(16, 397)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(73, 14)
        Me.Label65.TabIndex = 40
        Me.Label65.Text = "Current File:"
        Me.pbrRunNowFile.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pbrRunNowFile.Location = New System.Drawing.Point(19, 418)
        Me.pbrRunNowFile.Name = "pbrRunNowFile"
        Me.pbrRunNowFile.Size = New System.Drawing.Size(423, 18)
        Me.pbrRunNowFile.TabIndex = 41
        Me.txtRunNowTransferRate.Location = New System.Drawing.Point(708, 173)
        Me.txtRunNowTransferRate.Name = "txtRunNowTransferRate"
        Me.txtRunNowTransferRate.ReadOnly = True
        Me.txtRunNowTransferRate.Size = New System.Drawing.Size(98, 22)
        Me.txtRunNowTransferRate.TabIndex = 14
        Me.txtRunNowTransferRate.TabStop = False
        Me.txtRunNowTransferRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(586, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 14)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Transfer Rate:"
        Me.txtExecuteNowFilesVerifiedFailed.Location = New System.Drawing.Point(437, 313)
        Me.txtExecuteNowFilesVerifiedFailed.Name = "txtExecuteNowFilesVerifiedFailed"
        Me.txtExecuteNowFilesVerifiedFailed.ReadOnly = True
        Me.txtExecuteNowFilesVerifiedFailed.Size = New System.Drawing.Size(77, 22)
        Me.txtExecuteNowFilesVerifiedFailed.TabIndex = 32
        Me.txtExecuteNowFilesVerifiedFailed.TabStop = False
        Me.txtExecuteNowFilesVerifiedFailed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtExecuteNowFilesVerifiedFailed.Visible = False
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(275, 314)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(135, 14)
        Me.Label53.TabIndex = 31
        Me.Label53.Text = "File Verification Failures:"
        Me.Label53.Visible = False
        Me.txtExecuteNowFilesVerified.Location = New System.Drawing.Point(437, 285)
        Me.txtExecuteNowFilesVerified.Name = "txtExecuteNowFilesVerified"
        Me.txtExecuteNowFilesVerified.ReadOnly = True
        Me.txtExecuteNowFilesVerified.Size = New System.Drawing.Size(77, 22)
        Me.txtExecuteNowFilesVerified.TabIndex = 30
        Me.txtExecuteNowFilesVerified.TabStop = False
        Me.txtExecuteNowFilesVerified.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(275, 286)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(78, 14)
        Me.Label52.TabIndex = 29
        Me.Label52.Text = "Files Verified:"
        Me.txtRunNowState.Location = New System.Drawing.Point(180, 61)
        Me.txtRunNowState.Multiline = True
        Me.txtRunNowState.Name = "txtRunNowState"
        Me.txtRunNowState.ReadOnly = True
        Me.txtRunNowState.Size = New System.Drawing.Size(508, 49)
        Me.txtRunNowState.TabIndex = 2
        Me.txtRunNowState.TabStop = False
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(16, 64)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(86, 14)
        Me.Label49.TabIndex = 1
        Me.Label49.Text = "Current State:"
        Me.txtRunNowTotalFileSize.Location = New System.Drawing.Point(437, 173)
        Me.txtRunNowTotalFileSize.Name = "txtRunNowTotalFileSize"
        Me.txtRunNowTotalFileSize.ReadOnly = True
        Me.txtRunNowTotalFileSize.Size = New System.Drawing.Size(114, 22)
        Me.txtRunNowTotalFileSize.TabIndex = 12
        Me.txtRunNowTotalFileSize.TabStop = False
        Me.txtRunNowTotalFileSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lblTotalFileSize.AutoSize = True
        Me.lblTotalFileSize.Location = New System.Drawing.Point(355, 176)
        Me.lblTotalFileSize.Name = "lblTotalFileSize"
        Me.lblTotalFileSize.Size = New System.Drawing.Size(64, 14)
        Me.lblTotalFileSize.TabIndex = 11
        Me.lblTotalFileSize.Text = "Total Size:"
        Me.txtRunNowFilesSkipped.Location = New System.Drawing.Point(437, 229)
        Me.txtRunNowFilesSkipped.Name = "txtRunNowFilesSkipped"
        Me.txtRunNowFilesSkipped.ReadOnly = True
        Me.txtRunNowFilesSkipped.Size = New System.Drawing.Size(77, 22)
        Me.txtRunNowFilesSkipped.TabIndex = 26
        Me.txtRunNowFilesSkipped.TabStop = False
        Me.txtRunNowFilesSkipped.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(275, 230)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(80, 14)
        Me.Label47.TabIndex = 25
        Me.Label47.Text = "Files Skipped:"
        Me.txtRunNowFilesProcessed.Location = New System.Drawing.Point(180, 229)
        Me.txtRunNowFilesProcessed.Name = "txtRunNowFilesProcessed"
        Me.txtRunNowFilesProcessed.ReadOnly = True
        Me.txtRunNowFilesProcessed.Size = New System.Drawing.Size(77, 22)
        Me.txtRunNowFilesProcessed.TabIndex = 18
        Me.txtRunNowFilesProcessed.TabStop = False
        Me.txtRunNowFilesProcessed.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(16, 232)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(92, 14)
        Me.Label46.TabIndex = 17
        Me.Label46.Text = "Files Processed:"
        Me.txtRunNowEstimatedTimeRemaining.Location = New System.Drawing.Point(708, 229)
        Me.txtRunNowEstimatedTimeRemaining.Name = "txtRunNowEstimatedTimeRemaining"
        Me.txtRunNowEstimatedTimeRemaining.ReadOnly = True
        Me.txtRunNowEstimatedTimeRemaining.Size = New System.Drawing.Size(174, 22)
        Me.txtRunNowEstimatedTimeRemaining.TabIndex = 34
        Me.txtRunNowEstimatedTimeRemaining.TabStop = False
        Me.txtRunNowEstimatedTimeRemaining.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(520, 232)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(161, 14)
        Me.Label45.TabIndex = 33
        Me.Label45.Text = "Estimated Completion Time:"
        Me.txtRunNowCurrentlyProcessing.Location = New System.Drawing.Point(180, 201)
        Me.txtRunNowCurrentlyProcessing.Name = "txtRunNowCurrentlyProcessing"
        Me.txtRunNowCurrentlyProcessing.ReadOnly = True
        Me.txtRunNowCurrentlyProcessing.Size = New System.Drawing.Size(703, 22)
        Me.txtRunNowCurrentlyProcessing.TabIndex = 16
        Me.txtRunNowCurrentlyProcessing.TabStop = False
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(16, 204)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(121, 14)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Currently Processing:"
        Me.txtRunNowTotalFiles.Location = New System.Drawing.Point(180, 173)
        Me.txtRunNowTotalFiles.Name = "txtRunNowTotalFiles"
        Me.txtRunNowTotalFiles.ReadOnly = True
        Me.txtRunNowTotalFiles.Size = New System.Drawing.Size(114, 22)
        Me.txtRunNowTotalFiles.TabIndex = 10
        Me.txtRunNowTotalFiles.TabStop = False
        Me.txtRunNowTotalFiles.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(16, 176)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(127, 14)
        Me.lbl.TabIndex = 9
        Me.lbl.Text = "Total Number of Files:"
        Me.txtRunNowStartTime.Location = New System.Drawing.Point(180, 117)
        Me.txtRunNowStartTime.Name = "txtRunNowStartTime"
        Me.txtRunNowStartTime.ReadOnly = True
        Me.txtRunNowStartTime.Size = New System.Drawing.Size(175, 22)
        Me.txtRunNowStartTime.TabIndex = 6
        Me.txtRunNowStartTime.TabStop = False
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(16, 120)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(69, 14)
        Me.Label22.TabIndex = 5
        Me.Label22.Text = "Start Time:"
        Me.lblExecuteNowJobName.AutoSize = True
        Me.lblExecuteNowJobName.Location = New System.Drawing.Point(16, 36)
        Me.lblExecuteNowJobName.Name = "lblExecuteNowJobName"
        Me.lblExecuteNowJobName.Size = New System.Drawing.Size(65, 14)
        Me.lblExecuteNowJobName.TabIndex = 3
        Me.lblExecuteNowJobName.Text = "Job Name:"
        Me.pbrRunNowOverall.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.pbrRunNowOverall.Location = New System.Drawing.Point(459, 418)
        Me.pbrRunNowOverall.Name = "pbrRunNowOverall"
        Me.pbrRunNowOverall.Size = New System.Drawing.Size(424, 18)
        Me.pbrRunNowOverall.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.pbrRunNowOverall.TabIndex = 43
        Me.stsWizard.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.stsWizard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsslServerConnectionStatus, Me.tsslListener, Me.tspbReceiveProgress, Me.tsslSpeed, Me.tspbSendProgress, Me.tsslUpdateStatus})
        Me.stsWizard.Location = New System.Drawing.Point(0, 600)
        Me.stsWizard.Name = "stsWizard"
        Me.stsWizard.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.stsWizard.Size = New System.Drawing.Size(905, 22)
        Me.stsWizard.SizingGrip = False
        Me.stsWizard.TabIndex = 10
        Me.stsWizard.Text = "TalroTix ION"
        Me.tsslServerConnectionStatus.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslServerConnectionStatus.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.tsslServerConnectionStatus.Name = "tsslServerConnectionStatus"
        Me.tsslServerConnectionStatus.Size = New System.Drawing.Size(4, 17)
        Me.tsslListener.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
            Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.tsslListener.BorderStyle = System.Windows.Forms.Border3DStyle.Raised
        Me.tsslListener.Name = "tsslListener"
        Me.tsslListener.Size = New System.Drawing.Size(4, 17)
        Me.tspbReceiveProgress.Name = "tspbReceiveProgress"
        Me.tspbReceiveProgress.Size = New System.Drawing.Size(117, 17)
        Me.tspbReceiveProgress.Visible = False
        Me.tsslSpeed.Name = "tsslSpeed"
        Me.tsslSpeed.Size = New System.Drawing.Size(0, 17)
        Me.tspbSendProgress.Name = "tspbSendProgress"
        Me.tspbSendProgress.Size = New System.Drawing.Size(100, 17)
        Me.tspbSendProgress.Visible = False
        Me.tsslUpdateStatus.Name = "tsslUpdateStatus"
        Me.tsslUpdateStatus.Size = New System.Drawing.Size(119, 17)
        Me.tsslUpdateStatus.Text = "Download Progress -"
        Me.tsslUpdateStatus.Visible = False
        Me.ntiTrayIcon.BalloonTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ntiTrayIcon.ContextMenuStrip = Me.cmsTrayIcon
        Me.ntiTrayIcon.Icon = CType(resources.GetObject("ntiTrayIcon.Icon"), System.Drawing.Icon)
        Me.ntiTrayIcon.Text = "ION"
        Me.cmsTrayIcon.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmsTrayIcon.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTrayOpenION, Me.tsmiTrayCloseION, Me.tss1, Me.tsmiTraySettings, Me.ToolStripMenuItem10, Me.tsmiTrayRunBackup, Me.ToolStripMenuItem11, Me.tsmiTrayRestart, Me.tsmiTrayShutdown})
        Me.cmsTrayIcon.Name = "cmsTrayIcon"
        Me.cmsTrayIcon.Size = New System.Drawing.Size(157, 154)
        Me.tsmiTrayOpenION.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.tsmiTrayOpenION.Name = "tsmiTrayOpenION"
        Me.tsmiTrayOpenION.Size = New System.Drawing.Size(156, 22)
        Me.tsmiTrayOpenION.Text = "&Open ION"
        Me.tsmiTrayCloseION.Name = "tsmiTrayCloseION"
        Me.tsmiTrayCloseION.Size = New System.Drawing.Size(156, 22)
        Me.tsmiTrayCloseION.Text = "&Close ION"
        Me.tss1.Name = "tss1"
        Me.tss1.Size = New System.Drawing.Size(153, 6)
        Me.tsmiTraySettings.Name = "tsmiTraySettings"
        Me.tsmiTraySettings.Size = New System.Drawing.Size(156, 22)
        Me.tsmiTraySettings.Text = "&Settings"
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(153, 6)
        Me.tsmiTrayRunBackup.Name = "tsmiTrayRunBackup"
        Me.tsmiTrayRunBackup.Size = New System.Drawing.Size(156, 22)
        Me.tsmiTrayRunBackup.Text = "Run Backup"
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(153, 6)
        Me.tsmiTrayRestart.Name = "tsmiTrayRestart"
        Me.tsmiTrayRestart.Size = New System.Drawing.Size(156, 22)
        Me.tsmiTrayRestart.Text = "&Restart ION"
        Me.tsmiTrayShutdown.Name = "tsmiTrayShutdown"
        Me.tsmiTrayShutdown.Size = New System.Drawing.Size(156, 22)
        Me.tsmiTrayShutdown.Text = "S&hutdown ION"
        Me.picLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Top
        Me.picLogo.Image = My.Resources.Resources.top_trial
        Me.picLogo.InitialImage = CType(resources.GetObject("picLogo.InitialImage"), System.Drawing.Image)
        Me.picLogo.Location = New System.Drawing.Point(0, 24)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(905, 96)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picLogo.TabIndex = 8
        Me.picLogo.TabStop = False
        Me.LinkLabel2.Location = New System.Drawing.Point(327, 71)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(435, 13)
        Me.LinkLabel2.TabIndex = 6
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Click Here"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label48.Location = New System.Drawing.Point(327, 49)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(435, 13)
        Me.Label48.TabIndex = 5
        Me.Label48.Text = "View today's report for this station"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PictureBox4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox4.Image = My.Resources.Resources.ionicon
        Me.PictureBox4.Location = New System.Drawing.Point(60, 71)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(149, 212)
        Me.PictureBox4.TabIndex = 4
        Me.PictureBox4.TabStop = False
        Me.LinkLabel3.Location = New System.Drawing.Point(327, 71)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(435, 13)
        Me.LinkLabel3.TabIndex = 6
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "Click Here"
        Me.LinkLabel3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label50.Location = New System.Drawing.Point(327, 49)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(435, 13)
        Me.Label50.TabIndex = 5
        Me.Label50.Text = "View today's report for this station"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PictureBox5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox5.Image = My.Resources.Resources.ionicon
        Me.PictureBox5.Location = New System.Drawing.Point(60, 71)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(149, 212)
        Me.PictureBox5.TabIndex = 4
        Me.PictureBox5.TabStop = False
        Me.pbrDownloadingUpdate.Location = New System.Drawing.Point(778, 5)
        Me.pbrDownloadingUpdate.MarqueeAnimationSpeed = 175
        Me.pbrDownloadingUpdate.Name = "pbrDownloadingUpdate"
        Me.pbrDownloadingUpdate.Size = New System.Drawing.Size(100, 13)
        Me.pbrDownloadingUpdate.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pbrDownloadingUpdate.TabIndex = 15
        Me.pbrDownloadingUpdate.Visible = False
        Me.GroupBox9.Controls.Add(Me.ListView1)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox9.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(897, 447)
        Me.GroupBox9.TabIndex = 20
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Data Centers"
        Me.ListView1.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.ListView1.ContextMenuStrip = Me.cmsStations
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HotTracking = True
        Me.ListView1.HoverSelection = True
        Me.ListView1.Location = New System.Drawing.Point(3, 16)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(891, 428)
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.ColumnHeader3.Text = "Company Name"
        Me.ColumnHeader3.Width = 122
        Me.ColumnHeader4.Text = "Name"
        Me.ColumnHeader4.Width = 126
        Me.ColumnHeader5.Text = "IP Address"
        Me.ColumnHeader5.Width = 180
        Me.ColumnHeader6.Text = "Port"
        Me.ColumnHeader6.Width = 98
        Me.GroupBox11.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox11.TabIndex = 0
        Me.GroupBox11.TabStop = False
        Me.ListView2.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView2.ContextMenuStrip = Me.cmsStations
        Me.ListView2.FullRowSelect = True
        Me.ListView2.HotTracking = True
        Me.ListView2.HoverSelection = True
        Me.ListView2.Location = New System.Drawing.Point(0, 0)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(121, 97)
        Me.ListView2.TabIndex = 0
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        Me.ColumnHeader7.DisplayIndex = 0
        Me.ColumnHeader7.Text = "Name"
        Me.ColumnHeader8.DisplayIndex = 1
        Me.ColumnHeader8.Text = "IP Address"
        Me.ColumnHeader8.Width = 81
        Me.ColumnHeader9.DisplayIndex = 2
        Me.ColumnHeader9.Text = "Port"
        Me.ColumnHeader10.DisplayIndex = 3
        Me.ColumnHeader10.Text = "Local IP"
        Me.ColumnHeader10.Width = 104
        Me.ColumnHeader11.DisplayIndex = 4
        Me.ColumnHeader11.Text = "License Type"
        Me.ColumnHeader12.DisplayIndex = 5
        Me.ColumnHeader12.Text = "Monitored"
        Me.ColumnHeader13.DisplayIndex = 6
        Me.ColumnHeader13.Text = "Receive Enabled"
        Me.ColumnHeader14.DisplayIndex = 7
        Me.ColumnHeader14.Text = "Free Space"
        Me.ColumnHeader15.DisplayIndex = 8
        Me.ColumnHeader15.Text = "Alternate IP"
        Me.ColumnHeader15.Width = 115
        Me.GroupBox19.Controls.Add(Me.ListView3)
        Me.GroupBox19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox19.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(897, 447)
        Me.GroupBox19.TabIndex = 20
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Data Centers"
        Me.ListView3.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView3.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader19})
        Me.ListView3.ContextMenuStrip = Me.cmsStations
        Me.ListView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView3.FullRowSelect = True
        Me.ListView3.HotTracking = True
        Me.ListView3.HoverSelection = True
        Me.ListView3.Location = New System.Drawing.Point(3, 16)
        Me.ListView3.Name = "ListView3"
        Me.ListView3.Size = New System.Drawing.Size(891, 428)
        Me.ListView3.TabIndex = 0
        Me.ListView3.UseCompatibleStateImageBehavior = False
        Me.ListView3.View = System.Windows.Forms.View.Details
        Me.ColumnHeader16.Text = "Company Name"
        Me.ColumnHeader16.Width = 122
        Me.ColumnHeader17.Text = "Name"
        Me.ColumnHeader17.Width = 126
        Me.ColumnHeader18.Text = "IP Address"
        Me.ColumnHeader18.Width = 180
        Me.ColumnHeader19.Text = "Port"
        Me.ColumnHeader19.Width = 98
        Me.GroupBox24.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox24.TabIndex = 0
        Me.GroupBox24.TabStop = False
        Me.ListView4.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ListView4.ContextMenuStrip = Me.cmsStations
        Me.ListView4.FullRowSelect = True
        Me.ListView4.HotTracking = True
        Me.ListView4.HoverSelection = True
        Me.ListView4.Location = New System.Drawing.Point(0, 0)
        Me.ListView4.Name = "ListView4"
        Me.ListView4.Size = New System.Drawing.Size(121, 97)
        Me.ListView4.TabIndex = 0
        Me.ListView4.UseCompatibleStateImageBehavior = False
        Me.ListView4.View = System.Windows.Forms.View.Details
        Me.ColumnHeader20.DisplayIndex = 0
        Me.ColumnHeader20.Text = "Name"
        Me.ColumnHeader21.DisplayIndex = 1
        Me.ColumnHeader21.Text = "IP Address"
        Me.ColumnHeader21.Width = 81
        Me.ColumnHeader22.DisplayIndex = 2
        Me.ColumnHeader22.Text = "Port"
        Me.ColumnHeader23.DisplayIndex = 3
        Me.ColumnHeader23.Text = "Local IP"
        Me.ColumnHeader23.Width = 104
        Me.ColumnHeader24.DisplayIndex = 4
        Me.ColumnHeader24.Text = "License Type"
        Me.ColumnHeader25.DisplayIndex = 5
        Me.ColumnHeader25.Text = "Monitored"
        Me.ColumnHeader26.DisplayIndex = 6
        Me.ColumnHeader26.Text = "Receive Enabled"
        Me.ColumnHeader27.DisplayIndex = 7
        Me.ColumnHeader27.Text = "Free Space"
        Me.ColumnHeader28.DisplayIndex = 8
        Me.ColumnHeader28.Text = "Alternate IP"
        Me.ColumnHeader28.Width = 115
        Me.upbUpdateAvailable.AutoSizeToImage = True
        Me.upbUpdateAvailable.BackColor = System.Drawing.Color.White
        Me.upbUpdateAvailable.Cursor = System.Windows.Forms.Cursors.Hand
        Me.upbUpdateAvailable.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbUpdateAvailable.FlatAppearance.BorderSize = 0
        Me.upbUpdateAvailable.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbUpdateAvailable.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbUpdateAvailable.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbUpdateAvailable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbUpdateAvailable.Image = My.Resources.Resources.btn_update
        Me.upbUpdateAvailable.Location = New System.Drawing.Point(758, 0)
        Me.upbUpdateAvailable.MouseDownImage = My.Resources.Resources.btn_update
        Me.upbUpdateAvailable.MouseHoverImage = My.Resources.Resources.btn_update
        Me.upbUpdateAvailable.Name = "upbUpdateAvailable"
        Me.upbUpdateAvailable.NormalImage = My.Resources.Resources.btn_update
        Me.upbUpdateAvailable.Size = New System.Drawing.Size(147, 24)
        Me.upbUpdateAvailable.TabIndex = 13
        Me.upbUpdateAvailable.UseVisualStyleBackColor = False
        Me.upbUpdateAvailable.Visible = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(905, 622)
        Me.Controls.Add(Me.pbrDownloadingUpdate)
        Me.Controls.Add(Me.upbUpdateAvailable)
        Me.Controls.Add(Me.stsWizard)
        Me.Controls.Add(Me.tbcIO)
        Me.Controls.Add(Me.picLogo)
        Me.Controls.Add(Me.mnuWizard)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.mnuWizard
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(911, 648)
        Me.MinimumSize = New System.Drawing.Size(911, 648)
        Me.Name = "frmWizardGUI"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ION - by TalroTix"
        Me.mnuWizard.ResumeLayout(False)
        Me.mnuWizard.PerformLayout()
        Me.tbcIO.ResumeLayout(False)
        Me.tabRegistration.ResumeLayout(False)
        Me.tbcRegistration.ResumeLayout(False)
        Me.tabRegistrationStep1.ResumeLayout(False)
        Me.tabRegistrationStep1.PerformLayout()
        Me.tabRegistrationStep2.ResumeLayout(False)
        Me.tabRegistrationStep2.PerformLayout()
        Me.tabRegistrationStep3.ResumeLayout(False)
        Me.tabRegistrationStep3.PerformLayout()
        CType(Me.picWelcomeIONGuy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabLicensing.ResumeLayout(False)
        Me.tabLicensing.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.tabSettings.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.tbcGlobalSettings.ResumeLayout(False)
        Me.tabGSGeneral.ResumeLayout(False)
        Me.tabGSGeneral.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.tabGSExcludeRules.ResumeLayout(False)
        Me.grpGER.ResumeLayout(False)
        Me.grpGER.PerformLayout()
        Me.tabGSBandwidth.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.grpThrottleSchedule.ResumeLayout(False)
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        CType(Me.nudGSThrottleSendLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGSRemoteAccess.ResumeLayout(False)
        Me.tabGSRemoteAccess.PerformLayout()
        Me.grpSettingsRemoteAccessPromptOptions.ResumeLayout(False)
        Me.grpSettingsRemoteAccessPromptOptions.PerformLayout()
        CType(Me.nudSettingsRemoteAccessPromptSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsRemoteAccess.ResumeLayout(False)
        Me.tabGSAdvanced.ResumeLayout(False)
        Me.tabGSAdvanced.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.nudSettingsFileCopyBuffer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSettingsDBTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSettingsReceiveBufferSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSettingsSendBufferSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSettingsChunkSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSettingsCommTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSavedJobs.ResumeLayout(False)
        Me.tabSavedJobs.PerformLayout()
        CType(Me.PictureBox10, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSavedJobs.ResumeLayout(False)
        Me.grpSavedJobs.PerformLayout()
        Me.tabJobHistory.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        CType(Me.dgvJobHistory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsOpHistory.ResumeLayout(False)
        Me.tabStations.ResumeLayout(False)
        Me.tabStations.PerformLayout()
        Me.spcMonitor.Panel1.ResumeLayout(False)
        Me.spcMonitor.Panel2.ResumeLayout(False)
        Me.spcMonitor.ResumeLayout(False)
        Me.spcStations.Panel1.ResumeLayout(False)
        Me.spcStations.Panel2.ResumeLayout(False)
        Me.spcStations.ResumeLayout(False)
        Me.grpMonitorAllStations.ResumeLayout(False)
        Me.cmsStations.ResumeLayout(False)
        Me.grpStationsDataCenters.ResumeLayout(False)
        Me.grpMonitorActiveConnections.ResumeLayout(False)
        Me.lnkMonitorWhatIsAlternateIP.ResumeLayout(False)
        Me.tabIncomingTransfers.ResumeLayout(False)
        Me.tbcIncomingTransfers.ResumeLayout(False)
        Me.tabIncomingTransfersStatus.ResumeLayout(False)
        Me.tabIncomingTransfersStatus.PerformLayout()
        Me.grpIncomingTransferSettings.ResumeLayout(False)
        Me.grpIncomingTransferSettings.PerformLayout()
        Me.grpSettingsTransferNaming.ResumeLayout(False)
        Me.grpSettingsTransferNaming.PerformLayout()
        Me.tabIncomingTransfersCurrentActivity.ResumeLayout(False)
        Me.tabIncomingTransfersCurrentActivity.PerformLayout()
        Me.grpMonJobInfo.ResumeLayout(False)
        Me.grpMonJobInfo.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.tabMonitoring.ResumeLayout(False)
        Me.tabMonitoring.PerformLayout()
        Me.tbcMonitoring.ResumeLayout(False)
        Me.tabMonitoringEmail.ResumeLayout(False)
        Me.tabMonitoringEmail.PerformLayout()
        Me.tbcEmailNotification.ResumeLayout(False)
        Me.tabEmailNotificationPreferences.ResumeLayout(False)
        Me.tabEmailNotificationPreferences.PerformLayout()
        Me.grpEmailNotificationSendPreferences.ResumeLayout(False)
        Me.grpEmailNotificationSendPreferences.PerformLayout()
        CType(Me.nudGSEmailInactivity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEmailNotificationList.ResumeLayout(False)
        Me.tabEmailNotificationList.PerformLayout()
        Me.grpEmailNotficationAddresses.ResumeLayout(False)
        Me.tabMonitoringPhone.ResumeLayout(False)
        Me.tabMonitoringPhone.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picION, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMonitoringWeb.ResumeLayout(False)
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabWelcome.ResumeLayout(False)
        Me.pnlWelcome.ResumeLayout(False)
        Me.spcWelcome.Panel1.ResumeLayout(False)
        Me.spcWelcome.Panel2.ResumeLayout(False)
        Me.spcWelcome.Panel2.PerformLayout()
        Me.spcWelcome.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabJobTypeOfBackup.ResumeLayout(False)
        Me.tabJobName.ResumeLayout(False)
        Me.tabJobName.PerformLayout()
        Me.tabJobBackupType.ResumeLayout(False)
        Me.tabJobBackupType.PerformLayout()
        Me.tabJobView.ResumeLayout(False)
        Me.tabJobView.PerformLayout()
        Me.grpSimpleEdit.ResumeLayout(False)
        Me.grpSimpleEdit.PerformLayout()
        Me.tabJobWhat.ResumeLayout(False)
        Me.tabJobWhat.PerformLayout()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbcJobWhat.ResumeLayout(False)
        Me.tabWhatCommon.ResumeLayout(False)
        Me.tabWhatCommon.PerformLayout()
        Me.tabWhatChooseFiles.ResumeLayout(False)
        Me.tabWhatChooseFiles.PerformLayout()
        Me.tabWhatOutlook.ResumeLayout(False)
        Me.tabWhatOutlook.PerformLayout()
        Me.tabWhatSQLServer.ResumeLayout(False)
        Me.tabWhatSQLServer.PerformLayout()
        Me.grpSQLServer.ResumeLayout(False)
        Me.grpSQLServer.PerformLayout()
        Me.tabWhatExchange.ResumeLayout(False)
        Me.tabWhatExchange.PerformLayout()
        Me.grpExchange.ResumeLayout(False)
        Me.grpExchange.PerformLayout()
        Me.tabJobWhereBackup.ResumeLayout(False)
        Me.tabJobWhereBackup.PerformLayout()
        Me.tabJobWhereTransfer.ResumeLayout(False)
        Me.tabJobWhereTransfer.PerformLayout()
        Me.tbcWhereStations.ResumeLayout(False)
        Me.tabWhereDataCenters.ResumeLayout(False)
        Me.tabWhereMyStations.ResumeLayout(False)
        Me.tabJobOutput.ResumeLayout(False)
        Me.tabJobOutput.PerformLayout()
        Me.tabJobSchedule.ResumeLayout(False)
        Me.tabJobSchedule.PerformLayout()
        CType(Me.nudScheduleHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabJobPurge.ResumeLayout(False)
        Me.tabJobPurge.PerformLayout()
        CType(Me.nudSimplePurgeCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSimplePurgeDays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabJobPowerOptions.ResumeLayout(False)
        Me.tabJobPowerOptions.PerformLayout()
        Me.tabJobSettings.ResumeLayout(False)
        Me.tabJobSettings.PerformLayout()
        Me.tabJobConfirm.ResumeLayout(False)
        Me.tabJobDone.ResumeLayout(False)
        Me.tabRemotelyAccessed.ResumeLayout(False)
        Me.tabRestoreType.ResumeLayout(False)
        Me.tabRestoreStart.ResumeLayout(False)
        Me.tabRestoreStart.PerformLayout()
        CType(Me.dgvRestoreChooseBackup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRestoreStats.ResumeLayout(False)
        Me.grpRestoreStats.PerformLayout()
        Me.tabRestoreWhat.ResumeLayout(False)
        Me.tbcRestoreWhat.ResumeLayout(False)
        Me.tabRestoreWhatFiles.ResumeLayout(False)
        Me.tabRestoreWhatFiles.PerformLayout()
        Me.tabRestoreWhatDatabases.ResumeLayout(False)
        Me.tabRestoreWhere.ResumeLayout(False)
        Me.tbcRestoreWhere.ResumeLayout(False)
        Me.tabRestoreWhereFiles.ResumeLayout(False)
        Me.tabRestoreWhereFiles.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tabRestoreWhereDBs.ResumeLayout(False)
        Me.tabRestoreWhereDBs.PerformLayout()
        Me.tabRestoreVersion.ResumeLayout(False)
        Me.tabRestoreVersion.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.cmsOffsite.ResumeLayout(False)
        Me.tabRunNow.ResumeLayout(False)
        Me.tabRunNow.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.stsWizard.ResumeLayout(False)
        Me.stsWizard.PerformLayout()
        Me.cmsTrayIcon.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
