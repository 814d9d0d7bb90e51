<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditProcessor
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
        Me.optLow = New System.Windows.Forms.RadioButton
        Me.optAboveNormal = New System.Windows.Forms.RadioButton
        Me.optNormal = New System.Windows.Forms.RadioButton
        Me.optBelowNormal = New System.Windows.Forms.RadioButton
        Me.optHigh = New System.Windows.Forms.RadioButton
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.upbOK = New ION_Backup.UniversePictureButton3
        Me.upbCancel = New ION_Backup.UniversePictureButton3
        Me.uscEdit = New ION_Backup.UniverseSimpleContainer
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'optLow
        '
        Me.optLow.AutoSize = True
        Me.optLow.BackColor = System.Drawing.Color.White
        Me.optLow.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optLow.Location = New System.Drawing.Point(251, 156)
        Me.optLow.Name = "optLow"
        Me.optLow.Size = New System.Drawing.Size(48, 18)
        Me.optLow.TabIndex = 19
        Me.optLow.Text = "Low"
        Me.optLow.UseVisualStyleBackColor = False
        '
        'optAboveNormal
        '
        Me.optAboveNormal.AutoSize = True
        Me.optAboveNormal.BackColor = System.Drawing.Color.White
        Me.optAboveNormal.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optAboveNormal.Location = New System.Drawing.Point(251, 84)
        Me.optAboveNormal.Name = "optAboveNormal"
        Me.optAboveNormal.Size = New System.Drawing.Size(101, 18)
        Me.optAboveNormal.TabIndex = 16
        Me.optAboveNormal.Text = "Above Normal"
        Me.optAboveNormal.UseVisualStyleBackColor = False
        '
        'optNormal
        '
        Me.optNormal.AutoSize = True
        Me.optNormal.BackColor = System.Drawing.Color.White
        Me.optNormal.Checked = True
        Me.optNormal.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optNormal.Location = New System.Drawing.Point(251, 108)
        Me.optNormal.Name = "optNormal"
        Me.optNormal.Size = New System.Drawing.Size(62, 18)
        Me.optNormal.TabIndex = 17
        Me.optNormal.TabStop = True
        Me.optNormal.Text = "Normal"
        Me.optNormal.UseVisualStyleBackColor = False
        '
        'optBelowNormal
        '
        Me.optBelowNormal.AutoSize = True
        Me.optBelowNormal.BackColor = System.Drawing.Color.White
        Me.optBelowNormal.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optBelowNormal.Location = New System.Drawing.Point(251, 132)
        Me.optBelowNormal.Name = "optBelowNormal"
        Me.optBelowNormal.Size = New System.Drawing.Size(99, 18)
        Me.optBelowNormal.TabIndex = 18
        Me.optBelowNormal.Text = "Below Normal"
        Me.optBelowNormal.UseVisualStyleBackColor = False
        '
        'optHigh
        '
        Me.optHigh.AutoSize = True
        Me.optHigh.BackColor = System.Drawing.Color.White
        Me.optHigh.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optHigh.Location = New System.Drawing.Point(251, 60)
        Me.optHigh.Name = "optHigh"
        Me.optHigh.Size = New System.Drawing.Size(49, 18)
        Me.optHigh.TabIndex = 15
        Me.optHigh.Text = "High"
        Me.optHigh.UseVisualStyleBackColor = False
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(260, 237)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(163, 33)
        Me.TableLayoutPanel1.TabIndex = 14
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
        Me.upbOK.Size = New System.Drawing.Size(75, 27)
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
        Me.upbCancel.Location = New System.Drawing.Point(84, 3)
        Me.upbCancel.MouseDownImage = Global.ION_Backup.My.Resources.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = Global.ION_Backup.My.Resources.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = Global.ION_Backup.My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Size = New System.Drawing.Size(76, 27)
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
        Me.uscEdit.Size = New System.Drawing.Size(435, 282)
        Me.uscEdit.TabIndex = 13
        '
        'frmEditProcessor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(435, 282)
        Me.Controls.Add(Me.optLow)
        Me.Controls.Add(Me.optAboveNormal)
        Me.Controls.Add(Me.optNormal)
        Me.Controls.Add(Me.optBelowNormal)
        Me.Controls.Add(Me.optHigh)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditProcessor"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Processor Priority"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optLow As System.Windows.Forms.RadioButton
    Friend WithEvents optAboveNormal As System.Windows.Forms.RadioButton
    Friend WithEvents optNormal As System.Windows.Forms.RadioButton
    Friend WithEvents optBelowNormal As System.Windows.Forms.RadioButton
    Friend WithEvents optHigh As System.Windows.Forms.RadioButton
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents uscEdit As ION_Backup.UniverseSimpleContainer
End Class
