<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditFiles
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditFiles))
        Me.UniverseSimpleContainer1 = New ION_Backup.UniverseSimpleContainer
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.upbOK = New ION_Backup.UniversePictureButton3
        Me.upbCancel = New ION_Backup.UniversePictureButton3
        Me.utvFiles = New ION_Backup.UniverseTreeView
        Me.imlState = New System.Windows.Forms.ImageList(Me.components)
        Me.txtWhatFileSize = New System.Windows.Forms.TextBox
        Me.txtWhatFileCount = New System.Windows.Forms.TextBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.Label84 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UniverseSimpleContainer1
        '
        Me.UniverseSimpleContainer1.BackButtonVisible = False
        Me.UniverseSimpleContainer1.BackColor = System.Drawing.Color.White
        Me.UniverseSimpleContainer1.BubbleImage = Nothing
        Me.UniverseSimpleContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UniverseSimpleContainer1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.UniverseSimpleContainer1.HelpLinkText = "Help"
        Me.UniverseSimpleContainer1.HideHelpLink = True
        Me.UniverseSimpleContainer1.HideIONGuy = True
        Me.UniverseSimpleContainer1.HideNavigationButtons = True
        Me.UniverseSimpleContainer1.Location = New System.Drawing.Point(0, 0)
        Me.UniverseSimpleContainer1.Name = "UniverseSimpleContainer1"
        Me.UniverseSimpleContainer1.Size = New System.Drawing.Size(775, 454)
        Me.UniverseSimpleContainer1.TabIndex = 0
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(567, 407)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(189, 33)
        Me.TableLayoutPanel1.TabIndex = 1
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
        Me.upbOK.Location = New System.Drawing.Point(4, 3)
        Me.upbOK.MouseDownImage = My.Resources.Resources.button_ok_md
        Me.upbOK.MouseHoverImage = My.Resources.Resources.button_ok_mo
        Me.upbOK.Name = "upbOK"
        Me.upbOK.NormalImage = My.Resources.Resources.button_ok
        Me.upbOK.Size = New System.Drawing.Size(87, 27)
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
        Me.upbCancel.Location = New System.Drawing.Point(99, 3)
        Me.upbCancel.MouseDownImage = My.Resources.Resources.simple_btn_cancel_md
        Me.upbCancel.MouseHoverImage = My.Resources.Resources.simple_btn_cancel_mo
        Me.upbCancel.Name = "upbCancel"
        Me.upbCancel.NormalImage = My.Resources.Resources.simple_btn_cancel
        Me.upbCancel.Size = New System.Drawing.Size(87, 27)
        Me.upbCancel.TabIndex = 1
        Me.upbCancel.UseVisualStyleBackColor = False
        '
        'utvFiles
        '
        Me.utvFiles.ImageIndex = 0
        Me.utvFiles.Location = New System.Drawing.Point(160, 12)
        Me.utvFiles.Name = "utvFiles"
        Me.utvFiles.SelectedImageIndex = 0
        Me.utvFiles.Size = New System.Drawing.Size(596, 389)
        Me.utvFiles.StateImageList = Me.imlState
        Me.utvFiles.TabIndex = 0
        '
        'imlState
        '
        Me.imlState.Images.AddStrip(CType(resources.GetObject("imlState.ImageStrip"), System.Drawing.Image))
        Me.imlState.TransparentColor = System.Drawing.Color.Transparent
        Me.imlState.Images.SetKeyName(0, "Unchecked")
        Me.imlState.Images.SetKeyName(1, "Checked")
        Me.imlState.Images.SetKeyName(2, "Indeterminate")
        '
        'txtWhatFileSize
        '
        Me.txtWhatFileSize.BackColor = System.Drawing.Color.White
        Me.txtWhatFileSize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWhatFileSize.Location = New System.Drawing.Point(300, 430)
        Me.txtWhatFileSize.Name = "txtWhatFileSize"
        Me.txtWhatFileSize.ReadOnly = True
        Me.txtWhatFileSize.Size = New System.Drawing.Size(100, 15)
        Me.txtWhatFileSize.TabIndex = 7
        '
        'txtWhatFileCount
        '
        Me.txtWhatFileCount.BackColor = System.Drawing.Color.White
        Me.txtWhatFileCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWhatFileCount.Location = New System.Drawing.Point(300, 407)
        Me.txtWhatFileCount.Name = "txtWhatFileCount"
        Me.txtWhatFileCount.ReadOnly = True
        Me.txtWhatFileCount.Size = New System.Drawing.Size(100, 15)
        Me.txtWhatFileCount.TabIndex = 5
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.Color.White
        Me.Label85.Location = New System.Drawing.Point(157, 430)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(90, 14)
        Me.Label85.TabIndex = 6
        Me.Label85.Text = "Estimated Size:"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.BackColor = System.Drawing.Color.White
        Me.Label84.Location = New System.Drawing.Point(157, 407)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(123, 14)
        Me.Label84.TabIndex = 4
        Me.Label84.Text = "Estimated File Count:"
        '
        'frmEditFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(775, 454)
        Me.Controls.Add(Me.txtWhatFileSize)
        Me.Controls.Add(Me.txtWhatFileCount)
        Me.Controls.Add(Me.Label85)
        Me.Controls.Add(Me.Label84)
        Me.Controls.Add(Me.utvFiles)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.UniverseSimpleContainer1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditFiles"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Files"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UniverseSimpleContainer1 As ION_Backup.UniverseSimpleContainer
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents utvFiles As ION_Backup.UniverseTreeView
    Private WithEvents imlState As System.Windows.Forms.ImageList
    Friend WithEvents txtWhatFileSize As System.Windows.Forms.TextBox
    Friend WithEvents txtWhatFileCount As System.Windows.Forms.TextBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
End Class
