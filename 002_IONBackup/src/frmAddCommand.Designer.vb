<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddCommand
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.nudTimeout = New System.Windows.Forms.NumericUpDown
        Me.txtArguments = New System.Windows.Forms.TextBox
        Me.txtWorkingPath = New System.Windows.Forms.TextBox
        Me.txtCommand = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.upbOK = New ION_Backup.UniversePictureButton3
        Me.upbCancel = New ION_Backup.UniversePictureButton3
        Me.upbTest = New ION_Backup.UniversePictureButton3
        Me.upbBrowse = New ION_Backup.UniversePictureButton3
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.upbBrowse)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cboType)
        Me.GroupBox1.Controls.Add(Me.nudTimeout)
        Me.GroupBox1.Controls.Add(Me.txtArguments)
        Me.GroupBox1.Controls.Add(Me.txtWorkingPath)
        Me.GroupBox1.Controls.Add(Me.txtCommand)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(577, 168)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 14)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Arguments:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(14, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 14)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Working Path:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 14)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Timeout:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 132)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 14)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Type:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Command:"
        '
        'cboType
        '
        Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboType.FormattingEnabled = True
        Me.cboType.Items.AddRange(New Object() {"Pre", "Post"})
        Me.cboType.Location = New System.Drawing.Point(124, 129)
        Me.cboType.Name = "cboType"
        Me.cboType.Size = New System.Drawing.Size(67, 22)
        Me.cboType.TabIndex = 10
        '
        'nudTimeout
        '
        Me.nudTimeout.Location = New System.Drawing.Point(124, 102)
        Me.nudTimeout.Maximum = New Decimal(New Integer() {36000, 0, 0, 0})
        Me.nudTimeout.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.nudTimeout.Name = "nudTimeout"
        Me.nudTimeout.Size = New System.Drawing.Size(94, 22)
        Me.nudTimeout.TabIndex = 8
        Me.nudTimeout.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudTimeout.Value = New Decimal(New Integer() {1, 0, 0, -2147483648})
        '
        'txtArguments
        '
        Me.txtArguments.Location = New System.Drawing.Point(124, 48)
        Me.txtArguments.Name = "txtArguments"
        Me.txtArguments.Size = New System.Drawing.Size(414, 22)
        Me.txtArguments.TabIndex = 3
        '
        'txtWorkingPath
        '
        Me.txtWorkingPath.Location = New System.Drawing.Point(124, 75)
        Me.txtWorkingPath.Name = "txtWorkingPath"
        Me.txtWorkingPath.Size = New System.Drawing.Size(414, 22)
        Me.txtWorkingPath.TabIndex = 5
        '
        'txtCommand
        '
        Me.txtCommand.Location = New System.Drawing.Point(124, 21)
        Me.txtCommand.Name = "txtCommand"
        Me.txtCommand.Size = New System.Drawing.Size(414, 22)
        Me.txtCommand.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.upbOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.upbCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(421, 194)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 31)
        Me.TableLayoutPanel1.TabIndex = 2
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
        'upbTest
        '
        Me.upbTest.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbTest.AutoSizeToImage = True
        Me.upbTest.BackColor = System.Drawing.Color.Transparent
        Me.upbTest.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbTest.FlatAppearance.BorderSize = 0
        Me.upbTest.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbTest.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbTest.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbTest.Image = My.Resources.Resources.transfer_btn_test
        Me.upbTest.Location = New System.Drawing.Point(12, 190)
        Me.upbTest.MouseDownImage = My.Resources.Resources.transfer_btn_test_md
        Me.upbTest.MouseHoverImage = My.Resources.Resources.transfer_btn_test_mo
        Me.upbTest.Name = "upbTest"
        Me.upbTest.NormalImage = My.Resources.Resources.transfer_btn_test
        Me.upbTest.Size = New System.Drawing.Size(121, 33)
        Me.upbTest.TabIndex = 12
        Me.upbTest.UseVisualStyleBackColor = False
        '
        'upbBrowse
        '
        Me.upbBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbBrowse.AutoSizeToImage = True
        Me.upbBrowse.BackColor = System.Drawing.Color.Transparent
        Me.upbBrowse.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbBrowse.FlatAppearance.BorderSize = 0
        Me.upbBrowse.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbBrowse.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbBrowse.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbBrowse.Image = My.Resources.Resources.button_dots
        Me.upbBrowse.Location = New System.Drawing.Point(542, 72)
        Me.upbBrowse.MouseDownImage = My.Resources.Resources.button_dots_md
        Me.upbBrowse.MouseHoverImage = My.Resources.Resources.button_dots
        Me.upbBrowse.Name = "upbBrowse"
        Me.upbBrowse.NormalImage = My.Resources.Resources.button_dots
        Me.upbBrowse.Size = New System.Drawing.Size(29, 27)
        Me.upbBrowse.TabIndex = 12
        Me.upbBrowse.UseVisualStyleBackColor = False
        '
        'frmAddCommand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(603, 235)
        Me.Controls.Add(Me.upbTest)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddCommand"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Command"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents nudTimeout As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtArguments As System.Windows.Forms.TextBox
    Friend WithEvents txtWorkingPath As System.Windows.Forms.TextBox
    Friend WithEvents txtCommand As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents upbTest As ION_Backup.UniversePictureButton3
    Friend WithEvents upbBrowse As ION_Backup.UniversePictureButton3
End Class
