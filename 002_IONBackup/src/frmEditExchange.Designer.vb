<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditExchange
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
        Me.chkExchange = New System.Windows.Forms.CheckBox
        Me.grpExchange = New System.Windows.Forms.GroupBox
        Me.lblExchangeServerName = New System.Windows.Forms.Label
        Me.txtExchangeServerName = New System.Windows.Forms.TextBox
        Me.lvwExchangeStorageGroups = New System.Windows.Forms.ListView
        Me.colStorageGroup = New System.Windows.Forms.ColumnHeader
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpExchange.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(542, 313)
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
        Me.uscEdit.Size = New System.Drawing.Size(725, 360)
        Me.uscEdit.TabIndex = 91
        '
        'chkExchange
        '
        Me.chkExchange.AutoSize = True
        Me.chkExchange.BackColor = System.Drawing.Color.White
        Me.chkExchange.Location = New System.Drawing.Point(168, 23)
        Me.chkExchange.Name = "chkExchange"
        Me.chkExchange.Size = New System.Drawing.Size(200, 18)
        Me.chkExchange.TabIndex = 18
        Me.chkExchange.Text = "Enable Exchange Server Backup"
        Me.chkExchange.UseVisualStyleBackColor = False
        '
        'grpExchange
        '
        Me.grpExchange.BackColor = System.Drawing.Color.White
        Me.grpExchange.Controls.Add(Me.lblExchangeServerName)
        Me.grpExchange.Controls.Add(Me.txtExchangeServerName)
        Me.grpExchange.Controls.Add(Me.lvwExchangeStorageGroups)
        Me.grpExchange.Enabled = False
        Me.grpExchange.Location = New System.Drawing.Point(165, 50)
        Me.grpExchange.Name = "grpExchange"
        Me.grpExchange.Size = New System.Drawing.Size(534, 250)
        Me.grpExchange.TabIndex = 19
        Me.grpExchange.TabStop = False
        Me.grpExchange.Text = "Exchange Server"
        '
        'lblExchangeServerName
        '
        Me.lblExchangeServerName.AutoSize = True
        Me.lblExchangeServerName.BackColor = System.Drawing.Color.White
        Me.lblExchangeServerName.Location = New System.Drawing.Point(6, 27)
        Me.lblExchangeServerName.Name = "lblExchangeServerName"
        Me.lblExchangeServerName.Size = New System.Drawing.Size(83, 14)
        Me.lblExchangeServerName.TabIndex = 0
        Me.lblExchangeServerName.Text = "Server Name:"
        '
        'txtExchangeServerName
        '
        Me.txtExchangeServerName.ReadOnly = True
        Me.txtExchangeServerName.Location = New System.Drawing.Point(145, 24)
        Me.txtExchangeServerName.Name = "txtExchangeServerName"
        Me.txtExchangeServerName.Size = New System.Drawing.Size(349, 22)
        Me.txtExchangeServerName.TabIndex = 1
        '
        'lvwExchangeStorageGroups
        '
        Me.lvwExchangeStorageGroups.CheckBoxes = True
        Me.lvwExchangeStorageGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colStorageGroup})
        Me.lvwExchangeStorageGroups.Location = New System.Drawing.Point(145, 56)
        Me.lvwExchangeStorageGroups.Name = "lvwExchangeStorageGroups"
        Me.lvwExchangeStorageGroups.Size = New System.Drawing.Size(349, 180)
        Me.lvwExchangeStorageGroups.TabIndex = 2
        Me.lvwExchangeStorageGroups.UseCompatibleStateImageBehavior = False
        Me.lvwExchangeStorageGroups.View = System.Windows.Forms.View.List
        '
        'colStorageGroup
        '
        Me.colStorageGroup.Text = "Storage Group"
        Me.colStorageGroup.Width = 456
        '
        'frmEditExchange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 360)
        Me.Controls.Add(Me.grpExchange)
        Me.Controls.Add(Me.chkExchange)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditExchange"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Exchange"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpExchange.ResumeLayout(False)
        Me.grpExchange.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents uscEdit As ION_Backup.UniverseSimpleContainer
    Friend WithEvents chkExchange As System.Windows.Forms.CheckBox
    Friend WithEvents grpExchange As System.Windows.Forms.GroupBox
    Friend WithEvents lblExchangeServerName As System.Windows.Forms.Label
    Friend WithEvents txtExchangeServerName As System.Windows.Forms.TextBox
    Friend WithEvents lvwExchangeStorageGroups As System.Windows.Forms.ListView
    Friend WithEvents colStorageGroup As System.Windows.Forms.ColumnHeader
End Class
