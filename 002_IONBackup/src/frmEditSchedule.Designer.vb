<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditSchedule
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.upbOK = New ION_Backup.UniversePictureButton3
        Me.upbCancel = New ION_Backup.UniversePictureButton3
        Me.uscEdit = New ION_Backup.UniverseSimpleContainer
        Me.optScheduleNone = New System.Windows.Forms.RadioButton
        Me.optScheduleHourly = New System.Windows.Forms.RadioButton
        Me.optScheduleDaily = New System.Windows.Forms.RadioButton
        Me.optScheduleEveryDay = New System.Windows.Forms.RadioButton
        Me.optScheduleEveryWeekday = New System.Windows.Forms.RadioButton
        Me.optScheduleWeekly = New System.Windows.Forms.RadioButton
        Me.optScheduleMonthly = New System.Windows.Forms.RadioButton
        Me.optScheduleAfterBackup = New System.Windows.Forms.RadioButton
        Me.chkSunday = New System.Windows.Forms.CheckBox
        Me.chkMonday = New System.Windows.Forms.CheckBox
        Me.chkTuesday = New System.Windows.Forms.CheckBox
        Me.chkWednesday = New System.Windows.Forms.CheckBox
        Me.chkThursday = New System.Windows.Forms.CheckBox
        Me.chkFriday = New System.Windows.Forms.CheckBox
        Me.chkSaturday = New System.Windows.Forms.CheckBox
        Me.nudScheduleHours = New System.Windows.Forms.NumericUpDown
        Me.lblScheduleHourly = New System.Windows.Forms.Label
        Me.cboScheduleWeekDay = New System.Windows.Forms.ComboBox
        Me.cboScheduleMonthDay = New System.Windows.Forms.ComboBox
        Me.lblScheduleTime = New System.Windows.Forms.Label
        Me.dtpScheduleTime = New System.Windows.Forms.DateTimePicker
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.nudScheduleHours, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.upbOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.upbCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(542, 293)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(169, 33)
        Me.TableLayoutPanel1.TabIndex = 90
        '
        'upbOK
        '
        Me.upbOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbOK.AutoSizeToImage = True
        Me.upbOK.BackColor = System.Drawing.Color.Transparent
        Me.upbOK.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbOK.FlatAppearance.BorderSize = 0
        Me.upbOK.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbOK.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbOK.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbOK.Image = My.Resources.Resources.button_ok
        Me.upbOK.Location = New System.Drawing.Point(3, 3)
        Me.upbOK.MouseDownImage = My.Resources.Resources.button_ok_md
        Me.upbOK.MouseHoverImage = My.Resources.Resources.button_ok_mo
        Me.upbOK.Name = "upbOK"
        Me.upbOK.NormalImage = My.Resources.Resources.button_ok
        Me.upbOK.Size = New System.Drawing.Size(78, 27)
        Me.upbOK.TabIndex = 0
        Me.upbOK.UseVisualStyleBackColor = False
        '
        'upbCancel
        '
        Me.upbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbCancel.AutoSizeToImage = True
        Me.upbCancel.BackColor = System.Drawing.Color.Transparent
        Me.upbCancel.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbCancel.FlatAppearance.BorderSize = 0
        Me.upbCancel.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbCancel.Image = My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Location = New System.Drawing.Point(87, 3)
        Me.upbCancel.MouseDownImage = My.Resources.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = My.Resources.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Size = New System.Drawing.Size(79, 27)
        Me.upbCancel.TabIndex = 1
        Me.upbCancel.UseVisualStyleBackColor = False
        '
        'uscEdit
        '
        Me.uscEdit.BackButtonVisible = False
        Me.uscEdit.BackColor = System.Drawing.Color.White
        Me.uscEdit.BubbleImage = Nothing
        Me.uscEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscEdit.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscEdit.HelpLinkText = "Help"
        Me.uscEdit.HideHelpLink = True
        Me.uscEdit.HideIONGuy = False
        Me.uscEdit.HideNavigationButtons = True
        Me.uscEdit.Location = New System.Drawing.Point(0, 0)
        Me.uscEdit.Name = "uscEdit"
        Me.uscEdit.Size = New System.Drawing.Size(725, 340)
        Me.uscEdit.TabIndex = 91
        '
        'optScheduleNone
        '
        Me.optScheduleNone.AutoSize = True
        Me.optScheduleNone.BackColor = System.Drawing.Color.White
        Me.optScheduleNone.Checked = True
        Me.optScheduleNone.Location = New System.Drawing.Point(168, 23)
        Me.optScheduleNone.Name = "optScheduleNone"
        Me.optScheduleNone.Size = New System.Drawing.Size(220, 18)
        Me.optScheduleNone.TabIndex = 10
        Me.optScheduleNone.TabStop = True
        Me.optScheduleNone.Text = "When I say so (no schedule)"
        Me.optScheduleNone.UseVisualStyleBackColor = False
        '
        'optScheduleHourly
        '
        Me.optScheduleHourly.AutoSize = True
        Me.optScheduleHourly.BackColor = System.Drawing.Color.White
        Me.optScheduleHourly.Location = New System.Drawing.Point(168, 52)
        Me.optScheduleHourly.Name = "optScheduleHourly"
        Me.optScheduleHourly.Size = New System.Drawing.Size(220, 18)
        Me.optScheduleHourly.TabIndex = 11
        Me.optScheduleHourly.Text = "Hourly every"
        Me.optScheduleHourly.UseVisualStyleBackColor = False
        '
        'optScheduleDaily
        '
        Me.optScheduleDaily.AutoSize = True
        Me.optScheduleDaily.BackColor = System.Drawing.Color.White
        Me.optScheduleDaily.Location = New System.Drawing.Point(168, 81)
        Me.optScheduleDaily.Name = "optScheduleDaily"
        Me.optScheduleDaily.Size = New System.Drawing.Size(220, 18)
        Me.optScheduleDaily.TabIndex = 12
        Me.optScheduleDaily.Text = "Daily"
        Me.optScheduleDaily.UseVisualStyleBackColor = False
        '
        'optScheduleEveryDay
        '
        Me.optScheduleEveryDay.AutoSize = True
        Me.optScheduleEveryDay.BackColor = System.Drawing.Color.White
        Me.optScheduleEveryDay.Location = New System.Drawing.Point(168, 110)
        Me.optScheduleEveryDay.Name = "optScheduleEveryDay"
        Me.optScheduleEveryDay.Size = New System.Drawing.Size(220, 18)
        Me.optScheduleEveryDay.TabIndex = 13
        Me.optScheduleEveryDay.Text = "Every day"
        Me.optScheduleEveryDay.UseVisualStyleBackColor = False
        '
        'optScheduleEveryWeekday
        '
        Me.optScheduleEveryWeekday.AutoSize = True
        Me.optScheduleEveryWeekday.BackColor = System.Drawing.Color.White
        Me.optScheduleEveryWeekday.Location = New System.Drawing.Point(168, 139)
        Me.optScheduleEveryWeekday.Name = "optScheduleEveryWeekday"
        Me.optScheduleEveryWeekday.Size = New System.Drawing.Size(220, 18)
        Me.optScheduleEveryWeekday.TabIndex = 14
        Me.optScheduleEveryWeekday.Text = "Every weekday, not weekends"
        Me.optScheduleEveryWeekday.UseVisualStyleBackColor = False
        '
        'optScheduleWeekly
        '
        Me.optScheduleWeekly.AutoSize = True
        Me.optScheduleWeekly.BackColor = System.Drawing.Color.White
        Me.optScheduleWeekly.Location = New System.Drawing.Point(168, 168)
        Me.optScheduleWeekly.Name = "optScheduleWeekly"
        Me.optScheduleWeekly.Size = New System.Drawing.Size(220, 18)
        Me.optScheduleWeekly.TabIndex = 15
        Me.optScheduleWeekly.Text = "Once a week on"
        Me.optScheduleWeekly.UseVisualStyleBackColor = False
        '
        'optScheduleMonthly
        '
        Me.optScheduleMonthly.AutoSize = True
        Me.optScheduleMonthly.BackColor = System.Drawing.Color.White
        Me.optScheduleMonthly.Location = New System.Drawing.Point(168, 197)
        Me.optScheduleMonthly.Name = "optScheduleMonthly"
        Me.optScheduleMonthly.Size = New System.Drawing.Size(220, 18)
        Me.optScheduleMonthly.TabIndex = 16
        Me.optScheduleMonthly.Text = "Once a month on the"
        Me.optScheduleMonthly.UseVisualStyleBackColor = False
        '
        'optScheduleAfterBackup
        '
        Me.optScheduleAfterBackup.AutoSize = True
        Me.optScheduleAfterBackup.BackColor = System.Drawing.Color.White
        Me.optScheduleAfterBackup.Location = New System.Drawing.Point(168, 226)
        Me.optScheduleAfterBackup.Name = "optScheduleAfterBackup"
        Me.optScheduleAfterBackup.Size = New System.Drawing.Size(220, 18)
        Me.optScheduleAfterBackup.TabIndex = 17
        Me.optScheduleAfterBackup.Text = "After the local backup"
        Me.optScheduleAfterBackup.UseVisualStyleBackColor = False
        '
        'nudScheduleHours
        '
        Me.nudScheduleHours.DecimalPlaces = 1
        Me.nudScheduleHours.Increment = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudScheduleHours.Minimum = New Decimal(New Integer() {5, 0, 0, 65536})
        Me.nudScheduleHours.Location = New System.Drawing.Point(330, 50)
        Me.nudScheduleHours.Name = "nudScheduleHours"
        Me.nudScheduleHours.Size = New System.Drawing.Size(55, 22)
        Me.nudScheduleHours.TabIndex = 18
        Me.nudScheduleHours.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudScheduleHours.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudScheduleHours.Visible = False
        '
        'lblScheduleHourly
        '
        Me.lblScheduleHourly.AutoSize = True
        Me.lblScheduleHourly.BackColor = System.Drawing.Color.White
        Me.lblScheduleHourly.Location = New System.Drawing.Point(390, 54)
        Me.lblScheduleHourly.Name = "lblScheduleHourly"
        Me.lblScheduleHourly.Size = New System.Drawing.Size(38, 14)
        Me.lblScheduleHourly.TabIndex = 19
        Me.lblScheduleHourly.Text = "hours"
        Me.lblScheduleHourly.Visible = False
        '
        'cboScheduleWeekDay
        '
        Me.cboScheduleWeekDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScheduleWeekDay.FormattingEnabled = True
        Me.cboScheduleWeekDay.Items.AddRange(New Object() {"Sunday", "Monday", "Tuesday", "Wednesday", "Thursday", "Friday", "Saturday"})
        Me.cboScheduleWeekDay.Location = New System.Drawing.Point(330, 166)
        Me.cboScheduleWeekDay.Name = "cboScheduleWeekDay"
        Me.cboScheduleWeekDay.Size = New System.Drawing.Size(149, 22)
        Me.cboScheduleWeekDay.TabIndex = 20
        Me.cboScheduleWeekDay.Visible = False
        '
        'cboScheduleMonthDay
        '
        Me.cboScheduleMonthDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboScheduleMonthDay.FormattingEnabled = True
        Me.cboScheduleMonthDay.Location = New System.Drawing.Point(330, 195)
        Me.cboScheduleMonthDay.Name = "cboScheduleMonthDay"
        Me.cboScheduleMonthDay.Size = New System.Drawing.Size(170, 22)
        Me.cboScheduleMonthDay.TabIndex = 21
        Me.cboScheduleMonthDay.Visible = False
        '
        'lblScheduleTime
        '
        Me.lblScheduleTime.AutoSize = True
        Me.lblScheduleTime.BackColor = System.Drawing.Color.White
        Me.lblScheduleTime.Location = New System.Drawing.Point(168, 265)
        Me.lblScheduleTime.Name = "lblScheduleTime"
        Me.lblScheduleTime.Size = New System.Drawing.Size(22, 14)
        Me.lblScheduleTime.TabIndex = 22
        Me.lblScheduleTime.Text = "At:"
        Me.lblScheduleTime.Visible = False
        '
        'dtpScheduleTime
        '
        Me.dtpScheduleTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpScheduleTime.ShowUpDown = True
        Me.dtpScheduleTime.Location = New System.Drawing.Point(200, 261)
        Me.dtpScheduleTime.Name = "dtpScheduleTime"
        Me.dtpScheduleTime.Size = New System.Drawing.Size(114, 22)
        Me.dtpScheduleTime.TabIndex = 23
        Me.dtpScheduleTime.Visible = False
        '
        'chkSunday
        '
        Me.chkSunday.AutoSize = True
        Me.chkSunday.BackColor = System.Drawing.Color.White
        Me.chkSunday.Enabled = False
        Me.chkSunday.Location = New System.Drawing.Point(560, 23)
        Me.chkSunday.Name = "chkSunday"
        Me.chkSunday.Size = New System.Drawing.Size(100, 18)
        Me.chkSunday.TabIndex = 24
        Me.chkSunday.Text = "Sunday"
        Me.chkSunday.UseVisualStyleBackColor = False
        Me.chkSunday.Visible = False
        '
        'chkMonday
        '
        Me.chkMonday.AutoSize = True
        Me.chkMonday.BackColor = System.Drawing.Color.White
        Me.chkMonday.Enabled = False
        Me.chkMonday.Location = New System.Drawing.Point(560, 47)
        Me.chkMonday.Name = "chkMonday"
        Me.chkMonday.Size = New System.Drawing.Size(100, 18)
        Me.chkMonday.TabIndex = 25
        Me.chkMonday.Text = "Monday"
        Me.chkMonday.UseVisualStyleBackColor = False
        Me.chkMonday.Visible = False
        '
        'chkTuesday
        '
        Me.chkTuesday.AutoSize = True
        Me.chkTuesday.BackColor = System.Drawing.Color.White
        Me.chkTuesday.Enabled = False
        Me.chkTuesday.Location = New System.Drawing.Point(560, 71)
        Me.chkTuesday.Name = "chkTuesday"
        Me.chkTuesday.Size = New System.Drawing.Size(100, 18)
        Me.chkTuesday.TabIndex = 26
        Me.chkTuesday.Text = "Tuesday"
        Me.chkTuesday.UseVisualStyleBackColor = False
        Me.chkTuesday.Visible = False
        '
        'chkWednesday
        '
        Me.chkWednesday.AutoSize = True
        Me.chkWednesday.BackColor = System.Drawing.Color.White
        Me.chkWednesday.Enabled = False
        Me.chkWednesday.Location = New System.Drawing.Point(560, 95)
        Me.chkWednesday.Name = "chkWednesday"
        Me.chkWednesday.Size = New System.Drawing.Size(100, 18)
        Me.chkWednesday.TabIndex = 27
        Me.chkWednesday.Text = "Wednesday"
        Me.chkWednesday.UseVisualStyleBackColor = False
        Me.chkWednesday.Visible = False
        '
        'chkThursday
        '
        Me.chkThursday.AutoSize = True
        Me.chkThursday.BackColor = System.Drawing.Color.White
        Me.chkThursday.Enabled = False
        Me.chkThursday.Location = New System.Drawing.Point(560, 119)
        Me.chkThursday.Name = "chkThursday"
        Me.chkThursday.Size = New System.Drawing.Size(100, 18)
        Me.chkThursday.TabIndex = 28
        Me.chkThursday.Text = "Thursday"
        Me.chkThursday.UseVisualStyleBackColor = False
        Me.chkThursday.Visible = False
        '
        'chkFriday
        '
        Me.chkFriday.AutoSize = True
        Me.chkFriday.BackColor = System.Drawing.Color.White
        Me.chkFriday.Enabled = False
        Me.chkFriday.Location = New System.Drawing.Point(560, 143)
        Me.chkFriday.Name = "chkFriday"
        Me.chkFriday.Size = New System.Drawing.Size(100, 18)
        Me.chkFriday.TabIndex = 29
        Me.chkFriday.Text = "Friday"
        Me.chkFriday.UseVisualStyleBackColor = False
        Me.chkFriday.Visible = False
        '
        'chkSaturday
        '
        Me.chkSaturday.AutoSize = True
        Me.chkSaturday.BackColor = System.Drawing.Color.White
        Me.chkSaturday.Enabled = False
        Me.chkSaturday.Location = New System.Drawing.Point(560, 167)
        Me.chkSaturday.Name = "chkSaturday"
        Me.chkSaturday.Size = New System.Drawing.Size(100, 18)
        Me.chkSaturday.TabIndex = 30
        Me.chkSaturday.Text = "Saturday"
        Me.chkSaturday.UseVisualStyleBackColor = False
        Me.chkSaturday.Visible = False
        '
        'frmEditSchedule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 340)
        Me.Controls.Add(Me.dtpScheduleTime)
        Me.Controls.Add(Me.lblScheduleTime)
        Me.Controls.Add(Me.cboScheduleMonthDay)
        Me.Controls.Add(Me.cboScheduleWeekDay)
        Me.Controls.Add(Me.lblScheduleHourly)
        Me.Controls.Add(Me.nudScheduleHours)
        Me.Controls.Add(Me.chkSaturday)
        Me.Controls.Add(Me.chkFriday)
        Me.Controls.Add(Me.chkThursday)
        Me.Controls.Add(Me.chkWednesday)
        Me.Controls.Add(Me.chkTuesday)
        Me.Controls.Add(Me.chkMonday)
        Me.Controls.Add(Me.chkSunday)
        Me.Controls.Add(Me.optScheduleAfterBackup)
        Me.Controls.Add(Me.optScheduleMonthly)
        Me.Controls.Add(Me.optScheduleWeekly)
        Me.Controls.Add(Me.optScheduleEveryWeekday)
        Me.Controls.Add(Me.optScheduleEveryDay)
        Me.Controls.Add(Me.optScheduleDaily)
        Me.Controls.Add(Me.optScheduleHourly)
        Me.Controls.Add(Me.optScheduleNone)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditSchedule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Schedule"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.nudScheduleHours, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents uscEdit As ION_Backup.UniverseSimpleContainer
    Friend WithEvents optScheduleNone As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleHourly As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleDaily As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleEveryDay As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleEveryWeekday As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleWeekly As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleMonthly As System.Windows.Forms.RadioButton
    Friend WithEvents optScheduleAfterBackup As System.Windows.Forms.RadioButton
    Friend WithEvents chkSunday As System.Windows.Forms.CheckBox
    Friend WithEvents chkMonday As System.Windows.Forms.CheckBox
    Friend WithEvents chkTuesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkWednesday As System.Windows.Forms.CheckBox
    Friend WithEvents chkThursday As System.Windows.Forms.CheckBox
    Friend WithEvents chkFriday As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaturday As System.Windows.Forms.CheckBox
    Friend WithEvents nudScheduleHours As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblScheduleHourly As System.Windows.Forms.Label
    Friend WithEvents cboScheduleWeekDay As System.Windows.Forms.ComboBox
    Friend WithEvents cboScheduleMonthDay As System.Windows.Forms.ComboBox
    Friend WithEvents lblScheduleTime As System.Windows.Forms.Label
    Friend WithEvents dtpScheduleTime As System.Windows.Forms.DateTimePicker
End Class
