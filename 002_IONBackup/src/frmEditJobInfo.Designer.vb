<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditJobInfo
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
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.cboParentJob = New System.Windows.Forms.ComboBox
        Me.lblOf = New System.Windows.Forms.Label
        Me.uscEdit = New ION_Backup.UniverseSimpleContainer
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(384, 329)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(166, 33)
        Me.TableLayoutPanel1.TabIndex = 9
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
        Me.upbOK.Size = New System.Drawing.Size(77, 27)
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
        Me.upbCancel.Location = New System.Drawing.Point(86, 3)
        Me.upbCancel.MouseDownImage = Global.ION_Backup.My.Resources.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = Global.ION_Backup.My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Size = New System.Drawing.Size(77, 27)
        Me.upbCancel.TabIndex = 1
        Me.upbCancel.UseVisualStyleBackColor = False
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtName.Location = New System.Drawing.Point(176, 41)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(370, 22)
        Me.txtName.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(176, 13)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 18)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Backup Name"
        '
        'txtDescription
        '
        Me.txtDescription.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.txtDescription.Location = New System.Drawing.Point(176, 117)
        Me.txtDescription.MaxLength = 50
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(370, 59)
        Me.txtDescription.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.White
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(176, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Description:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.White
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(176, 200)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 18)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Type:"
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cboType.FormattingEnabled = True
        Me.cboType.Location = New System.Drawing.Point(180, 222)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(370, 22)
        Me.cboType.TabIndex = 6
        '
        'cboParentJob
        '
        Me.cboParentJob.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboParentJob.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cboParentJob.FormattingEnabled = True
        Me.cboParentJob.Location = New System.Drawing.Point(204, 274)
        Me.cboParentJob.Name = "cboParentJob"
        Me.cboParentJob.Size = New System.Drawing.Size(346, 22)
        Me.cboParentJob.TabIndex = 8
        Me.cboParentJob.Visible = False
        '
        'lblOf
        '
        Me.lblOf.AutoSize = True
        Me.lblOf.BackColor = System.Drawing.Color.White
        Me.lblOf.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOf.Location = New System.Drawing.Point(201, 251)
        Me.lblOf.Name = "lblOf"
        Me.lblOf.Size = New System.Drawing.Size(23, 18)
        Me.lblOf.TabIndex = 7
        Me.lblOf.Text = "of"
        Me.lblOf.Visible = False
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
        Me.uscEdit.Size = New System.Drawing.Size(565, 376)
        Me.uscEdit.TabIndex = 0
        '
        'frmEditJobInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(565, 376)
        Me.Controls.Add(Me.cboParentJob)
        Me.Controls.Add(Me.lblOf)
        Me.Controls.Add(Me.cboType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditJobInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Job Info"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents uscEdit As UniverseSimpleContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As UniversePictureButton3
    Friend WithEvents upbCancel As UniversePictureButton3
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents cboParentJob As System.Windows.Forms.ComboBox
    Friend WithEvents lblOf As System.Windows.Forms.Label
End Class
