' Fills a read-only summary dialog from one Job before the dialog is shown. The ShowDialog
' overload disables Save and Close, forces the controls to be created, runs
' PopulateControlsFromJob, re-enables the buttons and then shows the base modal dialog.
' PopulateControlsFromJob sets shared visibility first. It then calls one Populate helper per
' section, and each helper turns job enums, counts and related objects into label text, with
' Application.DoEvents between steps. The global settings and remote station stored by the
' constructor decide whether SQL/Exchange rows and monitoring state appear, and how transfer
' destinations are looked up.
Imports System.Threading
Partial Public Class frmFullView
    Inherits System.Windows.Forms.Form

    Private WithEvents imlState As System.Windows.Forms.ImageList

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Only stores the four arguments in fields after designer setup. No job data reaches the
    ''' controls until ShowDialog runs the populate step, so until then the labels keep their
    ''' designer values.
    ''' </summary>
    Friend Sub New(ByVal objJob As Job, ByVal objGS As GlobalSettings, ByVal rmsIONengine As RemoteStation, ByVal objWizard As frmWizardGUI)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call

        m_objGlobalSettings = objGS
        m_objJob = objJob
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard

    End Sub

#End Region

#Region " Windows Form Designer generated code / Public Methods "

    ''' <summary>
    ''' Calls made through a frmFullView reference with an owner reach this version, which fills
    ''' every control from the stored job before the modal dialog appears.
    ''' </summary>
    Friend Overloads Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult

        ' Progress form built with a caption and a value of 10; here it is only hidden and
        ' released in the Finally block.
        Dim objProg As New frmProgress("Loading job settings...", 10)

        Try

            ' Disable the save and close buttons to prevent saving until we have completed the populating of the controls
            ' to prevent changes being saved to the actual job structure because of rounding errors
            upbClose.Enabled = False
            upbSave.Enabled = False

            ' CenterScreen is in effect while the handle is created below, and is replaced by
            ' CenterParent just before the modal show.
            Me.StartPosition = FormStartPosition.CenterScreen
            ' Creating the handle forces the form's controls to exist, so the populate step can
            ' set layout and text on them. (A form shown and hidden again before ShowDialog takes
            ' no input on Mono.)
            Me.CreateControl()
            ' Populating runs synchronously on the UI thread, but its DoEvents calls let queued
            ' messages, including button clicks, be processed mid-load. The buttons must stay
            ' disabled until this returns.
            Me.PopulateControlsFromJob(m_objJob)
            ' CenterParent is set before ShowDialog so the dialog centres on the owner.
            Me.StartPosition = FormStartPosition.CenterParent

            ' Re-enable the save and close buttons
            upbClose.Enabled = True
            upbSave.Enabled = True

            ' The Finally block runs only after this modal call returns, that is after the user
            ' closes the dialog, or straight away if populating throws, in which case the
            ' exception still reaches the caller.
            Return MyBase.ShowDialog(owner)
        Finally
            objProg.Hide()
            objProg = Nothing
        End Try

    End Function

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' An empty description shows a placeholder. Differential, incremental and
    ''' local-backup-transfer captions read ParentJob.Name, so those jobs need a parent job. A type
    ''' or subtype not matched here leaves lblJobType unchanged.
    ''' </summary>
    Private Sub PopulateJobInfo(ByVal objJob As Job)

        With objJob
            Me.lblJobName.Text = .Name
            If .Description = "" Then
                Me.lblJobDescription.Text = "[None Given]"
            Else
                Me.lblJobDescription.Text = .Description
            End If

            If objJob.Type = Job.JobTypes.Backup Then
                If .BackupType = Job.BackupTypes.Full Then
                    Me.lblJobType.Text = "Full Backup"
                ElseIf .BackupType = Job.BackupTypes.Differential Then
                    Me.lblJobType.Text = "Differential Backup (of " & .ParentJob.Name & ")"
                ElseIf .BackupType = Job.BackupTypes.Incremental Then
                    Me.lblJobType.Text = "Incremental Backup (of " & .ParentJob.Name & ")"
                End If
            ElseIf objJob.Type = Job.JobTypes.Transfer Then
                If .TransferType = MessageTranslator.TransferTypes.File Then
                    Me.lblJobType.Text = "File Transfer"
                ElseIf .TransferType = MessageTranslator.TransferTypes.BackupJob Then
                    Me.lblJobType.Text = "Transfer of Local Backup (" & .ParentJob.Name & ")"
                End If
            End If

        End With

    End Sub

    ''' <summary>
    ''' Backup jobs show their destination path and naming convention directly. Transfer jobs
    ''' resolve DestinationStationID through a StoredStations lookup on the stored remote station
    ''' and show its name with its external IP. Any lookup result other than Success shows an error
    ''' placeholder, and the naming convention reads N/A.
    ''' </summary>
    Private Sub PopulateDestinationInfo(ByVal objJob As Job)

        With objJob

            If objJob.Type = Job.JobTypes.Backup Then
                Me.lblDestination.Text = .Destination
                Me.lblNamingConvention.Text = .NamingConvention
            ElseIf objJob.Type = Job.JobTypes.Transfer Then

                Dim objSes As New StoredStations(m_rmsIONengine)
                If objSes.SetByID(.DestinationStationID) = BaseObj.ReturnValue.Success Then
                    Me.lblDestination.Text = objSes.Name & " [IP = " & objSes.ExternalIP & "]"
                Else
                    Me.lblDestination.Text = "[Error retrieving name]"
                End If
                Me.lblNamingConvention.Text = "N/A"

            End If

        End With

    End Sub

    ''' <summary>
    ''' Builds one schedule sentence: unscheduled jobs show Manually Run, and a schedule type not
    ''' handled below blanks the label.
    ''' </summary>
    Private Sub PopulateScheduleInfo(ByVal objJob As Job)

        With objJob

            ' Schedule
            If .Scheduled Then
                Select Case .ScheduleType

                    Case Job.ScheduleTypes.Hourly
                        Me.lblSchedule.Text = "Every " & .ScheduleInterval.ToString & " hours"

                        ' The day suffix is appended only when at least one weekday is unchecked.
                        ' With an interval of 4, all seven days give "Every 4 hours", while Monday
                        ' and Wednesday only give "Every 4 hours on Monday, Wednesday".
                        If Not .Sunday Or Not .Monday Or Not .Tuesday Or Not .Wednesday Or Not .Thursday Or Not .Friday Or Not .Saturday Then
                            Dim dayList As New ArrayList
                            If .Sunday Then dayList.Add("Sunday")
                            If .Monday Then dayList.Add("Monday")
                            If .Tuesday Then dayList.Add("Tuesday")
                            If .Wednesday Then dayList.Add("Wednesday")
                            If .Thursday Then dayList.Add("Thursday")
                            If .Friday Then dayList.Add("Friday")
                            If .Saturday Then dayList.Add("Saturday")

                            Dim strDayStr As String = ""
                            ' Joins the names with ", " between items but not after the last one.
                            For i As Integer = 0 To dayList.Count - 1
                                strDayStr &= dayList.Item(i).ToString
                                If i < dayList.Count - 1 Then strDayStr &= ", "
                            Next

                            Me.lblSchedule.Text &= " on " & strDayStr
                        End If

                    Case Job.ScheduleTypes.Daily
                        ' All seven days collapse to "Every day" and Monday to Friday without the
                        ' weekend to "Every weekday". Any other combination falls through to the
                        ' explicit day list.
                        If .Sunday And .Monday And .Tuesday And .Wednesday And .Thursday And .Friday And .Saturday Then
                            Me.lblSchedule.Text = "Every day at " & .ScheduleTime.ToShortTimeString
                        ElseIf Not .Sunday And .Monday And .Tuesday And .Wednesday And .Thursday And .Friday And Not .Saturday Then
                            Me.lblSchedule.Text = "Every weekday at " & .ScheduleTime.ToShortTimeString
                        Else
                            Dim dayList As New ArrayList
                            If .Sunday Then dayList.Add("Sunday")
                            If .Monday Then dayList.Add("Monday")
                            If .Tuesday Then dayList.Add("Tuesday")
                            If .Wednesday Then dayList.Add("Wednesday")
                            If .Thursday Then dayList.Add("Thursday")
                            If .Friday Then dayList.Add("Friday")
                            If .Saturday Then dayList.Add("Saturday")

                            ' A single selected day is worded as weekly, e.g. Friday only gives
                            ' "Weekly on Friday at" plus the short time in the current culture's
                            ' format. Two or more days are joined as in the hourly case and worded
                            ' "Daily on ...".
                            If dayList.Count = 1 Then
                                Me.lblSchedule.Text = "Weekly on " & dayList.Item(0).ToString & " at " & .ScheduleTime.ToShortTimeString
                            Else
                                Dim strDayStr As String = ""
                                For i As Integer = 0 To dayList.Count - 1
                                    strDayStr &= dayList.Item(i).ToString
                                    If i < dayList.Count - 1 Then strDayStr &= ", "
                                Next
                                Me.lblSchedule.Text = "Daily on " & strDayStr & " at " & .ScheduleTime.ToShortTimeString
                            End If
                        End If

                    Case Job.ScheduleTypes.Monthly
                        ' For monthly jobs ScheduleInterval holds the day of the month, and 31 is
                        ' shown as the last day of the month. Any other value, e.g. 15, reads
                        ' "Monthly on day 15 at" plus the time.
                        If .ScheduleInterval = 31 Then
                            Me.lblSchedule.Text = "Monthly on the last day of the month at " & .ScheduleTime.ToShortTimeString
                        Else
                            Me.lblSchedule.Text = "Monthly on day " & .ScheduleInterval & " at " & .ScheduleTime.ToShortTimeString
                        End If

                    Case Job.ScheduleTypes.AutoOwner
                        ' AutoOwner jobs run after their parent backup, so ParentJob must be set
                        ' for this caption.
                        Me.lblSchedule.Text = "After its owning backup runs - [" & .ParentJob.Name & "]"

                    Case Else
                        Me.lblSchedule.Text = ""

                End Select

            Else
                Me.lblSchedule.Text = "Manually Run"
            End If

        End With

    End Sub

    ''' <summary>
    ''' Maps each of the five ThreadPriority values to a readable caption.
    ''' </summary>
    Private Sub PopulateProcessorInfo(ByVal objJob As Job)

        With objJob
            ' Priorities
            Select Case .ProcessPriority
                Case Threading.ThreadPriority.AboveNormal : Me.lblProcessorPriority.Text = "Above Normal"
                Case Threading.ThreadPriority.BelowNormal : Me.lblProcessorPriority.Text = "Below Normal"
                Case Threading.ThreadPriority.Highest : Me.lblProcessorPriority.Text = "Highest"
                Case Threading.ThreadPriority.Lowest : Me.lblProcessorPriority.Text = "Lowest"
                Case Threading.ThreadPriority.Normal : Me.lblProcessorPriority.Text = "Normal"
            End Select
        End With

    End Sub

    Private Sub PopulateSQLserver(ByVal objJob As Job)

        With objJob

            ' When SQL Server is allowed globally, the first two rows of tlpMiddle get a height of
            ' 65 and the SQL and Exchange panels are shown. Otherwise both rows collapse to 0 and
            ' the panels are hidden, so the layout closes the gap they would leave.
            If Me.m_objGlobalSettings.AllowSQLServer Then

                Me.tlpMiddle.RowStyles(0).Height = 65
                Me.tlpMiddle.RowStyles(1).Height = 65

                Me.tlpSQLServer.Visible = True
                Me.tlpExchange.Visible = True

                If .DatabaseServers.Count = 0 Then
                    Me.lblSQLServer.Text = "Not Configured"
                Else
                    Me.lblSQLServer.Text = .DatabaseServers.ServerName
                    ' Singular or plural wording by database count: one gives "ServerName (1
                    ' database)", three give "(3 databases)" and zero gives "(0 databases)".
                    If .DatabaseServers.Databases.Count = 1 Then
                        Me.lblSQLServer.Text &= " (" & .DatabaseServers.Databases.Count & " database)"
                    Else
                        Me.lblSQLServer.Text &= " (" & .DatabaseServers.Databases.Count & " databases)"
                    End If
                End If
                If .ExchangeServers.Count = 0 Then
                    Me.lblExchange.Text = "Not Configured"
                Else
                    Me.lblExchange.Text = .ExchangeServers.ServerName
                End If
            Else

                Me.tlpMiddle.RowStyles(0).Height = 0
                Me.tlpMiddle.RowStyles(1).Height = 0

                Me.tlpSQLServer.Visible = False
                Me.tlpExchange.Visible = False

            End If
        End With

    End Sub

    ''' <summary>
    ''' Outlook reads as configured, in bold, only when the job has programs and Program equals
    ''' Outlook. With no programs, the label is reset to "Not configured" in a new regular-style
    ''' font.
    ''' </summary>
    Private Sub PopulateOutlook(ByVal objJob As Job)

        With objJob
            If .Programs.Count > 0 Then
                If .Programs.Program = JobPrograms.Programs.Outlook Then
                    Me.lblOutlook.Text = "Configured"
                    Me.lblOutlook.Font = New Font(lblOutlook.Font, FontStyle.Bold)
                End If
            Else
                Me.lblOutlook.Text = "Not configured"
                Me.lblOutlook.Font = New Font(lblOutlook.Font, FontStyle.Regular)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Only SameAsOriginal and Zip are handled. Non-zip output has no compression or encryption, so
    ''' both show None. For Zip, the zip library's compression level and encryption enums are mapped
    ''' to captions, and an unmatched value leaves that label unchanged.
    ''' </summary>
    Private Sub PopulateOutputInfo(ByVal objJob As Job)

        With objJob
            ' Output type
            Select Case .OutputFileType
                Case MessageTranslator.OutputFileTypes.SameAsOriginal
                    Me.lblOutputType.Text = "Same as Original"
                    Me.lblCompression.Text = "None"
                    Me.lblEncryption.Text = "None"
                Case MessageTranslator.OutputFileTypes.Zip
                    Me.lblOutputType.Text = "Zip"
                    Select Case .Compression
                        Case Dart.PowerTCP.Zip.CompressionLevel.maximum : Me.lblCompression.Text = "Best (slow)"
                        Case Dart.PowerTCP.Zip.CompressionLevel.normal : Me.lblCompression.Text = "Normal"
                        Case Dart.PowerTCP.Zip.CompressionLevel.fast : Me.lblCompression.Text = "Fast"
                    End Select
                    Select Case .Encryption
                        Case Dart.PowerTCP.Zip.Encryption.aes128 : Me.lblEncryption.Text = "AES 128 bit"
                        Case Dart.PowerTCP.Zip.Encryption.aes192 : Me.lblEncryption.Text = "AES 192 bit"
                        Case Dart.PowerTCP.Zip.Encryption.aes256 : Me.lblEncryption.Text = "AES 256 bit"
                        Case Dart.PowerTCP.Zip.Encryption.none : Me.lblEncryption.Text = "None"
                        Case Dart.PowerTCP.Zip.Encryption.standard : Me.lblEncryption.Text = "Standard"
                    End Select
            End Select
        End With

    End Sub

    ''' <summary>
    ''' PurgeValue is a backup count for ByCount and a number of days for ByDate. A count of 1 gets
    ''' its own wording, 5 reads "Keep the last 5 backups", and ByDate with 30 reads "Keep backups
    ''' for 30 days".
    ''' </summary>
    Private Sub PopulatePurgeRule(ByVal objJob As Job)

        With objJob

            ' Purge rule
            Select Case .PurgeRule
                Case Job.PurgeRules.ByCount
                    If .PurgeValue = 1 Then
                        Me.lblPurgeRule.Text = "Keep only the most recent backup"
                    Else
                        Me.lblPurgeRule.Text = "Keep the last " & .PurgeValue & " backups"
                    End If
                Case Job.PurgeRules.ByDate : Me.lblPurgeRule.Text = "Keep backups for " & .PurgeValue & " days"
                Case Job.PurgeRules.None : Me.lblPurgeRule.Text = "Manually remove"
            End Select
        End With

    End Sub

    Private Sub PopulatePowerOptions(ByVal objJob As Job)

        With objJob

            Select Case .PowerOption
                Case Job.PowerOptions.Hibernate : Me.lblPowerOption.Text = "Hibernate"
                Case Job.PowerOptions.Lock : Me.lblPowerOption.Text = "Lock"
                Case Job.PowerOptions.None : Me.lblPowerOption.Text = "None"
                Case Job.PowerOptions.Logoff : Me.lblPowerOption.Text = "Log off"
                Case Job.PowerOptions.Restart : Me.lblPowerOption.Text = "Restart"
                Case Job.PowerOptions.Shutdown : Me.lblPowerOption.Text = "Shutdown"
                Case Job.PowerOptions.Suspend : Me.lblPowerOption.Text = "Suspend"
            End Select

        End With

    End Sub

    ''' <summary>
    ''' Commands are shown only as a count, with zero displayed as None rather than 0.
    ''' </summary>
    Private Sub PopulateCommandInfo(ByVal objJob As Job)

        If objJob.Commands.Count = 0 Then
            Me.lblCommands.Text = "None"
        Else
            Me.lblCommands.Text = objJob.Commands.Count.ToString
        End If

    End Sub

    ''' <summary>
    ''' Same count-or-None display as commands, applied to the exclude rules.
    ''' </summary>
    Private Sub PopulateExcludeRuleInfo(ByVal objJob As Job)

        If objJob.ExcludeRules.Count = 0 Then
            Me.lblExcludeRules.Text = "None"
        Else
            Me.lblExcludeRules.Text = objJob.ExcludeRules.Count.ToString
        End If

    End Sub

    ''' <summary>
    ''' Order matters: naming-convention visibility is set first, then each section helper runs,
    ''' then verification, status and monitoring, then the file tree, and last and next run at the
    ''' end. Each DoEvents lets pending UI messages run between steps of a potentially slow load.
    ''' </summary>
    Private Overloads Sub PopulateControlsFromJob(ByVal objJob As Job)

        ' Need to determine whether to show naming convention
        If objJob.Type = Job.JobTypes.Backup Then
            Me.lblNamingConvention.Visible = True
            Me.lblNamingConventionLabel.Visible = True
        Else
            Me.lblNamingConvention.Visible = False
            Me.lblNamingConventionLabel.Visible = False
        End If


        Application.DoEvents()
        Me.PopulateJobInfo(objJob)

        Application.DoEvents()
        Me.PopulateDestinationInfo(objJob)

        Application.DoEvents()
        Me.PopulateScheduleInfo(objJob)

        Application.DoEvents()
        Me.PopulateProcessorInfo(objJob)

        Application.DoEvents()
        Me.PopulateSQLserver(objJob)

        Application.DoEvents()
        Me.PopulateOutlook(objJob)

        Application.DoEvents()
        PopulateOutputInfo(objJob)

        Application.DoEvents()
        PopulatePurgeRule(objJob)

        Application.DoEvents()
        Me.PopulatePowerOptions(objJob)

        Application.DoEvents()
        Me.PopulateCommandInfo(objJob)

        Application.DoEvents()
        Me.PopulateExcludeRuleInfo(objJob)

        Application.DoEvents()

        With objJob

            ' Only AllFiles counts as verification On; every other mode displays Off.
            If .VerificationMode = Job.VerificationModes.AllFiles Then
                Me.lblVerification.Text = "On"
            Else
                Me.lblVerification.Text = "Off"
            End If

            ' Any status other than Active is shown as Inactive.
            If .Status = Job.JobStatuses.Active Then
                Me.lblStatus.Text = "Active"
            Else
                Me.lblStatus.Text = "Inactive"
            End If

            Application.DoEvents()

            ' Monitoring state
            ' label and button on the summary page only
            If m_objGlobalSettings.Monitored Then
                ' The job's own flag is consulted only when monitoring is enabled globally.
                ' Otherwise the job reads INACTIVE in red and the button offers Turn On, whatever
                ' the job's flag says.
                If .Monitored = Job.MonitorFlags.Monitored Then
                    Me.lblMonitoring.Text = "ACTIVE"
                    Me.lblMonitoring.ForeColor = Color.Black
                    Me.btnEditMonitoring.Text = "Turn Off"
                Else
                    Me.lblMonitoring.Text = "INACTIVE"
                    Me.lblMonitoring.ForeColor = Color.Red
                    Me.btnEditMonitoring.Text = "Turn On"
                End If
            Else
                Me.lblMonitoring.Text = "INACTIVE"
                Me.lblMonitoring.ForeColor = Color.Red
                Me.btnEditMonitoring.Text = "Turn On"
            End If

        End With

        ' Rebuild on the tree control is called before PopulateTreeViewFromJob fills it below, so
        ' this call must stay ahead of the fill.
        Me.utvFiles.Rebuild(True, True, True, True)

        ' Files/folders to backup must be populated here because they need the master file list to
        ' be loaded
        Application.DoEvents()
        ' A job with a parent (ParentJobID not 0) shows the parent job's file selection in a
        ' disabled tree, so the selection cannot be changed from this job. A standalone job shows
        ' its own files in an enabled tree.
        If objJob.ParentJobID <> 0 Then
            Me.utvFiles.Enabled = False
            Me.PopulateTreeViewFromJob(Me.utvFiles, objJob.ParentJob, objJob.ParentJob.Files, True)
        Else
            Me.utvFiles.Enabled = True
            Me.PopulateTreeViewFromJob(Me.utvFiles, objJob, objJob.Files, True)
        End If

        Application.DoEvents()

        With objJob
            ' Last run
            If .LastRan.Year = 1900 Then
                Me.lblLastRun.Text = "Never"
            Else
                Me.lblLastRun.Text = .LastRan.ToString
            End If

            ' Next run
            Me.lblNextRun.Text = frmWizardGUI.DetermineNextRunForJob(objJob)
        End With

        ' Final DoEvents so the last label updates are processed before ShowDialog re-enables the
        ' buttons and opens the dialog.
        Application.DoEvents()

    End Sub


#End Region

End Class
