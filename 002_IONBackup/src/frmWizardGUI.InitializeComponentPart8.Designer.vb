Imports System.ComponentModel

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        '
        'lnkSQLConnect
        '
        Me.lnkSQLConnect.Enabled = False
        Me.lnkSQLConnect.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lnkSQLConnect.LinkColor = System.Drawing.Color.Blue
        Me.lnkSQLConnect.Location = New System.Drawing.Point(472, 23)
        Me.lnkSQLConnect.Name = "lnkSQLConnect"
        Me.lnkSQLConnect.Size = New System.Drawing.Size(53, 14)
        Me.lnkSQLConnect.TabIndex = 2
        Me.lnkSQLConnect.TabStop = True
        Me.lnkSQLConnect.Text = "Connect"
        Me.lnkSQLConnect.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Enabled = False
        Me.Label35.Location = New System.Drawing.Point(6, 146)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(99, 14)
        Me.Label35.TabIndex = 9
        Me.Label35.Text = "Select Database:"
        '
        'cboSQLChooseInstance
        '
        Me.cboSQLChooseInstance.Enabled = False
        Me.cboSQLChooseInstance.FormattingEnabled = True
        Me.cboSQLChooseInstance.Location = New System.Drawing.Point(145, 20)
        Me.cboSQLChooseInstance.Name = "cboSQLChooseInstance"
        Me.cboSQLChooseInstance.Size = New System.Drawing.Size(310, 22)
        Me.cboSQLChooseInstance.TabIndex = 1
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Enabled = False
        Me.Label36.Location = New System.Drawing.Point(6, 23)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(102, 14)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "Choose Instance:"
        '
        'tabWhatExchange
        '
        Me.tabWhatExchange.Controls.Add(Me.grpExchange)
        Me.tabWhatExchange.Controls.Add(Me.chkExchange)
        Me.tabWhatExchange.Location = New System.Drawing.Point(4, 23)
        Me.tabWhatExchange.Name = "tabWhatExchange"
        Me.tabWhatExchange.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWhatExchange.Size = New System.Drawing.Size(540, 357)
        Me.tabWhatExchange.TabIndex = 4
        Me.tabWhatExchange.Text = "Exchange"
        Me.tabWhatExchange.UseVisualStyleBackColor = True
        '
        'grpExchange
        '
        Me.grpExchange.BackColor = System.Drawing.Color.Transparent
        Me.grpExchange.Controls.Add(Me.txtExchangeServerName)
        Me.grpExchange.Controls.Add(Me.lvwExchangeStorageGroups)
        Me.grpExchange.Controls.Add(Me.Label38)
        Me.grpExchange.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpExchange.Enabled = False
        Me.grpExchange.Location = New System.Drawing.Point(3, 40)
        Me.grpExchange.Name = "grpExchange"
        Me.grpExchange.Size = New System.Drawing.Size(534, 314)
        Me.grpExchange.TabIndex = 1
        Me.grpExchange.TabStop = False
        '
        'txtExchangeServerName
        '
        Me.txtExchangeServerName.Enabled = False
        Me.txtExchangeServerName.Location = New System.Drawing.Point(9, 35)
        Me.txtExchangeServerName.Name = "txtExchangeServerName"
        Me.txtExchangeServerName.ReadOnly = True
        Me.txtExchangeServerName.Size = New System.Drawing.Size(519, 22)
        Me.txtExchangeServerName.TabIndex = 1
        '
        'lvwExchangeStorageGroups
        '
        Me.lvwExchangeStorageGroups.CheckBoxes = True
        Me.lvwExchangeStorageGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStorageGroup})
        Me.lvwExchangeStorageGroups.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lvwExchangeStorageGroups.Enabled = False
        Me.lvwExchangeStorageGroups.Location = New System.Drawing.Point(3, 80)
        Me.lvwExchangeStorageGroups.Name = "lvwExchangeStorageGroups"
        Me.lvwExchangeStorageGroups.Size = New System.Drawing.Size(528, 231)
        Me.lvwExchangeStorageGroups.TabIndex = 2
        Me.lvwExchangeStorageGroups.UseCompatibleStateImageBehavior = False
        Me.lvwExchangeStorageGroups.View = System.Windows.Forms.View.Details
        '
        'colStorageGroup
        '
        Me.colStorageGroup.Text = "Storage Group Name"
        Me.colStorageGroup.Width = 322
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(6, 18)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(138, 14)
        Me.Label38.TabIndex = 0
        Me.Label38.Text = "Exchange Server Name:"
        '
        'chkExchange
        '
        Me.chkExchange.AutoSize = True
        Me.chkExchange.BackColor = System.Drawing.Color.Transparent
        Me.chkExchange.Location = New System.Drawing.Point(6, 6)
        Me.chkExchange.Name = "chkExchange"
        Me.chkExchange.Size = New System.Drawing.Size(162, 18)
        Me.chkExchange.TabIndex = 0
        Me.chkExchange.Text = "Enable Exchange Backup"
        Me.chkExchange.UseVisualStyleBackColor = False
        '
        'uscWhatBackup
        '
        Me.uscWhatBackup.BackButtonVisible = False
        Me.uscWhatBackup.BackColor = System.Drawing.Color.Transparent
        Me.uscWhatBackup.BubbleImage = Nothing
        Me.uscWhatBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscWhatBackup.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscWhatBackup.HelpLinkText = "What should I backup?"
        Me.uscWhatBackup.HideHelpLink = True
        Me.uscWhatBackup.HideIONGuy = True
        Me.uscWhatBackup.HideNavigationButtons = False
        Me.uscWhatBackup.Location = New System.Drawing.Point(0, 0)
        Me.uscWhatBackup.Name = "uscWhatBackup"
        Me.uscWhatBackup.Size = New System.Drawing.Size(897, 450)
        Me.uscWhatBackup.TabIndex = 5
        '
        'tabJobWhereBackup
        '
        Me.tabJobWhereBackup.Controls.Add(Me.upbWhereBrowse)
        Me.tabJobWhereBackup.Controls.Add(Me.txtJobExample)
        Me.tabJobWhereBackup.Controls.Add(Me.lblExample)
        Me.tabJobWhereBackup.Controls.Add(Me.cboJobNamingConvention)
        Me.tabJobWhereBackup.Controls.Add(Me.chkJobNameAppendDate)
        Me.tabJobWhereBackup.Controls.Add(Me.txtJobDestination)
        Me.tabJobWhereBackup.Controls.Add(Me.Label6)
        Me.tabJobWhereBackup.Controls.Add(Me.uscWhereBackup)
        Me.tabJobWhereBackup.Location = New System.Drawing.Point(4, 23)
        Me.tabJobWhereBackup.Name = "tabJobWhereBackup"
        Me.tabJobWhereBackup.Size = New System.Drawing.Size(897, 450)
        Me.tabJobWhereBackup.TabIndex = 26
        Me.tabJobWhereBackup.Text = "The ""Where"""
        Me.tabJobWhereBackup.UseVisualStyleBackColor = True
        '
        'upbWhereBrowse
        '
        Me.upbWhereBrowse.AutoSizeToImage = True
        Me.upbWhereBrowse.BackColor = System.Drawing.Color.Transparent
        Me.upbWhereBrowse.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWhereBrowse.FlatAppearance.BorderSize = 0
        Me.upbWhereBrowse.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbWhereBrowse.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWhereBrowse.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWhereBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWhereBrowse.Image = My.Resources.Resources.button_dots
        Me.upbWhereBrowse.Location = New System.Drawing.Point(849, 192)
        Me.upbWhereBrowse.MouseDownImage = My.Resources.Resources.button_dots_md
        Me.upbWhereBrowse.MouseHoverImage = My.Resources.Resources.button_dots
        Me.upbWhereBrowse.Name = "upbWhereBrowse"
        Me.upbWhereBrowse.NormalImage = My.Resources.Resources.button_dots
        Me.upbWhereBrowse.Size = New System.Drawing.Size(28, 29)
        Me.upbWhereBrowse.TabIndex = 8
        Me.upbWhereBrowse.UseVisualStyleBackColor = False
        '
        'txtJobExample
        '
        Me.txtJobExample.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtJobExample.Location = New System.Drawing.Point(354, 321)
        Me.txtJobExample.MaxLength = 50
        Me.txtJobExample.Name = "txtJobExample"
        Me.txtJobExample.ReadOnly = True
        Me.txtJobExample.Size = New System.Drawing.Size(489, 22)
        Me.txtJobExample.TabIndex = 6
        '
        'lblExample
        '
        Me.lblExample.AutoSize = True
        Me.lblExample.BackColor = System.Drawing.Color.Transparent
        Me.lblExample.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExample.Location = New System.Drawing.Point(351, 295)
        Me.lblExample.Name = "lblExample"
        Me.lblExample.Size = New System.Drawing.Size(71, 18)
        Me.lblExample.TabIndex = 5
        Me.lblExample.Text = "Example"
        '
        'cboJobNamingConvention
        '
        Me.cboJobNamingConvention.FormattingEnabled = True
        Me.cboJobNamingConvention.Location = New System.Drawing.Point(354, 261)
        Me.cboJobNamingConvention.Name = "cboJobNamingConvention"
        Me.cboJobNamingConvention.Size = New System.Drawing.Size(489, 22)
        Me.cboJobNamingConvention.TabIndex = 4
        Me.cboJobNamingConvention.Visible = False
        '
        'chkJobNameAppendDate
        '
        Me.chkJobNameAppendDate.AutoSize = True
        Me.chkJobNameAppendDate.BackColor = System.Drawing.Color.Transparent
        Me.chkJobNameAppendDate.Location = New System.Drawing.Point(354, 237)
        Me.chkJobNameAppendDate.Name = "chkJobNameAppendDate"
        Me.chkJobNameAppendDate.Size = New System.Drawing.Size(352, 18)
        Me.chkJobNameAppendDate.TabIndex = 3
        Me.chkJobNameAppendDate.Text = "I would like to append the date to the name of my backup"
        Me.chkJobNameAppendDate.UseVisualStyleBackColor = False
        '
        'txtJobDestination
        '
        Me.txtJobDestination.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.txtJobDestination.Location = New System.Drawing.Point(354, 198)
        Me.txtJobDestination.MaxLength = 50
        Me.txtJobDestination.Name = "txtJobDestination"
        Me.txtJobDestination.Size = New System.Drawing.Size(489, 22)
        Me.txtJobDestination.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(351, 175)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(152, 18)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Backup Destination"
        '
        'uscWhereBackup
        '
        Me.uscWhereBackup.BackButtonVisible = False
        Me.uscWhereBackup.BackColor = System.Drawing.Color.Transparent
        Me.uscWhereBackup.BubbleImage = My.Resources.Resources.whereto_bubble
        Me.uscWhereBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscWhereBackup.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscWhereBackup.HelpLinkText = "Where should I backup to?"
        Me.uscWhereBackup.HideHelpLink = False
        Me.uscWhereBackup.HideIONGuy = False
        Me.uscWhereBackup.HideNavigationButtons = False
        Me.uscWhereBackup.Location = New System.Drawing.Point(0, 0)
        Me.uscWhereBackup.Name = "uscWhereBackup"
        Me.uscWhereBackup.Size = New System.Drawing.Size(897, 450)
        Me.uscWhereBackup.TabIndex = 7
        '
        'tabJobWhereTransfer
        '
        Me.tabJobWhereTransfer.Controls.Add(Me.cboOffsiteConnectType)
        Me.tabJobWhereTransfer.Controls.Add(Me.tbcWhereStations)
        Me.tabJobWhereTransfer.Controls.Add(Me.Label82)
        Me.tabJobWhereTransfer.Controls.Add(Me.lblJobCurrentSelectedRemoteStation)
        Me.tabJobWhereTransfer.Controls.Add(Me.Label103)
        Me.tabJobWhereTransfer.Controls.Add(Me.upbWhereRefresh)
        Me.tabJobWhereTransfer.Controls.Add(Me.upbWhereTestConnection)
        Me.tabJobWhereTransfer.Controls.Add(Me.uscWhereTransfer)
        Me.tabJobWhereTransfer.Location = New System.Drawing.Point(4, 23)
        Me.tabJobWhereTransfer.Name = "tabJobWhereTransfer"
        Me.tabJobWhereTransfer.Size = New System.Drawing.Size(897, 450)
        Me.tabJobWhereTransfer.TabIndex = 38
        Me.tabJobWhereTransfer.Text = "The ""Where"""
        Me.tabJobWhereTransfer.UseVisualStyleBackColor = True
        '
        'cboOffsiteConnectType
        '
        Me.cboOffsiteConnectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOffsiteConnectType.FormattingEnabled = True
        Me.cboOffsiteConnectType.Location = New System.Drawing.Point(343, 376)
        Me.cboOffsiteConnectType.Name = "cboOffsiteConnectType"
        Me.cboOffsiteConnectType.Size = New System.Drawing.Size(539, 22)
        Me.cboOffsiteConnectType.TabIndex = 7
        '
        'tbcWhereStations
        '
        Me.tbcWhereStations.Controls.Add(Me.tabWhereDataCenters)
        Me.tbcWhereStations.Controls.Add(Me.tabWhereMyStations)
        Me.tbcWhereStations.Location = New System.Drawing.Point(336, 141)
        Me.tbcWhereStations.Name = "tbcWhereStations"
        Me.tbcWhereStations.SelectedIndex = 0
        Me.tbcWhereStations.Size = New System.Drawing.Size(553, 182)
        Me.tbcWhereStations.TabIndex = 0
        '
        'tabWhereDataCenters
        '
        Me.tabWhereDataCenters.Controls.Add(Me.lvwTransfersDataCenters)
        Me.tabWhereDataCenters.Location = New System.Drawing.Point(4, 23)
        Me.tabWhereDataCenters.Name = "tabWhereDataCenters"
        Me.tabWhereDataCenters.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWhereDataCenters.Size = New System.Drawing.Size(545, 155)
        Me.tabWhereDataCenters.TabIndex = 0
        Me.tabWhereDataCenters.Text = "Data Centers"
        Me.tabWhereDataCenters.UseVisualStyleBackColor = True
        '
        'lvwTransfersDataCenters
        '
        Me.lvwTransfersDataCenters.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvwTransfersDataCenters.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTransferDCcompanyName, Me.colTransferDCname, Me.colTransferDCipAddress, Me.colTransferDCport})
        Me.lvwTransfersDataCenters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwTransfersDataCenters.FullRowSelect = True
        Me.lvwTransfersDataCenters.Location = New System.Drawing.Point(3, 3)
        Me.lvwTransfersDataCenters.Name = "lvwTransfersDataCenters"
        Me.lvwTransfersDataCenters.Size = New System.Drawing.Size(539, 149)
        Me.lvwTransfersDataCenters.TabIndex = 0
        Me.lvwTransfersDataCenters.UseCompatibleStateImageBehavior = False
        Me.lvwTransfersDataCenters.View = System.Windows.Forms.View.Details
        '
        'colTransferDCcompanyName
        '
        Me.colTransferDCcompanyName.Text = "Company Name"
        Me.colTransferDCcompanyName.Width = 122
        '
        'colTransferDCname
        '
        Me.colTransferDCname.Text = "Name"
        Me.colTransferDCname.Width = 126
        '
        'colTransferDCipAddress
        '
        Me.colTransferDCipAddress.Text = "IP Address"
        Me.colTransferDCipAddress.Width = 180
        '
        'colTransferDCport
        '
        Me.colTransferDCport.Text = "Port"
        Me.colTransferDCport.Width = 98
        '
        'tabWhereMyStations
        '
        Me.tabWhereMyStations.Controls.Add(Me.lvwTransferMyStations)
        Me.tabWhereMyStations.Location = New System.Drawing.Point(4, 23)
        Me.tabWhereMyStations.Name = "tabWhereMyStations"
        Me.tabWhereMyStations.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWhereMyStations.Size = New System.Drawing.Size(545, 155)
        Me.tabWhereMyStations.TabIndex = 1
        Me.tabWhereMyStations.Text = "My Stations"
        Me.tabWhereMyStations.UseVisualStyleBackColor = True
        '
        'lvwTransferMyStations
        '
        Me.lvwTransferMyStations.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvwTransferMyStations.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTransferMyStationsName, Me.colTransferMyStationsExternalIP, Me.colTransferMyStationsPort, Me.colTransferMyStationsLocalIP, Me.colTransferMyStationsLicenseType, Me.colTransferMyStationsMonitored, Me.colTransferMyStationsReceiveEnabled, Me.colTransferMyStationsFreeSpace, Me.colTransferMyStationsAlternateIP})
        Me.lvwTransferMyStations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwTransferMyStations.FullRowSelect = True
        Me.lvwTransferMyStations.Location = New System.Drawing.Point(3, 3)
        Me.lvwTransferMyStations.Name = "lvwTransferMyStations"
        Me.lvwTransferMyStations.Size = New System.Drawing.Size(539, 149)
        Me.lvwTransferMyStations.TabIndex = 3
        Me.lvwTransferMyStations.UseCompatibleStateImageBehavior = False
        Me.lvwTransferMyStations.View = System.Windows.Forms.View.Details
        '
        'colTransferMyStationsName
        '
        Me.colTransferMyStationsName.Text = "Name"
        '
        'colTransferMyStationsExternalIP
        '
        Me.colTransferMyStationsExternalIP.Text = "External IP"
        Me.colTransferMyStationsExternalIP.Width = 74
        '
        'colTransferMyStationsPort
        '
        Me.colTransferMyStationsPort.Text = "Port"
        '
        'colTransferMyStationsLocalIP
        '
        Me.colTransferMyStationsLocalIP.Text = "Local IP"
        Me.colTransferMyStationsLocalIP.Width = 39
        '
        'colTransferMyStationsLicenseType
        '
        Me.colTransferMyStationsLicenseType.Text = "License Type"
        Me.colTransferMyStationsLicenseType.Width = 93
        '
        'colTransferMyStationsMonitored
        '
        Me.colTransferMyStationsMonitored.Text = "Monitored"
        '
        'colTransferMyStationsReceiveEnabled
        '
        Me.colTransferMyStationsReceiveEnabled.Text = "Receive Enabled"
        Me.colTransferMyStationsReceiveEnabled.Width = 89
        '
        'colTransferMyStationsFreeSpace
        '
        Me.colTransferMyStationsFreeSpace.Text = "Free Space"
        '
        'colTransferMyStationsAlternateIP
        '
        Me.colTransferMyStationsAlternateIP.Text = "Alternate IP"
        Me.colTransferMyStationsAlternateIP.Width = 115
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.BackColor = System.Drawing.Color.Transparent
        Me.Label82.Location = New System.Drawing.Point(337, 327)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(194, 14)
        Me.Label82.TabIndex = 5
        Me.Label82.Text = "*Double-click station for more info"
        '
        'lblJobCurrentSelectedRemoteStation
        '
        Me.lblJobCurrentSelectedRemoteStation.AutoSize = True
        Me.lblJobCurrentSelectedRemoteStation.BackColor = System.Drawing.Color.Transparent
        Me.lblJobCurrentSelectedRemoteStation.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobCurrentSelectedRemoteStation.Location = New System.Drawing.Point(524, 353)
        Me.lblJobCurrentSelectedRemoteStation.Name = "lblJobCurrentSelectedRemoteStation"
        Me.lblJobCurrentSelectedRemoteStation.Size = New System.Drawing.Size(124, 16)
        Me.lblJobCurrentSelectedRemoteStation.TabIndex = 2
        Me.lblJobCurrentSelectedRemoteStation.Text = "<No Name Given>"
        '
        'Label103
        '
        Me.Label103.AutoSize = True
        Me.Label103.BackColor = System.Drawing.Color.Transparent
        Me.Label103.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label103.Location = New System.Drawing.Point(340, 353)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(155, 16)
        Me.Label103.TabIndex = 1
        Me.Label103.Text = "Current Off-Site Location:"
        '
        'upbWhereRefresh
        '
        Me.upbWhereRefresh.AutoSizeToImage = True
        Me.upbWhereRefresh.BackColor = System.Drawing.Color.Transparent
        Me.upbWhereRefresh.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWhereRefresh.FlatAppearance.BorderSize = 0
        Me.upbWhereRefresh.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWhereRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWhereRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWhereRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWhereRefresh.Image = My.Resources.Resources.btn_refresh_long
        Me.upbWhereRefresh.Location = New System.Drawing.Point(756, 322)
        Me.upbWhereRefresh.MouseDownImage = My.Resources.Resources.btn_refresh_long_md
        Me.upbWhereRefresh.MouseHoverImage = My.Resources.Resources.btn_refresh_long_mo
        Me.upbWhereRefresh.Name = "upbWhereRefresh"
        Me.upbWhereRefresh.NormalImage = My.Resources.Resources.btn_refresh_long
        Me.upbWhereRefresh.Size = New System.Drawing.Size(129, 25)
        Me.upbWhereRefresh.TabIndex = 4
        Me.upbWhereRefresh.UseVisualStyleBackColor = True
        '
        'upbWhereTestConnection
        '
        Me.upbWhereTestConnection.AutoSizeToImage = True
        Me.upbWhereTestConnection.BackColor = System.Drawing.Color.Transparent
        Me.upbWhereTestConnection.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWhereTestConnection.FlatAppearance.BorderSize = 0
        Me.upbWhereTestConnection.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWhereTestConnection.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWhereTestConnection.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWhereTestConnection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWhereTestConnection.Image = My.Resources.Resources.button_testcon
        Me.upbWhereTestConnection.Location = New System.Drawing.Point(621, 322)
        Me.upbWhereTestConnection.MouseDownImage = My.Resources.Resources.button_testcon_md
        Me.upbWhereTestConnection.MouseHoverImage = My.Resources.Resources.button_testcon_mo
        Me.upbWhereTestConnection.Name = "upbWhereTestConnection"
        Me.upbWhereTestConnection.NormalImage = My.Resources.Resources.button_testcon
        Me.upbWhereTestConnection.Size = New System.Drawing.Size(129, 25)
        Me.upbWhereTestConnection.TabIndex = 3
        Me.upbWhereTestConnection.UseVisualStyleBackColor = True
        '
        'uscWhereTransfer
        '
        Me.uscWhereTransfer.BackButtonVisible = False
        Me.uscWhereTransfer.BackColor = System.Drawing.Color.Transparent
        Me.uscWhereTransfer.BubbleImage = My.Resources.Resources.whereto_bubble
        Me.uscWhereTransfer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscWhereTransfer.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscWhereTransfer.HelpLinkText = "Where should I backup to?"
        Me.uscWhereTransfer.HideHelpLink = False
        Me.uscWhereTransfer.HideIONGuy = False
        Me.uscWhereTransfer.HideNavigationButtons = False
        Me.uscWhereTransfer.Location = New System.Drawing.Point(0, 0)
        Me.uscWhereTransfer.Name = "uscWhereTransfer"
        Me.uscWhereTransfer.Size = New System.Drawing.Size(897, 450)
        Me.uscWhereTransfer.TabIndex = 6
        '
        'tabJobOutput
        '
        Me.tabJobOutput.Controls.Add(Me.chkOutputShowPassword)
        Me.tabJobOutput.Controls.Add(Me.txtOutputPassword)
        Me.tabJobOutput.Controls.Add(Me.lblOutputPassword)
        Me.tabJobOutput.Controls.Add(Me.cboOutputEncryption)
        Me.tabJobOutput.Controls.Add(Me.lblOutputEncryption)
        Me.tabJobOutput.Controls.Add(Me.cboOutputCompression)
        Me.tabJobOutput.Controls.Add(Me.lblOutputCompression)
        Me.tabJobOutput.Controls.Add(Me.cboOutputType)
        Me.tabJobOutput.Controls.Add(Me.Label31)
        Me.tabJobOutput.Controls.Add(Me.uscOutput)
        Me.tabJobOutput.Location = New System.Drawing.Point(4, 23)
        Me.tabJobOutput.Name = "tabJobOutput"
        Me.tabJobOutput.Size = New System.Drawing.Size(897, 450)
        Me.tabJobOutput.TabIndex = 42
        Me.tabJobOutput.Text = "Compression?"
        Me.tabJobOutput.UseVisualStyleBackColor = True
        '
        'chkOutputShowPassword
        '
        Me.chkOutputShowPassword.AutoSize = True
        Me.chkOutputShowPassword.BackColor = System.Drawing.Color.Transparent
        Me.chkOutputShowPassword.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkOutputShowPassword.Location = New System.Drawing.Point(484, 384)
        Me.chkOutputShowPassword.Name = "chkOutputShowPassword"
        Me.chkOutputShowPassword.Size = New System.Drawing.Size(112, 18)
        Me.chkOutputShowPassword.TabIndex = 8
        Me.chkOutputShowPassword.Text = "Show Password"
        Me.chkOutputShowPassword.UseVisualStyleBackColor = False
        Me.chkOutputShowPassword.Visible = False
        '
        'txtOutputPassword
        '
        Me.txtOutputPassword.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputPassword.Location = New System.Drawing.Point(484, 352)
        Me.txtOutputPassword.MaxLength = 50
        Me.txtOutputPassword.Name = "txtOutputPassword"
        Me.txtOutputPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txtOutputPassword.Size = New System.Drawing.Size(318, 26)
        Me.txtOutputPassword.TabIndex = 7
        Me.txtOutputPassword.Visible = False
        '
        'lblOutputPassword
        '
        Me.lblOutputPassword.AutoSize = True
        Me.lblOutputPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblOutputPassword.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputPassword.Location = New System.Drawing.Point(484, 326)
        Me.lblOutputPassword.Name = "lblOutputPassword"
        Me.lblOutputPassword.Size = New System.Drawing.Size(81, 18)
        Me.lblOutputPassword.TabIndex = 6
        Me.lblOutputPassword.Text = "Password"
        Me.lblOutputPassword.Visible = False
        '
        'cboOutputEncryption
        '
        Me.cboOutputEncryption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputEncryption.FormattingEnabled = True
        Me.cboOutputEncryption.Location = New System.Drawing.Point(484, 288)
        Me.cboOutputEncryption.Name = "cboOutputEncryption"
        Me.cboOutputEncryption.Size = New System.Drawing.Size(318, 22)
        Me.cboOutputEncryption.TabIndex = 5
        Me.cboOutputEncryption.Visible = False
        '
        'lblOutputEncryption
        '
        Me.lblOutputEncryption.AutoSize = True
        Me.lblOutputEncryption.BackColor = System.Drawing.Color.Transparent
        Me.lblOutputEncryption.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputEncryption.Location = New System.Drawing.Point(484, 262)
        Me.lblOutputEncryption.Name = "lblOutputEncryption"
        Me.lblOutputEncryption.Size = New System.Drawing.Size(88, 18)
        Me.lblOutputEncryption.TabIndex = 4
        Me.lblOutputEncryption.Text = "Encryption"
        Me.lblOutputEncryption.Visible = False
        '
        'cboOutputCompression
        '
        Me.cboOutputCompression.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputCompression.FormattingEnabled = True
        Me.cboOutputCompression.Location = New System.Drawing.Point(484, 227)
        Me.cboOutputCompression.Name = "cboOutputCompression"
        Me.cboOutputCompression.Size = New System.Drawing.Size(318, 22)
        Me.cboOutputCompression.TabIndex = 3
        Me.cboOutputCompression.Visible = False
        '
        'lblOutputCompression
        '
        Me.lblOutputCompression.AutoSize = True
        Me.lblOutputCompression.BackColor = System.Drawing.Color.Transparent
        Me.lblOutputCompression.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputCompression.Location = New System.Drawing.Point(484, 201)
        Me.lblOutputCompression.Name = "lblOutputCompression"
        Me.lblOutputCompression.Size = New System.Drawing.Size(104, 18)
        Me.lblOutputCompression.TabIndex = 2
        Me.lblOutputCompression.Text = "Compression"
        Me.lblOutputCompression.Visible = False
        '
        'cboOutputType
        '
        Me.cboOutputType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOutputType.FormattingEnabled = True
        Me.cboOutputType.Location = New System.Drawing.Point(484, 169)
        Me.cboOutputType.Name = "cboOutputType"
        Me.cboOutputType.Size = New System.Drawing.Size(318, 22)
        Me.cboOutputType.TabIndex = 1
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.Location = New System.Drawing.Point(484, 143)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(117, 18)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Output files as"
        '
        'uscOutput
        '
        Me.uscOutput.BackButtonVisible = False
        Me.uscOutput.BackColor = System.Drawing.Color.Transparent
        Me.uscOutput.BubbleImage = My.Resources.Resources.simple_bub_store
        Me.uscOutput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscOutput.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscOutput.HelpLinkText = "Help me"
        Me.uscOutput.HideHelpLink = False
        Me.uscOutput.HideIONGuy = False
        Me.uscOutput.HideNavigationButtons = False
        Me.uscOutput.Location = New System.Drawing.Point(0, 0)
        Me.uscOutput.Name = "uscOutput"
        Me.uscOutput.Size = New System.Drawing.Size(897, 450)
        Me.uscOutput.TabIndex = 9
        '
        'tabJobSchedule
        '
        Me.tabJobSchedule.Controls.Add(Me.optScheduleAfterBackup)
        Me.tabJobSchedule.Controls.Add(Me.txtScheduleNextRun)
        Me.tabJobSchedule.Controls.Add(Me.Label19)
        Me.tabJobSchedule.Controls.Add(Me.optScheduleDaily)
        Me.tabJobSchedule.Controls.Add(Me.chkMonday)
        Me.tabJobSchedule.Controls.Add(Me.chkTuesday)
        Me.tabJobSchedule.Controls.Add(Me.chkWednesday)
        Me.tabJobSchedule.Controls.Add(Me.chkSaturday)
        Me.tabJobSchedule.Controls.Add(Me.chkFriday)
        Me.tabJobSchedule.Controls.Add(Me.chkThursday)
        Me.tabJobSchedule.Controls.Add(Me.chkSunday)
        Me.tabJobSchedule.Controls.Add(Me.lblScheduleHourly)
        Me.tabJobSchedule.Controls.Add(Me.nudScheduleHours)
        Me.tabJobSchedule.Controls.Add(Me.optScheduleNone)
        Me.tabJobSchedule.Controls.Add(Me.dtpScheduleTime)
        Me.tabJobSchedule.Controls.Add(Me.lblScheduleTime)
        Me.tabJobSchedule.Controls.Add(Me.cboScheduleMonthDay)
        Me.tabJobSchedule.Controls.Add(Me.cboScheduleWeekDay)
        Me.tabJobSchedule.Controls.Add(Me.optScheduleMonthly)
        Me.tabJobSchedule.Controls.Add(Me.optScheduleWeekly)
        Me.tabJobSchedule.Controls.Add(Me.optScheduleEveryWeekday)
        Me.tabJobSchedule.Controls.Add(Me.optScheduleHourly)
        Me.tabJobSchedule.Controls.Add(Me.optScheduleEveryDay)
        Me.tabJobSchedule.Controls.Add(Me.uscSchedule)
        Me.tabJobSchedule.Location = New System.Drawing.Point(4, 23)
        Me.tabJobSchedule.Name = "tabJobSchedule"
        Me.tabJobSchedule.Size = New System.Drawing.Size(897, 450)
        Me.tabJobSchedule.TabIndex = 27
        Me.tabJobSchedule.Text = "The ""When"""
        Me.tabJobSchedule.UseVisualStyleBackColor = True
        '
        'optScheduleAfterBackup
        '
        Me.optScheduleAfterBackup.AutoSize = True
        Me.optScheduleAfterBackup.BackColor = System.Drawing.Color.Transparent
        Me.optScheduleAfterBackup.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScheduleAfterBackup.Location = New System.Drawing.Point(524, 314)
        Me.optScheduleAfterBackup.Name = "optScheduleAfterBackup"
        Me.optScheduleAfterBackup.Size = New System.Drawing.Size(170, 20)
        Me.optScheduleAfterBackup.TabIndex = 11
        Me.optScheduleAfterBackup.Text = "After the local backup"
        Me.optScheduleAfterBackup.UseVisualStyleBackColor = False
        '
        'txtScheduleNextRun
        '
        Me.txtScheduleNextRun.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtScheduleNextRun.Location = New System.Drawing.Point(494, 372)
        Me.txtScheduleNextRun.MaxLength = 50
        Me.txtScheduleNextRun.Name = "txtScheduleNextRun"
        Me.txtScheduleNextRun.ReadOnly = True
        Me.txtScheduleNextRun.Size = New System.Drawing.Size(370, 26)
        Me.txtScheduleNextRun.TabIndex = 15
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(382, 375)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(82, 18)
        Me.Label19.TabIndex = 14
        Me.Label19.Text = "Next Run:"
        '
        'optScheduleDaily
        '
        Me.optScheduleDaily.AutoSize = True
        Me.optScheduleDaily.BackColor = System.Drawing.Color.Transparent
        Me.optScheduleDaily.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScheduleDaily.Location = New System.Drawing.Point(524, 169)
        Me.optScheduleDaily.Name = "optScheduleDaily"
        Me.optScheduleDaily.Size = New System.Drawing.Size(57, 20)
        Me.optScheduleDaily.TabIndex = 4
        Me.optScheduleDaily.Text = m_strEMAIL_NOTIFICATION_TYPE_DAILY
        Me.optScheduleDaily.UseVisualStyleBackColor = False
        '
        'chkMonday
        '
        Me.chkMonday.AutoSize = True
        Me.chkMonday.BackColor = System.Drawing.Color.Transparent
        Me.chkMonday.Checked = True
        Me.chkMonday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMonday.Enabled = False
        Me.chkMonday.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkMonday.Location = New System.Drawing.Point(398, 137)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Size = New System.Drawing.Size(68, 18)
        Me.chkMonday.TabIndex = 16
        Me.chkMonday.Text = "Monday"
        Me.chkMonday.UseVisualStyleBackColor = False
        Me.chkMonday.Visible = False
        '
        'chkTuesday
        '
        Me.chkTuesday.AutoSize = True
        Me.chkTuesday.BackColor = System.Drawing.Color.Transparent
        Me.chkTuesday.Checked = True
        Me.chkTuesday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTuesday.Enabled = False
        Me.chkTuesday.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkTuesday.Location = New System.Drawing.Point(398, 161)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Size = New System.Drawing.Size(72, 18)
        Me.chkTuesday.TabIndex = 17
        Me.chkTuesday.Text = "Tuesday"
        Me.chkTuesday.UseVisualStyleBackColor = False
        Me.chkTuesday.Visible = False
        '
        'chkWednesday
        '
        Me.chkWednesday.AutoSize = True
        Me.chkWednesday.BackColor = System.Drawing.Color.Transparent
        Me.chkWednesday.Checked = True
        Me.chkWednesday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWednesday.Enabled = False
        Me.chkWednesday.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkWednesday.Location = New System.Drawing.Point(398, 185)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Size = New System.Drawing.Size(90, 18)
        Me.chkWednesday.TabIndex = 18
        Me.chkWednesday.Text = "Wednesday"
        Me.chkWednesday.UseVisualStyleBackColor = False
        Me.chkWednesday.Visible = False
        '
        'chkSaturday
        '
        Me.chkSaturday.AutoSize = True
        Me.chkSaturday.BackColor = System.Drawing.Color.Transparent
        Me.chkSaturday.Checked = True
        Me.chkSaturday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaturday.Enabled = False
        Me.chkSaturday.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkSaturday.Location = New System.Drawing.Point(398, 257)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Size = New System.Drawing.Size(74, 18)
        Me.chkSaturday.TabIndex = 21
        Me.chkSaturday.Text = "Saturday"
        Me.chkSaturday.UseVisualStyleBackColor = False
        Me.chkSaturday.Visible = False
        '
        'chkFriday
        '
        Me.chkFriday.AutoSize = True
        Me.chkFriday.BackColor = System.Drawing.Color.Transparent
        Me.chkFriday.Checked = True
        Me.chkFriday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFriday.Enabled = False
        Me.chkFriday.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkFriday.Location = New System.Drawing.Point(398, 233)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Size = New System.Drawing.Size(57, 18)
        Me.chkFriday.TabIndex = 20
        Me.chkFriday.Text = "Friday"
        Me.chkFriday.UseVisualStyleBackColor = False
        Me.chkFriday.Visible = False
        '
        'chkThursday
        '
        Me.chkThursday.AutoSize = True
        Me.chkThursday.BackColor = System.Drawing.Color.Transparent
        Me.chkThursday.Checked = True
        Me.chkThursday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkThursday.Enabled = False
        Me.chkThursday.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkThursday.Location = New System.Drawing.Point(398, 209)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Size = New System.Drawing.Size(76, 18)
        Me.chkThursday.TabIndex = 19
        Me.chkThursday.Text = "Thursday"
        Me.chkThursday.UseVisualStyleBackColor = False
        Me.chkThursday.Visible = False
        '
        'chkSunday
        '
        Me.chkSunday.AutoSize = True
        Me.chkSunday.BackColor = System.Drawing.Color.Transparent
        Me.chkSunday.Checked = True
        Me.chkSunday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSunday.Enabled = False
        Me.chkSunday.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.chkSunday.Location = New System.Drawing.Point(398, 113)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Size = New System.Drawing.Size(66, 18)
        Me.chkSunday.TabIndex = 15
        Me.chkSunday.Text = "Sunday"
        Me.chkSunday.UseVisualStyleBackColor = False
        Me.chkSunday.Visible = False
        '
        'lblScheduleHourly
        '
        Me.lblScheduleHourly.AutoSize = True
        Me.lblScheduleHourly.BackColor = System.Drawing.Color.Transparent
        Me.lblScheduleHourly.Location = New System.Drawing.Point(720, 147)
        Me.lblScheduleHourly.Name = "lblScheduleHourly"
        Me.lblScheduleHourly.Size = New System.Drawing.Size(37, 14)
        Me.lblScheduleHourly.TabIndex = 3
        Me.lblScheduleHourly.Text = "hours"
        Me.lblScheduleHourly.Visible = False
        '
        'nudScheduleHours
        '
        Me.nudScheduleHours.DecimalPlaces = 1
        Me.nudScheduleHours.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudScheduleHours.Location = New System.Drawing.Point(669, 142)
        Me.nudScheduleHours.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudScheduleHours.Name = "nudScheduleHours"
        Me.nudScheduleHours.Size = New System.Drawing.Size(45, 22)
        Me.nudScheduleHours.TabIndex = 2
        Me.nudScheduleHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudScheduleHours.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudScheduleHours.Visible = False
        '
        'optScheduleNone
        '
        Me.optScheduleNone.AutoSize = True
        Me.optScheduleNone.BackColor = System.Drawing.Color.Transparent
        Me.optScheduleNone.Checked = True
        Me.optScheduleNone.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScheduleNone.Location = New System.Drawing.Point(524, 111)
        Me.optScheduleNone.Name = "optScheduleNone"
        Me.optScheduleNone.Size = New System.Drawing.Size(211, 20)
        Me.optScheduleNone.TabIndex = 0
        Me.optScheduleNone.TabStop = True
        Me.optScheduleNone.Text = "When I say so (no schedule)"
        Me.optScheduleNone.UseVisualStyleBackColor = False
        '
        'dtpScheduleTime
        '
        Me.dtpScheduleTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpScheduleTime.Location = New System.Drawing.Point(689, 340)
        Me.dtpScheduleTime.Name = "dtpScheduleTime"
        Me.dtpScheduleTime.ShowUpDown = True
        Me.dtpScheduleTime.Size = New System.Drawing.Size(114, 22)
        Me.dtpScheduleTime.TabIndex = 13
        Me.dtpScheduleTime.Visible = False
        '
        'lblScheduleTime
        '
        Me.lblScheduleTime.AutoSize = True
        Me.lblScheduleTime.BackColor = System.Drawing.Color.Transparent
        Me.lblScheduleTime.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScheduleTime.Location = New System.Drawing.Point(520, 340)
        Me.lblScheduleTime.Name = "lblScheduleTime"
        Me.lblScheduleTime.Size = New System.Drawing.Size(108, 18)
        Me.lblScheduleTime.TabIndex = 12
        Me.lblScheduleTime.Text = "Time to start:"
        Me.lblScheduleTime.Visible = False
        '
        'cboScheduleMonthDay
        '
        Me.cboScheduleMonthDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScheduleMonthDay.DropDownWidth = 170
        Me.cboScheduleMonthDay.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboScheduleMonthDay.FormattingEnabled = True
        Me.cboScheduleMonthDay.Location = New System.Drawing.Point(689, 281)
        Me.cboScheduleMonthDay.Name = "cboScheduleMonthDay"
        Me.cboScheduleMonthDay.Size = New System.Drawing.Size(80, 24)
        Me.cboScheduleMonthDay.TabIndex = 10
        Me.cboScheduleMonthDay.Visible = False
        '
        'cboScheduleWeekDay
        '
        Me.cboScheduleWeekDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScheduleWeekDay.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboScheduleWeekDay.FormattingEnabled = True
        Me.cboScheduleWeekDay.Items.AddRange(New Object() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cboScheduleWeekDay.Location = New System.Drawing.Point(689, 252)
        Me.cboScheduleWeekDay.Name = "cboScheduleWeekDay"
        Me.cboScheduleWeekDay.Size = New System.Drawing.Size(149, 24)
        Me.cboScheduleWeekDay.TabIndex = 8
        Me.cboScheduleWeekDay.Visible = False
        '
        'optScheduleMonthly
        '
        Me.optScheduleMonthly.AutoSize = True
        Me.optScheduleMonthly.BackColor = System.Drawing.Color.Transparent
        Me.optScheduleMonthly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScheduleMonthly.Location = New System.Drawing.Point(524, 285)
        Me.optScheduleMonthly.Name = "optScheduleMonthly"
        Me.optScheduleMonthly.Size = New System.Drawing.Size(115, 20)
        Me.optScheduleMonthly.TabIndex = 9
        Me.optScheduleMonthly.Text = "Once a month"
        Me.optScheduleMonthly.UseVisualStyleBackColor = False
        '
        'optScheduleWeekly
        '
        Me.optScheduleWeekly.AutoSize = True
        Me.optScheduleWeekly.BackColor = System.Drawing.Color.Transparent
        Me.optScheduleWeekly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScheduleWeekly.Location = New System.Drawing.Point(524, 256)
        Me.optScheduleWeekly.Name = "optScheduleWeekly"
        Me.optScheduleWeekly.Size = New System.Drawing.Size(108, 20)
        Me.optScheduleWeekly.TabIndex = 7
        Me.optScheduleWeekly.Text = "Once a week"
        Me.optScheduleWeekly.UseVisualStyleBackColor = False
        '
        'optScheduleEveryWeekday
        '
        Me.optScheduleEveryWeekday.AutoSize = True
        Me.optScheduleEveryWeekday.BackColor = System.Drawing.Color.Transparent
        Me.optScheduleEveryWeekday.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScheduleEveryWeekday.Location = New System.Drawing.Point(524, 227)
        Me.optScheduleEveryWeekday.Name = "optScheduleEveryWeekday"
        Me.optScheduleEveryWeekday.Size = New System.Drawing.Size(224, 20)
        Me.optScheduleEveryWeekday.TabIndex = 6
        Me.optScheduleEveryWeekday.Text = "Every weekday, not weekends"
        Me.optScheduleEveryWeekday.UseVisualStyleBackColor = False
        '
        'optScheduleHourly
        '
        Me.optScheduleHourly.AutoSize = True
        Me.optScheduleHourly.BackColor = System.Drawing.Color.Transparent
        Me.optScheduleHourly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScheduleHourly.Location = New System.Drawing.Point(524, 140)
        Me.optScheduleHourly.Name = "optScheduleHourly"
        Me.optScheduleHourly.Size = New System.Drawing.Size(68, 20)
        Me.optScheduleHourly.TabIndex = 1
        Me.optScheduleHourly.Text = "Hourly"
        Me.optScheduleHourly.UseVisualStyleBackColor = False
        '
        'optScheduleEveryDay
        '
        Me.optScheduleEveryDay.AutoSize = True
        Me.optScheduleEveryDay.BackColor = System.Drawing.Color.Transparent
        Me.optScheduleEveryDay.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScheduleEveryDay.Location = New System.Drawing.Point(524, 198)
        Me.optScheduleEveryDay.Name = "optScheduleEveryDay"
        Me.optScheduleEveryDay.Size = New System.Drawing.Size(91, 20)
        Me.optScheduleEveryDay.TabIndex = 5
        Me.optScheduleEveryDay.Text = "Every day"
        Me.optScheduleEveryDay.UseVisualStyleBackColor = False
        '
        'uscSchedule
        '
        Me.uscSchedule.BackButtonVisible = False
        Me.uscSchedule.BackColor = System.Drawing.Color.Transparent
        Me.uscSchedule.BubbleImage = My.Resources.Resources.howoften_bubble
        Me.uscSchedule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscSchedule.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscSchedule.HelpLinkText = "How often should I backup?"
        Me.uscSchedule.HideHelpLink = False
        Me.uscSchedule.HideIONGuy = False
        Me.uscSchedule.HideNavigationButtons = False
        Me.uscSchedule.Location = New System.Drawing.Point(0, 0)
        Me.uscSchedule.Name = "uscSchedule"
        Me.uscSchedule.Size = New System.Drawing.Size(897, 450)
        Me.uscSchedule.TabIndex = 22
        '
        'tabJobPurge
        '
        Me.tabJobPurge.Controls.Add(Me.Label41)
        Me.tabJobPurge.Controls.Add(Me.nudSimplePurgeCount)
        Me.tabJobPurge.Controls.Add(Me.nudSimplePurgeDays)
        Me.tabJobPurge.Controls.Add(Me.lblSimplePurgeDays)
        Me.tabJobPurge.Controls.Add(Me.optSimplePurgeCount)
        Me.tabJobPurge.Controls.Add(Me.optSimplePurgeDays)
        Me.tabJobPurge.Controls.Add(Me.optSimplePurgeDont)
        Me.tabJobPurge.Controls.Add(Me.uscPurge)
        Me.tabJobPurge.Location = New System.Drawing.Point(4, 23)
        Me.tabJobPurge.Name = "tabJobPurge"
        Me.tabJobPurge.Size = New System.Drawing.Size(897, 450)
        Me.tabJobPurge.TabIndex = 32
        Me.tabJobPurge.Text = "The ""How Long"""
        Me.tabJobPurge.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.BackColor = System.Drawing.Color.Transparent
        Me.Label41.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.Label41.Location = New System.Drawing.Point(614, 238)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(61, 16)
        Me.Label41.TabIndex = 6
        Me.Label41.Text = "backups"
        '
        'nudSimplePurgeCount
        '
        Me.nudSimplePurgeCount.Enabled = False
        Me.nudSimplePurgeCount.Location = New System.Drawing.Point(553, 236)
        Me.nudSimplePurgeCount.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudSimplePurgeCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSimplePurgeCount.Name = "nudSimplePurgeCount"
        Me.nudSimplePurgeCount.Size = New System.Drawing.Size(55, 22)
        Me.nudSimplePurgeCount.TabIndex = 5
        Me.nudSimplePurgeCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSimplePurgeCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudSimplePurgeDays
        '
        Me.nudSimplePurgeDays.Enabled = False
        Me.nudSimplePurgeDays.Location = New System.Drawing.Point(584, 204)
        Me.nudSimplePurgeDays.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudSimplePurgeDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSimplePurgeDays.Name = "nudSimplePurgeDays"
        Me.nudSimplePurgeDays.Size = New System.Drawing.Size(55, 22)
        Me.nudSimplePurgeDays.TabIndex = 2
        Me.nudSimplePurgeDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSimplePurgeDays.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblSimplePurgeDays
        '
        Me.lblSimplePurgeDays.AutoSize = True
        Me.lblSimplePurgeDays.BackColor = System.Drawing.Color.Transparent
        Me.lblSimplePurgeDays.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
    End Sub
End Class
