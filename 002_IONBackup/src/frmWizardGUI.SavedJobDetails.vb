Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Saved Job Details"

    Private Sub cboSavedJobs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSavedJobs.SelectedIndexChanged
        Try
            ' Cleared first so that a job which has never run, or whose latest record is empty,
            ' does not keep showing the message of the job chosen before it.
            rtbSavedJobsMessage.Clear()
            ' The five boxes are filled by ShowSavedJobDetails, and the returned job (Nothing when
            ' no job is chosen or the lookup fails) decides whether a last-run message is fetched.
            Dim objJob As Job = ShowSavedJobDetails(cboSavedJobs.Text, txtSavedJobsType, txtSavedJobsLastRun, txtSavedJobsNextRun, _
                                                    txtSavedJobsSchedule, txtSavedJobsDestination)
            ' The message of the job's last run, when it ran.
            If objJob IsNot Nothing AndAlso objJob.LastRan.Year <> 1900 Then
                Dim objLastRun As BackupRecords = objJob.GetMostRecentBackupRecord()
                ' A message is shown only when a record came back with at least one entry;
                ' otherwise the box stays empty.
                If objLastRun IsNot Nothing AndAlso objLastRun.Count > 0 Then rtbSavedJobsMessage.Text = objLastRun.Message
            End If
        Catch ex As Exception
            ' Every handler here logs the exception first and then passes it to
            ' DisplayAndHandleException with True, so a failure in one event does not end the
            ' form.
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub cboEditSelectBackup_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboEditSelectBackup.SelectedIndexChanged
        Try
            ' Same lookup as the saved-jobs page, but it fills the edit page's boxes, ignores the
            ' returned job and shows no last-run message.
            ShowSavedJobDetails(cboEditSelectBackup.Text, txtEditType, txtEditLastRun, txtEditNextRun, txtEditSchedule, txtEditDestination)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a saved job's type ("Local Backup" or "Off-site Backup", which the Run buttons test),
    ''' last and next run, schedule and destination; clears the boxes when no job is chosen or found.
    ''' Returns the job, or Nothing.
    ''' </summary>
    Private Function ShowSavedJobDetails(ByVal strJobName As String, ByVal txtType As TextBox, ByVal txtLastRun As TextBox, ByVal txtNextRun As TextBox, _
                                         ByVal txtSchedule As TextBox, ByVal txtDestination As TextBox) As Job
        ' The boxes are cleared before either early return, so an empty name or a failed lookup
        ' leaves them blank instead of showing the previous job.
        txtType.Clear()
        txtLastRun.Clear()
        txtNextRun.Clear()
        txtSchedule.Clear()
        txtDestination.Clear()
        If strJobName = "" Then Return Nothing

        Dim objJob As New Job(m_rmsIONengine)
        ' The job is loaded by name through the shared engine; any result other than Success
        ' returns Nothing, which the saved-jobs handler tests.
        If objJob.SetByName(strJobName) <> BaseObj.ReturnValue.Success Then Return Nothing

        ' Transfer jobs name a destination station, so its name is looked up by
        ' DestinationStationID; other jobs show their Destination text as it is.
        If objJob.Type = Job.JobTypes.Transfer Then
            txtType.Text = "Off-site Backup"
            Dim objStation As New StoredStations(m_rmsIONengine)
            If objStation.SetByID(objJob.DestinationStationID) = BaseObj.ReturnValue.Success Then
                txtDestination.Text = objStation.Name
            Else
                ' When the station lookup fails, the box shows this text rather than staying
                ' blank.
                txtDestination.Text = "Error - refresh needed"
            End If
        Else
            txtType.Text = "Local Backup"
            If objJob.BackupType = Job.BackupTypes.Differential Or objJob.BackupType = Job.BackupTypes.Incremental Then
                ' The enum member's name is used as it stands, so an incremental job whose parent
                ' is named "Nightly" reads "Local Backup [Incremental of Nightly]".
                txtType.Text &= " [" & objJob.BackupType.ToString & " of " & objJob.ParentJob.Name & "]"
            End If
            txtDestination.Text = objJob.Destination
        End If

        ' A year of 1900 is treated as never run, the same test the saved-jobs handler uses before
        ' fetching a message, so the two should change together.
        If objJob.LastRan.Year = 1900 Then
            txtLastRun.Text = "Has not been run"
        Else
            ' Both parts follow the current culture's short date and time patterns, joined by " @
            ' ".
            txtLastRun.Text = objJob.LastRan.ToShortDateString & " @ " & objJob.LastRan.ToShortTimeString
        End If

        txtNextRun.Text = DetermineNextRunForJob(objJob)
        ' The schedule wording comes from GetScheduleText.
        txtSchedule.Text = GetScheduleText(objJob)

        Return objJob
    End Function

    ''' <summary>
    ''' A saved job's schedule in words, as the job chooser words it.
    ''' </summary>
    Private Shared Function GetScheduleText(ByVal objJob As Job) As String
        ' An unscheduled job shows "N/A" whatever its ScheduleType holds.
        If Not objJob.Scheduled Then Return "N/A"

        Select Case objJob.ScheduleType
            Case Job.ScheduleTypes.Hourly
                ' For Hourly jobs ScheduleInterval counts hours, so 6 gives "Every 6 hours"; the
                ' wording does not change for 1.
                Return "Every " & objJob.ScheduleInterval.ToString & " hours"
            Case Job.ScheduleTypes.Daily
                Return "Daily at " & objJob.ScheduleTime.ToShortTimeString
            Case Job.ScheduleTypes.Monthly
                ' For Monthly jobs ScheduleInterval is a day of the month, and 31 is worded as the
                ' last day; 15 with a time of 9:00 gives "Monthly on day 15 at" followed by that
                ' time in the culture's short format.
                If objJob.ScheduleInterval = 31 Then Return "Monthly on the last day of the month at " & objJob.ScheduleTime.ToShortTimeString
                Return "Monthly on day " & objJob.ScheduleInterval & " at " & objJob.ScheduleTime.ToShortTimeString
            Case Job.ScheduleTypes.AutoOwner
                Return "After its owning job runs - [" & objJob.ParentJob.Name & "]"
            Case Else
                ' Any other schedule type gives an empty string, so the schedule box stays blank.
                Return ""
        End Select
    End Function

