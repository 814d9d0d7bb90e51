<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRestoreProgress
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
        Me.pbrRestore = New System.Windows.Forms.ProgressBar
        Me.grpVersion = New System.Windows.Forms.GroupBox
        Me.upbChooseVersion = New ION_Backup.UniversePictureButton3
        Me.txtVersionDate = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.optVersionChoose = New System.Windows.Forms.RadioButton
        Me.optVersionLatest = New System.Windows.Forms.RadioButton
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.grpLocation = New System.Windows.Forms.GroupBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.optLocationAlternate = New System.Windows.Forms.RadioButton
        Me.optLocationOriginal = New System.Windows.Forms.RadioButton
        Me.txtRestoreLocation = New System.Windows.Forms.TextBox
        Me.lblLocation = New System.Windows.Forms.Label
        Me.upbCancel = New ION_Backup.UniversePictureButton3
        Me.upbHide = New ION_Backup.UniversePictureButton3
        Me.upbRestore = New ION_Backup.UniversePictureButton3
        Me.grpVersion.SuspendLayout()
        Me.grpLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'pbrRestore
        '
        Me.pbrRestore.Location = New System.Drawing.Point(12, 372)
        Me.pbrRestore.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pbrRestore.Name = "pbrRestore"
        Me.pbrRestore.Size = New System.Drawing.Size(879, 28)
        Me.pbrRestore.TabIndex = 3
        '
        'grpVersion
        '
        Me.grpVersion.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpVersion.Controls.Add(Me.upbChooseVersion)
        Me.grpVersion.Controls.Add(Me.txtVersionDate)
        Me.grpVersion.Controls.Add(Me.Label2)
        Me.grpVersion.Controls.Add(Me.optVersionChoose)
        Me.grpVersion.Controls.Add(Me.optVersionLatest)
        Me.grpVersion.Controls.Add(Me.txtFile)
        Me.grpVersion.Controls.Add(Me.Label1)
        Me.grpVersion.Location = New System.Drawing.Point(16, 15)
        Me.grpVersion.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpVersion.Name = "grpVersion"
        Me.grpVersion.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpVersion.Size = New System.Drawing.Size(875, 144)
        Me.grpVersion.TabIndex = 0
        Me.grpVersion.TabStop = False
        Me.grpVersion.Text = "Choose your version"
        '
        'upbChooseVersion
        '
        Me.upbChooseVersion.AutoSizeToImage = True
        Me.upbChooseVersion.BackColor = System.Drawing.Color.Transparent
        Me.upbChooseVersion.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbChooseVersion.FlatAppearance.BorderSize = 0
        Me.upbChooseVersion.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbChooseVersion.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbChooseVersion.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbChooseVersion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbChooseVersion.Image = My.Resources.Resources.button_dots
        Me.upbChooseVersion.Location = New System.Drawing.Point(743, 84)
        Me.upbChooseVersion.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.upbChooseVersion.MouseDownImage = My.Resources.Resources.button_dots_md
        Me.upbChooseVersion.MouseHoverImage = My.Resources.Resources.button_dots
        Me.upbChooseVersion.Name = "upbChooseVersion"
        Me.upbChooseVersion.NormalImage = My.Resources.Resources.button_dots
        Me.upbChooseVersion.Size = New System.Drawing.Size(44, 38)
        Me.upbChooseVersion.TabIndex = 7
        Me.upbChooseVersion.UseVisualStyleBackColor = True
        Me.upbChooseVersion.Visible = False
        '
        'txtVersionDate
        '
        Me.txtVersionDate.Location = New System.Drawing.Point(468, 91)
        Me.txtVersionDate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtVersionDate.Name = "txtVersionDate"
        Me.txtVersionDate.ReadOnly = True
        Me.txtVersionDate.Size = New System.Drawing.Size(265, 22)
        Me.txtVersionDate.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(291, 95)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Version Backup Date:"
        '
        'optVersionChoose
        '
        Me.optVersionChoose.AutoSize = True
        Me.optVersionChoose.Location = New System.Drawing.Point(25, 106)
        Me.optVersionChoose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optVersionChoose.Name = "optVersionChoose"
        Me.optVersionChoose.Size = New System.Drawing.Size(127, 21)
        Me.optVersionChoose.TabIndex = 3
        Me.optVersionChoose.Text = "Choose version"
        Me.optVersionChoose.UseVisualStyleBackColor = True
        '
        'optVersionLatest
        '
        Me.optVersionLatest.AutoSize = True
        Me.optVersionLatest.Checked = True
        Me.optVersionLatest.Location = New System.Drawing.Point(25, 78)
        Me.optVersionLatest.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optVersionLatest.Name = "optVersionLatest"
        Me.optVersionLatest.Size = New System.Drawing.Size(167, 21)
        Me.optVersionLatest.TabIndex = 2
        Me.optVersionLatest.TabStop = True
        Me.optVersionLatest.Text = "Restore latest version"
        Me.optVersionLatest.UseVisualStyleBackColor = True
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(105, 32)
        Me.txtFile.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.ReadOnly = True
        Me.txtFile.Size = New System.Drawing.Size(760, 22)
        Me.txtFile.TabIndex = 1
        Me.txtFile.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 36)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "File:"
        '
        'grpLocation
        '
        Me.grpLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpLocation.Controls.Add(Me.btnBrowse)
        Me.grpLocation.Controls.Add(Me.optLocationAlternate)
        Me.grpLocation.Controls.Add(Me.optLocationOriginal)
        Me.grpLocation.Controls.Add(Me.txtRestoreLocation)
        Me.grpLocation.Controls.Add(Me.lblLocation)
        Me.grpLocation.Location = New System.Drawing.Point(16, 166)
        Me.grpLocation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpLocation.Name = "grpLocation"
        Me.grpLocation.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpLocation.Size = New System.Drawing.Size(875, 144)
        Me.grpLocation.TabIndex = 1
        Me.grpLocation.TabStop = False
        Me.grpLocation.Text = "Choose your version"
        '
        'btnBrowse
        '
        Me.btnBrowse.Enabled = False
        Me.btnBrowse.Location = New System.Drawing.Point(833, 94)
        Me.btnBrowse.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(33, 25)
        Me.btnBrowse.TabIndex = 4
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'optLocationAlternate
        '
        Me.optLocationAlternate.AutoSize = True
        Me.optLocationAlternate.Location = New System.Drawing.Point(25, 63)
        Me.optLocationAlternate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optLocationAlternate.Name = "optLocationAlternate"
        Me.optLocationAlternate.Size = New System.Drawing.Size(212, 21)
        Me.optLocationAlternate.TabIndex = 1
        Me.optLocationAlternate.Text = "Restore to alternate location:"
        Me.optLocationAlternate.UseVisualStyleBackColor = True
        '
        'optLocationOriginal
        '
        Me.optLocationOriginal.AutoSize = True
        Me.optLocationOriginal.Checked = True
        Me.optLocationOriginal.Location = New System.Drawing.Point(25, 34)
        Me.optLocationOriginal.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optLocationOriginal.Name = "optLocationOriginal"
        Me.optLocationOriginal.Size = New System.Drawing.Size(198, 21)
        Me.optLocationOriginal.TabIndex = 0
        Me.optLocationOriginal.TabStop = True
        Me.optLocationOriginal.Text = "Restore to original location"
        Me.optLocationOriginal.UseVisualStyleBackColor = True
        '
        'txtRestoreLocation
        '
        Me.txtRestoreLocation.Enabled = False
        Me.txtRestoreLocation.Location = New System.Drawing.Point(124, 95)
        Me.txtRestoreLocation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtRestoreLocation.Name = "txtRestoreLocation"
        Me.txtRestoreLocation.Size = New System.Drawing.Size(700, 22)
        Me.txtRestoreLocation.TabIndex = 3
        '
        'lblLocation
        '
        Me.lblLocation.AutoSize = True
        Me.lblLocation.Location = New System.Drawing.Point(21, 98)
        Me.lblLocation.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(66, 17)
        Me.lblLocation.TabIndex = 2
        Me.lblLocation.Text = "Location:"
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
        Me.upbCancel.Location = New System.Drawing.Point(781, 423)
        Me.upbCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.upbCancel.MouseDownImage = My.Resources.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = My.Resources.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Size = New System.Drawing.Size(101, 31)
        Me.upbCancel.TabIndex = 5
        Me.upbCancel.UseVisualStyleBackColor = True
        '
        'upbHide
        '
        Me.upbHide.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbHide.AutoSizeToImage = True
        Me.upbHide.BackColor = System.Drawing.Color.Transparent
        Me.upbHide.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbHide.FlatAppearance.BorderSize = 0
        Me.upbHide.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbHide.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbHide.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbHide.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbHide.Image = My.Resources.Resources.button_hide
        Me.upbHide.Location = New System.Drawing.Point(687, 423)
        Me.upbHide.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.upbHide.MouseDownImage = My.Resources.Resources.button_hide_md
        Me.upbHide.MouseHoverImage = My.Resources.Resources.button_hide_mo
        Me.upbHide.Name = "upbHide"
        Me.upbHide.NormalImage = My.Resources.Resources.button_hide
        Me.upbHide.Size = New System.Drawing.Size(101, 31)
        Me.upbHide.TabIndex = 4
        Me.upbHide.UseVisualStyleBackColor = True
        '
        'upbRestore
        '
        Me.upbRestore.AutoSizeToImage = True
        Me.upbRestore.BackColor = System.Drawing.Color.Transparent
        Me.upbRestore.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbRestore.FlatAppearance.BorderSize = 0
        Me.upbRestore.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbRestore.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbRestore.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbRestore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbRestore.Image = My.Resources.Resources.button_bringit
        Me.upbRestore.Location = New System.Drawing.Point(279, 318)
        Me.upbRestore.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.upbRestore.MouseDownImage = My.Resources.Resources.button_bringit_md
        Me.upbRestore.MouseHoverImage = My.Resources.Resources.button_bringit_mo
        Me.upbRestore.Name = "upbRestore"
        Me.upbRestore.NormalImage = My.Resources.Resources.button_bringit
        Me.upbRestore.Size = New System.Drawing.Size(361, 39)
        Me.upbRestore.TabIndex = 2
        Me.upbRestore.UseVisualStyleBackColor = True
        '
        'frmRestoreProgress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(907, 469)
        Me.Controls.Add(Me.upbCancel)
        Me.Controls.Add(Me.upbHide)
        Me.Controls.Add(Me.grpLocation)
        Me.Controls.Add(Me.upbRestore)
        Me.Controls.Add(Me.grpVersion)
        Me.Controls.Add(Me.pbrRestore)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRestoreProgress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Restore File"
        Me.grpVersion.ResumeLayout(False)
        Me.grpVersion.PerformLayout()
        Me.grpLocation.ResumeLayout(False)
        Me.grpLocation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbrRestore As System.Windows.Forms.ProgressBar
    Friend WithEvents grpVersion As System.Windows.Forms.GroupBox
    Friend WithEvents upbRestore As ION_Backup.UniversePictureButton3
    Friend WithEvents optVersionLatest As System.Windows.Forms.RadioButton
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents optVersionChoose As System.Windows.Forms.RadioButton
    Friend WithEvents grpLocation As System.Windows.Forms.GroupBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents optLocationAlternate As System.Windows.Forms.RadioButton
    Friend WithEvents optLocationOriginal As System.Windows.Forms.RadioButton
    Friend WithEvents txtRestoreLocation As System.Windows.Forms.TextBox
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents txtVersionDate As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents upbHide As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents upbChooseVersion As ION_Backup.UniversePictureButton3

End Class
