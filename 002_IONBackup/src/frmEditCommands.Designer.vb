<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditCommands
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
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Pre-job commands", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Post-job commands", System.Windows.Forms.HorizontalAlignment.Left)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.upbOK = New ION_Backup.UniversePictureButton3
        Me.upbCancel = New ION_Backup.UniversePictureButton3
        Me.uscEdit = New ION_Backup.UniverseSimpleContainer
        Me.lblCommandsMsg = New System.Windows.Forms.Label
        Me.lvwSettingsCommands = New System.Windows.Forms.ListView
        Me.colCommand = New System.Windows.Forms.ColumnHeader
        Me.colArguments = New System.Windows.Forms.ColumnHeader
        Me.colWorkingPath = New System.Windows.Forms.ColumnHeader
        Me.colTimeout = New System.Windows.Forms.ColumnHeader
        Me.btnAddCommand = New System.Windows.Forms.Button
        Me.btnEditCommand = New System.Windows.Forms.Button
        Me.btnRemoveCommand = New System.Windows.Forms.Button
        Me.TableLayoutPanel1.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(739, 351)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(169, 33)
        Me.TableLayoutPanel1.TabIndex = 17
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
        Me.uscEdit.Size = New System.Drawing.Size(922, 398)
        Me.uscEdit.TabIndex = 16
        '
        'lblCommandsMsg
        '
        Me.lblCommandsMsg.BackColor = System.Drawing.Color.White
        Me.lblCommandsMsg.Location = New System.Drawing.Point(165, 23)
        Me.lblCommandsMsg.Name = "lblCommandsMsg"
        Me.lblCommandsMsg.Size = New System.Drawing.Size(700, 40)
        Me.lblCommandsMsg.TabIndex = 18
        Me.lblCommandsMsg.Text = "Pre-job commands run before the job starts and post-job commands run after it end" & _
            "s.  Use the buttons on the right to add, change or remove a command."
        '
        'lvwSettingsCommands
        '
        Me.lvwSettingsCommands.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCommand, Me.colArguments, Me.colWorkingPath, Me.colTimeout})
        Me.lvwSettingsCommands.FullRowSelect = True
        ListViewGroup1.Header = "Pre-job commands"
        ListViewGroup1.Name = "lvgPre"
        ListViewGroup2.Header = "Post-job commands"
        ListViewGroup2.Name = "lvgPost"
        Me.lvwSettingsCommands.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2})
        Me.lvwSettingsCommands.HideSelection = False
        Me.lvwSettingsCommands.Location = New System.Drawing.Point(168, 70)
        Me.lvwSettingsCommands.Name = "lvwSettingsCommands"
        Me.lvwSettingsCommands.Size = New System.Drawing.Size(697, 266)
        Me.lvwSettingsCommands.TabIndex = 19
        Me.lvwSettingsCommands.UseCompatibleStateImageBehavior = False
        Me.lvwSettingsCommands.View = System.Windows.Forms.View.Details
        '
        'colCommand
        '
        Me.colCommand.Text = "Command"
        Me.colCommand.Width = 250
        '
        'colArguments
        '
        Me.colArguments.Text = "Arguments"
        Me.colArguments.Width = 160
        '
        'colWorkingPath
        '
        Me.colWorkingPath.Text = "Working Path"
        Me.colWorkingPath.Width = 180
        '
        'colTimeout
        '
        Me.colTimeout.Text = "Timeout"
        Me.colTimeout.Width = 80
        '
        'btnAddCommand
        '
        Me.btnAddCommand.Image = My.Resources.Resources.BringToFrontHS
        Me.btnAddCommand.Location = New System.Drawing.Point(871, 70)
        Me.btnAddCommand.Name = "btnAddCommand"
        Me.btnAddCommand.Size = New System.Drawing.Size(30, 26)
        Me.btnAddCommand.TabIndex = 20
        Me.btnAddCommand.UseVisualStyleBackColor = True
        '
        'btnEditCommand
        '
        Me.btnEditCommand.Enabled = False
        Me.btnEditCommand.Image = My.Resources.Resources.CascadeWindowsHS
        Me.btnEditCommand.Location = New System.Drawing.Point(871, 102)
        Me.btnEditCommand.Name = "btnEditCommand"
        Me.btnEditCommand.Size = New System.Drawing.Size(30, 26)
        Me.btnEditCommand.TabIndex = 21
        Me.btnEditCommand.UseVisualStyleBackColor = True
        '
        'btnRemoveCommand
        '
        Me.btnRemoveCommand.Enabled = False
        Me.btnRemoveCommand.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnRemoveCommand.Location = New System.Drawing.Point(871, 134)
        Me.btnRemoveCommand.Name = "btnRemoveCommand"
        Me.btnRemoveCommand.Size = New System.Drawing.Size(30, 26)
        Me.btnRemoveCommand.TabIndex = 22
        Me.btnRemoveCommand.Text = "X"
        Me.btnRemoveCommand.UseVisualStyleBackColor = True
        '
        'frmEditCommands
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(922, 398)
        Me.Controls.Add(Me.btnRemoveCommand)
        Me.Controls.Add(Me.btnEditCommand)
        Me.Controls.Add(Me.btnAddCommand)
        Me.Controls.Add(Me.lvwSettingsCommands)
        Me.Controls.Add(Me.lblCommandsMsg)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditCommands"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Pre/Post Commands"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents uscEdit As ION_Backup.UniverseSimpleContainer
    Friend WithEvents lblCommandsMsg As System.Windows.Forms.Label
    Friend WithEvents lvwSettingsCommands As System.Windows.Forms.ListView
    Friend WithEvents colCommand As System.Windows.Forms.ColumnHeader
    Friend WithEvents colArguments As System.Windows.Forms.ColumnHeader
    Friend WithEvents colWorkingPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTimeout As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAddCommand As System.Windows.Forms.Button
    Friend WithEvents btnEditCommand As System.Windows.Forms.Button
    Friend WithEvents btnRemoveCommand As System.Windows.Forms.Button
End Class
