Partial Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizardGUI))
        Me.grpEmailNotificationSendPreferences.Controls.Add(Me.optEmailAnyNonMonitoredJob)
        Me.grpEmailNotificationSendPreferences.Controls.Add(Me.optEmailAnyMonitoredJob)
        Me.grpEmailNotificationSendPreferences.Controls.Add(Me.optEmailNone)
        Me.grpEmailNotificationSendPreferences.Controls.Add(Me.optEmailAnyJobs)
        Me.grpEmailNotificationSendPreferences.Location = New System.Drawing.Point(50, 89)
        Me.grpEmailNotificationSendPreferences.Name = "grpEmailNotificationSendPreferences"
        Me.grpEmailNotificationSendPreferences.Size = New System.Drawing.Size(760, 81)
        Me.grpEmailNotificationSendPreferences.TabIndex = 6
        Me.grpEmailNotificationSendPreferences.TabStop = False
        Me.grpEmailNotificationSendPreferences.Text = "Send me an email if..."
        '
        'chkEmailOnlyIfErrors
        '
        Me.chkEmailOnlyIfErrors.AutoSize = True
        Me.chkEmailOnlyIfErrors.Enabled = False
        Me.chkEmailOnlyIfErrors.Location = New System.Drawing.Point(502, 21)
        Me.chkEmailOnlyIfErrors.Name = "chkEmailOnlyIfErrors"
        Me.chkEmailOnlyIfErrors.Size = New System.Drawing.Size(199, 18)
        Me.chkEmailOnlyIfErrors.TabIndex = 4
        Me.chkEmailOnlyIfErrors.Text = "Only send email if job has errors"
        Me.chkEmailOnlyIfErrors.UseVisualStyleBackColor = True
        '
        'optEmailAnyNonMonitoredJob
        '
        Me.optEmailAnyNonMonitoredJob.AutoSize = True
        Me.optEmailAnyNonMonitoredJob.Enabled = False
        Me.optEmailAnyNonMonitoredJob.Location = New System.Drawing.Point(227, 45)
        Me.optEmailAnyNonMonitoredJob.Name = "optEmailAnyNonMonitoredJob"
        Me.optEmailAnyNonMonitoredJob.Size = New System.Drawing.Size(209, 18)
        Me.optEmailAnyNonMonitoredJob.TabIndex = 3
        Me.optEmailAnyNonMonitoredJob.TabStop = True
        Me.optEmailAnyNonMonitoredJob.Text = "After any non-monitored job runs"
        Me.optEmailAnyNonMonitoredJob.UseVisualStyleBackColor = True
        '
        'optEmailAnyMonitoredJob
        '
        Me.optEmailAnyMonitoredJob.AutoSize = True
        Me.optEmailAnyMonitoredJob.Enabled = False
        Me.optEmailAnyMonitoredJob.Location = New System.Drawing.Point(227, 21)
        Me.optEmailAnyMonitoredJob.Name = "optEmailAnyMonitoredJob"
        Me.optEmailAnyMonitoredJob.Size = New System.Drawing.Size(184, 18)
        Me.optEmailAnyMonitoredJob.TabIndex = 2
        Me.optEmailAnyMonitoredJob.TabStop = True
        Me.optEmailAnyMonitoredJob.Text = "After any monitored job runs"
        Me.optEmailAnyMonitoredJob.UseVisualStyleBackColor = True
        '
        'optEmailNone
        '
        Me.optEmailNone.AutoSize = True
        Me.optEmailNone.Checked = True
        Me.optEmailNone.Enabled = False
        Me.optEmailNone.Location = New System.Drawing.Point(18, 21)
        Me.optEmailNone.Name = "optEmailNone"
        Me.optEmailNone.Size = New System.Drawing.Size(54, 18)
        Me.optEmailNone.TabIndex = 0
        Me.optEmailNone.TabStop = True
        Me.optEmailNone.Text = m_strBACKUP_ENCRYPTION_NONE
        Me.optEmailNone.UseVisualStyleBackColor = True
        '
        'optEmailAnyJobs
        '
        Me.optEmailAnyJobs.AutoSize = True
        Me.optEmailAnyJobs.Enabled = False
        Me.optEmailAnyJobs.Location = New System.Drawing.Point(18, 45)
        Me.optEmailAnyJobs.Name = "optEmailAnyJobs"
        Me.optEmailAnyJobs.Size = New System.Drawing.Size(124, 18)
        Me.optEmailAnyJobs.TabIndex = 1
        Me.optEmailAnyJobs.TabStop = True
        Me.optEmailAnyJobs.Text = m_strEMAIL_NOTIFICATION_TYPE_JOB_ANY
        Me.optEmailAnyJobs.UseVisualStyleBackColor = True
        '
        'chkEmailNotificationDaily
        '
        Me.chkEmailNotificationDaily.AutoSize = True
        Me.chkEmailNotificationDaily.Enabled = False
        Me.chkEmailNotificationDaily.Location = New System.Drawing.Point(50, 27)
        Me.chkEmailNotificationDaily.Name = "chkEmailNotificationDaily"
        Me.chkEmailNotificationDaily.Size = New System.Drawing.Size(207, 18)
        Me.chkEmailNotificationDaily.TabIndex = 0
        Me.chkEmailNotificationDaily.Text = "Send me a daily report of activity"
        Me.chkEmailNotificationDaily.UseVisualStyleBackColor = True
        '
        'nudGSEmailInactivity
        '
        Me.nudGSEmailInactivity.Enabled = False
        Me.nudGSEmailInactivity.Location = New System.Drawing.Point(562, 53)
        Me.nudGSEmailInactivity.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.nudGSEmailInactivity.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudGSEmailInactivity.Name = "nudGSEmailInactivity"
        Me.nudGSEmailInactivity.Size = New System.Drawing.Size(67, 22)
        Me.nudGSEmailInactivity.TabIndex = 4
        Me.nudGSEmailInactivity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGSEmailInactivity.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkEmailInactivity
        '
        Me.chkEmailInactivity.AutoSize = True
        Me.chkEmailInactivity.Enabled = False
        Me.chkEmailInactivity.Location = New System.Drawing.Point(50, 54)
        Me.chkEmailInactivity.Name = "chkEmailInactivity"
        Me.chkEmailInactivity.Size = New System.Drawing.Size(434, 18)
        Me.chkEmailInactivity.TabIndex = 3
        Me.chkEmailInactivity.Text = "Send an email if ION does not contact main server for the following hours:"
        Me.chkEmailInactivity.UseVisualStyleBackColor = True
        '
        'dtpGSNotificationPreferredTime
        '
        Me.dtpGSNotificationPreferredTime.Enabled = False
        Me.dtpGSNotificationPreferredTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpGSNotificationPreferredTime.Location = New System.Drawing.Point(516, 24)
        Me.dtpGSNotificationPreferredTime.Name = "dtpGSNotificationPreferredTime"
        Me.dtpGSNotificationPreferredTime.ShowUpDown = True
        Me.dtpGSNotificationPreferredTime.Size = New System.Drawing.Size(113, 22)
        Me.dtpGSNotificationPreferredTime.TabIndex = 2
        '
        'lnkHelpEmailInactivity
        '
        Me.lnkHelpEmailInactivity.AutoSize = True
        Me.lnkHelpEmailInactivity.LinkColor = System.Drawing.Color.Blue
        Me.lnkHelpEmailInactivity.Location = New System.Drawing.Point(651, 55)
        Me.lnkHelpEmailInactivity.Name = "lnkHelpEmailInactivity"
        Me.lnkHelpEmailInactivity.Size = New System.Drawing.Size(122, 14)
        Me.lnkHelpEmailInactivity.TabIndex = 5
        Me.lnkHelpEmailInactivity.TabStop = True
        Me.lnkHelpEmailInactivity.Text = "How does this work?"
        '
        'lblNotificationPreferredTime
        '
        Me.lblNotificationPreferredTime.AutoSize = True
        Me.lblNotificationPreferredTime.Enabled = False
        Me.lblNotificationPreferredTime.Location = New System.Drawing.Point(330, 27)
        Me.lblNotificationPreferredTime.Name = "lblNotificationPreferredTime"
        Me.lblNotificationPreferredTime.Size = New System.Drawing.Size(154, 14)
        Me.lblNotificationPreferredTime.TabIndex = 1
        Me.lblNotificationPreferredTime.Text = "Preferred notification time:"
        '
        'tabEmailNotificationList
        '
        Me.tabEmailNotificationList.BackColor = System.Drawing.Color.Transparent
        Me.tabEmailNotificationList.Controls.Add(Me.grpEmailNotficationAddresses)
        Me.tabEmailNotificationList.Controls.Add(Me.cboEmailNotificationSubject)
        Me.tabEmailNotificationList.Controls.Add(Me.Label97)
        Me.tabEmailNotificationList.Location = New System.Drawing.Point(4, 23)
        Me.tabEmailNotificationList.Name = "tabEmailNotificationList"
        Me.tabEmailNotificationList.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEmailNotificationList.Size = New System.Drawing.Size(844, 195)
        Me.tabEmailNotificationList.TabIndex = 0
        Me.tabEmailNotificationList.Text = "Email List"
        Me.tabEmailNotificationList.UseVisualStyleBackColor = True
        '
        'grpEmailNotficationAddresses
        '
        Me.grpEmailNotficationAddresses.Controls.Add(Me.btnEmailNotificationAdd)
        Me.grpEmailNotficationAddresses.Controls.Add(Me.btnEmailNotificationRemove)
        Me.grpEmailNotficationAddresses.Controls.Add(Me.lvwEmailNotificationAddresses)
        Me.grpEmailNotficationAddresses.Location = New System.Drawing.Point(38, 47)
        Me.grpEmailNotficationAddresses.Name = "grpEmailNotficationAddresses"
        Me.grpEmailNotficationAddresses.Size = New System.Drawing.Size(768, 110)
        Me.grpEmailNotficationAddresses.TabIndex = 14
        Me.grpEmailNotficationAddresses.TabStop = False
        Me.grpEmailNotficationAddresses.Text = "Send Notification to the following email addresses (up to 3 max)"
        '
        'btnEmailNotificationAdd
        '
        Me.btnEmailNotificationAdd.Enabled = False
        Me.btnEmailNotificationAdd.Image = My.Resources.Resources.BringToFrontHS
        Me.btnEmailNotificationAdd.Location = New System.Drawing.Point(716, 22)
        Me.btnEmailNotificationAdd.Name = "btnEmailNotificationAdd"
        Me.btnEmailNotificationAdd.Size = New System.Drawing.Size(30, 26)
        Me.btnEmailNotificationAdd.TabIndex = 1
        Me.btnEmailNotificationAdd.UseVisualStyleBackColor = True
        '
        'btnEmailNotificationRemove
        '
        Me.btnEmailNotificationRemove.Enabled = False
        Me.btnEmailNotificationRemove.ImageIndex = 1
        Me.btnEmailNotificationRemove.ImageList = Me.imlWizard
        Me.btnEmailNotificationRemove.Location = New System.Drawing.Point(716, 54)
        Me.btnEmailNotificationRemove.Name = "btnEmailNotificationRemove"
        Me.btnEmailNotificationRemove.Size = New System.Drawing.Size(30, 26)
        Me.btnEmailNotificationRemove.TabIndex = 2
        Me.btnEmailNotificationRemove.UseVisualStyleBackColor = True
        '
        'lvwEmailNotificationAddresses
        '
        Me.lvwEmailNotificationAddresses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colGSNotificationName, Me.colGSNotificationEmail})
        Me.lvwEmailNotificationAddresses.Enabled = False
        Me.lvwEmailNotificationAddresses.FullRowSelect = True
        Me.lvwEmailNotificationAddresses.GridLines = True
        Me.lvwEmailNotificationAddresses.Location = New System.Drawing.Point(0, 22)
        Me.lvwEmailNotificationAddresses.Name = "lvwEmailNotificationAddresses"
        Me.lvwEmailNotificationAddresses.Size = New System.Drawing.Size(710, 84)
        Me.lvwEmailNotificationAddresses.TabIndex = 0
        Me.lvwEmailNotificationAddresses.UseCompatibleStateImageBehavior = False
        Me.lvwEmailNotificationAddresses.View = System.Windows.Forms.View.Details
        '
        'colGSNotificationName
        '
        Me.colGSNotificationName.Text = "Name"
        Me.colGSNotificationName.Width = 243
        '
        'colGSNotificationEmail
        '
        Me.colGSNotificationEmail.Text = "Email"
        Me.colGSNotificationEmail.Width = 446
        '
        'cboEmailNotificationSubject
        '
        Me.cboEmailNotificationSubject.Enabled = False
        Me.cboEmailNotificationSubject.FormattingEnabled = True
        Me.cboEmailNotificationSubject.Location = New System.Drawing.Point(143, 16)
        Me.cboEmailNotificationSubject.Name = "cboEmailNotificationSubject"
        Me.cboEmailNotificationSubject.Size = New System.Drawing.Size(663, 22)
        Me.cboEmailNotificationSubject.TabIndex = 13
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Enabled = False
        Me.Label97.Location = New System.Drawing.Point(35, 19)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(84, 14)
        Me.Label97.TabIndex = 12
        Me.Label97.Text = "Email Subject:"
        '
        'tabMonitoringPhone
        '
        Me.tabMonitoringPhone.BackColor = System.Drawing.Color.Transparent
        Me.tabMonitoringPhone.Controls.Add(Me.PictureBox6)
        Me.tabMonitoringPhone.Controls.Add(Me.lnkMonitoringPhoneMsg)
        Me.tabMonitoringPhone.Controls.Add(Me.rtbMonitoringPhoneMsg)
        Me.tabMonitoringPhone.Controls.Add(Me.picION)
        Me.tabMonitoringPhone.Location = New System.Drawing.Point(4, 23)
        Me.tabMonitoringPhone.Name = "tabMonitoringPhone"
        Me.tabMonitoringPhone.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMonitoringPhone.Size = New System.Drawing.Size(867, 303)
        Me.tabMonitoringPhone.TabIndex = 1
        Me.tabMonitoringPhone.Text = "Phone Notifications"
        Me.tabMonitoringPhone.UseVisualStyleBackColor = True
        '
        'PictureBox6
        '
        Me.PictureBox6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox6.Image = My.Resources.Resources.notification_bub_phone
        Me.PictureBox6.Location = New System.Drawing.Point(336, 0)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(400, 171)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox6.TabIndex = 6
        Me.PictureBox6.TabStop = False
        '
        'lnkMonitoringPhoneMsg
        '
        Me.lnkMonitoringPhoneMsg.AutoSize = True
        Me.lnkMonitoringPhoneMsg.Location = New System.Drawing.Point(387, 265)
        Me.lnkMonitoringPhoneMsg.Name = "lnkMonitoringPhoneMsg"
        Me.lnkMonitoringPhoneMsg.Size = New System.Drawing.Size(296, 14)
        Me.lnkMonitoringPhoneMsg.TabIndex = 1
        Me.lnkMonitoringPhoneMsg.TabStop = True
        Me.lnkMonitoringPhoneMsg.Text = "Configure phone notification settings for my account"
        '
        'rtbMonitoringPhoneMsg
        '
        Me.rtbMonitoringPhoneMsg.Location = New System.Drawing.Point(334, 177)
        Me.rtbMonitoringPhoneMsg.Name = "rtbMonitoringPhoneMsg"
        Me.rtbMonitoringPhoneMsg.Size = New System.Drawing.Size(400, 85)
        Me.rtbMonitoringPhoneMsg.TabIndex = 0
        Me.rtbMonitoringPhoneMsg.Text = ""
        '
        'picION
        '
        Me.picION.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picION.Image = My.Resources.Resources.ionicon
        Me.picION.Location = New System.Drawing.Point(53, 0)
        Me.picION.Name = "picION"
        Me.picION.Size = New System.Drawing.Size(149, 313)
        Me.picION.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picION.TabIndex = 3
        Me.picION.TabStop = False
        '
        'tabMonitoringWeb
        '
        Me.tabMonitoringWeb.BackColor = System.Drawing.Color.Transparent
        Me.tabMonitoringWeb.Controls.Add(Me.PictureBox7)
        Me.tabMonitoringWeb.Controls.Add(Me.lnkMonitoringWebDashboard)
        Me.tabMonitoringWeb.Controls.Add(Me.Label95)
        Me.tabMonitoringWeb.Controls.Add(Me.lnkMonitoringWebAllComputersWeek)
        Me.tabMonitoringWeb.Controls.Add(Me.Label54)
        Me.tabMonitoringWeb.Controls.Add(Me.lnkMonitoringWebAllComputersToday)
        Me.tabMonitoringWeb.Controls.Add(Me.Label55)
        Me.tabMonitoringWeb.Controls.Add(Me.lnkMonitoringWebThisComputerWeek)
        Me.tabMonitoringWeb.Controls.Add(Me.Label51)
        Me.tabMonitoringWeb.Controls.Add(Me.lnkMonitoringWebThisComputerToday)
        Me.tabMonitoringWeb.Controls.Add(Me.Label44)
        Me.tabMonitoringWeb.Controls.Add(Me.PictureBox3)
        Me.tabMonitoringWeb.Location = New System.Drawing.Point(4, 23)
        Me.tabMonitoringWeb.Name = "tabMonitoringWeb"
        Me.tabMonitoringWeb.Size = New System.Drawing.Size(867, 303)
        Me.tabMonitoringWeb.TabIndex = 3
        Me.tabMonitoringWeb.Text = "Website Access"
        Me.tabMonitoringWeb.UseVisualStyleBackColor = True
        '
        'PictureBox7
        '
        Me.PictureBox7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox7.Image = My.Resources.Resources.notification_bub_web
        Me.PictureBox7.Location = New System.Drawing.Point(336, 0)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(400, 171)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox7.TabIndex = 15
        Me.PictureBox7.TabStop = False
        '
        'lnkMonitoringWebDashboard
        '
        Me.lnkMonitoringWebDashboard.Location = New System.Drawing.Point(470, 257)
        Me.lnkMonitoringWebDashboard.Name = "lnkMonitoringWebDashboard"
        Me.lnkMonitoringWebDashboard.Size = New System.Drawing.Size(136, 20)
        Me.lnkMonitoringWebDashboard.TabIndex = 5
        Me.lnkMonitoringWebDashboard.TabStop = True
        Me.lnkMonitoringWebDashboard.Text = "Click Here"
        Me.lnkMonitoringWebDashboard.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label95
        '
        Me.Label95.Location = New System.Drawing.Point(470, 235)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(136, 18)
        Me.Label95.TabIndex = 4
        Me.Label95.Text = "View my dashboard"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnkMonitoringWebAllComputersWeek
        '
        Me.lnkMonitoringWebAllComputersWeek.Location = New System.Drawing.Point(612, 257)
        Me.lnkMonitoringWebAllComputersWeek.Name = "lnkMonitoringWebAllComputersWeek"
        Me.lnkMonitoringWebAllComputersWeek.Size = New System.Drawing.Size(252, 20)
        Me.lnkMonitoringWebAllComputersWeek.TabIndex = 9
        Me.lnkMonitoringWebAllComputersWeek.TabStop = True
        Me.lnkMonitoringWebAllComputersWeek.Text = "Click Here"
        Me.lnkMonitoringWebAllComputersWeek.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(612, 235)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(252, 18)
        Me.Label54.TabIndex = 8
        Me.Label54.Text = "View last 7 days for all computers"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnkMonitoringWebAllComputersToday
        '
        Me.lnkMonitoringWebAllComputersToday.Location = New System.Drawing.Point(612, 204)
        Me.lnkMonitoringWebAllComputersToday.Name = "lnkMonitoringWebAllComputersToday"
        Me.lnkMonitoringWebAllComputersToday.Size = New System.Drawing.Size(252, 19)
        Me.lnkMonitoringWebAllComputersToday.TabIndex = 7
        Me.lnkMonitoringWebAllComputersToday.TabStop = True
        Me.lnkMonitoringWebAllComputersToday.Text = "Click Here"
        Me.lnkMonitoringWebAllComputersToday.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(612, 182)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(252, 22)
        Me.Label55.TabIndex = 6
        Me.Label55.Text = "View today's report for all computers"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnkMonitoringWebThisComputerWeek
        '
        Me.lnkMonitoringWebThisComputerWeek.Location = New System.Drawing.Point(206, 257)
        Me.lnkMonitoringWebThisComputerWeek.Name = "lnkMonitoringWebThisComputerWeek"
        Me.lnkMonitoringWebThisComputerWeek.Size = New System.Drawing.Size(258, 20)
        Me.lnkMonitoringWebThisComputerWeek.TabIndex = 3
        Me.lnkMonitoringWebThisComputerWeek.TabStop = True
        Me.lnkMonitoringWebThisComputerWeek.Text = "Click Here"
        Me.lnkMonitoringWebThisComputerWeek.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(206, 235)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(258, 18)
        Me.Label51.TabIndex = 2
        Me.Label51.Text = "View last 7 days for this computer"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnkMonitoringWebThisComputerToday
        '
        Me.lnkMonitoringWebThisComputerToday.Location = New System.Drawing.Point(206, 204)
        Me.lnkMonitoringWebThisComputerToday.Name = "lnkMonitoringWebThisComputerToday"
        Me.lnkMonitoringWebThisComputerToday.Size = New System.Drawing.Size(258, 19)
        Me.lnkMonitoringWebThisComputerToday.TabIndex = 1
        Me.lnkMonitoringWebThisComputerToday.TabStop = True
        Me.lnkMonitoringWebThisComputerToday.Text = "Click Here"
        Me.lnkMonitoringWebThisComputerToday.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(206, 182)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(258, 22)
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "View today's report for this computer"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox3.Image = My.Resources.Resources.ionicon
        Me.PictureBox3.Location = New System.Drawing.Point(53, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(149, 313)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.TabIndex = 4
        Me.PictureBox3.TabStop = False
        '
        'upbMonitoringClose
        '
        Me.upbMonitoringClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbMonitoringClose.AutoSizeToImage = True
        Me.upbMonitoringClose.BackColor = System.Drawing.Color.Transparent
        Me.upbMonitoringClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbMonitoringClose.FlatAppearance.BorderSize = 0
        Me.upbMonitoringClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbMonitoringClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbMonitoringClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbMonitoringClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbMonitoringClose.Image = My.Resources.Resources.button_close
        Me.upbMonitoringClose.Location = New System.Drawing.Point(803, 405)
        Me.upbMonitoringClose.MouseDownImage = My.Resources.Resources.button_close_md
        Me.upbMonitoringClose.MouseHoverImage = My.Resources.Resources.button_close_mo
        Me.upbMonitoringClose.Name = "upbMonitoringClose"
        Me.upbMonitoringClose.NormalImage = My.Resources.Resources.button_close
        Me.upbMonitoringClose.Size = New System.Drawing.Size(76, 23)
        Me.upbMonitoringClose.TabIndex = 5
        Me.upbMonitoringClose.UseVisualStyleBackColor = False
        '
        'upbMonitoringWeb
        '
        Me.upbMonitoringWeb.AutoSizeToImage = True
        Me.upbMonitoringWeb.BackColor = System.Drawing.Color.Transparent
        Me.upbMonitoringWeb.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbMonitoringWeb.FlatAppearance.BorderSize = 0
        Me.upbMonitoringWeb.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbMonitoringWeb.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbMonitoringWeb.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbMonitoringWeb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbMonitoringWeb.Image = My.Resources.Resources.notification_btn_web
        Me.upbMonitoringWeb.Location = New System.Drawing.Point(116, 13)
        Me.upbMonitoringWeb.MouseDownImage = My.Resources.Resources.notification_btn_web_md
        Me.upbMonitoringWeb.MouseHoverImage = My.Resources.Resources.notification_btn_web_mo
        Me.upbMonitoringWeb.Name = "upbMonitoringWeb"
        Me.upbMonitoringWeb.NormalImage = My.Resources.Resources.notification_btn_web
        Me.upbMonitoringWeb.Size = New System.Drawing.Size(48, 40)
        Me.upbMonitoringWeb.TabIndex = 2
        Me.upbMonitoringWeb.UseVisualStyleBackColor = False
        '
        'upbMonitoringEmail
        '
        Me.upbMonitoringEmail.AutoSizeToImage = True
        Me.upbMonitoringEmail.BackColor = System.Drawing.Color.Transparent
        Me.upbMonitoringEmail.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbMonitoringEmail.FlatAppearance.BorderSize = 0
        Me.upbMonitoringEmail.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbMonitoringEmail.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbMonitoringEmail.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbMonitoringEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbMonitoringEmail.Image = My.Resources.Resources.notification_btn_mail
        Me.upbMonitoringEmail.Location = New System.Drawing.Point(10, 13)
        Me.upbMonitoringEmail.MouseDownImage = My.Resources.Resources.notification_btn_mail_md
        Me.upbMonitoringEmail.MouseHoverImage = My.Resources.Resources.notification_btn_mail_mo
        Me.upbMonitoringEmail.Name = "upbMonitoringEmail"
        Me.upbMonitoringEmail.NormalImage = My.Resources.Resources.notification_btn_mail
        Me.upbMonitoringEmail.Size = New System.Drawing.Size(48, 40)
        Me.upbMonitoringEmail.TabIndex = 0
        Me.upbMonitoringEmail.UseVisualStyleBackColor = False
        '
        'upbMonitoringPhone
        '
        Me.upbMonitoringPhone.AutoSizeToImage = True
        Me.upbMonitoringPhone.BackColor = System.Drawing.Color.Transparent
        Me.upbMonitoringPhone.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbMonitoringPhone.FlatAppearance.BorderSize = 0
        Me.upbMonitoringPhone.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbMonitoringPhone.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbMonitoringPhone.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbMonitoringPhone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbMonitoringPhone.Image = My.Resources.Resources.notification_btn_phone
        Me.upbMonitoringPhone.Location = New System.Drawing.Point(63, 13)
        Me.upbMonitoringPhone.MouseDownImage = My.Resources.Resources.notification_btn_phone_md
        Me.upbMonitoringPhone.MouseHoverImage = My.Resources.Resources.notification_btn_phone_mo
        Me.upbMonitoringPhone.Name = "upbMonitoringPhone"
        Me.upbMonitoringPhone.NormalImage = My.Resources.Resources.notification_btn_phone
        Me.upbMonitoringPhone.Size = New System.Drawing.Size(48, 40)
        Me.upbMonitoringPhone.TabIndex = 1
        Me.upbMonitoringPhone.UseVisualStyleBackColor = False
        '
        'tabWelcome
        '
        Me.tabWelcome.Controls.Add(Me.pnlWelcome)
        Me.tabWelcome.Location = New System.Drawing.Point(4, 23)
        Me.tabWelcome.Name = "tabWelcome"
        Me.tabWelcome.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWelcome.Size = New System.Drawing.Size(897, 450)
        Me.tabWelcome.TabIndex = 0
        Me.tabWelcome.Text = "Welcome"
        Me.tabWelcome.UseVisualStyleBackColor = True
        '
        'pnlWelcome
        '
        Me.pnlWelcome.BackColor = System.Drawing.Color.Transparent
        Me.pnlWelcome.Controls.Add(Me.spcWelcome)
        Me.pnlWelcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWelcome.Location = New System.Drawing.Point(3, 3)
        Me.pnlWelcome.Name = "pnlWelcome"
        Me.pnlWelcome.Size = New System.Drawing.Size(891, 444)
        Me.pnlWelcome.TabIndex = 0
        '
        'spcWelcome
        '
        Me.spcWelcome.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.spcWelcome.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.spcWelcome.IsSplitterFixed = True
        Me.spcWelcome.Location = New System.Drawing.Point(18, 3)
        Me.spcWelcome.Name = "spcWelcome"
        '
        'spcWelcome.Panel1
        '
        Me.spcWelcome.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.spcWelcome.Panel1.Controls.Add(Me.upbWelcomeIncomingTransfers)
        Me.spcWelcome.Panel1.Controls.Add(Me.upbWelcomeMonitoring)
        Me.spcWelcome.Panel1.Controls.Add(Me.upbWelcomeSettings)
        Me.spcWelcome.Panel1.Controls.Add(Me.upbWelcomeIONisReceivingFiles)
        Me.spcWelcome.Panel1.Controls.Add(Me.upbWelcomeLicensing)
        Me.spcWelcome.Panel1.Controls.Add(Me.upbWelcomeSavedJobs)
        Me.spcWelcome.Panel1.Controls.Add(Me.upbWelcomeHistory)
        Me.spcWelcome.Panel1.Controls.Add(Me.upbWelcomeStations)
        '
        'spcWelcome.Panel2
        '
        Me.spcWelcome.Panel2.Controls.Add(Me.upbWelcomeOffsite)
        Me.spcWelcome.Panel2.Controls.Add(Me.cboWelcomeChooseStation)
        Me.spcWelcome.Panel2.Controls.Add(Me.lblWelcomeChooseStation)
        Me.spcWelcome.Panel2.Controls.Add(Me.upbWelcomeRestore)
        Me.spcWelcome.Panel2.Controls.Add(Me.upbWelcomeJobsAreRunning)
        Me.spcWelcome.Panel2.Controls.Add(Me.upbWelcomeSetupToReceive)
        Me.spcWelcome.Panel2.Controls.Add(Me.upbWelcomeSetupEditSavedJob)
        Me.spcWelcome.Panel2.Controls.Add(Me.upbWelcomeRunJob)
        Me.spcWelcome.Panel2.Controls.Add(Me.upbWelcomeCreateBackup)
        Me.spcWelcome.Panel2.Controls.Add(Me.PictureBox2)
        Me.spcWelcome.Panel2.Controls.Add(Me.PictureBox1)
        Me.spcWelcome.Size = New System.Drawing.Size(854, 435)
        Me.spcWelcome.SplitterDistance = 184
        Me.spcWelcome.TabIndex = 0
        '
        'upbWelcomeIncomingTransfers
        '
        Me.upbWelcomeIncomingTransfers.AutoSizeToImage = True
        Me.upbWelcomeIncomingTransfers.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeIncomingTransfers.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeIncomingTransfers.FlatAppearance.BorderSize = 0
        Me.upbWelcomeIncomingTransfers.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeIncomingTransfers.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeIncomingTransfers.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeIncomingTransfers.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeIncomingTransfers.Image = CType(resources.GetObject("upbWelcomeIncomingTransfers.Image"), System.Drawing.Image)
        Me.upbWelcomeIncomingTransfers.Location = New System.Drawing.Point(9, 107)
        Me.upbWelcomeIncomingTransfers.MouseDownImage = CType(resources.GetObject("upbWelcomeIncomingTransfers.MouseDownImage"), System.Drawing.Image)
        Me.upbWelcomeIncomingTransfers.MouseHoverImage = CType(resources.GetObject("upbWelcomeIncomingTransfers.MouseHoverImage"), System.Drawing.Image)
        Me.upbWelcomeIncomingTransfers.Name = "upbWelcomeIncomingTransfers"
        Me.upbWelcomeIncomingTransfers.NormalImage = CType(resources.GetObject("upbWelcomeIncomingTransfers.NormalImage"), System.Drawing.Image)
        Me.upbWelcomeIncomingTransfers.Size = New System.Drawing.Size(80, 83)
        Me.upbWelcomeIncomingTransfers.TabIndex = 2
        Me.totWizard.SetToolTip(Me.upbWelcomeIncomingTransfers, "View and configure incoming transfers")
        Me.upbWelcomeIncomingTransfers.UseVisualStyleBackColor = False
        '
        'upbWelcomeMonitoring
        '
        Me.upbWelcomeMonitoring.AutoSizeToImage = True
        Me.upbWelcomeMonitoring.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeMonitoring.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeMonitoring.FlatAppearance.BorderSize = 0
        Me.upbWelcomeMonitoring.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeMonitoring.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeMonitoring.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeMonitoring.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeMonitoring.Image = CType(resources.GetObject("upbWelcomeMonitoring.Image"), System.Drawing.Image)
        Me.upbWelcomeMonitoring.Location = New System.Drawing.Point(50, 297)
        Me.upbWelcomeMonitoring.MouseDownImage = CType(resources.GetObject("upbWelcomeMonitoring.MouseDownImage"), System.Drawing.Image)
        Me.upbWelcomeMonitoring.MouseHoverImage = CType(resources.GetObject("upbWelcomeMonitoring.MouseHoverImage"), System.Drawing.Image)
        Me.upbWelcomeMonitoring.Name = "upbWelcomeMonitoring"
        Me.upbWelcomeMonitoring.NormalImage = CType(resources.GetObject("upbWelcomeMonitoring.NormalImage"), System.Drawing.Image)
        Me.upbWelcomeMonitoring.Size = New System.Drawing.Size(80, 83)
        Me.upbWelcomeMonitoring.TabIndex = 6
        Me.totWizard.SetToolTip(Me.upbWelcomeMonitoring, "View and configure your phone and email notifications")
        Me.upbWelcomeMonitoring.UseVisualStyleBackColor = False
        '
        'upbWelcomeSettings
        '
        Me.upbWelcomeSettings.AutoSizeToImage = True
        Me.upbWelcomeSettings.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSettings.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeSettings.FlatAppearance.BorderSize = 0
        Me.upbWelcomeSettings.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSettings.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSettings.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeSettings.Image = My.Resources.Resources.side_btn_settings
        Me.upbWelcomeSettings.Location = New System.Drawing.Point(89, 107)
        Me.upbWelcomeSettings.MouseDownImage = My.Resources.Resources.side_btn_settings_md
        Me.upbWelcomeSettings.MouseHoverImage = My.Resources.Resources.side_btn_settings_mo
        Me.upbWelcomeSettings.Name = "upbWelcomeSettings"
        Me.upbWelcomeSettings.NormalImage = My.Resources.Resources.side_btn_settings
        Me.upbWelcomeSettings.Size = New System.Drawing.Size(80, 83)
        Me.upbWelcomeSettings.TabIndex = 3
        Me.totWizard.SetToolTip(Me.upbWelcomeSettings, "Configure your settings, bandwidth throttling, remote management and exclude rule" & _
                "s")
        Me.upbWelcomeSettings.UseVisualStyleBackColor = False
        '
        'upbWelcomeIONisReceivingFiles
        '
        Me.upbWelcomeIONisReceivingFiles.AutoSizeToImage = True
        Me.upbWelcomeIONisReceivingFiles.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeIONisReceivingFiles.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeIONisReceivingFiles.FlatAppearance.BorderSize = 0
        Me.upbWelcomeIONisReceivingFiles.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbWelcomeIONisReceivingFiles.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbWelcomeIONisReceivingFiles.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbWelcomeIONisReceivingFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeIONisReceivingFiles.Image = My.Resources.Resources.ION_transfer
        Me.upbWelcomeIONisReceivingFiles.Location = New System.Drawing.Point(10, 382)
        Me.upbWelcomeIONisReceivingFiles.MouseDownImage = My.Resources.Resources.ION_transfer
        Me.upbWelcomeIONisReceivingFiles.MouseHoverImage = My.Resources.Resources.ION_transfer
        Me.upbWelcomeIONisReceivingFiles.Name = "upbWelcomeIONisReceivingFiles"
        Me.upbWelcomeIONisReceivingFiles.NormalImage = My.Resources.Resources.ION_transfer
        Me.upbWelcomeIONisReceivingFiles.Size = New System.Drawing.Size(160, 41)
        Me.upbWelcomeIONisReceivingFiles.TabIndex = 8
        Me.upbWelcomeIONisReceivingFiles.UseVisualStyleBackColor = False
        Me.upbWelcomeIONisReceivingFiles.Visible = False
        '
        'upbWelcomeLicensing
        '
        Me.upbWelcomeLicensing.AutoSizeToImage = True
        Me.upbWelcomeLicensing.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeLicensing.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeLicensing.FlatAppearance.BorderSize = 0
        Me.upbWelcomeLicensing.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeLicensing.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeLicensing.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeLicensing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeLicensing.Image = My.Resources.Resources.side_btn_licensing
        Me.upbWelcomeLicensing.Location = New System.Drawing.Point(9, 204)
        Me.upbWelcomeLicensing.MouseDownImage = My.Resources.Resources.side_btn_licensing_md
        Me.upbWelcomeLicensing.MouseHoverImage = My.Resources.Resources.side_btn_licensing_mo
        Me.upbWelcomeLicensing.Name = "upbWelcomeLicensing"
        Me.upbWelcomeLicensing.NormalImage = My.Resources.Resources.side_btn_licensing
        Me.upbWelcomeLicensing.Size = New System.Drawing.Size(80, 83)
        Me.upbWelcomeLicensing.TabIndex = 4
        Me.totWizard.SetToolTip(Me.upbWelcomeLicensing, "View your license")
        Me.upbWelcomeLicensing.UseVisualStyleBackColor = False
        '
        'upbWelcomeSavedJobs
        '
        Me.upbWelcomeSavedJobs.AutoSizeToImage = True
        Me.upbWelcomeSavedJobs.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSavedJobs.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeSavedJobs.FlatAppearance.BorderSize = 0
        Me.upbWelcomeSavedJobs.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSavedJobs.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSavedJobs.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSavedJobs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeSavedJobs.Image = My.Resources.Resources.side_btn_saved
        Me.upbWelcomeSavedJobs.Location = New System.Drawing.Point(89, 6)
        Me.upbWelcomeSavedJobs.MouseDownImage = My.Resources.Resources.side_btn_saved_md
        Me.upbWelcomeSavedJobs.MouseHoverImage = My.Resources.Resources.side_btn_saved_mo
        Me.upbWelcomeSavedJobs.Name = "upbWelcomeSavedJobs"
        Me.upbWelcomeSavedJobs.NormalImage = My.Resources.Resources.side_btn_saved
        Me.upbWelcomeSavedJobs.Size = New System.Drawing.Size(80, 83)
        Me.upbWelcomeSavedJobs.TabIndex = 1
        Me.totWizard.SetToolTip(Me.upbWelcomeSavedJobs, "View your saved jobs")
        Me.upbWelcomeSavedJobs.UseVisualStyleBackColor = False
        '
        'upbWelcomeHistory
        '
        Me.upbWelcomeHistory.AutoSizeToImage = True
        Me.upbWelcomeHistory.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeHistory.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeHistory.FlatAppearance.BorderSize = 0
        Me.upbWelcomeHistory.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeHistory.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeHistory.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeHistory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeHistory.Image = My.Resources.Resources.side_btn_history
        Me.upbWelcomeHistory.Location = New System.Drawing.Point(9, 6)
        Me.upbWelcomeHistory.MouseDownImage = My.Resources.Resources.side_btn_history_md
        Me.upbWelcomeHistory.MouseHoverImage = My.Resources.Resources.side_btn_history_mo
        Me.upbWelcomeHistory.Name = "upbWelcomeHistory"
        Me.upbWelcomeHistory.NormalImage = My.Resources.Resources.side_btn_history
        Me.upbWelcomeHistory.Size = New System.Drawing.Size(80, 83)
        Me.upbWelcomeHistory.TabIndex = 0
        Me.totWizard.SetToolTip(Me.upbWelcomeHistory, "View the status of backups that have been run")
        Me.upbWelcomeHistory.UseVisualStyleBackColor = False
        '
        'upbWelcomeStations
        '
        Me.upbWelcomeStations.AutoSizeToImage = True
        Me.upbWelcomeStations.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeStations.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeStations.FlatAppearance.BorderSize = 0
        Me.upbWelcomeStations.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeStations.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeStations.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeStations.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeStations.Image = My.Resources.Resources.side_btn_stations
        Me.upbWelcomeStations.Location = New System.Drawing.Point(89, 204)
        Me.upbWelcomeStations.MouseDownImage = My.Resources.Resources.side_btn_stations_md
        Me.upbWelcomeStations.MouseHoverImage = My.Resources.Resources.side_btn_stations_mo
        Me.upbWelcomeStations.Name = "upbWelcomeStations"
        Me.upbWelcomeStations.NormalImage = My.Resources.Resources.side_btn_stations
        Me.upbWelcomeStations.Size = New System.Drawing.Size(80, 83)
        Me.upbWelcomeStations.TabIndex = 5
        Me.totWizard.SetToolTip(Me.upbWelcomeStations, "View the other stations registered to you")
        Me.upbWelcomeStations.UseVisualStyleBackColor = False
        '
        'upbWelcomeOffsite
        '
        Me.upbWelcomeOffsite.AutoSizeToImage = True
        Me.upbWelcomeOffsite.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeOffsite.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeOffsite.FlatAppearance.BorderSize = 0
        Me.upbWelcomeOffsite.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeOffsite.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeOffsite.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeOffsite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeOffsite.Image = CType(resources.GetObject("upbWelcomeOffsite.Image"), System.Drawing.Image)
        Me.upbWelcomeOffsite.Location = New System.Drawing.Point(115, 323)
        Me.upbWelcomeOffsite.MouseDownImage = CType(resources.GetObject("upbWelcomeOffsite.MouseDownImage"), System.Drawing.Image)
        Me.upbWelcomeOffsite.MouseHoverImage = CType(resources.GetObject("upbWelcomeOffsite.MouseHoverImage"), System.Drawing.Image)
        Me.upbWelcomeOffsite.Name = "upbWelcomeOffsite"
        Me.upbWelcomeOffsite.NormalImage = CType(resources.GetObject("upbWelcomeOffsite.NormalImage"), System.Drawing.Image)
        Me.upbWelcomeOffsite.Size = New System.Drawing.Size(80, 83)
        Me.upbWelcomeOffsite.TabIndex = 3
        Me.totWizard.SetToolTip(Me.upbWelcomeOffsite, "View the status of your off-site backups")
        Me.upbWelcomeOffsite.UseVisualStyleBackColor = True
        Me.upbWelcomeOffsite.Visible = False
        '
        'cboWelcomeChooseStation
        '
        Me.cboWelcomeChooseStation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWelcomeChooseStation.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboWelcomeChooseStation.FormattingEnabled = True
        Me.cboWelcomeChooseStation.Location = New System.Drawing.Point(367, 6)
        Me.cboWelcomeChooseStation.Name = "cboWelcomeChooseStation"
        Me.cboWelcomeChooseStation.Size = New System.Drawing.Size(283, 22)
        Me.cboWelcomeChooseStation.Sorted = True
        Me.cboWelcomeChooseStation.TabIndex = 1
        Me.cboWelcomeChooseStation.Visible = False
        '
        'lblWelcomeChooseStation
        '
        Me.lblWelcomeChooseStation.AutoSize = True
        Me.lblWelcomeChooseStation.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcomeChooseStation.Location = New System.Drawing.Point(295, 9)
        Me.lblWelcomeChooseStation.Name = "lblWelcomeChooseStation"
        Me.lblWelcomeChooseStation.Size = New System.Drawing.Size(57, 14)
        Me.lblWelcomeChooseStation.TabIndex = 0
        Me.lblWelcomeChooseStation.Text = "Station:"
        Me.lblWelcomeChooseStation.Visible = False
        '
        'upbWelcomeRestore
        '
        Me.upbWelcomeRestore.AutoSizeToImage = True
        Me.upbWelcomeRestore.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeRestore.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeRestore.FlatAppearance.BorderSize = 0
        Me.upbWelcomeRestore.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeRestore.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeRestore.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeRestore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeRestore.Image = My.Resources.Resources.simple_btn_what_restore
        Me.upbWelcomeRestore.Location = New System.Drawing.Point(305, 286)
        Me.upbWelcomeRestore.MouseDownImage = My.Resources.Resources.simple_btn_what_restore_md
        Me.upbWelcomeRestore.MouseHoverImage = My.Resources.Resources.simple_btn_what_restore_mo
        Me.upbWelcomeRestore.Name = "upbWelcomeRestore"
        Me.upbWelcomeRestore.NormalImage = My.Resources.Resources.simple_btn_what_restore
        Me.upbWelcomeRestore.Size = New System.Drawing.Size(271, 31)
        Me.upbWelcomeRestore.TabIndex = 5
        Me.upbWelcomeRestore.UseVisualStyleBackColor = False
        '
        'upbWelcomeJobsAreRunning
        '
        Me.upbWelcomeJobsAreRunning.AutoSizeToImage = True
        Me.upbWelcomeJobsAreRunning.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeJobsAreRunning.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeJobsAreRunning.FlatAppearance.BorderSize = 0
        Me.upbWelcomeJobsAreRunning.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbWelcomeJobsAreRunning.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbWelcomeJobsAreRunning.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbWelcomeJobsAreRunning.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeJobsAreRunning.Image = My.Resources.Resources.ION_running
        Me.upbWelcomeJobsAreRunning.Location = New System.Drawing.Point(322, 370)
        Me.upbWelcomeJobsAreRunning.MouseDownImage = My.Resources.Resources.ION_running
        Me.upbWelcomeJobsAreRunning.MouseHoverImage = My.Resources.Resources.ION_running
        Me.upbWelcomeJobsAreRunning.Name = "upbWelcomeJobsAreRunning"
        Me.upbWelcomeJobsAreRunning.NormalImage = My.Resources.Resources.ION_running
        Me.upbWelcomeJobsAreRunning.Size = New System.Drawing.Size(244, 41)
        Me.upbWelcomeJobsAreRunning.TabIndex = 7
        Me.upbWelcomeJobsAreRunning.UseVisualStyleBackColor = False
        Me.upbWelcomeJobsAreRunning.Visible = False
        '
        'upbWelcomeSetupToReceive
        '
        Me.upbWelcomeSetupToReceive.AutoSizeToImage = True
        Me.upbWelcomeSetupToReceive.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSetupToReceive.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeSetupToReceive.FlatAppearance.BorderSize = 0
        Me.upbWelcomeSetupToReceive.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSetupToReceive.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSetupToReceive.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSetupToReceive.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeSetupToReceive.Image = My.Resources.Resources.simple_btn_what_transfer
        Me.upbWelcomeSetupToReceive.Location = New System.Drawing.Point(305, 323)
        Me.upbWelcomeSetupToReceive.MouseDownImage = My.Resources.Resources.simple_btn_what_transfer_md
        Me.upbWelcomeSetupToReceive.MouseHoverImage = My.Resources.Resources.simple_btn_what_transfer_mo
        Me.upbWelcomeSetupToReceive.Name = "upbWelcomeSetupToReceive"
        Me.upbWelcomeSetupToReceive.NormalImage = My.Resources.Resources.simple_btn_what_transfer
        Me.upbWelcomeSetupToReceive.Size = New System.Drawing.Size(271, 31)
        Me.upbWelcomeSetupToReceive.TabIndex = 6
        Me.upbWelcomeSetupToReceive.UseVisualStyleBackColor = False
        '
        'upbWelcomeSetupEditSavedJob
        '
        Me.upbWelcomeSetupEditSavedJob.AutoSizeToImage = True
        Me.upbWelcomeSetupEditSavedJob.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSetupEditSavedJob.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeSetupEditSavedJob.FlatAppearance.BorderSize = 0
        Me.upbWelcomeSetupEditSavedJob.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSetupEditSavedJob.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSetupEditSavedJob.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeSetupEditSavedJob.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeSetupEditSavedJob.Image = My.Resources.Resources.simple_btn_what_edit
        Me.upbWelcomeSetupEditSavedJob.Location = New System.Drawing.Point(305, 212)
        Me.upbWelcomeSetupEditSavedJob.MouseDownImage = My.Resources.Resources.simple_btn_what_edit_md
        Me.upbWelcomeSetupEditSavedJob.MouseHoverImage = My.Resources.Resources.simple_btn_what_edit_mo
        Me.upbWelcomeSetupEditSavedJob.Name = "upbWelcomeSetupEditSavedJob"
        Me.upbWelcomeSetupEditSavedJob.NormalImage = My.Resources.Resources.simple_btn_what_edit
        Me.upbWelcomeSetupEditSavedJob.Size = New System.Drawing.Size(271, 33)
        Me.upbWelcomeSetupEditSavedJob.TabIndex = 3
        Me.upbWelcomeSetupEditSavedJob.UseVisualStyleBackColor = False
        '
        'upbWelcomeRunJob
        '
        Me.upbWelcomeRunJob.AutoSizeToImage = True
        Me.upbWelcomeRunJob.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeRunJob.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeRunJob.FlatAppearance.BorderSize = 0
        Me.upbWelcomeRunJob.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeRunJob.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeRunJob.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeRunJob.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeRunJob.Image = My.Resources.Resources.simple_btn_what_run
        Me.upbWelcomeRunJob.Location = New System.Drawing.Point(305, 249)
        Me.upbWelcomeRunJob.MouseDownImage = My.Resources.Resources.simple_btn_what_run_md
        Me.upbWelcomeRunJob.MouseHoverImage = My.Resources.Resources.simple_btn_what_run_mo
        Me.upbWelcomeRunJob.Name = "upbWelcomeRunJob"
        Me.upbWelcomeRunJob.NormalImage = My.Resources.Resources.simple_btn_what_run
        Me.upbWelcomeRunJob.Size = New System.Drawing.Size(271, 31)
        Me.upbWelcomeRunJob.TabIndex = 4
        Me.upbWelcomeRunJob.UseVisualStyleBackColor = False
        '
        'upbWelcomeCreateBackup
        '
        Me.upbWelcomeCreateBackup.AutoSizeToImage = True
        Me.upbWelcomeCreateBackup.BackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeCreateBackup.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWelcomeCreateBackup.FlatAppearance.BorderSize = 0
        Me.upbWelcomeCreateBackup.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbWelcomeCreateBackup.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeCreateBackup.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWelcomeCreateBackup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWelcomeCreateBackup.Image = My.Resources.Resources.simple_btn_what_create
        Me.upbWelcomeCreateBackup.Location = New System.Drawing.Point(305, 175)
        Me.upbWelcomeCreateBackup.MouseDownImage = My.Resources.Resources.simple_btn_what_create_md
        Me.upbWelcomeCreateBackup.MouseHoverImage = My.Resources.Resources.simple_btn_what_create_mo
        Me.upbWelcomeCreateBackup.Name = "upbWelcomeCreateBackup"
        Me.upbWelcomeCreateBackup.NormalImage = My.Resources.Resources.simple_btn_what_create
        Me.upbWelcomeCreateBackup.Size = New System.Drawing.Size(271, 31)
        Me.upbWelcomeCreateBackup.TabIndex = 2
    End Sub

End Class
