Partial Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizardGUI))
        '
        'lnkSettingsGeneralHelp
        '
        Me.lnkSettingsGeneralHelp.AutoSize = True
        Me.lnkSettingsGeneralHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkSettingsGeneralHelp.Location = New System.Drawing.Point(329, 311)
        Me.lnkSettingsGeneralHelp.Name = "lnkSettingsGeneralHelp"
        Me.lnkSettingsGeneralHelp.Size = New System.Drawing.Size(103, 14)
        Me.lnkSettingsGeneralHelp.TabIndex = 3
        Me.lnkSettingsGeneralHelp.TabStop = True
        Me.lnkSettingsGeneralHelp.Text = "Help me with this"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.chkSettingsShowIconInSystemTray)
        Me.GroupBox18.Controls.Add(Me.Label62)
        Me.GroupBox18.Controls.Add(Me.chkSettingsMessageIONMinimized)
        Me.GroupBox18.Controls.Add(Me.Label66)
        Me.GroupBox18.Controls.Add(Me.cboSettingsMinimizeButtonAction)
        Me.GroupBox18.Controls.Add(Me.Label64)
        Me.GroupBox18.Location = New System.Drawing.Point(37, 124)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(741, 98)
        Me.GroupBox18.TabIndex = 1
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Configuration"
        '
        'chkSettingsShowIconInSystemTray
        '
        Me.chkSettingsShowIconInSystemTray.AutoSize = True
        Me.chkSettingsShowIconInSystemTray.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSettingsShowIconInSystemTray.Location = New System.Drawing.Point(295, 70)
        Me.chkSettingsShowIconInSystemTray.Name = "chkSettingsShowIconInSystemTray"
        Me.chkSettingsShowIconInSystemTray.Size = New System.Drawing.Size(15, 14)
        Me.chkSettingsShowIconInSystemTray.TabIndex = 5
        Me.chkSettingsShowIconInSystemTray.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(25, 69)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(173, 14)
        Me.Label62.TabIndex = 4
        Me.Label62.Text = "Show ION icon in system tray:"
        '
        'chkSettingsMessageIONMinimized
        '
        Me.chkSettingsMessageIONMinimized.AutoSize = True
        Me.chkSettingsMessageIONMinimized.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSettingsMessageIONMinimized.Location = New System.Drawing.Point(295, 49)
        Me.chkSettingsMessageIONMinimized.Name = "chkSettingsMessageIONMinimized"
        Me.chkSettingsMessageIONMinimized.Size = New System.Drawing.Size(15, 14)
        Me.chkSettingsMessageIONMinimized.TabIndex = 3
        Me.chkSettingsMessageIONMinimized.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(25, 47)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(220, 14)
        Me.Label66.TabIndex = 2
        Me.Label66.Text = "Show message when ION is minimized:"
        '
        'cboSettingsMinimizeButtonAction
        '
        Me.cboSettingsMinimizeButtonAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSettingsMinimizeButtonAction.FormattingEnabled = True
        Me.cboSettingsMinimizeButtonAction.Items.AddRange(New Object() {"Minimize to system tray", "Minimize to task bar"})
        Me.cboSettingsMinimizeButtonAction.Location = New System.Drawing.Point(295, 21)
        Me.cboSettingsMinimizeButtonAction.Name = "cboSettingsMinimizeButtonAction"
        Me.cboSettingsMinimizeButtonAction.Size = New System.Drawing.Size(261, 22)
        Me.cboSettingsMinimizeButtonAction.TabIndex = 1
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(25, 24)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(202, 14)
        Me.Label64.TabIndex = 0
        Me.Label64.Text = "When I click the ""minimize"" button:"
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.lblSettingsStartupOptionsStartupType)
        Me.GroupBox17.Controls.Add(Me.txtSettingsStartupOptionsStartupType)
        Me.GroupBox17.Controls.Add(Me.lblSettingsStartupOptionsServiceAccont)
        Me.GroupBox17.Controls.Add(Me.txtSettingsStartupOptionsServiceAccount)
        Me.GroupBox17.Controls.Add(Me.optSettingStartOptionsManual)
        Me.GroupBox17.Controls.Add(Me.lnkSettingsStartupOptionChangeService)
        Me.GroupBox17.Controls.Add(Me.optSettingStartOptionsAfterLogin)
        Me.GroupBox17.Controls.Add(Me.optSettingStartOptionsRunAsService)
        Me.GroupBox17.Location = New System.Drawing.Point(37, 17)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(741, 101)
        Me.GroupBox17.TabIndex = 0
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Startup Options"
        '
        'lblSettingsStartupOptionsStartupType
        '
        Me.lblSettingsStartupOptionsStartupType.AutoSize = True
        Me.lblSettingsStartupOptionsStartupType.Location = New System.Drawing.Point(408, 53)
        Me.lblSettingsStartupOptionsStartupType.Name = "lblSettingsStartupOptionsStartupType"
        Me.lblSettingsStartupOptionsStartupType.Size = New System.Drawing.Size(80, 14)
        Me.lblSettingsStartupOptionsStartupType.TabIndex = 5
        Me.lblSettingsStartupOptionsStartupType.Text = "Startup Type"
        Me.lblSettingsStartupOptionsStartupType.Visible = False
        '
        'txtSettingsStartupOptionsStartupType
        '
        Me.txtSettingsStartupOptionsStartupType.Location = New System.Drawing.Point(521, 49)
        Me.txtSettingsStartupOptionsStartupType.Name = "txtSettingsStartupOptionsStartupType"
        Me.txtSettingsStartupOptionsStartupType.ReadOnly = True
        Me.txtSettingsStartupOptionsStartupType.Size = New System.Drawing.Size(214, 22)
        Me.txtSettingsStartupOptionsStartupType.TabIndex = 6
        Me.txtSettingsStartupOptionsStartupType.Visible = False
        '
        'lblSettingsStartupOptionsServiceAccont
        '
        Me.lblSettingsStartupOptionsServiceAccont.AutoSize = True
        Me.lblSettingsStartupOptionsServiceAccont.Location = New System.Drawing.Point(408, 25)
        Me.lblSettingsStartupOptionsServiceAccont.Name = "lblSettingsStartupOptionsServiceAccont"
        Me.lblSettingsStartupOptionsServiceAccont.Size = New System.Drawing.Size(96, 14)
        Me.lblSettingsStartupOptionsServiceAccont.TabIndex = 3
        Me.lblSettingsStartupOptionsServiceAccont.Text = "Service Account"
        Me.lblSettingsStartupOptionsServiceAccont.Visible = False
        '
        'txtSettingsStartupOptionsServiceAccount
        '
        Me.txtSettingsStartupOptionsServiceAccount.Location = New System.Drawing.Point(521, 21)
        Me.txtSettingsStartupOptionsServiceAccount.Name = "txtSettingsStartupOptionsServiceAccount"
        Me.txtSettingsStartupOptionsServiceAccount.ReadOnly = True
        Me.txtSettingsStartupOptionsServiceAccount.Size = New System.Drawing.Size(214, 22)
        Me.txtSettingsStartupOptionsServiceAccount.TabIndex = 4
        Me.txtSettingsStartupOptionsServiceAccount.Visible = False
        '
        'optSettingStartOptionsManual
        '
        Me.optSettingStartOptionsManual.AutoSize = True
        Me.optSettingStartOptionsManual.Location = New System.Drawing.Point(28, 69)
        Me.optSettingStartOptionsManual.Name = "optSettingStartOptionsManual"
        Me.optSettingStartOptionsManual.Size = New System.Drawing.Size(153, 18)
        Me.optSettingStartOptionsManual.TabIndex = 2
        Me.optSettingStartOptionsManual.TabStop = True
        Me.optSettingStartOptionsManual.Text = "I will start ION manually"
        Me.optSettingStartOptionsManual.UseVisualStyleBackColor = True
        '
        'lnkSettingsStartupOptionChangeService
        '
        Me.lnkSettingsStartupOptionChangeService.AutoSize = True
        Me.lnkSettingsStartupOptionChangeService.LinkColor = System.Drawing.Color.Blue
        Me.lnkSettingsStartupOptionChangeService.Location = New System.Drawing.Point(563, 74)
        Me.lnkSettingsStartupOptionChangeService.Name = "lnkSettingsStartupOptionChangeService"
        Me.lnkSettingsStartupOptionChangeService.Size = New System.Drawing.Size(133, 14)
        Me.lnkSettingsStartupOptionChangeService.TabIndex = 7
        Me.lnkSettingsStartupOptionChangeService.TabStop = True
        Me.lnkSettingsStartupOptionChangeService.Text = "Change service options"
        Me.lnkSettingsStartupOptionChangeService.Visible = False
        '
        'optSettingStartOptionsAfterLogin
        '
        Me.optSettingStartOptionsAfterLogin.AutoSize = True
        Me.optSettingStartOptionsAfterLogin.Location = New System.Drawing.Point(28, 45)
        Me.optSettingStartOptionsAfterLogin.Name = "optSettingStartOptionsAfterLogin"
        Me.optSettingStartOptionsAfterLogin.Size = New System.Drawing.Size(136, 18)
        Me.optSettingStartOptionsAfterLogin.TabIndex = 1
        Me.optSettingStartOptionsAfterLogin.TabStop = True
        Me.optSettingStartOptionsAfterLogin.Text = "Start ION after login"
        Me.optSettingStartOptionsAfterLogin.UseVisualStyleBackColor = True
        '
        'optSettingStartOptionsRunAsService
        '
        Me.optSettingStartOptionsRunAsService.AutoSize = True
        Me.optSettingStartOptionsRunAsService.Enabled = False
        Me.optSettingStartOptionsRunAsService.Location = New System.Drawing.Point(28, 21)
        Me.optSettingStartOptionsRunAsService.Name = "optSettingStartOptionsRunAsService"
        Me.optSettingStartOptionsRunAsService.Size = New System.Drawing.Size(278, 18)
        Me.optSettingStartOptionsRunAsService.TabIndex = 0
        Me.optSettingStartOptionsRunAsService.TabStop = True
        Me.optSettingStartOptionsRunAsService.Text = "Running as Windows Service (automatic start)"
        Me.optSettingStartOptionsRunAsService.UseVisualStyleBackColor = True
        '
        'tabGSExcludeRules
        '
        Me.tabGSExcludeRules.BackColor = System.Drawing.Color.Cornsilk
        Me.tabGSExcludeRules.Controls.Add(Me.grpGER)
        Me.tabGSExcludeRules.Location = New System.Drawing.Point(4, 23)
        Me.tabGSExcludeRules.Name = "tabGSExcludeRules"
        Me.tabGSExcludeRules.Size = New System.Drawing.Size(852, 347)
        Me.tabGSExcludeRules.TabIndex = 2
        Me.tabGSExcludeRules.Text = "Global Exclude Rules"
        Me.tabGSExcludeRules.UseVisualStyleBackColor = True
        '
        'grpGER
        '
        Me.grpGER.BackColor = System.Drawing.Color.Transparent
        Me.grpGER.Controls.Add(Me.upbGERRestoreDefaults)
        Me.grpGER.Controls.Add(Me.lnkGlobalExcludeRulesHelp)
        Me.grpGER.Controls.Add(Me.btnGlobalExcludeRuleEdit)
        Me.grpGER.Controls.Add(Me.btnGlobalExcludeRuleAdd)
        Me.grpGER.Controls.Add(Me.btnGlobalExcludeRuleRemove)
        Me.grpGER.Controls.Add(Me.lvwGlobalExcludeRules)
        Me.grpGER.Location = New System.Drawing.Point(30, 19)
        Me.grpGER.Name = "grpGER"
        Me.grpGER.Size = New System.Drawing.Size(772, 310)
        Me.grpGER.TabIndex = 0
        Me.grpGER.TabStop = False
        '
        'upbGERRestoreDefaults
        '
        Me.upbGERRestoreDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbGERRestoreDefaults.AutoSizeToImage = True
        Me.upbGERRestoreDefaults.BackColor = System.Drawing.Color.Transparent
        Me.upbGERRestoreDefaults.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbGERRestoreDefaults.FlatAppearance.BorderSize = 0
        Me.upbGERRestoreDefaults.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbGERRestoreDefaults.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbGERRestoreDefaults.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbGERRestoreDefaults.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbGERRestoreDefaults.Image = My.Resources.Resources.button_defaults
        Me.upbGERRestoreDefaults.Location = New System.Drawing.Point(529, 279)
        Me.upbGERRestoreDefaults.MouseDownImage = My.Resources.Resources.button_default_md
        Me.upbGERRestoreDefaults.MouseHoverImage = My.Resources.Resources.button_defaults_mo
        Me.upbGERRestoreDefaults.Name = "upbGERRestoreDefaults"
        Me.upbGERRestoreDefaults.NormalImage = My.Resources.Resources.button_defaults
        Me.upbGERRestoreDefaults.Size = New System.Drawing.Size(205, 23)
        Me.upbGERRestoreDefaults.TabIndex = 5
        Me.upbGERRestoreDefaults.UseVisualStyleBackColor = False
        '
        'lnkGlobalExcludeRulesHelp
        '
        Me.lnkGlobalExcludeRulesHelp.AutoSize = True
        Me.lnkGlobalExcludeRulesHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkGlobalExcludeRulesHelp.Location = New System.Drawing.Point(6, 283)
        Me.lnkGlobalExcludeRulesHelp.Name = "lnkGlobalExcludeRulesHelp"
        Me.lnkGlobalExcludeRulesHelp.Size = New System.Drawing.Size(103, 14)
        Me.lnkGlobalExcludeRulesHelp.TabIndex = 4
        Me.lnkGlobalExcludeRulesHelp.TabStop = True
        Me.lnkGlobalExcludeRulesHelp.Text = "Help me with this"
        '
        'btnGlobalExcludeRuleEdit
        '
        Me.btnGlobalExcludeRuleEdit.Enabled = False
        Me.btnGlobalExcludeRuleEdit.Image = My.Resources.Resources.CascadeWindowsHS
        Me.btnGlobalExcludeRuleEdit.Location = New System.Drawing.Point(736, 53)
        Me.btnGlobalExcludeRuleEdit.Name = "btnGlobalExcludeRuleEdit"
        Me.btnGlobalExcludeRuleEdit.Size = New System.Drawing.Size(30, 26)
        Me.btnGlobalExcludeRuleEdit.TabIndex = 2
        Me.btnGlobalExcludeRuleEdit.UseVisualStyleBackColor = True
        '
        'btnGlobalExcludeRuleAdd
        '
        Me.btnGlobalExcludeRuleAdd.Image = My.Resources.Resources.BringToFrontHS
        Me.btnGlobalExcludeRuleAdd.Location = New System.Drawing.Point(736, 21)
        Me.btnGlobalExcludeRuleAdd.Name = "btnGlobalExcludeRuleAdd"
        Me.btnGlobalExcludeRuleAdd.Size = New System.Drawing.Size(30, 26)
        Me.btnGlobalExcludeRuleAdd.TabIndex = 1
        Me.btnGlobalExcludeRuleAdd.UseVisualStyleBackColor = True
        '
        'btnGlobalExcludeRuleRemove
        '
        Me.btnGlobalExcludeRuleRemove.ImageIndex = 1
        Me.btnGlobalExcludeRuleRemove.ImageList = Me.imlWizard
        Me.btnGlobalExcludeRuleRemove.Location = New System.Drawing.Point(736, 85)
        Me.btnGlobalExcludeRuleRemove.Name = "btnGlobalExcludeRuleRemove"
        Me.btnGlobalExcludeRuleRemove.Size = New System.Drawing.Size(30, 28)
        Me.btnGlobalExcludeRuleRemove.TabIndex = 3
        Me.btnGlobalExcludeRuleRemove.UseVisualStyleBackColor = True
        '
        'imlWizard
        '
        Me.imlWizard.Images.AddStrip(CType(resources.GetObject("imlWizard.ImageStrip"), System.Drawing.Image))
        Me.imlWizard.TransparentColor = System.Drawing.Color.Transparent
        Me.imlWizard.Images.SetKeyName(0, "")
        Me.imlWizard.Images.SetKeyName(1, "")
        Me.imlWizard.Images.SetKeyName(2, "")
        Me.imlWizard.Images.SetKeyName(3, "Backup")
        Me.imlWizard.Images.SetKeyName(4, "Transfer")
        Me.imlWizard.Images.SetKeyName(5, "ion_24.gif")
        Me.imlWizard.Images.SetKeyName(6, "folder")
        '
        'lvwGlobalExcludeRules
        '
        Me.lvwGlobalExcludeRules.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colRule, Me.colValue, Me.colDescription})
        Me.lvwGlobalExcludeRules.FullRowSelect = True
        Me.lvwGlobalExcludeRules.GridLines = True
        Me.lvwGlobalExcludeRules.Location = New System.Drawing.Point(7, 20)
        Me.lvwGlobalExcludeRules.MultiSelect = False
        Me.lvwGlobalExcludeRules.Name = "lvwGlobalExcludeRules"
        Me.lvwGlobalExcludeRules.Size = New System.Drawing.Size(728, 250)
        Me.lvwGlobalExcludeRules.TabIndex = 0
        Me.lvwGlobalExcludeRules.UseCompatibleStateImageBehavior = False
        Me.lvwGlobalExcludeRules.View = System.Windows.Forms.View.Details
        '
        'colRule
        '
        Me.colRule.Text = "Rule"
        Me.colRule.Width = 123
        '
        'colValue
        '
        Me.colValue.Text = "Value"
        Me.colValue.Width = 189
        '
        'colDescription
        '
        Me.colDescription.Text = "Description"
        Me.colDescription.Width = 305
        '
        'tabGSBandwidth
        '
        Me.tabGSBandwidth.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.tabGSBandwidth.Controls.Add(Me.GroupBox23)
        Me.tabGSBandwidth.Location = New System.Drawing.Point(4, 23)
        Me.tabGSBandwidth.Name = "tabGSBandwidth"
        Me.tabGSBandwidth.Size = New System.Drawing.Size(852, 347)
        Me.tabGSBandwidth.TabIndex = 5
        Me.tabGSBandwidth.Text = "Bandwidth Throttling"
        Me.tabGSBandwidth.UseVisualStyleBackColor = True
        '
        'GroupBox23
        '
        Me.GroupBox23.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox23.Controls.Add(Me.lnkSettingsBandwidthThrottleHelp)
        Me.GroupBox23.Controls.Add(Me.grpThrottleSchedule)
        Me.GroupBox23.Controls.Add(Me.optGSThrottleSchedule)
        Me.GroupBox23.Controls.Add(Me.optGSThrottleNoSchedule)
        Me.GroupBox23.Controls.Add(Me.nudGSThrottleSendLimit)
        Me.GroupBox23.Controls.Add(Me.lblGSThrottleSendLimit)
        Me.GroupBox23.Controls.Add(Me.Label39)
        Me.GroupBox23.Controls.Add(Me.chkGSThrottlingEnabled)
        Me.GroupBox23.Location = New System.Drawing.Point(27, 3)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(774, 289)
        Me.GroupBox23.TabIndex = 0
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Options"
        '
        'lnkSettingsBandwidthThrottleHelp
        '
        Me.lnkSettingsBandwidthThrottleHelp.AutoSize = True
        Me.lnkSettingsBandwidthThrottleHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkSettingsBandwidthThrottleHelp.Location = New System.Drawing.Point(652, 28)
        Me.lnkSettingsBandwidthThrottleHelp.Name = "lnkSettingsBandwidthThrottleHelp"
        Me.lnkSettingsBandwidthThrottleHelp.Size = New System.Drawing.Size(103, 14)
        Me.lnkSettingsBandwidthThrottleHelp.TabIndex = 7
        Me.lnkSettingsBandwidthThrottleHelp.TabStop = True
        Me.lnkSettingsBandwidthThrottleHelp.Text = "Help me with this"
        '
        'grpThrottleSchedule
        '
        Me.grpThrottleSchedule.Controls.Add(Me.GroupBox26)
        Me.grpThrottleSchedule.Controls.Add(Me.GroupBox25)
        Me.grpThrottleSchedule.Enabled = False
        Me.grpThrottleSchedule.Location = New System.Drawing.Point(22, 131)
        Me.grpThrottleSchedule.Name = "grpThrottleSchedule"
        Me.grpThrottleSchedule.Size = New System.Drawing.Size(733, 152)
        Me.grpThrottleSchedule.TabIndex = 6
        Me.grpThrottleSchedule.TabStop = False
        Me.grpThrottleSchedule.Text = "Throttle Schedule"
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.chkGSBandwidthMonday)
        Me.GroupBox26.Controls.Add(Me.chkGSBandwidthTuesday)
        Me.GroupBox26.Controls.Add(Me.chkGSBandwidthWednesday)
        Me.GroupBox26.Controls.Add(Me.chkGSBandwidthSaturday)
        Me.GroupBox26.Controls.Add(Me.chkGSBandwidthFriday)
        Me.GroupBox26.Controls.Add(Me.chkGSBandwidthThursday)
        Me.GroupBox26.Controls.Add(Me.chkGSBandwidthSunday)
        Me.GroupBox26.Enabled = False
        Me.GroupBox26.Location = New System.Drawing.Point(372, 21)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(343, 125)
        Me.GroupBox26.TabIndex = 1
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "Apply throttle only on these days"
        '
        'chkGSBandwidthMonday
        '
        Me.chkGSBandwidthMonday.AutoSize = True
        Me.chkGSBandwidthMonday.Checked = True
        Me.chkGSBandwidthMonday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGSBandwidthMonday.Enabled = False
        Me.chkGSBandwidthMonday.Location = New System.Drawing.Point(59, 45)
        Me.chkGSBandwidthMonday.Name = "chkGSBandwidthMonday"
        Me.chkGSBandwidthMonday.Size = New System.Drawing.Size(68, 18)
        Me.chkGSBandwidthMonday.TabIndex = 1
        Me.chkGSBandwidthMonday.Text = "Monday"
        Me.chkGSBandwidthMonday.UseVisualStyleBackColor = True
        '
        'chkGSBandwidthTuesday
        '
        Me.chkGSBandwidthTuesday.AutoSize = True
        Me.chkGSBandwidthTuesday.Checked = True
        Me.chkGSBandwidthTuesday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGSBandwidthTuesday.Enabled = False
        Me.chkGSBandwidthTuesday.Location = New System.Drawing.Point(59, 70)
        Me.chkGSBandwidthTuesday.Name = "chkGSBandwidthTuesday"
        Me.chkGSBandwidthTuesday.Size = New System.Drawing.Size(72, 18)
        Me.chkGSBandwidthTuesday.TabIndex = 2
        Me.chkGSBandwidthTuesday.Text = "Tuesday"
        Me.chkGSBandwidthTuesday.UseVisualStyleBackColor = True
        '
        'chkGSBandwidthWednesday
        '
        Me.chkGSBandwidthWednesday.AutoSize = True
        Me.chkGSBandwidthWednesday.Checked = True
        Me.chkGSBandwidthWednesday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGSBandwidthWednesday.Enabled = False
        Me.chkGSBandwidthWednesday.Location = New System.Drawing.Point(59, 95)
        Me.chkGSBandwidthWednesday.Name = "chkGSBandwidthWednesday"
        Me.chkGSBandwidthWednesday.Size = New System.Drawing.Size(90, 18)
        Me.chkGSBandwidthWednesday.TabIndex = 3
        Me.chkGSBandwidthWednesday.Text = "Wednesday"
        Me.chkGSBandwidthWednesday.UseVisualStyleBackColor = True
        '
        'chkGSBandwidthSaturday
        '
        Me.chkGSBandwidthSaturday.AutoSize = True
        Me.chkGSBandwidthSaturday.Checked = True
        Me.chkGSBandwidthSaturday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGSBandwidthSaturday.Enabled = False
        Me.chkGSBandwidthSaturday.Location = New System.Drawing.Point(209, 70)
        Me.chkGSBandwidthSaturday.Name = "chkGSBandwidthSaturday"
        Me.chkGSBandwidthSaturday.Size = New System.Drawing.Size(74, 18)
        Me.chkGSBandwidthSaturday.TabIndex = 6
        Me.chkGSBandwidthSaturday.Text = "Saturday"
        Me.chkGSBandwidthSaturday.UseVisualStyleBackColor = True
        '
        'chkGSBandwidthFriday
        '
        Me.chkGSBandwidthFriday.AutoSize = True
        Me.chkGSBandwidthFriday.Checked = True
        Me.chkGSBandwidthFriday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGSBandwidthFriday.Enabled = False
        Me.chkGSBandwidthFriday.Location = New System.Drawing.Point(209, 45)
        Me.chkGSBandwidthFriday.Name = "chkGSBandwidthFriday"
        Me.chkGSBandwidthFriday.Size = New System.Drawing.Size(57, 18)
        Me.chkGSBandwidthFriday.TabIndex = 5
        Me.chkGSBandwidthFriday.Text = "Friday"
        Me.chkGSBandwidthFriday.UseVisualStyleBackColor = True
        '
        'chkGSBandwidthThursday
        '
        Me.chkGSBandwidthThursday.AutoSize = True
        Me.chkGSBandwidthThursday.Checked = True
        Me.chkGSBandwidthThursday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGSBandwidthThursday.Enabled = False
        Me.chkGSBandwidthThursday.Location = New System.Drawing.Point(209, 21)
        Me.chkGSBandwidthThursday.Name = "chkGSBandwidthThursday"
        Me.chkGSBandwidthThursday.Size = New System.Drawing.Size(76, 18)
        Me.chkGSBandwidthThursday.TabIndex = 4
        Me.chkGSBandwidthThursday.Text = "Thursday"
        Me.chkGSBandwidthThursday.UseVisualStyleBackColor = True
        '
        'chkGSBandwidthSunday
        '
        Me.chkGSBandwidthSunday.AutoSize = True
        Me.chkGSBandwidthSunday.Checked = True
        Me.chkGSBandwidthSunday.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGSBandwidthSunday.Enabled = False
        Me.chkGSBandwidthSunday.Location = New System.Drawing.Point(59, 21)
        Me.chkGSBandwidthSunday.Name = "chkGSBandwidthSunday"
        Me.chkGSBandwidthSunday.Size = New System.Drawing.Size(66, 18)
        Me.chkGSBandwidthSunday.TabIndex = 0
        Me.chkGSBandwidthSunday.Text = "Sunday"
        Me.chkGSBandwidthSunday.UseVisualStyleBackColor = True
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.Label40)
        Me.GroupBox25.Controls.Add(Me.dtpGSThrottleEnd)
        Me.GroupBox25.Controls.Add(Me.dtpGSThrottleStart)
        Me.GroupBox25.Enabled = False
        Me.GroupBox25.Location = New System.Drawing.Point(23, 21)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(343, 125)
        Me.GroupBox25.TabIndex = 0
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Apply throttle during these times"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Enabled = False
        Me.Label40.Location = New System.Drawing.Point(161, 49)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(19, 14)
        Me.Label40.TabIndex = 1
        Me.Label40.Text = "to"
        '
        'dtpGSThrottleEnd
        '
        Me.dtpGSThrottleEnd.Enabled = False
        Me.dtpGSThrottleEnd.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpGSThrottleEnd.Location = New System.Drawing.Point(188, 45)
        Me.dtpGSThrottleEnd.Name = "dtpGSThrottleEnd"
        Me.dtpGSThrottleEnd.ShowUpDown = True
        Me.dtpGSThrottleEnd.Size = New System.Drawing.Size(117, 22)
        Me.dtpGSThrottleEnd.TabIndex = 2
        Me.dtpGSThrottleEnd.Value = New Date(2007, 12, 5, 17, 0, 0, 0)
        '
        'dtpGSThrottleStart
        '
        Me.dtpGSThrottleStart.Enabled = False
        Me.dtpGSThrottleStart.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpGSThrottleStart.Location = New System.Drawing.Point(31, 45)
        Me.dtpGSThrottleStart.Name = "dtpGSThrottleStart"
        Me.dtpGSThrottleStart.ShowUpDown = True
        Me.dtpGSThrottleStart.Size = New System.Drawing.Size(124, 22)
        Me.dtpGSThrottleStart.TabIndex = 0
        Me.dtpGSThrottleStart.Value = New Date(2007, 12, 5, 9, 0, 0, 0)
        '
        'optGSThrottleSchedule
        '
        Me.optGSThrottleSchedule.AutoSize = True
        Me.optGSThrottleSchedule.Enabled = False
        Me.optGSThrottleSchedule.Location = New System.Drawing.Point(22, 101)
        Me.optGSThrottleSchedule.Name = "optGSThrottleSchedule"
        Me.optGSThrottleSchedule.Size = New System.Drawing.Size(174, 18)
        Me.optGSThrottleSchedule.TabIndex = 5
        Me.optGSThrottleSchedule.TabStop = True
        Me.optGSThrottleSchedule.Text = "Specify when throttle is on"
        Me.optGSThrottleSchedule.UseVisualStyleBackColor = True
        '
        'optGSThrottleNoSchedule
        '
        Me.optGSThrottleNoSchedule.AutoSize = True
        Me.optGSThrottleNoSchedule.Enabled = False
        Me.optGSThrottleNoSchedule.Location = New System.Drawing.Point(22, 77)
        Me.optGSThrottleNoSchedule.Name = "optGSThrottleNoSchedule"
        Me.optGSThrottleNoSchedule.Size = New System.Drawing.Size(164, 18)
        Me.optGSThrottleNoSchedule.TabIndex = 4
        Me.optGSThrottleNoSchedule.TabStop = True
        Me.optGSThrottleNoSchedule.Text = "Throttle is on all the time"
        Me.optGSThrottleNoSchedule.UseVisualStyleBackColor = True
        '
        'nudGSThrottleSendLimit
        '
        Me.nudGSThrottleSendLimit.Enabled = False
        Me.nudGSThrottleSendLimit.Location = New System.Drawing.Point(217, 48)
        Me.nudGSThrottleSendLimit.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.nudGSThrottleSendLimit.Name = "nudGSThrottleSendLimit"
        Me.nudGSThrottleSendLimit.Size = New System.Drawing.Size(85, 22)
        Me.nudGSThrottleSendLimit.TabIndex = 3
        Me.nudGSThrottleSendLimit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGSThrottleSendLimit.Value = New Decimal(New Integer() {10240, 0, 0, 0})
        '
        'lblGSThrottleSendLimit
        '
        Me.lblGSThrottleSendLimit.AutoSize = True
        Me.lblGSThrottleSendLimit.Enabled = False
        Me.lblGSThrottleSendLimit.Location = New System.Drawing.Point(19, 50)
        Me.lblGSThrottleSendLimit.Name = "lblGSThrottleSendLimit"
        Me.lblGSThrottleSendLimit.Size = New System.Drawing.Size(114, 14)
        Me.lblGSThrottleSendLimit.TabIndex = 2
        Me.lblGSThrottleSendLimit.Text = "KB/S Sending Limit:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(19, 27)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(167, 14)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Enable Bandwidth Throttling:"
        '
        'chkGSThrottlingEnabled
        '
        Me.chkGSThrottlingEnabled.AutoSize = True
        Me.chkGSThrottlingEnabled.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGSThrottlingEnabled.Location = New System.Drawing.Point(217, 28)
        Me.chkGSThrottlingEnabled.Name = "chkGSThrottlingEnabled"
        Me.chkGSThrottlingEnabled.Size = New System.Drawing.Size(15, 14)
        Me.chkGSThrottlingEnabled.TabIndex = 1
        Me.chkGSThrottlingEnabled.UseVisualStyleBackColor = True
        '
        'tabGSRemoteAccess
        '
        Me.tabGSRemoteAccess.Controls.Add(Me.lnkSettingsRemoteHelp)
        Me.tabGSRemoteAccess.Controls.Add(Me.chkSettingsRemoteAccessShow)
        Me.tabGSRemoteAccess.Controls.Add(Me.grpSettingsRemoteAccessPromptOptions)
        Me.tabGSRemoteAccess.Controls.Add(Me.RichTextBox2)
        Me.tabGSRemoteAccess.Controls.Add(Me.lvwSettingsRemoteAccess)
        Me.tabGSRemoteAccess.Location = New System.Drawing.Point(4, 23)
        Me.tabGSRemoteAccess.Name = "tabGSRemoteAccess"
        Me.tabGSRemoteAccess.Size = New System.Drawing.Size(852, 347)
        Me.tabGSRemoteAccess.TabIndex = 6
        Me.tabGSRemoteAccess.Text = "Remote Access"
        Me.tabGSRemoteAccess.UseVisualStyleBackColor = True
        '
        'lnkSettingsRemoteHelp
        '
        Me.lnkSettingsRemoteHelp.AutoSize = True
        Me.lnkSettingsRemoteHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkSettingsRemoteHelp.Location = New System.Drawing.Point(520, 75)
        Me.lnkSettingsRemoteHelp.Name = "lnkSettingsRemoteHelp"
        Me.lnkSettingsRemoteHelp.Size = New System.Drawing.Size(203, 14)
        Me.lnkSettingsRemoteHelp.TabIndex = 2
        Me.lnkSettingsRemoteHelp.TabStop = True
        Me.lnkSettingsRemoteHelp.Text = "Tell me more about Remote Access"
        '
        'chkSettingsRemoteAccessShow
        '
        Me.chkSettingsRemoteAccessShow.AutoSize = True
        Me.chkSettingsRemoteAccessShow.Location = New System.Drawing.Point(92, 71)
        Me.chkSettingsRemoteAccessShow.Name = "chkSettingsRemoteAccessShow"
        Me.chkSettingsRemoteAccessShow.Size = New System.Drawing.Size(334, 18)
        Me.chkSettingsRemoteAccessShow.TabIndex = 1
        Me.chkSettingsRemoteAccessShow.Text = "Show remote access dropdown on the welcome screen"
        Me.chkSettingsRemoteAccessShow.UseVisualStyleBackColor = True
        '
        'grpSettingsRemoteAccessPromptOptions
        '
        Me.grpSettingsRemoteAccessPromptOptions.Controls.Add(Me.cboSettingsRemoteAccessAction)
        Me.grpSettingsRemoteAccessPromptOptions.Controls.Add(Me.Label63)
        Me.grpSettingsRemoteAccessPromptOptions.Controls.Add(Me.nudSettingsRemoteAccessPromptSeconds)
        Me.grpSettingsRemoteAccessPromptOptions.Controls.Add(Me.lblSettingsRemoteAccessAfter)
        Me.grpSettingsRemoteAccessPromptOptions.Controls.Add(Me.chkSettingsRemoteAccessPrompt)
        Me.grpSettingsRemoteAccessPromptOptions.Location = New System.Drawing.Point(92, 230)
        Me.grpSettingsRemoteAccessPromptOptions.Name = "grpSettingsRemoteAccessPromptOptions"
        Me.grpSettingsRemoteAccessPromptOptions.Size = New System.Drawing.Size(631, 100)
        Me.grpSettingsRemoteAccessPromptOptions.TabIndex = 4
        Me.grpSettingsRemoteAccessPromptOptions.TabStop = False
        Me.grpSettingsRemoteAccessPromptOptions.Text = "Prompt Options"
        '
        'cboSettingsRemoteAccessAction
        '
        Me.cboSettingsRemoteAccessAction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSettingsRemoteAccessAction.Enabled = False
        Me.cboSettingsRemoteAccessAction.FormattingEnabled = True
        Me.cboSettingsRemoteAccessAction.Items.AddRange(New Object() {"Allow Access", "Deny Access"})
        Me.cboSettingsRemoteAccessAction.Location = New System.Drawing.Point(444, 60)
        Me.cboSettingsRemoteAccessAction.Name = "cboSettingsRemoteAccessAction"
        Me.cboSettingsRemoteAccessAction.Size = New System.Drawing.Size(181, 22)
        Me.cboSettingsRemoteAccessAction.TabIndex = 4
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Enabled = False
        Me.Label63.Location = New System.Drawing.Point(126, 63)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(260, 14)
        Me.Label63.TabIndex = 3
        Me.Label63.Text = "seconds if no response is chosen automatically"
        '
        'nudSettingsRemoteAccessPromptSeconds
        '
        Me.nudSettingsRemoteAccessPromptSeconds.Enabled = False
        Me.nudSettingsRemoteAccessPromptSeconds.Location = New System.Drawing.Point(65, 61)
        Me.nudSettingsRemoteAccessPromptSeconds.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nudSettingsRemoteAccessPromptSeconds.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSettingsRemoteAccessPromptSeconds.Name = "nudSettingsRemoteAccessPromptSeconds"
        Me.nudSettingsRemoteAccessPromptSeconds.Size = New System.Drawing.Size(44, 22)
        Me.nudSettingsRemoteAccessPromptSeconds.TabIndex = 2
        Me.nudSettingsRemoteAccessPromptSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSettingsRemoteAccessPromptSeconds.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblSettingsRemoteAccessAfter
        '
        Me.lblSettingsRemoteAccessAfter.AutoSize = True
        Me.lblSettingsRemoteAccessAfter.Enabled = False
        Me.lblSettingsRemoteAccessAfter.Location = New System.Drawing.Point(20, 63)
        Me.lblSettingsRemoteAccessAfter.Name = "lblSettingsRemoteAccessAfter"
        Me.lblSettingsRemoteAccessAfter.Size = New System.Drawing.Size(39, 14)
        Me.lblSettingsRemoteAccessAfter.TabIndex = 1
        Me.lblSettingsRemoteAccessAfter.Text = "After "
        '
        'chkSettingsRemoteAccessPrompt
        '
        Me.chkSettingsRemoteAccessPrompt.AutoSize = True
        Me.chkSettingsRemoteAccessPrompt.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSettingsRemoteAccessPrompt.Location = New System.Drawing.Point(23, 31)
        Me.chkSettingsRemoteAccessPrompt.Name = "chkSettingsRemoteAccessPrompt"
        Me.chkSettingsRemoteAccessPrompt.Size = New System.Drawing.Size(339, 18)
        Me.chkSettingsRemoteAccessPrompt.TabIndex = 0
        Me.chkSettingsRemoteAccessPrompt.Text = "Open a prompt when remote access request is received:"
        Me.chkSettingsRemoteAccessPrompt.UseVisualStyleBackColor = True
        '
        'RichTextBox2
        '
        Me.RichTextBox2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RichTextBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox2.Location = New System.Drawing.Point(92, 16)
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.ReadOnly = True
        Me.RichTextBox2.Size = New System.Drawing.Size(631, 49)
        Me.RichTextBox2.TabIndex = 0
        Me.RichTextBox2.Text = "You may choose other stations that are allowed to remotely connect and access ION" & _
            ".  If you right-click within the list below you can choose to ""select all""."
        '
        'lvwSettingsRemoteAccess
        '
        Me.lvwSettingsRemoteAccess.CheckBoxes = True
        Me.lvwSettingsRemoteAccess.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colRemoteAccessStationName, Me.colRemoteAccessIP})
        Me.lvwSettingsRemoteAccess.ContextMenuStrip = Me.cmsRemoteAccess
        Me.lvwSettingsRemoteAccess.GridLines = True
        Me.lvwSettingsRemoteAccess.Location = New System.Drawing.Point(92, 99)
        Me.lvwSettingsRemoteAccess.Name = "lvwSettingsRemoteAccess"
        Me.lvwSettingsRemoteAccess.Size = New System.Drawing.Size(631, 125)
        Me.lvwSettingsRemoteAccess.TabIndex = 3
        Me.lvwSettingsRemoteAccess.UseCompatibleStateImageBehavior = False
        Me.lvwSettingsRemoteAccess.View = System.Windows.Forms.View.Details
        '
        'colRemoteAccessStationName
        '
        Me.colRemoteAccessStationName.Text = "Name"
        Me.colRemoteAccessStationName.Width = 322
        '
        'colRemoteAccessIP
        '
        Me.colRemoteAccessIP.Text = "IP Address"
        Me.colRemoteAccessIP.Width = 200
        '
        'cmsRemoteAccess
        '
        Me.cmsRemoteAccess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiRemoteAccessSelectAll, Me.tsmiRemoteAccessDeselectAll})
        Me.cmsRemoteAccess.Name = "cmsRemoteAccess"
        Me.cmsRemoteAccess.Size = New System.Drawing.Size(136, 48)
        '
        'tsmiRemoteAccessSelectAll
        '
        Me.tsmiRemoteAccessSelectAll.Name = "tsmiRemoteAccessSelectAll"
        Me.tsmiRemoteAccessSelectAll.Size = New System.Drawing.Size(135, 22)
        Me.tsmiRemoteAccessSelectAll.Text = "&Select All"
        '
        'tsmiRemoteAccessDeselectAll
        '
        Me.tsmiRemoteAccessDeselectAll.Name = "tsmiRemoteAccessDeselectAll"
        Me.tsmiRemoteAccessDeselectAll.Size = New System.Drawing.Size(135, 22)
        Me.tsmiRemoteAccessDeselectAll.Text = "&Deselect All"
        '
        'tabGSAdvanced
        '
        Me.tabGSAdvanced.Controls.Add(Me.upbSettingsAdvancedRestoreDefaults)
        Me.tabGSAdvanced.Controls.Add(Me.lnkSettingsAdvancedHelp)
        Me.tabGSAdvanced.Controls.Add(Me.GroupBox10)
        Me.tabGSAdvanced.Location = New System.Drawing.Point(4, 23)
        Me.tabGSAdvanced.Name = "tabGSAdvanced"
        Me.tabGSAdvanced.Size = New System.Drawing.Size(852, 347)
        Me.tabGSAdvanced.TabIndex = 3
        Me.tabGSAdvanced.Text = "Advanced"
        Me.tabGSAdvanced.UseVisualStyleBackColor = True
        '
        'upbSettingsAdvancedRestoreDefaults
        '
        Me.upbSettingsAdvancedRestoreDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSettingsAdvancedRestoreDefaults.AutoSizeToImage = True
        Me.upbSettingsAdvancedRestoreDefaults.BackColor = System.Drawing.Color.Transparent
        Me.upbSettingsAdvancedRestoreDefaults.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSettingsAdvancedRestoreDefaults.FlatAppearance.BorderSize = 0
        Me.upbSettingsAdvancedRestoreDefaults.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsAdvancedRestoreDefaults.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsAdvancedRestoreDefaults.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsAdvancedRestoreDefaults.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSettingsAdvancedRestoreDefaults.Image = My.Resources.Resources.button_defaults
        Me.upbSettingsAdvancedRestoreDefaults.Location = New System.Drawing.Point(602, 193)
        Me.upbSettingsAdvancedRestoreDefaults.MouseDownImage = My.Resources.Resources.button_default_md
        Me.upbSettingsAdvancedRestoreDefaults.MouseHoverImage = My.Resources.Resources.button_defaults_mo
        Me.upbSettingsAdvancedRestoreDefaults.Name = "upbSettingsAdvancedRestoreDefaults"
        Me.upbSettingsAdvancedRestoreDefaults.NormalImage = My.Resources.Resources.button_defaults
        Me.upbSettingsAdvancedRestoreDefaults.Size = New System.Drawing.Size(205, 23)
        Me.upbSettingsAdvancedRestoreDefaults.TabIndex = 2
        Me.upbSettingsAdvancedRestoreDefaults.UseVisualStyleBackColor = False
        '
        'lnkSettingsAdvancedHelp
        '
        Me.lnkSettingsAdvancedHelp.AutoSize = True
        Me.lnkSettingsAdvancedHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkSettingsAdvancedHelp.Location = New System.Drawing.Point(347, 197)
        Me.lnkSettingsAdvancedHelp.Name = "lnkSettingsAdvancedHelp"
        Me.lnkSettingsAdvancedHelp.Size = New System.Drawing.Size(103, 14)
        Me.lnkSettingsAdvancedHelp.TabIndex = 1
        Me.lnkSettingsAdvancedHelp.TabStop = True
        Me.lnkSettingsAdvancedHelp.Text = "Help me with this"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label24)
        Me.GroupBox10.Controls.Add(Me.Label90)
        Me.GroupBox10.Controls.Add(Me.nudSettingsFileCopyBuffer)
        Me.GroupBox10.Controls.Add(Me.Label60)
        Me.GroupBox10.Controls.Add(Me.Label61)
        Me.GroupBox10.Controls.Add(Me.nudSettingsDBTimeout)
        Me.GroupBox10.Controls.Add(Me.Label59)
        Me.GroupBox10.Controls.Add(Me.Label58)
        Me.GroupBox10.Controls.Add(Me.Label57)
        Me.GroupBox10.Controls.Add(Me.Label56)
        Me.GroupBox10.Controls.Add(Me.Label8)
        Me.GroupBox10.Controls.Add(Me.nudSettingsReceiveBufferSize)
        Me.GroupBox10.Controls.Add(Me.Label5)
        Me.GroupBox10.Controls.Add(Me.nudSettingsSendBufferSize)
        Me.GroupBox10.Controls.Add(Me.Label4)
        Me.GroupBox10.Controls.Add(Me.nudSettingsChunkSize)
        Me.GroupBox10.Controls.Add(Me.Label2)
        Me.GroupBox10.Controls.Add(Me.nudSettingsCommTimeout)
        Me.GroupBox10.Location = New System.Drawing.Point(47, 16)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(760, 155)
        Me.GroupBox10.TabIndex = 0
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Connection Settings"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(38, 88)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(121, 14)
        Me.Label24.TabIndex = 6
        Me.Label24.Text = "File Copy Buffer Size:"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(281, 88)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(37, 14)
        Me.Label90.TabIndex = 8
        Me.Label90.Text = "bytes"
        '
        'nudSettingsFileCopyBuffer
        '
        Me.nudSettingsFileCopyBuffer.Increment = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.nudSettingsFileCopyBuffer.Location = New System.Drawing.Point(190, 86)
        Me.nudSettingsFileCopyBuffer.Maximum = New Decimal(New Integer() {10240000, 0, 0, 0})
        Me.nudSettingsFileCopyBuffer.Minimum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.nudSettingsFileCopyBuffer.Name = "nudSettingsFileCopyBuffer"
        Me.nudSettingsFileCopyBuffer.Size = New System.Drawing.Size(85, 22)
        Me.nudSettingsFileCopyBuffer.TabIndex = 7
        Me.nudSettingsFileCopyBuffer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSettingsFileCopyBuffer.Value = New Decimal(New Integer() {1024, 0, 0, 0})
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(38, 60)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(76, 14)
        Me.Label60.TabIndex = 3
        Me.Label60.Text = "DB Timeout:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(259, 60)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(51, 14)
        Me.Label61.TabIndex = 5
        Me.Label61.Text = "seconds"
        '
        'nudSettingsDBTimeout
        '
        Me.nudSettingsDBTimeout.Location = New System.Drawing.Point(190, 58)
        Me.nudSettingsDBTimeout.Name = "nudSettingsDBTimeout"
        Me.nudSettingsDBTimeout.Size = New System.Drawing.Size(63, 22)
        Me.nudSettingsDBTimeout.TabIndex = 4
        Me.nudSettingsDBTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(428, 60)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(115, 14)
        Me.Label59.TabIndex = 12
        Me.Label59.Text = "Receive Buffer Size:"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(428, 32)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(101, 14)
        Me.Label58.TabIndex = 9
        Me.Label58.Text = "Send Buffer Size:"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(428, 90)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(70, 14)
        Me.Label57.TabIndex = 15
        Me.Label57.Text = "Chunk Size:"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(38, 34)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(95, 14)
        Me.Label56.TabIndex = 0
        Me.Label56.Text = "Comm Timeout:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(664, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 14)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "bytes"
        '
        'nudSettingsReceiveBufferSize
        '
        Me.nudSettingsReceiveBufferSize.Increment = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.nudSettingsReceiveBufferSize.Location = New System.Drawing.Point(572, 58)
        Me.nudSettingsReceiveBufferSize.Maximum = New Decimal(New Integer() {10240000, 0, 0, 0})
        Me.nudSettingsReceiveBufferSize.Minimum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.nudSettingsReceiveBufferSize.Name = "nudSettingsReceiveBufferSize"
        Me.nudSettingsReceiveBufferSize.Size = New System.Drawing.Size(85, 22)
        Me.nudSettingsReceiveBufferSize.TabIndex = 13
        Me.nudSettingsReceiveBufferSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSettingsReceiveBufferSize.Value = New Decimal(New Integer() {65536, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(664, 34)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 14)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "bytes"
        '
        'nudSettingsSendBufferSize
        '
        Me.nudSettingsSendBufferSize.Increment = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.nudSettingsSendBufferSize.Location = New System.Drawing.Point(572, 30)
        Me.nudSettingsSendBufferSize.Maximum = New Decimal(New Integer() {10240000, 0, 0, 0})
        Me.nudSettingsSendBufferSize.Minimum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.nudSettingsSendBufferSize.Name = "nudSettingsSendBufferSize"
        Me.nudSettingsSendBufferSize.Size = New System.Drawing.Size(85, 22)
        Me.nudSettingsSendBufferSize.TabIndex = 10
        Me.nudSettingsSendBufferSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSettingsSendBufferSize.Value = New Decimal(New Integer() {65536, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(663, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 14)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "bytes"
        '
        'nudSettingsChunkSize
        '
        Me.nudSettingsChunkSize.Increment = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.nudSettingsChunkSize.Location = New System.Drawing.Point(572, 86)
        Me.nudSettingsChunkSize.Maximum = New Decimal(New Integer() {10240000, 0, 0, 0})
    End Sub

End Class
