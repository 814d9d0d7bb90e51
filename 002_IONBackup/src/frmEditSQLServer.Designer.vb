<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditSQLServer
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
        Me.chkSQLServer = New System.Windows.Forms.CheckBox
        Me.grpSQLServer = New System.Windows.Forms.GroupBox
        Me.lblSQLInstance = New System.Windows.Forms.Label
        Me.cboSQLChooseInstance = New System.Windows.Forms.ComboBox
        Me.optSQLAuthenticationWindows = New System.Windows.Forms.RadioButton
        Me.optSQLAuthenticationSQLServer = New System.Windows.Forms.RadioButton
        Me.lblSQLUsername = New System.Windows.Forms.Label
        Me.txtSQLUsername = New System.Windows.Forms.TextBox
        Me.lblSQLPassword = New System.Windows.Forms.Label
        Me.txtSQLPassword = New System.Windows.Forms.TextBox
        Me.lnkSQLConnect = New System.Windows.Forms.LinkLabel
        Me.lvwSQLDatabases = New System.Windows.Forms.ListView
        Me.colSQLDatabaseName = New System.Windows.Forms.ColumnHeader
        Me.TableLayoutPanel1.SuspendLayout()
        Me.grpSQLServer.SuspendLayout()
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
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(542, 363)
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
        Me.uscEdit.Size = New System.Drawing.Size(725, 410)
        Me.uscEdit.TabIndex = 91
        '
        'chkSQLServer
        '
        Me.chkSQLServer.AutoSize = True
        Me.chkSQLServer.BackColor = System.Drawing.Color.White
        Me.chkSQLServer.Location = New System.Drawing.Point(168, 23)
        Me.chkSQLServer.Name = "chkSQLServer"
        Me.chkSQLServer.Size = New System.Drawing.Size(170, 18)
        Me.chkSQLServer.TabIndex = 18
        Me.chkSQLServer.Text = "Enable SQL Server Backup"
        Me.chkSQLServer.UseVisualStyleBackColor = False
        '
        'grpSQLServer
        '
        Me.grpSQLServer.BackColor = System.Drawing.Color.White
        Me.grpSQLServer.Controls.Add(Me.lblSQLInstance)
        Me.grpSQLServer.Controls.Add(Me.cboSQLChooseInstance)
        Me.grpSQLServer.Controls.Add(Me.optSQLAuthenticationWindows)
        Me.grpSQLServer.Controls.Add(Me.optSQLAuthenticationSQLServer)
        Me.grpSQLServer.Controls.Add(Me.lblSQLUsername)
        Me.grpSQLServer.Controls.Add(Me.txtSQLUsername)
        Me.grpSQLServer.Controls.Add(Me.lblSQLPassword)
        Me.grpSQLServer.Controls.Add(Me.txtSQLPassword)
        Me.grpSQLServer.Controls.Add(Me.lnkSQLConnect)
        Me.grpSQLServer.Controls.Add(Me.lvwSQLDatabases)
        Me.grpSQLServer.Enabled = False
        Me.grpSQLServer.Location = New System.Drawing.Point(165, 50)
        Me.grpSQLServer.Name = "grpSQLServer"
        Me.grpSQLServer.Size = New System.Drawing.Size(534, 300)
        Me.grpSQLServer.TabIndex = 19
        Me.grpSQLServer.TabStop = False
        Me.grpSQLServer.Text = "SQL Server"
        '
        'lblSQLInstance
        '
        Me.lblSQLInstance.AutoSize = True
        Me.lblSQLInstance.BackColor = System.Drawing.Color.White
        Me.lblSQLInstance.Location = New System.Drawing.Point(6, 27)
        Me.lblSQLInstance.Name = "lblSQLInstance"
        Me.lblSQLInstance.Size = New System.Drawing.Size(58, 14)
        Me.lblSQLInstance.TabIndex = 0
        Me.lblSQLInstance.Text = "Instance:"
        '
        'cboSQLChooseInstance
        '
        Me.cboSQLChooseInstance.FormattingEnabled = True
        Me.cboSQLChooseInstance.Location = New System.Drawing.Point(145, 24)
        Me.cboSQLChooseInstance.Name = "cboSQLChooseInstance"
        Me.cboSQLChooseInstance.Size = New System.Drawing.Size(349, 22)
        Me.cboSQLChooseInstance.TabIndex = 1
        '
        'optSQLAuthenticationWindows
        '
        Me.optSQLAuthenticationWindows.AutoSize = True
        Me.optSQLAuthenticationWindows.Checked = True
        Me.optSQLAuthenticationWindows.Location = New System.Drawing.Point(6, 56)
        Me.optSQLAuthenticationWindows.Name = "optSQLAuthenticationWindows"
        Me.optSQLAuthenticationWindows.Size = New System.Drawing.Size(184, 18)
        Me.optSQLAuthenticationWindows.TabIndex = 2
        Me.optSQLAuthenticationWindows.TabStop = True
        Me.optSQLAuthenticationWindows.Text = "Use Windows Authentication"
        Me.optSQLAuthenticationWindows.UseVisualStyleBackColor = True
        '
        'optSQLAuthenticationSQLServer
        '
        Me.optSQLAuthenticationSQLServer.AutoSize = True
        Me.optSQLAuthenticationSQLServer.Location = New System.Drawing.Point(224, 56)
        Me.optSQLAuthenticationSQLServer.Name = "optSQLAuthenticationSQLServer"
        Me.optSQLAuthenticationSQLServer.Size = New System.Drawing.Size(195, 18)
        Me.optSQLAuthenticationSQLServer.TabIndex = 3
        Me.optSQLAuthenticationSQLServer.Text = "Use SQL Server Authentication"
        Me.optSQLAuthenticationSQLServer.UseVisualStyleBackColor = True
        '
        'lblSQLUsername
        '
        Me.lblSQLUsername.AutoSize = True
        Me.lblSQLUsername.BackColor = System.Drawing.Color.White
        Me.lblSQLUsername.Enabled = False
        Me.lblSQLUsername.Location = New System.Drawing.Point(6, 92)
        Me.lblSQLUsername.Name = "lblSQLUsername"
        Me.lblSQLUsername.Size = New System.Drawing.Size(70, 14)
        Me.lblSQLUsername.TabIndex = 4
        Me.lblSQLUsername.Text = "User Name:"
        '
        'txtSQLUsername
        '
        Me.txtSQLUsername.Enabled = False
        Me.txtSQLUsername.Location = New System.Drawing.Point(145, 89)
        Me.txtSQLUsername.Name = "txtSQLUsername"
        Me.txtSQLUsername.Size = New System.Drawing.Size(349, 22)
        Me.txtSQLUsername.TabIndex = 5
        '
        'lblSQLPassword
        '
        Me.lblSQLPassword.AutoSize = True
        Me.lblSQLPassword.BackColor = System.Drawing.Color.White
        Me.lblSQLPassword.Enabled = False
        Me.lblSQLPassword.Location = New System.Drawing.Point(6, 120)
        Me.lblSQLPassword.Name = "lblSQLPassword"
        Me.lblSQLPassword.Size = New System.Drawing.Size(62, 14)
        Me.lblSQLPassword.TabIndex = 6
        Me.lblSQLPassword.Text = "Password:"
        '
        'txtSQLPassword
        '
        Me.txtSQLPassword.Enabled = False
        Me.txtSQLPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLPassword.Location = New System.Drawing.Point(145, 116)
        Me.txtSQLPassword.Name = "txtSQLPassword"
        Me.txtSQLPassword.Size = New System.Drawing.Size(349, 22)
        Me.txtSQLPassword.TabIndex = 7
        '
        'lnkSQLConnect
        '
        Me.lnkSQLConnect.AutoSize = True
        Me.lnkSQLConnect.LinkColor = System.Drawing.Color.Blue
        Me.lnkSQLConnect.Location = New System.Drawing.Point(6, 150)
        Me.lnkSQLConnect.Name = "lnkSQLConnect"
        Me.lnkSQLConnect.Size = New System.Drawing.Size(130, 14)
        Me.lnkSQLConnect.TabIndex = 8
        Me.lnkSQLConnect.TabStop = True
        Me.lnkSQLConnect.Text = "List databases"
        '
        'lvwSQLDatabases
        '
        Me.lvwSQLDatabases.CheckBoxes = True
        Me.lvwSQLDatabases.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSQLDatabaseName})
        Me.lvwSQLDatabases.Location = New System.Drawing.Point(145, 150)
        Me.lvwSQLDatabases.Name = "lvwSQLDatabases"
        Me.lvwSQLDatabases.Size = New System.Drawing.Size(349, 136)
        Me.lvwSQLDatabases.TabIndex = 9
        Me.lvwSQLDatabases.UseCompatibleStateImageBehavior = False
        Me.lvwSQLDatabases.View = System.Windows.Forms.View.List
        '
        'colSQLDatabaseName
        '
        Me.colSQLDatabaseName.Text = "Database Name"
        Me.colSQLDatabaseName.Width = 456
        '
        'frmEditSQLServer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(725, 410)
        Me.Controls.Add(Me.grpSQLServer)
        Me.Controls.Add(Me.chkSQLServer)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.uscEdit)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditSQLServer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit SQL Server"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.grpSQLServer.ResumeLayout(False)
        Me.grpSQLServer.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents upbOK As ION_Backup.UniversePictureButton3
    Friend WithEvents upbCancel As ION_Backup.UniversePictureButton3
    Friend WithEvents uscEdit As ION_Backup.UniverseSimpleContainer
    Friend WithEvents chkSQLServer As System.Windows.Forms.CheckBox
    Friend WithEvents grpSQLServer As System.Windows.Forms.GroupBox
    Friend WithEvents lblSQLInstance As System.Windows.Forms.Label
    Friend WithEvents cboSQLChooseInstance As System.Windows.Forms.ComboBox
    Friend WithEvents optSQLAuthenticationWindows As System.Windows.Forms.RadioButton
    Friend WithEvents optSQLAuthenticationSQLServer As System.Windows.Forms.RadioButton
    Friend WithEvents lblSQLUsername As System.Windows.Forms.Label
    Friend WithEvents txtSQLUsername As System.Windows.Forms.TextBox
    Friend WithEvents lblSQLPassword As System.Windows.Forms.Label
    Friend WithEvents txtSQLPassword As System.Windows.Forms.TextBox
    Friend WithEvents lnkSQLConnect As System.Windows.Forms.LinkLabel
    Friend WithEvents lvwSQLDatabases As System.Windows.Forms.ListView
    Friend WithEvents colSQLDatabaseName As System.Windows.Forms.ColumnHeader
End Class
