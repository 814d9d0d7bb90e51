<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditBackupDestination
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
        Me.lblDestinationMsg = New System.Windows.Forms.Label
        Me.lblJobDestination = New System.Windows.Forms.Label
        Me.txtJobDestination = New System.Windows.Forms.TextBox
        Me.upbWhereBrowse = New ION_Backup.UniversePictureButton3
        Me.chkJobNameAppendDate = New System.Windows.Forms.CheckBox
        Me.cboJobNamingConvention = New System.Windows.Forms.ComboBox
        Me.lblJobExample = New System.Windows.Forms.Label
        Me.txtJobExample = New System.Windows.Forms.TextBox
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(542, 213)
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
        Me.uscEdit.Size = New System.Drawing.Size(725, 260)
        Me.uscEdit.TabIndex = 91
        '
        'lblDestinationMsg
        '
        Me.lblDestinationMsg.BackColor = System.Drawing.Color.White
        Me.lblDestinationMsg.Location = New System.Drawing.Point(165, 23)
        Me.lblDestinationMsg.Name = "lblDestinationMsg"
        Me.lblDestinationMsg.Size = New System.Drawing.Size(540, 40)
        Me.lblDestinationMsg.TabIndex = 18
        Me.lblDestinationMsg.Text = "Choose the folder the backups of this job are written to.  Each run is kept in a folder named after the job, with the date added if you wish."
        '
        'lblJobDestination
        '
        Me.lblJobDestination.AutoSize = True
        Me.lblJobDestination.BackColor = System.Drawing.Color.White
        Me.lblJobDestination.Location = New System.Drawing.Point(168, 78)
        Me.lblJobDestination.Name = "lblJobDestination"
        Me.lblJobDestination.Size = New System.Drawing.Size(74, 14)
        Me.lblJobDestination.TabIndex = 19
        Me.lblJobDestination.Text = "Destination:"
        '
        'txtJobDestination
        '
        Me.txtJobDestination.Location = New System.Drawing.Point(260, 75)
        Me.txtJobDestination.Name = "txtJobDestination"
        Me.txtJobDestination.Size = New System.Drawing.Size(380, 22)
        Me.txtJobDestination.TabIndex = 20
        '
        'upbWhereBrowse
        '
        Me.upbWhereBrowse.AutoSizeToImage = True
        Me.upbWhereBrowse.BackColor = System.Drawing.Color.Transparent
        Me.upbWhereBrowse.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbWhereBrowse.FlatAppearance.BorderSize = 0
        Me.upbWhereBrowse.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbWhereBrowse.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbWhereBrowse.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbWhereBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbWhereBrowse.Image = My.Resources.Resources.button_dots
        Me.upbWhereBrowse.Location = New System.Drawing.Point(646, 72)
        Me.upbWhereBrowse.MouseDownImage = My.Resources.Resources.button_dots_md
        Me.upbWhereBrowse.MouseHoverImage = My.Resources.Resources.button_dots
        Me.upbWhereBrowse.Name = "upbWhereBrowse"
        Me.upbWhereBrowse.NormalImage = My.Resources.Resources.button_dots
        Me.upbWhereBrowse.Size = New System.Drawing.Size(28, 27)
        Me.upbWhereBrowse.TabIndex = 21
        Me.upbWhereBrowse.UseVisualStyleBackColor = False
        '
        'chkJobNameAppendDate
        '
        Me.chkJobNameAppendDate.AutoSize = True
        Me.chkJobNameAppendDate.BackColor = System.Drawing.Color.White
        Me.chkJobNameAppendDate.Location = New System.Drawing.Point(168, 115)
        Me.chkJobNameAppendDate.Name = "chkJobNameAppendDate"
        Me.chkJobNameAppendDate.Size = New System.Drawing.Size(210, 18)
        Me.chkJobNameAppendDate.TabIndex = 22
        Me.chkJobNameAppendDate.Text = "Add the date to the folder name"
        Me.chkJobNameAppendDate.UseVisualStyleBackColor = False
        '
        'cboJobNamingConvention
        '
        Me.cboJobNamingConvention.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJobNamingConvention.FormattingEnabled = True
        Me.cboJobNamingConvention.Location = New System.Drawing.Point(400, 113)
        Me.cboJobNamingConvention.Name = "cboJobNamingConvention"
        Me.cboJobNamingConvention.Size = New System.Drawing.Size(240, 22)
        Me.cboJobNamingConvention.TabIndex = 23
        Me.cboJobNamingConvention.Visible = False
        '
        'lblJobExample
        '
        Me.lblJobExample.AutoSize = True
        Me.lblJobExample.BackColor = System.Drawing.Color.White
        Me.lblJobExample.Location = New System.Drawing.Point(168, 158)
        Me.lblJobExample.Name = "lblJobExample"
        Me.lblJobExample.Size = New System.Drawing.Size(56, 14)
        Me.lblJobExample.TabIndex = 24
        Me.lblJobExample.Text = "Example:"
        '
        'txtJobExample
        '
        Me.txtJobExample.BackColor = System.Drawing.Color.White
        Me.txtJobExample.ReadOnly = True
        Me.txtJobExample.Location = New System.Drawing.Point(260, 155)
        Me.txtJobExample.Name = "txtJobExample"
        Me.txtJobExample.Size = New System.Drawing.Size(380, 22)
        Me.txtJobExample.TabIndex = 25
        Me.txtJobExample.TabStop = False
        '
        'frmEditBackupDestination
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 260)
        Me.Controls.Add(Me.txtJobExample)
        Me.Controls.Add(Me.lblJobExample)
        Me.Controls.Add(Me.cboJobNamingConvention)
        Me.Controls.Add(Me.chkJobNameAppendDate)
        Me.Controls.Add(Me.upbWhereBrowse)
        Me.Controls.Add(Me.txtJobDestination)
        Me.Controls.Add(Me.lblJobDestination)
        Me.Controls.Add(Me.lblDestinationMsg)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditBackupDestination"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Backup Destination"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents uscEdit As ION_Backup.UniverseSimpleContainer
    Friend WithEvents lblDestinationMsg As System.Windows.Forms.Label
    Friend WithEvents lblJobDestination As System.Windows.Forms.Label
    Friend WithEvents txtJobDestination As System.Windows.Forms.TextBox
    Friend WithEvents upbWhereBrowse As ION_Backup.UniversePictureButton3
    Friend WithEvents chkJobNameAppendDate As System.Windows.Forms.CheckBox
    Friend WithEvents cboJobNamingConvention As System.Windows.Forms.ComboBox
    Friend WithEvents lblJobExample As System.Windows.Forms.Label
    Friend WithEvents txtJobExample As System.Windows.Forms.TextBox
End Class
