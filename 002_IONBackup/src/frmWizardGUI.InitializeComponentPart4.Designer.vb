Partial Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.nudSettingsChunkSize.Minimum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.nudSettingsChunkSize.Name = "nudSettingsChunkSize"
        Me.nudSettingsChunkSize.Size = New System.Drawing.Size(85, 22)
        Me.nudSettingsChunkSize.TabIndex = 16
        Me.nudSettingsChunkSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudSettingsChunkSize.Value = New Decimal(New Integer() {1024, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(259, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "seconds"
        '
        'nudSettingsCommTimeout
        '
        Me.nudSettingsCommTimeout.Location = New System.Drawing.Point(190, 30)
        Me.nudSettingsCommTimeout.Name = "nudSettingsCommTimeout"
        Me.nudSettingsCommTimeout.Size = New System.Drawing.Size(63, 22)
        Me.nudSettingsCommTimeout.TabIndex = 1
        Me.nudSettingsCommTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tabSavedJobs
        '
        Me.tabSavedJobs.Controls.Add(Me.uobSavedJobsRun)
        Me.tabSavedJobs.Controls.Add(Me.uobSavedJobsEdit)
        Me.tabSavedJobs.Controls.Add(Me.PictureBox10)
        Me.tabSavedJobs.Controls.Add(Me.grpSavedJobs)
        Me.tabSavedJobs.Controls.Add(Me.cboSavedJobs)
        Me.tabSavedJobs.Controls.Add(Me.Label89)
        Me.tabSavedJobs.Controls.Add(Me.rtbSavedJobsMessage)
        Me.tabSavedJobs.Controls.Add(Me.upbSavedJobsDelete)
        Me.tabSavedJobs.Controls.Add(Me.upbSavedJobsClose)
        Me.tabSavedJobs.Location = New System.Drawing.Point(4, 23)
        Me.tabSavedJobs.Name = "tabSavedJobs"
        Me.tabSavedJobs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSavedJobs.Size = New System.Drawing.Size(897, 450)
        Me.tabSavedJobs.TabIndex = 20
        Me.tabSavedJobs.Text = "Saved Jobs"
        Me.tabSavedJobs.UseVisualStyleBackColor = True
        '
        'uobSavedJobsRun
        '
        Me.uobSavedJobsRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uobSavedJobsRun.AutoSizeToImage = True
        Me.uobSavedJobsRun.BackColor = System.Drawing.Color.Transparent
        Me.uobSavedJobsRun.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.uobSavedJobsRun.FlatAppearance.BorderSize = 0
        Me.uobSavedJobsRun.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.uobSavedJobsRun.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.uobSavedJobsRun.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.uobSavedJobsRun.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uobSavedJobsRun.Image = My.Resources.Resources.simple_button_run
        Me.uobSavedJobsRun.Location = New System.Drawing.Point(639, 398)
        Me.uobSavedJobsRun.MouseDownImage = My.Resources.Resources.simple_button_run_md
        Me.uobSavedJobsRun.MouseHoverImage = My.Resources.Resources.simple_button_run_mo
        Me.uobSavedJobsRun.Name = "uobSavedJobsRun"
        Me.uobSavedJobsRun.NormalImage = My.Resources.Resources.simple_button_run
        Me.uobSavedJobsRun.Size = New System.Drawing.Size(76, 23)
        Me.uobSavedJobsRun.TabIndex = 4
        Me.uobSavedJobsRun.UseVisualStyleBackColor = False
        '
        'uobSavedJobsEdit
        '
        Me.uobSavedJobsEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.uobSavedJobsEdit.AutoSizeToImage = True
        Me.uobSavedJobsEdit.BackColor = System.Drawing.Color.Transparent
        Me.uobSavedJobsEdit.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.uobSavedJobsEdit.FlatAppearance.BorderSize = 0
        Me.uobSavedJobsEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.uobSavedJobsEdit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.uobSavedJobsEdit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.uobSavedJobsEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.uobSavedJobsEdit.Image = My.Resources.Resources.simple_button_edit
        Me.uobSavedJobsEdit.Location = New System.Drawing.Point(555, 398)
        Me.uobSavedJobsEdit.MouseDownImage = My.Resources.Resources.simple_button_edit_md
        Me.uobSavedJobsEdit.MouseHoverImage = My.Resources.Resources.simple_button_edit_mo
        Me.uobSavedJobsEdit.Name = "uobSavedJobsEdit"
        Me.uobSavedJobsEdit.NormalImage = My.Resources.Resources.simple_button_edit
        Me.uobSavedJobsEdit.Size = New System.Drawing.Size(76, 23)
        Me.uobSavedJobsEdit.TabIndex = 3
        Me.uobSavedJobsEdit.UseVisualStyleBackColor = False
        '
        'PictureBox10
        '
        Me.PictureBox10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PictureBox10.Image = My.Resources.Resources.ionicon
        Me.PictureBox10.Location = New System.Drawing.Point(38, 153)
        Me.PictureBox10.Name = "PictureBox10"
        Me.PictureBox10.Size = New System.Drawing.Size(154, 190)
        Me.PictureBox10.TabIndex = 10
        Me.PictureBox10.TabStop = False
        '
        'grpSavedJobs
        '
        Me.grpSavedJobs.BackColor = System.Drawing.Color.Transparent
        Me.grpSavedJobs.Controls.Add(Me.txtSavedJobsDestination)
        Me.grpSavedJobs.Controls.Add(Me.Label20)
        Me.grpSavedJobs.Controls.Add(Me.txtSavedJobsSchedule)
        Me.grpSavedJobs.Controls.Add(Me.Label27)
        Me.grpSavedJobs.Controls.Add(Me.txtSavedJobsNextRun)
        Me.grpSavedJobs.Controls.Add(Me.Label28)
        Me.grpSavedJobs.Controls.Add(Me.txtSavedJobsLastRun)
        Me.grpSavedJobs.Controls.Add(Me.Label87)
        Me.grpSavedJobs.Controls.Add(Me.txtSavedJobsType)
        Me.grpSavedJobs.Controls.Add(Me.Label88)
        Me.grpSavedJobs.Location = New System.Drawing.Point(252, 110)
        Me.grpSavedJobs.Name = "grpSavedJobs"
        Me.grpSavedJobs.Size = New System.Drawing.Size(622, 265)
        Me.grpSavedJobs.TabIndex = 2
        Me.grpSavedJobs.TabStop = False
        '
        'txtSavedJobsDestination
        '
        Me.txtSavedJobsDestination.Enabled = False
        Me.txtSavedJobsDestination.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSavedJobsDestination.Location = New System.Drawing.Point(144, 150)
        Me.txtSavedJobsDestination.MaxLength = 50
        Me.txtSavedJobsDestination.Multiline = True
        Me.txtSavedJobsDestination.Name = "txtSavedJobsDestination"
        Me.txtSavedJobsDestination.ReadOnly = True
        Me.txtSavedJobsDestination.Size = New System.Drawing.Size(472, 109)
        Me.txtSavedJobsDestination.TabIndex = 9
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Enabled = False
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(15, 153)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(94, 18)
        Me.Label20.TabIndex = 8
        Me.Label20.Text = "Destination"
        '
        'txtSavedJobsSchedule
        '
        Me.txtSavedJobsSchedule.Enabled = False
        Me.txtSavedJobsSchedule.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSavedJobsSchedule.Location = New System.Drawing.Point(144, 117)
        Me.txtSavedJobsSchedule.MaxLength = 50
        Me.txtSavedJobsSchedule.Name = "txtSavedJobsSchedule"
        Me.txtSavedJobsSchedule.ReadOnly = True
        Me.txtSavedJobsSchedule.Size = New System.Drawing.Size(472, 26)
        Me.txtSavedJobsSchedule.TabIndex = 7
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Enabled = False
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(15, 120)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(76, 18)
        Me.Label27.TabIndex = 6
        Me.Label27.Text = "Schedule"
        '
        'txtSavedJobsNextRun
        '
        Me.txtSavedJobsNextRun.Enabled = False
        Me.txtSavedJobsNextRun.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSavedJobsNextRun.Location = New System.Drawing.Point(144, 85)
        Me.txtSavedJobsNextRun.MaxLength = 50
        Me.txtSavedJobsNextRun.Name = "txtSavedJobsNextRun"
        Me.txtSavedJobsNextRun.ReadOnly = True
        Me.txtSavedJobsNextRun.Size = New System.Drawing.Size(472, 26)
        Me.txtSavedJobsNextRun.TabIndex = 5
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.BackColor = System.Drawing.Color.Transparent
        Me.Label28.Enabled = False
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.Location = New System.Drawing.Point(15, 88)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(77, 18)
        Me.Label28.TabIndex = 4
        Me.Label28.Text = "Next Run"
        '
        'txtSavedJobsLastRun
        '
        Me.txtSavedJobsLastRun.Enabled = False
        Me.txtSavedJobsLastRun.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSavedJobsLastRun.Location = New System.Drawing.Point(144, 53)
        Me.txtSavedJobsLastRun.MaxLength = 50
        Me.txtSavedJobsLastRun.Name = "txtSavedJobsLastRun"
        Me.txtSavedJobsLastRun.ReadOnly = True
        Me.txtSavedJobsLastRun.Size = New System.Drawing.Size(472, 26)
        Me.txtSavedJobsLastRun.TabIndex = 3
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Transparent
        Me.Label87.Enabled = False
        Me.Label87.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(15, 56)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(73, 18)
        Me.Label87.TabIndex = 2
        Me.Label87.Text = "Last Run"
        '
        'txtSavedJobsType
        '
        Me.txtSavedJobsType.Enabled = False
        Me.txtSavedJobsType.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSavedJobsType.Location = New System.Drawing.Point(144, 21)
        Me.txtSavedJobsType.MaxLength = 50
        Me.txtSavedJobsType.Name = "txtSavedJobsType"
        Me.txtSavedJobsType.ReadOnly = True
        Me.txtSavedJobsType.Size = New System.Drawing.Size(472, 26)
        Me.txtSavedJobsType.TabIndex = 1
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.BackColor = System.Drawing.Color.Transparent
        Me.Label88.Enabled = False
        Me.Label88.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.Location = New System.Drawing.Point(15, 24)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(44, 18)
        Me.Label88.TabIndex = 0
        Me.Label88.Text = "Type"
        '
        'cboSavedJobs
        '
        Me.cboSavedJobs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSavedJobs.FormattingEnabled = True
        Me.cboSavedJobs.Location = New System.Drawing.Point(424, 82)
        Me.cboSavedJobs.Name = "cboSavedJobs"
        Me.cboSavedJobs.Size = New System.Drawing.Size(450, 22)
        Me.cboSavedJobs.TabIndex = 1
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Transparent
        Me.Label89.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.Location = New System.Drawing.Point(249, 82)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(120, 18)
        Me.Label89.TabIndex = 0
        Me.Label89.Text = "Choose Backup"
        '
        'rtbSavedJobsMessage
        '
        Me.rtbSavedJobsMessage.BackColor = System.Drawing.SystemColors.ControlLight
        Me.rtbSavedJobsMessage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbSavedJobsMessage.Location = New System.Drawing.Point(18, 16)
        Me.rtbSavedJobsMessage.Name = "rtbSavedJobsMessage"
        Me.rtbSavedJobsMessage.ReadOnly = True
        Me.rtbSavedJobsMessage.Size = New System.Drawing.Size(861, 46)
        Me.rtbSavedJobsMessage.TabIndex = 7
        Me.rtbSavedJobsMessage.Text = "This displays the next scheduled run time for all of the saved jobs.  If you woul" & _
            "d like to view some tips and reviews on scheduling backups please go to http://ve" & _
            "ndor.example/bestpractices2.aspx"
        '
        'upbSavedJobsDelete
        '
        Me.upbSavedJobsDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSavedJobsDelete.AutoSizeToImage = True
        Me.upbSavedJobsDelete.BackColor = System.Drawing.Color.Transparent
        Me.upbSavedJobsDelete.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSavedJobsDelete.FlatAppearance.BorderSize = 0
        Me.upbSavedJobsDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSavedJobsDelete.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSavedJobsDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSavedJobsDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSavedJobsDelete.Image = My.Resources.Resources.button_delete
        Me.upbSavedJobsDelete.Location = New System.Drawing.Point(721, 398)
        Me.upbSavedJobsDelete.MouseDownImage = My.Resources.Resources.button_delete_md
        Me.upbSavedJobsDelete.MouseHoverImage = My.Resources.Resources.button_delete_mo
        Me.upbSavedJobsDelete.Name = "upbSavedJobsDelete"
        Me.upbSavedJobsDelete.NormalImage = My.Resources.Resources.button_delete
        Me.upbSavedJobsDelete.Size = New System.Drawing.Size(76, 23)
        Me.upbSavedJobsDelete.TabIndex = 5
        Me.upbSavedJobsDelete.UseVisualStyleBackColor = False
        '
        'upbSavedJobsClose
        '
        Me.upbSavedJobsClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSavedJobsClose.AutoSizeToImage = True
        Me.upbSavedJobsClose.BackColor = System.Drawing.Color.Transparent
        Me.upbSavedJobsClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSavedJobsClose.FlatAppearance.BorderSize = 0
        Me.upbSavedJobsClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSavedJobsClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSavedJobsClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSavedJobsClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSavedJobsClose.Image = My.Resources.Resources.button_close
        Me.upbSavedJobsClose.Location = New System.Drawing.Point(803, 397)
        Me.upbSavedJobsClose.MouseDownImage = My.Resources.Resources.button_close_md
        Me.upbSavedJobsClose.MouseHoverImage = My.Resources.Resources.button_close_mo
        Me.upbSavedJobsClose.Name = "upbSavedJobsClose"
        Me.upbSavedJobsClose.NormalImage = My.Resources.Resources.button_close
        Me.upbSavedJobsClose.Size = New System.Drawing.Size(76, 24)
        Me.upbSavedJobsClose.TabIndex = 6
        Me.upbSavedJobsClose.UseVisualStyleBackColor = False
        '
        'tabJobHistory
        '
        Me.tabJobHistory.Controls.Add(Me.upbJobHistGoTo)
        Me.tabJobHistory.Controls.Add(Me.upbJobHistBrowseTo)
        Me.tabJobHistory.Controls.Add(Me.upbJobHistView)
        Me.tabJobHistory.Controls.Add(Me.upbJobHistDelete)
        Me.tabJobHistory.Controls.Add(Me.upbJobHistRefresh)
        Me.tabJobHistory.Controls.Add(Me.upbJobHistClose)
        Me.tabJobHistory.Controls.Add(Me.GroupBox21)
        Me.tabJobHistory.Controls.Add(Me.cboJobHistMode)
        Me.tabJobHistory.Controls.Add(Me.dgvJobHistory)
        Me.tabJobHistory.Location = New System.Drawing.Point(4, 23)
        Me.tabJobHistory.Name = "tabJobHistory"
        Me.tabJobHistory.Size = New System.Drawing.Size(897, 450)
        Me.tabJobHistory.TabIndex = 18
        Me.tabJobHistory.Text = "Job History"
        Me.tabJobHistory.UseVisualStyleBackColor = True
        '
        'upbJobHistGoTo
        '
        Me.upbJobHistGoTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbJobHistGoTo.AutoSizeToImage = True
        Me.upbJobHistGoTo.BackColor = System.Drawing.Color.Transparent
        Me.upbJobHistGoTo.Enabled = False
        Me.upbJobHistGoTo.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbJobHistGoTo.FlatAppearance.BorderSize = 0
        Me.upbJobHistGoTo.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistGoTo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistGoTo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistGoTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbJobHistGoTo.Image = My.Resources.Resources.button_open
        Me.upbJobHistGoTo.Location = New System.Drawing.Point(398, 13)
        Me.upbJobHistGoTo.MouseDownImage = My.Resources.Resources.button_open_md
        Me.upbJobHistGoTo.MouseHoverImage = My.Resources.Resources.button_open_mo
        Me.upbJobHistGoTo.Name = "upbJobHistGoTo"
        Me.upbJobHistGoTo.NormalImage = My.Resources.Resources.button_open
        Me.upbJobHistGoTo.Size = New System.Drawing.Size(76, 23)
        Me.upbJobHistGoTo.TabIndex = 1
        Me.upbJobHistGoTo.UseVisualStyleBackColor = False
        '
        'upbJobHistBrowseTo
        '
        Me.upbJobHistBrowseTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbJobHistBrowseTo.AutoSizeToImage = True
        Me.upbJobHistBrowseTo.BackColor = System.Drawing.Color.Transparent
        Me.upbJobHistBrowseTo.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbJobHistBrowseTo.FlatAppearance.BorderSize = 0
        Me.upbJobHistBrowseTo.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistBrowseTo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistBrowseTo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistBrowseTo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbJobHistBrowseTo.Image = My.Resources.Resources.button_browse
        Me.upbJobHistBrowseTo.Location = New System.Drawing.Point(482, 13)
        Me.upbJobHistBrowseTo.MouseDownImage = My.Resources.Resources.button_browse_md
        Me.upbJobHistBrowseTo.MouseHoverImage = My.Resources.Resources.button_browse_mo
        Me.upbJobHistBrowseTo.Name = "upbJobHistBrowseTo"
        Me.upbJobHistBrowseTo.NormalImage = My.Resources.Resources.button_browse
        Me.upbJobHistBrowseTo.Size = New System.Drawing.Size(76, 23)
        Me.upbJobHistBrowseTo.TabIndex = 2
        Me.upbJobHistBrowseTo.UseVisualStyleBackColor = False
        '
        'upbJobHistView
        '
        Me.upbJobHistView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbJobHistView.AutoSizeToImage = True
        Me.upbJobHistView.BackColor = System.Drawing.Color.Transparent
        Me.upbJobHistView.Enabled = False
        Me.upbJobHistView.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbJobHistView.FlatAppearance.BorderSize = 0
        Me.upbJobHistView.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistView.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistView.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbJobHistView.Image = My.Resources.Resources.button_view
        Me.upbJobHistView.Location = New System.Drawing.Point(566, 13)
        Me.upbJobHistView.MouseDownImage = My.Resources.Resources.button_view_md
        Me.upbJobHistView.MouseHoverImage = My.Resources.Resources.button_view_mo
        Me.upbJobHistView.Name = "upbJobHistView"
        Me.upbJobHistView.NormalImage = My.Resources.Resources.button_view
        Me.upbJobHistView.Size = New System.Drawing.Size(76, 23)
        Me.upbJobHistView.TabIndex = 3
        Me.upbJobHistView.UseVisualStyleBackColor = False
        '
        'upbJobHistDelete
        '
        Me.upbJobHistDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbJobHistDelete.AutoSizeToImage = True
        Me.upbJobHistDelete.BackColor = System.Drawing.Color.Transparent
        Me.upbJobHistDelete.Enabled = False
        Me.upbJobHistDelete.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbJobHistDelete.FlatAppearance.BorderSize = 0
        Me.upbJobHistDelete.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistDelete.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbJobHistDelete.Image = My.Resources.Resources.button_delete
        Me.upbJobHistDelete.Location = New System.Drawing.Point(650, 13)
        Me.upbJobHistDelete.MouseDownImage = My.Resources.Resources.button_delete_md
        Me.upbJobHistDelete.MouseHoverImage = My.Resources.Resources.button_delete_mo
        Me.upbJobHistDelete.Name = "upbJobHistDelete"
        Me.upbJobHistDelete.NormalImage = My.Resources.Resources.button_delete
        Me.upbJobHistDelete.Size = New System.Drawing.Size(76, 23)
        Me.upbJobHistDelete.TabIndex = 4
        Me.upbJobHistDelete.UseVisualStyleBackColor = False
        '
        'upbJobHistRefresh
        '
        Me.upbJobHistRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbJobHistRefresh.AutoSizeToImage = True
        Me.upbJobHistRefresh.BackColor = System.Drawing.Color.Transparent
        Me.upbJobHistRefresh.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbJobHistRefresh.FlatAppearance.BorderSize = 0
        Me.upbJobHistRefresh.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbJobHistRefresh.Image = My.Resources.Resources.button_refresh
        Me.upbJobHistRefresh.Location = New System.Drawing.Point(734, 13)
        Me.upbJobHistRefresh.MouseDownImage = My.Resources.Resources.button_refresh_md
        Me.upbJobHistRefresh.MouseHoverImage = My.Resources.Resources.button_refresh_mo
        Me.upbJobHistRefresh.Name = "upbJobHistRefresh"
        Me.upbJobHistRefresh.NormalImage = My.Resources.Resources.button_refresh
        Me.upbJobHistRefresh.Size = New System.Drawing.Size(76, 23)
        Me.upbJobHistRefresh.TabIndex = 5
        Me.upbJobHistRefresh.UseVisualStyleBackColor = False
        '
        'upbJobHistClose
        '
        Me.upbJobHistClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbJobHistClose.AutoSizeToImage = True
        Me.upbJobHistClose.BackColor = System.Drawing.Color.Transparent
        Me.upbJobHistClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbJobHistClose.FlatAppearance.BorderSize = 0
        Me.upbJobHistClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbJobHistClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbJobHistClose.Image = My.Resources.Resources.button_close
        Me.upbJobHistClose.Location = New System.Drawing.Point(818, 13)
        Me.upbJobHistClose.MouseDownImage = My.Resources.Resources.button_close_md
        Me.upbJobHistClose.MouseHoverImage = My.Resources.Resources.button_close_mo
        Me.upbJobHistClose.Name = "upbJobHistClose"
        Me.upbJobHistClose.NormalImage = My.Resources.Resources.button_close
        Me.upbJobHistClose.Size = New System.Drawing.Size(76, 24)
        Me.upbJobHistClose.TabIndex = 6
        Me.upbJobHistClose.UseVisualStyleBackColor = False
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Label29)
        Me.GroupBox21.Controls.Add(Me.cboJobHistFilterValue)
        Me.GroupBox21.Controls.Add(Me.Label30)
        Me.GroupBox21.Controls.Add(Me.cboJobHistFilterColumn)
        Me.GroupBox21.Location = New System.Drawing.Point(9, 43)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(875, 50)
        Me.GroupBox21.TabIndex = 7
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Filter"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(478, 24)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(41, 14)
        Me.Label29.TabIndex = 2
        Me.Label29.Text = "Value:"
        '
        'cboJobHistFilterValue
        '
        Me.cboJobHistFilterValue.Enabled = False
        Me.cboJobHistFilterValue.FormattingEnabled = True
        Me.cboJobHistFilterValue.Location = New System.Drawing.Point(539, 21)
        Me.cboJobHistFilterValue.Name = "cboJobHistFilterValue"
        Me.cboJobHistFilterValue.Size = New System.Drawing.Size(272, 22)
        Me.cboJobHistFilterValue.Sorted = True
        Me.cboJobHistFilterValue.TabIndex = 3
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(64, 24)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(113, 14)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Column to filter on:"
        '
        'cboJobHistFilterColumn
        '
        Me.cboJobHistFilterColumn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJobHistFilterColumn.FormattingEnabled = True
        Me.cboJobHistFilterColumn.Location = New System.Drawing.Point(202, 21)
        Me.cboJobHistFilterColumn.Name = "cboJobHistFilterColumn"
        Me.cboJobHistFilterColumn.Size = New System.Drawing.Size(241, 22)
        Me.cboJobHistFilterColumn.Sorted = True
        Me.cboJobHistFilterColumn.TabIndex = 1
        '
        'cboJobHistMode
        '
        Me.cboJobHistMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJobHistMode.FormattingEnabled = True
        Me.cboJobHistMode.Items.AddRange(New Object() {"Job History", "Receive History", "Restore History"})
        Me.cboJobHistMode.Location = New System.Drawing.Point(9, 14)
        Me.cboJobHistMode.Name = "cboJobHistMode"
        Me.cboJobHistMode.Size = New System.Drawing.Size(223, 22)
        Me.cboJobHistMode.TabIndex = 0
        '
        'dgvJobHistory
        '
        Me.dgvJobHistory.AllowUserToAddRows = False
        Me.dgvJobHistory.AllowUserToDeleteRows = False
        Me.dgvJobHistory.AllowUserToOrderColumns = True
        Me.dgvJobHistory.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvJobHistory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvJobHistory.ContextMenuStrip = Me.cmsOpHistory
        Me.dgvJobHistory.Location = New System.Drawing.Point(9, 99)
        Me.dgvJobHistory.Name = "dgvJobHistory"
        Me.dgvJobHistory.ReadOnly = True
        Me.dgvJobHistory.RowHeadersVisible = False
        Me.dgvJobHistory.RowTemplate.Height = 24
        Me.dgvJobHistory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvJobHistory.Size = New System.Drawing.Size(875, 329)
        Me.dgvJobHistory.TabIndex = 8
        '
        'cmsOpHistory
        '
        Me.cmsOpHistory.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmsOpHistory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiOpHistoryGotoLocation, Me.tsmiOpHistoryView, Me.ToolStripSeparator1, Me.tsmiOpHistoryDelete})
        Me.cmsOpHistory.Name = "cmsOpHistory"
        Me.cmsOpHistory.Size = New System.Drawing.Size(164, 76)
        '
        'tsmiOpHistoryGotoLocation
        '
        Me.tsmiOpHistoryGotoLocation.Name = "tsmiOpHistoryGotoLocation"
        Me.tsmiOpHistoryGotoLocation.Size = New System.Drawing.Size(163, 22)
        Me.tsmiOpHistoryGotoLocation.Text = "Go to location..."
        '
        'tsmiOpHistoryView
        '
        Me.tsmiOpHistoryView.Name = "tsmiOpHistoryView"
        Me.tsmiOpHistoryView.Size = New System.Drawing.Size(163, 22)
        Me.tsmiOpHistoryView.Text = "View this guy"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(160, 6)
        '
        'tsmiOpHistoryDelete
        '
        Me.tsmiOpHistoryDelete.Name = "tsmiOpHistoryDelete"
        Me.tsmiOpHistoryDelete.Size = New System.Drawing.Size(163, 22)
        Me.tsmiOpHistoryDelete.Text = "Delete this guy"
        '
        'tabStations
        '
        Me.tabStations.Controls.Add(Me.upbStationsRefresh)
        Me.tabStations.Controls.Add(Me.upbStationsClose)
        Me.tabStations.Controls.Add(Me.spcMonitor)
        Me.tabStations.Controls.Add(Me.lnkStationsHelp)
        Me.tabStations.Controls.Add(Me.lnkMonitorWhatIsAlternateIP)
        Me.tabStations.Location = New System.Drawing.Point(4, 23)
        Me.tabStations.Name = "tabStations"
        Me.tabStations.Padding = New System.Windows.Forms.Padding(3)
        Me.tabStations.Size = New System.Drawing.Size(897, 450)
        Me.tabStations.TabIndex = 8
        Me.tabStations.Text = "Stations"
        Me.tabStations.UseVisualStyleBackColor = True
        '
        'upbStationsRefresh
        '
        Me.upbStationsRefresh.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbStationsRefresh.AutoSizeToImage = True
        Me.upbStationsRefresh.BackColor = System.Drawing.Color.Transparent
        Me.upbStationsRefresh.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbStationsRefresh.FlatAppearance.BorderSize = 0
        Me.upbStationsRefresh.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbStationsRefresh.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbStationsRefresh.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbStationsRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbStationsRefresh.Image = My.Resources.Resources.button_refresh
        Me.upbStationsRefresh.Location = New System.Drawing.Point(729, 408)
        Me.upbStationsRefresh.MouseDownImage = My.Resources.Resources.button_refresh_md
        Me.upbStationsRefresh.MouseHoverImage = My.Resources.Resources.button_refresh_mo
        Me.upbStationsRefresh.Name = "upbStationsRefresh"
        Me.upbStationsRefresh.NormalImage = My.Resources.Resources.button_refresh
        Me.upbStationsRefresh.Size = New System.Drawing.Size(76, 23)
        Me.upbStationsRefresh.TabIndex = 2
        Me.upbStationsRefresh.UseVisualStyleBackColor = False
        '
        'upbStationsClose
        '
        Me.upbStationsClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbStationsClose.AutoSizeToImage = True
        Me.upbStationsClose.BackColor = System.Drawing.Color.Transparent
        Me.upbStationsClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbStationsClose.FlatAppearance.BorderSize = 0
        Me.upbStationsClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbStationsClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbStationsClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbStationsClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbStationsClose.Image = My.Resources.Resources.button_close
        Me.upbStationsClose.Location = New System.Drawing.Point(813, 408)
        Me.upbStationsClose.MouseDownImage = My.Resources.Resources.button_close_md
        Me.upbStationsClose.MouseHoverImage = My.Resources.Resources.button_close_mo
        Me.upbStationsClose.Name = "upbStationsClose"
        Me.upbStationsClose.NormalImage = My.Resources.Resources.button_close
        Me.upbStationsClose.Size = New System.Drawing.Size(76, 24)
        Me.upbStationsClose.TabIndex = 3
        Me.upbStationsClose.UseVisualStyleBackColor = False
        '
        'spcMonitor
        '
        Me.spcMonitor.Dock = System.Windows.Forms.DockStyle.Top
        Me.spcMonitor.Location = New System.Drawing.Point(152, 3)
        Me.spcMonitor.Name = "spcMonitor"
        Me.spcMonitor.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcMonitor.Panel1
        '
        Me.spcMonitor.Panel1.Controls.Add(Me.spcStations)
        '
        'spcMonitor.Panel2
        '
        Me.spcMonitor.Panel2.Controls.Add(Me.grpMonitorActiveConnections)
        Me.spcMonitor.Size = New System.Drawing.Size(742, 388)
        Me.spcMonitor.SplitterDistance = 277
        Me.spcMonitor.TabIndex = 15
        '
        'spcStations
        '
        Me.spcStations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spcStations.Location = New System.Drawing.Point(0, 0)
        Me.spcStations.Name = "spcStations"
        Me.spcStations.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'spcStations.Panel1
        '
        Me.spcStations.Panel1.Controls.Add(Me.grpMonitorAllStations)
        '
        'spcStations.Panel2
        '
        Me.spcStations.Panel2.Controls.Add(Me.grpStationsDataCenters)
        Me.spcStations.Size = New System.Drawing.Size(742, 277)
        Me.spcStations.SplitterDistance = 137
        Me.spcStations.TabIndex = 0
        '
        'grpMonitorAllStations
        '
        Me.grpMonitorAllStations.Controls.Add(Me.lvwStationsAll)
        Me.grpMonitorAllStations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMonitorAllStations.Location = New System.Drawing.Point(0, 0)
        Me.grpMonitorAllStations.Name = "grpMonitorAllStations"
        Me.grpMonitorAllStations.Size = New System.Drawing.Size(742, 137)
        Me.grpMonitorAllStations.TabIndex = 0
        Me.grpMonitorAllStations.TabStop = False
        Me.grpMonitorAllStations.Text = "All Stations"
        '
        'lvwStationsAll
        '
        Me.lvwStationsAll.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvwStationsAll.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStationsAllName, Me.colStationsAllExternalIP, Me.colStationsAllPort, Me.colStationsAllLocalIP, Me.colStationsAllLicenseType, Me.colStationsAllMonitored, Me.colStationsAllReceivedEnabled, Me.colStationsAllFreeSpace, Me.colStationsAllAlternateIP})
        Me.lvwStationsAll.ContextMenuStrip = Me.cmsStations
        Me.lvwStationsAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lvwStationsAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwStationsAll.FullRowSelect = True
        Me.lvwStationsAll.Location = New System.Drawing.Point(3, 18)
        Me.lvwStationsAll.Name = "lvwStationsAll"
        Me.lvwStationsAll.Size = New System.Drawing.Size(736, 116)
        Me.lvwStationsAll.TabIndex = 0
        Me.lvwStationsAll.UseCompatibleStateImageBehavior = False
        Me.lvwStationsAll.View = System.Windows.Forms.View.Details
        '
        'colStationsAllName
        '
        Me.colStationsAllName.Text = "Name"
        '
        'colStationsAllExternalIP
        '
        Me.colStationsAllExternalIP.Text = "External IP"
        Me.colStationsAllExternalIP.Width = 81
        '
        'colStationsAllPort
        '
        Me.colStationsAllPort.Text = "Port"
        '
        'colStationsAllLocalIP
        '
        Me.colStationsAllLocalIP.Text = "Local IP"
        Me.colStationsAllLocalIP.Width = 104
        '
        'colStationsAllLicenseType
        '
        Me.colStationsAllLicenseType.Text = "License Type"
        '
        'colStationsAllMonitored
        '
        Me.colStationsAllMonitored.Text = "Monitored"
        '
        'colStationsAllReceivedEnabled
        '
        Me.colStationsAllReceivedEnabled.Text = "Receive Enabled"
        '
        'colStationsAllFreeSpace
        '
        Me.colStationsAllFreeSpace.Text = "Free Space"
        '
        'colStationsAllAlternateIP
        '
        Me.colStationsAllAlternateIP.Text = "Alternate IP"
        Me.colStationsAllAlternateIP.Width = 115
        '
        'cmsStations
        '
        Me.cmsStations.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cmsStations.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiStationsTestConnection, Me.ToolStripMenuItem5, Me.tsmiStationsAlternateIP})
        Me.cmsStations.Name = "cmsMonitor"
        Me.cmsStations.Size = New System.Drawing.Size(200, 54)
        '
        'tsmiStationsTestConnection
        '
        Me.tsmiStationsTestConnection.Name = "tsmiStationsTestConnection"
        Me.tsmiStationsTestConnection.Size = New System.Drawing.Size(199, 22)
        Me.tsmiStationsTestConnection.Text = "Test Connection"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(196, 6)
        '
        'tsmiStationsAlternateIP
        '
        Me.tsmiStationsAlternateIP.Name = "tsmiStationsAlternateIP"
        Me.tsmiStationsAlternateIP.Size = New System.Drawing.Size(199, 22)
        Me.tsmiStationsAlternateIP.Text = "Alternate IP Address..."
        Me.tsmiStationsAlternateIP.ToolTipText = "Allows you to supply an alternate IP Address for the remote station"
        '
        'grpStationsDataCenters
        '
        Me.grpStationsDataCenters.Controls.Add(Me.lvwStationsDCs)
        Me.grpStationsDataCenters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpStationsDataCenters.Location = New System.Drawing.Point(0, 0)
        Me.grpStationsDataCenters.Name = "grpStationsDataCenters"
        Me.grpStationsDataCenters.Size = New System.Drawing.Size(742, 136)
        Me.grpStationsDataCenters.TabIndex = 0
        Me.grpStationsDataCenters.TabStop = False
        Me.grpStationsDataCenters.Text = "Data Centers"
        '
        'lvwStationsDCs
        '
        Me.lvwStationsDCs.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvwStationsDCs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStationsDCcompanyName, Me.colStationsDCname, Me.colStationsDCipAddress, Me.colStationsDCport})
        Me.lvwStationsDCs.ContextMenuStrip = Me.cmsStations
        Me.lvwStationsDCs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lvwStationsDCs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwStationsDCs.FullRowSelect = True
        Me.lvwStationsDCs.Location = New System.Drawing.Point(3, 18)
        Me.lvwStationsDCs.Name = "lvwStationsDCs"
        Me.lvwStationsDCs.Size = New System.Drawing.Size(736, 115)
        Me.lvwStationsDCs.TabIndex = 0
        Me.lvwStationsDCs.UseCompatibleStateImageBehavior = False
        Me.lvwStationsDCs.View = System.Windows.Forms.View.Details
        '
        'colStationsDCcompanyName
        '
        Me.colStationsDCcompanyName.Text = "Company Name"
        Me.colStationsDCcompanyName.Width = 122
        '
        'colStationsDCname
        '
        Me.colStationsDCname.Text = "Name"
        Me.colStationsDCname.Width = 126
        '
        'colStationsDCipAddress
        '
        Me.colStationsDCipAddress.Text = "IP Address"
        Me.colStationsDCipAddress.Width = 180
        '
        'colStationsDCport
        '
        Me.colStationsDCport.Text = "Port"
        Me.colStationsDCport.Width = 98
        '
        'grpMonitorActiveConnections
        '
        Me.grpMonitorActiveConnections.Controls.Add(Me.lvwStationsActive)
        Me.grpMonitorActiveConnections.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpMonitorActiveConnections.Location = New System.Drawing.Point(0, 0)
        Me.grpMonitorActiveConnections.Name = "grpMonitorActiveConnections"
        Me.grpMonitorActiveConnections.Size = New System.Drawing.Size(742, 107)
        Me.grpMonitorActiveConnections.TabIndex = 0
        Me.grpMonitorActiveConnections.TabStop = False
        Me.grpMonitorActiveConnections.Text = "Active Connections"
        '
        'lvwStationsActive
        '
        Me.lvwStationsActive.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lvwStationsActive.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colMonitorActiveStationsName, Me.colMonitorActiveStationsIP, Me.colMonitorActiveStationsPort, Me.colMonitorActiveStationsConnectedSince, Me.colMonitorActiveStationsDownSpeed, Me.colMonitorActiveStationsUpSpeed, Me.colMonitorActiveStationsTotalSent, Me.colMonitorActiveStationsTotalReceived})
        Me.lvwStationsActive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lvwStationsActive.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwStationsActive.FullRowSelect = True
        Me.lvwStationsActive.Location = New System.Drawing.Point(3, 18)
        Me.lvwStationsActive.Name = "lvwStationsActive"
        Me.lvwStationsActive.Size = New System.Drawing.Size(736, 86)
        Me.lvwStationsActive.TabIndex = 0
        Me.lvwStationsActive.UseCompatibleStateImageBehavior = False
        Me.lvwStationsActive.View = System.Windows.Forms.View.Details
        '
        'colMonitorActiveStationsName
        '
        Me.colMonitorActiveStationsName.Text = "Name"
        '
        'colMonitorActiveStationsIP
        '
        Me.colMonitorActiveStationsIP.Text = "IP Address"
        Me.colMonitorActiveStationsIP.Width = 81
        '
        'colMonitorActiveStationsPort
        '
        Me.colMonitorActiveStationsPort.Text = "Port"
        '
        'colMonitorActiveStationsConnectedSince
        '
        Me.colMonitorActiveStationsConnectedSince.Text = "Connected Since"
        Me.colMonitorActiveStationsConnectedSince.Width = 99
        '
        'colMonitorActiveStationsDownSpeed
        '
        Me.colMonitorActiveStationsDownSpeed.Text = "Down Speed"
        Me.colMonitorActiveStationsDownSpeed.Width = 106
        '
        'colMonitorActiveStationsUpSpeed
        '
        Me.colMonitorActiveStationsUpSpeed.Text = "Up Speed"
        Me.colMonitorActiveStationsUpSpeed.Width = 102
        '
        'colMonitorActiveStationsTotalSent
        '
        Me.colMonitorActiveStationsTotalSent.Text = "Total Sent"
        Me.colMonitorActiveStationsTotalSent.Width = 104
        '
        'colMonitorActiveStationsTotalReceived
        '
        Me.colMonitorActiveStationsTotalReceived.Text = "Total Received"
        Me.colMonitorActiveStationsTotalReceived.Width = 115
        '
        'lnkStationsHelp
        '
        Me.lnkStationsHelp.AutoSize = True
        Me.lnkStationsHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkStationsHelp.Location = New System.Drawing.Point(168, 408)
        Me.lnkStationsHelp.Name = "lnkStationsHelp"
        Me.lnkStationsHelp.Size = New System.Drawing.Size(103, 14)
        Me.lnkStationsHelp.TabIndex = 1
        Me.lnkStationsHelp.TabStop = True
        Me.lnkStationsHelp.Text = "Help me with this"
        Me.lnkStationsHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnkMonitorWhatIsAlternateIP
        '
        Me.lnkMonitorWhatIsAlternateIP.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lnkMonitorWhatIsAlternateIP.Controls.Add(Me.upbStationsAlternateIPAddress)
        Me.lnkMonitorWhatIsAlternateIP.Controls.Add(Me.upbStationsTestConnection)
        Me.lnkMonitorWhatIsAlternateIP.Controls.Add(Me.lnkMonitorClose)
        Me.lnkMonitorWhatIsAlternateIP.Controls.Add(Me.lnkMonitorAlternateIP)
        Me.lnkMonitorWhatIsAlternateIP.Controls.Add(Me.lnkWelcomePgMonitorTransfers)
        Me.lnkMonitorWhatIsAlternateIP.Controls.Add(Me.lnkMonitoredAboutUs)
        Me.lnkMonitorWhatIsAlternateIP.Dock = System.Windows.Forms.DockStyle.Left
        Me.lnkMonitorWhatIsAlternateIP.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkMonitorWhatIsAlternateIP.Location = New System.Drawing.Point(3, 3)
        Me.lnkMonitorWhatIsAlternateIP.Name = "lnkMonitorWhatIsAlternateIP"
        Me.lnkMonitorWhatIsAlternateIP.Size = New System.Drawing.Size(149, 444)
        Me.lnkMonitorWhatIsAlternateIP.TabIndex = 0
        '
        'upbStationsAlternateIPAddress
        '
        Me.upbStationsAlternateIPAddress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbStationsAlternateIPAddress.AutoSizeToImage = True
        Me.upbStationsAlternateIPAddress.BackColor = System.Drawing.Color.Transparent
        Me.upbStationsAlternateIPAddress.Enabled = False
        Me.upbStationsAlternateIPAddress.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbStationsAlternateIPAddress.FlatAppearance.BorderSize = 0
        Me.upbStationsAlternateIPAddress.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbStationsAlternateIPAddress.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbStationsAlternateIPAddress.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbStationsAlternateIPAddress.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbStationsAlternateIPAddress.Image = My.Resources.Resources.button_ip
        Me.upbStationsAlternateIPAddress.Location = New System.Drawing.Point(13, 172)
        Me.upbStationsAlternateIPAddress.MouseDownImage = My.Resources.Resources.button_ip_md
        Me.upbStationsAlternateIPAddress.MouseHoverImage = My.Resources.Resources.button_ip_mo
        Me.upbStationsAlternateIPAddress.Name = "upbStationsAlternateIPAddress"
        Me.upbStationsAlternateIPAddress.NormalImage = My.Resources.Resources.button_ip
        Me.upbStationsAlternateIPAddress.Size = New System.Drawing.Size(129, 25)
        Me.upbStationsAlternateIPAddress.TabIndex = 3
        Me.upbStationsAlternateIPAddress.UseVisualStyleBackColor = False
        '
        'upbStationsTestConnection
        '
        Me.upbStationsTestConnection.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbStationsTestConnection.AutoSizeToImage = True
        Me.upbStationsTestConnection.BackColor = System.Drawing.Color.Transparent
        Me.upbStationsTestConnection.Enabled = False
        Me.upbStationsTestConnection.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbStationsTestConnection.FlatAppearance.BorderSize = 0
        Me.upbStationsTestConnection.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbStationsTestConnection.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbStationsTestConnection.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbStationsTestConnection.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbStationsTestConnection.Image = My.Resources.Resources.button_testcon
        Me.upbStationsTestConnection.Location = New System.Drawing.Point(13, 141)
        Me.upbStationsTestConnection.MouseDownImage = My.Resources.Resources.button_testcon_md
        Me.upbStationsTestConnection.MouseHoverImage = My.Resources.Resources.button_testcon_mo
        Me.upbStationsTestConnection.Name = "upbStationsTestConnection"
        Me.upbStationsTestConnection.NormalImage = My.Resources.Resources.button_testcon
        Me.upbStationsTestConnection.Size = New System.Drawing.Size(129, 25)
        Me.upbStationsTestConnection.TabIndex = 2
        Me.upbStationsTestConnection.UseVisualStyleBackColor = False
        '
        'lnkMonitorClose
        '
        Me.lnkMonitorClose.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkMonitorClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkMonitorClose.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkMonitorClose.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkMonitorClose.LinkColor = System.Drawing.Color.Red
        Me.lnkMonitorClose.Location = New System.Drawing.Point(1, 34)
        Me.lnkMonitorClose.Name = "lnkMonitorClose"
        Me.lnkMonitorClose.Size = New System.Drawing.Size(141, 23)
        Me.lnkMonitorClose.TabIndex = 1
        Me.lnkMonitorClose.TabStop = True
        Me.lnkMonitorClose.Text = "Close"
        Me.lnkMonitorClose.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkMonitorClose.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkMonitorAlternateIP
        '
        Me.lnkMonitorAlternateIP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkMonitorAlternateIP.Location = New System.Drawing.Point(3, 94)
        Me.lnkMonitorAlternateIP.Name = "lnkMonitorAlternateIP"
        Me.lnkMonitorAlternateIP.Size = New System.Drawing.Size(146, 39)
        Me.lnkMonitorAlternateIP.TabIndex = 4
        Me.lnkMonitorAlternateIP.TabStop = True
        Me.lnkMonitorAlternateIP.Text = "What is an alternate address?"
        Me.lnkMonitorAlternateIP.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lnkWelcomePgMonitorTransfers
        '
        Me.lnkWelcomePgMonitorTransfers.ActiveLinkColor = System.Drawing.Color.Yellow
        Me.lnkWelcomePgMonitorTransfers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkWelcomePgMonitorTransfers.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkWelcomePgMonitorTransfers.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lnkWelcomePgMonitorTransfers.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.lnkWelcomePgMonitorTransfers.LinkColor = System.Drawing.Color.Blue
        Me.lnkWelcomePgMonitorTransfers.Location = New System.Drawing.Point(2, 12)
        Me.lnkWelcomePgMonitorTransfers.Name = "lnkWelcomePgMonitorTransfers"
        Me.lnkWelcomePgMonitorTransfers.Size = New System.Drawing.Size(142, 22)
        Me.lnkWelcomePgMonitorTransfers.TabIndex = 0
        Me.lnkWelcomePgMonitorTransfers.TabStop = True
        Me.lnkWelcomePgMonitorTransfers.Text = "Welcome Page"
        Me.lnkWelcomePgMonitorTransfers.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkWelcomePgMonitorTransfers.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'lnkMonitoredAboutUs
        '
        Me.lnkMonitoredAboutUs.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkMonitoredAboutUs.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkMonitoredAboutUs.Location = New System.Drawing.Point(4, 442)
        Me.lnkMonitoredAboutUs.Name = "lnkMonitoredAboutUs"
        Me.lnkMonitoredAboutUs.Size = New System.Drawing.Size(140, 21)
        Me.lnkMonitoredAboutUs.TabIndex = 5
        Me.lnkMonitoredAboutUs.TabStop = True
        Me.lnkMonitoredAboutUs.Text = "About TalroTix"
        Me.lnkMonitoredAboutUs.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tabIncomingTransfers
        '
        Me.tabIncomingTransfers.Controls.Add(Me.tbcIncomingTransfers)
        Me.tabIncomingTransfers.Controls.Add(Me.Panel2)
        Me.tabIncomingTransfers.Location = New System.Drawing.Point(4, 23)
        Me.tabIncomingTransfers.Name = "tabIncomingTransfers"
        Me.tabIncomingTransfers.Size = New System.Drawing.Size(897, 450)
        Me.tabIncomingTransfers.TabIndex = 35
        Me.tabIncomingTransfers.Text = "Incoming Transfers"
    End Sub

End Class