#End Region

#Region "Registration Help"

    Private Sub lnkHelpRegistrationCustomerID_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHelpRegistrationCustomerID.LinkClicked
        Try
            ' The text is user-facing and is shown through ShowHelpMessage with its title.
            ShowHelpMessage("Customer ID", "Your Customer ID is the account number you received when you signed up for ION.  " & _
                            "It links this station to your account, its licenses and its monitoring.  " & _
                            "Every station of your company uses the same Customer ID.")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkHelpRegistrationStationName_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHelpRegistrationStationName.LinkClicked
        Try
            ShowHelpMessage("Station Name", "The Station Name is the name this computer has in ION.  " & _
                            "Your other stations show this computer under this name when they send backups to it, " & _
                            "and so do your reports.  The computer's own name is suggested.")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "E-mail Notification Options"

    ''' <summary>
    ''' "Only if errors" applies to the choices that send mail about jobs, not to "None".
    ''' </summary>
    Private Sub optEmailNotificationOptions_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles optEmailAnyJobs.CheckedChanged, optEmailAnyMonitoredJob.CheckedChanged, optEmailAnyNonMonitoredJob.CheckedChanged, optEmailNone.CheckedChanged
        Try
            ' This handler runs only when one of the four option buttons changes, and the box
            ' stays disabled while notifications are off or "None" is chosen.
            chkEmailOnlyIfErrors.Enabled = chkEmailNotificationEnable.Checked AndAlso Not optEmailNone.Checked
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Update Available"

    ''' <summary>
    ''' Offers to apply the downloaded version (its number is in the button's Tag, else the newest in
    ''' the Updates folder); yes closes ION and starts the updater.
    ''' </summary>
    Private Sub upbUpdateAvailable_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbUpdateAvailable.Click
        Try
            Dim strVersion As String
            ' A Tag that is Nothing or empty falls back to the newest downloaded version.
            If upbUpdateAvailable.Tag IsNot Nothing AndAlso upbUpdateAvailable.Tag.ToString <> "" Then
                strVersion = upbUpdateAvailable.Tag.ToString
            Else
                strVersion = GetLatestVersionDownloaded()
            End If

            If MessageBox.Show("Version " & strVersion & " of ION is ready to be installed.  ION will close while it updates and start again afterwards.  Would you like to update now?", _
                               "Update", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Only a Yes answer applies the update; No leaves everything as it was.
                ApplyNewVersion()
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

End Class
