<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UniverseSimpleContainer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.picIONGuy = New System.Windows.Forms.PictureBox
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
        Me.lnkCancel = New System.Windows.Forms.LinkLabel
        Me.upbBack = New ION_Backup.UniversePictureButton3
        Me.upbNext = New ION_Backup.UniversePictureButton3
        CType(Me.picIONGuy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picIONGuy
        '
        Me.picIONGuy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picIONGuy.BackColor = System.Drawing.Color.Transparent
        Me.picIONGuy.Image = My.Resources.Resources.ionicon
        Me.picIONGuy.Location = New System.Drawing.Point(12, 204)
        Me.picIONGuy.Name = "picIONGuy"
        Me.picIONGuy.Size = New System.Drawing.Size(149, 190)
        Me.picIONGuy.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picIONGuy.TabIndex = 0
        Me.picIONGuy.TabStop = False
        '
        'lnkHelp
        '
        Me.lnkHelp.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkHelp.AutoSize = True
        Me.lnkHelp.BackColor = System.Drawing.Color.Transparent
        Me.lnkHelp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkHelp.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkHelp.LinkColor = System.Drawing.Color.Black
        Me.lnkHelp.Location = New System.Drawing.Point(12, 410)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(33, 14)
        Me.lnkHelp.TabIndex = 3
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "Help"
        Me.lnkHelp.VisitedLinkColor = System.Drawing.Color.Black
        '
        'lnkCancel
        '
        Me.lnkCancel.ActiveLinkColor = System.Drawing.Color.MediumTurquoise
        Me.lnkCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkCancel.AutoSize = True
        Me.lnkCancel.BackColor = System.Drawing.Color.Transparent
        Me.lnkCancel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCancel.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkCancel.LinkColor = System.Drawing.Color.Red
        Me.lnkCancel.Location = New System.Drawing.Point(838, 9)
        Me.lnkCancel.Name = "lnkCancel"
        Me.lnkCancel.Size = New System.Drawing.Size(43, 14)
        Me.lnkCancel.TabIndex = 4
        Me.lnkCancel.TabStop = True
        Me.lnkCancel.Text = "Cancel"
        Me.lnkCancel.VisitedLinkColor = System.Drawing.Color.Red
        '
        'upbBack
        '
        Me.upbBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbBack.AutoSizeToImage = True
        Me.upbBack.BackColor = System.Drawing.Color.Transparent
        Me.upbBack.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbBack.FlatAppearance.BorderSize = 0
        Me.upbBack.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbBack.Image = My.Resources.Resources.simple_btn_back
        Me.upbBack.Location = New System.Drawing.Point(706, 405)
        Me.upbBack.MouseDownImage = My.Resources.Resources.simple_btn_back_md
        Me.upbBack.MouseHoverImage = My.Resources.Resources.simple_btn_back_mo
        Me.upbBack.Name = "upbBack"
        Me.upbBack.NormalImage = My.Resources.Resources.simple_btn_back
        Me.upbBack.Size = New System.Drawing.Size(79, 26)
        Me.upbBack.TabIndex = 1
        Me.upbBack.UseVisualStyleBackColor = False
        '
        'upbNext
        '
        Me.upbNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbNext.AutoSizeToImage = True
        Me.upbNext.BackColor = System.Drawing.Color.Transparent
        Me.upbNext.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbNext.FlatAppearance.BorderSize = 0
        Me.upbNext.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbNext.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbNext.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbNext.Image = My.Resources.Resources.simple_btn_next
        Me.upbNext.Location = New System.Drawing.Point(797, 405)
        Me.upbNext.MouseDownImage = My.Resources.Resources.simple_btn_next_md
        Me.upbNext.MouseHoverImage = My.Resources.Resources.simple_btn_next_mo
        Me.upbNext.Name = "upbNext"
        Me.upbNext.NormalImage = My.Resources.Resources.simple_btn_next
        Me.upbNext.Size = New System.Drawing.Size(82, 26)
        Me.upbNext.TabIndex = 2
        Me.upbNext.UseVisualStyleBackColor = False
        '
        'UniverseSimpleContainer
        '
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.upbNext)
        Me.Controls.Add(Me.upbBack)
        Me.Controls.Add(Me.lnkCancel)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.picIONGuy)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Name = "UniverseSimpleContainer"
        Me.Size = New System.Drawing.Size(891, 444)
        CType(Me.picIONGuy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picIONGuy As System.Windows.Forms.PictureBox
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCancel As System.Windows.Forms.LinkLabel
    Friend WithEvents upbBack As ION_Backup.UniversePictureButton3
    Friend WithEvents upbNext As ION_Backup.UniversePictureButton3

End Class
