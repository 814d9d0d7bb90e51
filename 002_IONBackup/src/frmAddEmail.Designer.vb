<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddEmail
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.upbOK = New ION_Backup.UniversePictureButton3()
        Me.upbCancel = New ION_Backup.UniversePictureButton3()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtEmail)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(577, 85)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(38, 14)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Email:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(101, 49)
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(470, 22)
        Me.txtEmail.TabIndex = 3
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(101, 21)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(470, 22)
        Me.txtName.TabIndex = 1
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.upbOK, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.upbCancel, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(419, 114)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(170, 31)
        Me.TableLayoutPanel1.TabIndex = 3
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
        'frmAddEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(603, 157)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddEmail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Email"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
End Class
