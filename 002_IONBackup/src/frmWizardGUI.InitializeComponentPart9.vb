Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Threading
Imports System.math
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.IO


Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart9()
        '
        'lblSimplePurgeDays
        '
        Me.lblSimplePurgeDays.Location = New System.Drawing.Point(645, 206)
        Me.lblSimplePurgeDays.Name = "lblSimplePurgeDays"
        Me.lblSimplePurgeDays.Size = New System.Drawing.Size(39, 16)
        Me.lblSimplePurgeDays.TabIndex = 3
        Me.lblSimplePurgeDays.Text = "days"
        '
        'optSimplePurgeCount
        '
        Me.optSimplePurgeCount.AutoSize = True
        Me.optSimplePurgeCount.BackColor = System.Drawing.Color.Transparent
        Me.optSimplePurgeCount.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.optSimplePurgeCount.Location = New System.Drawing.Point(404, 235)
        Me.optSimplePurgeCount.Name = "optSimplePurgeCount"
        Me.optSimplePurgeCount.Size = New System.Drawing.Size(112, 20)
        Me.optSimplePurgeCount.TabIndex = 4
        Me.optSimplePurgeCount.Text = "Keep the last"
        Me.optSimplePurgeCount.UseVisualStyleBackColor = False
        '
        'optSimplePurgeDays
        '
        Me.optSimplePurgeDays.AutoSize = True
        Me.optSimplePurgeDays.BackColor = System.Drawing.Color.Transparent
        Me.optSimplePurgeDays.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.optSimplePurgeDays.Location = New System.Drawing.Point(404, 203)
        Me.optSimplePurgeDays.Name = "optSimplePurgeDays"
        Me.optSimplePurgeDays.Size = New System.Drawing.Size(142, 20)
        Me.optSimplePurgeDays.TabIndex = 1
        Me.optSimplePurgeDays.Text = "Keep backups for "
        Me.optSimplePurgeDays.UseVisualStyleBackColor = False
        '
        'optSimplePurgeDont
        '
        Me.optSimplePurgeDont.AutoSize = True
        Me.optSimplePurgeDont.BackColor = System.Drawing.Color.Transparent
        Me.optSimplePurgeDont.Checked = True
        Me.optSimplePurgeDont.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.optSimplePurgeDont.Location = New System.Drawing.Point(404, 171)
        Me.optSimplePurgeDont.Name = "optSimplePurgeDont"
        Me.optSimplePurgeDont.Size = New System.Drawing.Size(299, 20)
        Me.optSimplePurgeDont.TabIndex = 0
        Me.optSimplePurgeDont.TabStop = True
        Me.optSimplePurgeDont.Text = "Keep backups until I delete them manually"
        Me.optSimplePurgeDont.UseVisualStyleBackColor = False
        '
        'uscPurge
        '
        Me.uscPurge.BackButtonVisible = False
        Me.uscPurge.BackColor = System.Drawing.Color.Transparent
        Me.uscPurge.BubbleImage = My.Resources.Resources.purge_bubble
        Me.uscPurge.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscPurge.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscPurge.HelpLinkText = "What are the best choices for me?"
        Me.uscPurge.HideHelpLink = False
        Me.uscPurge.HideIONGuy = False
        Me.uscPurge.HideNavigationButtons = False
        Me.uscPurge.Location = New System.Drawing.Point(0, 0)
        Me.uscPurge.Name = "uscPurge"
        Me.uscPurge.Size = New System.Drawing.Size(897, 450)
        Me.uscPurge.TabIndex = 7
        '
        'tabJobPowerOptions
        '
        Me.tabJobPowerOptions.Controls.Add(Me.optSimplePowerShutdown)
        Me.tabJobPowerOptions.Controls.Add(Me.optSimplePowerHibernate)
        Me.tabJobPowerOptions.Controls.Add(Me.optSimplePowerLock)
        Me.tabJobPowerOptions.Controls.Add(Me.optSimplePowerLogoff)
        Me.tabJobPowerOptions.Controls.Add(Me.optSimplePowerSleep)
        Me.tabJobPowerOptions.Controls.Add(Me.optSimplePowerNothing)
        Me.tabJobPowerOptions.Controls.Add(Me.uscPowerOptions)
        Me.tabJobPowerOptions.Location = New System.Drawing.Point(4, 23)
        Me.tabJobPowerOptions.Name = "tabJobPowerOptions"
        Me.tabJobPowerOptions.Size = New System.Drawing.Size(897, 450)
        Me.tabJobPowerOptions.TabIndex = 33
        Me.tabJobPowerOptions.Text = """When it's Over"""
        Me.tabJobPowerOptions.UseVisualStyleBackColor = True
        '
        'optSimplePowerShutdown
        '
        Me.optSimplePowerShutdown.AutoSize = True
        Me.optSimplePowerShutdown.BackColor = System.Drawing.Color.Transparent
        Me.optSimplePowerShutdown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.optSimplePowerShutdown.Location = New System.Drawing.Point(552, 282)
        Me.optSimplePowerShutdown.Name = "optSimplePowerShutdown"
        Me.optSimplePowerShutdown.Size = New System.Drawing.Size(91, 20)
        Me.optSimplePowerShutdown.TabIndex = 5
        Me.optSimplePowerShutdown.Text = "Shutdown"
        Me.optSimplePowerShutdown.UseVisualStyleBackColor = False
        '
        'optSimplePowerHibernate
        '
        Me.optSimplePowerHibernate.AutoSize = True
        Me.optSimplePowerHibernate.BackColor = System.Drawing.Color.Transparent
        Me.optSimplePowerHibernate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.optSimplePowerHibernate.Location = New System.Drawing.Point(552, 258)
        Me.optSimplePowerHibernate.Name = "optSimplePowerHibernate"
        Me.optSimplePowerHibernate.Size = New System.Drawing.Size(90, 20)
        Me.optSimplePowerHibernate.TabIndex = 4
        Me.optSimplePowerHibernate.Text = "Hibernate"
        Me.optSimplePowerHibernate.UseVisualStyleBackColor = False
        '
        'optSimplePowerLock
        '
        Me.optSimplePowerLock.AutoSize = True
        Me.optSimplePowerLock.BackColor = System.Drawing.Color.Transparent
        Me.optSimplePowerLock.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.optSimplePowerLock.Location = New System.Drawing.Point(552, 186)
        Me.optSimplePowerLock.Name = "optSimplePowerLock"
        Me.optSimplePowerLock.Size = New System.Drawing.Size(122, 20)
        Me.optSimplePowerLock.TabIndex = 1
        Me.optSimplePowerLock.Text = "Lock Computer"
        Me.optSimplePowerLock.UseVisualStyleBackColor = False
        '
        'optSimplePowerLogoff
        '
        Me.optSimplePowerLogoff.AutoSize = True
        Me.optSimplePowerLogoff.BackColor = System.Drawing.Color.Transparent
        Me.optSimplePowerLogoff.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.optSimplePowerLogoff.Location = New System.Drawing.Point(552, 210)
        Me.optSimplePowerLogoff.Name = "optSimplePowerLogoff"
        Me.optSimplePowerLogoff.Size = New System.Drawing.Size(71, 20)
        Me.optSimplePowerLogoff.TabIndex = 2
        Me.optSimplePowerLogoff.Text = "Log off"
        Me.optSimplePowerLogoff.UseVisualStyleBackColor = False
        '
        'optSimplePowerSleep
        '
        Me.optSimplePowerSleep.AutoSize = True
        Me.optSimplePowerSleep.BackColor = System.Drawing.Color.Transparent
        Me.optSimplePowerSleep.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.optSimplePowerSleep.Location = New System.Drawing.Point(552, 234)
        Me.optSimplePowerSleep.Name = "optSimplePowerSleep"
        Me.optSimplePowerSleep.Size = New System.Drawing.Size(61, 20)
        Me.optSimplePowerSleep.TabIndex = 3
        Me.optSimplePowerSleep.Text = "Sleep"
        Me.optSimplePowerSleep.UseVisualStyleBackColor = False
        '
        'optSimplePowerNothing
        '
        Me.optSimplePowerNothing.AutoSize = True
        Me.optSimplePowerNothing.BackColor = System.Drawing.Color.Transparent
        Me.optSimplePowerNothing.Checked = True
        Me.optSimplePowerNothing.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold)
        Me.optSimplePowerNothing.Location = New System.Drawing.Point(552, 162)
        Me.optSimplePowerNothing.Name = "optSimplePowerNothing"
        Me.optSimplePowerNothing.Size = New System.Drawing.Size(142, 20)
        Me.optSimplePowerNothing.TabIndex = 0
        Me.optSimplePowerNothing.TabStop = True
        Me.optSimplePowerNothing.Text = "Don't do anything"
        Me.optSimplePowerNothing.UseVisualStyleBackColor = False
        '
        'uscPowerOptions
        '
        Me.uscPowerOptions.BackButtonVisible = False
        Me.uscPowerOptions.BackColor = System.Drawing.Color.Transparent
        Me.uscPowerOptions.BubbleImage = My.Resources.Resources.power_bubble
        Me.uscPowerOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscPowerOptions.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscPowerOptions.HelpLinkText = "Which one is right for me?"
        Me.uscPowerOptions.HideHelpLink = False
        Me.uscPowerOptions.HideIONGuy = False
        Me.uscPowerOptions.HideNavigationButtons = False
        Me.uscPowerOptions.Location = New System.Drawing.Point(0, 0)
        Me.uscPowerOptions.Name = "uscPowerOptions"
        Me.uscPowerOptions.Size = New System.Drawing.Size(897, 450)
        Me.uscPowerOptions.TabIndex = 6
        '
        'tabJobSettings
        '
        Me.tabJobSettings.Controls.Add(Me.upbExtraExcludeRules)
        Me.tabJobSettings.Controls.Add(Me.txtExtraExcludeRules)
        Me.tabJobSettings.Controls.Add(Me.Label33)
        Me.tabJobSettings.Controls.Add(Me.txtExtraCommands)
        Me.tabJobSettings.Controls.Add(Me.Label81)
        Me.tabJobSettings.Controls.Add(Me.cboExtraProcessorPriority)
        Me.tabJobSettings.Controls.Add(Me.Label80)
        Me.tabJobSettings.Controls.Add(Me.cboExtraVerification)
        Me.tabJobSettings.Controls.Add(Me.lblExtraVerification)
        Me.tabJobSettings.Controls.Add(Me.upbExtraEditCommands)
        Me.tabJobSettings.Controls.Add(Me.uscExtraSettings)
        Me.tabJobSettings.Location = New System.Drawing.Point(4, 23)
        Me.tabJobSettings.Name = "tabJobSettings"
        Me.tabJobSettings.Size = New System.Drawing.Size(897, 450)
        Me.tabJobSettings.TabIndex = 43
        Me.tabJobSettings.Text = "Extra Settings"
        Me.tabJobSettings.UseVisualStyleBackColor = True
        '
        'upbExtraExcludeRules
        '
        Me.upbExtraExcludeRules.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbExtraExcludeRules.AutoSizeToImage = True
        Me.upbExtraExcludeRules.BackColor = System.Drawing.Color.Transparent
        Me.upbExtraExcludeRules.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbExtraExcludeRules.FlatAppearance.BorderSize = 0
        Me.upbExtraExcludeRules.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbExtraExcludeRules.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbExtraExcludeRules.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbExtraExcludeRules.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbExtraExcludeRules.Image = My.Resources.Resources.simple_button_edit
        Me.upbExtraExcludeRules.Location = New System.Drawing.Point(798, 290)
        Me.upbExtraExcludeRules.MouseDownImage = My.Resources.Resources.simple_button_edit_md
        Me.upbExtraExcludeRules.MouseHoverImage = My.Resources.Resources.simple_button_edit_mo
        Me.upbExtraExcludeRules.Name = "upbExtraExcludeRules"
        Me.upbExtraExcludeRules.NormalImage = My.Resources.Resources.simple_button_edit
        Me.upbExtraExcludeRules.Size = New System.Drawing.Size(76, 23)
        Me.upbExtraExcludeRules.TabIndex = 9
        Me.upbExtraExcludeRules.UseVisualStyleBackColor = False
        '
        'txtExtraExcludeRules
        '
        Me.txtExtraExcludeRules.Location = New System.Drawing.Point(614, 292)
        Me.txtExtraExcludeRules.Name = "txtExtraExcludeRules"
        Me.txtExtraExcludeRules.ReadOnly = True
        Me.txtExtraExcludeRules.Size = New System.Drawing.Size(172, 22)
        Me.txtExtraExcludeRules.TabIndex = 8
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.BackColor = System.Drawing.Color.Transparent
        Me.Label33.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.Location = New System.Drawing.Point(380, 292)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(117, 18)
        Me.Label33.TabIndex = 7
        Me.Label33.Text = "Exclude Rules:"
        '
        'txtExtraCommands
        '
        Me.txtExtraCommands.Location = New System.Drawing.Point(615, 256)
        Me.txtExtraCommands.Name = "txtExtraCommands"
        Me.txtExtraCommands.ReadOnly = True
        Me.txtExtraCommands.Size = New System.Drawing.Size(172, 22)
        Me.txtExtraCommands.TabIndex = 5
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.BackColor = System.Drawing.Color.Transparent
        Me.Label81.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.Location = New System.Drawing.Point(380, 256)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(176, 18)
        Me.Label81.TabIndex = 4
        Me.Label81.Text = "Pre && Post Commands:"
        '
        'cboExtraProcessorPriority
        '
        Me.cboExtraProcessorPriority.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExtraProcessorPriority.FormattingEnabled = True
        Me.cboExtraProcessorPriority.Items.AddRange(New Object() {"High", "Above Normal", m_strBACKUP_COMPRESSION_NORMAL, "Below Normal", "Low"})
        Me.cboExtraProcessorPriority.Location = New System.Drawing.Point(615, 220)
        Me.cboExtraProcessorPriority.Name = "cboExtraProcessorPriority"
        Me.cboExtraProcessorPriority.Size = New System.Drawing.Size(171, 22)
        Me.cboExtraProcessorPriority.TabIndex = 3
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.Color.Transparent
        Me.Label80.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.Location = New System.Drawing.Point(380, 220)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(150, 18)
        Me.Label80.TabIndex = 2
        Me.Label80.Text = "Processor Priority:"
        '
        'cboExtraVerification
        '
        Me.cboExtraVerification.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboExtraVerification.FormattingEnabled = True
        Me.cboExtraVerification.Items.AddRange(New Object() {"On", m_strEMAIL_NOTIFICATION_TYPE_OFF})
        Me.cboExtraVerification.Location = New System.Drawing.Point(615, 184)
        Me.cboExtraVerification.Name = "cboExtraVerification"
        Me.cboExtraVerification.Size = New System.Drawing.Size(75, 22)
        Me.cboExtraVerification.TabIndex = 1
        '
        'lblExtraVerification
        '
        Me.lblExtraVerification.AutoSize = True
        Me.lblExtraVerification.BackColor = System.Drawing.Color.Transparent
        Me.lblExtraVerification.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtraVerification.Location = New System.Drawing.Point(380, 184)
        Me.lblExtraVerification.Name = "lblExtraVerification"
        Me.lblExtraVerification.Size = New System.Drawing.Size(101, 18)
        Me.lblExtraVerification.TabIndex = 0
        Me.lblExtraVerification.Text = "Verification:"
        '
        'upbExtraEditCommands
        '
        Me.upbExtraEditCommands.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbExtraEditCommands.AutoSizeToImage = True
        Me.upbExtraEditCommands.BackColor = System.Drawing.Color.Transparent
        Me.upbExtraEditCommands.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbExtraEditCommands.FlatAppearance.BorderSize = 0
        Me.upbExtraEditCommands.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbExtraEditCommands.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbExtraEditCommands.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbExtraEditCommands.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbExtraEditCommands.Image = My.Resources.Resources.simple_button_edit
        Me.upbExtraEditCommands.Location = New System.Drawing.Point(798, 257)
        Me.upbExtraEditCommands.MouseDownImage = My.Resources.Resources.simple_button_edit_md
        Me.upbExtraEditCommands.MouseHoverImage = My.Resources.Resources.simple_button_edit_mo
        Me.upbExtraEditCommands.Name = "upbExtraEditCommands"
        Me.upbExtraEditCommands.NormalImage = My.Resources.Resources.simple_button_edit
        Me.upbExtraEditCommands.Size = New System.Drawing.Size(76, 23)
        Me.upbExtraEditCommands.TabIndex = 6
        Me.upbExtraEditCommands.UseVisualStyleBackColor = False
        '
        'uscExtraSettings
        '
        Me.uscExtraSettings.BackButtonVisible = False
        Me.uscExtraSettings.BackColor = System.Drawing.Color.Transparent
        Me.uscExtraSettings.BubbleImage = My.Resources.Resources.bub_config
        Me.uscExtraSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscExtraSettings.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscExtraSettings.HelpLinkText = "Help me"
        Me.uscExtraSettings.HideHelpLink = False
        Me.uscExtraSettings.HideIONGuy = False
        Me.uscExtraSettings.HideNavigationButtons = False
        Me.uscExtraSettings.Location = New System.Drawing.Point(0, 0)
        Me.uscExtraSettings.Name = "uscExtraSettings"
        Me.uscExtraSettings.Size = New System.Drawing.Size(897, 450)
        Me.uscExtraSettings.TabIndex = 10
        '
        'tabJobConfirm
        '
        Me.tabJobConfirm.Controls.Add(Me.rtbSimpleConfirmMessage)
        Me.tabJobConfirm.Controls.Add(Me.lnkSimpleConfirmChangeMonitoringState)
        Me.tabJobConfirm.Controls.Add(Me.lblSimpleConfirmMonitoringState)
        Me.tabJobConfirm.Controls.Add(Me.Label10)
        Me.tabJobConfirm.Controls.Add(Me.upbJobConfirmBack)
        Me.tabJobConfirm.Controls.Add(Me.upbJobSave)
        Me.tabJobConfirm.Controls.Add(Me.uscConfirm)
        Me.tabJobConfirm.Location = New System.Drawing.Point(4, 23)
        Me.tabJobConfirm.Name = "tabJobConfirm"
        Me.tabJobConfirm.Size = New System.Drawing.Size(897, 450)
        Me.tabJobConfirm.TabIndex = 30
        Me.tabJobConfirm.Text = "Confirm"
        Me.tabJobConfirm.UseVisualStyleBackColor = True
        '
        'rtbSimpleConfirmMessage
        '
        Me.rtbSimpleConfirmMessage.DetectUrls = False
        Me.rtbSimpleConfirmMessage.Location = New System.Drawing.Point(359, 131)
        Me.rtbSimpleConfirmMessage.Name = "rtbSimpleConfirmMessage"
        Me.rtbSimpleConfirmMessage.ReadOnly = True
        Me.rtbSimpleConfirmMessage.Size = New System.Drawing.Size(487, 213)
        Me.rtbSimpleConfirmMessage.TabIndex = 3
        Me.rtbSimpleConfirmMessage.TabStop = False
        Me.rtbSimpleConfirmMessage.Text = ""
        '
        'lnkSimpleConfirmChangeMonitoringState
        '
        Me.lnkSimpleConfirmChangeMonitoringState.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lnkSimpleConfirmChangeMonitoringState.BackColor = System.Drawing.Color.Transparent
        Me.lnkSimpleConfirmChangeMonitoringState.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lnkSimpleConfirmChangeMonitoringState.LinkColor = System.Drawing.Color.Blue
        Me.lnkSimpleConfirmChangeMonitoringState.Location = New System.Drawing.Point(164, 355)
        Me.lnkSimpleConfirmChangeMonitoringState.Name = "lnkSimpleConfirmChangeMonitoringState"
        Me.lnkSimpleConfirmChangeMonitoringState.Size = New System.Drawing.Size(163, 19)
        Me.lnkSimpleConfirmChangeMonitoringState.TabIndex = 2
        Me.lnkSimpleConfirmChangeMonitoringState.TabStop = True
        Me.lnkSimpleConfirmChangeMonitoringState.Text = "Click here to change"
        Me.lnkSimpleConfirmChangeMonitoringState.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblSimpleConfirmMonitoringState
        '
        Me.lblSimpleConfirmMonitoringState.BackColor = System.Drawing.Color.Transparent
        Me.lblSimpleConfirmMonitoringState.Font = New System.Drawing.Font("Tahoma", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSimpleConfirmMonitoringState.Location = New System.Drawing.Point(164, 325)
        Me.lblSimpleConfirmMonitoringState.Name = "lblSimpleConfirmMonitoringState"
        Me.lblSimpleConfirmMonitoringState.Size = New System.Drawing.Size(163, 32)
        Me.lblSimpleConfirmMonitoringState.TabIndex = 1
        Me.lblSimpleConfirmMonitoringState.Text = "#OFF"
        Me.lblSimpleConfirmMonitoringState.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(164, 302)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(163, 30)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Monitoring is currently"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'upbJobConfirmBack
        '
        Me.upbJobConfirmBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbJobConfirmBack.AutoSizeToImage = True
        Me.upbJobConfirmBack.BackColor = System.Drawing.Color.Transparent
        Me.upbJobConfirmBack.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbJobConfirmBack.FlatAppearance.BorderSize = 0
        Me.upbJobConfirmBack.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbJobConfirmBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbJobConfirmBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbJobConfirmBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbJobConfirmBack.Image = My.Resources.Resources.button_nowait
        Me.upbJobConfirmBack.Location = New System.Drawing.Point(467, 391)
        Me.upbJobConfirmBack.MouseDownImage = My.Resources.Resources.button_nowait_md
        Me.upbJobConfirmBack.MouseHoverImage = My.Resources.Resources.button_nowait_mo
        Me.upbJobConfirmBack.Name = "upbJobConfirmBack"
        Me.upbJobConfirmBack.NormalImage = My.Resources.Resources.button_nowait
        Me.upbJobConfirmBack.Size = New System.Drawing.Size(270, 33)
        Me.upbJobConfirmBack.TabIndex = 5
        Me.upbJobConfirmBack.UseVisualStyleBackColor = False
        '
        'upbJobSave
        '
        Me.upbJobSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbJobSave.AutoSizeToImage = True
        Me.upbJobSave.BackColor = System.Drawing.Color.Transparent
        Me.upbJobSave.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbJobSave.FlatAppearance.BorderSize = 0
        Me.upbJobSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbJobSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbJobSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbJobSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbJobSave.Image = My.Resources.Resources.simple_btn_confirm_save
        Me.upbJobSave.Location = New System.Drawing.Point(467, 354)
        Me.upbJobSave.MouseDownImage = My.Resources.Resources.simple_btn_confirm_save_md
        Me.upbJobSave.MouseHoverImage = My.Resources.Resources.simple_btn_confirm_save_mo
        Me.upbJobSave.Name = "upbJobSave"
        Me.upbJobSave.NormalImage = My.Resources.Resources.simple_btn_confirm_save
        Me.upbJobSave.Size = New System.Drawing.Size(271, 31)
        Me.upbJobSave.TabIndex = 4
        Me.upbJobSave.UseVisualStyleBackColor = False
        '
        'uscConfirm
        '
        Me.uscConfirm.BackButtonVisible = False
        Me.uscConfirm.BackColor = System.Drawing.Color.Transparent
        Me.uscConfirm.BubbleImage = My.Resources.Resources.congrats_bubble
        Me.uscConfirm.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscConfirm.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscConfirm.HelpLinkText = ""
        Me.uscConfirm.HideHelpLink = False
        Me.uscConfirm.HideIONGuy = False
        Me.uscConfirm.HideNavigationButtons = True
        Me.uscConfirm.Location = New System.Drawing.Point(0, 0)
        Me.uscConfirm.Name = "uscConfirm"
        Me.uscConfirm.Size = New System.Drawing.Size(897, 450)
        Me.uscConfirm.TabIndex = 6
        '
        'tabJobDone
        '
        Me.tabJobDone.Controls.Add(Me.upbSimpleWhatNowRun)
        Me.tabJobDone.Controls.Add(Me.upbSimpleWhatNowDone)
        Me.tabJobDone.Controls.Add(Me.upbSimpleWhatNowCreateAnother)
        Me.tabJobDone.Controls.Add(Me.uscWhatNow)
        Me.tabJobDone.Location = New System.Drawing.Point(4, 23)
        Me.tabJobDone.Name = "tabJobDone"
        Me.tabJobDone.Size = New System.Drawing.Size(897, 450)
        Me.tabJobDone.TabIndex = 29
        Me.tabJobDone.Text = "What Now?"
        Me.tabJobDone.UseVisualStyleBackColor = True
        '
        'upbSimpleWhatNowRun
        '
        Me.upbSimpleWhatNowRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSimpleWhatNowRun.AutoSizeToImage = True
        Me.upbSimpleWhatNowRun.BackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowRun.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSimpleWhatNowRun.FlatAppearance.BorderSize = 0
        Me.upbSimpleWhatNowRun.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowRun.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowRun.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowRun.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSimpleWhatNowRun.Image = My.Resources.Resources.simple_btn_whatnow_run
        Me.upbSimpleWhatNowRun.Location = New System.Drawing.Point(471, 190)
        Me.upbSimpleWhatNowRun.MouseDownImage = My.Resources.Resources.simple_btn_whatnow_run_md
        Me.upbSimpleWhatNowRun.MouseHoverImage = My.Resources.Resources.simple_btn_whatnow_run_mo
        Me.upbSimpleWhatNowRun.Name = "upbSimpleWhatNowRun"
        Me.upbSimpleWhatNowRun.NormalImage = My.Resources.Resources.simple_btn_whatnow_run
        Me.upbSimpleWhatNowRun.Size = New System.Drawing.Size(271, 31)
        Me.upbSimpleWhatNowRun.TabIndex = 0
        Me.upbSimpleWhatNowRun.UseVisualStyleBackColor = False
        '
        'upbSimpleWhatNowDone
        '
        Me.upbSimpleWhatNowDone.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSimpleWhatNowDone.AutoSizeToImage = True
        Me.upbSimpleWhatNowDone.BackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowDone.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSimpleWhatNowDone.FlatAppearance.BorderSize = 0
        Me.upbSimpleWhatNowDone.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowDone.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowDone.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowDone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSimpleWhatNowDone.Image = My.Resources.Resources.simple_btn_whatnow_done
        Me.upbSimpleWhatNowDone.Location = New System.Drawing.Point(471, 231)
        Me.upbSimpleWhatNowDone.MouseDownImage = My.Resources.Resources.simple_btn_whatnow_done_md
        Me.upbSimpleWhatNowDone.MouseHoverImage = My.Resources.Resources.simple_btn_whatnow_done_mo
        Me.upbSimpleWhatNowDone.Name = "upbSimpleWhatNowDone"
        Me.upbSimpleWhatNowDone.NormalImage = My.Resources.Resources.simple_btn_whatnow_done
        Me.upbSimpleWhatNowDone.Size = New System.Drawing.Size(271, 31)
        Me.upbSimpleWhatNowDone.TabIndex = 1
        Me.upbSimpleWhatNowDone.UseVisualStyleBackColor = False
        '
        'upbSimpleWhatNowCreateAnother
        '
        Me.upbSimpleWhatNowCreateAnother.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSimpleWhatNowCreateAnother.AutoSizeToImage = True
        Me.upbSimpleWhatNowCreateAnother.BackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowCreateAnother.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSimpleWhatNowCreateAnother.FlatAppearance.BorderSize = 0
        Me.upbSimpleWhatNowCreateAnother.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowCreateAnother.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowCreateAnother.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleWhatNowCreateAnother.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSimpleWhatNowCreateAnother.Image = My.Resources.Resources.simple_btn_whatnow_new
        Me.upbSimpleWhatNowCreateAnother.Location = New System.Drawing.Point(471, 272)
        Me.upbSimpleWhatNowCreateAnother.MouseDownImage = My.Resources.Resources.simple_btn_whatnow_new_md
        Me.upbSimpleWhatNowCreateAnother.MouseHoverImage = My.Resources.Resources.simple_btn_whatnow_new_mo
        Me.upbSimpleWhatNowCreateAnother.Name = "upbSimpleWhatNowCreateAnother"
        Me.upbSimpleWhatNowCreateAnother.NormalImage = My.Resources.Resources.simple_btn_whatnow_new
        Me.upbSimpleWhatNowCreateAnother.Size = New System.Drawing.Size(271, 31)
        Me.upbSimpleWhatNowCreateAnother.TabIndex = 2
        Me.upbSimpleWhatNowCreateAnother.UseVisualStyleBackColor = False
        '
        'uscWhatNow
        '
        Me.uscWhatNow.BackButtonVisible = False
        Me.uscWhatNow.BackColor = System.Drawing.Color.Transparent
        Me.uscWhatNow.BubbleImage = My.Resources.Resources.one_bubble
        Me.uscWhatNow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscWhatNow.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscWhatNow.HelpLinkText = "I would like to recommend ION to someone"
        Me.uscWhatNow.HideHelpLink = False
        Me.uscWhatNow.HideIONGuy = False
        Me.uscWhatNow.HideNavigationButtons = True
        Me.uscWhatNow.Location = New System.Drawing.Point(0, 0)
        Me.uscWhatNow.Name = "uscWhatNow"
        Me.uscWhatNow.Size = New System.Drawing.Size(897, 450)
        Me.uscWhatNow.TabIndex = 3
        '
        'tabRemotelyAccessed
        '
        Me.tabRemotelyAccessed.Controls.Add(Me.upbRemoteAccessTakeControlBack)
        Me.tabRemotelyAccessed.Controls.Add(Me.rtbRemotelyAccessedMsg)
        Me.tabRemotelyAccessed.Location = New System.Drawing.Point(4, 23)
        Me.tabRemotelyAccessed.Name = "tabRemotelyAccessed"
        Me.tabRemotelyAccessed.Size = New System.Drawing.Size(897, 450)
        Me.tabRemotelyAccessed.TabIndex = 34
        Me.tabRemotelyAccessed.Text = "Remotely Accessed"
        Me.tabRemotelyAccessed.UseVisualStyleBackColor = True
        '
        'upbRemoteAccessTakeControlBack
        '
        Me.upbRemoteAccessTakeControlBack.AutoSizeToImage = True
        Me.upbRemoteAccessTakeControlBack.BackColor = System.Drawing.Color.Transparent
        Me.upbRemoteAccessTakeControlBack.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRemoteAccessTakeControlBack.FlatAppearance.BorderSize = 0
        Me.upbRemoteAccessTakeControlBack.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRemoteAccessTakeControlBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRemoteAccessTakeControlBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRemoteAccessTakeControlBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRemoteAccessTakeControlBack.Image = My.Resources.Resources.btn_takeback
        Me.upbRemoteAccessTakeControlBack.Location = New System.Drawing.Point(319, 137)
        Me.upbRemoteAccessTakeControlBack.MouseDownImage = My.Resources.Resources.btn_takeback_md
        Me.upbRemoteAccessTakeControlBack.MouseHoverImage = My.Resources.Resources.btn_takeback_mo
        Me.upbRemoteAccessTakeControlBack.Name = "upbRemoteAccessTakeControlBack"
        Me.upbRemoteAccessTakeControlBack.NormalImage = My.Resources.Resources.btn_takeback
        Me.upbRemoteAccessTakeControlBack.Size = New System.Drawing.Size(272, 32)
        Me.upbRemoteAccessTakeControlBack.TabIndex = 2
        Me.upbRemoteAccessTakeControlBack.UseVisualStyleBackColor = True
        '
        'rtbRemotelyAccessedMsg
        '
        Me.rtbRemotelyAccessedMsg.BackColor = System.Drawing.SystemColors.ControlLight
        Me.rtbRemotelyAccessedMsg.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbRemotelyAccessedMsg.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbRemotelyAccessedMsg.Location = New System.Drawing.Point(189, 49)
        Me.rtbRemotelyAccessedMsg.Name = "rtbRemotelyAccessedMsg"
        Me.rtbRemotelyAccessedMsg.ReadOnly = True
        Me.rtbRemotelyAccessedMsg.Size = New System.Drawing.Size(527, 82)
        Me.rtbRemotelyAccessedMsg.TabIndex = 0
        Me.rtbRemotelyAccessedMsg.Text = "This station is currently being remotely accessed by another station.  To regain " & _
            "control click the button below."
        '
        'tabRestoreType
        '
        Me.tabRestoreType.Controls.Add(Me.upbRestoreBackup)
        Me.tabRestoreType.Controls.Add(Me.upbRestoreVersion)
        Me.tabRestoreType.Controls.Add(Me.uscRestoreType)
        Me.tabRestoreType.Location = New System.Drawing.Point(4, 23)
        Me.tabRestoreType.Name = "tabRestoreType"
        Me.tabRestoreType.Size = New System.Drawing.Size(897, 450)
        Me.tabRestoreType.TabIndex = 44
        Me.tabRestoreType.Text = "Type of Restore"
        Me.tabRestoreType.UseVisualStyleBackColor = True
        '
        'upbRestoreBackup
        '
        Me.upbRestoreBackup.AutoSizeToImage = True
        Me.upbRestoreBackup.BackColor = System.Drawing.Color.White
        Me.upbRestoreBackup.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRestoreBackup.FlatAppearance.BorderSize = 0
        Me.upbRestoreBackup.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbRestoreBackup.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbRestoreBackup.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbRestoreBackup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRestoreBackup.Image = My.Resources.Resources.btn_fullrestore
        Me.upbRestoreBackup.Location = New System.Drawing.Point(517, 254)
        Me.upbRestoreBackup.MouseDownImage = My.Resources.Resources.btn_fullrestore_md
        Me.upbRestoreBackup.MouseHoverImage = My.Resources.Resources.btn_fullrestore_mo
        Me.upbRestoreBackup.Name = "upbRestoreBackup"
        Me.upbRestoreBackup.NormalImage = My.Resources.Resources.btn_fullrestore
        Me.upbRestoreBackup.Size = New System.Drawing.Size(246, 81)
        Me.upbRestoreBackup.TabIndex = 2
        Me.upbRestoreBackup.UseVisualStyleBackColor = False
        '
        'upbRestoreVersion
        '
        Me.upbRestoreVersion.AutoSizeToImage = True
        Me.upbRestoreVersion.BackColor = System.Drawing.Color.White
        Me.upbRestoreVersion.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRestoreVersion.FlatAppearance.BorderSize = 0
        Me.upbRestoreVersion.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbRestoreVersion.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbRestoreVersion.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbRestoreVersion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRestoreVersion.Image = My.Resources.Resources.btn_versionrestore
        Me.upbRestoreVersion.Location = New System.Drawing.Point(517, 167)
        Me.upbRestoreVersion.MouseDownImage = My.Resources.Resources.btn_versionrestore_md
        Me.upbRestoreVersion.MouseHoverImage = My.Resources.Resources.btn_versionrestore_mo
        Me.upbRestoreVersion.Name = "upbRestoreVersion"
        Me.upbRestoreVersion.NormalImage = My.Resources.Resources.btn_versionrestore
        Me.upbRestoreVersion.Size = New System.Drawing.Size(246, 81)
        Me.upbRestoreVersion.TabIndex = 1
        Me.upbRestoreVersion.UseVisualStyleBackColor = False
        '
        'uscRestoreType
        '
        Me.uscRestoreType.BackButtonVisible = False
        Me.uscRestoreType.BackColor = System.Drawing.Color.White
        Me.uscRestoreType.BubbleImage = My.Resources.Resources.bub_restoretype
        Me.uscRestoreType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscRestoreType.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscRestoreType.HelpLinkText = "Help me"
        Me.uscRestoreType.HideHelpLink = False
        Me.uscRestoreType.HideIONGuy = False
        Me.uscRestoreType.HideNavigationButtons = True
        Me.uscRestoreType.Location = New System.Drawing.Point(0, 0)
        Me.uscRestoreType.Name = "uscRestoreType"
        Me.uscRestoreType.Size = New System.Drawing.Size(897, 450)
        Me.uscRestoreType.TabIndex = 0
        '
        'tabRestoreStart
        '
        Me.tabRestoreStart.Controls.Add(Me.dgvRestoreChooseBackup)
        Me.tabRestoreStart.Controls.Add(Me.Label7)
        Me.tabRestoreStart.Controls.Add(Me.grpRestoreStats)
        Me.tabRestoreStart.Controls.Add(Me.cboRestoreChooseJob)
        Me.tabRestoreStart.Controls.Add(Me.Label92)
        Me.tabRestoreStart.Controls.Add(Me.rtbStartRestoreMessage)
        Me.tabRestoreStart.Controls.Add(Me.uscRestoreChoose)
        Me.tabRestoreStart.Location = New System.Drawing.Point(4, 23)
        Me.tabRestoreStart.Name = "tabRestoreStart"
        Me.tabRestoreStart.Size = New System.Drawing.Size(897, 450)
        Me.tabRestoreStart.TabIndex = 23
        Me.tabRestoreStart.Text = "Start Restore"
        Me.tabRestoreStart.UseVisualStyleBackColor = True
        '
        'dgvRestoreChooseBackup
        '
        Me.dgvRestoreChooseBackup.AllowUserToAddRows = False
        Me.dgvRestoreChooseBackup.AllowUserToDeleteRows = False
        Me.dgvRestoreChooseBackup.BackgroundColor = System.Drawing.Color.White
        Me.dgvRestoreChooseBackup.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvRestoreChooseBackup.Location = New System.Drawing.Point(347, 248)
        Me.dgvRestoreChooseBackup.MultiSelect = False
        Me.dgvRestoreChooseBackup.Name = "dgvRestoreChooseBackup"
        Me.dgvRestoreChooseBackup.ReadOnly = True
        Me.dgvRestoreChooseBackup.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRestoreChooseBackup.Size = New System.Drawing.Size(529, 145)
        Me.dgvRestoreChooseBackup.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(344, 227)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 18)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Choose Backup"
        '
        'grpRestoreStats
        '
        Me.grpRestoreStats.BackColor = System.Drawing.Color.White
        Me.grpRestoreStats.Controls.Add(Me.txtRestoreBackupDestination)
        Me.grpRestoreStats.Controls.Add(Me.Label86)
        Me.grpRestoreStats.Controls.Add(Me.txtRestoreBackupType)
        Me.grpRestoreStats.Controls.Add(Me.Label91)
        Me.grpRestoreStats.Location = New System.Drawing.Point(347, 117)
        Me.grpRestoreStats.Name = "grpRestoreStats"
        Me.grpRestoreStats.Size = New System.Drawing.Size(529, 86)
        Me.grpRestoreStats.TabIndex = 5
        Me.grpRestoreStats.TabStop = False
        '
        'txtRestoreBackupDestination
        '
        Me.txtRestoreBackupDestination.BackColor = System.Drawing.Color.White
        Me.txtRestoreBackupDestination.Enabled = False
        Me.txtRestoreBackupDestination.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRestoreBackupDestination.Location = New System.Drawing.Point(144, 53)
        Me.txtRestoreBackupDestination.MaxLength = 50
        Me.txtRestoreBackupDestination.Name = "txtRestoreBackupDestination"
        Me.txtRestoreBackupDestination.ReadOnly = True
        Me.txtRestoreBackupDestination.Size = New System.Drawing.Size(379, 26)
        Me.txtRestoreBackupDestination.TabIndex = 9
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.BackColor = System.Drawing.Color.Transparent
        Me.Label86.Enabled = False
        Me.Label86.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.Location = New System.Drawing.Point(15, 56)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(94, 18)
        Me.Label86.TabIndex = 8
        Me.Label86.Text = "Destination"
        '
        'txtRestoreBackupType
        '
        Me.txtRestoreBackupType.BackColor = System.Drawing.Color.White
        Me.txtRestoreBackupType.Enabled = False
        Me.txtRestoreBackupType.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRestoreBackupType.Location = New System.Drawing.Point(144, 21)
        Me.txtRestoreBackupType.MaxLength = 50
        Me.txtRestoreBackupType.Name = "txtRestoreBackupType"
        Me.txtRestoreBackupType.ReadOnly = True
        Me.txtRestoreBackupType.Size = New System.Drawing.Size(379, 26)
        Me.txtRestoreBackupType.TabIndex = 1
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.BackColor = System.Drawing.Color.Transparent
        Me.Label91.Enabled = False
        Me.Label91.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.Location = New System.Drawing.Point(15, 24)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(44, 18)
        Me.Label91.TabIndex = 0
        Me.Label91.Text = "Type"
        '
        'cboRestoreChooseJob
        '
        Me.cboRestoreChooseJob.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRestoreChooseJob.FormattingEnabled = True
        Me.cboRestoreChooseJob.Location = New System.Drawing.Point(519, 89)
        Me.cboRestoreChooseJob.Name = "cboRestoreChooseJob"
        Me.cboRestoreChooseJob.Size = New System.Drawing.Size(351, 22)
        Me.cboRestoreChooseJob.TabIndex = 4
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.BackColor = System.Drawing.Color.White
        Me.Label92.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.Location = New System.Drawing.Point(344, 89)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(92, 18)
        Me.Label92.TabIndex = 3
        Me.Label92.Text = "Choose Job"
        '
        'rtbStartRestoreMessage
        '
        Me.rtbStartRestoreMessage.BackColor = System.Drawing.Color.White
        Me.rtbStartRestoreMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbStartRestoreMessage.Location = New System.Drawing.Point(347, 14)
        Me.rtbStartRestoreMessage.Name = "rtbStartRestoreMessage"
        Me.rtbStartRestoreMessage.ReadOnly = True
        Me.rtbStartRestoreMessage.Size = New System.Drawing.Size(527, 63)
        Me.rtbStartRestoreMessage.TabIndex = 1
        Me.rtbStartRestoreMessage.Text = "Choose which type of job you would like to restore.  For more information on back" & _
            "up and restore procedures please go to http://backupvendor.example/bestpractices.as" & _
            "px"
        '
        'uscRestoreChoose
        '
        Me.uscRestoreChoose.BackButtonVisible = False
        Me.uscRestoreChoose.BackColor = System.Drawing.Color.White
        Me.uscRestoreChoose.BubbleImage = Nothing
        Me.uscRestoreChoose.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscRestoreChoose.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscRestoreChoose.HelpLinkText = "Help"
        Me.uscRestoreChoose.HideHelpLink = False
        Me.uscRestoreChoose.HideIONGuy = False
        Me.uscRestoreChoose.HideNavigationButtons = False
        Me.uscRestoreChoose.Location = New System.Drawing.Point(0, 0)
        Me.uscRestoreChoose.Name = "uscRestoreChoose"
        Me.uscRestoreChoose.Size = New System.Drawing.Size(897, 450)
        Me.uscRestoreChoose.TabIndex = 0
        '
        'tabRestoreWhat
        '
        Me.tabRestoreWhat.Controls.Add(Me.cboRestoreWhatShowType)
        Me.tabRestoreWhat.Controls.Add(Me.tbcRestoreWhat)
        Me.tabRestoreWhat.Controls.Add(Me.uscRestoreWhat)
        Me.tabRestoreWhat.Location = New System.Drawing.Point(4, 23)
        Me.tabRestoreWhat.Name = "tabRestoreWhat"
        Me.tabRestoreWhat.Size = New System.Drawing.Size(897, 450)
        Me.tabRestoreWhat.TabIndex = 21
        Me.tabRestoreWhat.Text = "What to Restore"
        Me.tabRestoreWhat.UseVisualStyleBackColor = True
        '
        'cboRestoreWhatShowType
        '
        Me.cboRestoreWhatShowType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRestoreWhatShowType.FormattingEnabled = True
        Me.cboRestoreWhatShowType.Location = New System.Drawing.Point(455, 383)
        Me.cboRestoreWhatShowType.Name = "cboRestoreWhatShowType"
        Me.cboRestoreWhatShowType.Size = New System.Drawing.Size(314, 22)
        Me.cboRestoreWhatShowType.TabIndex = 1
        Me.cboRestoreWhatShowType.Visible = False
        '
        'tbcRestoreWhat
        '
        Me.tbcRestoreWhat.Controls.Add(Me.tabRestoreWhatFiles)
        Me.tbcRestoreWhat.Controls.Add(Me.tabRestoreWhatDatabases)
        Me.tbcRestoreWhat.Location = New System.Drawing.Point(324, 14)
        Me.tbcRestoreWhat.Name = "tbcRestoreWhat"
        Me.tbcRestoreWhat.SelectedIndex = 0
        Me.tbcRestoreWhat.Size = New System.Drawing.Size(570, 363)
        Me.tbcRestoreWhat.TabIndex = 0
        '
        'tabRestoreWhatFiles
        '
        Me.tabRestoreWhatFiles.Controls.Add(Me.lnkWhatToRestoreExpandCollapse)
        Me.tabRestoreWhatFiles.Controls.Add(Me.ufiRestoreFiles)
        Me.tabRestoreWhatFiles.Controls.Add(Me.txtRestoreWhatFileSize)
        Me.tabRestoreWhatFiles.Controls.Add(Me.txtRestoreWhatFileCount)
        Me.tabRestoreWhatFiles.Controls.Add(Me.Label11)
        Me.tabRestoreWhatFiles.Controls.Add(Me.Label17)
        Me.tabRestoreWhatFiles.Location = New System.Drawing.Point(4, 23)
        Me.tabRestoreWhatFiles.Name = "tabRestoreWhatFiles"
        Me.tabRestoreWhatFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRestoreWhatFiles.Size = New System.Drawing.Size(562, 336)
        Me.tabRestoreWhatFiles.TabIndex = 0
        Me.tabRestoreWhatFiles.Text = "Files"
        Me.tabRestoreWhatFiles.UseVisualStyleBackColor = True
        '
        'lnkWhatToRestoreExpandCollapse
        '
        Me.lnkWhatToRestoreExpandCollapse.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkWhatToRestoreExpandCollapse.LinkColor = System.Drawing.Color.Blue
        Me.lnkWhatToRestoreExpandCollapse.Location = New System.Drawing.Point(287, 297)
        Me.lnkWhatToRestoreExpandCollapse.Name = "lnkWhatToRestoreExpandCollapse"
        Me.lnkWhatToRestoreExpandCollapse.Size = New System.Drawing.Size(89, 31)
        Me.lnkWhatToRestoreExpandCollapse.TabIndex = 5
        Me.lnkWhatToRestoreExpandCollapse.TabStop = True
        Me.lnkWhatToRestoreExpandCollapse.Text = "Expand all"
        Me.lnkWhatToRestoreExpandCollapse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ufiRestoreFiles
        '
        Me.ufiRestoreFiles.Dock = System.Windows.Forms.DockStyle.Top
        Me.ufiRestoreFiles.ImageIndex = 0
        Me.ufiRestoreFiles.Location = New System.Drawing.Point(3, 3)
        Me.ufiRestoreFiles.Name = "ufiRestoreFiles"
        Me.ufiRestoreFiles.SelectedImageIndex = 0
        Me.ufiRestoreFiles.Size = New System.Drawing.Size(556, 288)
        Me.ufiRestoreFiles.StateImageList = Me.imlState
        Me.ufiRestoreFiles.TabIndex = 0
        '
        'txtRestoreWhatFileSize
        '
        Me.txtRestoreWhatFileSize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRestoreWhatFileSize.Location = New System.Drawing.Point(198, 312)
        Me.txtRestoreWhatFileSize.Name = "txtRestoreWhatFileSize"
        Me.txtRestoreWhatFileSize.ReadOnly = True
        Me.txtRestoreWhatFileSize.Size = New System.Drawing.Size(83, 15)
        Me.txtRestoreWhatFileSize.TabIndex = 4
        Me.txtRestoreWhatFileSize.TabStop = False
        '
        'txtRestoreWhatFileCount
        '
        Me.txtRestoreWhatFileCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtRestoreWhatFileCount.Location = New System.Drawing.Point(198, 292)
        Me.txtRestoreWhatFileCount.Name = "txtRestoreWhatFileCount"
        Me.txtRestoreWhatFileCount.ReadOnly = True
        Me.txtRestoreWhatFileCount.Size = New System.Drawing.Size(83, 15)
        Me.txtRestoreWhatFileCount.TabIndex = 2
        Me.txtRestoreWhatFileCount.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 313)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(147, 13)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Estimated Total File Size:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.Location = New System.Drawing.Point(6, 294)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(156, 13)
        Me.Label17.TabIndex = 1
        Me.Label17.Text = "Estimated Number of Files:"
        '
        'tabRestoreWhatDatabases
        '
        Me.tabRestoreWhatDatabases.Controls.Add(Me.udiRestoreDBs)
        Me.tabRestoreWhatDatabases.Location = New System.Drawing.Point(4, 23)
        Me.tabRestoreWhatDatabases.Name = "tabRestoreWhatDatabases"
        Me.tabRestoreWhatDatabases.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRestoreWhatDatabases.Size = New System.Drawing.Size(562, 336)
        Me.tabRestoreWhatDatabases.TabIndex = 1
        Me.tabRestoreWhatDatabases.Text = "Databases"
        Me.tabRestoreWhatDatabases.UseVisualStyleBackColor = True
        '
        'udiRestoreDBs
        '
        Me.udiRestoreDBs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.udiRestoreDBs.ImageIndex = 0
        Me.udiRestoreDBs.Location = New System.Drawing.Point(3, 3)
        Me.udiRestoreDBs.Name = "udiRestoreDBs"
        Me.udiRestoreDBs.SelectedImageIndex = 0
        Me.udiRestoreDBs.Size = New System.Drawing.Size(556, 330)
        Me.udiRestoreDBs.StateImageList = Me.imlState
        Me.udiRestoreDBs.TabIndex = 9
        '
        'uscRestoreWhat
        '
        Me.uscRestoreWhat.BackButtonVisible = False
        Me.uscRestoreWhat.BackColor = System.Drawing.Color.White
        Me.uscRestoreWhat.BubbleImage = Nothing
        Me.uscRestoreWhat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscRestoreWhat.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscRestoreWhat.HelpLinkText = "Help"
        Me.uscRestoreWhat.HideHelpLink = False
        Me.uscRestoreWhat.HideIONGuy = False
        Me.uscRestoreWhat.HideNavigationButtons = False
    End Sub
End Class
