<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddExcludeRule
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboRule = New System.Windows.Forms.ComboBox
        Me.txtValue = New System.Windows.Forms.TextBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.upbOK = New UniversePictureButton3
        Me.upbCancel = New UniversePictureButton3
        Me.upbTest = New UniversePictureButton3
        Me.GroupBox2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cboRule)
        Me.GroupBox2.Controls.Add(Me.txtValue)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(14, 14)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(660, 80)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Exclude Rule"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(325, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Value:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Rule:"
        '
        'cboRule
        '
        Me.cboRule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRule.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboRule.FormattingEnabled = True
        Me.cboRule.Items.AddRange(New Object() {"File Path Starts With", "File Path Contains", "File Path Doesn't Contain", "File Path Ends With", "File Path Is"})
        Me.cboRule.Location = New System.Drawing.Point(59, 35)
        Me.cboRule.Name = "cboRule"
        Me.cboRule.Size = New System.Drawing.Size(223, 22)
        Me.cboRule.TabIndex = 1
        '
        'txtValue
        '
        Me.txtValue.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtValue.Location = New System.Drawing.Point(391, 35)
        Me.txtValue.Name = "txtValue"
        Me.txtValue.Size = New System.Drawing.Size(263, 22)
        Me.txtValue.TabIndex = 3
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.upbOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.upbCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(506, 106)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 31)
        Me.TableLayoutPanel1.TabIndex = 4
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
        Me.upbTest.Location = New System.Drawing.Point(12, 105)
        Me.upbTest.MouseDownImage = My.Resources.Resources.transfer_btn_test_md
        Me.upbTest.MouseHoverImage = My.Resources.Resources.transfer_btn_test_mo
        Me.upbTest.Name = "upbTest"
        Me.upbTest.NormalImage = My.Resources.Resources.transfer_btn_test
        Me.upbTest.Size = New System.Drawing.Size(121, 33)
        Me.upbTest.TabIndex = 13
        Me.upbTest.UseVisualStyleBackColor = False
        '
        'frmAddExcludeRule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(688, 149)
        Me.Controls.Add(Me.upbTest)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddExcludeRule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Exclude Rule"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboRule As System.Windows.Forms.ComboBox
    Friend WithEvents txtValue As System.Windows.Forms.TextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As UniversePictureButton3
    Friend WithEvents upbCancel As UniversePictureButton3
    Friend WithEvents upbTest As UniversePictureButton3
End Class
