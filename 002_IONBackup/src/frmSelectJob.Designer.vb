<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectJob
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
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
        Me.grpSimpleEdit = New System.Windows.Forms.GroupBox
        Me.txtDestination = New System.Windows.Forms.TextBox
        Me.Label107 = New System.Windows.Forms.Label
        Me.txtSchedule = New System.Windows.Forms.TextBox
        Me.Label106 = New System.Windows.Forms.Label
        Me.txtNextRun = New System.Windows.Forms.TextBox
        Me.Label105 = New System.Windows.Forms.Label
        Me.txtLastRun = New System.Windows.Forms.TextBox
        Me.Label104 = New System.Windows.Forms.Label
        Me.txtType = New System.Windows.Forms.TextBox
        Me.Label102 = New System.Windows.Forms.Label
        Me.cboSelectBackup = New System.Windows.Forms.ComboBox
        Me.Label101 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpSimpleEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.upbOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.upbCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(422, 286)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 31)
        Me.TableLayoutPanel1.TabIndex = 0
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
        Me.upbOK.Location = New System.Drawing.Point(6, 3)
        Me.upbOK.MouseDownImage = My.Resources.Resources.button_ok_md
        Me.upbOK.MouseHoverImage = My.Resources.Resources.button_ok_mo
        Me.upbOK.Name = "upbOK"
        Me.upbOK.NormalImage = My.Resources.Resources.button_ok
        Me.upbOK.Size = New System.Drawing.Size(76, 25)
        Me.upbOK.TabIndex = 11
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
        Me.upbCancel.Location = New System.Drawing.Point(91, 3)
        Me.upbCancel.MouseDownImage = My.Resources.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = My.Resources.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Size = New System.Drawing.Size(76, 25)
        Me.upbCancel.TabIndex = 12
        Me.upbCancel.UseVisualStyleBackColor = False
        '
        'grpSimpleEdit
        '
        Me.grpSimpleEdit.BackColor = System.Drawing.Color.Transparent
        Me.grpSimpleEdit.Controls.Add(Me.txtDestination)
        Me.grpSimpleEdit.Controls.Add(Me.Label107)
        Me.grpSimpleEdit.Controls.Add(Me.txtSchedule)
        Me.grpSimpleEdit.Controls.Add(Me.Label106)
        Me.grpSimpleEdit.Controls.Add(Me.txtNextRun)
        Me.grpSimpleEdit.Controls.Add(Me.Label105)
        Me.grpSimpleEdit.Controls.Add(Me.txtLastRun)
        Me.grpSimpleEdit.Controls.Add(Me.Label104)
        Me.grpSimpleEdit.Controls.Add(Me.txtType)
        Me.grpSimpleEdit.Controls.Add(Me.Label102)
        Me.grpSimpleEdit.Location = New System.Drawing.Point(21, 44)
        Me.grpSimpleEdit.Name = "grpSimpleEdit"
        Me.grpSimpleEdit.Size = New System.Drawing.Size(571, 237)
        Me.grpSimpleEdit.TabIndex = 10
        Me.grpSimpleEdit.TabStop = False
        '
        'txtDestination
        '
        Me.txtDestination.Enabled = False
        Me.txtDestination.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDestination.Location = New System.Drawing.Point(144, 150)
        Me.txtDestination.MaxLength = 50
        Me.txtDestination.Multiline = True
        Me.txtDestination.Name = "txtDestination"
        Me.txtDestination.ReadOnly = True
        Me.txtDestination.Size = New System.Drawing.Size(421, 81)
        Me.txtDestination.TabIndex = 15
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
        Me.Label107.TabIndex = 14
        Me.Label107.Text = "Destination"
        '
        'txtSchedule
        '
        Me.txtSchedule.Enabled = False
        Me.txtSchedule.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSchedule.Location = New System.Drawing.Point(144, 117)
        Me.txtSchedule.MaxLength = 50
        Me.txtSchedule.Name = "txtSchedule"
        Me.txtSchedule.ReadOnly = True
        Me.txtSchedule.Size = New System.Drawing.Size(421, 26)
        Me.txtSchedule.TabIndex = 13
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
        Me.Label106.TabIndex = 12
        Me.Label106.Text = "Schedule"
        '
        'txtNextRun
        '
        Me.txtNextRun.Enabled = False
        Me.txtNextRun.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNextRun.Location = New System.Drawing.Point(144, 85)
        Me.txtNextRun.MaxLength = 50
        Me.txtNextRun.Name = "txtNextRun"
        Me.txtNextRun.ReadOnly = True
        Me.txtNextRun.Size = New System.Drawing.Size(421, 26)
        Me.txtNextRun.TabIndex = 11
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
        Me.Label105.TabIndex = 10
        Me.Label105.Text = "Next Run"
        '
        'txtLastRun
        '
        Me.txtLastRun.Enabled = False
        Me.txtLastRun.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLastRun.Location = New System.Drawing.Point(144, 53)
        Me.txtLastRun.MaxLength = 50
        Me.txtLastRun.Name = "txtLastRun"
        Me.txtLastRun.ReadOnly = True
        Me.txtLastRun.Size = New System.Drawing.Size(421, 26)
        Me.txtLastRun.TabIndex = 9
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
        Me.Label104.TabIndex = 8
        Me.Label104.Text = "Last Run"
        '
        'txtType
        '
        Me.txtType.Enabled = False
        Me.txtType.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtType.Location = New System.Drawing.Point(144, 21)
        Me.txtType.MaxLength = 50
        Me.txtType.Name = "txtType"
        Me.txtType.ReadOnly = True
        Me.txtType.Size = New System.Drawing.Size(421, 26)
        Me.txtType.TabIndex = 7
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
        Me.Label102.TabIndex = 6
        Me.Label102.Text = "Type"
        '
        'cboSelectBackup
        '
        Me.cboSelectBackup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSelectBackup.FormattingEnabled = True
        Me.cboSelectBackup.Location = New System.Drawing.Point(201, 16)
        Me.cboSelectBackup.Name = "cboSelectBackup"
        Me.cboSelectBackup.Size = New System.Drawing.Size(388, 22)
        Me.cboSelectBackup.TabIndex = 9
        '
        'Label101
        '
        Me.Label101.AutoSize = True
        Me.Label101.BackColor = System.Drawing.Color.Transparent
        Me.Label101.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(18, 16)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(120, 18)
        Me.Label101.TabIndex = 8
        Me.Label101.Text = "Choose Backup"
        '
        'frmSelectJob
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(601, 329)
        Me.Controls.Add(Me.grpSimpleEdit)
        Me.Controls.Add(Me.cboSelectBackup)
        Me.Controls.Add(Me.Label101)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectJob"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Backup"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpSimpleEdit.ResumeLayout(False)
        Me.grpSimpleEdit.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents grpSimpleEdit As System.Windows.Forms.GroupBox
    Friend WithEvents txtDestination As System.Windows.Forms.TextBox
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents txtSchedule As System.Windows.Forms.TextBox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents txtNextRun As System.Windows.Forms.TextBox
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents txtLastRun As System.Windows.Forms.TextBox
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents txtType As System.Windows.Forms.TextBox
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents cboSelectBackup As System.Windows.Forms.ComboBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3

End Class
