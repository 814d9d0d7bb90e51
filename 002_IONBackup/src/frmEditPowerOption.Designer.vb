<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditPowerOption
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.upbOK = New ION_Backup.UniversePictureButton3()
        Me.upbCancel = New ION_Backup.UniversePictureButton3()
        Me.uscEdit = New ION_Backup.UniverseSimpleContainer()
        Me.optShutdown = New System.Windows.Forms.RadioButton()
        Me.optHibernate = New System.Windows.Forms.RadioButton()
        Me.optLock = New System.Windows.Forms.RadioButton()
        Me.optLogoff = New System.Windows.Forms.RadioButton()
        Me.optSleep = New System.Windows.Forms.RadioButton()
        Me.optNothing = New System.Windows.Forms.RadioButton()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(255, 239)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(163, 33)
        Me.TableLayoutPanel1.TabIndex = 5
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
        Me.upbCancel.Image = My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Location = New System.Drawing.Point(84, 3)
        Me.upbCancel.MouseDownImage = My.Resources.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = My.Resources.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = My.Resources.Resources.simple_btn_cancel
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
        Me.uscEdit.Size = New System.Drawing.Size(430, 284)
        Me.uscEdit.TabIndex = 4
        '
        'optShutdown
        '
        Me.optShutdown.AutoSize = True
        Me.optShutdown.BackColor = System.Drawing.Color.White
        Me.optShutdown.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optShutdown.Location = New System.Drawing.Point(232, 151)
        Me.optShutdown.Name = "optShutdown"
        Me.optShutdown.Size = New System.Drawing.Size(82, 18)
        Me.optShutdown.TabIndex = 12
        Me.optShutdown.Text = "Shutdown"
        Me.optShutdown.UseVisualStyleBackColor = False
        '
        'optHibernate
        '
        Me.optHibernate.AutoSize = True
        Me.optHibernate.BackColor = System.Drawing.Color.White
        Me.optHibernate.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optHibernate.Location = New System.Drawing.Point(232, 127)
        Me.optHibernate.Name = "optHibernate"
        Me.optHibernate.Size = New System.Drawing.Size(78, 18)
        Me.optHibernate.TabIndex = 11
        Me.optHibernate.Text = "Hibernate"
        Me.optHibernate.UseVisualStyleBackColor = False
        '
        'optLock
        '
        Me.optLock.AutoSize = True
        Me.optLock.BackColor = System.Drawing.Color.White
        Me.optLock.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optLock.Location = New System.Drawing.Point(232, 55)
        Me.optLock.Name = "optLock"
        Me.optLock.Size = New System.Drawing.Size(108, 18)
        Me.optLock.TabIndex = 8
        Me.optLock.Text = "Lock Computer"
        Me.optLock.UseVisualStyleBackColor = False
        '
        'optLogoff
        '
        Me.optLogoff.AutoSize = True
        Me.optLogoff.BackColor = System.Drawing.Color.White
        Me.optLogoff.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optLogoff.Location = New System.Drawing.Point(232, 79)
        Me.optLogoff.Name = "optLogoff"
        Me.optLogoff.Size = New System.Drawing.Size(64, 18)
        Me.optLogoff.TabIndex = 9
        Me.optLogoff.Text = "Log off"
        Me.optLogoff.UseVisualStyleBackColor = False
        '
        'optSleep
        '
        Me.optSleep.AutoSize = True
        Me.optSleep.BackColor = System.Drawing.Color.White
        Me.optSleep.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optSleep.Location = New System.Drawing.Point(232, 103)
        Me.optSleep.Name = "optSleep"
        Me.optSleep.Size = New System.Drawing.Size(55, 18)
        Me.optSleep.TabIndex = 10
        Me.optSleep.Text = "Sleep"
        Me.optSleep.UseVisualStyleBackColor = False
        '
        'optNothing
        '
        Me.optNothing.AutoSize = True
        Me.optNothing.BackColor = System.Drawing.Color.White
        Me.optNothing.Checked = True
        Me.optNothing.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.optNothing.Location = New System.Drawing.Point(232, 31)
        Me.optNothing.Name = "optNothing"
        Me.optNothing.Size = New System.Drawing.Size(124, 18)
        Me.optNothing.TabIndex = 7
        Me.optNothing.TabStop = True
        Me.optNothing.Text = "Don't do anything"
        Me.optNothing.UseVisualStyleBackColor = False
        '
        'frmEditPowerOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(430, 284)
        Me.Controls.Add(Me.optShutdown)
        Me.Controls.Add(Me.optHibernate)
        Me.Controls.Add(Me.optLock)
        Me.Controls.Add(Me.optLogoff)
        Me.Controls.Add(Me.optSleep)
        Me.Controls.Add(Me.optNothing)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditPowerOption"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Power Option"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents uscEdit As ION_Backup.UniverseSimpleContainer
    Friend WithEvents optShutdown As System.Windows.Forms.RadioButton
    Friend WithEvents optHibernate As System.Windows.Forms.RadioButton
    Friend WithEvents optLock As System.Windows.Forms.RadioButton
    Friend WithEvents optLogoff As System.Windows.Forms.RadioButton
    Friend WithEvents optSleep As System.Windows.Forms.RadioButton
    Friend WithEvents optNothing As System.Windows.Forms.RadioButton

End Class
