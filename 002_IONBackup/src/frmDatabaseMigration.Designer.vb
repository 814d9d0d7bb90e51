<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseMigration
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
        Me.btnProcess = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblJobPrograms = New System.Windows.Forms.Label
        Me.pbrPrograms = New System.Windows.Forms.ProgressBar
        Me.lblExchange = New System.Windows.Forms.Label
        Me.pbrExchange = New System.Windows.Forms.ProgressBar
        Me.lblSQLServer = New System.Windows.Forms.Label
        Me.pbrDatabases = New System.Windows.Forms.ProgressBar
        Me.lblEvents = New System.Windows.Forms.Label
        Me.pbrEvents = New System.Windows.Forms.ProgressBar
        Me.lblJobFiles = New System.Windows.Forms.Label
        Me.pbrJobFiles = New System.Windows.Forms.ProgressBar
        Me.lblGlobalSettings = New System.Windows.Forms.Label
        Me.pbrGlobalSettings = New System.Windows.Forms.ProgressBar
        Me.lblExcludeRules = New System.Windows.Forms.Label
        Me.pbrJobExcludeRules = New System.Windows.Forms.ProgressBar
        Me.lblCommands = New System.Windows.Forms.Label
        Me.pbrPrePostCommands = New System.Windows.Forms.ProgressBar
        Me.lblTransferJobs = New System.Windows.Forms.Label
        Me.pbrTransferJobs = New System.Windows.Forms.ProgressBar
        Me.lblBackupJobs = New System.Windows.Forms.Label
        Me.pbrBackupJobs = New System.Windows.Forms.ProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnProcess
        '
        Me.btnProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnProcess.Location = New System.Drawing.Point(35, 376)
        Me.btnProcess.Name = "btnProcess"
        Me.btnProcess.Size = New System.Drawing.Size(424, 26)
        Me.btnProcess.TabIndex = 2
        Me.btnProcess.Text = "Start"
        Me.btnProcess.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblJobPrograms)
        Me.GroupBox1.Controls.Add(Me.pbrPrograms)
        Me.GroupBox1.Controls.Add(Me.lblExchange)
        Me.GroupBox1.Controls.Add(Me.pbrExchange)
        Me.GroupBox1.Controls.Add(Me.lblSQLServer)
        Me.GroupBox1.Controls.Add(Me.pbrDatabases)
        Me.GroupBox1.Controls.Add(Me.lblEvents)
        Me.GroupBox1.Controls.Add(Me.pbrEvents)
        Me.GroupBox1.Controls.Add(Me.lblJobFiles)
        Me.GroupBox1.Controls.Add(Me.pbrJobFiles)
        Me.GroupBox1.Controls.Add(Me.lblGlobalSettings)
        Me.GroupBox1.Controls.Add(Me.pbrGlobalSettings)
        Me.GroupBox1.Controls.Add(Me.lblExcludeRules)
        Me.GroupBox1.Controls.Add(Me.pbrJobExcludeRules)
        Me.GroupBox1.Controls.Add(Me.lblCommands)
        Me.GroupBox1.Controls.Add(Me.pbrPrePostCommands)
        Me.GroupBox1.Controls.Add(Me.lblTransferJobs)
        Me.GroupBox1.Controls.Add(Me.pbrTransferJobs)
        Me.GroupBox1.Controls.Add(Me.lblBackupJobs)
        Me.GroupBox1.Controls.Add(Me.pbrBackupJobs)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(469, 339)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Migration Progress"
        '
        'lblJobPrograms
        '
        Me.lblJobPrograms.AutoSize = True
        Me.lblJobPrograms.Location = New System.Drawing.Point(21, 83)
        Me.lblJobPrograms.Name = "lblJobPrograms"
        Me.lblJobPrograms.Size = New System.Drawing.Size(71, 13)
        Me.lblJobPrograms.TabIndex = 4
        Me.lblJobPrograms.Text = "Job Programs"
        '
        'pbrPrograms
        '
        Me.pbrPrograms.Location = New System.Drawing.Point(24, 99)
        Me.pbrPrograms.Name = "pbrPrograms"
        Me.pbrPrograms.Size = New System.Drawing.Size(424, 12)
        Me.pbrPrograms.TabIndex = 5
        '
        'lblExchange
        '
        Me.lblExchange.AutoSize = True
        Me.lblExchange.Location = New System.Drawing.Point(21, 145)
        Me.lblExchange.Name = "lblExchange"
        Me.lblExchange.Size = New System.Drawing.Size(116, 13)
        Me.lblExchange.TabIndex = 8
        Me.lblExchange.Text = "Job Exchange Settings"
        '
        'pbrExchange
        '
        Me.pbrExchange.Location = New System.Drawing.Point(24, 161)
        Me.pbrExchange.Name = "pbrExchange"
        Me.pbrExchange.Size = New System.Drawing.Size(424, 12)
        Me.pbrExchange.TabIndex = 9
        '
        'lblSQLServer
        '
        Me.lblSQLServer.AutoSize = True
        Me.lblSQLServer.Location = New System.Drawing.Point(21, 114)
        Me.lblSQLServer.Name = "lblSQLServer"
        Me.lblSQLServer.Size = New System.Drawing.Size(152, 13)
        Me.lblSQLServer.TabIndex = 6
        Me.lblSQLServer.Text = "SQL Server Database Settings"
        '
        'pbrDatabases
        '
        Me.pbrDatabases.Location = New System.Drawing.Point(24, 130)
        Me.pbrDatabases.Name = "pbrDatabases"
        Me.pbrDatabases.Size = New System.Drawing.Size(424, 12)
        Me.pbrDatabases.TabIndex = 7
        '
        'lblEvents
        '
        Me.lblEvents.AutoSize = True
        Me.lblEvents.Location = New System.Drawing.Point(21, 300)
        Me.lblEvents.Name = "lblEvents"
        Me.lblEvents.Size = New System.Drawing.Size(61, 13)
        Me.lblEvents.TabIndex = 27
        Me.lblEvents.Text = "Event Data"
        '
        'pbrEvents
        '
        Me.pbrEvents.Location = New System.Drawing.Point(24, 316)
        Me.pbrEvents.Name = "pbrEvents"
        Me.pbrEvents.Size = New System.Drawing.Size(424, 12)
        Me.pbrEvents.TabIndex = 25
        '
        'lblJobFiles
        '
        Me.lblJobFiles.AutoSize = True
        Me.lblJobFiles.Location = New System.Drawing.Point(21, 238)
        Me.lblJobFiles.Name = "lblJobFiles"
        Me.lblJobFiles.Size = New System.Drawing.Size(48, 13)
        Me.lblJobFiles.TabIndex = 14
        Me.lblJobFiles.Text = "Job Files"
        '
        'pbrJobFiles
        '
        Me.pbrJobFiles.Location = New System.Drawing.Point(24, 254)
        Me.pbrJobFiles.Name = "pbrJobFiles"
        Me.pbrJobFiles.Size = New System.Drawing.Size(424, 12)
        Me.pbrJobFiles.TabIndex = 15
        '
        'lblGlobalSettings
        '
        Me.lblGlobalSettings.AutoSize = True
        Me.lblGlobalSettings.Location = New System.Drawing.Point(21, 269)
        Me.lblGlobalSettings.Name = "lblGlobalSettings"
        Me.lblGlobalSettings.Size = New System.Drawing.Size(78, 13)
        Me.lblGlobalSettings.TabIndex = 18
        Me.lblGlobalSettings.Text = "Global Settings"
        '
        'pbrGlobalSettings
        '
        Me.pbrGlobalSettings.Location = New System.Drawing.Point(24, 285)
        Me.pbrGlobalSettings.Name = "pbrGlobalSettings"
        Me.pbrGlobalSettings.Size = New System.Drawing.Size(424, 12)
        Me.pbrGlobalSettings.TabIndex = 19
        '
        'lblExcludeRules
        '
        Me.lblExcludeRules.AutoSize = True
        Me.lblExcludeRules.Location = New System.Drawing.Point(21, 207)
        Me.lblExcludeRules.Name = "lblExcludeRules"
        Me.lblExcludeRules.Size = New System.Drawing.Size(95, 13)
        Me.lblExcludeRules.TabIndex = 12
        Me.lblExcludeRules.Text = "Job Exclude Rules"
        '
        'pbrJobExcludeRules
        '
        Me.pbrJobExcludeRules.Location = New System.Drawing.Point(24, 223)
        Me.pbrJobExcludeRules.Name = "pbrJobExcludeRules"
        Me.pbrJobExcludeRules.Size = New System.Drawing.Size(424, 12)
        Me.pbrJobExcludeRules.TabIndex = 13
        '
        'lblCommands
        '
        Me.lblCommands.AutoSize = True
        Me.lblCommands.Location = New System.Drawing.Point(21, 176)
        Me.lblCommands.Name = "lblCommands"
        Me.lblCommands.Size = New System.Drawing.Size(131, 13)
        Me.lblCommands.TabIndex = 10
        Me.lblCommands.Text = "Job Pre && Post Commands"
        '
        'pbrPrePostCommands
        '
        Me.pbrPrePostCommands.Location = New System.Drawing.Point(24, 192)
        Me.pbrPrePostCommands.Name = "pbrPrePostCommands"
        Me.pbrPrePostCommands.Size = New System.Drawing.Size(424, 12)
        Me.pbrPrePostCommands.TabIndex = 11
        '
        'lblTransferJobs
        '
        Me.lblTransferJobs.AutoSize = True
        Me.lblTransferJobs.Location = New System.Drawing.Point(21, 52)
        Me.lblTransferJobs.Name = "lblTransferJobs"
        Me.lblTransferJobs.Size = New System.Drawing.Size(71, 13)
        Me.lblTransferJobs.TabIndex = 2
        Me.lblTransferJobs.Text = "Transfer Jobs"
        '
        'pbrTransferJobs
        '
        Me.pbrTransferJobs.Location = New System.Drawing.Point(24, 68)
        Me.pbrTransferJobs.Name = "pbrTransferJobs"
        Me.pbrTransferJobs.Size = New System.Drawing.Size(424, 12)
        Me.pbrTransferJobs.TabIndex = 3
        '
        'lblBackupJobs
        '
        Me.lblBackupJobs.AutoSize = True
        Me.lblBackupJobs.Location = New System.Drawing.Point(21, 21)
        Me.lblBackupJobs.Name = "lblBackupJobs"
        Me.lblBackupJobs.Size = New System.Drawing.Size(69, 13)
        Me.lblBackupJobs.TabIndex = 0
        Me.lblBackupJobs.Text = "Backup Jobs"
        '
        'pbrBackupJobs
        '
        Me.pbrBackupJobs.Location = New System.Drawing.Point(24, 37)
        Me.pbrBackupJobs.Name = "pbrBackupJobs"
        Me.pbrBackupJobs.Size = New System.Drawing.Size(424, 12)
        Me.pbrBackupJobs.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 359)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(187, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "* Double-click red labels to view errors"
        '
        'frmDatabaseMigration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(489, 412)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnProcess)
        Me.MaximizeBox = False
        Me.Name = "frmDatabaseMigration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Version 2 Database Update"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnProcess As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblEvents As System.Windows.Forms.Label
    Friend WithEvents pbrEvents As System.Windows.Forms.ProgressBar
    Friend WithEvents lblJobFiles As System.Windows.Forms.Label
    Friend WithEvents pbrJobFiles As System.Windows.Forms.ProgressBar
    Friend WithEvents lblGlobalSettings As System.Windows.Forms.Label
    Friend WithEvents pbrGlobalSettings As System.Windows.Forms.ProgressBar
    Friend WithEvents lblExcludeRules As System.Windows.Forms.Label
    Friend WithEvents pbrJobExcludeRules As System.Windows.Forms.ProgressBar
    Friend WithEvents lblCommands As System.Windows.Forms.Label
    Friend WithEvents pbrPrePostCommands As System.Windows.Forms.ProgressBar
    Friend WithEvents lblTransferJobs As System.Windows.Forms.Label
    Friend WithEvents pbrTransferJobs As System.Windows.Forms.ProgressBar
    Friend WithEvents lblBackupJobs As System.Windows.Forms.Label
    Friend WithEvents pbrBackupJobs As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblExchange As System.Windows.Forms.Label
    Friend WithEvents pbrExchange As System.Windows.Forms.ProgressBar
    Friend WithEvents lblSQLServer As System.Windows.Forms.Label
    Friend WithEvents pbrDatabases As System.Windows.Forms.ProgressBar
    Friend WithEvents lblJobPrograms As System.Windows.Forms.Label
    Friend WithEvents pbrPrograms As System.Windows.Forms.ProgressBar
End Class
