<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditOutlook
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
        Me.components = New System.ComponentModel.Container
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.upbOK = New ION_Backup.UniversePictureButton3
        Me.upbCancel = New ION_Backup.UniversePictureButton3
        Me.uscEdit = New ION_Backup.UniverseSimpleContainer
        Me.lblOutlookMsg = New System.Windows.Forms.Label
        Me.lvwOutlookFiles = New System.Windows.Forms.ListView
        Me.colOutlookFile = New System.Windows.Forms.ColumnHeader
        Me.colOutlookFileSize = New System.Windows.Forms.ColumnHeader
        Me.colOutlookFileFolder = New System.Windows.Forms.ColumnHeader
        Me.cmsOutlook = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiOutlookSelectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOutlookDeselectAll = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmiOutlookOnlyPSTs = New System.Windows.Forms.ToolStripMenuItem
        Me.chkRestart = New System.Windows.Forms.CheckBox
        Me.chkCloseBeforeBackup = New System.Windows.Forms.CheckBox
        Me.chkOutlook = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.cmsOutlook.SuspendLayout()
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
        Me.uscEdit.HideIONGuy = True
        Me.uscEdit.HideNavigationButtons = True
        Me.uscEdit.Location = New System.Drawing.Point(0, 0)
        Me.uscEdit.Name = "uscEdit"
        Me.uscEdit.Size = New System.Drawing.Size(922, 398)
        Me.uscEdit.TabIndex = 16
        '
        'lblOutlookMsg
        '
        Me.lblOutlookMsg.BackColor = System.Drawing.Color.White
        Me.lblOutlookMsg.Location = New System.Drawing.Point(165, 112)
        Me.lblOutlookMsg.Name = "lblOutlookMsg"
        Me.lblOutlookMsg.Size = New System.Drawing.Size(744, 40)
        Me.lblOutlookMsg.TabIndex = 21
        Me.lblOutlookMsg.Text = "Below are the files that ION has detected as Outlook related files.  If you uncheck" & _
            " a file below it will be skipped during the backup process.  Right-click on the " & _
            "list bleow for selection options."
        '
        'lvwOutlookFiles
        '
        Me.lvwOutlookFiles.CheckBoxes = True
        Me.lvwOutlookFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colOutlookFile, Me.colOutlookFileSize, Me.colOutlookFileFolder})
        Me.lvwOutlookFiles.ContextMenuStrip = Me.cmsOutlook
        Me.lvwOutlookFiles.Enabled = False
        Me.lvwOutlookFiles.Location = New System.Drawing.Point(168, 155)
        Me.lvwOutlookFiles.Name = "lvwOutlookFiles"
        Me.lvwOutlookFiles.Size = New System.Drawing.Size(741, 181)
        Me.lvwOutlookFiles.TabIndex = 22
        Me.lvwOutlookFiles.UseCompatibleStateImageBehavior = False
        Me.lvwOutlookFiles.View = System.Windows.Forms.View.Details
        '
        'colOutlookFile
        '
        Me.colOutlookFile.Text = "Outlook Files to be backed up"
        Me.colOutlookFile.Width = 212
        '
        'colOutlookFileSize
        '
        Me.colOutlookFileSize.Text = "Size"
        '
        'colOutlookFileFolder
        '
        Me.colOutlookFileFolder.Text = "Location"
        Me.colOutlookFileFolder.Width = 90
        '
        'cmsOutlook
        '
        Me.cmsOutlook.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiOutlookSelectAll, Me.tsmiOutlookDeselectAll, Me.tsmiOutlookOnlyPSTs})
        Me.cmsOutlook.Name = "cmsOutlook"
        Me.cmsOutlook.Size = New System.Drawing.Size(179, 70)
        '
        'tsmiOutlookSelectAll
        '
        Me.tsmiOutlookSelectAll.Name = "tsmiOutlookSelectAll"
        Me.tsmiOutlookSelectAll.Size = New System.Drawing.Size(178, 22)
        Me.tsmiOutlookSelectAll.Text = "&Select All"
        '
        'tsmiOutlookDeselectAll
        '
        Me.tsmiOutlookDeselectAll.Name = "tsmiOutlookDeselectAll"
        Me.tsmiOutlookDeselectAll.Size = New System.Drawing.Size(178, 22)
        Me.tsmiOutlookDeselectAll.Text = "&Deselect All"
        '
        'tsmiOutlookOnlyPSTs
        '
        Me.tsmiOutlookOnlyPSTs.Name = "tsmiOutlookOnlyPSTs"
        Me.tsmiOutlookOnlyPSTs.Size = New System.Drawing.Size(178, 22)
        Me.tsmiOutlookOnlyPSTs.Text = "Select only PST files"
        '
        'chkRestart
        '
        Me.chkRestart.AutoSize = True
        Me.chkRestart.BackColor = System.Drawing.Color.White
        Me.chkRestart.Enabled = False
        Me.chkRestart.Location = New System.Drawing.Point(168, 74)
        Me.chkRestart.Name = "chkRestart"
        Me.chkRestart.Size = New System.Drawing.Size(249, 18)
        Me.chkRestart.TabIndex = 20
        Me.chkRestart.Text = "Attempt to restart Outlook after backup"
        Me.chkRestart.UseVisualStyleBackColor = False
        '
        'chkCloseBeforeBackup
        '
        Me.chkCloseBeforeBackup.AutoSize = True
        Me.chkCloseBeforeBackup.BackColor = System.Drawing.Color.White
        Me.chkCloseBeforeBackup.Enabled = False
        Me.chkCloseBeforeBackup.Location = New System.Drawing.Point(168, 49)
        Me.chkCloseBeforeBackup.Name = "chkCloseBeforeBackup"
        Me.chkCloseBeforeBackup.Size = New System.Drawing.Size(250, 18)
        Me.chkCloseBeforeBackup.TabIndex = 19
        Me.chkCloseBeforeBackup.Text = "Attempt to close Outlook before backup"
        Me.chkCloseBeforeBackup.UseVisualStyleBackColor = False
        '
        'chkOutlook
        '
        Me.chkOutlook.AutoSize = True
        Me.chkOutlook.BackColor = System.Drawing.Color.White
        Me.chkOutlook.Location = New System.Drawing.Point(168, 23)
        Me.chkOutlook.Name = "chkOutlook"
        Me.chkOutlook.Size = New System.Drawing.Size(165, 18)
        Me.chkOutlook.TabIndex = 18
        Me.chkOutlook.Text = "Backup Microsoft Outlook"
        Me.chkOutlook.UseVisualStyleBackColor = False
        '
        'frmEditOutlook
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(922, 398)
        Me.Controls.Add(Me.lblOutlookMsg)
        Me.Controls.Add(Me.lvwOutlookFiles)
        Me.Controls.Add(Me.chkRestart)
        Me.Controls.Add(Me.chkCloseBeforeBackup)
        Me.Controls.Add(Me.chkOutlook)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditOutlook"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Outlook"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.cmsOutlook.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents uscEdit As ION_Backup.UniverseSimpleContainer
    Friend WithEvents lblOutlookMsg As System.Windows.Forms.Label
    Friend WithEvents lvwOutlookFiles As System.Windows.Forms.ListView
    Friend WithEvents colOutlookFile As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOutlookFileSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOutlookFileFolder As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkRestart As System.Windows.Forms.CheckBox
    Friend WithEvents chkCloseBeforeBackup As System.Windows.Forms.CheckBox
    Friend WithEvents chkOutlook As System.Windows.Forms.CheckBox
    Friend WithEvents cmsOutlook As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiOutlookSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiOutlookDeselectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiOutlookOnlyPSTs As System.Windows.Forms.ToolStripMenuItem
End Class
