Partial Class frmFullView
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFullView))
        Me.sts = New System.Windows.Forms.StatusStrip
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel
        Me.tlpRightSide = New System.Windows.Forms.TableLayoutPanel
        Me.tlpStatus = New System.Windows.Forms.TableLayoutPanel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.btnEditStatus = New System.Windows.Forms.Button
        Me.tlpExcludeRules = New System.Windows.Forms.TableLayoutPanel
        Me.lblExcludeRules = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.btnEditExcludeRule = New System.Windows.Forms.Button
        Me.tlpCommands = New System.Windows.Forms.TableLayoutPanel
        Me.lblCommands = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.btnEditPrePostCommand = New System.Windows.Forms.Button
        Me.tlpPowerOptions = New System.Windows.Forms.TableLayoutPanel
        Me.lblPowerOption = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.btnEditPowerOption = New System.Windows.Forms.Button
        Me.tlpPurgeRule = New System.Windows.Forms.TableLayoutPanel
        Me.lblPurgeRule = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.btnEditPurgeRule = New System.Windows.Forms.Button
        Me.tlpCompression = New System.Windows.Forms.TableLayoutPanel
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.lblCompression = New System.Windows.Forms.Label
        Me.lblEncryption = New System.Windows.Forms.Label
        Me.btnEditOutput = New System.Windows.Forms.Button
        Me.lblOutputType = New System.Windows.Forms.Label
        Me.tlpVerification = New System.Windows.Forms.TableLayoutPanel
        Me.lblVerification = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.btnEditVerification = New System.Windows.Forms.Button
        Me.tlpProcessor = New System.Windows.Forms.TableLayoutPanel
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblProcessorPriority = New System.Windows.Forms.Label
        Me.btnEditProcessorPriority = New System.Windows.Forms.Button
        Me.tlpMonitoring = New System.Windows.Forms.TableLayoutPanel
        Me.Label15 = New System.Windows.Forms.Label
        Me.lblMonitoring = New System.Windows.Forms.Label
        Me.btnEditMonitoring = New System.Windows.Forms.Button
        Me.tlpLeftSide = New System.Windows.Forms.TableLayoutPanel
        Me.tlpDestination = New System.Windows.Forms.TableLayoutPanel
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblDestination = New System.Windows.Forms.Label
        Me.lblNamingConventionLabel = New System.Windows.Forms.Label
        Me.lblNamingConvention = New System.Windows.Forms.Label
        Me.btnEditDestination = New System.Windows.Forms.Button
        Me.tlpSchedule = New System.Windows.Forms.TableLayoutPanel
        Me.btnEditSchedule = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblSchedule = New System.Windows.Forms.Label
        Me.tlpJobInfo = New System.Windows.Forms.TableLayoutPanel
        Me.lblJobType = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblJobDescription = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblJobName = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnEditJobInfo = New System.Windows.Forms.Button
        Me.tlpMiddle = New System.Windows.Forms.TableLayoutPanel
        Me.tlpStats = New System.Windows.Forms.TableLayoutPanel
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblLastRun = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblNextRun = New System.Windows.Forms.Label
        Me.tlpFiles = New System.Windows.Forms.TableLayoutPanel
        Me.btnEditFiles = New System.Windows.Forms.Button
        Me.Label23 = New System.Windows.Forms.Label
        Me.utvFiles = New ION_Backup.UniverseTreeView
        Me.imlState = New System.Windows.Forms.ImageList(Me.components)
        Me.lblFileCount = New System.Windows.Forms.Label
        Me.lblTotalSize = New System.Windows.Forms.Label
        Me.txtFileCount = New System.Windows.Forms.TextBox
        Me.txtFileSize = New System.Windows.Forms.TextBox
        Me.tlpExchange = New System.Windows.Forms.TableLayoutPanel
        Me.btnEditExchange = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.lblExchange = New System.Windows.Forms.Label
        Me.tlpSQLServer = New System.Windows.Forms.TableLayoutPanel
        Me.btnEditSQLServer = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblSQLServer = New System.Windows.Forms.Label
        Me.tlpOutlook = New System.Windows.Forms.TableLayoutPanel
        Me.Label31 = New System.Windows.Forms.Label
        Me.lblOutlook = New System.Windows.Forms.Label
        Me.btnEditOutlook = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.upbSave = New ION_Backup.UniversePictureButton3
        Me.upbClose = New ION_Backup.UniversePictureButton3
        Me.tlpMain.SuspendLayout()
        Me.tlpRightSide.SuspendLayout()
        Me.tlpStatus.SuspendLayout()
        Me.tlpExcludeRules.SuspendLayout()
        Me.tlpCommands.SuspendLayout()
        Me.tlpPowerOptions.SuspendLayout()
        Me.tlpPurgeRule.SuspendLayout()
        Me.tlpCompression.SuspendLayout()
        Me.tlpVerification.SuspendLayout()
        Me.tlpProcessor.SuspendLayout()
        Me.tlpMonitoring.SuspendLayout()
        Me.tlpLeftSide.SuspendLayout()
        Me.tlpDestination.SuspendLayout()
        Me.tlpSchedule.SuspendLayout()
        Me.tlpJobInfo.SuspendLayout()
        Me.tlpMiddle.SuspendLayout()
        Me.tlpStats.SuspendLayout()
        Me.tlpFiles.SuspendLayout()
        Me.tlpExchange.SuspendLayout()
        Me.tlpSQLServer.SuspendLayout()
        Me.tlpOutlook.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'sts
        '
        Me.sts.Location = New System.Drawing.Point(0, 550)
        Me.sts.Name = "sts"
        Me.sts.Padding = New System.Windows.Forms.Padding(1, 0, 16, 0)
        Me.sts.Size = New System.Drawing.Size(784, 22)
        Me.sts.TabIndex = 3
        Me.sts.Text = "StatusStrip1"
        '
        'tlpMain
        '
        Me.tlpMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpMain.BackColor = System.Drawing.Color.Transparent
        Me.tlpMain.ColumnCount = 3
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 48.46416!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 51.53584!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 351.0!))
        Me.tlpMain.Controls.Add(Me.tlpRightSide, 2, 0)
        Me.tlpMain.Controls.Add(Me.tlpLeftSide, 0, 0)
        Me.tlpMain.Controls.Add(Me.tlpMiddle, 1, 0)
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.Padding = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.tlpMain.RowCount = 1
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Size = New System.Drawing.Size(784, 518)
        Me.tlpMain.TabIndex = 0
        '
        'tlpRightSide
        '
        Me.tlpRightSide.BackColor = System.Drawing.Color.White
        Me.tlpRightSide.ColumnCount = 1
        Me.tlpRightSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpRightSide.Controls.Add(Me.tlpStatus, 0, 7)
        Me.tlpRightSide.Controls.Add(Me.tlpExcludeRules, 0, 6)
        Me.tlpRightSide.Controls.Add(Me.tlpCommands, 0, 5)
        Me.tlpRightSide.Controls.Add(Me.tlpPowerOptions, 0, 3)
        Me.tlpRightSide.Controls.Add(Me.tlpPurgeRule, 0, 2)
        Me.tlpRightSide.Controls.Add(Me.tlpCompression, 0, 0)
        Me.tlpRightSide.Controls.Add(Me.tlpVerification, 0, 1)
        Me.tlpRightSide.Controls.Add(Me.tlpProcessor, 0, 4)
        Me.tlpRightSide.Controls.Add(Me.tlpMonitoring, 0, 8)
        Me.tlpRightSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpRightSide.Location = New System.Drawing.Point(429, 8)
        Me.tlpRightSide.Name = "tlpRightSide"
        Me.tlpRightSide.Padding = New System.Windows.Forms.Padding(5)
        Me.tlpRightSide.RowCount = 9
        Me.tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 92.0!))
        Me.tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 52.0!))
        Me.tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 48.0!))
        Me.tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 50.0!))
        Me.tlpRightSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 29.0!))
        Me.tlpRightSide.Size = New System.Drawing.Size(346, 502)
        Me.tlpRightSide.TabIndex = 2
        '
        'tlpStatus
        '
        Me.tlpStatus.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpStatus.ColumnCount = 2
        Me.tlpStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpStatus.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpStatus.Controls.Add(Me.lblStatus, 1, 0)
        Me.tlpStatus.Controls.Add(Me.Label32, 0, 0)
        Me.tlpStatus.Controls.Add(Me.btnEditStatus, 1, 1)
        Me.tlpStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpStatus.Location = New System.Drawing.Point(8, 397)
        Me.tlpStatus.Name = "tlpStatus"
        Me.tlpStatus.RowCount = 2
        Me.tlpStatus.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpStatus.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpStatus.Size = New System.Drawing.Size(330, 44)
        Me.tlpStatus.TabIndex = 7
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblStatus.Location = New System.Drawing.Point(70, 0)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(38, 17)
        Me.lblStatus.TabIndex = 1
        Me.lblStatus.Text = "###"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label32.Location = New System.Drawing.Point(3, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(61, 18)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "Status:"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditStatus
        '
        Me.btnEditStatus.AutoSize = True
        Me.btnEditStatus.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditStatus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditStatus.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditStatus.FlatAppearance.BorderSize = 0
        Me.btnEditStatus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditStatus.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditStatus.Location = New System.Drawing.Point(248, 21)
        Me.btnEditStatus.Name = "btnEditStatus"
        Me.btnEditStatus.Size = New System.Drawing.Size(79, 28)
        Me.btnEditStatus.TabIndex = 2
        Me.btnEditStatus.Text = "TOGGLE"
        Me.btnEditStatus.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditStatus.UseVisualStyleBackColor = True
        '
        'tlpExcludeRules
        '
        Me.tlpExcludeRules.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpExcludeRules.ColumnCount = 2
        Me.tlpExcludeRules.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpExcludeRules.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpExcludeRules.Controls.Add(Me.lblExcludeRules, 1, 0)
        Me.tlpExcludeRules.Controls.Add(Me.Label30, 0, 0)
        Me.tlpExcludeRules.Controls.Add(Me.btnEditExcludeRule, 1, 1)
        Me.tlpExcludeRules.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpExcludeRules.Location = New System.Drawing.Point(8, 348)
        Me.tlpExcludeRules.Name = "tlpExcludeRules"
        Me.tlpExcludeRules.RowCount = 2
        Me.tlpExcludeRules.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpExcludeRules.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpExcludeRules.Size = New System.Drawing.Size(330, 43)
        Me.tlpExcludeRules.TabIndex = 6
        '
        'lblExcludeRules
        '
        Me.lblExcludeRules.AutoSize = True
        Me.lblExcludeRules.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblExcludeRules.Location = New System.Drawing.Point(126, 0)
        Me.lblExcludeRules.Name = "lblExcludeRules"
        Me.lblExcludeRules.Size = New System.Drawing.Size(38, 17)
        Me.lblExcludeRules.TabIndex = 1
        Me.lblExcludeRules.Text = "###"
        Me.lblExcludeRules.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label30.Location = New System.Drawing.Point(3, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(117, 18)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "Exclude Rules:"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditExcludeRule
        '
        Me.btnEditExcludeRule.AutoSize = True
        Me.btnEditExcludeRule.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditExcludeRule.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditExcludeRule.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditExcludeRule.FlatAppearance.BorderSize = 0
        Me.btnEditExcludeRule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditExcludeRule.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditExcludeRule.Location = New System.Drawing.Point(273, 21)
        Me.btnEditExcludeRule.Name = "btnEditExcludeRule"
        Me.btnEditExcludeRule.Size = New System.Drawing.Size(54, 28)
        Me.btnEditExcludeRule.TabIndex = 2
        Me.btnEditExcludeRule.Text = "EDIT"
        Me.btnEditExcludeRule.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditExcludeRule.UseVisualStyleBackColor = True
        '
        'tlpCommands
        '
        Me.tlpCommands.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpCommands.ColumnCount = 2
        Me.tlpCommands.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCommands.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCommands.Controls.Add(Me.lblCommands, 1, 0)
        Me.tlpCommands.Controls.Add(Me.Label28, 0, 0)
        Me.tlpCommands.Controls.Add(Me.btnEditPrePostCommand, 1, 1)
        Me.tlpCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCommands.Location = New System.Drawing.Point(8, 300)
        Me.tlpCommands.Name = "tlpCommands"
        Me.tlpCommands.RowCount = 2
        Me.tlpCommands.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpCommands.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpCommands.Size = New System.Drawing.Size(330, 42)
        Me.tlpCommands.TabIndex = 5
        '
        'lblCommands
        '
        Me.lblCommands.AutoSize = True
        Me.lblCommands.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCommands.Location = New System.Drawing.Point(185, 0)
        Me.lblCommands.Name = "lblCommands"
        Me.lblCommands.Size = New System.Drawing.Size(38, 17)
        Me.lblCommands.TabIndex = 1
        Me.lblCommands.Text = "###"
        Me.lblCommands.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label28.Location = New System.Drawing.Point(3, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(176, 18)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "Pre && Post Commands:"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditPrePostCommand
        '
        Me.btnEditPrePostCommand.AutoSize = True
        Me.btnEditPrePostCommand.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditPrePostCommand.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditPrePostCommand.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditPrePostCommand.FlatAppearance.BorderSize = 0
        Me.btnEditPrePostCommand.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditPrePostCommand.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditPrePostCommand.Location = New System.Drawing.Point(273, 21)
        Me.btnEditPrePostCommand.Name = "btnEditPrePostCommand"
        Me.btnEditPrePostCommand.Size = New System.Drawing.Size(54, 28)
        Me.btnEditPrePostCommand.TabIndex = 2
        Me.btnEditPrePostCommand.Text = "EDIT"
        Me.btnEditPrePostCommand.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditPrePostCommand.UseVisualStyleBackColor = True
        '
        'tlpPowerOptions
        '
        Me.tlpPowerOptions.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpPowerOptions.ColumnCount = 2
        Me.tlpPowerOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpPowerOptions.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpPowerOptions.Controls.Add(Me.lblPowerOption, 1, 0)
        Me.tlpPowerOptions.Controls.Add(Me.Label24, 0, 0)
        Me.tlpPowerOptions.Controls.Add(Me.btnEditPowerOption, 1, 1)
        Me.tlpPowerOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPowerOptions.Location = New System.Drawing.Point(8, 198)
        Me.tlpPowerOptions.Name = "tlpPowerOptions"
        Me.tlpPowerOptions.RowCount = 2
        Me.tlpPowerOptions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpPowerOptions.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpPowerOptions.Size = New System.Drawing.Size(330, 44)
        Me.tlpPowerOptions.TabIndex = 3
        '
        'lblPowerOption
        '
        Me.lblPowerOption.AutoSize = True
        Me.lblPowerOption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblPowerOption.Location = New System.Drawing.Point(124, 0)
        Me.lblPowerOption.Name = "lblPowerOption"
        Me.lblPowerOption.Size = New System.Drawing.Size(38, 17)
        Me.lblPowerOption.TabIndex = 1
        Me.lblPowerOption.Text = "###"
        Me.lblPowerOption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label24.Location = New System.Drawing.Point(3, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(115, 18)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Power Option:"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditPowerOption
        '
        Me.btnEditPowerOption.AutoSize = True
        Me.btnEditPowerOption.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditPowerOption.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditPowerOption.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditPowerOption.FlatAppearance.BorderSize = 0
        Me.btnEditPowerOption.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditPowerOption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditPowerOption.Location = New System.Drawing.Point(273, 21)
        Me.btnEditPowerOption.Name = "btnEditPowerOption"
        Me.btnEditPowerOption.Size = New System.Drawing.Size(54, 28)
        Me.btnEditPowerOption.TabIndex = 2
        Me.btnEditPowerOption.Text = "EDIT"
        Me.btnEditPowerOption.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditPowerOption.UseVisualStyleBackColor = True
        '
        'tlpPurgeRule
        '
        Me.tlpPurgeRule.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpPurgeRule.ColumnCount = 2
        Me.tlpPurgeRule.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpPurgeRule.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpPurgeRule.Controls.Add(Me.lblPurgeRule, 1, 0)
        Me.tlpPurgeRule.Controls.Add(Me.Label21, 0, 0)
        Me.tlpPurgeRule.Controls.Add(Me.btnEditPurgeRule, 1, 1)
        Me.tlpPurgeRule.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpPurgeRule.Location = New System.Drawing.Point(8, 149)
        Me.tlpPurgeRule.Name = "tlpPurgeRule"
        Me.tlpPurgeRule.RowCount = 2
        Me.tlpPurgeRule.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpPurgeRule.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpPurgeRule.Size = New System.Drawing.Size(330, 43)
        Me.tlpPurgeRule.TabIndex = 2
        '
        'lblPurgeRule
        '
        Me.lblPurgeRule.AutoSize = True
        Me.lblPurgeRule.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblPurgeRule.Location = New System.Drawing.Point(104, 0)
        Me.lblPurgeRule.Name = "lblPurgeRule"
        Me.lblPurgeRule.Size = New System.Drawing.Size(38, 17)
        Me.lblPurgeRule.TabIndex = 1
        Me.lblPurgeRule.Text = "###"
        Me.lblPurgeRule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label21.Location = New System.Drawing.Point(3, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(95, 18)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Purge Rule:"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditPurgeRule
        '
        Me.btnEditPurgeRule.AutoSize = True
        Me.btnEditPurgeRule.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditPurgeRule.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditPurgeRule.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditPurgeRule.FlatAppearance.BorderSize = 0
        Me.btnEditPurgeRule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditPurgeRule.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditPurgeRule.Location = New System.Drawing.Point(273, 21)
        Me.btnEditPurgeRule.Name = "btnEditPurgeRule"
        Me.btnEditPurgeRule.Size = New System.Drawing.Size(54, 28)
        Me.btnEditPurgeRule.TabIndex = 2
        Me.btnEditPurgeRule.Text = "EDIT"
        Me.btnEditPurgeRule.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditPurgeRule.UseVisualStyleBackColor = True
        '
        'tlpCompression
        '
        Me.tlpCompression.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpCompression.ColumnCount = 2
        Me.tlpCompression.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCompression.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpCompression.Controls.Add(Me.Label18, 0, 0)
        Me.tlpCompression.Controls.Add(Me.Label19, 0, 1)
        Me.tlpCompression.Controls.Add(Me.Label22, 0, 2)
        Me.tlpCompression.Controls.Add(Me.lblCompression, 1, 1)
        Me.tlpCompression.Controls.Add(Me.lblEncryption, 1, 2)
        Me.tlpCompression.Controls.Add(Me.btnEditOutput, 1, 3)
        Me.tlpCompression.Controls.Add(Me.lblOutputType, 1, 0)
        Me.tlpCompression.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpCompression.Location = New System.Drawing.Point(8, 8)
        Me.tlpCompression.Name = "tlpCompression"
        Me.tlpCompression.RowCount = 4
        Me.tlpCompression.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpCompression.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpCompression.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpCompression.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpCompression.Size = New System.Drawing.Size(330, 86)
        Me.tlpCompression.TabIndex = 0
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label18.Location = New System.Drawing.Point(3, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(97, 18)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Output Type:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label19
        '
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label19.Location = New System.Drawing.Point(3, 18)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(97, 28)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "Compression:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label22.Location = New System.Drawing.Point(3, 46)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(88, 17)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "Encryption:"
        '
        'lblCompression
        '
        Me.lblCompression.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCompression.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblCompression.Location = New System.Drawing.Point(106, 18)
        Me.lblCompression.Name = "lblCompression"
        Me.lblCompression.Size = New System.Drawing.Size(221, 28)
        Me.lblCompression.TabIndex = 3
        Me.lblCompression.Text = "###"
        Me.lblCompression.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEncryption
        '
        Me.lblEncryption.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEncryption.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblEncryption.Location = New System.Drawing.Point(106, 46)
        Me.lblEncryption.Name = "lblEncryption"
        Me.lblEncryption.Size = New System.Drawing.Size(221, 17)
        Me.lblEncryption.TabIndex = 5
        Me.lblEncryption.Text = "###"
        Me.lblEncryption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditOutput
        '
        Me.btnEditOutput.AutoSize = True
        Me.btnEditOutput.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditOutput.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditOutput.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditOutput.FlatAppearance.BorderSize = 0
        Me.btnEditOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditOutput.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditOutput.Location = New System.Drawing.Point(273, 66)
        Me.btnEditOutput.Name = "btnEditOutput"
        Me.btnEditOutput.Size = New System.Drawing.Size(54, 28)
        Me.btnEditOutput.TabIndex = 6
        Me.btnEditOutput.Text = "EDIT"
        Me.btnEditOutput.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditOutput.UseVisualStyleBackColor = True
        '
        'lblOutputType
        '
        Me.lblOutputType.AutoSize = True
        Me.lblOutputType.Location = New System.Drawing.Point(106, 0)
        Me.lblOutputType.Name = "lblOutputType"
        Me.lblOutputType.Size = New System.Drawing.Size(41, 18)
        Me.lblOutputType.TabIndex = 1
        Me.lblOutputType.Text = "###"
        '
        'tlpVerification
        '
        Me.tlpVerification.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpVerification.ColumnCount = 2
        Me.tlpVerification.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpVerification.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpVerification.Controls.Add(Me.lblVerification, 1, 0)
        Me.tlpVerification.Controls.Add(Me.Label20, 0, 0)
        Me.tlpVerification.Controls.Add(Me.btnEditVerification, 1, 1)
        Me.tlpVerification.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpVerification.Location = New System.Drawing.Point(8, 100)
        Me.tlpVerification.Name = "tlpVerification"
        Me.tlpVerification.RowCount = 2
        Me.tlpVerification.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpVerification.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpVerification.Size = New System.Drawing.Size(330, 43)
        Me.tlpVerification.TabIndex = 1
        '
        'lblVerification
        '
        Me.lblVerification.AutoSize = True
        Me.lblVerification.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblVerification.Location = New System.Drawing.Point(110, 0)
        Me.lblVerification.Name = "lblVerification"
        Me.lblVerification.Size = New System.Drawing.Size(38, 17)
        Me.lblVerification.TabIndex = 1
        Me.lblVerification.Text = "###"
        Me.lblVerification.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label20.Location = New System.Drawing.Point(3, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(101, 18)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Verification:"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEditVerification
        '
        Me.btnEditVerification.AutoSize = True
        Me.btnEditVerification.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditVerification.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditVerification.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditVerification.FlatAppearance.BorderSize = 0
        Me.btnEditVerification.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditVerification.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditVerification.Location = New System.Drawing.Point(248, 21)
        Me.btnEditVerification.Name = "btnEditVerification"
        Me.btnEditVerification.Size = New System.Drawing.Size(79, 28)
        Me.btnEditVerification.TabIndex = 2
        Me.btnEditVerification.Text = "TOGGLE"
        Me.btnEditVerification.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditVerification.UseVisualStyleBackColor = True
        '
        'tlpProcessor
        '
        Me.tlpProcessor.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpProcessor.ColumnCount = 2
        Me.tlpProcessor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 58.52534!))
        Me.tlpProcessor.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 41.47466!))
        Me.tlpProcessor.Controls.Add(Me.Label6, 0, 0)
        Me.tlpProcessor.Controls.Add(Me.lblProcessorPriority, 1, 0)
        Me.tlpProcessor.Controls.Add(Me.btnEditProcessorPriority, 1, 1)
        Me.tlpProcessor.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpProcessor.Location = New System.Drawing.Point(8, 248)
        Me.tlpProcessor.Name = "tlpProcessor"
        Me.tlpProcessor.RowCount = 2
        Me.tlpProcessor.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpProcessor.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpProcessor.Size = New System.Drawing.Size(330, 46)
        Me.tlpProcessor.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label6.Location = New System.Drawing.Point(3, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(150, 18)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Processor Priority:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblProcessorPriority
        '
        Me.lblProcessorPriority.AutoSize = True
        Me.lblProcessorPriority.Location = New System.Drawing.Point(196, 0)
        Me.lblProcessorPriority.Name = "lblProcessorPriority"
        Me.lblProcessorPriority.Size = New System.Drawing.Size(41, 18)
        Me.lblProcessorPriority.TabIndex = 1
        Me.lblProcessorPriority.Text = "###"
        '
        'btnEditProcessorPriority
        '
        Me.btnEditProcessorPriority.AutoSize = True
        Me.btnEditProcessorPriority.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditProcessorPriority.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditProcessorPriority.FlatAppearance.BorderSize = 0
        Me.btnEditProcessorPriority.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditProcessorPriority.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditProcessorPriority.Location = New System.Drawing.Point(273, 21)
        Me.btnEditProcessorPriority.Name = "btnEditProcessorPriority"
        Me.btnEditProcessorPriority.Size = New System.Drawing.Size(54, 30)
        Me.btnEditProcessorPriority.TabIndex = 2
        Me.btnEditProcessorPriority.Text = "EDIT"
        Me.btnEditProcessorPriority.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditProcessorPriority.UseVisualStyleBackColor = True
        '
        'tlpMonitoring
        '
        Me.tlpMonitoring.ColumnCount = 2
        Me.tlpMonitoring.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMonitoring.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpMonitoring.Controls.Add(Me.Label15, 0, 0)
        Me.tlpMonitoring.Controls.Add(Me.lblMonitoring, 1, 0)
        Me.tlpMonitoring.Controls.Add(Me.btnEditMonitoring, 1, 1)
        Me.tlpMonitoring.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMonitoring.Location = New System.Drawing.Point(8, 447)
        Me.tlpMonitoring.Name = "tlpMonitoring"
        Me.tlpMonitoring.RowCount = 2
        Me.tlpMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpMonitoring.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpMonitoring.Size = New System.Drawing.Size(330, 47)
        Me.tlpMonitoring.TabIndex = 8
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(3, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 18)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Monitoring:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMonitoring
        '
        Me.lblMonitoring.AutoSize = True
        Me.lblMonitoring.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblMonitoring.Location = New System.Drawing.Point(103, 0)
        Me.lblMonitoring.Name = "lblMonitoring"
        Me.lblMonitoring.Size = New System.Drawing.Size(44, 18)
        Me.lblMonitoring.TabIndex = 2
        Me.lblMonitoring.Text = "###"
        '
        'btnEditMonitoring
        '
        Me.btnEditMonitoring.AutoSize = True
        Me.btnEditMonitoring.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditMonitoring.Dock = System.Windows.Forms.DockStyle.Top
        Me.btnEditMonitoring.FlatAppearance.BorderSize = 0
        Me.btnEditMonitoring.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditMonitoring.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditMonitoring.Location = New System.Drawing.Point(103, 21)
        Me.btnEditMonitoring.Name = "btnEditMonitoring"
        Me.btnEditMonitoring.Size = New System.Drawing.Size(238, 28)
        Me.btnEditMonitoring.TabIndex = 3
        Me.btnEditMonitoring.Text = "Turn Off"
        Me.btnEditMonitoring.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditMonitoring.UseVisualStyleBackColor = True
        '
        'tlpLeftSide
        '
        Me.tlpLeftSide.BackColor = System.Drawing.Color.White
        Me.tlpLeftSide.ColumnCount = 1
        Me.tlpLeftSide.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpLeftSide.Controls.Add(Me.tlpDestination, 0, 1)
        Me.tlpLeftSide.Controls.Add(Me.tlpSchedule, 0, 1)
        Me.tlpLeftSide.Controls.Add(Me.tlpJobInfo, 0, 0)
        Me.tlpLeftSide.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpLeftSide.Location = New System.Drawing.Point(9, 8)
        Me.tlpLeftSide.Name = "tlpLeftSide"
        Me.tlpLeftSide.Padding = New System.Windows.Forms.Padding(6, 5, 6, 5)
        Me.tlpLeftSide.RowCount = 2
        Me.tlpLeftSide.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpLeftSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 157.0!))
        Me.tlpLeftSide.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tlpLeftSide.Size = New System.Drawing.Size(198, 502)
        Me.tlpLeftSide.TabIndex = 0
        '
        'tlpDestination
        '
        Me.tlpDestination.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpDestination.ColumnCount = 1
        Me.tlpDestination.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDestination.Controls.Add(Me.Label9, 0, 0)
        Me.tlpDestination.Controls.Add(Me.lblDestination, 0, 1)
        Me.tlpDestination.Controls.Add(Me.lblNamingConventionLabel, 0, 2)
        Me.tlpDestination.Controls.Add(Me.lblNamingConvention, 0, 3)
        Me.tlpDestination.Controls.Add(Me.btnEditDestination, 0, 4)
        Me.tlpDestination.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.tlpDestination.Location = New System.Drawing.Point(9, 171)
        Me.tlpDestination.Name = "tlpDestination"
        Me.tlpDestination.RowCount = 5
        Me.tlpDestination.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpDestination.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.tlpDestination.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpDestination.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 43.0!))
        Me.tlpDestination.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 8.0!))
        Me.tlpDestination.Size = New System.Drawing.Size(180, 151)
        Me.tlpDestination.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(3, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 18)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Destination:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(3, 18)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(41, 18)
        Me.lblDestination.TabIndex = 1
        Me.lblDestination.Text = "###"
        '
        'lblNamingConventionLabel
        '
        Me.lblNamingConventionLabel.AutoSize = True
        Me.lblNamingConventionLabel.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblNamingConventionLabel.Location = New System.Drawing.Point(3, 63)
        Me.lblNamingConventionLabel.Name = "lblNamingConventionLabel"
        Me.lblNamingConventionLabel.Size = New System.Drawing.Size(158, 18)
        Me.lblNamingConventionLabel.TabIndex = 2
        Me.lblNamingConventionLabel.Text = "Naming Convention:"
        '
        'lblNamingConvention
        '
        Me.lblNamingConvention.AutoSize = True
        Me.lblNamingConvention.Location = New System.Drawing.Point(3, 81)
        Me.lblNamingConvention.Name = "lblNamingConvention"
        Me.lblNamingConvention.Size = New System.Drawing.Size(41, 18)
        Me.lblNamingConvention.TabIndex = 3
        Me.lblNamingConvention.Text = "###"
        '
        'btnEditDestination
        '
        Me.btnEditDestination.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditDestination.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditDestination.FlatAppearance.BorderSize = 0
        Me.btnEditDestination.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditDestination.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditDestination.Location = New System.Drawing.Point(134, 127)
        Me.btnEditDestination.Name = "btnEditDestination"
        Me.btnEditDestination.Size = New System.Drawing.Size(43, 21)
        Me.btnEditDestination.TabIndex = 4
        Me.btnEditDestination.Text = "EDIT"
        Me.btnEditDestination.UseVisualStyleBackColor = True
        '
        'tlpSchedule
        '
        Me.tlpSchedule.AutoSize = True
        Me.tlpSchedule.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpSchedule.ColumnCount = 1
        Me.tlpSchedule.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSchedule.Controls.Add(Me.btnEditSchedule, 0, 2)
        Me.tlpSchedule.Controls.Add(Me.Label8, 0, 0)
        Me.tlpSchedule.Controls.Add(Me.lblSchedule, 0, 1)
        Me.tlpSchedule.Location = New System.Drawing.Point(9, 328)
        Me.tlpSchedule.Name = "tlpSchedule"
        Me.tlpSchedule.RowCount = 3
        Me.tlpSchedule.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpSchedule.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpSchedule.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpSchedule.Size = New System.Drawing.Size(180, 67)
        Me.tlpSchedule.TabIndex = 2
        '
        'btnEditSchedule
        '
        Me.btnEditSchedule.AutoSize = True
        Me.btnEditSchedule.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditSchedule.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditSchedule.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditSchedule.FlatAppearance.BorderSize = 0
        Me.btnEditSchedule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditSchedule.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditSchedule.Location = New System.Drawing.Point(123, 36)
        Me.btnEditSchedule.Name = "btnEditSchedule"
        Me.btnEditSchedule.Size = New System.Drawing.Size(54, 28)
        Me.btnEditSchedule.TabIndex = 2
        Me.btnEditSchedule.Text = "EDIT"
        Me.btnEditSchedule.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditSchedule.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(174, 15)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "Schedule:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblSchedule
        '
        Me.lblSchedule.AutoSize = True
        Me.lblSchedule.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSchedule.Location = New System.Drawing.Point(3, 15)
        Me.lblSchedule.Name = "lblSchedule"
        Me.lblSchedule.Size = New System.Drawing.Size(174, 18)
        Me.lblSchedule.TabIndex = 1
        Me.lblSchedule.Text = "###"
        '
        'tlpJobInfo
        '
        Me.tlpJobInfo.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpJobInfo.ColumnCount = 1
        Me.tlpJobInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpJobInfo.Controls.Add(Me.lblJobType, 0, 5)
        Me.tlpJobInfo.Controls.Add(Me.Label5, 0, 4)
        Me.tlpJobInfo.Controls.Add(Me.lblJobDescription, 0, 3)
        Me.tlpJobInfo.Controls.Add(Me.Label3, 0, 2)
        Me.tlpJobInfo.Controls.Add(Me.lblJobName, 0, 1)
        Me.tlpJobInfo.Controls.Add(Me.Label1, 0, 0)
        Me.tlpJobInfo.Controls.Add(Me.btnEditJobInfo, 0, 6)
        Me.tlpJobInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpJobInfo.Location = New System.Drawing.Point(9, 8)
        Me.tlpJobInfo.Name = "tlpJobInfo"
        Me.tlpJobInfo.RowCount = 7
        Me.tlpJobInfo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpJobInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpJobInfo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpJobInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpJobInfo.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpJobInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpJobInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpJobInfo.Size = New System.Drawing.Size(180, 157)
        Me.tlpJobInfo.TabIndex = 0
        '
        'lblJobType
        '
        Me.lblJobType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblJobType.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblJobType.Location = New System.Drawing.Point(3, 101)
        Me.lblJobType.Name = "lblJobType"
        Me.lblJobType.Size = New System.Drawing.Size(174, 28)
        Me.lblJobType.TabIndex = 5
        Me.lblJobType.Text = "###"
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(3, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(174, 15)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Job Type:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblJobDescription
        '
        Me.lblJobDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblJobDescription.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblJobDescription.Location = New System.Drawing.Point(3, 58)
        Me.lblJobDescription.Name = "lblJobDescription"
        Me.lblJobDescription.Size = New System.Drawing.Size(174, 28)
        Me.lblJobDescription.TabIndex = 3
        Me.lblJobDescription.Text = "###"
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(3, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(174, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Job Description:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblJobName
        '
        Me.lblJobName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblJobName.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblJobName.Location = New System.Drawing.Point(3, 15)
        Me.lblJobName.Name = "lblJobName"
        Me.lblJobName.Size = New System.Drawing.Size(174, 28)
        Me.lblJobName.TabIndex = 1
        Me.lblJobName.Text = "###"
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(174, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Job Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnEditJobInfo
        '
        Me.btnEditJobInfo.AutoSize = True
        Me.btnEditJobInfo.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditJobInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditJobInfo.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditJobInfo.FlatAppearance.BorderSize = 0
        Me.btnEditJobInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditJobInfo.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditJobInfo.Location = New System.Drawing.Point(123, 132)
        Me.btnEditJobInfo.Name = "btnEditJobInfo"
        Me.btnEditJobInfo.Size = New System.Drawing.Size(54, 22)
        Me.btnEditJobInfo.TabIndex = 6
        Me.btnEditJobInfo.Text = "EDIT"
        Me.btnEditJobInfo.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditJobInfo.UseVisualStyleBackColor = True
        '
        'tlpMiddle
        '
        Me.tlpMiddle.BackColor = System.Drawing.Color.White
        Me.tlpMiddle.ColumnCount = 1
        Me.tlpMiddle.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMiddle.Controls.Add(Me.tlpStats, 0, 4)
        Me.tlpMiddle.Controls.Add(Me.tlpFiles, 0, 2)
        Me.tlpMiddle.Controls.Add(Me.tlpExchange, 0, 1)
        Me.tlpMiddle.Controls.Add(Me.tlpSQLServer, 0, 0)
        Me.tlpMiddle.Controls.Add(Me.tlpOutlook, 0, 3)
        Me.tlpMiddle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMiddle.Location = New System.Drawing.Point(213, 8)
        Me.tlpMiddle.Name = "tlpMiddle"
        Me.tlpMiddle.Padding = New System.Windows.Forms.Padding(5)
        Me.tlpMiddle.RowCount = 5
        Me.tlpMiddle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.tlpMiddle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 65.0!))
        Me.tlpMiddle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 81.14478!))
        Me.tlpMiddle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 18.85522!))
        Me.tlpMiddle.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 87.0!))
        Me.tlpMiddle.Size = New System.Drawing.Size(210, 502)
        Me.tlpMiddle.TabIndex = 1
        '
        'tlpStats
        '
        Me.tlpStats.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpStats.ColumnCount = 2
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpStats.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 150.0!))
        Me.tlpStats.Controls.Add(Me.Label12, 0, 0)
        Me.tlpStats.Controls.Add(Me.Label2, 0, 1)
        Me.tlpStats.Controls.Add(Me.lblLastRun, 1, 1)
        Me.tlpStats.Controls.Add(Me.Label4, 0, 2)
        Me.tlpStats.Controls.Add(Me.lblNextRun, 1, 2)
        Me.tlpStats.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpStats.Location = New System.Drawing.Point(8, 412)
        Me.tlpStats.Name = "tlpStats"
        Me.tlpStats.RowCount = 3
        Me.tlpStats.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpStats.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpStats.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpStats.Size = New System.Drawing.Size(194, 82)
        Me.tlpStats.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(78, 15)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Stats:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 47)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Last Run:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLastRun
        '
        Me.lblLastRun.AutoSize = True
        Me.lblLastRun.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLastRun.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblLastRun.Location = New System.Drawing.Point(87, 15)
        Me.lblLastRun.Name = "lblLastRun"
        Me.lblLastRun.Size = New System.Drawing.Size(144, 47)
        Me.lblLastRun.TabIndex = 2
        Me.lblLastRun.Text = "###"
        Me.lblLastRun.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(3, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 17)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Next Run:"
        '
        'lblNextRun
        '
        Me.lblNextRun.AutoSize = True
        Me.lblNextRun.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.lblNextRun.Location = New System.Drawing.Point(87, 62)
        Me.lblNextRun.Name = "lblNextRun"
        Me.lblNextRun.Size = New System.Drawing.Size(38, 17)
        Me.lblNextRun.TabIndex = 4
        Me.lblNextRun.Text = "###"
        '
        'tlpFiles
        '
        Me.tlpFiles.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpFiles.ColumnCount = 2
        Me.tlpFiles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFiles.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle)
        Me.tlpFiles.Controls.Add(Me.btnEditFiles, 1, 2)
        Me.tlpFiles.Controls.Add(Me.Label23, 0, 0)
        Me.tlpFiles.Controls.Add(Me.utvFiles, 0, 1)
        Me.tlpFiles.Controls.Add(Me.lblFileCount, 0, 3)
        Me.tlpFiles.Controls.Add(Me.lblTotalSize, 0, 4)
        Me.tlpFiles.Controls.Add(Me.txtFileCount, 1, 3)
        Me.tlpFiles.Controls.Add(Me.txtFileSize, 1, 4)
        Me.tlpFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpFiles.Location = New System.Drawing.Point(8, 138)
        Me.tlpFiles.Name = "tlpFiles"
        Me.tlpFiles.RowCount = 5
        Me.tlpFiles.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpFiles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFiles.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpFiles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFiles.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFiles.Size = New System.Drawing.Size(194, 217)
        Me.tlpFiles.TabIndex = 2
        '
        'btnEditFiles
        '
        Me.btnEditFiles.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditFiles.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditFiles.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditFiles.FlatAppearance.BorderSize = 0
        Me.btnEditFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditFiles.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditFiles.Location = New System.Drawing.Point(144, 146)
        Me.btnEditFiles.Name = "btnEditFiles"
        Me.btnEditFiles.Size = New System.Drawing.Size(47, 28)
        Me.btnEditFiles.TabIndex = 2
        Me.btnEditFiles.Text = "EDIT"
        Me.btnEditFiles.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditFiles.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label23.Location = New System.Drawing.Point(3, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 18)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "Files:"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'utvFiles
        '
        Me.tlpFiles.SetColumnSpan(Me.utvFiles, 2)
        Me.utvFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.utvFiles.ImageIndex = 0
        Me.utvFiles.Location = New System.Drawing.Point(3, 21)
        Me.utvFiles.Name = "utvFiles"
        Me.utvFiles.SelectedImageIndex = 0
        Me.utvFiles.Size = New System.Drawing.Size(188, 119)
        Me.utvFiles.StateImageList = Me.imlState
        Me.utvFiles.TabIndex = 1
        '
        'imlState
        '
        Me.imlState.Images.AddStrip(CType(resources.GetObject("imlState.ImageStrip"), System.Drawing.Image))
        Me.imlState.TransparentColor = System.Drawing.Color.Transparent
        Me.imlState.Images.SetKeyName(0, "Unchecked")
        Me.imlState.Images.SetKeyName(1, "Checked")
        Me.imlState.Images.SetKeyName(2, "Indeterminate")
        '
        'lblFileCount
        '
        Me.lblFileCount.AutoSize = True
        Me.lblFileCount.Location = New System.Drawing.Point(3, 177)
        Me.lblFileCount.Name = "lblFileCount"
        Me.lblFileCount.Size = New System.Drawing.Size(46, 20)
        Me.lblFileCount.TabIndex = 3
        Me.lblFileCount.Text = "File Count:"
        '
        'lblTotalSize
        '
        Me.lblTotalSize.AutoSize = True
        Me.lblTotalSize.Location = New System.Drawing.Point(3, 197)
        Me.lblTotalSize.Name = "lblTotalSize"
        Me.lblTotalSize.Size = New System.Drawing.Size(46, 20)
        Me.lblTotalSize.TabIndex = 4
        Me.lblTotalSize.Text = "Total Size:"
        '
        'txtFileCount
        '
        Me.txtFileCount.BackColor = System.Drawing.Color.Gainsboro
        Me.txtFileCount.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFileCount.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtFileCount.Location = New System.Drawing.Point(59, 180)
        Me.txtFileCount.Name = "txtFileCount"
        Me.txtFileCount.Size = New System.Drawing.Size(132, 19)
        Me.txtFileCount.TabIndex = 5
        Me.txtFileCount.Text = "###"
        '
        'txtFileSize
        '
        Me.txtFileSize.BackColor = System.Drawing.Color.Gainsboro
        Me.txtFileSize.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFileSize.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtFileSize.Location = New System.Drawing.Point(59, 200)
        Me.txtFileSize.Name = "txtFileSize"
        Me.txtFileSize.Size = New System.Drawing.Size(132, 19)
        Me.txtFileSize.TabIndex = 6
        Me.txtFileSize.Text = "###"
        '
        'tlpExchange
        '
        Me.tlpExchange.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpExchange.ColumnCount = 1
        Me.tlpExchange.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpExchange.Controls.Add(Me.btnEditExchange, 0, 2)
        Me.tlpExchange.Controls.Add(Me.Label11, 0, 0)
        Me.tlpExchange.Controls.Add(Me.lblExchange, 0, 1)
        Me.tlpExchange.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpExchange.Location = New System.Drawing.Point(8, 73)
        Me.tlpExchange.Name = "tlpExchange"
        Me.tlpExchange.RowCount = 3
        Me.tlpExchange.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpExchange.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpExchange.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpExchange.Size = New System.Drawing.Size(194, 59)
        Me.tlpExchange.TabIndex = 1
        '
        'btnEditExchange
        '
        Me.btnEditExchange.AutoSize = True
        Me.btnEditExchange.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditExchange.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditExchange.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditExchange.FlatAppearance.BorderSize = 0
        Me.btnEditExchange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditExchange.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditExchange.Location = New System.Drawing.Point(137, 39)
        Me.btnEditExchange.Name = "btnEditExchange"
        Me.btnEditExchange.Size = New System.Drawing.Size(54, 28)
        Me.btnEditExchange.TabIndex = 2
        Me.btnEditExchange.Text = "EDIT"
        Me.btnEditExchange.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditExchange.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(188, 18)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Exchange:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblExchange
        '
        Me.lblExchange.AutoSize = True
        Me.lblExchange.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblExchange.Location = New System.Drawing.Point(3, 18)
        Me.lblExchange.Name = "lblExchange"
        Me.lblExchange.Size = New System.Drawing.Size(188, 18)
        Me.lblExchange.TabIndex = 1
        Me.lblExchange.Text = "###"
        '
        'tlpSQLServer
        '
        Me.tlpSQLServer.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpSQLServer.ColumnCount = 1
        Me.tlpSQLServer.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpSQLServer.Controls.Add(Me.btnEditSQLServer, 0, 2)
        Me.tlpSQLServer.Controls.Add(Me.Label10, 0, 0)
        Me.tlpSQLServer.Controls.Add(Me.lblSQLServer, 0, 1)
        Me.tlpSQLServer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpSQLServer.Location = New System.Drawing.Point(8, 8)
        Me.tlpSQLServer.Name = "tlpSQLServer"
        Me.tlpSQLServer.RowCount = 3
        Me.tlpSQLServer.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpSQLServer.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpSQLServer.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpSQLServer.Size = New System.Drawing.Size(194, 59)
        Me.tlpSQLServer.TabIndex = 0
        '
        'btnEditSQLServer
        '
        Me.btnEditSQLServer.AutoSize = True
        Me.btnEditSQLServer.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnEditSQLServer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditSQLServer.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditSQLServer.FlatAppearance.BorderSize = 0
        Me.btnEditSQLServer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditSQLServer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEditSQLServer.Location = New System.Drawing.Point(137, 39)
        Me.btnEditSQLServer.Name = "btnEditSQLServer"
        Me.btnEditSQLServer.Size = New System.Drawing.Size(54, 28)
        Me.btnEditSQLServer.TabIndex = 2
        Me.btnEditSQLServer.Text = "EDIT"
        Me.btnEditSQLServer.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditSQLServer.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(3, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(188, 18)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "SQL Server:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblSQLServer
        '
        Me.lblSQLServer.AutoSize = True
        Me.lblSQLServer.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSQLServer.Location = New System.Drawing.Point(3, 18)
        Me.lblSQLServer.Name = "lblSQLServer"
        Me.lblSQLServer.Size = New System.Drawing.Size(188, 18)
        Me.lblSQLServer.TabIndex = 1
        Me.lblSQLServer.Text = "###"
        '
        'tlpOutlook
        '
        Me.tlpOutlook.BackColor = System.Drawing.Color.Gainsboro
        Me.tlpOutlook.ColumnCount = 2
        Me.tlpOutlook.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpOutlook.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpOutlook.Controls.Add(Me.Label31, 0, 0)
        Me.tlpOutlook.Controls.Add(Me.lblOutlook, 1, 0)
        Me.tlpOutlook.Controls.Add(Me.btnEditOutlook, 1, 1)
        Me.tlpOutlook.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpOutlook.Location = New System.Drawing.Point(8, 361)
        Me.tlpOutlook.Name = "tlpOutlook"
        Me.tlpOutlook.RowCount = 2
        Me.tlpOutlook.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpOutlook.RowStyles.Add(New System.Windows.Forms.RowStyle)
        Me.tlpOutlook.Size = New System.Drawing.Size(194, 45)
        Me.tlpOutlook.TabIndex = 3
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label31.Location = New System.Drawing.Point(3, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(72, 18)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Outlook:"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOutlook
        '
        Me.lblOutlook.AutoSize = True
        Me.lblOutlook.Location = New System.Drawing.Point(81, 0)
        Me.lblOutlook.Name = "lblOutlook"
        Me.lblOutlook.Size = New System.Drawing.Size(41, 18)
        Me.lblOutlook.TabIndex = 1
        Me.lblOutlook.Text = "###"
        '
        'btnEditOutlook
        '
        Me.btnEditOutlook.AutoSize = True
        Me.btnEditOutlook.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnEditOutlook.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnEditOutlook.FlatAppearance.BorderSize = 0
        Me.btnEditOutlook.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEditOutlook.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.btnEditOutlook.Location = New System.Drawing.Point(137, 21)
        Me.btnEditOutlook.Name = "btnEditOutlook"
        Me.btnEditOutlook.Size = New System.Drawing.Size(54, 39)
        Me.btnEditOutlook.TabIndex = 2
        Me.btnEditOutlook.Text = "EDIT"
        Me.btnEditOutlook.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.btnEditOutlook.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label16.Location = New System.Drawing.Point(99, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(98, 100)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "###"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label17.Location = New System.Drawing.Point(3, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(102, 34)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "Verification:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.Label13.Location = New System.Drawing.Point(99, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 100)
        Me.Label13.TabIndex = 12
        Me.Label13.Text = "###"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(3, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(102, 34)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "Verification:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button4
        '
        Me.Button4.AutoSize = True
        Me.Button4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Button4.FlatAppearance.BorderSize = 0
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button4.Location = New System.Drawing.Point(146, 43)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(51, 54)
        Me.Button4.TabIndex = 8
        Me.Button4.Text = "EDIT"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label25.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label25.Location = New System.Drawing.Point(3, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(194, 20)
        Me.Label25.TabIndex = 5
        Me.Label25.Text = "SQL Server:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label26
        '
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label26.Location = New System.Drawing.Point(3, 15)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(249, 34)
        Me.Label26.TabIndex = 9
        Me.Label26.Text = "###"
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(194, 20)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Files:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Gainsboro
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 170.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label27, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(200, 100)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label27
        '
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label27.Location = New System.Drawing.Point(3, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(24, 100)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "Stats:"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label29
        '
        Me.Label29.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label29.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Label29.Location = New System.Drawing.Point(3, 15)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(73, 14)
        Me.Label29.TabIndex = 6
        Me.Label29.Text = "Last Run:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'upbSave
        '
        Me.upbSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbSave.AutoSizeToImage = True
        Me.upbSave.BackColor = System.Drawing.Color.Transparent
        Me.upbSave.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbSave.FlatAppearance.BorderSize = 0
        Me.upbSave.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbSave.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbSave.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbSave.Image = My.Resources.Resources.button_save
        Me.upbSave.Location = New System.Drawing.Point(616, 524)
        Me.upbSave.MouseDownImage = My.Resources.Resources.button_save_md
        Me.upbSave.MouseHoverImage = My.Resources.Resources.button_save_mo
        Me.upbSave.Name = "upbSave"
        Me.upbSave.NormalImage = My.Resources.Resources.button_save
        Me.upbSave.Size = New System.Drawing.Size(76, 23)
        Me.upbSave.TabIndex = 1
        Me.upbSave.UseVisualStyleBackColor = False
        '
        'upbClose
        '
        Me.upbClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.upbClose.AutoSizeToImage = True
        Me.upbClose.BackColor = System.Drawing.Color.Transparent
        Me.upbClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.upbClose.FlatAppearance.BorderSize = 0
        Me.upbClose.FlatAppearance.CheckedBackColor = System.Drawing.Color.Transparent
        Me.upbClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.upbClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.upbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.upbClose.Image = My.Resources.Resources.button_close
        Me.upbClose.Location = New System.Drawing.Point(701, 524)
        Me.upbClose.MouseDownImage = My.Resources.Resources.button_close_md
        Me.upbClose.MouseHoverImage = My.Resources.Resources.button_close_mo
        Me.upbClose.Name = "upbClose"
        Me.upbClose.NormalImage = My.Resources.Resources.button_close
        Me.upbClose.Size = New System.Drawing.Size(76, 23)
        Me.upbClose.TabIndex = 2
        Me.upbClose.UseVisualStyleBackColor = False
        '
        'frmFullView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 572)
        Me.Controls.Add(Me.upbSave)
        Me.Controls.Add(Me.upbClose)
        Me.Controls.Add(Me.tlpMain)
        Me.Controls.Add(Me.sts)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Name = "frmFullView"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Full Viewer"
        Me.tlpMain.ResumeLayout(False)
        Me.tlpRightSide.ResumeLayout(False)
        Me.tlpStatus.ResumeLayout(False)
        Me.tlpStatus.PerformLayout()
        Me.tlpExcludeRules.ResumeLayout(False)
        Me.tlpExcludeRules.PerformLayout()
        Me.tlpCommands.ResumeLayout(False)
        Me.tlpCommands.PerformLayout()
        Me.tlpPowerOptions.ResumeLayout(False)
        Me.tlpPowerOptions.PerformLayout()
        Me.tlpPurgeRule.ResumeLayout(False)
        Me.tlpPurgeRule.PerformLayout()
        Me.tlpCompression.ResumeLayout(False)
        Me.tlpCompression.PerformLayout()
        Me.tlpVerification.ResumeLayout(False)
        Me.tlpVerification.PerformLayout()
        Me.tlpProcessor.ResumeLayout(False)
        Me.tlpProcessor.PerformLayout()
        Me.tlpMonitoring.ResumeLayout(False)
        Me.tlpMonitoring.PerformLayout()
        Me.tlpLeftSide.ResumeLayout(False)
        Me.tlpLeftSide.PerformLayout()
        Me.tlpDestination.ResumeLayout(False)
        Me.tlpDestination.PerformLayout()
        Me.tlpSchedule.ResumeLayout(False)
        Me.tlpSchedule.PerformLayout()
        Me.tlpJobInfo.ResumeLayout(False)
        Me.tlpJobInfo.PerformLayout()
        Me.tlpMiddle.ResumeLayout(False)
        Me.tlpStats.ResumeLayout(False)
        Me.tlpStats.PerformLayout()
        Me.tlpFiles.ResumeLayout(False)
        Me.tlpFiles.PerformLayout()
        Me.tlpExchange.ResumeLayout(False)
        Me.tlpExchange.PerformLayout()
        Me.tlpSQLServer.ResumeLayout(False)
        Me.tlpSQLServer.PerformLayout()
        Me.tlpOutlook.ResumeLayout(False)
        Me.tlpOutlook.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
