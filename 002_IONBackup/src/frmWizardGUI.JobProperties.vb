' Fills a Job from the wizard's controls, turns naming-convention patterns into concrete names,
' and resets the job-editing and run-now controls between jobs. A few small helpers write to text
' boxes and progress bars and call Application.DoEvents so the change paints while the UI thread
' stays busy. ResetAllJobControls fills cboBackupType and cboBackupParentJob for the current
' m_enmCurrentSimpleViewJobType. PopulatePropertiesOfJobObject later reads the text the user left
' in those same combo boxes, so the reset has to run before a job is built. The file also brings
' messages that arrive on other threads onto the UI thread, through a delegate that matches
' DecipherMessage.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.Win32
Imports System.Security
Imports System.Data.OleDb
Imports System.Net.Sockets
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Microsoft.Win32.SafeHandles
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.DateAndTime

Imports ION_Backup.ION_Network

Imports System.Security.Cryptography
Imports System.Windows.Forms

Imports Dart.PowerTCP.Zip

Imports Microsoft.SqlServer.Management.Smo
Imports Microsoft.SqlServer.Management.Common

Imports ION_Backup.ION_Logger.Logger
Imports System.ServiceProcess
Imports System.Management

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form


#Region "Properties"

    'Throws exceptions
    Private Function PopulatePropertiesOfJobObject(ByVal objJob As Job, _
                                                   ByVal enmJobType As Job.JobTypes) As Job
        ' Writes straight into the Job passed in and returns that same reference. Any property
        ' whose controlling combo box holds text that no branch matches keeps whatever value the
        ' Job already had.
        With objJob
            ' A type that is neither Backup nor Transfer skips both blocks, and only the shared
            ' settings below are applied.
            If enmJobType = Job.JobTypes.Backup Then
                .Type = Job.JobTypes.Backup
                .Destination = txtJobDestination.Text
                If cboBackupType.Text = "Full" Then
                    .BackupType = Job.BackupTypes.Full
                    .ParentJobID = 0 'Reset back to zero
                Else
                    ' If the text matches none of the three backup types, BackupType is left as it
                    ' was, but a parent job is still looked up by name.
                    If cboBackupType.Text = "Differential" Then
                        .BackupType = Job.BackupTypes.Differential
                    ElseIf cboBackupType.Text = "Incremental" Then
                        .BackupType = Job.BackupTypes.Incremental
                    End If

                    ' Resolves the parent by the name shown in cboBackupParentJob, which
                    ' ResetAllJobControls fills with Full backup jobs only. The ID read back
                    ' depends on SetByName finding a row with that name.
                    Dim rmsBackupJob_Parent As New Job(m_rmsIONengine)
                    rmsBackupJob_Parent.SetByName(cboBackupParentJob.Text)
                    .ParentJobID = rmsBackupJob_Parent.ID
                End If
                ' The combo box holds only the date part of the pattern (see ResetAllJobControls).
                ' When appending is on, the job-name placeholder is put back in front with a
                ' single space, which rebuilds a full pattern for GetValueForNamingConvention.
                .NamingConvention = m_strCONVENTION_JOBNAME
                If chkJobNameAppendDate.Checked = True Then
                    .NamingConvention = (m_strCONVENTION_JOBNAME & " " & cboJobNamingConvention.Text)
                End If
            ElseIf enmJobType = Job.JobTypes.Transfer Then
                .Type = Job.JobTypes.Transfer
                ' The label's Tag must already hold a value that CInt can convert, or the
                ' conversion throws. This is one of the exceptions the header warns about.
                .DestinationStationID = CInt(lblJobCurrentSelectedRemoteStation.Tag)
                If cboBackupType.Text = "File" Then
                    .TransferType = MessageTranslator.TransferTypes.File
                    .ParentJobID = 0 'No parent job for a file transfer

                ElseIf cboBackupType.Text = "Transfer of Local Backup" Then
                    .TransferType = MessageTranslator.TransferTypes.BackupJob
                    Dim rmsBackupJob_Parent As New Job(m_rmsIONengine)
                    ' For a transfer, the parent list is filled with every Backup job of any
                    ' backup type, so a differential or incremental backup can be chosen here.
                    rmsBackupJob_Parent.SetByName(cboBackupParentJob.Text)
                    .ParentJobID = rmsBackupJob_Parent.ID
                End If
            End If

            ' Text that matches none of the three constants leaves OffSiteConnectType unchanged.
            Select Case cboOffsiteConnectType.Text
                Case m_strOFFSITE_CONNECT_TYPE_ALTERNATE_IP
                    .OffSiteConnectType = Job.OffSiteConnectTypes.AlternateIP

                Case m_strOFFSITE_CONNECT_TYPE_EXTERNAL_ONLY
                    .OffSiteConnectType = Job.OffSiteConnectTypes.ExternalIPOnly

                Case m_strOFFSITE_CONNECT_TYPE_INTERNAL_ONLY
                    .OffSiteConnectType = Job.OffSiteConnectTypes.InternalIPOnly

            End Select

            .Name = txtJobName.Text
            .Description = txtJobDescription.Text

            ' Monitoring is read from the confirm-page label text, compared without regard to
            ' case, rather than from a check box.
            If lblSimpleConfirmMonitoringState.Text.ToUpper = "ON" Then
                .Monitored = Job.MonitorFlags.Monitored
            Else
                .Monitored = Job.MonitorFlags.NotMonitored
            End If

            ' The plain output type forces Fastest compression, no encryption and an empty
            ' password, whatever the zip controls show. If the text matches neither output type,
            ' all four properties are left as they were.
            If cboOutputType.Text = m_strBACKUP_OUTPUT_SAME Then
                .OutputFileType = MessageTranslator.OutputFileTypes.SameAsOriginal
                .Compression = CompressionLevel.Fastest
                .Encryption = Encryption.None
                .Password = ""

            ElseIf cboOutputType.Text = m_strBACKUP_OUTPUT_ZIP Then

                .OutputFileType = MessageTranslator.OutputFileTypes.Zip
                Select Case cboOutputCompression.Text
                    Case m_strBACKUP_COMPRESSION_BEST
                        .Compression = CompressionLevel.Best

                    Case m_strBACKUP_COMPRESSION_NORMAL
                        .Compression = CompressionLevel.Normal

                    Case m_strBACKUP_COMPRESSION_FASTEST
                        .Compression = CompressionLevel.Fastest

                End Select
                ' The password is copied even when None is chosen as the encryption.
                Select Case cboOutputEncryption.Text
                    Case m_strBACKUP_ENCRYPTION_AES_128
                        .Encryption = Encryption.AES128

                    Case m_strBACKUP_ENCRYPTION_AES_192
                        .Encryption = Encryption.AES192

                    Case m_strBACKUP_ENCRYPTION_AES_256
                        .Encryption = Encryption.AES256

                    Case m_strBACKUP_ENCRYPTION_STANDARD
                        .Encryption = Encryption.Standard

                    Case m_strBACKUP_ENCRYPTION_NONE
                        .Encryption = Encryption.None

                End Select
                .Password = txtOutputPassword.Text
            End If

            ' Always marks the job as an update and as active, for new and edited jobs alike.
            .ProcessType = Job.ProcessTypes.Update

            .Status = Job.JobStatuses.Active

            ' Any text other than exactly "On" maps to Off. That includes the OFF constant that
            ' ResetAllJobControls writes into this box.
            If cboExtraVerification.Text = "On" Then
                .VerificationMode = Job.VerificationModes.AllFiles
            Else
                ' NOTE: This assumes that the ONLY verify options are .Off and 
                ' .AllFiles.  If .AllFiles were not supported, and the 
                ' previous line assumed either .NewFilesOnly or .AllFiles, the 
                ' following Else condition must be removed for the following reason:
                ' Assume verification was set to AllFiles at some time in the past, 
                ' and by default set to NewFilesOnly upon use of the verification menu. Now,
                ' if the .Else condition is not removed, setting the Verification ON
                ' in the menu result in the user changing the value to AllFiles by 
                ' using the CheckOnclick() event, and then the .Else force the value
                ' to reset back to NewFilesOnly.

                'Implied Else - Shows Off for .Off and .NewFilesOnly
                'because this is the only tri-state combobox on the menu
                .VerificationMode = Job.VerificationModes.Off
            End If

            ' The Normal case matches m_strBACKUP_COMPRESSION_NORMAL, the same constant
            ' ResetAllJobControls writes here, so a freshly reset form gives
            ' ThreadPriority.Normal.
            Select Case cboExtraProcessorPriority.Text
                Case "High"
                    .ProcessPriority = ThreadPriority.Highest

                Case "Above Normal"
                    .ProcessPriority = ThreadPriority.AboveNormal

                Case m_strBACKUP_COMPRESSION_NORMAL
                    .ProcessPriority = ThreadPriority.Normal

                Case "Below Normal"
                    .ProcessPriority = ThreadPriority.BelowNormal

                Case "Low"
                    .ProcessPriority = ThreadPriority.Lowest

            End Select

            ' Option buttons are tested in a fixed order, and the first checked one wins. None
            ' checked gives PowerOptions.None.
            If optSimplePowerHibernate.Checked Then
                .PowerOption = Job.PowerOptions.Hibernate

            ElseIf optSimplePowerLock.Checked Then
                .PowerOption = Job.PowerOptions.Lock

            ElseIf optSimplePowerLogoff.Checked Then
                .PowerOption = Job.PowerOptions.Logoff

            ElseIf optSimplePowerShutdown.Checked Then
                .PowerOption = Job.PowerOptions.Shutdown

            ElseIf optSimplePowerSleep.Checked Then
                .PowerOption = Job.PowerOptions.Suspend

            Else
                .PowerOption = Job.PowerOptions.None

            End If

            ' Convert.ToInt32 rounds the Decimal from the NumericUpDown. The value that is not
            ' chosen is stored as 0 only in the None case.
            If optSimplePurgeDays.Checked Then
                .PurgeRule = Job.PurgeRules.ByDate
                .PurgeValue = Convert.ToInt32(nudSimplePurgeDays.Value)

            ElseIf optSimplePurgeCount.Checked Then
                .PurgeRule = Job.PurgeRules.ByCount
                .PurgeValue = Convert.ToInt32(nudSimplePurgeCount.Value)

            Else
                .PurgeRule = Job.PurgeRules.None
                .PurgeValue = 0

            End If

            ' With no option checked at all, none of these branches runs and every schedule
            ' property keeps its prior value.
            If optScheduleNone.Checked Then
                .Scheduled = False
            ElseIf optScheduleHourly.Checked Then
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.Hourly
                ' The hourly interval comes from the NumericUpDown as a Decimal. All seven day
                ' flags are set so the job can run on any day.
                .ScheduleInterval = nudScheduleHours.Value

                .Sunday = True
                .Monday = True
                .Tuesday = True
                .Wednesday = True
                .Thursday = True
                .Friday = True
                .Saturday = True

            ElseIf optScheduleDaily.Checked Then
                ' The Daily, Every Day, Every Weekday and Weekly choices all store
                ' ScheduleTypes.Daily. They differ only in which day flags are set.
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.Daily
                .ScheduleTime = dtpScheduleTime.Value

                .Sunday = chkSunday.Checked
                .Monday = chkMonday.Checked
                .Tuesday = chkTuesday.Checked
                .Wednesday = chkWednesday.Checked
                .Thursday = chkThursday.Checked
                .Friday = chkFriday.Checked
                .Saturday = chkSaturday.Checked

            ElseIf optScheduleEveryDay.Checked = True Then
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.Daily
                .ScheduleTime = dtpScheduleTime.Value

                .Sunday = True
                .Monday = True
                .Tuesday = True
                .Wednesday = True
                .Thursday = True
                .Friday = True
                .Saturday = True

            ElseIf optScheduleEveryWeekday.Checked = True Then
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.Daily
                .ScheduleTime = dtpScheduleTime.Value

                .Sunday = False
                .Monday = True
                .Tuesday = True
                .Wednesday = True
                .Thursday = True
                .Friday = True
                .Saturday = False

            ElseIf optScheduleWeekly.Checked Then
                ' Weekly is stored as Daily with a single day flag. All flags are cleared first so
                ' that only the chosen day stays set.
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.Daily
                .ScheduleTime = dtpScheduleTime.Value

                .Sunday = False
                .Monday = False
                .Tuesday = False
                .Wednesday = False
                .Thursday = False
                .Friday = False
                .Saturday = False

                ' The match ignores case. If the text names no weekday, all seven flags stay
                ' False.
                Select Case cboScheduleWeekDay.Text.ToLower()
                    Case "monday"
                        .Monday = True

                    Case "tuesday"
                        .Tuesday = True

                    Case "wednesday"
                        .Wednesday = True

                    Case "thursday"
                        .Thursday = True

                    Case "friday"
                        .Friday = True

                    Case "saturday"
                        .Saturday = True

                    Case "sunday"
                        .Sunday = True

                End Select

            ElseIf optScheduleMonthly.Checked Then
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.Monthly
                .ScheduleTime = dtpScheduleTime.Value

                ' Ordinal suffixes are removed before the numeric test, so "22nd" becomes 22 and
                ' "1st" becomes 1. Text that is still not numeric, including an empty box, maps to
                ' 31.
                If IsNumeric(cboScheduleMonthDay.Text.Replace("th", "").Replace("rd", "").Replace("nd", "").Replace("st", "")) = True Then
                    'specific numeric day e.g. 6, 3, 22, 19
                    .ScheduleInterval = CInt(cboScheduleMonthDay.Text.Replace("th", "").Replace("rd", "").Replace("nd", "").Replace("st", ""))

                Else
                    'last day of month
                    .ScheduleInterval = 31

                End If

                ' A monthly job keys on ScheduleInterval as the day of the month, so all weekday
                ' flags are cleared.
                .Sunday = False
                .Monday = False
                .Tuesday = False
                .Wednesday = False
                .Thursday = False
                .Friday = False
                .Saturday = False

            ElseIf optScheduleAfterBackup.Checked Then
                ' Only the schedule type is set here. The time and day flags keep the values they
                ' had before.
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.AutoOwner
            End If
        End With

        Return objJob
    End Function

    ''' <summary>
    ''' Shows each of the seven conventions rendered for strJobName at the current time. Item
    ''' indexes follow the order of alConventions.
    ''' </summary>
    Private Sub PopulateDecipheredNamingConventionsInCombobox(ByVal strJobName As String, _
                                                              ByVal cbo As ComboBox, _
                                                              Optional ByVal strDefaultTo As String = "")
        ' Clearing the items also clears the selection, so it stays at -1 when nothing matches
        ' strDefaultTo, including the default "".
        cbo.Items.Clear()

        Dim intSelectedIndex As Integer = -1

        Dim alConventions As New ArrayList
        alConventions.Add(m_strCONVENTION_JOBNAME)
        alConventions.Add(m_strCONVENTION_JOBNAME_DATE)
        alConventions.Add(m_strCONVENTION_JOBNAME_DATE_TIME)
        alConventions.Add(m_strCONVENTION_JOBNAME_DATE_24TIME)
        alConventions.Add(m_strCONVENTION_JOBNAME_LONGDATE)
        alConventions.Add("[Job Name] - MMM_dd_yyyy @ hh_mm_ss tt") 'most recent 1.1+ convention
        alConventions.Add(m_strCONVENTION_JOBNAME_LONGDATE_24TIME)

        ' If strDefaultTo equals more than one entry, the later index wins, because each match
        ' overwrites intSelectedIndex.
        For Each strConvention As String In alConventions
            Dim intIndex As Integer = cbo.Items.Add(GetValueForNamingConvention(strJobName, strConvention))
            If strConvention = strDefaultTo Then
                intSelectedIndex = intIndex
            End If
        Next

        If intSelectedIndex <> -1 Then
            cbo.SelectedIndex = intSelectedIndex
        End If

    End Sub

    ''' <summary>
    ''' Renders the job's own stored pattern using the current time.
    ''' </summary>
    Friend Shared Function GetValueForNamingConvention(ByVal objJob As BackupJob) As String
        Return GetValueForNamingConvention(objJob.Name, objJob.NamingConvention)
    End Function

    ''' <summary>
    ''' Replaces date tokens with parts of Now, then inserts the job name, then swaps path
    ''' separators and colons for characters that are legal in a name.
    ''' </summary>
    Friend Shared Function GetValueForNamingConvention(ByVal strJobName As String, _
                                                       ByVal strConvention As String) As String
        ' Longer tokens are replaced before their shorter forms ("MMMM" before "MM", "yyyy" before
        ' "yy"), so a four-letter token is never half-consumed. Replace is case-sensitive, so "MM"
        ' (month) and "mm" (minute), and "hh" and "HH", stay distinct.
        Dim strDateString As String = strConvention
        strDateString = strDateString.Replace("MMMM", Now.ToString("MMMM"))
        strDateString = strDateString.Replace("MMM", Now.ToString("MMM"))
        strDateString = strDateString.Replace("MM", Now.ToString("MM"))
        strDateString = strDateString.Replace("dddd", Now.ToString("dddd"))
        strDateString = strDateString.Replace("ddd", Now.ToString("ddd"))
        strDateString = strDateString.Replace("dd", Now.ToString("dd"))
        strDateString = strDateString.Replace("yyyy", Now.ToString("yyyy"))
        strDateString = strDateString.Replace("yy", Now.ToString("yy"))
        strDateString = strDateString.Replace("hh", Now.ToString("hh"))
        strDateString = strDateString.Replace("HH", Now.ToString("HH"))
        strDateString = strDateString.Replace("mm", Now.ToString("mm"))
        strDateString = strDateString.Replace("ss", Now.ToString("ss"))
        strDateString = strDateString.Replace("tt", Now.ToString("tt"))
        ' The job name is substituted only after every date token is replaced, so letters in the
        ' job name are never read as date tokens.
        strDateString = strDateString.Replace("zzz", Now.ToString("zzz"))

        'Allow the folder name to have the same name as the job
        strDateString = strDateString.Replace(m_strCONVENTION_JOBNAME, strJobName)

        ' Example: "zzz" yields an offset such as "+05:30", which becomes "+05_30". A "hh_mm_ss
        ' tt" part at 2:07:09 PM, in a culture whose PM designator is "PM", gives "02_07_09 PM".
        strDateString = strDateString.Replace("\", "-").Replace("/", "-").Replace(":", "_")

        Return strDateString
    End Function

    ''' <summary>
    ''' Same rendering as the overload above, but every token comes from dteDate instead of Now, so
    ''' a name can be rebuilt for a given moment.
    ''' </summary>
    Friend Shared Function GetValueForNamingConvention(ByVal strJobName As String, _
                                                       ByVal strConvention As String, _
                                                       ByVal dteDate As Date) As String
        Dim strDateString As String = strConvention
        strDateString = strDateString.Replace("MMMM", dteDate.ToString("MMMM"))
        strDateString = strDateString.Replace("MMM", dteDate.ToString("MMM"))
        strDateString = strDateString.Replace("MM", dteDate.ToString("MM"))
        strDateString = strDateString.Replace("dddd", dteDate.ToString("dddd"))
        strDateString = strDateString.Replace("ddd", dteDate.ToString("ddd"))
        strDateString = strDateString.Replace("dd", dteDate.ToString("dd"))
        strDateString = strDateString.Replace("yyyy", dteDate.ToString("yyyy"))
        strDateString = strDateString.Replace("yy", dteDate.ToString("yy"))
        strDateString = strDateString.Replace("hh", dteDate.ToString("hh"))
        strDateString = strDateString.Replace("HH", dteDate.ToString("HH"))
        strDateString = strDateString.Replace("mm", dteDate.ToString("mm"))
        strDateString = strDateString.Replace("ss", dteDate.ToString("ss"))
        strDateString = strDateString.Replace("tt", dteDate.ToString("tt"))
        strDateString = strDateString.Replace("zzz", dteDate.ToString("zzz"))

        'Allow the folder name to have the same name as the job
        strDateString = strDateString.Replace(m_strCONVENTION_JOBNAME, strJobName)

        strDateString = strDateString.Replace("\", "-").Replace("/", "-").Replace(":", "_")

        Return strDateString
    End Function

    ''' <summary>
    ''' Application.DoEvents lets the new text paint during long work on the UI thread. It also
    ''' processes any other queued input, such as clicks.
    ''' </summary>
    Private Sub UpdateTextBoxText(ByVal txt As TextBox, _
                                  ByVal strText As String)
        txt.Text = strText
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Updates a file path textbox value with shortened path parameters
    ''' </summary>
    ''' <param name="txt">Textbox to update</param>
    ''' <param name="strText">String to add to textbox</param>
    ''' <remarks></remarks>
    Private Sub UpdateAndTruncateTextBoxText(ByVal txt As TextBox, _
                                  ByVal strText As String)
        ' TruncateFilePath is called with 95 before the text is assigned.
        txt.Text = TruncateFilePath(strText, 95)
        Application.DoEvents()
    End Sub

    Friend Shared Sub UpdateTextBoxWithFormattedNumber(ByVal txt As TextBox, _
                                  ByVal lngNumber As Long)
        ' The trailing 0 keeps zero showing as "0" rather than empty. For example, 1234567 gives
        ' "1,234,567", with the group separator depending on the current culture.
        Dim strFormattedNumber As String = Format(lngNumber, "###,###,###,##0")
        txt.Text = strFormattedNumber
        Application.DoEvents()
    End Sub

    Friend Shared Sub PopulateTextBoxWithMegaBytes(ByVal txt As TextBox, _
                                                   ByVal lngBytes As Long)
        txt.Text = ION_Engine.Formatter.GetSizeFromByteCount(lngBytes)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns the run-now page to an idle state: counters read "0", other fields are cleared, and
    ''' only Start and Close are enabled.
    ''' </summary>
    Private Sub ResetExecutionControls()
        Application.DoEvents()

        txtRunNowTransferRate.Clear()

        txtRunNowState.Clear()

        txtRunNowStartTime.Clear()
        txtRunNowCurrentlyProcessing.Clear()

        txtExecuteNowCompressionRatio.Clear()

        txtRunNowTotalFileSize.Clear()
        ' The Tag values are reset to Integer 0, separately from the visible text.
        txtRunNowTotalFileSize.Tag = CInt(0)
        txtExecuteNowDatabasesProcessed.Text = "0"
        txtRunNowAmountLeftToProcess.Text = "0"
        txtRunNowAmountLeftToProcess.Tag = CInt(0)
        txtRunNowTotalFiles.Clear()
        txtRunNowFilesProcessed.Text = "0"
        txtRunNowFilesLeftToProcess.Text = "0"
        txtExecuteNowFilesVerified.Text = "0"
        txtExecuteNowFilesVerifiedFailed.Text = "0"
        txtRunNowFilesSkipped.Text = "0"
        txtRunNowErrors.Text = "0"

        txtRunNowEstimatedTimeRemaining.Clear()

        txtExecuteNowDestination.Clear()

        txtRunNowTimeElapsed.Clear()

        ' Value is zeroed first, which lies inside any current range, and then Maximum is set back
        ' to 100.
        pbrRunNowFile.Value = 0
        pbrRunNowFile.Maximum = 100
        pbrRunNowOverall.Value = 0
        pbrRunNowOverall.Maximum = 100

        'disable Stop
        upbRunNowStart.Enabled = True
        upbRunNowStop.Enabled = False
        upbRunNowClose.Enabled = True
        upbRunNowSummary.Enabled = False

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Puts every job-editing, schedule and restore control back to its new-job default. It also
    ''' refills the backup-type and parent-job lists for m_enmCurrentSimpleViewJobType.
    ''' </summary>
    Private Sub ResetAllJobControls()
        Application.DoEvents()

        lblSimpleConfirmMonitoringState.Text = "ON"
        txtJobName.Clear()
        txtJobDescription.Clear()

        txtJobDestination.Clear()

        chkSimpleWhatIECookies.Checked = False
        chkSimpleWhatIECache.Checked = False
        chkSimpleWhatIEFavorites.Checked = False
        chkSimpleWhatIEHistory.Checked = False
        chkSimpleWhatMyDocs.Checked = False
        chkSimpleWhatMyMusic.Checked = False
        chkSimpleWhatMyDesktop.Checked = False
        chkSimpleWhatMyPics.Checked = False
        chkSimpleWhatSystemState.Checked = False

        optScheduleNone.Checked = True

        utvWhat.UncheckAllNodes()

        optSimplePowerNothing.Checked = True

        optSimplePurgeDont.Checked = True
        nudSimplePurgeCount.Value = 1
        nudSimplePurgeDays.Value = 1

        chkSimpleOutlookBackup.Checked = False
        chkSimpleOutlookAttemptClose.Checked = False
        chkSimpleOutlookAttemptRestart.Checked = False
        lvwSimpleOutlookFiles.Items.Clear()
        optSimpleOutlookAll.Checked = False
        optSimpleOutlookChoose.Checked = False

        ' PopulatePropertiesOfJobObject turns any text other than "On" into VerificationModes.Off,
        ' so this default gives Off.
        cboExtraVerification.Text = m_strEMAIL_NOTIFICATION_TYPE_OFF
        cboExtraProcessorPriority.Text = m_strBACKUP_COMPRESSION_NORMAL
        txtExtraCommands.Text = "Not Configured"
        txtExtraExcludeRules.Text = "Not Configured"

        chkExchange.Checked = False
        chkSQLServer.Checked = False

        cboOutputType.Text = m_strBACKUP_OUTPUT_SAME
        txtOutputPassword.Clear()
        txtOutputPassword.Visible = False
        lblOutputPassword.Visible = False

        cboOffsiteConnectType.Text = m_strOFFSITE_CONNECT_TYPE_EXTERNAL_ONLY


        ' The Contains checks stop a tab from being added twice or removed when it is absent. A
        ' tab that is added again goes to the end of the tab strip.
        If m_objGlobalSettings.AllowSQLServer = True Then
            If Not tbcJobWhat.TabPages.Contains(tabWhatSQLServer) Then
                tbcJobWhat.TabPages.Add(tabWhatSQLServer)
            End If

        Else
            If tbcJobWhat.TabPages.Contains(tabWhatSQLServer) Then
                tbcJobWhat.TabPages.Remove(tabWhatSQLServer)
            End If

        End If

        If m_objGlobalSettings.AllowExchange = True Then
            If Not tbcJobWhat.TabPages.Contains(tabWhatExchange) Then
                tbcJobWhat.TabPages.Add(tabWhatExchange)
            End If

        Else
            If tbcJobWhat.TabPages.Contains(tabWhatExchange) Then
                tbcJobWhat.TabPages.Remove(tabWhatExchange)
            End If

        End If

        'Should be reset each time a user adds a new job
        '*** bug fix (reset on next backup has commands
        ' from that last one instead of new...)
        m_frmConfigureCommands = Nothing
        m_frmConfigureExcludeRules = Nothing
        '*** end of bug fix

        chkJobNameAppendDate.Checked = True
        'Show the most detailed convention on the UI
        cboJobNamingConvention.Text = m_strCONVENTION_JOBNAME_DATE_24TIME.Replace(m_strCONVENTION_JOBNAME, "").Trim

        'What
        utvWhat.UncheckAllNodes()
        ' The tree is unchecked a second time here and then collapsed.
        utvWhat.CollapseAll()

        cboBackupType.Items.Clear()

        If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
            cboBackupType.Items.Add("Full")
            cboBackupType.Items.Add("Differential")
            cboBackupType.Items.Add("Incremental")

            ' Only Backup jobs whose BackupType is Full are offered as parents for differential or
            ' incremental backups. The Job object is used as a cursor, and CurrentRowPosition
            ' moves it through every row returned by SetToAll.
            With cboBackupParentJob.Items
                .Clear()
                Dim rmsBackupJob_Find As New Job(IONengine)
                rmsBackupJob_Find.SetToAll()

                For intCounter As Integer = 0 To rmsBackupJob_Find.Count - 1
                    rmsBackupJob_Find.CurrentRowPosition = intCounter

                    If rmsBackupJob_Find.Type = Job.JobTypes.Backup And _
                    rmsBackupJob_Find.BackupType = Job.BackupTypes.Full Then
                        .Add(rmsBackupJob_Find.Name)
                    End If
                Next
            End With

        ElseIf m_enmCurrentSimpleViewJobType = Job.JobTypes.Transfer Then
            cboBackupType.Items.Add("File")
            cboBackupType.Items.Add("Transfer of Local Backup")

            With cboBackupParentJob.Items
                .Clear()
                Dim rmsBackupJob_Find As New Job(IONengine)
                rmsBackupJob_Find.SetToAll()

                For intCounter As Integer = 0 To rmsBackupJob_Find.Count - 1
                    rmsBackupJob_Find.CurrentRowPosition = intCounter

                    ' For transfers, any Backup job is listed, whatever its backup type.
                    If rmsBackupJob_Find.Type = Job.JobTypes.Backup Then
                        rmsBackupJob_Find.CurrentRowPosition = intCounter
                        .Add(rmsBackupJob_Find.Name)
                    End If
                Next
            End With
        End If

        'Retain the last selected view for each new job
        If cboSimpleWhatJumpTo.Items.Count > 0 Then
            cboSimpleWhatJumpTo.SelectedIndex = 0
        End If

        'Restore
        'bug 44 - must reset tab from last time y a restore
        'was initiated to the Config page since resetting the controls
        'below resets the Restore Tab to the Config page
        optRestoreToAlternateLocation.Checked = False
        optRestoreToOriginalLocation.Checked = False
        txtRestoreAlternateLocation.Clear()

        ' Checks are cleared before the nodes are removed, for both the file tree and the database
        ' tree.
        ufiRestoreFiles.UncheckAllNodes()
        ufiRestoreFiles.Nodes.Clear()

        udiRestoreDBs.UncheckAllNodes()
        udiRestoreDBs.Nodes.Clear()

        cboRestoreDatabaseServer.Items.Clear()
        cboRestoreDatabaseServer.ResetText()
        txtRestoreSQLPassword.Clear()
        txtRestoreSQLUsername.Clear()

        lvwRestoreDatabase.Items.Clear()

        optRestoreAllFiles.Checked = True
        optRestoreNoOverwrite.Checked = False
        optRestoreOnlyNewer.Checked = False

        rtbSimpleConfirmMessage.Clear()

        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The guard keeps Value at or below Maximum. Assigning a Value above Maximum would throw
    ''' ArgumentOutOfRangeException, so extra calls just leave the bar full.
    ''' </summary>
    Private Sub IncrementProgressBar(ByVal pbr As ProgressBar)
        If pbr.Value < pbr.Maximum Then
            pbr.Value += 1
        End If
    End Sub

#End Region

#Region "Job Execution"


    ''' <summary>
    ''' Stores the local time in the global settings and writes an Information entry to the log.
    ''' </summary>
    Private Sub UpdateServerLastCommunicationTime()
        With (m_objGlobalSettings)
            .LastCommunicationWithServer = Microsoft.VisualBasic.DateAndTime.Now
        End With
        g_objLogger.Log("Updated server last communication time", EventLogEntryType.Information)
    End Sub

    ''' <summary>
    ''' This signature must match DecipherMessage so that Control.Invoke can call it with the
    ''' four-element argument array.
    ''' </summary>
    Friend Delegate Sub DecipherMessage_Delegate(ByVal strMsg As String, ByVal intSkipIfActive As Integer, ByVal objRemoteStation As RemoteStation, ByVal dteMessageDate As DateTime)
    ''' <summary>
    ''' Takes a single Object, the shape a thread-start callback takes. It unpacks the message, the
    ''' skip flag, the station and the message time from an ArrayList, at positions 0 to 3.
    ''' </summary>
    Private Sub DecipherMessageAsync(ByVal objObjects As Object)
        ' Callers must pack the list in exactly this order and with these types. A missing element
        ' or a wrong type throws during the casts below.
        Dim alObjects As ArrayList = DirectCast(objObjects, ArrayList)
        Dim strMsg As String = CStr(alObjects(0))
        Dim intSkipIfActive As Integer = CInt(alObjects(1))
        Dim objRemoteStation As RemoteStation = DirectCast(alObjects(2), RemoteStation)
        Dim dteMessageDate As DateTime = CDate(alObjects(3))

        ' Invoke runs DecipherMessage on the UI thread and blocks this thread until it returns.
        ' When already on the UI thread, the method is called directly instead.
        If Me.InvokeRequired Then
            Dim d As New DecipherMessage_Delegate(AddressOf DecipherMessage)
            Me.Invoke(d, New Object() {strMsg, intSkipIfActive, objRemoteStation, dteMessageDate})
        Else
            DecipherMessage(strMsg, intSkipIfActive, objRemoteStation, dteMessageDate)
        End If
    End Sub


#End Region

End Class
