<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditPurgeRule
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
        Me.upbOK = New UniversePictureButton3
        Me.upbCancel = New UniversePictureButton3
        Me.uscEdit = New UniverseSimpleContainer
        Me.lblCount = New System.Windows.Forms.Label
        Me.nudCount = New System.Windows.Forms.NumericUpDown
        Me.nudDays = New System.Windows.Forms.NumericUpDown
        Me.lblDays = New System.Windows.Forms.Label
        Me.optCount = New System.Windows.Forms.RadioButton
        Me.optDays = New System.Windows.Forms.RadioButton
        Me.optDont = New System.Windows.Forms.RadioButton
        Me.optOnlyOne = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.nudCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDays, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(549, 241)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(164, 31)
        Me.TableLayoutPanel1.TabIndex = 13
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
        Me.upbOK.Image = Global.ION_Backup.My.Resources.Resources.button_ok
        Me.upbOK.Location = New System.Drawing.Point(3, 3)
        Me.upbOK.MouseDownImage = Global.ION_Backup.My.Resources.Resources.button_ok_md
        Me.upbOK.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.button_ok_mo
        Me.upbOK.Name = "upbOK"
        Me.upbOK.NormalImage = Global.ION_Backup.My.Resources.Resources.button_ok
        Me.upbOK.Size = New System.Drawing.Size(76, 25)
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
        Me.upbCancel.Image = Global.ION_Backup.My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Location = New System.Drawing.Point(85, 3)
        Me.upbCancel.MouseDownImage = Global.ION_Backup.My.Resources.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = Global.ION_Backup.My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Size = New System.Drawing.Size(76, 25)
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
        Me.uscEdit.HideHelpLink = False
        Me.uscEdit.HideIONGuy = False
        Me.uscEdit.HideNavigationButtons = True
        Me.uscEdit.Location = New System.Drawing.Point(0, 0)
        Me.uscEdit.Name = "uscEdit"
        Me.uscEdit.Size = New System.Drawing.Size(725, 284)
        Me.uscEdit.TabIndex = 12
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.BackColor = System.Drawing.Color.White
        Me.lblCount.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblCount.Location = New System.Drawing.Point(555, 170)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(51, 14)
        Me.lblCount.TabIndex = 20
        Me.lblCount.Text = "backups"
        '
        'nudCount
        '
        Me.nudCount.BackColor = System.Drawing.Color.White
        Me.nudCount.Enabled = False
        Me.nudCount.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.nudCount.Location = New System.Drawing.Point(494, 168)
        Me.nudCount.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCount.Name = "nudCount"
        Me.nudCount.Size = New System.Drawing.Size(55, 22)
        Me.nudCount.TabIndex = 19
        Me.nudCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCount.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'nudDays
        '
        Me.nudDays.BackColor = System.Drawing.Color.White
        Me.nudDays.Enabled = False
        Me.nudDays.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.nudDays.Location = New System.Drawing.Point(516, 128)
        Me.nudDays.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDays.Name = "nudDays"
        Me.nudDays.Size = New System.Drawing.Size(55, 22)
        Me.nudDays.TabIndex = 16
        Me.nudDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDays.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblDays
        '
        Me.lblDays.AutoSize = True
        Me.lblDays.BackColor = System.Drawing.Color.White
        Me.lblDays.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblDays.Location = New System.Drawing.Point(577, 130)
        Me.lblDays.Name = "lblDays"
        Me.lblDays.Size = New System.Drawing.Size(31, 14)
        Me.lblDays.TabIndex = 17
        Me.lblDays.Text = "days"
        '
        'optCount
        '
        Me.optCount.AutoSize = True
        Me.optCount.BackColor = System.Drawing.Color.White
        Me.optCount.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optCount.Location = New System.Drawing.Point(367, 168)
        Me.optCount.Name = "optCount"
        Me.optCount.Size = New System.Drawing.Size(98, 18)
        Me.optCount.TabIndex = 18
        Me.optCount.Text = "Keep the last"
        Me.optCount.UseVisualStyleBackColor = False
        '
        'optDays
        '
        Me.optDays.AutoSize = True
        Me.optDays.BackColor = System.Drawing.Color.White
        Me.optDays.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optDays.Location = New System.Drawing.Point(367, 128)
        Me.optDays.Name = "optDays"
        Me.optDays.Size = New System.Drawing.Size(124, 18)
        Me.optDays.TabIndex = 15
        Me.optDays.Text = "Keep backups for "
        Me.optDays.UseVisualStyleBackColor = False
        '
        'optDont
        '
        Me.optDont.AutoSize = True
        Me.optDont.BackColor = System.Drawing.Color.White
        Me.optDont.Checked = True
        Me.optDont.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optDont.Location = New System.Drawing.Point(367, 48)
        Me.optDont.Name = "optDont"
        Me.optDont.Size = New System.Drawing.Size(258, 18)
        Me.optDont.TabIndex = 14
        Me.optDont.TabStop = True
        Me.optDont.Text = "Keep backups until I delete them manually"
        Me.optDont.UseVisualStyleBackColor = False
        '
        'optOnlyOne
        '
        Me.optOnlyOne.AutoSize = True
        Me.optOnlyOne.BackColor = System.Drawing.Color.White
        Me.optOnlyOne.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optOnlyOne.Location = New System.Drawing.Point(367, 88)
        Me.optOnlyOne.Name = "optOnlyOne"
        Me.optOnlyOne.Size = New System.Drawing.Size(216, 18)
        Me.optOnlyOne.TabIndex = 21
        Me.optOnlyOne.Text = "Keep only the most recent backup"
        Me.optOnlyOne.UseVisualStyleBackColor = False
        '
        'frmEditPurgeRule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 284)
        Me.Controls.Add(Me.optOnlyOne)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.nudCount)
        Me.Controls.Add(Me.nudDays)
        Me.Controls.Add(Me.lblDays)
        Me.Controls.Add(Me.optCount)
        Me.Controls.Add(Me.optDays)
        Me.Controls.Add(Me.optDont)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditPurgeRule"
        Me.Text = "Edit Purge Rule"
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.nudCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As UniversePictureButton3
    Friend WithEvents upbCancel As UniversePictureButton3
    Friend WithEvents uscEdit As UniverseSimpleContainer
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents nudCount As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudDays As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDays As System.Windows.Forms.Label
    Friend WithEvents optCount As System.Windows.Forms.RadioButton
    Friend WithEvents optDays As System.Windows.Forms.RadioButton
    Friend WithEvents optDont As System.Windows.Forms.RadioButton
    Friend WithEvents optOnlyOne As System.Windows.Forms.RadioButton
End Class
