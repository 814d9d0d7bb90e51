<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditExcludeRules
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
        Me.lblExcludeRulesMsg = New System.Windows.Forms.Label
        Me.chkSkipIONFiles = New System.Windows.Forms.CheckBox
        Me.lvwExcludeRules = New System.Windows.Forms.ListView
        Me.colExcludeRule = New System.Windows.Forms.ColumnHeader
        Me.colExcludeValue = New System.Windows.Forms.ColumnHeader
        Me.btnAddExcludeRule = New System.Windows.Forms.Button
        Me.btnEditExcludeRule = New System.Windows.Forms.Button
        Me.btnRemoveExcludeRule = New System.Windows.Forms.Button
        Me.btnTestExcludeRule = New System.Windows.Forms.Button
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
        Me.uscEdit.Size = New System.Drawing.Size(922, 398)
        Me.uscEdit.TabIndex = 91
        '
        'lblExcludeRulesMsg
        '
        Me.lblExcludeRulesMsg.BackColor = System.Drawing.Color.White
        Me.lblExcludeRulesMsg.Location = New System.Drawing.Point(165, 23)
        Me.lblExcludeRulesMsg.Name = "lblExcludeRulesMsg"
        Me.lblExcludeRulesMsg.Size = New System.Drawing.Size(700, 40)
        Me.lblExcludeRulesMsg.TabIndex = 18
        Me.lblExcludeRulesMsg.Text = "Files whose path matches one of the rules below are left out of the backup.  Use the buttons on the right to add, change, remove or test a rule."
        '
        'chkSkipIONFiles
        '
        Me.chkSkipIONFiles.AutoSize = True
        Me.chkSkipIONFiles.BackColor = System.Drawing.Color.White
        Me.chkSkipIONFiles.Checked = True
        Me.chkSkipIONFiles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSkipIONFiles.Location = New System.Drawing.Point(168, 68)
        Me.chkSkipIONFiles.Name = "chkSkipIONFiles"
        Me.chkSkipIONFiles.Size = New System.Drawing.Size(300, 18)
        Me.chkSkipIONFiles.TabIndex = 19
        Me.chkSkipIONFiles.Text = "Skip ION's own files (indexes and records)"
        Me.chkSkipIONFiles.UseVisualStyleBackColor = False
        '
        'lvwExcludeRules
        '
        Me.lvwExcludeRules.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colExcludeRule, Me.colExcludeValue})
        Me.lvwExcludeRules.FullRowSelect = True
        Me.lvwExcludeRules.HideSelection = False
        Me.lvwExcludeRules.MultiSelect = False
        Me.lvwExcludeRules.Location = New System.Drawing.Point(168, 95)
        Me.lvwExcludeRules.Name = "lvwExcludeRules"
        Me.lvwExcludeRules.Size = New System.Drawing.Size(697, 241)
        Me.lvwExcludeRules.TabIndex = 20
        Me.lvwExcludeRules.UseCompatibleStateImageBehavior = False
        Me.lvwExcludeRules.View = System.Windows.Forms.View.Details
        '
        'colExcludeRule
        '
        Me.colExcludeRule.Text = "Rule"
        Me.colExcludeRule.Width = 200
        '
        'colExcludeValue
        '
        Me.colExcludeValue.Text = "Value"
        Me.colExcludeValue.Width = 470
        '
        'btnAddExcludeRule
        '
        Me.btnAddExcludeRule.Image = My.Resources.Resources.BringToFrontHS
        Me.btnAddExcludeRule.Location = New System.Drawing.Point(871, 95)
        Me.btnAddExcludeRule.Name = "btnAddExcludeRule"
        Me.btnAddExcludeRule.Size = New System.Drawing.Size(30, 26)
        Me.btnAddExcludeRule.TabIndex = 21
        Me.btnAddExcludeRule.UseVisualStyleBackColor = True
        '
        'btnEditExcludeRule
        '
        Me.btnEditExcludeRule.Enabled = False
        Me.btnEditExcludeRule.Image = My.Resources.Resources.CascadeWindowsHS
        Me.btnEditExcludeRule.Location = New System.Drawing.Point(871, 127)
        Me.btnEditExcludeRule.Name = "btnEditExcludeRule"
        Me.btnEditExcludeRule.Size = New System.Drawing.Size(30, 26)
        Me.btnEditExcludeRule.TabIndex = 22
        Me.btnEditExcludeRule.UseVisualStyleBackColor = True
        '
        'btnRemoveExcludeRule
        '
        Me.btnRemoveExcludeRule.Enabled = False
        Me.btnRemoveExcludeRule.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnRemoveExcludeRule.Location = New System.Drawing.Point(871, 159)
        Me.btnRemoveExcludeRule.Name = "btnRemoveExcludeRule"
        Me.btnRemoveExcludeRule.Size = New System.Drawing.Size(30, 26)
        Me.btnRemoveExcludeRule.TabIndex = 23
        Me.btnRemoveExcludeRule.Text = "X"
        Me.btnRemoveExcludeRule.UseVisualStyleBackColor = True
        '
        'btnTestExcludeRule
        '
        Me.btnTestExcludeRule.Enabled = False
        Me.btnTestExcludeRule.Image = My.Resources.Resources.folderopen
        Me.btnTestExcludeRule.Location = New System.Drawing.Point(871, 191)
        Me.btnTestExcludeRule.Name = "btnTestExcludeRule"
        Me.btnTestExcludeRule.Size = New System.Drawing.Size(30, 26)
        Me.btnTestExcludeRule.TabIndex = 24
        Me.btnTestExcludeRule.UseVisualStyleBackColor = True
        '
        'frmEditExcludeRules
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(922, 398)
        Me.Controls.Add(Me.btnTestExcludeRule)
        Me.Controls.Add(Me.btnRemoveExcludeRule)
        Me.Controls.Add(Me.btnEditExcludeRule)
        Me.Controls.Add(Me.btnAddExcludeRule)
        Me.Controls.Add(Me.lvwExcludeRules)
        Me.Controls.Add(Me.chkSkipIONFiles)
        Me.Controls.Add(Me.lblExcludeRulesMsg)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditExcludeRules"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Exclude Rules"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents uscEdit As ION_Backup.UniverseSimpleContainer
    Friend WithEvents lblExcludeRulesMsg As System.Windows.Forms.Label
    Friend WithEvents chkSkipIONFiles As System.Windows.Forms.CheckBox
    Friend WithEvents lvwExcludeRules As System.Windows.Forms.ListView
    Friend WithEvents colExcludeRule As System.Windows.Forms.ColumnHeader
    Friend WithEvents colExcludeValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnAddExcludeRule As System.Windows.Forms.Button
    Friend WithEvents btnEditExcludeRule As System.Windows.Forms.Button
    Friend WithEvents btnRemoveExcludeRule As System.Windows.Forms.Button
    Friend WithEvents btnTestExcludeRule As System.Windows.Forms.Button
End Class
