Partial Class frmJobViewer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJobViewer))
        Me.tbcViewer = New System.Windows.Forms.TabControl
        Me.tabAwaiting = New System.Windows.Forms.TabPage
        Me.Label39 = New System.Windows.Forms.Label
        Me.tabBackupSummary = New System.Windows.Forms.TabPage
        Me.txtVerificationFailures = New System.Windows.Forms.TextBox
        Me.txtBackupMessage = New System.Windows.Forms.TextBox
        Me.txtBackupFileErrors = New System.Windows.Forms.TextBox
        Me.txtBackupSuccessRate = New System.Windows.Forms.TextBox
        Me.txtBackupExpectedSize = New System.Windows.Forms.TextBox
        Me.txtBackupActualSize = New System.Windows.Forms.TextBox
        Me.txtFilesVerified = New System.Windows.Forms.TextBox
        Me.txtBackupEncryption = New System.Windows.Forms.TextBox
        Me.txtBackupParentJob = New System.Windows.Forms.TextBox
        Me.txtBackupTimeTaken = New System.Windows.Forms.TextBox
        Me.txtBackupTotalFiles = New System.Windows.Forms.TextBox
        Me.txtBackupFilesProcessed = New System.Windows.Forms.TextBox
        Me.txtBackupFilesSkipped = New System.Windows.Forms.TextBox
        Me.txtBackupCompression = New System.Windows.Forms.TextBox
        Me.txtBackupOutputFileType = New System.Windows.Forms.TextBox
        Me.txtBackupEndTime = New System.Windows.Forms.TextBox
        Me.txtBackupStartTime = New System.Windows.Forms.TextBox
        Me.txtBackupType = New System.Windows.Forms.TextBox
        Me.txtType = New System.Windows.Forms.TextBox
        Me.txtBackupStatus = New System.Windows.Forms.TextBox
        Me.txtBackupName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.txtBackupDestination = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.lblBackupMessageName = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.lblBackupSuccessRateName = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.lblBackupParentJobName = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.lblDestination = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.tabRestore = New System.Windows.Forms.TabPage
        Me.lblRestoredFrom = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.lblRestoreMessage = New System.Windows.Forms.Label
        Me.lblRestoreFilesRestored = New System.Windows.Forms.Label
        Me.lblRestoredTo = New System.Windows.Forms.Label
        Me.lblRestoreEndTime = New System.Windows.Forms.Label
        Me.lblRestoreStartTime = New System.Windows.Forms.Label
        Me.lblRestoreJobName = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label70 = New System.Windows.Forms.Label
        Me.Label72 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.tabDetails = New System.Windows.Forms.TabPage
        Me.tvwDetails = New System.Windows.Forms.TreeView
        Me.imlImages = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFileName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.lblOwningJobName = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.lblOutputType = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.lblOwningJob = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.btnLoad = New System.Windows.Forms.Button
        Me.totViewer = New System.Windows.Forms.ToolTip(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsbBrowse = New System.Windows.Forms.ToolStripButton
        Me.tsbLoad = New System.Windows.Forms.ToolStripButton
        Me.tsbSaveToTextFile = New System.Windows.Forms.ToolStripButton
        Me.tbcViewer.SuspendLayout()
        Me.tabAwaiting.SuspendLayout()
        Me.tabBackupSummary.SuspendLayout()
        Me.tabRestore.SuspendLayout()
        Me.tabDetails.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcViewer
        '
        Me.tbcViewer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbcViewer.Controls.Add(Me.tabAwaiting)
        Me.tbcViewer.Controls.Add(Me.tabBackupSummary)
        Me.tbcViewer.Controls.Add(Me.tabRestore)
        Me.tbcViewer.Controls.Add(Me.tabDetails)
        Me.tbcViewer.Location = New System.Drawing.Point(0, 66)
        Me.tbcViewer.Multiline = True
        Me.tbcViewer.Name = "tbcViewer"
        Me.tbcViewer.SelectedIndex = 0
        Me.tbcViewer.Size = New System.Drawing.Size(787, 455)
        Me.tbcViewer.TabIndex = 0
        '
        'tabAwaiting
        '
        Me.tabAwaiting.Controls.Add(Me.Label39)
        Me.tabAwaiting.Location = New System.Drawing.Point(4, 23)
        Me.tabAwaiting.Name = "tabAwaiting"
        Me.tabAwaiting.Size = New System.Drawing.Size(779, 428)
        Me.tabAwaiting.TabIndex = 4
        Me.tabAwaiting.Text = "Awaiting Action"
        Me.tabAwaiting.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label39.Location = New System.Drawing.Point(126, 171)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(498, 19)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Please browse to a Backup or Transfer folder to view its settings and files"
        '
        'tabBackupSummary
        '
        Me.tabBackupSummary.Controls.Add(Me.txtVerificationFailures)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupMessage)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupFileErrors)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupSuccessRate)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupExpectedSize)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupActualSize)
        Me.tabBackupSummary.Controls.Add(Me.txtFilesVerified)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupEncryption)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupParentJob)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupTimeTaken)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupTotalFiles)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupFilesProcessed)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupFilesSkipped)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupCompression)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupOutputFileType)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupEndTime)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupStartTime)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupType)
        Me.tabBackupSummary.Controls.Add(Me.txtType)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupStatus)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupName)
        Me.tabBackupSummary.Controls.Add(Me.Label4)
        Me.tabBackupSummary.Controls.Add(Me.Label49)
        Me.tabBackupSummary.Controls.Add(Me.txtBackupDestination)
        Me.tabBackupSummary.Controls.Add(Me.Label58)
        Me.tabBackupSummary.Controls.Add(Me.Label41)
        Me.tabBackupSummary.Controls.Add(Me.Label55)
        Me.tabBackupSummary.Controls.Add(Me.Label52)
        Me.tabBackupSummary.Controls.Add(Me.Label53)
        Me.tabBackupSummary.Controls.Add(Me.Label45)
        Me.tabBackupSummary.Controls.Add(Me.lblBackupMessageName)
        Me.tabBackupSummary.Controls.Add(Me.Label38)
        Me.tabBackupSummary.Controls.Add(Me.Label40)
        Me.tabBackupSummary.Controls.Add(Me.lblBackupSuccessRateName)
        Me.tabBackupSummary.Controls.Add(Me.Label44)
        Me.tabBackupSummary.Controls.Add(Me.lblBackupParentJobName)
        Me.tabBackupSummary.Controls.Add(Me.Label46)
        Me.tabBackupSummary.Controls.Add(Me.Label47)
        Me.tabBackupSummary.Controls.Add(Me.Label48)
        Me.tabBackupSummary.Controls.Add(Me.Label50)
        Me.tabBackupSummary.Controls.Add(Me.lblDestination)
        Me.tabBackupSummary.Controls.Add(Me.Label61)
        Me.tabBackupSummary.Controls.Add(Me.Label62)
        Me.tabBackupSummary.Controls.Add(Me.Label64)
        Me.tabBackupSummary.Location = New System.Drawing.Point(4, 23)
        Me.tabBackupSummary.Name = "tabBackupSummary"
        Me.tabBackupSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBackupSummary.Size = New System.Drawing.Size(779, 428)
        Me.tabBackupSummary.TabIndex = 2
        Me.tabBackupSummary.Text = "Backup Summary"
        Me.tabBackupSummary.UseVisualStyleBackColor = True
        '
        'txtVerificationFailures
        '
        Me.txtVerificationFailures.Location = New System.Drawing.Point(556, 285)
        Me.txtVerificationFailures.Name = "txtVerificationFailures"
        Me.txtVerificationFailures.Size = New System.Drawing.Size(216, 22)
        Me.txtVerificationFailures.TabIndex = 69
        '
        'txtBackupMessage
        '
        Me.txtBackupMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBackupMessage.Location = New System.Drawing.Point(132, 353)
        Me.txtBackupMessage.Multiline = True
        Me.txtBackupMessage.Name = "txtBackupMessage"
        Me.txtBackupMessage.Size = New System.Drawing.Size(639, 69)
        Me.txtBackupMessage.TabIndex = 68
        '
        'txtBackupFileErrors
        '
        Me.txtBackupFileErrors.Location = New System.Drawing.Point(556, 135)
        Me.txtBackupFileErrors.Name = "txtBackupFileErrors"
        Me.txtBackupFileErrors.Size = New System.Drawing.Size(216, 22)
        Me.txtBackupFileErrors.TabIndex = 67
        '
        'txtBackupSuccessRate
        '
        Me.txtBackupSuccessRate.Location = New System.Drawing.Point(556, 165)
        Me.txtBackupSuccessRate.Name = "txtBackupSuccessRate"
        Me.txtBackupSuccessRate.Size = New System.Drawing.Size(216, 22)
        Me.txtBackupSuccessRate.TabIndex = 66
        '
        'txtBackupExpectedSize
        '
        Me.txtBackupExpectedSize.Location = New System.Drawing.Point(556, 195)
        Me.txtBackupExpectedSize.Name = "txtBackupExpectedSize"
        Me.txtBackupExpectedSize.Size = New System.Drawing.Size(216, 22)
        Me.txtBackupExpectedSize.TabIndex = 65
        '
        'txtBackupActualSize
        '
        Me.txtBackupActualSize.Location = New System.Drawing.Point(556, 225)
        Me.txtBackupActualSize.Name = "txtBackupActualSize"
        Me.txtBackupActualSize.Size = New System.Drawing.Size(216, 22)
        Me.txtBackupActualSize.TabIndex = 64
        '
        'txtFilesVerified
        '
        Me.txtFilesVerified.Location = New System.Drawing.Point(556, 255)
        Me.txtFilesVerified.Name = "txtFilesVerified"
        Me.txtFilesVerified.Size = New System.Drawing.Size(216, 22)
        Me.txtFilesVerified.TabIndex = 63
        '
        'txtBackupEncryption
        '
        Me.txtBackupEncryption.Location = New System.Drawing.Point(132, 255)
        Me.txtBackupEncryption.Name = "txtBackupEncryption"
        Me.txtBackupEncryption.Size = New System.Drawing.Size(269, 22)
        Me.txtBackupEncryption.TabIndex = 62
        '
        'txtBackupParentJob
        '
        Me.txtBackupParentJob.Location = New System.Drawing.Point(132, 285)
        Me.txtBackupParentJob.Name = "txtBackupParentJob"
        Me.txtBackupParentJob.Size = New System.Drawing.Size(269, 22)
        Me.txtBackupParentJob.TabIndex = 61
        '
        'txtBackupTimeTaken
        '
        Me.txtBackupTimeTaken.Location = New System.Drawing.Point(556, 15)
        Me.txtBackupTimeTaken.Name = "txtBackupTimeTaken"
        Me.txtBackupTimeTaken.Size = New System.Drawing.Size(216, 22)
        Me.txtBackupTimeTaken.TabIndex = 60
        '
        'txtBackupTotalFiles
        '
        Me.txtBackupTotalFiles.Location = New System.Drawing.Point(556, 45)
        Me.txtBackupTotalFiles.Name = "txtBackupTotalFiles"
        Me.txtBackupTotalFiles.Size = New System.Drawing.Size(216, 22)
        Me.txtBackupTotalFiles.TabIndex = 59
        '
        'txtBackupFilesProcessed
        '
        Me.txtBackupFilesProcessed.Location = New System.Drawing.Point(556, 75)
        Me.txtBackupFilesProcessed.Name = "txtBackupFilesProcessed"
        Me.txtBackupFilesProcessed.Size = New System.Drawing.Size(216, 22)
        Me.txtBackupFilesProcessed.TabIndex = 58
        '
        'txtBackupFilesSkipped
        '
        Me.txtBackupFilesSkipped.Location = New System.Drawing.Point(556, 105)
        Me.txtBackupFilesSkipped.Name = "txtBackupFilesSkipped"
        Me.txtBackupFilesSkipped.Size = New System.Drawing.Size(216, 22)
        Me.txtBackupFilesSkipped.TabIndex = 57
        '
        'txtBackupCompression
        '
        Me.txtBackupCompression.Location = New System.Drawing.Point(132, 225)
        Me.txtBackupCompression.Name = "txtBackupCompression"
        Me.txtBackupCompression.Size = New System.Drawing.Size(269, 22)
        Me.txtBackupCompression.TabIndex = 52
        '
        'txtBackupOutputFileType
        '
        Me.txtBackupOutputFileType.Location = New System.Drawing.Point(132, 195)
        Me.txtBackupOutputFileType.Name = "txtBackupOutputFileType"
        Me.txtBackupOutputFileType.Size = New System.Drawing.Size(269, 22)
        Me.txtBackupOutputFileType.TabIndex = 53
        '
        'txtBackupEndTime
        '
        Me.txtBackupEndTime.Location = New System.Drawing.Point(132, 134)
        Me.txtBackupEndTime.Name = "txtBackupEndTime"
        Me.txtBackupEndTime.Size = New System.Drawing.Size(269, 22)
        Me.txtBackupEndTime.TabIndex = 54
        '
        'txtBackupStartTime
        '
        Me.txtBackupStartTime.Location = New System.Drawing.Point(132, 105)
        Me.txtBackupStartTime.Name = "txtBackupStartTime"
        Me.txtBackupStartTime.Size = New System.Drawing.Size(269, 22)
        Me.txtBackupStartTime.TabIndex = 55
        '
        'txtBackupType
        '
        Me.txtBackupType.Location = New System.Drawing.Point(132, 76)
        Me.txtBackupType.Name = "txtBackupType"
        Me.txtBackupType.Size = New System.Drawing.Size(269, 22)
        Me.txtBackupType.TabIndex = 56
        '
        'txtType
        '
        Me.txtType.Location = New System.Drawing.Point(132, 47)
        Me.txtType.Name = "txtType"
        Me.txtType.Size = New System.Drawing.Size(269, 22)
        Me.txtType.TabIndex = 51
        '
        'txtBackupStatus
        '
        Me.txtBackupStatus.Location = New System.Drawing.Point(132, 163)
        Me.txtBackupStatus.Name = "txtBackupStatus"
        Me.txtBackupStatus.Size = New System.Drawing.Size(269, 22)
        Me.txtBackupStatus.TabIndex = 50
        '
        'txtBackupName
        '
        Me.txtBackupName.Location = New System.Drawing.Point(132, 18)
        Me.txtBackupName.Name = "txtBackupName"
        Me.txtBackupName.Size = New System.Drawing.Size(269, 22)
        Me.txtBackupName.TabIndex = 49
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 14)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Type:"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(16, 82)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(82, 14)
        Me.Label49.TabIndex = 45
        Me.Label49.Text = "Backup Type:"
        '
        'txtBackupDestination
        '
        Me.txtBackupDestination.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBackupDestination.Location = New System.Drawing.Point(132, 318)
        Me.txtBackupDestination.Name = "txtBackupDestination"
        Me.txtBackupDestination.ReadOnly = True
        Me.txtBackupDestination.Size = New System.Drawing.Size(639, 22)
        Me.txtBackupDestination.TabIndex = 44
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(426, 288)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(114, 14)
        Me.Label58.TabIndex = 42
        Me.Label58.Text = "Verification Failures:"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(427, 258)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(78, 14)
        Me.Label41.TabIndex = 40
        Me.Label41.Text = "Files Verified:"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(426, 228)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(70, 14)
        Me.Label55.TabIndex = 38
        Me.Label55.Text = "Actual Size:"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(426, 198)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(88, 14)
        Me.Label52.TabIndex = 36
        Me.Label52.Text = "Expected Size:"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(427, 108)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(75, 14)
        Me.Label53.TabIndex = 30
        Me.Label53.Text = "File Skipped:"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(427, 78)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(92, 14)
        Me.Label45.TabIndex = 28
        Me.Label45.Text = "Files Processed:"
        '
        'lblBackupMessageName
        '
        Me.lblBackupMessageName.AutoSize = True
        Me.lblBackupMessageName.Location = New System.Drawing.Point(16, 356)
        Me.lblBackupMessageName.Name = "lblBackupMessageName"
        Me.lblBackupMessageName.Size = New System.Drawing.Size(57, 14)
        Me.lblBackupMessageName.TabIndex = 22
        Me.lblBackupMessageName.Text = "Message:"
        Me.lblBackupMessageName.Visible = False
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(427, 48)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(65, 14)
        Me.Label38.TabIndex = 26
        Me.Label38.Text = "Total Files:"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(427, 138)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(63, 14)
        Me.Label40.TabIndex = 32
        Me.Label40.Text = "File Errors:"
        '
        'lblBackupSuccessRateName
        '
        Me.lblBackupSuccessRateName.AutoSize = True
        Me.lblBackupSuccessRateName.Location = New System.Drawing.Point(427, 168)
        Me.lblBackupSuccessRateName.Name = "lblBackupSuccessRateName"
        Me.lblBackupSuccessRateName.Size = New System.Drawing.Size(83, 14)
        Me.lblBackupSuccessRateName.TabIndex = 34
        Me.lblBackupSuccessRateName.Text = "Success Rate:"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(427, 18)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(83, 14)
        Me.Label44.TabIndex = 24
        Me.Label44.Text = "Time Elapsed:"
        '
        'lblBackupParentJobName
        '
        Me.lblBackupParentJobName.AutoSize = True
        Me.lblBackupParentJobName.Location = New System.Drawing.Point(16, 292)
        Me.lblBackupParentJobName.Name = "lblBackupParentJobName"
        Me.lblBackupParentJobName.Size = New System.Drawing.Size(70, 14)
        Me.lblBackupParentJobName.TabIndex = 20
        Me.lblBackupParentJobName.Text = "Parent Job:"
        Me.lblBackupParentJobName.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(16, 262)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(69, 14)
        Me.Label46.TabIndex = 16
        Me.Label46.Text = "Encryption:"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(16, 232)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(79, 14)
        Me.Label47.TabIndex = 14
        Me.Label47.Text = "Compression:"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(16, 202)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(104, 14)
        Me.Label48.TabIndex = 12
        Me.Label48.Text = "Output File Type:"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(16, 171)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(46, 14)
        Me.Label50.TabIndex = 6
        Me.Label50.Text = "Status:"
        '
        'lblDestination
        '
        Me.lblDestination.AutoSize = True
        Me.lblDestination.Location = New System.Drawing.Point(16, 321)
        Me.lblDestination.Name = "lblDestination"
        Me.lblDestination.Size = New System.Drawing.Size(72, 14)
        Me.lblDestination.TabIndex = 18
        Me.lblDestination.Text = "Destination:"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(16, 141)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(63, 14)
        Me.Label61.TabIndex = 4
        Me.Label61.Text = "End Time:"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(16, 111)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(69, 14)
        Me.Label62.TabIndex = 2
        Me.Label62.Text = "Start Time:"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(16, 23)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(85, 14)
        Me.Label64.TabIndex = 0
        Me.Label64.Text = "Backup Name:"
        '
        'tabRestore
        '
        Me.tabRestore.Controls.Add(Me.lblRestoredFrom)
        Me.tabRestore.Controls.Add(Me.Label43)
        Me.tabRestore.Controls.Add(Me.lblRestoreMessage)
        Me.tabRestore.Controls.Add(Me.lblRestoreFilesRestored)
        Me.tabRestore.Controls.Add(Me.lblRestoredTo)
        Me.tabRestore.Controls.Add(Me.lblRestoreEndTime)
        Me.tabRestore.Controls.Add(Me.lblRestoreStartTime)
        Me.tabRestore.Controls.Add(Me.lblRestoreJobName)
        Me.tabRestore.Controls.Add(Me.Label63)
        Me.tabRestore.Controls.Add(Me.Label65)
        Me.tabRestore.Controls.Add(Me.Label70)
        Me.tabRestore.Controls.Add(Me.Label72)
        Me.tabRestore.Controls.Add(Me.Label73)
        Me.tabRestore.Controls.Add(Me.Label74)
        Me.tabRestore.Location = New System.Drawing.Point(4, 23)
        Me.tabRestore.Name = "tabRestore"
        Me.tabRestore.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRestore.Size = New System.Drawing.Size(779, 428)
        Me.tabRestore.TabIndex = 5
        Me.tabRestore.Text = "Restore Summary"
        Me.tabRestore.UseVisualStyleBackColor = True
        '
        'lblRestoredFrom
        '
        Me.lblRestoredFrom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRestoredFrom.Location = New System.Drawing.Point(138, 112)
        Me.lblRestoredFrom.Name = "lblRestoredFrom"
        Me.lblRestoredFrom.Size = New System.Drawing.Size(585, 19)
        Me.lblRestoredFrom.TabIndex = 48
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(22, 112)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(91, 14)
        Me.Label43.TabIndex = 47
        Me.Label43.Text = "Restored From:"
        '
        'lblRestoreMessage
        '
        Me.lblRestoreMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRestoreMessage.Location = New System.Drawing.Point(138, 203)
        Me.lblRestoreMessage.Name = "lblRestoreMessage"
        Me.lblRestoreMessage.Size = New System.Drawing.Size(269, 93)
        Me.lblRestoreMessage.TabIndex = 46
        '
        'lblRestoreFilesRestored
        '
        Me.lblRestoreFilesRestored.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRestoreFilesRestored.Location = New System.Drawing.Point(138, 171)
        Me.lblRestoreFilesRestored.Name = "lblRestoreFilesRestored"
        Me.lblRestoreFilesRestored.Size = New System.Drawing.Size(85, 19)
        Me.lblRestoreFilesRestored.TabIndex = 36
        '
        'lblRestoredTo
        '
        Me.lblRestoredTo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRestoredTo.Location = New System.Drawing.Point(138, 141)
        Me.lblRestoredTo.Name = "lblRestoredTo"
        Me.lblRestoredTo.Size = New System.Drawing.Size(585, 19)
        Me.lblRestoredTo.TabIndex = 32
        '
        'lblRestoreEndTime
        '
        Me.lblRestoreEndTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRestoreEndTime.Location = New System.Drawing.Point(138, 79)
        Me.lblRestoreEndTime.Name = "lblRestoreEndTime"
        Me.lblRestoreEndTime.Size = New System.Drawing.Size(269, 19)
        Me.lblRestoreEndTime.TabIndex = 29
        '
        'lblRestoreStartTime
        '
        Me.lblRestoreStartTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRestoreStartTime.Location = New System.Drawing.Point(138, 47)
        Me.lblRestoreStartTime.Name = "lblRestoreStartTime"
        Me.lblRestoreStartTime.Size = New System.Drawing.Size(269, 19)
        Me.lblRestoreStartTime.TabIndex = 27
        '
        'lblRestoreJobName
        '
        Me.lblRestoreJobName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRestoreJobName.Location = New System.Drawing.Point(138, 15)
        Me.lblRestoreJobName.Name = "lblRestoreJobName"
        Me.lblRestoreJobName.Size = New System.Drawing.Size(269, 19)
        Me.lblRestoreJobName.TabIndex = 25
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(23, 204)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(65, 14)
        Me.Label63.TabIndex = 45
        Me.Label63.Text = "Message  :"
        Me.Label63.Visible = False
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(22, 141)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(79, 14)
        Me.Label65.TabIndex = 31
        Me.Label65.Text = "Restored To:"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(23, 172)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(86, 14)
        Me.Label70.TabIndex = 35
        Me.Label70.Text = "Files Restored:"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(22, 79)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(71, 14)
        Me.Label72.TabIndex = 28
        Me.Label72.Text = "End Time  :"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(22, 47)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(77, 14)
        Me.Label73.TabIndex = 26
        Me.Label73.Text = "Start Time  :"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(22, 16)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(65, 14)
        Me.Label74.TabIndex = 24
        Me.Label74.Text = "Job Name:"
        '
        'tabDetails
        '
        Me.tabDetails.Controls.Add(Me.tvwDetails)
        Me.tabDetails.Location = New System.Drawing.Point(4, 23)
        Me.tabDetails.Name = "tabDetails"
        Me.tabDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabDetails.Size = New System.Drawing.Size(779, 428)
        Me.tabDetails.TabIndex = 3
        Me.tabDetails.Text = "Details"
        Me.tabDetails.UseVisualStyleBackColor = True
        '
        'tvwDetails
        '
        Me.tvwDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvwDetails.ImageIndex = 0
        Me.tvwDetails.ImageList = Me.imlImages
        Me.tvwDetails.ItemHeight = 20
        Me.tvwDetails.Location = New System.Drawing.Point(3, 3)
        Me.tvwDetails.Name = "tvwDetails"
        Me.tvwDetails.SelectedImageIndex = 0
        Me.tvwDetails.Size = New System.Drawing.Size(773, 422)
        Me.tvwDetails.StateImageList = Me.imlImages
        Me.tvwDetails.TabIndex = 0
        '
        'imlImages
        '
        Me.imlImages.Images.AddStrip(CType(resources.GetObject("imlImages.ImageStrip"), System.Drawing.Image))
        Me.imlImages.TransparentColor = System.Drawing.Color.Transparent
        Me.imlImages.Images.SetKeyName(0, "blank")
        Me.imlImages.Images.SetKeyName(1, "FileGroupError")
        Me.imlImages.Images.SetKeyName(2, "FileGroupWarning")
        Me.imlImages.Images.SetKeyName(3, "FileGroupNote")
        Me.imlImages.Images.SetKeyName(4, "Go")
        Me.imlImages.Images.SetKeyName(5, "SettingsIndex")
        Me.imlImages.Images.SetKeyName(6, "FileIndex")
        Me.imlImages.Images.SetKeyName(7, "AllFiles")
        Me.imlImages.Images.SetKeyName(8, "Folder")
        Me.imlImages.Images.SetKeyName(9, "Unknown")
        Me.imlImages.Images.SetKeyName(10, "ION")
        Me.imlImages.Images.SetKeyName(11, "Browse")
        Me.imlImages.Images.SetKeyName(12, "SuccessDatabase")
        Me.imlImages.Images.SetKeyName(13, "Database")
        Me.imlImages.Images.SetKeyName(14, "ErrorDatabase")
        Me.imlImages.Images.SetKeyName(15, "SuccessFiles")
        Me.imlImages.Images.SetKeyName(16, "SuccessExchange")
        Me.imlImages.Images.SetKeyName(17, "SkippedFiles")
        Me.imlImages.Images.SetKeyName(18, "ExchangeServer")
        Me.imlImages.Images.SetKeyName(19, "StorageGroup")
        Me.imlImages.Images.SetKeyName(20, "SystemStateSuccess")
        Me.imlImages.Images.SetKeyName(21, "SystemStateError")
        Me.imlImages.Images.SetKeyName(22, "PendingFiles")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Index Folder  :"
        '
        'txtFileName
        '
        Me.txtFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFileName.Location = New System.Drawing.Point(98, 37)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(625, 22)
        Me.txtFileName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(492, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 35
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(362, 43)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "Total Files  :"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(492, 71)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(0, 13)
        Me.Label10.TabIndex = 33
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(362, 71)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 13)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = "File Errors  :"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(492, 98)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(0, 13)
        Me.Label19.TabIndex = 31
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(362, 99)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(83, 13)
        Me.Label20.TabIndex = 30
        Me.Label20.Text = "Success Rate  :"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(492, 15)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(0, 13)
        Me.Label21.TabIndex = 29
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(362, 15)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(73, 13)
        Me.Label22.TabIndex = 28
        Me.Label22.Text = "Time Taken  :"
        '
        'lblOwningJobName
        '
        Me.lblOwningJobName.AutoSize = True
        Me.lblOwningJobName.Location = New System.Drawing.Point(8, 270)
        Me.lblOwningJobName.Name = "lblOwningJobName"
        Me.lblOwningJobName.Size = New System.Drawing.Size(103, 13)
        Me.lblOwningJobName.TabIndex = 27
        Me.lblOwningJobName.Text = "Owning Job Name  :"
        Me.lblOwningJobName.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(8, 239)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(66, 13)
        Me.Label23.TabIndex = 26
        Me.Label23.Text = "Encryption  :"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(8, 211)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(76, 13)
        Me.Label24.TabIndex = 25
        Me.Label24.Text = "Compression  :"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(8, 183)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(94, 13)
        Me.Label25.TabIndex = 24
        Me.Label25.Text = "Output File Type  :"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(8, 155)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(80, 13)
        Me.Label26.TabIndex = 23
        Me.Label26.Text = "Backup Type  :"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(8, 127)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(46, 13)
        Me.Label27.TabIndex = 22
        Me.Label27.Text = "Status  :"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(8, 99)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(69, 13)
        Me.Label28.TabIndex = 21
        Me.Label28.Text = "Destination  :"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Blue
        Me.Label29.Location = New System.Drawing.Point(138, 43)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(0, 13)
        Me.Label29.TabIndex = 20
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.Blue
        Me.Label30.Location = New System.Drawing.Point(138, 71)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(0, 13)
        Me.Label30.TabIndex = 19
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Blue
        Me.Label31.Location = New System.Drawing.Point(138, 127)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(0, 13)
        Me.Label31.TabIndex = 17
        '
        'lblOutputType
        '
        Me.lblOutputType.AutoSize = True
        Me.lblOutputType.ForeColor = System.Drawing.Color.Blue
        Me.lblOutputType.Location = New System.Drawing.Point(138, 183)
        Me.lblOutputType.Name = "lblOutputType"
        Me.lblOutputType.Size = New System.Drawing.Size(0, 13)
        Me.lblOutputType.TabIndex = 16
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.Blue
        Me.Label32.Location = New System.Drawing.Point(138, 211)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(0, 13)
        Me.Label32.TabIndex = 14
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(138, 239)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(0, 13)
        Me.Label33.TabIndex = 13
        '
        'lblOwningJob
        '
        Me.lblOwningJob.AutoSize = True
        Me.lblOwningJob.ForeColor = System.Drawing.Color.Blue
        Me.lblOwningJob.Location = New System.Drawing.Point(138, 270)
        Me.lblOwningJob.Name = "lblOwningJob"
        Me.lblOwningJob.Size = New System.Drawing.Size(0, 13)
        Me.lblOwningJob.TabIndex = 12
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(8, 71)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(61, 13)
        Me.Label34.TabIndex = 11
        Me.Label34.Text = "End Time  :"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(8, 43)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(64, 13)
        Me.Label35.TabIndex = 10
        Me.Label35.Text = "Start Time  :"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(8, 15)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(84, 13)
        Me.Label36.TabIndex = 8
        Me.Label36.Text = "Backup Name  :"
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.ImageKey = "Browse"
        Me.btnBrowse.ImageList = Me.imlImages
        Me.btnBrowse.Location = New System.Drawing.Point(756, 34)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(28, 26)
        Me.btnBrowse.TabIndex = 3
        Me.btnBrowse.UseVisualStyleBackColor = True
        '
        'btnLoad
        '
        Me.btnLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoad.Enabled = False
        Me.btnLoad.Image = CType(resources.GetObject("btnLoad.Image"), System.Drawing.Image)
        Me.btnLoad.Location = New System.Drawing.Point(729, 34)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(28, 26)
        Me.btnLoad.TabIndex = 2
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 524)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(787, 22)
        Me.StatusStrip1.TabIndex = 5
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbBrowse, Me.tsbLoad, Me.tsbSaveToTextFile})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(787, 25)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbBrowse
        '
        Me.tsbBrowse.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbBrowse.Image = CType(resources.GetObject("tsbBrowse.Image"), System.Drawing.Image)
        Me.tsbBrowse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBrowse.Name = "tsbBrowse"
        Me.tsbBrowse.Size = New System.Drawing.Size(23, 22)
        Me.tsbBrowse.ToolTipText = "Browse to a job"
        '
        'tsbLoad
        '
        Me.tsbLoad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbLoad.Image = CType(resources.GetObject("tsbLoad.Image"), System.Drawing.Image)
        Me.tsbLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoad.Name = "tsbLoad"
        Me.tsbLoad.Size = New System.Drawing.Size(23, 22)
        Me.tsbLoad.ToolTipText = "Load the job"
        '
        'tsbSaveToTextFile
        '
        Me.tsbSaveToTextFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveToTextFile.Image = CType(resources.GetObject("tsbSaveToTextFile.Image"), System.Drawing.Image)
        Me.tsbSaveToTextFile.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveToTextFile.Name = "tsbSaveToTextFile"
        Me.tsbSaveToTextFile.Size = New System.Drawing.Size(23, 22)
        Me.tsbSaveToTextFile.ToolTipText = "Save log to text file"
        '
        'frmJobViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(787, 546)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbcViewer)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmJobViewer"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Viewer"
        Me.tbcViewer.ResumeLayout(False)
        Me.tabAwaiting.ResumeLayout(False)
        Me.tabAwaiting.PerformLayout()
        Me.tabBackupSummary.ResumeLayout(False)
        Me.tabBackupSummary.PerformLayout()
        Me.tabRestore.ResumeLayout(False)
        Me.tabRestore.PerformLayout()
        Me.tabDetails.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
