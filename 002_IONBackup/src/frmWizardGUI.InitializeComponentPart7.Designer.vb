Partial Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizardGUI))
        '
        'upbWelcomeCreateBackup
        '
        Me.upbWelcomeCreateBackup.UseVisualStyleBackColor = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.todo_bubble
        Me.PictureBox2.Location = New System.Drawing.Point(264, 60)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(336, 98)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 12
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PictureBox1.Image = My.Resources.Resources.ionicon
        Me.PictureBox1.Location = New System.Drawing.Point(80, 116)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(154, 190)
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'tabJobTypeOfBackup
        '
        Me.tabJobTypeOfBackup.Controls.Add(Me.upbBackupTypeOffsite)
        Me.tabJobTypeOfBackup.Controls.Add(Me.upbBackupTypeLocal)
        Me.tabJobTypeOfBackup.Controls.Add(Me.uscTypeOfBackup)
        Me.tabJobTypeOfBackup.Location = New System.Drawing.Point(4, 23)
        Me.tabJobTypeOfBackup.Name = "tabJobTypeOfBackup"
        Me.tabJobTypeOfBackup.Size = New System.Drawing.Size(897, 450)
        Me.tabJobTypeOfBackup.TabIndex = 37
        Me.tabJobTypeOfBackup.Text = "Type of Backup?"
        Me.tabJobTypeOfBackup.UseVisualStyleBackColor = True
        '
        'upbBackupTypeOffsite
        '
        Me.upbBackupTypeOffsite.AutoSizeToImage = True
        Me.upbBackupTypeOffsite.BackColor = System.Drawing.Color.Transparent
        Me.upbBackupTypeOffsite.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbBackupTypeOffsite.FlatAppearance.BorderSize = 0
        Me.upbBackupTypeOffsite.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbBackupTypeOffsite.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbBackupTypeOffsite.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbBackupTypeOffsite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbBackupTypeOffsite.Image = My.Resources.Resources.simple_btn_type_off
        Me.upbBackupTypeOffsite.Location = New System.Drawing.Point(495, 210)
        Me.upbBackupTypeOffsite.MouseDownImage = My.Resources.Resources.simple_btn_type_off_md
        Me.upbBackupTypeOffsite.MouseHoverImage = My.Resources.Resources.simple_btn_type_off_mo
        Me.upbBackupTypeOffsite.Name = "upbBackupTypeOffsite"
        Me.upbBackupTypeOffsite.NormalImage = My.Resources.Resources.simple_btn_type_off
        Me.upbBackupTypeOffsite.Size = New System.Drawing.Size(271, 74)
        Me.upbBackupTypeOffsite.TabIndex = 1
        Me.upbBackupTypeOffsite.UseVisualStyleBackColor = False
        '
        'upbBackupTypeLocal
        '
        Me.upbBackupTypeLocal.AutoSizeToImage = True
        Me.upbBackupTypeLocal.BackColor = System.Drawing.Color.Transparent
        Me.upbBackupTypeLocal.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbBackupTypeLocal.FlatAppearance.BorderSize = 0
        Me.upbBackupTypeLocal.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbBackupTypeLocal.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbBackupTypeLocal.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbBackupTypeLocal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbBackupTypeLocal.Image = My.Resources.Resources.simple_btn_type_local
        Me.upbBackupTypeLocal.Location = New System.Drawing.Point(495, 142)
        Me.upbBackupTypeLocal.MouseDownImage = My.Resources.Resources.simple_btn_type_local_md
        Me.upbBackupTypeLocal.MouseHoverImage = My.Resources.Resources.simple_btn_type_local_mo
        Me.upbBackupTypeLocal.Name = "upbBackupTypeLocal"
        Me.upbBackupTypeLocal.NormalImage = My.Resources.Resources.simple_btn_type_local
        Me.upbBackupTypeLocal.Size = New System.Drawing.Size(271, 62)
        Me.upbBackupTypeLocal.TabIndex = 0
        Me.upbBackupTypeLocal.UseVisualStyleBackColor = False
        '
        'uscTypeOfBackup
        '
        Me.uscTypeOfBackup.BackButtonVisible = False
        Me.uscTypeOfBackup.BackColor = System.Drawing.Color.Transparent
        Me.uscTypeOfBackup.BubbleImage = My.Resources.Resources.simple_bub_type
        Me.uscTypeOfBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscTypeOfBackup.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscTypeOfBackup.HelpLinkText = "Help me"
        Me.uscTypeOfBackup.HideHelpLink = False
        Me.uscTypeOfBackup.HideIONGuy = False
        Me.uscTypeOfBackup.HideNavigationButtons = True
        Me.uscTypeOfBackup.Location = New System.Drawing.Point(0, 0)
        Me.uscTypeOfBackup.Name = "uscTypeOfBackup"
        Me.uscTypeOfBackup.Size = New System.Drawing.Size(897, 450)
        Me.uscTypeOfBackup.TabIndex = 2
        '
        'tabJobName
        '
        Me.tabJobName.Controls.Add(Me.txtJobDescription)
        Me.tabJobName.Controls.Add(Me.Label83)
        Me.tabJobName.Controls.Add(Me.txtJobName)
        Me.tabJobName.Controls.Add(Me.Label9)
        Me.tabJobName.Controls.Add(Me.uscStartBackup)
        Me.tabJobName.Location = New System.Drawing.Point(4, 23)
        Me.tabJobName.Name = "tabJobName"
        Me.tabJobName.Padding = New System.Windows.Forms.Padding(3)
        Me.tabJobName.Size = New System.Drawing.Size(897, 450)
        Me.tabJobName.TabIndex = 24
        Me.tabJobName.Text = "Name Time"
        Me.tabJobName.UseVisualStyleBackColor = True
        '
        'txtJobDescription
        '
        Me.txtJobDescription.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJobDescription.Location = New System.Drawing.Point(426, 252)
        Me.txtJobDescription.MaxLength = 255
        Me.txtJobDescription.Multiline = True
        Me.txtJobDescription.Name = "txtJobDescription"
        Me.txtJobDescription.Size = New System.Drawing.Size(391, 94)
        Me.txtJobDescription.TabIndex = 3
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.Location = New System.Drawing.Point(426, 226)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(173, 18)
        Me.Label83.TabIndex = 2
        Me.Label83.Text = "Description (optional)"
        '
        'txtJobName
        '
        Me.txtJobName.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtJobName.Location = New System.Drawing.Point(426, 177)
        Me.txtJobName.MaxLength = 50
        Me.txtJobName.Name = "txtJobName"
        Me.txtJobName.Size = New System.Drawing.Size(391, 26)
        Me.txtJobName.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(426, 151)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 18)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Backup Name"
        '
        'uscStartBackup
        '
        Me.uscStartBackup.BackButtonVisible = False
        Me.uscStartBackup.BackColor = System.Drawing.Color.Transparent
        Me.uscStartBackup.BubbleImage = My.Resources.Resources.simple_bub_name
        Me.uscStartBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscStartBackup.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscStartBackup.HelpLinkText = "What should I name my backup?"
        Me.uscStartBackup.HideHelpLink = False
        Me.uscStartBackup.HideIONGuy = False
        Me.uscStartBackup.HideNavigationButtons = False
        Me.uscStartBackup.Location = New System.Drawing.Point(3, 3)
        Me.uscStartBackup.Name = "uscStartBackup"
        Me.uscStartBackup.Size = New System.Drawing.Size(891, 444)
        Me.uscStartBackup.TabIndex = 4
        '
        'tabJobBackupType
        '
        Me.tabJobBackupType.Controls.Add(Me.rtbBackupTypeMsg)
        Me.tabJobBackupType.Controls.Add(Me.cboBackupParentJob)
        Me.tabJobBackupType.Controls.Add(Me.lblOf)
        Me.tabJobBackupType.Controls.Add(Me.cboBackupType)
        Me.tabJobBackupType.Controls.Add(Me.Label18)
        Me.tabJobBackupType.Controls.Add(Me.uscBackupType)
        Me.tabJobBackupType.Location = New System.Drawing.Point(4, 23)
        Me.tabJobBackupType.Name = "tabJobBackupType"
        Me.tabJobBackupType.Size = New System.Drawing.Size(897, 450)
        Me.tabJobBackupType.TabIndex = 41
        Me.tabJobBackupType.Text = "Backup Type"
        Me.tabJobBackupType.UseVisualStyleBackColor = True
        '
        'rtbBackupTypeMsg
        '
        Me.rtbBackupTypeMsg.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbBackupTypeMsg.Location = New System.Drawing.Point(415, 149)
        Me.rtbBackupTypeMsg.Name = "rtbBackupTypeMsg"
        Me.rtbBackupTypeMsg.ReadOnly = True
        Me.rtbBackupTypeMsg.Size = New System.Drawing.Size(447, 77)
        Me.rtbBackupTypeMsg.TabIndex = 0
        Me.rtbBackupTypeMsg.TabStop = False
        Me.rtbBackupTypeMsg.Text = ""
        '
        'cboBackupParentJob
        '
        Me.cboBackupParentJob.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBackupParentJob.FormattingEnabled = True
        Me.cboBackupParentJob.Location = New System.Drawing.Point(478, 315)
        Me.cboBackupParentJob.Name = "cboBackupParentJob"
        Me.cboBackupParentJob.Size = New System.Drawing.Size(346, 22)
        Me.cboBackupParentJob.TabIndex = 4
        Me.cboBackupParentJob.Visible = False
        '
        'lblOf
        '
        Me.lblOf.AutoSize = True
        Me.lblOf.BackColor = System.Drawing.Color.Transparent
        Me.lblOf.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOf.Location = New System.Drawing.Point(475, 292)
        Me.lblOf.Name = "lblOf"
        Me.lblOf.Size = New System.Drawing.Size(23, 18)
        Me.lblOf.TabIndex = 3
        Me.lblOf.Text = "of"
        Me.lblOf.Visible = False
        '
        'cboBackupType
        '
        Me.cboBackupType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBackupType.FormattingEnabled = True
        Me.cboBackupType.Location = New System.Drawing.Point(454, 263)
        Me.cboBackupType.Name = "cboBackupType"
        Me.cboBackupType.Size = New System.Drawing.Size(370, 22)
        Me.cboBackupType.TabIndex = 2
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(450, 241)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 18)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Type"
        '
        'uscBackupType
        '
        Me.uscBackupType.BackButtonVisible = False
        Me.uscBackupType.BackColor = System.Drawing.Color.Transparent
        Me.uscBackupType.BubbleImage = My.Resources.Resources.simple_bub_type
        Me.uscBackupType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscBackupType.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscBackupType.HelpLinkText = "I want more info on backup types"
        Me.uscBackupType.HideHelpLink = False
        Me.uscBackupType.HideIONGuy = False
        Me.uscBackupType.HideNavigationButtons = False
        Me.uscBackupType.Location = New System.Drawing.Point(0, 0)
        Me.uscBackupType.Name = "uscBackupType"
        Me.uscBackupType.Size = New System.Drawing.Size(897, 450)
        Me.uscBackupType.TabIndex = 5
        '
        'tabJobView
        '
        Me.tabJobView.Controls.Add(Me.grpSimpleEdit)
        Me.tabJobView.Controls.Add(Me.cboEditSelectBackup)
        Me.tabJobView.Controls.Add(Me.Label101)
        Me.tabJobView.Controls.Add(Me.upbSimpleViewRun)
        Me.tabJobView.Controls.Add(Me.upbSimpleViewEdit)
        Me.tabJobView.Controls.Add(Me.upbSimpleViewBack)
        Me.tabJobView.Controls.Add(Me.uscSelectBackup)
        Me.tabJobView.Location = New System.Drawing.Point(4, 23)
        Me.tabJobView.Name = "tabJobView"
        Me.tabJobView.Size = New System.Drawing.Size(897, 450)
        Me.tabJobView.TabIndex = 31
        Me.tabJobView.Text = "View Backups"
        Me.tabJobView.UseVisualStyleBackColor = True
        '
        'grpSimpleEdit
        '
        Me.grpSimpleEdit.BackColor = System.Drawing.Color.Transparent
        Me.grpSimpleEdit.Controls.Add(Me.txtEditDestination)
        Me.grpSimpleEdit.Controls.Add(Me.Label107)
        Me.grpSimpleEdit.Controls.Add(Me.txtEditSchedule)
        Me.grpSimpleEdit.Controls.Add(Me.Label106)
        Me.grpSimpleEdit.Controls.Add(Me.txtEditNextRun)
        Me.grpSimpleEdit.Controls.Add(Me.Label105)
        Me.grpSimpleEdit.Controls.Add(Me.txtEditLastRun)
        Me.grpSimpleEdit.Controls.Add(Me.Label104)
        Me.grpSimpleEdit.Controls.Add(Me.txtEditType)
        Me.grpSimpleEdit.Controls.Add(Me.Label102)
        Me.grpSimpleEdit.Location = New System.Drawing.Point(360, 177)
        Me.grpSimpleEdit.Name = "grpSimpleEdit"
        Me.grpSimpleEdit.Size = New System.Drawing.Size(529, 192)
        Me.grpSimpleEdit.TabIndex = 2
        Me.grpSimpleEdit.TabStop = False
        '
        'txtEditDestination
        '
        Me.txtEditDestination.Enabled = False
        Me.txtEditDestination.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEditDestination.Location = New System.Drawing.Point(144, 150)
        Me.txtEditDestination.MaxLength = 50
        Me.txtEditDestination.Name = "txtEditDestination"
        Me.txtEditDestination.ReadOnly = True
        Me.txtEditDestination.Size = New System.Drawing.Size(379, 26)
        Me.txtEditDestination.TabIndex = 9
        '
        'Label107
        '
        Me.Label107.AutoSize = True
        Me.Label107.BackColor = System.Drawing.Color.Transparent
        Me.Label107.Enabled = False
        Me.Label107.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.Location = New System.Drawing.Point(15, 153)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(94, 18)
        Me.Label107.TabIndex = 8
        Me.Label107.Text = "Destination"
        '
        'txtEditSchedule
        '
        Me.txtEditSchedule.Enabled = False
        Me.txtEditSchedule.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEditSchedule.Location = New System.Drawing.Point(144, 117)
        Me.txtEditSchedule.MaxLength = 50
        Me.txtEditSchedule.Name = "txtEditSchedule"
        Me.txtEditSchedule.ReadOnly = True
        Me.txtEditSchedule.Size = New System.Drawing.Size(379, 26)
        Me.txtEditSchedule.TabIndex = 7
        '
        'Label106
        '
        Me.Label106.AutoSize = True
        Me.Label106.BackColor = System.Drawing.Color.Transparent
        Me.Label106.Enabled = False
        Me.Label106.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label106.Location = New System.Drawing.Point(15, 120)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(76, 18)
        Me.Label106.TabIndex = 6
        Me.Label106.Text = "Schedule"
        '
        'txtEditNextRun
        '
        Me.txtEditNextRun.Enabled = False
        Me.txtEditNextRun.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEditNextRun.Location = New System.Drawing.Point(144, 85)
        Me.txtEditNextRun.MaxLength = 50
        Me.txtEditNextRun.Name = "txtEditNextRun"
        Me.txtEditNextRun.ReadOnly = True
        Me.txtEditNextRun.Size = New System.Drawing.Size(379, 26)
        Me.txtEditNextRun.TabIndex = 5
        '
        'Label105
        '
        Me.Label105.AutoSize = True
        Me.Label105.BackColor = System.Drawing.Color.Transparent
        Me.Label105.Enabled = False
        Me.Label105.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.Location = New System.Drawing.Point(15, 88)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(77, 18)
        Me.Label105.TabIndex = 4
        Me.Label105.Text = "Next Run"
        '
        'txtEditLastRun
        '
        Me.txtEditLastRun.Enabled = False
        Me.txtEditLastRun.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEditLastRun.Location = New System.Drawing.Point(144, 53)
        Me.txtEditLastRun.MaxLength = 50
        Me.txtEditLastRun.Name = "txtEditLastRun"
        Me.txtEditLastRun.ReadOnly = True
        Me.txtEditLastRun.Size = New System.Drawing.Size(379, 26)
        Me.txtEditLastRun.TabIndex = 3
        '
        'Label104
        '
        Me.Label104.AutoSize = True
        Me.Label104.BackColor = System.Drawing.Color.Transparent
        Me.Label104.Enabled = False
        Me.Label104.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label104.Location = New System.Drawing.Point(15, 56)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(73, 18)
        Me.Label104.TabIndex = 2
        Me.Label104.Text = "Last Run"
        '
        'txtEditType
        '
        Me.txtEditType.Enabled = False
        Me.txtEditType.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEditType.Location = New System.Drawing.Point(144, 21)
        Me.txtEditType.MaxLength = 50
        Me.txtEditType.Name = "txtEditType"
        Me.txtEditType.ReadOnly = True
        Me.txtEditType.Size = New System.Drawing.Size(379, 26)
        Me.txtEditType.TabIndex = 1
        '
        'Label102
        '
        Me.Label102.AutoSize = True
        Me.Label102.BackColor = System.Drawing.Color.Transparent
        Me.Label102.Enabled = False
        Me.Label102.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label102.Location = New System.Drawing.Point(15, 24)
        Me.Label102.Name = "Label102"
        Me.Label102.Size = New System.Drawing.Size(44, 18)
        Me.Label102.TabIndex = 0
        Me.Label102.Text = "Type"
        '
        'cboEditSelectBackup
        '
        Me.cboEditSelectBackup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditSelectBackup.FormattingEnabled = True
        Me.cboEditSelectBackup.Location = New System.Drawing.Point(532, 149)
        Me.cboEditSelectBackup.Name = "cboEditSelectBackup"
        Me.cboEditSelectBackup.Size = New System.Drawing.Size(351, 22)
        Me.cboEditSelectBackup.TabIndex = 1
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.BackColor = System.Drawing.Color.Transparent
        Me.Label101.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(357, 149)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(120, 18)
        Me.Label101.TabIndex = 0
        Me.Label101.Text = "Choose Backup"
        '
        'upbSimpleViewRun
        '
        Me.upbSimpleViewRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSimpleViewRun.AutoSizeToImage = True
        Me.upbSimpleViewRun.BackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewRun.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSimpleViewRun.FlatAppearance.BorderSize = 0
        Me.upbSimpleViewRun.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewRun.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewRun.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewRun.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSimpleViewRun.Image = My.Resources.Resources.simple_button_run
        Me.upbSimpleViewRun.Location = New System.Drawing.Point(808, 385)
        Me.upbSimpleViewRun.MouseDownImage = My.Resources.Resources.simple_button_run_md
        Me.upbSimpleViewRun.MouseHoverImage = My.Resources.Resources.simple_button_run_mo
        Me.upbSimpleViewRun.Name = "upbSimpleViewRun"
        Me.upbSimpleViewRun.NormalImage = My.Resources.Resources.simple_button_run
        Me.upbSimpleViewRun.Size = New System.Drawing.Size(76, 23)
        Me.upbSimpleViewRun.TabIndex = 5
        Me.upbSimpleViewRun.UseVisualStyleBackColor = False
        '
        'upbSimpleViewEdit
        '
        Me.upbSimpleViewEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSimpleViewEdit.AutoSizeToImage = True
        Me.upbSimpleViewEdit.BackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewEdit.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSimpleViewEdit.FlatAppearance.BorderSize = 0
        Me.upbSimpleViewEdit.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewEdit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewEdit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSimpleViewEdit.Image = My.Resources.Resources.simple_button_edit
        Me.upbSimpleViewEdit.Location = New System.Drawing.Point(726, 385)
        Me.upbSimpleViewEdit.MouseDownImage = My.Resources.Resources.simple_button_edit_md
        Me.upbSimpleViewEdit.MouseHoverImage = My.Resources.Resources.simple_button_edit_mo
        Me.upbSimpleViewEdit.Name = "upbSimpleViewEdit"
        Me.upbSimpleViewEdit.NormalImage = My.Resources.Resources.simple_button_edit
        Me.upbSimpleViewEdit.Size = New System.Drawing.Size(76, 23)
        Me.upbSimpleViewEdit.TabIndex = 4
        Me.upbSimpleViewEdit.UseVisualStyleBackColor = False
        '
        'upbSimpleViewBack
        '
        Me.upbSimpleViewBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSimpleViewBack.AutoSizeToImage = True
        Me.upbSimpleViewBack.BackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewBack.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSimpleViewBack.FlatAppearance.BorderSize = 0
        Me.upbSimpleViewBack.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSimpleViewBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSimpleViewBack.Image = My.Resources.Resources.simple_btn_back
        Me.upbSimpleViewBack.Location = New System.Drawing.Point(644, 385)
        Me.upbSimpleViewBack.MouseDownImage = My.Resources.Resources.simple_btn_back_md
        Me.upbSimpleViewBack.MouseHoverImage = My.Resources.Resources.simple_btn_back_mo
        Me.upbSimpleViewBack.Name = "upbSimpleViewBack"
        Me.upbSimpleViewBack.NormalImage = My.Resources.Resources.simple_btn_back
        Me.upbSimpleViewBack.Size = New System.Drawing.Size(76, 23)
        Me.upbSimpleViewBack.TabIndex = 3
        Me.upbSimpleViewBack.UseVisualStyleBackColor = False
        '
        'uscSelectBackup
        '
        Me.uscSelectBackup.BackButtonVisible = False
        Me.uscSelectBackup.BackColor = System.Drawing.Color.Transparent
        Me.uscSelectBackup.BubbleImage = My.Resources.Resources.simple_bub_backupjobs
        Me.uscSelectBackup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscSelectBackup.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscSelectBackup.HelpLinkText = ""
        Me.uscSelectBackup.HideHelpLink = False
        Me.uscSelectBackup.HideIONGuy = False
        Me.uscSelectBackup.HideNavigationButtons = True
        Me.uscSelectBackup.Location = New System.Drawing.Point(0, 0)
        Me.uscSelectBackup.Name = "uscSelectBackup"
        Me.uscSelectBackup.Size = New System.Drawing.Size(897, 450)
        Me.uscSelectBackup.TabIndex = 6
        '
        'tabJobWhat
        '
        Me.tabJobWhat.Controls.Add(Me.PictureBox9)
        Me.tabJobWhat.Controls.Add(Me.PictureBox8)
        Me.tabJobWhat.Controls.Add(Me.txtWhatFileSize)
        Me.tabJobWhat.Controls.Add(Me.txtWhatFileCount)
        Me.tabJobWhat.Controls.Add(Me.Label85)
        Me.tabJobWhat.Controls.Add(Me.Label84)
        Me.tabJobWhat.Controls.Add(Me.tbcJobWhat)
        Me.tabJobWhat.Controls.Add(Me.uscWhatBackup)
        Me.tabJobWhat.Location = New System.Drawing.Point(4, 23)
        Me.tabJobWhat.Name = "tabJobWhat"
        Me.tabJobWhat.Size = New System.Drawing.Size(897, 450)
        Me.tabJobWhat.TabIndex = 25
        Me.tabJobWhat.Text = "The ""What"""
        Me.tabJobWhat.UseVisualStyleBackColor = True
        '
        'PictureBox9
        '
        Me.PictureBox9.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.PictureBox9.Image = My.Resources.Resources.ionicon
        Me.PictureBox9.Location = New System.Drawing.Point(170, 175)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(149, 212)
        Me.PictureBox9.TabIndex = 5
        Me.PictureBox9.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = My.Resources.Resources.simple_bub_what
        Me.PictureBox8.Location = New System.Drawing.Point(156, 3)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(179, 166)
        Me.PictureBox8.TabIndex = 4
        Me.PictureBox8.TabStop = False
        '
        'txtWhatFileSize
        '
        Me.txtWhatFileSize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWhatFileSize.Location = New System.Drawing.Point(485, 419)
        Me.txtWhatFileSize.Name = "txtWhatFileSize"
        Me.txtWhatFileSize.ReadOnly = True
        Me.txtWhatFileSize.Size = New System.Drawing.Size(100, 15)
        Me.txtWhatFileSize.TabIndex = 4
        '
        'txtWhatFileCount
        '
        Me.txtWhatFileCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWhatFileCount.Location = New System.Drawing.Point(485, 397)
        Me.txtWhatFileCount.Name = "txtWhatFileCount"
        Me.txtWhatFileCount.ReadOnly = True
        Me.txtWhatFileCount.Size = New System.Drawing.Size(100, 15)
        Me.txtWhatFileCount.TabIndex = 2
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(342, 418)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(90, 14)
        Me.Label85.TabIndex = 3
        Me.Label85.Text = "Estimated Size:"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(342, 400)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(123, 14)
        Me.Label84.TabIndex = 1
        Me.Label84.Text = "Estimated File Count:"
        '
        'tbcJobWhat
        '
        Me.tbcJobWhat.Controls.Add(Me.tabWhatCommon)
        Me.tbcJobWhat.Controls.Add(Me.tabWhatChooseFiles)
        Me.tbcJobWhat.Controls.Add(Me.tabWhatOutlook)
        Me.tbcJobWhat.Controls.Add(Me.tabWhatSQLServer)
        Me.tbcJobWhat.Controls.Add(Me.tabWhatExchange)
        Me.tbcJobWhat.Location = New System.Drawing.Point(341, 3)
        Me.tbcJobWhat.Name = "tbcJobWhat"
        Me.tbcJobWhat.SelectedIndex = 0
        Me.tbcJobWhat.Size = New System.Drawing.Size(548, 384)
        Me.tbcJobWhat.TabIndex = 0
        '
        'tabWhatCommon
        '
        Me.tabWhatCommon.BackColor = System.Drawing.Color.Transparent
        Me.tabWhatCommon.Controls.Add(Me.chkSimpleWhatMyDesktop)
        Me.tabWhatCommon.Controls.Add(Me.lnkSimpleWhatIsSystemState)
        Me.tabWhatCommon.Controls.Add(Me.lnkSimpleWhatJumpToChooseTab)
        Me.tabWhatCommon.Controls.Add(Me.chkSimpleWhatIECache)
        Me.tabWhatCommon.Controls.Add(Me.chkSimpleWhatIEHistory)
        Me.tabWhatCommon.Controls.Add(Me.chkSimpleWhatIEFavorites)
        Me.tabWhatCommon.Controls.Add(Me.chkSimpleWhatSystemState)
        Me.tabWhatCommon.Controls.Add(Me.chkSimpleWhatMyPics)
        Me.tabWhatCommon.Controls.Add(Me.chkSimpleWhatMyMusic)
        Me.tabWhatCommon.Controls.Add(Me.chkSimpleWhatIECookies)
        Me.tabWhatCommon.Controls.Add(Me.chkSimpleWhatMyDocs)
        Me.tabWhatCommon.Location = New System.Drawing.Point(4, 23)
        Me.tabWhatCommon.Name = "tabWhatCommon"
        Me.tabWhatCommon.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWhatCommon.Size = New System.Drawing.Size(540, 357)
        Me.tabWhatCommon.TabIndex = 0
        Me.tabWhatCommon.Text = "Common Choices"
        Me.tabWhatCommon.UseVisualStyleBackColor = True
        '
        'chkSimpleWhatMyDesktop
        '
        Me.chkSimpleWhatMyDesktop.AutoSize = True
        Me.chkSimpleWhatMyDesktop.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSimpleWhatMyDesktop.Location = New System.Drawing.Point(8, 15)
        Me.chkSimpleWhatMyDesktop.Name = "chkSimpleWhatMyDesktop"
        Me.chkSimpleWhatMyDesktop.Size = New System.Drawing.Size(103, 20)
        Me.chkSimpleWhatMyDesktop.TabIndex = 0
        Me.chkSimpleWhatMyDesktop.Text = "My Desktop"
        Me.chkSimpleWhatMyDesktop.UseVisualStyleBackColor = True
        '
        'lnkSimpleWhatIsSystemState
        '
        Me.lnkSimpleWhatIsSystemState.AutoSize = True
        Me.lnkSimpleWhatIsSystemState.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSimpleWhatIsSystemState.LinkColor = System.Drawing.Color.Blue
        Me.lnkSimpleWhatIsSystemState.Location = New System.Drawing.Point(294, 97)
        Me.lnkSimpleWhatIsSystemState.Name = "lnkSimpleWhatIsSystemState"
        Me.lnkSimpleWhatIsSystemState.Size = New System.Drawing.Size(122, 13)
        Me.lnkSimpleWhatIsSystemState.TabIndex = 9
        Me.lnkSimpleWhatIsSystemState.TabStop = True
        Me.lnkSimpleWhatIsSystemState.Text = "What's is System State?"
        '
        'lnkSimpleWhatJumpToChooseTab
        '
        Me.lnkSimpleWhatJumpToChooseTab.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkSimpleWhatJumpToChooseTab.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSimpleWhatJumpToChooseTab.LinkColor = System.Drawing.Color.Blue
        Me.lnkSimpleWhatJumpToChooseTab.Location = New System.Drawing.Point(8, 198)
        Me.lnkSimpleWhatJumpToChooseTab.Name = "lnkSimpleWhatJumpToChooseTab"
        Me.lnkSimpleWhatJumpToChooseTab.Size = New System.Drawing.Size(526, 38)
        Me.lnkSimpleWhatJumpToChooseTab.TabIndex = 10
        Me.lnkSimpleWhatJumpToChooseTab.TabStop = True
        Me.lnkSimpleWhatJumpToChooseTab.Text = "If you would like to choose more files to back up click the tab marked ""Choose Fi" & _
            "les"" above or click here"
        '
        'chkSimpleWhatIECache
        '
        Me.chkSimpleWhatIECache.AutoSize = True
        Me.chkSimpleWhatIECache.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSimpleWhatIECache.Location = New System.Drawing.Point(8, 160)
        Me.chkSimpleWhatIECache.Name = "chkSimpleWhatIECache"
        Me.chkSimpleWhatIECache.Size = New System.Drawing.Size(182, 20)
        Me.chkSimpleWhatIECache.TabIndex = 5
        Me.chkSimpleWhatIECache.Text = "Internet Explorer Cache"
        Me.chkSimpleWhatIECache.UseVisualStyleBackColor = True
        '
        'chkSimpleWhatIEHistory
        '
        Me.chkSimpleWhatIEHistory.AutoSize = True
        Me.chkSimpleWhatIEHistory.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSimpleWhatIEHistory.Location = New System.Drawing.Point(8, 131)
        Me.chkSimpleWhatIEHistory.Name = "chkSimpleWhatIEHistory"
        Me.chkSimpleWhatIEHistory.Size = New System.Drawing.Size(190, 20)
        Me.chkSimpleWhatIEHistory.TabIndex = 4
        Me.chkSimpleWhatIEHistory.Text = "Internet Explorer History"
        Me.chkSimpleWhatIEHistory.UseVisualStyleBackColor = True
        '
        'chkSimpleWhatIEFavorites
        '
        Me.chkSimpleWhatIEFavorites.AutoSize = True
        Me.chkSimpleWhatIEFavorites.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSimpleWhatIEFavorites.Location = New System.Drawing.Point(8, 73)
        Me.chkSimpleWhatIEFavorites.Name = "chkSimpleWhatIEFavorites"
        Me.chkSimpleWhatIEFavorites.Size = New System.Drawing.Size(203, 20)
        Me.chkSimpleWhatIEFavorites.TabIndex = 2
        Me.chkSimpleWhatIEFavorites.Text = "Internet Explorer Favorites"
        Me.chkSimpleWhatIEFavorites.UseVisualStyleBackColor = True
        '
        'chkSimpleWhatSystemState
        '
        Me.chkSimpleWhatSystemState.AutoSize = True
        Me.chkSimpleWhatSystemState.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSimpleWhatSystemState.Location = New System.Drawing.Point(277, 74)
        Me.chkSimpleWhatSystemState.Name = "chkSimpleWhatSystemState"
        Me.chkSimpleWhatSystemState.Size = New System.Drawing.Size(115, 20)
        Me.chkSimpleWhatSystemState.TabIndex = 8
        Me.chkSimpleWhatSystemState.Text = "System State"
        Me.chkSimpleWhatSystemState.UseVisualStyleBackColor = True
        '
        'chkSimpleWhatMyPics
        '
        Me.chkSimpleWhatMyPics.AutoSize = True
        Me.chkSimpleWhatMyPics.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSimpleWhatMyPics.Location = New System.Drawing.Point(277, 45)
        Me.chkSimpleWhatMyPics.Name = "chkSimpleWhatMyPics"
        Me.chkSimpleWhatMyPics.Size = New System.Drawing.Size(103, 20)
        Me.chkSimpleWhatMyPics.TabIndex = 7
        Me.chkSimpleWhatMyPics.Text = "My Pictures"
        Me.chkSimpleWhatMyPics.UseVisualStyleBackColor = True
        '
        'chkSimpleWhatMyMusic
        '
        Me.chkSimpleWhatMyMusic.AutoSize = True
        Me.chkSimpleWhatMyMusic.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSimpleWhatMyMusic.Location = New System.Drawing.Point(277, 16)
        Me.chkSimpleWhatMyMusic.Name = "chkSimpleWhatMyMusic"
        Me.chkSimpleWhatMyMusic.Size = New System.Drawing.Size(86, 20)
        Me.chkSimpleWhatMyMusic.TabIndex = 6
        Me.chkSimpleWhatMyMusic.Text = "My Music"
        Me.chkSimpleWhatMyMusic.UseVisualStyleBackColor = True
        '
        'chkSimpleWhatIECookies
        '
        Me.chkSimpleWhatIECookies.AutoSize = True
        Me.chkSimpleWhatIECookies.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSimpleWhatIECookies.Location = New System.Drawing.Point(8, 102)
        Me.chkSimpleWhatIECookies.Name = "chkSimpleWhatIECookies"
        Me.chkSimpleWhatIECookies.Size = New System.Drawing.Size(192, 20)
        Me.chkSimpleWhatIECookies.TabIndex = 3
        Me.chkSimpleWhatIECookies.Text = "Internet Explorer Cookies"
        Me.chkSimpleWhatIECookies.UseVisualStyleBackColor = True
        '
        'chkSimpleWhatMyDocs
        '
        Me.chkSimpleWhatMyDocs.AutoSize = True
        Me.chkSimpleWhatMyDocs.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSimpleWhatMyDocs.Location = New System.Drawing.Point(8, 44)
        Me.chkSimpleWhatMyDocs.Name = "chkSimpleWhatMyDocs"
        Me.chkSimpleWhatMyDocs.Size = New System.Drawing.Size(122, 20)
        Me.chkSimpleWhatMyDocs.TabIndex = 1
        Me.chkSimpleWhatMyDocs.Text = "My Documents"
        Me.chkSimpleWhatMyDocs.UseVisualStyleBackColor = True
        '
        'tabWhatChooseFiles
        '
        Me.tabWhatChooseFiles.BackColor = System.Drawing.Color.Transparent
        Me.tabWhatChooseFiles.Controls.Add(Me.Label14)
        Me.tabWhatChooseFiles.Controls.Add(Me.cboSimpleWhatJumpTo)
        Me.tabWhatChooseFiles.Controls.Add(Me.utvWhat)
        Me.tabWhatChooseFiles.Location = New System.Drawing.Point(4, 23)
        Me.tabWhatChooseFiles.Name = "tabWhatChooseFiles"
        Me.tabWhatChooseFiles.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWhatChooseFiles.Size = New System.Drawing.Size(540, 357)
        Me.tabWhatChooseFiles.TabIndex = 1
        Me.tabWhatChooseFiles.Text = "Choose Files"
        Me.tabWhatChooseFiles.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(60, 321)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(101, 14)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Jump to a folder:"
        '
        'cboSimpleWhatJumpTo
        '
        Me.cboSimpleWhatJumpTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSimpleWhatJumpTo.FormattingEnabled = True
        Me.cboSimpleWhatJumpTo.Items.AddRange(New Object() {"Jump to...", "All Users Application Data", "Current User Application Data", "Cookies", "Desktop", "Favorites", "History", "Local Application Data", "My Documents", "My Music", "My Pictures", "Personal", "Programs", "Program Files", "Recent", "Start up", "System", "Templates"})
        Me.cboSimpleWhatJumpTo.Location = New System.Drawing.Point(204, 318)
        Me.cboSimpleWhatJumpTo.Name = "cboSimpleWhatJumpTo"
        Me.cboSimpleWhatJumpTo.Size = New System.Drawing.Size(262, 22)
        Me.cboSimpleWhatJumpTo.TabIndex = 2
        '
        'utvWhat
        '
        Me.utvWhat.Dock = System.Windows.Forms.DockStyle.Top
        Me.utvWhat.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.utvWhat.ImageIndex = 0
        Me.utvWhat.Location = New System.Drawing.Point(3, 3)
        Me.utvWhat.Name = "utvWhat"
        Me.utvWhat.SelectedImageIndex = 0
        Me.utvWhat.Size = New System.Drawing.Size(534, 300)
        Me.utvWhat.StateImageList = Me.imlState
        Me.utvWhat.TabIndex = 0
        '
        'imlState
        '
        Me.imlState.Images.AddStrip(CType(resources.GetObject("imlState.ImageStrip"), System.Drawing.Image))
        Me.imlState.TransparentColor = System.Drawing.Color.Transparent
        Me.imlState.Images.SetKeyName(0, "Unchecked")
        Me.imlState.Images.SetKeyName(1, "Checked")
        Me.imlState.Images.SetKeyName(2, "Indeterminate")
        '
        'tabWhatOutlook
        '
        Me.tabWhatOutlook.BackColor = System.Drawing.Color.Transparent
        Me.tabWhatOutlook.Controls.Add(Me.chkSimpleOutlookAttemptRestart)
        Me.tabWhatOutlook.Controls.Add(Me.chkSimpleOutlookAttemptClose)
        Me.tabWhatOutlook.Controls.Add(Me.chkSimpleOutlookBackup)
        Me.tabWhatOutlook.Controls.Add(Me.lvwSimpleOutlookFiles)
        Me.tabWhatOutlook.Controls.Add(Me.optSimpleOutlookChoose)
        Me.tabWhatOutlook.Controls.Add(Me.optSimpleOutlookAll)
        Me.tabWhatOutlook.Location = New System.Drawing.Point(4, 23)
        Me.tabWhatOutlook.Name = "tabWhatOutlook"
        Me.tabWhatOutlook.Size = New System.Drawing.Size(540, 357)
        Me.tabWhatOutlook.TabIndex = 2
        Me.tabWhatOutlook.Text = "Outlook"
        Me.tabWhatOutlook.UseVisualStyleBackColor = True
        '
        'chkSimpleOutlookAttemptRestart
        '
        Me.chkSimpleOutlookAttemptRestart.AutoSize = True
        Me.chkSimpleOutlookAttemptRestart.Enabled = False
        Me.chkSimpleOutlookAttemptRestart.Location = New System.Drawing.Point(322, 57)
        Me.chkSimpleOutlookAttemptRestart.Name = "chkSimpleOutlookAttemptRestart"
        Me.chkSimpleOutlookAttemptRestart.Size = New System.Drawing.Size(185, 18)
        Me.chkSimpleOutlookAttemptRestart.TabIndex = 5
        Me.chkSimpleOutlookAttemptRestart.Text = "Restart Outlook after backup"
        Me.chkSimpleOutlookAttemptRestart.UseVisualStyleBackColor = True
        '
        'chkSimpleOutlookAttemptClose
        '
        Me.chkSimpleOutlookAttemptClose.AutoSize = True
        Me.chkSimpleOutlookAttemptClose.Enabled = False
        Me.chkSimpleOutlookAttemptClose.Location = New System.Drawing.Point(321, 34)
        Me.chkSimpleOutlookAttemptClose.Name = "chkSimpleOutlookAttemptClose"
        Me.chkSimpleOutlookAttemptClose.Size = New System.Drawing.Size(184, 18)
        Me.chkSimpleOutlookAttemptClose.TabIndex = 4
        Me.chkSimpleOutlookAttemptClose.Text = "Close Outlook before backup"
        Me.chkSimpleOutlookAttemptClose.UseVisualStyleBackColor = True
        '
        'chkSimpleOutlookBackup
        '
        Me.chkSimpleOutlookBackup.AutoSize = True
        Me.chkSimpleOutlookBackup.Location = New System.Drawing.Point(12, 9)
        Me.chkSimpleOutlookBackup.Name = "chkSimpleOutlookBackup"
        Me.chkSimpleOutlookBackup.Size = New System.Drawing.Size(169, 18)
        Me.chkSimpleOutlookBackup.TabIndex = 0
        Me.chkSimpleOutlookBackup.Text = "Back up Microsoft Outlook"
        Me.chkSimpleOutlookBackup.UseVisualStyleBackColor = True
        '
        'lvwSimpleOutlookFiles
        '
        Me.lvwSimpleOutlookFiles.CheckBoxes = True
        Me.lvwSimpleOutlookFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSimpleOutlookFileName, Me.colSimpleOutlookSize, Me.colSimpleOutlookLocation})
        Me.lvwSimpleOutlookFiles.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lvwSimpleOutlookFiles.Enabled = False
        Me.lvwSimpleOutlookFiles.Location = New System.Drawing.Point(0, 100)
        Me.lvwSimpleOutlookFiles.Name = "lvwSimpleOutlookFiles"
        Me.lvwSimpleOutlookFiles.Size = New System.Drawing.Size(540, 257)
        Me.lvwSimpleOutlookFiles.TabIndex = 6
        Me.lvwSimpleOutlookFiles.UseCompatibleStateImageBehavior = False
        Me.lvwSimpleOutlookFiles.View = System.Windows.Forms.View.Details
        '
        'colSimpleOutlookFileName
        '
        Me.colSimpleOutlookFileName.Text = "Outlook Files to be backed up"
        Me.colSimpleOutlookFileName.Width = 212
        '
        'colSimpleOutlookSize
        '
        Me.colSimpleOutlookSize.Text = "Size"
        '
        'colSimpleOutlookLocation
        '
        Me.colSimpleOutlookLocation.Text = "Location"
        Me.colSimpleOutlookLocation.Width = 90
        '
        'optSimpleOutlookChoose
        '
        Me.optSimpleOutlookChoose.AutoSize = True
        Me.optSimpleOutlookChoose.Enabled = False
        Me.optSimpleOutlookChoose.Location = New System.Drawing.Point(12, 58)
        Me.optSimpleOutlookChoose.Name = "optSimpleOutlookChoose"
        Me.optSimpleOutlookChoose.Size = New System.Drawing.Size(235, 18)
        Me.optSimpleOutlookChoose.TabIndex = 3
        Me.optSimpleOutlookChoose.TabStop = True
        Me.optSimpleOutlookChoose.Text = "Choose which Outlook files to back up"
        Me.optSimpleOutlookChoose.UseVisualStyleBackColor = True
        '
        'optSimpleOutlookAll
        '
        Me.optSimpleOutlookAll.AutoSize = True
        Me.optSimpleOutlookAll.Enabled = False
        Me.optSimpleOutlookAll.Location = New System.Drawing.Point(12, 34)
        Me.optSimpleOutlookAll.Name = "optSimpleOutlookAll"
        Me.optSimpleOutlookAll.Size = New System.Drawing.Size(195, 18)
        Me.optSimpleOutlookAll.TabIndex = 1
        Me.optSimpleOutlookAll.TabStop = True
        Me.optSimpleOutlookAll.Text = "Back up all Outlook related files"
        Me.optSimpleOutlookAll.UseVisualStyleBackColor = True
        '
        'tabWhatSQLServer
        '
        Me.tabWhatSQLServer.Controls.Add(Me.chkSQLServer)
        Me.tabWhatSQLServer.Controls.Add(Me.grpSQLServer)
        Me.tabWhatSQLServer.Location = New System.Drawing.Point(4, 23)
        Me.tabWhatSQLServer.Name = "tabWhatSQLServer"
        Me.tabWhatSQLServer.Padding = New System.Windows.Forms.Padding(3)
        Me.tabWhatSQLServer.Size = New System.Drawing.Size(540, 357)
        Me.tabWhatSQLServer.TabIndex = 3
        Me.tabWhatSQLServer.Text = "SQL Server"
        Me.tabWhatSQLServer.UseVisualStyleBackColor = True
        '
        'chkSQLServer
        '
        Me.chkSQLServer.AutoSize = True
        Me.chkSQLServer.BackColor = System.Drawing.Color.Transparent
        Me.chkSQLServer.Location = New System.Drawing.Point(6, 6)
        Me.chkSQLServer.Name = "chkSQLServer"
        Me.chkSQLServer.Size = New System.Drawing.Size(170, 18)
        Me.chkSQLServer.TabIndex = 0
        Me.chkSQLServer.Text = "Enable SQL Server Backup"
        Me.chkSQLServer.UseVisualStyleBackColor = False
        '
        'grpSQLServer
        '
        Me.grpSQLServer.BackColor = System.Drawing.Color.Transparent
        Me.grpSQLServer.Controls.Add(Me.lvwSQLDatabases)
        Me.grpSQLServer.Controls.Add(Me.optSQLAuthenticationSQLServer)
        Me.grpSQLServer.Controls.Add(Me.optSQLAuthenticationWindows)
        Me.grpSQLServer.Controls.Add(Me.txtSQLPassword)
        Me.grpSQLServer.Controls.Add(Me.Label32)
        Me.grpSQLServer.Controls.Add(Me.txtSQLUsername)
        Me.grpSQLServer.Controls.Add(Me.Label34)
        Me.grpSQLServer.Controls.Add(Me.lnkSQLConnect)
        Me.grpSQLServer.Controls.Add(Me.Label35)
        Me.grpSQLServer.Controls.Add(Me.cboSQLChooseInstance)
        Me.grpSQLServer.Controls.Add(Me.Label36)
        Me.grpSQLServer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpSQLServer.Enabled = False
        Me.grpSQLServer.Location = New System.Drawing.Point(3, 41)
        Me.grpSQLServer.Name = "grpSQLServer"
        Me.grpSQLServer.Size = New System.Drawing.Size(534, 313)
        Me.grpSQLServer.TabIndex = 0
        Me.grpSQLServer.TabStop = False
        '
        'lvwSQLDatabases
        '
        Me.lvwSQLDatabases.CheckBoxes = True
        Me.lvwSQLDatabases.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSQLDatabaseName})
        Me.lvwSQLDatabases.Location = New System.Drawing.Point(145, 146)
        Me.lvwSQLDatabases.Name = "lvwSQLDatabases"
        Me.lvwSQLDatabases.Size = New System.Drawing.Size(349, 136)
        Me.lvwSQLDatabases.TabIndex = 10
        Me.lvwSQLDatabases.UseCompatibleStateImageBehavior = False
        Me.lvwSQLDatabases.View = System.Windows.Forms.View.List
        '
        'colSQLDatabaseName
        '
        Me.colSQLDatabaseName.Text = "Database Name"
        Me.colSQLDatabaseName.Width = 456
        '
        'optSQLAuthenticationSQLServer
        '
        Me.optSQLAuthenticationSQLServer.AutoSize = True
        Me.optSQLAuthenticationSQLServer.Enabled = False
        Me.optSQLAuthenticationSQLServer.Location = New System.Drawing.Point(224, 56)
        Me.optSQLAuthenticationSQLServer.Name = "optSQLAuthenticationSQLServer"
        Me.optSQLAuthenticationSQLServer.Size = New System.Drawing.Size(195, 18)
        Me.optSQLAuthenticationSQLServer.TabIndex = 4
        Me.optSQLAuthenticationSQLServer.Text = "Use SQL Server Authentication"
        Me.optSQLAuthenticationSQLServer.UseVisualStyleBackColor = True
        '
        'optSQLAuthenticationWindows
        '
        Me.optSQLAuthenticationWindows.AutoSize = True
        Me.optSQLAuthenticationWindows.Checked = True
        Me.optSQLAuthenticationWindows.Enabled = False
        Me.optSQLAuthenticationWindows.Location = New System.Drawing.Point(6, 56)
        Me.optSQLAuthenticationWindows.Name = "optSQLAuthenticationWindows"
        Me.optSQLAuthenticationWindows.Size = New System.Drawing.Size(184, 18)
        Me.optSQLAuthenticationWindows.TabIndex = 3
        Me.optSQLAuthenticationWindows.TabStop = True
        Me.optSQLAuthenticationWindows.Text = "Use Windows Authentication"
        Me.optSQLAuthenticationWindows.UseVisualStyleBackColor = True
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.Enabled = False
        Me.txtSQLPassword.Location = New System.Drawing.Point(145, 116)
        Me.txtSQLPassword.Name = "txtSQLPassword"
        Me.txtSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLPassword.Size = New System.Drawing.Size(349, 22)
        Me.txtSQLPassword.TabIndex = 8
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Enabled = False
        Me.Label32.Location = New System.Drawing.Point(6, 120)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(62, 14)
        Me.Label32.TabIndex = 7
        Me.Label32.Text = "Password:"
        '
        'txtSQLUsername
        '
        Me.txtSQLUsername.Enabled = False
        Me.txtSQLUsername.Location = New System.Drawing.Point(145, 89)
        Me.txtSQLUsername.Name = "txtSQLUsername"
        Me.txtSQLUsername.Size = New System.Drawing.Size(349, 22)
        Me.txtSQLUsername.TabIndex = 6
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Enabled = False
        Me.Label34.Location = New System.Drawing.Point(6, 92)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(70, 14)
        Me.Label34.TabIndex = 5
        Me.Label34.Text = "User Name:"
        '
        'lnkSQLConnect
        '
        Me.lnkSQLConnect.AutoSize = True
        End Sub

    End Class
