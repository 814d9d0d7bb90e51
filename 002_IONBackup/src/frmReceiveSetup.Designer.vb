<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReceiveSetup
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
        Me.tbcSetup = New System.Windows.Forms.TabControl
        Me.tabStart = New System.Windows.Forms.TabPage
        Me.upbStartDisable = New UniversePictureButton3
        Me.upbStartQuit = New UniversePictureButton3
        Me.upbStartEnableOrConfigure = New UniversePictureButton3
        Me.uscIncomingTransferStart = New UniverseSimpleContainer
        Me.tabFirewall = New System.Windows.Forms.TabPage
        Me.upbFirewallCancel = New UniversePictureButton
        Me.upbFirewallBack = New UniversePictureButton
        Me.rtbFirewall = New System.Windows.Forms.RichTextBox
        Me.upbFirewallYes = New UniversePictureButton3
        Me.upbFirewallDontKnow = New UniversePictureButton3
        Me.upbFirewallNo = New UniversePictureButton3
        Me.uscFirewall = New UniverseSimpleContainer
        Me.tabTest = New System.Windows.Forms.TabPage
        Me.lnkFireWallHelp = New System.Windows.Forms.LinkLabel
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.Label108 = New System.Windows.Forms.Label
        Me.upbTestCancel = New UniversePictureButton
        Me.upbTestBack = New UniversePictureButton
        Me.upbPortTest = New UniversePictureButton3
        Me.uscTest = New UniverseSimpleContainer
        Me.tabSettings = New System.Windows.Forms.TabPage
        Me.lnkWhereHelpWithNamingConventions = New System.Windows.Forms.LinkLabel
        Me.picBubble = New System.Windows.Forms.PictureBox
        Me.picION = New System.Windows.Forms.PictureBox
        Me.btnSettingsPathBrowse = New System.Windows.Forms.Button
        Me.grpSettingsTransferNaming = New System.Windows.Forms.GroupBox
        Me.cboSettingsFourthFolder = New System.Windows.Forms.ComboBox
        Me.lblSettingsFourthFolder = New System.Windows.Forms.Label
        Me.Label100 = New System.Windows.Forms.Label
        Me.tvwSettingsExample = New System.Windows.Forms.TreeView
        Me.cboSettingsDateFormat = New System.Windows.Forms.ComboBox
        Me.Label99 = New System.Windows.Forms.Label
        Me.cboSettingsThirdFolder = New System.Windows.Forms.ComboBox
        Me.Label98 = New System.Windows.Forms.Label
        Me.cboSettingsSecondFolder = New System.Windows.Forms.ComboBox
        Me.Label96 = New System.Windows.Forms.Label
        Me.cboSettingsFirstFolder = New System.Windows.Forms.ComboBox
        Me.Label95 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.lblIncomingTransfersSizeFormat = New System.Windows.Forms.Label
        Me.lnkSettingsSizeFormat = New System.Windows.Forms.LinkLabel
        Me.txtSettingsTotalFreeDiskSpace = New System.Windows.Forms.TextBox
        Me.txtSettingsUseAllocatedSpace = New System.Windows.Forms.TextBox
        Me.nudSettingsAllocatedSpace = New System.Windows.Forms.NumericUpDown
        Me.txtSettingsPath = New System.Windows.Forms.TextBox
        Me.upbSettingsCancel = New UniversePictureButton
        Me.upbSettingsBack = New UniversePictureButton
        Me.upbSave = New UniversePictureButton3
        Me.uscSettings = New UniverseSimpleContainer
        Me.tabDone = New System.Windows.Forms.TabPage
        Me.upbDone = New UniversePictureButton3
        Me.uscDone = New UniverseSimpleContainer
        Me.tbcSetup.SuspendLayout()
        Me.tabStart.SuspendLayout()
        Me.tabFirewall.SuspendLayout()
        Me.tabTest.SuspendLayout()
        Me.tabSettings.SuspendLayout()
        CType(Me.picBubble, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picION, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSettingsTransferNaming.SuspendLayout()
        CType(Me.nudSettingsAllocatedSpace, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDone.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcSetup
        '
        Me.tbcSetup.Controls.Add(Me.tabStart)
        Me.tbcSetup.Controls.Add(Me.tabFirewall)
        Me.tbcSetup.Controls.Add(Me.tabTest)
        Me.tbcSetup.Controls.Add(Me.tabSettings)
        Me.tbcSetup.Controls.Add(Me.tabDone)
        Me.tbcSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbcSetup.Location = New System.Drawing.Point(0, 0)
        Me.tbcSetup.Name = "tbcSetup"
        Me.tbcSetup.SelectedIndex = 0
        Me.tbcSetup.Size = New System.Drawing.Size(863, 529)
        Me.tbcSetup.TabIndex = 0
        '
        'tabStart
        '
        Me.tabStart.Controls.Add(Me.upbStartDisable)
        Me.tabStart.Controls.Add(Me.upbStartQuit)
        Me.tabStart.Controls.Add(Me.upbStartEnableOrConfigure)
        Me.tabStart.Controls.Add(Me.uscIncomingTransferStart)
        Me.tabStart.Location = New System.Drawing.Point(4, 27)
        Me.tabStart.Name = "tabStart"
        Me.tabStart.Padding = New System.Windows.Forms.Padding(3)
        Me.tabStart.Size = New System.Drawing.Size(855, 498)
        Me.tabStart.TabIndex = 0
        Me.tabStart.Text = "Start"
        Me.tabStart.UseVisualStyleBackColor = True
        '
        'upbStartDisable
        '
        Me.upbStartDisable.AutoSizeToImage = False
        Me.upbStartDisable.BackColor = System.Drawing.Color.White
        Me.upbStartDisable.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbStartDisable.FlatAppearance.BorderSize = 0
        Me.upbStartDisable.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbStartDisable.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbStartDisable.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbStartDisable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbStartDisable.Image = My.Resources.Resources.transfer_btn_disable
        Me.upbStartDisable.Location = New System.Drawing.Point(540, 196)
        Me.upbStartDisable.MouseDownImage = My.Resources.Resources.transfer_btn_disable_md
        Me.upbStartDisable.MouseHoverImage = My.Resources.Resources.transfer_btn_disable_mo
        Me.upbStartDisable.Name = "upbStartDisable"
        Me.upbStartDisable.NormalImage = My.Resources.Resources.transfer_btn_disable
        Me.upbStartDisable.Size = New System.Drawing.Size(141, 36)
        Me.upbStartDisable.TabIndex = 0
        Me.upbStartDisable.UseVisualStyleBackColor = False
        Me.upbStartDisable.Visible = False
        '
        'upbStartQuit
        '
        Me.upbStartQuit.AutoSizeToImage = False
        Me.upbStartQuit.BackColor = System.Drawing.Color.White
        Me.upbStartQuit.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbStartQuit.FlatAppearance.BorderSize = 0
        Me.upbStartQuit.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbStartQuit.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbStartQuit.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbStartQuit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbStartQuit.Image = My.Resources.Resources.transfer_btn_quit
        Me.upbStartQuit.Location = New System.Drawing.Point(540, 266)
        Me.upbStartQuit.MouseDownImage = My.Resources.Resources.transfer_btn_quit_md
        Me.upbStartQuit.MouseHoverImage = My.Resources.Resources.transfer_btn_quit_mo
        Me.upbStartQuit.Name = "upbStartQuit"
        Me.upbStartQuit.NormalImage = My.Resources.Resources.transfer_btn_quit
        Me.upbStartQuit.Size = New System.Drawing.Size(141, 36)
        Me.upbStartQuit.TabIndex = 2
        Me.upbStartQuit.UseVisualStyleBackColor = False
        '
        'upbStartEnableOrConfigure
        '
        Me.upbStartEnableOrConfigure.AutoSizeToImage = False
        Me.upbStartEnableOrConfigure.BackColor = System.Drawing.Color.White
        Me.upbStartEnableOrConfigure.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbStartEnableOrConfigure.FlatAppearance.BorderSize = 0
        Me.upbStartEnableOrConfigure.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbStartEnableOrConfigure.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbStartEnableOrConfigure.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbStartEnableOrConfigure.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbStartEnableOrConfigure.Image = My.Resources.Resources.transfer_btn_setup
        Me.upbStartEnableOrConfigure.Location = New System.Drawing.Point(540, 231)
        Me.upbStartEnableOrConfigure.MouseDownImage = My.Resources.Resources.transfer_btn_setup_md
        Me.upbStartEnableOrConfigure.MouseHoverImage = My.Resources.Resources.transfer_btn_setup_mo
        Me.upbStartEnableOrConfigure.Name = "upbStartEnableOrConfigure"
        Me.upbStartEnableOrConfigure.NormalImage = My.Resources.Resources.transfer_btn_setup
        Me.upbStartEnableOrConfigure.Size = New System.Drawing.Size(141, 36)
        Me.upbStartEnableOrConfigure.TabIndex = 1
        Me.upbStartEnableOrConfigure.UseVisualStyleBackColor = False
        '
        'uscIncomingTransferStart
        '
        Me.uscIncomingTransferStart.BackButtonVisible = False
        Me.uscIncomingTransferStart.BackColor = System.Drawing.Color.White
        Me.uscIncomingTransferStart.BubbleImage = My.Resources.Resources.transfer_bub_intro
        Me.uscIncomingTransferStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscIncomingTransferStart.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscIncomingTransferStart.HelpLinkText = "Help"
        Me.uscIncomingTransferStart.HideHelpLink = True
        Me.uscIncomingTransferStart.HideIONGuy = False
        Me.uscIncomingTransferStart.HideNavigationButtons = True
        Me.uscIncomingTransferStart.Location = New System.Drawing.Point(3, 3)
        Me.uscIncomingTransferStart.Name = "uscIncomingTransferStart"
        Me.uscIncomingTransferStart.Size = New System.Drawing.Size(849, 492)
        Me.uscIncomingTransferStart.TabIndex = 3
        '
        'tabFirewall
        '
        Me.tabFirewall.Controls.Add(Me.upbFirewallCancel)
        Me.tabFirewall.Controls.Add(Me.upbFirewallBack)
        Me.tabFirewall.Controls.Add(Me.rtbFirewall)
        Me.tabFirewall.Controls.Add(Me.upbFirewallYes)
        Me.tabFirewall.Controls.Add(Me.upbFirewallDontKnow)
        Me.tabFirewall.Controls.Add(Me.upbFirewallNo)
        Me.tabFirewall.Controls.Add(Me.uscFirewall)
        Me.tabFirewall.Location = New System.Drawing.Point(4, 27)
        Me.tabFirewall.Name = "tabFirewall"
        Me.tabFirewall.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFirewall.Size = New System.Drawing.Size(855, 498)
        Me.tabFirewall.TabIndex = 1
        Me.tabFirewall.Text = "Firewall?"
        Me.tabFirewall.UseVisualStyleBackColor = True
        '
        'upbFirewallCancel
        '
        Me.upbFirewallCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbFirewallCancel.AutoSizeToImage = True
        Me.upbFirewallCancel.BackColor = System.Drawing.Color.White
        Me.upbFirewallCancel.FlatAppearance.BorderSize = 0
        Me.upbFirewallCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbFirewallCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbFirewallCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbFirewallCancel.Image = My.Resources.Resources.simple_btn_cancel
        Me.upbFirewallCancel.Location = New System.Drawing.Point(767, 469)
        Me.upbFirewallCancel.MouseDownImage = My.Resources.Resources.simple_btn_cancel_md
        Me.upbFirewallCancel.MouseHoverImage = My.Resources.Resources.simple_btn_cancel_mo
        Me.upbFirewallCancel.Name = "upbFirewallCancel"
        Me.upbFirewallCancel.NormalImage = My.Resources.Resources.simple_btn_cancel
        Me.upbFirewallCancel.Size = New System.Drawing.Size(80, 25)
        Me.upbFirewallCancel.TabIndex = 4
        Me.upbFirewallCancel.UseVisualStyleBackColor = False
        '
        'upbFirewallBack
        '
        Me.upbFirewallBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbFirewallBack.AutoSizeToImage = True
        Me.upbFirewallBack.BackColor = System.Drawing.Color.White
        Me.upbFirewallBack.FlatAppearance.BorderSize = 0
        Me.upbFirewallBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbFirewallBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbFirewallBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbFirewallBack.Image = My.Resources.Resources.simple_btn_back
        Me.upbFirewallBack.Location = New System.Drawing.Point(681, 469)
        Me.upbFirewallBack.MouseDownImage = My.Resources.Resources.simple_btn_back_md
        Me.upbFirewallBack.MouseHoverImage = My.Resources.Resources.simple_btn_back_mo
        Me.upbFirewallBack.Name = "upbFirewallBack"
        Me.upbFirewallBack.NormalImage = My.Resources.Resources.simple_btn_back
        Me.upbFirewallBack.Size = New System.Drawing.Size(80, 25)
        Me.upbFirewallBack.TabIndex = 3
        Me.upbFirewallBack.UseVisualStyleBackColor = False
        '
        'rtbFirewall
        '
        Me.rtbFirewall.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.rtbFirewall.Location = New System.Drawing.Point(355, 156)
        Me.rtbFirewall.Name = "rtbFirewall"
        Me.rtbFirewall.ReadOnly = True
        Me.rtbFirewall.Size = New System.Drawing.Size(489, 98)
        Me.rtbFirewall.TabIndex = 5
        Me.rtbFirewall.Text = ""
        '
        'upbFirewallYes
        '
        Me.upbFirewallYes.AutoSizeToImage = True
        Me.upbFirewallYes.BackColor = System.Drawing.Color.White
        Me.upbFirewallYes.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbFirewallYes.FlatAppearance.BorderSize = 0
        Me.upbFirewallYes.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbFirewallYes.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbFirewallYes.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbFirewallYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbFirewallYes.Image = My.Resources.Resources.transfer_btn_yes
        Me.upbFirewallYes.Location = New System.Drawing.Point(529, 276)
        Me.upbFirewallYes.MouseDownImage = My.Resources.Resources.transfer_btn_yes_md
        Me.upbFirewallYes.MouseHoverImage = My.Resources.Resources.transfer_btn_yes_mo
        Me.upbFirewallYes.Name = "upbFirewallYes"
        Me.upbFirewallYes.NormalImage = My.Resources.Resources.transfer_btn_yes
        Me.upbFirewallYes.Size = New System.Drawing.Size(141, 36)
        Me.upbFirewallYes.TabIndex = 0
        Me.upbFirewallYes.UseVisualStyleBackColor = False
        '
        'upbFirewallDontKnow
        '
        Me.upbFirewallDontKnow.AutoSizeToImage = True
        Me.upbFirewallDontKnow.BackColor = System.Drawing.Color.White
        Me.upbFirewallDontKnow.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbFirewallDontKnow.FlatAppearance.BorderSize = 0
        Me.upbFirewallDontKnow.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbFirewallDontKnow.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbFirewallDontKnow.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbFirewallDontKnow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbFirewallDontKnow.Image = My.Resources.Resources.transfer_btn_dontknow
        Me.upbFirewallDontKnow.Location = New System.Drawing.Point(529, 348)
        Me.upbFirewallDontKnow.MouseDownImage = My.Resources.Resources.transfer_btn_dontknow_md
        Me.upbFirewallDontKnow.MouseHoverImage = My.Resources.Resources.transfer_btn_dontknow_mo
        Me.upbFirewallDontKnow.Name = "upbFirewallDontKnow"
        Me.upbFirewallDontKnow.NormalImage = My.Resources.Resources.transfer_btn_dontknow
        Me.upbFirewallDontKnow.Size = New System.Drawing.Size(141, 36)
        Me.upbFirewallDontKnow.TabIndex = 2
        Me.upbFirewallDontKnow.UseVisualStyleBackColor = False
        '
        'upbFirewallNo
        '
        Me.upbFirewallNo.AutoSizeToImage = True
        Me.upbFirewallNo.BackColor = System.Drawing.Color.White
        Me.upbFirewallNo.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbFirewallNo.FlatAppearance.BorderSize = 0
        Me.upbFirewallNo.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbFirewallNo.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbFirewallNo.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbFirewallNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbFirewallNo.Image = My.Resources.Resources.transfer_btn_no
        Me.upbFirewallNo.Location = New System.Drawing.Point(529, 311)
        Me.upbFirewallNo.MouseDownImage = My.Resources.Resources.transfer_btn_no_md
        Me.upbFirewallNo.MouseHoverImage = My.Resources.Resources.transfer_btn_no_mo
        Me.upbFirewallNo.Name = "upbFirewallNo"
        Me.upbFirewallNo.NormalImage = My.Resources.Resources.transfer_btn_no
        Me.upbFirewallNo.Size = New System.Drawing.Size(141, 36)
        Me.upbFirewallNo.TabIndex = 1
        Me.upbFirewallNo.UseVisualStyleBackColor = False
        '
        'uscFirewall
        '
        Me.uscFirewall.BackButtonVisible = False
        Me.uscFirewall.BackColor = System.Drawing.Color.White
        Me.uscFirewall.BubbleImage = My.Resources.Resources.simple_bub_firewall
        Me.uscFirewall.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uscFirewall.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscFirewall.HelpLinkText = "Help"
        Me.uscFirewall.HideHelpLink = False
        Me.uscFirewall.HideIONGuy = False
        Me.uscFirewall.HideNavigationButtons = True
        Me.uscFirewall.Location = New System.Drawing.Point(3, 3)
        Me.uscFirewall.Name = "uscFirewall"
        Me.uscFirewall.Size = New System.Drawing.Size(849, 492)
        Me.uscFirewall.TabIndex = 6
        '
        'tabTest
        '
        Me.tabTest.Controls.Add(Me.lnkFireWallHelp)
        Me.tabTest.Controls.Add(Me.txtPort)
        Me.tabTest.Controls.Add(Me.Label108)
        Me.tabTest.Controls.Add(Me.upbTestCancel)
        Me.tabTest.Controls.Add(Me.upbTestBack)
        Me.tabTest.Controls.Add(Me.upbPortTest)
        Me.tabTest.Controls.Add(Me.uscTest)
        Me.tabTest.Location = New System.Drawing.Point(4, 27)
        Me.tabTest.Name = "tabTest"
        Me.tabTest.Size = New System.Drawing.Size(855, 498)
        Me.tabTest.TabIndex = 2
        Me.tabTest.Text = "Test"
        Me.tabTest.UseVisualStyleBackColor = True
        '
        'lnkFireWallHelp
        '
        Me.lnkFireWallHelp.ActiveLinkColor = System.Drawing.Color.Yellow
        Me.lnkFireWallHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkFireWallHelp.BackColor = System.Drawing.Color.White
        Me.lnkFireWallHelp.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkFireWallHelp.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lnkFireWallHelp.LinkBehavior = System.Windows.Forms.LinkBehavior.AlwaysUnderline
        Me.lnkFireWallHelp.LinkColor = System.Drawing.Color.Blue
        Me.lnkFireWallHelp.Location = New System.Drawing.Point(495, 297)
        Me.lnkFireWallHelp.Name = "lnkFireWallHelp"
        Me.lnkFireWallHelp.Size = New System.Drawing.Size(237, 23)
        Me.lnkFireWallHelp.TabIndex = 3
        Me.lnkFireWallHelp.TabStop = True
        Me.lnkFireWallHelp.Text = "Help me open my firewall for ION"
        Me.lnkFireWallHelp.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lnkFireWallHelp.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'txtPort
        '
        Me.txtPort.Location = New System.Drawing.Point(555, 207)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(116, 26)
        Me.txtPort.TabIndex = 1
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.BackColor = System.Drawing.Color.White
        Me.Label108.Location = New System.Drawing.Point(475, 209)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(39, 18)
        Me.Label108.TabIndex = 0
        Me.Label108.Text = "Port:"
        '
        'upbTestCancel
        '
        Me.upbTestCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbTestCancel.AutoSizeToImage = True
        Me.upbTestCancel.BackColor = System.Drawing.Color.White
        Me.upbTestCancel.FlatAppearance.BorderSize = 0
        Me.upbTestCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbTestCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbTestCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbTestCancel.Image = My.Resources.Resources.simple_btn_cancel
        Me.upbTestCancel.Location = New System.Drawing.Point(767, 469)
        Me.upbTestCancel.MouseDownImage = My.Resources.Resources.simple_btn_cancel_md
        Me.upbTestCancel.MouseHoverImage = My.Resources.Resources.simple_btn_cancel_mo
        Me.upbTestCancel.Name = "upbTestCancel"
        Me.upbTestCancel.NormalImage = My.Resources.Resources.simple_btn_cancel
        Me.upbTestCancel.Size = New System.Drawing.Size(80, 25)
        Me.upbTestCancel.TabIndex = 5
        Me.upbTestCancel.UseVisualStyleBackColor = False
        '
        'upbTestBack
        '
        Me.upbTestBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbTestBack.AutoSizeToImage = True
        Me.upbTestBack.BackColor = System.Drawing.Color.White
        Me.upbTestBack.FlatAppearance.BorderSize = 0
        Me.upbTestBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbTestBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbTestBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbTestBack.Image = My.Resources.Resources.simple_btn_back
        Me.upbTestBack.Location = New System.Drawing.Point(681, 469)
        Me.upbTestBack.MouseDownImage = My.Resources.Resources.simple_btn_back_md
        Me.upbTestBack.MouseHoverImage = My.Resources.Resources.simple_btn_back_mo
        Me.upbTestBack.Name = "upbTestBack"
        Me.upbTestBack.NormalImage = My.Resources.Resources.simple_btn_back
        Me.upbTestBack.Size = New System.Drawing.Size(80, 25)
        Me.upbTestBack.TabIndex = 4
        Me.upbTestBack.UseVisualStyleBackColor = False
        '
        'upbPortTest
        '
        Me.upbPortTest.AutoSizeToImage = True
        Me.upbPortTest.BackColor = System.Drawing.Color.White
        Me.upbPortTest.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbPortTest.FlatAppearance.BorderSize = 0
        Me.upbPortTest.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbPortTest.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbPortTest.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbPortTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbPortTest.Image = My.Resources.Resources.transfer_btn_test
        Me.upbPortTest.Location = New System.Drawing.Point(543, 247)
        Me.upbPortTest.MouseDownImage = My.Resources.Resources.transfer_btn_test_md
        Me.upbPortTest.MouseHoverImage = My.Resources.Resources.transfer_btn_test_mo
        Me.upbPortTest.Name = "upbPortTest"
        Me.upbPortTest.NormalImage = My.Resources.Resources.transfer_btn_test
        Me.upbPortTest.Size = New System.Drawing.Size(141, 36)
        Me.upbPortTest.TabIndex = 2
        Me.upbPortTest.UseVisualStyleBackColor = False
        '
        'uscTest
        '
        Me.uscTest.BackButtonVisible = False
        Me.uscTest.BackColor = System.Drawing.Color.White
        Me.uscTest.BubbleImage = My.Resources.Resources.transfer_bub_test
        Me.uscTest.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscTest.HelpLinkText = "Help"
        Me.uscTest.HideHelpLink = False
        Me.uscTest.HideIONGuy = False
        Me.uscTest.HideNavigationButtons = True
        Me.uscTest.Location = New System.Drawing.Point(3, 3)
        Me.uscTest.Name = "uscTest"
        Me.uscTest.Size = New System.Drawing.Size(849, 496)
        Me.uscTest.TabIndex = 6
        '
        'tabSettings
        '
        Me.tabSettings.Controls.Add(Me.lnkWhereHelpWithNamingConventions)
        Me.tabSettings.Controls.Add(Me.picBubble)
        Me.tabSettings.Controls.Add(Me.picION)
        Me.tabSettings.Controls.Add(Me.btnSettingsPathBrowse)
        Me.tabSettings.Controls.Add(Me.grpSettingsTransferNaming)
        Me.tabSettings.Controls.Add(Me.Label55)
        Me.tabSettings.Controls.Add(Me.Label51)
        Me.tabSettings.Controls.Add(Me.Label48)
        Me.tabSettings.Controls.Add(Me.Label44)
        Me.tabSettings.Controls.Add(Me.lblIncomingTransfersSizeFormat)
        Me.tabSettings.Controls.Add(Me.lnkSettingsSizeFormat)
        Me.tabSettings.Controls.Add(Me.txtSettingsTotalFreeDiskSpace)
        Me.tabSettings.Controls.Add(Me.txtSettingsUseAllocatedSpace)
        Me.tabSettings.Controls.Add(Me.nudSettingsAllocatedSpace)
        Me.tabSettings.Controls.Add(Me.txtSettingsPath)
        Me.tabSettings.Controls.Add(Me.upbSettingsCancel)
        Me.tabSettings.Controls.Add(Me.upbSettingsBack)
        Me.tabSettings.Controls.Add(Me.upbSave)
        Me.tabSettings.Controls.Add(Me.uscSettings)
        Me.tabSettings.Location = New System.Drawing.Point(4, 27)
        Me.tabSettings.Name = "tabSettings"
        Me.tabSettings.Size = New System.Drawing.Size(855, 498)
        Me.tabSettings.TabIndex = 3
        Me.tabSettings.Text = "Settings"
        Me.tabSettings.UseVisualStyleBackColor = True
        '
        'lnkWhereHelpWithNamingConventions
        '
        Me.lnkWhereHelpWithNamingConventions.AutoSize = True
        Me.lnkWhereHelpWithNamingConventions.BackColor = System.Drawing.Color.White
        Me.lnkWhereHelpWithNamingConventions.LinkColor = System.Drawing.Color.Blue
        Me.lnkWhereHelpWithNamingConventions.Location = New System.Drawing.Point(169, 458)
        Me.lnkWhereHelpWithNamingConventions.Name = "lnkWhereHelpWithNamingConventions"
        Me.lnkWhereHelpWithNamingConventions.Size = New System.Drawing.Size(150, 18)
        Me.lnkWhereHelpWithNamingConventions.TabIndex = 13
        Me.lnkWhereHelpWithNamingConventions.TabStop = True
        Me.lnkWhereHelpWithNamingConventions.Text = "Explain Folder Naming"
        '
        'picBubble
        '
        Me.picBubble.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picBubble.BackColor = System.Drawing.Color.White
        Me.picBubble.Image = My.Resources.Resources.transfer_bub_store
        Me.picBubble.Location = New System.Drawing.Point(357, 31)
        Me.picBubble.Name = "picBubble"
        Me.picBubble.Size = New System.Drawing.Size(391, 101)
        Me.picBubble.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBubble.TabIndex = 70
        Me.picBubble.TabStop = False
        '
        'picION
        '
        Me.picION.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.picION.BackColor = System.Drawing.Color.White
        Me.picION.Image = My.Resources.Resources.ionicon
        Me.picION.Location = New System.Drawing.Point(172, 7)
        Me.picION.Name = "picION"
        Me.picION.Size = New System.Drawing.Size(146, 172)
        Me.picION.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picION.TabIndex = 69
        Me.picION.TabStop = False
        '
        'btnSettingsPathBrowse
        '
        Me.btnSettingsPathBrowse.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSettingsPathBrowse.Location = New System.Drawing.Point(811, 184)
        Me.btnSettingsPathBrowse.Name = "btnSettingsPathBrowse"
        Me.btnSettingsPathBrowse.Size = New System.Drawing.Size(36, 24)
        Me.btnSettingsPathBrowse.TabIndex = 3
        Me.btnSettingsPathBrowse.Text = "..."
        Me.btnSettingsPathBrowse.UseVisualStyleBackColor = True
        '
        'grpSettingsTransferNaming
        '
        Me.grpSettingsTransferNaming.BackColor = System.Drawing.Color.White
        Me.grpSettingsTransferNaming.Controls.Add(Me.cboSettingsFourthFolder)
        Me.grpSettingsTransferNaming.Controls.Add(Me.lblSettingsFourthFolder)
        Me.grpSettingsTransferNaming.Controls.Add(Me.Label100)
        Me.grpSettingsTransferNaming.Controls.Add(Me.tvwSettingsExample)
        Me.grpSettingsTransferNaming.Controls.Add(Me.cboSettingsDateFormat)
        Me.grpSettingsTransferNaming.Controls.Add(Me.Label99)
        Me.grpSettingsTransferNaming.Controls.Add(Me.cboSettingsThirdFolder)
        Me.grpSettingsTransferNaming.Controls.Add(Me.Label98)
        Me.grpSettingsTransferNaming.Controls.Add(Me.cboSettingsSecondFolder)
        Me.grpSettingsTransferNaming.Controls.Add(Me.Label96)
        Me.grpSettingsTransferNaming.Controls.Add(Me.cboSettingsFirstFolder)
        Me.grpSettingsTransferNaming.Controls.Add(Me.Label95)
        Me.grpSettingsTransferNaming.Location = New System.Drawing.Point(173, 276)
        Me.grpSettingsTransferNaming.Name = "grpSettingsTransferNaming"
        Me.grpSettingsTransferNaming.Size = New System.Drawing.Size(674, 179)
        Me.grpSettingsTransferNaming.TabIndex = 12
        Me.grpSettingsTransferNaming.TabStop = False
        Me.grpSettingsTransferNaming.Text = "Build folder structure for incoming transfers"
        '
        'cboSettingsFourthFolder
        '
        Me.cboSettingsFourthFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSettingsFourthFolder.FormattingEnabled = True
        Me.cboSettingsFourthFolder.Items.AddRange(New Object() {"Date", "Job Name", "Station Name"})
        Me.cboSettingsFourthFolder.Location = New System.Drawing.Point(133, 123)
        Me.cboSettingsFourthFolder.Name = "cboSettingsFourthFolder"
        Me.cboSettingsFourthFolder.Size = New System.Drawing.Size(158, 26)
        Me.cboSettingsFourthFolder.TabIndex = 7
        Me.cboSettingsFourthFolder.Visible = False
        '
        'lblSettingsFourthFolder
        '
        Me.lblSettingsFourthFolder.AutoSize = True
        Me.lblSettingsFourthFolder.Location = New System.Drawing.Point(7, 126)
        Me.lblSettingsFourthFolder.Name = "lblSettingsFourthFolder"
        Me.lblSettingsFourthFolder.Size = New System.Drawing.Size(99, 18)
        Me.lblSettingsFourthFolder.TabIndex = 6
        Me.lblSettingsFourthFolder.Text = "Fourth Folder:"
        Me.lblSettingsFourthFolder.Visible = False
        '
        'Label100
        '
        Me.Label100.AutoSize = True
        Me.Label100.Location = New System.Drawing.Point(325, 19)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(183, 18)
        Me.Label100.TabIndex = 10
        Me.Label100.Text = "Example of folder creation:"
        '
        'tvwSettingsExample
        '
        Me.tvwSettingsExample.Location = New System.Drawing.Point(329, 37)
        Me.tvwSettingsExample.Name = "tvwSettingsExample"
        Me.tvwSettingsExample.Size = New System.Drawing.Size(339, 107)
        Me.tvwSettingsExample.TabIndex = 11
        '
        'cboSettingsDateFormat
        '
        Me.cboSettingsDateFormat.FormattingEnabled = True
        Me.cboSettingsDateFormat.Location = New System.Drawing.Point(133, 150)
        Me.cboSettingsDateFormat.Name = "cboSettingsDateFormat"
        Me.cboSettingsDateFormat.Size = New System.Drawing.Size(313, 26)
        Me.cboSettingsDateFormat.TabIndex = 9
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(7, 153)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(96, 18)
        Me.Label99.TabIndex = 8
        Me.Label99.Text = "Date Format:"
        '
        'cboSettingsThirdFolder
        '
        Me.cboSettingsThirdFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSettingsThirdFolder.FormattingEnabled = True
        Me.cboSettingsThirdFolder.Items.AddRange(New Object() {"Date", "Job Name", "Station Name"})
        Me.cboSettingsThirdFolder.Location = New System.Drawing.Point(133, 94)
        Me.cboSettingsThirdFolder.Name = "cboSettingsThirdFolder"
        Me.cboSettingsThirdFolder.Size = New System.Drawing.Size(158, 26)
        Me.cboSettingsThirdFolder.TabIndex = 5
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(7, 97)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(90, 18)
        Me.Label98.TabIndex = 4
        Me.Label98.Text = "Third Folder:"
        '
        'cboSettingsSecondFolder
        '
        Me.cboSettingsSecondFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSettingsSecondFolder.FormattingEnabled = True
        Me.cboSettingsSecondFolder.Items.AddRange(New Object() {"Date", "Job Name", "Station Name"})
        Me.cboSettingsSecondFolder.Location = New System.Drawing.Point(133, 64)
        Me.cboSettingsSecondFolder.Name = "cboSettingsSecondFolder"
        Me.cboSettingsSecondFolder.Size = New System.Drawing.Size(158, 26)
        Me.cboSettingsSecondFolder.TabIndex = 3
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(7, 67)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(104, 18)
        Me.Label96.TabIndex = 2
        Me.Label96.Text = "Second Folder:"
        '
        'cboSettingsFirstFolder
        '
        Me.cboSettingsFirstFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSettingsFirstFolder.FormattingEnabled = True
        Me.cboSettingsFirstFolder.Items.AddRange(New Object() {"Date", "Job Name", "Station Name"})
        Me.cboSettingsFirstFolder.Location = New System.Drawing.Point(133, 33)
        Me.cboSettingsFirstFolder.Name = "cboSettingsFirstFolder"
        Me.cboSettingsFirstFolder.Size = New System.Drawing.Size(158, 26)
        Me.cboSettingsFirstFolder.TabIndex = 1
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(7, 37)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(84, 18)
        Me.Label95.TabIndex = 0
        Me.Label95.Text = "First Folder:"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.White
        Me.Label55.Location = New System.Drawing.Point(529, 249)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(155, 18)
        Me.Label55.TabIndex = 10
        Me.Label55.Text = "Total Free Disk Space:"
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.White
        Me.Label51.Location = New System.Drawing.Point(169, 249)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(152, 18)
        Me.Label51.TabIndex = 8
        Me.Label51.Text = "Used Allocated Space:"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.BackColor = System.Drawing.Color.White
        Me.Label48.Location = New System.Drawing.Point(169, 219)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(145, 18)
        Me.Label48.TabIndex = 4
        Me.Label48.Text = "Allocated Disk Space:"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.BackColor = System.Drawing.Color.White
        Me.Label44.Location = New System.Drawing.Point(169, 189)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(97, 18)
        Me.Label44.TabIndex = 1
        Me.Label44.Text = "Receive Path:"
        '
        'lblIncomingTransfersSizeFormat
        '
        Me.lblIncomingTransfersSizeFormat.AutoSize = True
        Me.lblIncomingTransfersSizeFormat.BackColor = System.Drawing.Color.White
        Me.lblIncomingTransfersSizeFormat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIncomingTransfersSizeFormat.Location = New System.Drawing.Point(472, 217)
        Me.lblIncomingTransfersSizeFormat.Name = "lblIncomingTransfersSizeFormat"
        Me.lblIncomingTransfersSizeFormat.Size = New System.Drawing.Size(29, 18)
        Me.lblIncomingTransfersSizeFormat.TabIndex = 6
        Me.lblIncomingTransfersSizeFormat.Text = "MB"
        '
        'lnkSettingsSizeFormat
        '
        Me.lnkSettingsSizeFormat.AutoSize = True
        Me.lnkSettingsSizeFormat.BackColor = System.Drawing.Color.White
        Me.lnkSettingsSizeFormat.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkSettingsSizeFormat.LinkColor = System.Drawing.Color.Black
        Me.lnkSettingsSizeFormat.Location = New System.Drawing.Point(712, 217)
        Me.lnkSettingsSizeFormat.Name = "lnkSettingsSizeFormat"
        Me.lnkSettingsSizeFormat.Size = New System.Drawing.Size(90, 18)
        Me.lnkSettingsSizeFormat.TabIndex = 7
        Me.lnkSettingsSizeFormat.TabStop = True
        Me.lnkSettingsSizeFormat.Text = "Switch to GB"
        '
        'txtSettingsTotalFreeDiskSpace
        '
        Me.txtSettingsTotalFreeDiskSpace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSettingsTotalFreeDiskSpace.Location = New System.Drawing.Point(690, 245)
        Me.txtSettingsTotalFreeDiskSpace.Name = "txtSettingsTotalFreeDiskSpace"
        Me.txtSettingsTotalFreeDiskSpace.ReadOnly = True
        Me.txtSettingsTotalFreeDiskSpace.Size = New System.Drawing.Size(126, 26)
        Me.txtSettingsTotalFreeDiskSpace.TabIndex = 11
        '
        'txtSettingsUseAllocatedSpace
        '
        Me.txtSettingsUseAllocatedSpace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSettingsUseAllocatedSpace.Location = New System.Drawing.Point(365, 245)
        Me.txtSettingsUseAllocatedSpace.Name = "txtSettingsUseAllocatedSpace"
        Me.txtSettingsUseAllocatedSpace.ReadOnly = True
        Me.txtSettingsUseAllocatedSpace.Size = New System.Drawing.Size(98, 26)
        Me.txtSettingsUseAllocatedSpace.TabIndex = 9
        '
        'nudSettingsAllocatedSpace
        '
        Me.nudSettingsAllocatedSpace.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nudSettingsAllocatedSpace.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudSettingsAllocatedSpace.Location = New System.Drawing.Point(365, 215)
        Me.nudSettingsAllocatedSpace.Maximum = New Decimal(New Integer() {102400000, 0, 0, 0})
        Me.nudSettingsAllocatedSpace.Name = "nudSettingsAllocatedSpace"
        Me.nudSettingsAllocatedSpace.Size = New System.Drawing.Size(99, 26)
        Me.nudSettingsAllocatedSpace.TabIndex = 5
        Me.nudSettingsAllocatedSpace.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSettingsPath
        '
        Me.txtSettingsPath.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSettingsPath.Location = New System.Drawing.Point(306, 185)
        Me.txtSettingsPath.Name = "txtSettingsPath"
        Me.txtSettingsPath.Size = New System.Drawing.Size(497, 26)
        Me.txtSettingsPath.TabIndex = 2
        '
        'upbSettingsCancel
        '
        Me.upbSettingsCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSettingsCancel.AutoSizeToImage = True
        Me.upbSettingsCancel.BackColor = System.Drawing.Color.White
        Me.upbSettingsCancel.FlatAppearance.BorderSize = 0
        Me.upbSettingsCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSettingsCancel.Image = My.Resources.Resources.simple_btn_cancel
        Me.upbSettingsCancel.Location = New System.Drawing.Point(767, 469)
        Me.upbSettingsCancel.MouseDownImage = My.Resources.Resources.simple_btn_cancel_md
        Me.upbSettingsCancel.MouseHoverImage = My.Resources.Resources.simple_btn_cancel_mo
        Me.upbSettingsCancel.Name = "upbSettingsCancel"
        Me.upbSettingsCancel.NormalImage = My.Resources.Resources.simple_btn_cancel
        Me.upbSettingsCancel.Size = New System.Drawing.Size(80, 25)
        Me.upbSettingsCancel.TabIndex = 16
        Me.upbSettingsCancel.UseVisualStyleBackColor = False
        '
        'upbSettingsBack
        '
        Me.upbSettingsBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSettingsBack.AutoSizeToImage = True
        Me.upbSettingsBack.BackColor = System.Drawing.Color.White
        Me.upbSettingsBack.FlatAppearance.BorderSize = 0
        Me.upbSettingsBack.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsBack.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSettingsBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSettingsBack.Image = My.Resources.Resources.simple_btn_back
        Me.upbSettingsBack.Location = New System.Drawing.Point(681, 469)
        Me.upbSettingsBack.MouseDownImage = My.Resources.Resources.simple_btn_back_md
        Me.upbSettingsBack.MouseHoverImage = My.Resources.Resources.simple_btn_back_mo
        Me.upbSettingsBack.Name = "upbSettingsBack"
        Me.upbSettingsBack.NormalImage = My.Resources.Resources.simple_btn_back
        Me.upbSettingsBack.Size = New System.Drawing.Size(80, 25)
        Me.upbSettingsBack.TabIndex = 15
        Me.upbSettingsBack.UseVisualStyleBackColor = False
        '
        'upbSave
        '
        Me.upbSave.AutoSizeToImage = True
        Me.upbSave.BackColor = System.Drawing.Color.White
        Me.upbSave.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSave.FlatAppearance.BorderSize = 0
        Me.upbSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSave.Image = My.Resources.Resources.transfer_btn_save
        Me.upbSave.Location = New System.Drawing.Point(456, 458)
        Me.upbSave.MouseDownImage = My.Resources.Resources.transfer_btn_save_md
        Me.upbSave.MouseHoverImage = My.Resources.Resources.transfer_btn_save_mo
        Me.upbSave.Name = "upbSave"
        Me.upbSave.NormalImage = My.Resources.Resources.transfer_btn_save
        Me.upbSave.Size = New System.Drawing.Size(141, 36)
        Me.upbSave.TabIndex = 14
        Me.upbSave.UseVisualStyleBackColor = False
        '
        'uscSettings
        '
        Me.uscSettings.BackButtonVisible = False
        Me.uscSettings.BackColor = System.Drawing.Color.White
        Me.uscSettings.BubbleImage = Nothing
        Me.uscSettings.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscSettings.HelpLinkText = "Help"
        Me.uscSettings.HideHelpLink = True
        Me.uscSettings.HideIONGuy = True
        Me.uscSettings.HideNavigationButtons = True
        Me.uscSettings.Location = New System.Drawing.Point(3, 3)
        Me.uscSettings.Name = "uscSettings"
        Me.uscSettings.Size = New System.Drawing.Size(849, 496)
        Me.uscSettings.TabIndex = 0
        '
        'tabDone
        '
        Me.tabDone.Controls.Add(Me.upbDone)
        Me.tabDone.Controls.Add(Me.uscDone)
        Me.tabDone.Location = New System.Drawing.Point(4, 27)
        Me.tabDone.Name = "tabDone"
        Me.tabDone.Size = New System.Drawing.Size(855, 498)
        Me.tabDone.TabIndex = 4
        Me.tabDone.Text = "Done"
        Me.tabDone.UseVisualStyleBackColor = True
        '
        'upbDone
        '
        Me.upbDone.AutoSizeToImage = True
        Me.upbDone.BackColor = System.Drawing.Color.White
        Me.upbDone.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbDone.FlatAppearance.BorderSize = 0
        Me.upbDone.FlatAppearance.CheckedBackColor = System.Drawing.Color.White
        Me.upbDone.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.upbDone.FlatAppearance.MouseOverBackColor = System.Drawing.Color.White
        Me.upbDone.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbDone.Image = My.Resources.Resources.transfer_btn_done
        Me.upbDone.Location = New System.Drawing.Point(536, 240)
        Me.upbDone.MouseDownImage = My.Resources.Resources.transfer_btn_done_md
        Me.upbDone.MouseHoverImage = My.Resources.Resources.transfer_btn_done_mo
        Me.upbDone.Name = "upbDone"
        Me.upbDone.NormalImage = My.Resources.Resources.transfer_btn_done
        Me.upbDone.Size = New System.Drawing.Size(141, 36)
        Me.upbDone.TabIndex = 0
        Me.upbDone.UseVisualStyleBackColor = False
        '
        'uscDone
        '
        Me.uscDone.BackButtonVisible = False
        Me.uscDone.BackColor = System.Drawing.Color.White
        Me.uscDone.BubbleImage = My.Resources.Resources.transfer_bub_done
        Me.uscDone.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.uscDone.HelpLinkText = "Help"
        Me.uscDone.HideHelpLink = True
        Me.uscDone.HideIONGuy = False
        Me.uscDone.HideNavigationButtons = True
        Me.uscDone.Location = New System.Drawing.Point(3, 3)
        Me.uscDone.Name = "uscDone"
        Me.uscDone.Size = New System.Drawing.Size(849, 496)
        Me.uscDone.TabIndex = 1
        '
        'frmReceiveSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(863, 529)
        Me.Controls.Add(Me.tbcSetup)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReceiveSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Incoming Transfer Setup"
        Me.tbcSetup.ResumeLayout(False)
        Me.tabStart.ResumeLayout(False)
        Me.tabFirewall.ResumeLayout(False)
        Me.tabTest.ResumeLayout(False)
        Me.tabTest.PerformLayout()
        Me.tabSettings.ResumeLayout(False)
        Me.tabSettings.PerformLayout()
        CType(Me.picBubble, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picION, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSettingsTransferNaming.ResumeLayout(False)
        Me.grpSettingsTransferNaming.PerformLayout()
        CType(Me.nudSettingsAllocatedSpace, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDone.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbcSetup As System.Windows.Forms.TabControl
    Friend WithEvents tabStart As System.Windows.Forms.TabPage
    Friend WithEvents tabFirewall As System.Windows.Forms.TabPage
    Friend WithEvents tabTest As System.Windows.Forms.TabPage
    Friend WithEvents tabSettings As System.Windows.Forms.TabPage
    Friend WithEvents tabDone As System.Windows.Forms.TabPage
    Friend WithEvents uscIncomingTransferStart As UniverseSimpleContainer
    Friend WithEvents upbStartQuit As UniversePictureButton3
    Friend WithEvents upbStartEnableOrConfigure As UniversePictureButton3
    Friend WithEvents uscFirewall As UniverseSimpleContainer
    Friend WithEvents upbFirewallYes As UniversePictureButton3
    Friend WithEvents upbFirewallDontKnow As UniversePictureButton3
    Friend WithEvents upbFirewallNo As UniversePictureButton3
    Friend WithEvents upbPortTest As UniversePictureButton3
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents uscTest As UniverseSimpleContainer
    Friend WithEvents uscSettings As UniverseSimpleContainer
    Friend WithEvents upbSave As UniversePictureButton3
    Friend WithEvents grpSettingsTransferNaming As System.Windows.Forms.GroupBox
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents tvwSettingsExample As System.Windows.Forms.TreeView
    Friend WithEvents cboSettingsDateFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents cboSettingsThirdFolder As System.Windows.Forms.ComboBox
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents cboSettingsSecondFolder As System.Windows.Forms.ComboBox
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents cboSettingsFirstFolder As System.Windows.Forms.ComboBox
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents lblIncomingTransfersSizeFormat As System.Windows.Forms.Label
    Friend WithEvents lnkSettingsSizeFormat As System.Windows.Forms.LinkLabel
    Friend WithEvents txtSettingsTotalFreeDiskSpace As System.Windows.Forms.TextBox
    Friend WithEvents txtSettingsUseAllocatedSpace As System.Windows.Forms.TextBox
    Friend WithEvents nudSettingsAllocatedSpace As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtSettingsPath As System.Windows.Forms.TextBox
    Friend WithEvents btnSettingsPathBrowse As System.Windows.Forms.Button
    Friend WithEvents upbDone As UniversePictureButton3
    Friend WithEvents uscDone As UniverseSimpleContainer
    Friend WithEvents upbStartDisable As UniversePictureButton3
    Friend WithEvents rtbFirewall As System.Windows.Forms.RichTextBox
    Friend WithEvents upbFirewallCancel As UniversePictureButton
    Friend WithEvents upbFirewallBack As UniversePictureButton
    Friend WithEvents upbTestCancel As UniversePictureButton
    Friend WithEvents upbTestBack As UniversePictureButton
    Friend WithEvents upbSettingsCancel As UniversePictureButton
    Friend WithEvents upbSettingsBack As UniversePictureButton
    Friend WithEvents lnkFireWallHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents picION As System.Windows.Forms.PictureBox
    Friend WithEvents picBubble As System.Windows.Forms.PictureBox
    Friend WithEvents lnkWhereHelpWithNamingConventions As System.Windows.Forms.LinkLabel
    Friend WithEvents cboSettingsFourthFolder As System.Windows.Forms.ComboBox
    Friend WithEvents lblSettingsFourthFolder As System.Windows.Forms.Label
End Class
