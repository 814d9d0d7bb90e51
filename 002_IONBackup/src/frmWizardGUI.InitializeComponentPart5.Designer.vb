Partial Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'tabIncomingTransfers
        '
        Me.tabIncomingTransfers.UseVisualStyleBackColor = True
        '
        'tbcIncomingTransfers
        '
        Me.tbcIncomingTransfers.Controls.Add(Me.tabIncomingTransfersStatus)
        Me.tbcIncomingTransfers.Controls.Add(Me.tabIncomingTransfersCurrentActivity)
        Me.tbcIncomingTransfers.Dock = System.Windows.Forms.DockStyle.Top
        Me.tbcIncomingTransfers.Location = New System.Drawing.Point(128, 0)
        Me.tbcIncomingTransfers.Name = "tbcIncomingTransfers"
        Me.tbcIncomingTransfers.SelectedIndex = 0
        Me.tbcIncomingTransfers.Size = New System.Drawing.Size(769, 449)
        Me.tbcIncomingTransfers.TabIndex = 1
        '
        'tabIncomingTransfersStatus
        '
        Me.tabIncomingTransfersStatus.Controls.Add(Me.lnkIncomingTransfersHelp)
        Me.tabIncomingTransfersStatus.Controls.Add(Me.upbIncomingTransferViewActivity)
        Me.tabIncomingTransfersStatus.Controls.Add(Me.upbIncomingTransferClose)
        Me.tabIncomingTransfersStatus.Controls.Add(Me.grpIncomingTransferSettings)
        Me.tabIncomingTransfersStatus.Controls.Add(Me.upbIncomingTransferChange)
        Me.tabIncomingTransfersStatus.Controls.Add(Me.txtIncomingTransferCurrentStatus)
        Me.tabIncomingTransfersStatus.Controls.Add(Me.Label42)
        Me.tabIncomingTransfersStatus.Location = New System.Drawing.Point(4, 23)
        Me.tabIncomingTransfersStatus.Name = "tabIncomingTransfersStatus"
        Me.tabIncomingTransfersStatus.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIncomingTransfersStatus.Size = New System.Drawing.Size(761, 422)
        Me.tabIncomingTransfersStatus.TabIndex = 0
        Me.tabIncomingTransfersStatus.Text = "Status"
        Me.tabIncomingTransfersStatus.UseVisualStyleBackColor = True
        '
        'lnkIncomingTransfersHelp
        '
        Me.lnkIncomingTransfersHelp.AutoSize = True
        Me.lnkIncomingTransfersHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkIncomingTransfersHelp.Location = New System.Drawing.Point(7, 390)
        Me.lnkIncomingTransfersHelp.Name = "lnkIncomingTransfersHelp"
        Me.lnkIncomingTransfersHelp.Size = New System.Drawing.Size(103, 14)
        Me.lnkIncomingTransfersHelp.TabIndex = 5
        Me.lnkIncomingTransfersHelp.TabStop = True
        Me.lnkIncomingTransfersHelp.Text = "Help me with this"
        Me.lnkIncomingTransfersHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'upbIncomingTransferViewActivity
        '
        Me.upbIncomingTransferViewActivity.AutoSizeToImage = True
        Me.upbIncomingTransferViewActivity.BackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferViewActivity.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbIncomingTransferViewActivity.FlatAppearance.BorderSize = 0
        Me.upbIncomingTransferViewActivity.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferViewActivity.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferViewActivity.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferViewActivity.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbIncomingTransferViewActivity.Image = My.Resources.Resources.button_activity
        Me.upbIncomingTransferViewActivity.Location = New System.Drawing.Point(383, 50)
        Me.upbIncomingTransferViewActivity.MouseDownImage = My.Resources.Resources.button_activity_md
        Me.upbIncomingTransferViewActivity.MouseHoverImage = My.Resources.Resources.button_activity_mo
        Me.upbIncomingTransferViewActivity.Name = "upbIncomingTransferViewActivity"
        Me.upbIncomingTransferViewActivity.NormalImage = My.Resources.Resources.button_activity
        Me.upbIncomingTransferViewActivity.Size = New System.Drawing.Size(205, 23)
        Me.upbIncomingTransferViewActivity.TabIndex = 3
        Me.upbIncomingTransferViewActivity.UseVisualStyleBackColor = False
        '
        'upbIncomingTransferClose
        '
        Me.upbIncomingTransferClose.AutoSizeToImage = True
        Me.upbIncomingTransferClose.BackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbIncomingTransferClose.FlatAppearance.BorderSize = 0
        Me.upbIncomingTransferClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbIncomingTransferClose.Image = My.Resources.Resources.button_close
        Me.upbIncomingTransferClose.Location = New System.Drawing.Point(679, 390)
        Me.upbIncomingTransferClose.MouseDownImage = My.Resources.Resources.button_close_md
        Me.upbIncomingTransferClose.MouseHoverImage = My.Resources.Resources.button_close_mo
        Me.upbIncomingTransferClose.Name = "upbIncomingTransferClose"
        Me.upbIncomingTransferClose.NormalImage = My.Resources.Resources.button_close
        Me.upbIncomingTransferClose.Size = New System.Drawing.Size(76, 23)
        Me.upbIncomingTransferClose.TabIndex = 6
        Me.upbIncomingTransferClose.UseVisualStyleBackColor = False
        '
        'grpIncomingTransferSettings
        '
        Me.grpIncomingTransferSettings.Controls.Add(Me.Label98)
        Me.grpIncomingTransferSettings.Controls.Add(Me.txtIncomingTransferUserDiskSpace)
        Me.grpIncomingTransferSettings.Controls.Add(Me.Label96)
        Me.grpIncomingTransferSettings.Controls.Add(Me.txtIncomingTransferAllocatedSpace)
        Me.grpIncomingTransferSettings.Controls.Add(Me.grpSettingsTransferNaming)
        Me.grpIncomingTransferSettings.Controls.Add(Me.txtIncomingTransferPort)
        Me.grpIncomingTransferSettings.Controls.Add(Me.Label43)
        Me.grpIncomingTransferSettings.Controls.Add(Me.Label111)
        Me.grpIncomingTransferSettings.Controls.Add(Me.Label112)
        Me.grpIncomingTransferSettings.Controls.Add(Me.Label113)
        Me.grpIncomingTransferSettings.Controls.Add(Me.lnkIncomingTransferSizeFormat)
        Me.grpIncomingTransferSettings.Controls.Add(Me.txtIncomingTransferFreeDiskSpace)
        Me.grpIncomingTransferSettings.Controls.Add(Me.txtIncomingTransferUsedAllocatedSpace)
        Me.grpIncomingTransferSettings.Controls.Add(Me.txtIncomingTransferPath)
        Me.grpIncomingTransferSettings.Location = New System.Drawing.Point(6, 85)
        Me.grpIncomingTransferSettings.Name = "grpIncomingTransferSettings"
        Me.grpIncomingTransferSettings.Size = New System.Drawing.Size(749, 302)
        Me.grpIncomingTransferSettings.TabIndex = 4
        Me.grpIncomingTransferSettings.TabStop = False
        Me.grpIncomingTransferSettings.Text = "Incoming Transfer Settings"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(358, 85)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(96, 14)
        Me.Label98.TabIndex = 6
        Me.Label98.Text = "Used Disk Space"
        '
        'txtIncomingTransferUserDiskSpace
        '
        Me.txtIncomingTransferUserDiskSpace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingTransferUserDiskSpace.Location = New System.Drawing.Point(488, 80)
        Me.txtIncomingTransferUserDiskSpace.Name = "txtIncomingTransferUserDiskSpace"
        Me.txtIncomingTransferUserDiskSpace.ReadOnly = True
        Me.txtIncomingTransferUserDiskSpace.Size = New System.Drawing.Size(109, 22)
        Me.txtIncomingTransferUserDiskSpace.TabIndex = 7
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(20, 86)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(98, 14)
        Me.Label96.TabIndex = 4
        Me.Label96.Text = "Allocated Space:"
        '
        'txtIncomingTransferAllocatedSpace
        '
        Me.txtIncomingTransferAllocatedSpace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingTransferAllocatedSpace.Location = New System.Drawing.Point(178, 81)
        Me.txtIncomingTransferAllocatedSpace.Name = "txtIncomingTransferAllocatedSpace"
        Me.txtIncomingTransferAllocatedSpace.ReadOnly = True
        Me.txtIncomingTransferAllocatedSpace.Size = New System.Drawing.Size(106, 22)
        Me.txtIncomingTransferAllocatedSpace.TabIndex = 5
        '
        'grpSettingsTransferNaming
        '
        Me.grpSettingsTransferNaming.Controls.Add(Me.txtIncomingTransferFourthFolder)
        Me.grpSettingsTransferNaming.Controls.Add(Me.lblIncomingTransferFourthFolder)
        Me.grpSettingsTransferNaming.Controls.Add(Me.txtIncomingTransferDateFormat)
        Me.grpSettingsTransferNaming.Controls.Add(Me.txtIncomingTransferThirdFolder)
        Me.grpSettingsTransferNaming.Controls.Add(Me.txtIncomingTransferSecondFolder)
        Me.grpSettingsTransferNaming.Controls.Add(Me.txtIncomingTransferFirstFolder)
        Me.grpSettingsTransferNaming.Controls.Add(Me.Label100)
        Me.grpSettingsTransferNaming.Controls.Add(Me.tvwIncomingTransferExample)
        Me.grpSettingsTransferNaming.Controls.Add(Me.Label99)
        Me.grpSettingsTransferNaming.Controls.Add(Me.Label108)
        Me.grpSettingsTransferNaming.Controls.Add(Me.Label109)
        Me.grpSettingsTransferNaming.Controls.Add(Me.Label110)
        Me.grpSettingsTransferNaming.Location = New System.Drawing.Point(24, 137)
        Me.grpSettingsTransferNaming.Name = "grpSettingsTransferNaming"
        Me.grpSettingsTransferNaming.Size = New System.Drawing.Size(665, 163)
        Me.grpSettingsTransferNaming.TabIndex = 13
        Me.grpSettingsTransferNaming.TabStop = False
        Me.grpSettingsTransferNaming.Text = "Naming incoming transfers"
        '
        'txtIncomingTransferFourthFolder
        '
        Me.txtIncomingTransferFourthFolder.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingTransferFourthFolder.Location = New System.Drawing.Point(123, 107)
        Me.txtIncomingTransferFourthFolder.Name = "txtIncomingTransferFourthFolder"
        Me.txtIncomingTransferFourthFolder.ReadOnly = True
        Me.txtIncomingTransferFourthFolder.Size = New System.Drawing.Size(237, 22)
        Me.txtIncomingTransferFourthFolder.TabIndex = 6
        Me.txtIncomingTransferFourthFolder.Visible = False
        '
        'lblIncomingTransferFourthFolder
        '
        Me.lblIncomingTransferFourthFolder.AutoSize = True
        Me.lblIncomingTransferFourthFolder.Location = New System.Drawing.Point(6, 110)
        Me.lblIncomingTransferFourthFolder.Name = "lblIncomingTransferFourthFolder"
        Me.lblIncomingTransferFourthFolder.Size = New System.Drawing.Size(84, 14)
        Me.lblIncomingTransferFourthFolder.TabIndex = 5
        Me.lblIncomingTransferFourthFolder.Text = "Fourth Folder:"
        Me.lblIncomingTransferFourthFolder.Visible = False
        '
        'txtIncomingTransferDateFormat
        '
        Me.txtIncomingTransferDateFormat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingTransferDateFormat.Location = New System.Drawing.Point(123, 135)
        Me.txtIncomingTransferDateFormat.Name = "txtIncomingTransferDateFormat"
        Me.txtIncomingTransferDateFormat.ReadOnly = True
        Me.txtIncomingTransferDateFormat.Size = New System.Drawing.Size(237, 22)
        Me.txtIncomingTransferDateFormat.TabIndex = 8
        '
        'txtIncomingTransferThirdFolder
        '
        Me.txtIncomingTransferThirdFolder.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingTransferThirdFolder.Location = New System.Drawing.Point(123, 79)
        Me.txtIncomingTransferThirdFolder.Name = "txtIncomingTransferThirdFolder"
        Me.txtIncomingTransferThirdFolder.ReadOnly = True
        Me.txtIncomingTransferThirdFolder.Size = New System.Drawing.Size(237, 22)
        Me.txtIncomingTransferThirdFolder.TabIndex = 5
        '
        'txtIncomingTransferSecondFolder
        '
        Me.txtIncomingTransferSecondFolder.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingTransferSecondFolder.Location = New System.Drawing.Point(123, 51)
        Me.txtIncomingTransferSecondFolder.Name = "txtIncomingTransferSecondFolder"
        Me.txtIncomingTransferSecondFolder.ReadOnly = True
        Me.txtIncomingTransferSecondFolder.Size = New System.Drawing.Size(237, 22)
        Me.txtIncomingTransferSecondFolder.TabIndex = 3
        '
        'txtIncomingTransferFirstFolder
        '
        Me.txtIncomingTransferFirstFolder.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingTransferFirstFolder.Location = New System.Drawing.Point(123, 23)
        Me.txtIncomingTransferFirstFolder.Name = "txtIncomingTransferFirstFolder"
        Me.txtIncomingTransferFirstFolder.ReadOnly = True
        Me.txtIncomingTransferFirstFolder.Size = New System.Drawing.Size(237, 22)
        Me.txtIncomingTransferFirstFolder.TabIndex = 1
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(377, 17)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(154, 14)
        Me.Label100.TabIndex = 9
        Me.Label100.Text = "Example of folder creation:"
        '
        'tvwIncomingTransferExample
        '
        Me.tvwIncomingTransferExample.Enabled = False
        Me.tvwIncomingTransferExample.Location = New System.Drawing.Point(380, 38)
        Me.tvwIncomingTransferExample.Name = "tvwIncomingTransferExample"
        Me.tvwIncomingTransferExample.Size = New System.Drawing.Size(268, 98)
        Me.tvwIncomingTransferExample.TabIndex = 10
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(6, 138)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(79, 14)
        Me.Label99.TabIndex = 7
        Me.Label99.Text = "Date Format:"
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.Location = New System.Drawing.Point(6, 82)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(76, 14)
        Me.Label108.TabIndex = 4
        Me.Label108.Text = "Third Folder:"
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Location = New System.Drawing.Point(6, 54)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(89, 14)
        Me.Label109.TabIndex = 2
        Me.Label109.Text = "Second Folder:"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.Location = New System.Drawing.Point(6, 26)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(70, 14)
        Me.Label110.TabIndex = 0
        Me.Label110.Text = "First Folder:"
        '
        'txtIncomingTransferPort
        '
        Me.txtIncomingTransferPort.Location = New System.Drawing.Point(178, 22)
        Me.txtIncomingTransferPort.Name = "txtIncomingTransferPort"
        Me.txtIncomingTransferPort.ReadOnly = True
        Me.txtIncomingTransferPort.Size = New System.Drawing.Size(85, 22)
        Me.txtIncomingTransferPort.TabIndex = 1
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(21, 25)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(34, 14)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "Port:"
        '
        'Label111
        '
        Me.Label111.AutoSize = True
        Me.Label111.Location = New System.Drawing.Point(358, 116)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(97, 14)
        Me.Label111.TabIndex = 10
        Me.Label111.Text = "Free Disk Space:"
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(20, 114)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(129, 14)
        Me.Label112.TabIndex = 8
        Me.Label112.Text = "Used Allocated Space:"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(21, 53)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(82, 14)
        Me.Label113.TabIndex = 2
        Me.Label113.Text = "Receive Path:"
        '
        'lnkIncomingTransferSizeFormat
        '
        Me.lnkIncomingTransferSizeFormat.AutoSize = True
        Me.lnkIncomingTransferSizeFormat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkIncomingTransferSizeFormat.LinkColor = System.Drawing.Color.Black
        Me.lnkIncomingTransferSizeFormat.Location = New System.Drawing.Point(610, 117)
        Me.lnkIncomingTransferSizeFormat.Name = "lnkIncomingTransferSizeFormat"
        Me.lnkIncomingTransferSizeFormat.Size = New System.Drawing.Size(79, 14)
        Me.lnkIncomingTransferSizeFormat.TabIndex = 12
        Me.lnkIncomingTransferSizeFormat.TabStop = True
        Me.lnkIncomingTransferSizeFormat.Text = "Switch to GB"
        '
        'txtIncomingTransferFreeDiskSpace
        '
        Me.txtIncomingTransferFreeDiskSpace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingTransferFreeDiskSpace.Location = New System.Drawing.Point(488, 109)
        Me.txtIncomingTransferFreeDiskSpace.Name = "txtIncomingTransferFreeDiskSpace"
        Me.txtIncomingTransferFreeDiskSpace.ReadOnly = True
        Me.txtIncomingTransferFreeDiskSpace.Size = New System.Drawing.Size(109, 22)
        Me.txtIncomingTransferFreeDiskSpace.TabIndex = 11
        '
        'txtIncomingTransferUsedAllocatedSpace
        '
        Me.txtIncomingTransferUsedAllocatedSpace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingTransferUsedAllocatedSpace.Location = New System.Drawing.Point(178, 109)
        Me.txtIncomingTransferUsedAllocatedSpace.Name = "txtIncomingTransferUsedAllocatedSpace"
        Me.txtIncomingTransferUsedAllocatedSpace.ReadOnly = True
        Me.txtIncomingTransferUsedAllocatedSpace.Size = New System.Drawing.Size(106, 22)
        Me.txtIncomingTransferUsedAllocatedSpace.TabIndex = 9
        '
        'txtIncomingTransferPath
        '
        Me.txtIncomingTransferPath.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncomingTransferPath.Location = New System.Drawing.Point(178, 49)
        Me.txtIncomingTransferPath.Name = "txtIncomingTransferPath"
        Me.txtIncomingTransferPath.ReadOnly = True
        Me.txtIncomingTransferPath.Size = New System.Drawing.Size(511, 22)
        Me.txtIncomingTransferPath.TabIndex = 3
        '
        'upbIncomingTransferChange
        '
        Me.upbIncomingTransferChange.AutoSizeToImage = True
        Me.upbIncomingTransferChange.BackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferChange.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbIncomingTransferChange.FlatAppearance.BorderSize = 0
        Me.upbIncomingTransferChange.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferChange.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferChange.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransferChange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbIncomingTransferChange.Image = My.Resources.Resources.button_change
        Me.upbIncomingTransferChange.Location = New System.Drawing.Point(172, 51)
        Me.upbIncomingTransferChange.MouseDownImage = My.Resources.Resources.button_change_md
        Me.upbIncomingTransferChange.MouseHoverImage = My.Resources.Resources.button_change_mo
        Me.upbIncomingTransferChange.Name = "upbIncomingTransferChange"
        Me.upbIncomingTransferChange.NormalImage = My.Resources.Resources.button_change
        Me.upbIncomingTransferChange.Size = New System.Drawing.Size(205, 22)
        Me.upbIncomingTransferChange.TabIndex = 2
        Me.upbIncomingTransferChange.UseVisualStyleBackColor = False
        '
        'txtIncomingTransferCurrentStatus
        '
        Me.txtIncomingTransferCurrentStatus.Location = New System.Drawing.Point(172, 23)
        Me.txtIncomingTransferCurrentStatus.Name = "txtIncomingTransferCurrentStatus"
        Me.txtIncomingTransferCurrentStatus.ReadOnly = True
        Me.txtIncomingTransferCurrentStatus.Size = New System.Drawing.Size(414, 22)
        Me.txtIncomingTransferCurrentStatus.TabIndex = 1
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(52, 27)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(91, 14)
        Me.Label42.TabIndex = 0
        Me.Label42.Text = "Current Status:"
        '
        'tabIncomingTransfersCurrentActivity
        '
        Me.tabIncomingTransfersCurrentActivity.Controls.Add(Me.upbIncomingTransfersCurrentRefresh)
        Me.tabIncomingTransfersCurrentActivity.Controls.Add(Me.upbIncomingTransfersCurrentClose)
        Me.tabIncomingTransfersCurrentActivity.Controls.Add(Me.lvwIncomingTransfers)
        Me.tabIncomingTransfersCurrentActivity.Controls.Add(Me.Label12)
        Me.tabIncomingTransfersCurrentActivity.Controls.Add(Me.grpMonJobInfo)
        Me.tabIncomingTransfersCurrentActivity.Location = New System.Drawing.Point(4, 23)
        Me.tabIncomingTransfersCurrentActivity.Name = "tabIncomingTransfersCurrentActivity"
        Me.tabIncomingTransfersCurrentActivity.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIncomingTransfersCurrentActivity.Size = New System.Drawing.Size(761, 422)
        Me.tabIncomingTransfersCurrentActivity.TabIndex = 1
        Me.tabIncomingTransfersCurrentActivity.Text = "Current Activity"
        Me.tabIncomingTransfersCurrentActivity.UseVisualStyleBackColor = True
        '
        'upbIncomingTransfersCurrentRefresh
        '
        Me.upbIncomingTransfersCurrentRefresh.AutoSizeToImage = True
        Me.upbIncomingTransfersCurrentRefresh.BackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransfersCurrentRefresh.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbIncomingTransfersCurrentRefresh.FlatAppearance.BorderSize = 0
        Me.upbIncomingTransfersCurrentRefresh.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransfersCurrentRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransfersCurrentRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransfersCurrentRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbIncomingTransfersCurrentRefresh.Image = My.Resources.Resources.button_refresh
        Me.upbIncomingTransfersCurrentRefresh.Location = New System.Drawing.Point(597, 390)
        Me.upbIncomingTransfersCurrentRefresh.MouseDownImage = My.Resources.Resources.button_refresh_md
        Me.upbIncomingTransfersCurrentRefresh.MouseHoverImage = My.Resources.Resources.button_refresh_mo
        Me.upbIncomingTransfersCurrentRefresh.Name = "upbIncomingTransfersCurrentRefresh"
        Me.upbIncomingTransfersCurrentRefresh.NormalImage = My.Resources.Resources.button_refresh
        Me.upbIncomingTransfersCurrentRefresh.Size = New System.Drawing.Size(76, 24)
        Me.upbIncomingTransfersCurrentRefresh.TabIndex = 17
        Me.upbIncomingTransfersCurrentRefresh.UseVisualStyleBackColor = False
        '
        'upbIncomingTransfersCurrentClose
        '
        Me.upbIncomingTransfersCurrentClose.AutoSizeToImage = True
        Me.upbIncomingTransfersCurrentClose.BackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransfersCurrentClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbIncomingTransfersCurrentClose.FlatAppearance.BorderSize = 0
        Me.upbIncomingTransfersCurrentClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransfersCurrentClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransfersCurrentClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbIncomingTransfersCurrentClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbIncomingTransfersCurrentClose.Image = My.Resources.Resources.button_close
        Me.upbIncomingTransfersCurrentClose.Location = New System.Drawing.Point(679, 390)
        Me.upbIncomingTransfersCurrentClose.MouseDownImage = My.Resources.Resources.button_close_md
        Me.upbIncomingTransfersCurrentClose.MouseHoverImage = My.Resources.Resources.button_close_mo
        Me.upbIncomingTransfersCurrentClose.Name = "upbIncomingTransfersCurrentClose"
        Me.upbIncomingTransfersCurrentClose.NormalImage = My.Resources.Resources.button_close
        Me.upbIncomingTransfersCurrentClose.Size = New System.Drawing.Size(76, 24)
        Me.upbIncomingTransfersCurrentClose.TabIndex = 16
        Me.upbIncomingTransfersCurrentClose.UseVisualStyleBackColor = False
        '
        'lvwIncomingTransfers
        '
        Me.lvwIncomingTransfers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIncomingTransfersStationName, Me.colIncomingTransferJobName})
        Me.lvwIncomingTransfers.FullRowSelect = True
        Me.lvwIncomingTransfers.GridLines = True
        Me.lvwIncomingTransfers.Location = New System.Drawing.Point(144, 8)
        Me.lvwIncomingTransfers.Name = "lvwIncomingTransfers"
        Me.lvwIncomingTransfers.Size = New System.Drawing.Size(611, 115)
        Me.lvwIncomingTransfers.TabIndex = 5
        Me.lvwIncomingTransfers.UseCompatibleStateImageBehavior = False
        Me.lvwIncomingTransfers.View = System.Windows.Forms.View.Details
        '
        'colIncomingTransfersStationName
        '
        Me.colIncomingTransfersStationName.Text = "Station Name"
        Me.colIncomingTransfersStationName.Width = 180
        '
        'colIncomingTransferJobName
        '
        Me.colIncomingTransferJobName.Text = "Job Name"
        Me.colIncomingTransferJobName.Width = 396
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(6, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(115, 14)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "Incoming Transfers:"
        '
        'grpMonJobInfo
        '
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferFilesFailed)
        Me.grpMonJobInfo.Controls.Add(Me.Label94)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferState)
        Me.grpMonJobInfo.Controls.Add(Me.Label16)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferStartTime)
        Me.grpMonJobInfo.Controls.Add(Me.Label13)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferDestination)
        Me.grpMonJobInfo.Controls.Add(Me.Label93)
        Me.grpMonJobInfo.Controls.Add(Me.pbrIncomingTransferFileProgress)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferTimeElapsed)
        Me.grpMonJobInfo.Controls.Add(Me.lblMonTimeElapsed)
        Me.grpMonJobInfo.Controls.Add(Me.pbrIncomingTransferJobProgress)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferSizeReceived)
        Me.grpMonJobInfo.Controls.Add(Me.lblMonSizeReceived)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferSizeExpected)
        Me.grpMonJobInfo.Controls.Add(Me.lblMonSizeExpected)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferETA)
        Me.grpMonJobInfo.Controls.Add(Me.lblMonETA)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferTransferRate)
        Me.grpMonJobInfo.Controls.Add(Me.lblMonJobTransferRate)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferFilesExpected)
        Me.grpMonJobInfo.Controls.Add(Me.lblMonFilesExpected)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferFilesReceived)
        Me.grpMonJobInfo.Controls.Add(Me.lblMonFilesReceived)
        Me.grpMonJobInfo.Controls.Add(Me.txtIncomingTransferJobName)
        Me.grpMonJobInfo.Controls.Add(Me.lblMonJobName)
        Me.grpMonJobInfo.Location = New System.Drawing.Point(6, 129)
        Me.grpMonJobInfo.Name = "grpMonJobInfo"
        Me.grpMonJobInfo.Size = New System.Drawing.Size(749, 255)
        Me.grpMonJobInfo.TabIndex = 3
        Me.grpMonJobInfo.TabStop = False
        Me.grpMonJobInfo.Text = "Job Info"
        '
        'txtIncomingTransferFilesFailed
        '
        Me.txtIncomingTransferFilesFailed.Location = New System.Drawing.Point(410, 132)
        Me.txtIncomingTransferFilesFailed.Name = "txtIncomingTransferFilesFailed"
        Me.txtIncomingTransferFilesFailed.ReadOnly = True
        Me.txtIncomingTransferFilesFailed.Size = New System.Drawing.Size(94, 22)
        Me.txtIncomingTransferFilesFailed.TabIndex = 13
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(308, 135)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(67, 14)
        Me.Label94.TabIndex = 12
        Me.Label94.Text = "Files Failed:"
        '
        'txtIncomingTransferState
        '
        Me.txtIncomingTransferState.Location = New System.Drawing.Point(129, 48)
        Me.txtIncomingTransferState.Name = "txtIncomingTransferState"
        Me.txtIncomingTransferState.ReadOnly = True
        Me.txtIncomingTransferState.Size = New System.Drawing.Size(330, 22)
        Me.txtIncomingTransferState.TabIndex = 5
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(9, 52)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 14)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "State:"
        '
        'txtIncomingTransferStartTime
        '
        Me.txtIncomingTransferStartTime.Location = New System.Drawing.Point(129, 104)
        Me.txtIncomingTransferStartTime.Name = "txtIncomingTransferStartTime"
        Me.txtIncomingTransferStartTime.ReadOnly = True
        Me.txtIncomingTransferStartTime.Size = New System.Drawing.Size(157, 22)
        Me.txtIncomingTransferStartTime.TabIndex = 9
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(9, 107)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 14)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Start Time:"
        '
        'txtIncomingTransferDestination
        '
        Me.txtIncomingTransferDestination.Location = New System.Drawing.Point(129, 76)
        Me.txtIncomingTransferDestination.Name = "txtIncomingTransferDestination"
        Me.txtIncomingTransferDestination.ReadOnly = True
        Me.txtIncomingTransferDestination.Size = New System.Drawing.Size(614, 22)
        Me.txtIncomingTransferDestination.TabIndex = 7
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(9, 80)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(72, 14)
        Me.Label93.TabIndex = 6
        Me.Label93.Text = "Destination:"
        '
        'pbrIncomingTransferFileProgress
        '
        Me.pbrIncomingTransferFileProgress.Location = New System.Drawing.Point(7, 194)
        Me.pbrIncomingTransferFileProgress.Name = "pbrIncomingTransferFileProgress"
        Me.pbrIncomingTransferFileProgress.Size = New System.Drawing.Size(736, 19)
        Me.pbrIncomingTransferFileProgress.TabIndex = 22
        '
        'txtIncomingTransferTimeElapsed
        '
        Me.txtIncomingTransferTimeElapsed.Location = New System.Drawing.Point(129, 132)
        Me.txtIncomingTransferTimeElapsed.Name = "txtIncomingTransferTimeElapsed"
        Me.txtIncomingTransferTimeElapsed.ReadOnly = True
        Me.txtIncomingTransferTimeElapsed.Size = New System.Drawing.Size(157, 22)
        Me.txtIncomingTransferTimeElapsed.TabIndex = 19
        '
        'lblMonTimeElapsed
        '
        Me.lblMonTimeElapsed.AutoSize = True
        Me.lblMonTimeElapsed.Location = New System.Drawing.Point(6, 135)
        Me.lblMonTimeElapsed.Name = "lblMonTimeElapsed"
        Me.lblMonTimeElapsed.Size = New System.Drawing.Size(83, 14)
        Me.lblMonTimeElapsed.TabIndex = 18
        Me.lblMonTimeElapsed.Text = "Time Elapsed:"
        '
        'pbrIncomingTransferJobProgress
        '
        Me.pbrIncomingTransferJobProgress.Location = New System.Drawing.Point(7, 225)
        Me.pbrIncomingTransferJobProgress.Name = "pbrIncomingTransferJobProgress"
        Me.pbrIncomingTransferJobProgress.Size = New System.Drawing.Size(736, 19)
        Me.pbrIncomingTransferJobProgress.TabIndex = 23
        '
        'txtIncomingTransferSizeReceived
        '
        Me.txtIncomingTransferSizeReceived.Location = New System.Drawing.Point(628, 132)
        Me.txtIncomingTransferSizeReceived.Name = "txtIncomingTransferSizeReceived"
        Me.txtIncomingTransferSizeReceived.ReadOnly = True
        Me.txtIncomingTransferSizeReceived.Size = New System.Drawing.Size(115, 22)
        Me.txtIncomingTransferSizeReceived.TabIndex = 19
        '
        'lblMonSizeReceived
        '
        Me.lblMonSizeReceived.AutoSize = True
        Me.lblMonSizeReceived.Location = New System.Drawing.Point(524, 136)
        Me.lblMonSizeReceived.Name = "lblMonSizeReceived"
        Me.lblMonSizeReceived.Size = New System.Drawing.Size(85, 14)
        Me.lblMonSizeReceived.TabIndex = 18
        Me.lblMonSizeReceived.Text = "Size Received:"
        '
        'txtIncomingTransferSizeExpected
        '
        Me.txtIncomingTransferSizeExpected.Location = New System.Drawing.Point(628, 104)
        Me.txtIncomingTransferSizeExpected.Name = "txtIncomingTransferSizeExpected"
        Me.txtIncomingTransferSizeExpected.ReadOnly = True
        Me.txtIncomingTransferSizeExpected.Size = New System.Drawing.Size(115, 22)
        Me.txtIncomingTransferSizeExpected.TabIndex = 17
        '
        'lblMonSizeExpected
        '
        Me.lblMonSizeExpected.AutoSize = True
        Me.lblMonSizeExpected.Location = New System.Drawing.Point(524, 107)
        Me.lblMonSizeExpected.Name = "lblMonSizeExpected"
        Me.lblMonSizeExpected.Size = New System.Drawing.Size(88, 14)
        Me.lblMonSizeExpected.TabIndex = 16
        Me.lblMonSizeExpected.Text = "Size Expected:"
        '
        'txtIncomingTransferETA
        '
        Me.txtIncomingTransferETA.Location = New System.Drawing.Point(129, 160)
        Me.txtIncomingTransferETA.Name = "txtIncomingTransferETA"
        Me.txtIncomingTransferETA.ReadOnly = True
        Me.txtIncomingTransferETA.Size = New System.Drawing.Size(157, 22)
        Me.txtIncomingTransferETA.TabIndex = 21
        '
        'lblMonETA
        '
        Me.lblMonETA.AutoSize = True
        Me.lblMonETA.Location = New System.Drawing.Point(6, 163)
        Me.lblMonETA.Name = "lblMonETA"
        Me.lblMonETA.Size = New System.Drawing.Size(97, 14)
        Me.lblMonETA.TabIndex = 20
        Me.lblMonETA.Text = "Time Remaining:"
        '
        'txtIncomingTransferTransferRate
        '
        Me.txtIncomingTransferTransferRate.Location = New System.Drawing.Point(627, 20)
        Me.txtIncomingTransferTransferRate.Name = "txtIncomingTransferTransferRate"
        Me.txtIncomingTransferTransferRate.ReadOnly = True
        Me.txtIncomingTransferTransferRate.Size = New System.Drawing.Size(116, 22)
        Me.txtIncomingTransferTransferRate.TabIndex = 3
        '
        'lblMonJobTransferRate
        '
        Me.lblMonJobTransferRate.AutoSize = True
        Me.lblMonJobTransferRate.Location = New System.Drawing.Point(504, 24)
        Me.lblMonJobTransferRate.Name = "lblMonJobTransferRate"
        Me.lblMonJobTransferRate.Size = New System.Drawing.Size(85, 14)
        Me.lblMonJobTransferRate.TabIndex = 2
        Me.lblMonJobTransferRate.Text = "Transfer Rate:"
        '
        'txtIncomingTransferFilesExpected
        '
        Me.txtIncomingTransferFilesExpected.Location = New System.Drawing.Point(410, 160)
        Me.txtIncomingTransferFilesExpected.Name = "txtIncomingTransferFilesExpected"
        Me.txtIncomingTransferFilesExpected.ReadOnly = True
        Me.txtIncomingTransferFilesExpected.Size = New System.Drawing.Size(94, 22)
        Me.txtIncomingTransferFilesExpected.TabIndex = 23
        '
        'lblMonFilesExpected
        '
        Me.lblMonFilesExpected.AutoSize = True
        Me.lblMonFilesExpected.Location = New System.Drawing.Point(308, 163)
        Me.lblMonFilesExpected.Name = "lblMonFilesExpected"
        Me.lblMonFilesExpected.Size = New System.Drawing.Size(89, 14)
        Me.lblMonFilesExpected.TabIndex = 22
        Me.lblMonFilesExpected.Text = "Files Expected:"
        '
        'txtIncomingTransferFilesReceived
        '
        Me.txtIncomingTransferFilesReceived.Location = New System.Drawing.Point(410, 104)
        Me.txtIncomingTransferFilesReceived.Name = "txtIncomingTransferFilesReceived"
        Me.txtIncomingTransferFilesReceived.ReadOnly = True
        Me.txtIncomingTransferFilesReceived.Size = New System.Drawing.Size(94, 22)
        Me.txtIncomingTransferFilesReceived.TabIndex = 11
        '
        'lblMonFilesReceived
        '
        Me.lblMonFilesReceived.AutoSize = True
        Me.lblMonFilesReceived.Location = New System.Drawing.Point(308, 107)
        Me.lblMonFilesReceived.Name = "lblMonFilesReceived"
        Me.lblMonFilesReceived.Size = New System.Drawing.Size(86, 14)
        Me.lblMonFilesReceived.TabIndex = 10
        Me.lblMonFilesReceived.Text = "Files Received:"
        '
        'txtIncomingTransferJobName
        '
        Me.txtIncomingTransferJobName.Location = New System.Drawing.Point(129, 20)
        Me.txtIncomingTransferJobName.Name = "txtIncomingTransferJobName"
        Me.txtIncomingTransferJobName.ReadOnly = True
        Me.txtIncomingTransferJobName.Size = New System.Drawing.Size(330, 22)
        Me.txtIncomingTransferJobName.TabIndex = 1
        '
        'lblMonJobName
        '
        Me.lblMonJobName.AutoSize = True
        Me.lblMonJobName.Location = New System.Drawing.Point(9, 24)
        Me.lblMonJobName.Name = "lblMonJobName"
        Me.lblMonJobName.Size = New System.Drawing.Size(65, 14)
        Me.lblMonJobName.TabIndex = 0
        Me.lblMonJobName.Text = "Job Name:"
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lnkIncomingTransferWelcome)
        Me.Panel2.Controls.Add(Me.lnkIncomingTransferAbout)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(128, 450)
        Me.Panel2.TabIndex = 0
        '
        'lnkIncomingTransferWelcome
        '
        Me.lnkIncomingTransferWelcome.ActiveLinkColor = System.Drawing.Color.Yellow
        Me.lnkIncomingTransferWelcome.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkIncomingTransferWelcome.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkIncomingTransferWelcome.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lnkIncomingTransferWelcome.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.lnkIncomingTransferWelcome.LinkColor = System.Drawing.Color.Blue
        Me.lnkIncomingTransferWelcome.Location = New System.Drawing.Point(2, 12)
        Me.lnkIncomingTransferWelcome.Name = "lnkIncomingTransferWelcome"
        Me.lnkIncomingTransferWelcome.Size = New System.Drawing.Size(121, 22)
        Me.lnkIncomingTransferWelcome.TabIndex = 0
        Me.lnkIncomingTransferWelcome.TabStop = True
        Me.lnkIncomingTransferWelcome.Text = "Welcome Page"
        Me.lnkIncomingTransferWelcome.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkIncomingTransferWelcome.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'lnkIncomingTransferAbout
        '
        Me.lnkIncomingTransferAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkIncomingTransferAbout.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkIncomingTransferAbout.Location = New System.Drawing.Point(4, 446)
        Me.lnkIncomingTransferAbout.Name = "lnkIncomingTransferAbout"
        Me.lnkIncomingTransferAbout.Size = New System.Drawing.Size(119, 21)
        Me.lnkIncomingTransferAbout.TabIndex = 2
        Me.lnkIncomingTransferAbout.TabStop = True
        Me.lnkIncomingTransferAbout.Text = "About TalroTix"
        Me.lnkIncomingTransferAbout.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabMonitoring
        '
        Me.tabMonitoring.BackColor = System.Drawing.Color.Transparent
        Me.tabMonitoring.Controls.Add(Me.lnkMonitoringHelp)
        Me.tabMonitoring.Controls.Add(Me.lnkGSNotificationMoreInfo)
        Me.tabMonitoring.Controls.Add(Me.tbcMonitoring)
        Me.tabMonitoring.Controls.Add(Me.upbMonitoringClose)
        Me.tabMonitoring.Controls.Add(Me.upbMonitoringWeb)
        Me.tabMonitoring.Controls.Add(Me.upbMonitoringEmail)
        Me.tabMonitoring.Controls.Add(Me.upbMonitoringPhone)
        Me.tabMonitoring.Location = New System.Drawing.Point(4, 23)
        Me.tabMonitoring.Name = "tabMonitoring"
        Me.tabMonitoring.Size = New System.Drawing.Size(897, 450)
        Me.tabMonitoring.TabIndex = 39
        Me.tabMonitoring.Text = "Monitoring"
        Me.tabMonitoring.UseVisualStyleBackColor = True
        '
        'lnkMonitoringHelp
        '
        Me.lnkMonitoringHelp.AutoSize = True
        Me.lnkMonitoringHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkMonitoringHelp.Location = New System.Drawing.Point(9, 412)
        Me.lnkMonitoringHelp.Name = "lnkMonitoringHelp"
        Me.lnkMonitoringHelp.Size = New System.Drawing.Size(103, 14)
        Me.lnkMonitoringHelp.TabIndex = 6
        Me.lnkMonitoringHelp.TabStop = True
        Me.lnkMonitoringHelp.Text = "Help me with this"
        Me.lnkMonitoringHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnkGSNotificationMoreInfo
        '
        Me.lnkGSNotificationMoreInfo.AutoSize = True
        Me.lnkGSNotificationMoreInfo.BackColor = System.Drawing.Color.Transparent
        Me.lnkGSNotificationMoreInfo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkGSNotificationMoreInfo.LinkColor = System.Drawing.Color.Blue
        Me.lnkGSNotificationMoreInfo.Location = New System.Drawing.Point(343, 26)
        Me.lnkGSNotificationMoreInfo.Name = "lnkGSNotificationMoreInfo"
        Me.lnkGSNotificationMoreInfo.Size = New System.Drawing.Size(349, 14)
        Me.lnkGSNotificationMoreInfo.TabIndex = 3
        Me.lnkGSNotificationMoreInfo.TabStop = True
        Me.lnkGSNotificationMoreInfo.Text = "To learn more about the power of Monitoring click here"
        '
        'tbcMonitoring
        '
        Me.tbcMonitoring.Controls.Add(Me.tabMonitoringEmail)
        Me.tbcMonitoring.Controls.Add(Me.tabMonitoringPhone)
        Me.tbcMonitoring.Controls.Add(Me.tabMonitoringWeb)
        Me.tbcMonitoring.Location = New System.Drawing.Point(8, 59)
        Me.tbcMonitoring.Name = "tbcMonitoring"
        Me.tbcMonitoring.SelectedIndex = 0
        Me.tbcMonitoring.Size = New System.Drawing.Size(875, 330)
        Me.tbcMonitoring.TabIndex = 4
        '
        'tabMonitoringEmail
        '
        Me.tabMonitoringEmail.BackColor = System.Drawing.Color.Transparent
        Me.tabMonitoringEmail.Controls.Add(Me.upbEmailNotificationTest)
        Me.tabMonitoringEmail.Controls.Add(Me.upbEmailNotificationSave)
        Me.tabMonitoringEmail.Controls.Add(Me.lnkGSNotificationSample)
        Me.tabMonitoringEmail.Controls.Add(Me.chkEmailNotificationEnable)
        Me.tabMonitoringEmail.Controls.Add(Me.tbcEmailNotification)
        Me.tabMonitoringEmail.Location = New System.Drawing.Point(4, 23)
        Me.tabMonitoringEmail.Name = "tabMonitoringEmail"
        Me.tabMonitoringEmail.Size = New System.Drawing.Size(867, 303)
        Me.tabMonitoringEmail.TabIndex = 2
        Me.tabMonitoringEmail.Text = "Email Notifications"
        Me.tabMonitoringEmail.UseVisualStyleBackColor = True
        '
        'upbEmailNotificationTest
        '
        Me.upbEmailNotificationTest.AutoSizeToImage = True
        Me.upbEmailNotificationTest.BackColor = System.Drawing.Color.Transparent
        Me.upbEmailNotificationTest.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbEmailNotificationTest.FlatAppearance.BorderSize = 0
        Me.upbEmailNotificationTest.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbEmailNotificationTest.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbEmailNotificationTest.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbEmailNotificationTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbEmailNotificationTest.Image = My.Resources.Resources.button_teste
        Me.upbEmailNotificationTest.Location = New System.Drawing.Point(649, 268)
        Me.upbEmailNotificationTest.MouseDownImage = My.Resources.Resources.button_teste_md
        Me.upbEmailNotificationTest.MouseHoverImage = My.Resources.Resources.button_teste_mo
        Me.upbEmailNotificationTest.Name = "upbEmailNotificationTest"
        Me.upbEmailNotificationTest.NormalImage = My.Resources.Resources.button_teste
        Me.upbEmailNotificationTest.Size = New System.Drawing.Size(128, 25)
        Me.upbEmailNotificationTest.TabIndex = 3
        Me.upbEmailNotificationTest.UseVisualStyleBackColor = False
        '
        'upbEmailNotificationSave
        '
        Me.upbEmailNotificationSave.AutoSizeToImage = True
        Me.upbEmailNotificationSave.BackColor = System.Drawing.Color.Transparent
        Me.upbEmailNotificationSave.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbEmailNotificationSave.FlatAppearance.BorderSize = 0
        Me.upbEmailNotificationSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbEmailNotificationSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbEmailNotificationSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbEmailNotificationSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbEmailNotificationSave.Image = My.Resources.Resources.button_save
        Me.upbEmailNotificationSave.Location = New System.Drawing.Point(783, 270)
        Me.upbEmailNotificationSave.MouseDownImage = My.Resources.Resources.button_save_md
        Me.upbEmailNotificationSave.MouseHoverImage = My.Resources.Resources.button_save_mo
        Me.upbEmailNotificationSave.Name = "upbEmailNotificationSave"
        Me.upbEmailNotificationSave.NormalImage = My.Resources.Resources.button_save
        Me.upbEmailNotificationSave.Size = New System.Drawing.Size(76, 23)
        Me.upbEmailNotificationSave.TabIndex = 4
        Me.upbEmailNotificationSave.UseVisualStyleBackColor = False
        '
        'lnkGSNotificationSample
        '
        Me.lnkGSNotificationSample.AutoSize = True
        Me.lnkGSNotificationSample.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkGSNotificationSample.LinkColor = System.Drawing.Color.Blue
        Me.lnkGSNotificationSample.Location = New System.Drawing.Point(262, 17)
        Me.lnkGSNotificationSample.Name = "lnkGSNotificationSample"
        Me.lnkGSNotificationSample.Size = New System.Drawing.Size(345, 14)
        Me.lnkGSNotificationSample.TabIndex = 1
        Me.lnkGSNotificationSample.TabStop = True
        Me.lnkGSNotificationSample.Text = "To see a sample of the report you will receive click here"
        '
        'chkEmailNotificationEnable
        '
        Me.chkEmailNotificationEnable.AutoSize = True
        Me.chkEmailNotificationEnable.Location = New System.Drawing.Point(9, 13)
        Me.chkEmailNotificationEnable.Name = "chkEmailNotificationEnable"
        Me.chkEmailNotificationEnable.Size = New System.Drawing.Size(166, 18)
        Me.chkEmailNotificationEnable.TabIndex = 0
        Me.chkEmailNotificationEnable.Text = "Turn on Email Notification"
        Me.chkEmailNotificationEnable.UseVisualStyleBackColor = True
        '
        'tbcEmailNotification
        '
        Me.tbcEmailNotification.Controls.Add(Me.tabEmailNotificationPreferences)
        Me.tbcEmailNotification.Controls.Add(Me.tabEmailNotificationList)
        Me.tbcEmailNotification.Location = New System.Drawing.Point(7, 46)
        Me.tbcEmailNotification.Name = "tbcEmailNotification"
        Me.tbcEmailNotification.SelectedIndex = 0
        Me.tbcEmailNotification.Size = New System.Drawing.Size(852, 222)
        Me.tbcEmailNotification.TabIndex = 2
        '
        'tabEmailNotificationPreferences
        '
        Me.tabEmailNotificationPreferences.BackColor = System.Drawing.Color.Transparent
        Me.tabEmailNotificationPreferences.Controls.Add(Me.grpEmailNotificationSendPreferences)
        Me.tabEmailNotificationPreferences.Controls.Add(Me.chkEmailNotificationDaily)
        Me.tabEmailNotificationPreferences.Controls.Add(Me.nudGSEmailInactivity)
        Me.tabEmailNotificationPreferences.Controls.Add(Me.chkEmailInactivity)
        Me.tabEmailNotificationPreferences.Controls.Add(Me.dtpGSNotificationPreferredTime)
        Me.tabEmailNotificationPreferences.Controls.Add(Me.lnkHelpEmailInactivity)
        Me.tabEmailNotificationPreferences.Controls.Add(Me.lblNotificationPreferredTime)
        Me.tabEmailNotificationPreferences.Location = New System.Drawing.Point(4, 23)
        Me.tabEmailNotificationPreferences.Name = "tabEmailNotificationPreferences"
        Me.tabEmailNotificationPreferences.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEmailNotificationPreferences.Size = New System.Drawing.Size(844, 195)
        Me.tabEmailNotificationPreferences.TabIndex = 1
        Me.tabEmailNotificationPreferences.Text = "Notification Preferences"
        Me.tabEmailNotificationPreferences.UseVisualStyleBackColor = True
        '
        'grpEmailNotificationSendPreferences
        '
        Me.grpEmailNotificationSendPreferences.Controls.Add(Me.chkEmailOnlyIfErrors)
    End Sub

End Class
