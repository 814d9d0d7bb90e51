Imports System.IO

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Saved Jobs"

    ''' <summary>
    ''' Fills a combo with the names of all saved jobs, in the order the engine returns them. With
    ''' blnSelectFirst the first job is selected, otherwise nothing is.
    ''' </summary>
    Private Sub PopulateSavedJobs(ByVal cbo As ComboBox, ByVal blnSelectFirst As Boolean)
        cbo.BeginUpdate()
        Try
            cbo.Items.Clear()
            cbo.Text = ""

            Dim objJob As New Job(m_rmsIONengine)
            If objJob.SetToAll() = BaseObj.ReturnValue.Success Then
                For intIndex As Integer = 0 To objJob.Count - 1
                    objJob.CurrentRowPosition = intIndex
                    cbo.Items.Add(objJob.Name)
                Next
            End If
        Finally
            cbo.EndUpdate()
        End Try

        If blnSelectFirst AndAlso cbo.Items.Count > 0 Then cbo.SelectedIndex = 0
    End Sub

#End Region

#Region "Wizard Tab Validation"

    ''' <summary>
    ''' Shows a validation message (if asked to), brings the tab forward and focuses the control.
    ''' Always returns False, so a check can end with "Return InvalidTab(...)".
    ''' </summary>
    Private Function InvalidTab(ByVal blnShowMessage As Boolean, ByVal strMessage As String, ByVal tabPage As TabPage, ByVal ctlFocus As Control) As Boolean
        If blnShowMessage Then
            ShowTab(tabPage, True)
            MessageBox.Show(strMessage, "Oops", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If ctlFocus IsNot Nothing AndAlso ctlFocus.CanFocus Then ctlFocus.Focus()
        End If
        Return False
    End Function

    ''' <summary>
    ''' The job needs a name that can be used as a folder name and that no saved job has.
    ''' </summary>
    Private Function IsSimpleStartTabValid(ByVal blnShowMessage As Boolean) As Boolean
        Dim strName As String = txtJobName.Text.Trim

        If strName = "" Then
            Return InvalidTab(blnShowMessage, "Please give the job a name.", tabJobName, txtJobName)
        End If

        If Formatter.DoesStringContainInvalidFileCharacters(strName) Then
            Return InvalidTab(blnShowMessage, "The job name is used as a folder name, so it cannot contain any of these characters:  \ / : * ? "" < > |", tabJobName, txtJobName)
        End If

        Dim objJob As New Job(m_rmsIONengine)
        If objJob.SetByName(strName) = BaseObj.ReturnValue.Success Then
            Return InvalidTab(blnShowMessage, "There is already a job named """ & strName & """.  Please choose another name.", tabJobName, txtJobName)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Something must be chosen to back up: files or folders in the tree, databases, storage groups
    ''' or Outlook files. A transfer of a local backup sends that backup and chooses nothing here.
    ''' </summary>
    Private Function IsSimpleWhatTabValid(ByVal blnShowMessage As Boolean) As Boolean
        If m_enmCurrentSimpleViewJobType = Job.JobTypes.Transfer AndAlso cboBackupType.Text = "Transfer of Local Backup" Then
            Return True
        End If

        If chkSQLServer.Checked AndAlso lvwSQLDatabases.CheckedItems.Count = 0 Then
            Return InvalidTab(blnShowMessage, "SQL Server is selected, but no database is checked.  Please check the databases to back up or clear the SQL Server box.", tabJobWhat, lvwSQLDatabases)
        End If

        If chkExchange.Checked AndAlso lvwExchangeStorageGroups.CheckedItems.Count = 0 Then
            Return InvalidTab(blnShowMessage, "Exchange is selected, but no storage group is checked.  Please check the storage groups to back up or clear the Exchange box.", tabJobWhat, lvwExchangeStorageGroups)
        End If

        If chkSimpleOutlookBackup.Checked AndAlso lvwSimpleOutlookFiles.CheckedItems.Count = 0 Then
            Return InvalidTab(blnShowMessage, "Outlook is selected, but no Outlook file is checked.  Please check the files to back up or clear the Outlook box.", tabJobWhat, lvwSimpleOutlookFiles)
        End If

        If utvWhat.CheckedNodes.Count = 0 AndAlso Not chkSQLServer.Checked AndAlso Not chkExchange.Checked AndAlso Not chkSimpleOutlookBackup.Checked Then
            Return InvalidTab(blnShowMessage, "Please choose what you want to back up.", tabJobWhat, utvWhat)
        End If

        Return True
    End Function

    ''' <summary>
    ''' A local backup needs a destination folder that exists on the station running the job, and
    ''' a date format when the date is to be added to the name.
    ''' </summary>
    Private Function IsSimpleWhereBackupTabValid(ByVal blnShowMessage As Boolean) As Boolean
        Dim strDestination As String = txtJobDestination.Text.Trim

        If strDestination = "" Then
            Return InvalidTab(blnShowMessage, "Please choose where the backup should be stored.", tabJobWhereBackup, txtJobDestination)
        End If

        If chkJobNameAppendDate.Checked AndAlso cboJobNamingConvention.Text.Trim = "" Then
            Return InvalidTab(blnShowMessage, "Please choose how the date is added to the backup's name.", tabJobWhereBackup, cboJobNamingConvention)
        End If

        If Not DoesPathExistOnEngineStation(strDestination) Then
            Return InvalidTab(blnShowMessage, "The folder """ & strDestination & """ does not exist.  Please choose an existing folder.", tabJobWhereBackup, txtJobDestination)
        End If

        Return True
    End Function

    ''' <summary>
    ''' The engine runs the job, so a path is checked on the engine's station.
    ''' </summary>
    Private Function DoesPathExistOnEngineStation(ByVal strPath As String) As Boolean
        If IONengine.StationID = m_objGlobalSettingsThisMachine.StationID Then
            Return Directory.Exists(strPath)
        End If

        Dim strReply As String = SendMessageToIONengineAndWaitForReply(MessageTranslator.CreatePathExistsRequest(strPath), MessageTranslator.EventTypes.xoPathExistsReply)
        If strReply = "" Then Return False
        Return MessageTranslator.GetPathExistsReply(strReply).blnExists
    End Function

    ''' <summary>
    ''' An off-site backup needs the station to send to and the way to reach it.
    ''' </summary>
    Private Function IsSimpleWhereTransferTabValid(ByVal blnShowMessage As Boolean) As Boolean
        If Not IsNumeric(lblJobCurrentSelectedRemoteStation.Tag) OrElse CInt(lblJobCurrentSelectedRemoteStation.Tag) = 0 Then
            Return InvalidTab(blnShowMessage, "Please choose the station the backup should be sent to.", tabJobWhereTransfer, lvwTransferMyStations)
        End If

        If cboOffsiteConnectType.Text <> m_strOFFSITE_CONNECT_TYPE_EXTERNAL_ONLY AndAlso _
           cboOffsiteConnectType.Text <> m_strOFFSITE_CONNECT_TYPE_INTERNAL_ONLY AndAlso _
           cboOffsiteConnectType.Text <> m_strOFFSITE_CONNECT_TYPE_ALTERNATE_IP Then
            Return InvalidTab(blnShowMessage, "Please choose how ION should connect to the station.", tabJobWhereTransfer, cboOffsiteConnectType)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Zip output needs a compression and an encryption choice, and encryption needs a password.
    ''' </summary>
    Private Function IsSimpleOutputTabValid(ByVal blnShowMessage As Boolean) As Boolean
        If cboOutputType.Text = m_strBACKUP_OUTPUT_SAME Then Return True

        If cboOutputType.Text <> m_strBACKUP_OUTPUT_ZIP Then
            Return InvalidTab(blnShowMessage, "Please choose the type of output.", tabJobOutput, cboOutputType)
        End If

        If cboOutputCompression.Text.Trim = "" Then
            Return InvalidTab(blnShowMessage, "Please choose the compression level.", tabJobOutput, cboOutputCompression)
        End If

        If cboOutputEncryption.Text.Trim = "" Then
            Return InvalidTab(blnShowMessage, "Please choose the encryption.", tabJobOutput, cboOutputEncryption)
        End If

        If cboOutputEncryption.Text <> m_strBACKUP_ENCRYPTION_NONE AndAlso txtOutputPassword.Text = "" Then
            Return InvalidTab(blnShowMessage, "Encryption needs a password.  Please enter one.", tabJobOutput, txtOutputPassword)
        End If

        Return True
    End Function

    ''' <summary>
    ''' One schedule option must be chosen, with what it needs: at least one day for a daily
    ''' schedule, the day for weekly and monthly ones, at least one hour for hourly ones, and a
    ''' parent job to run after.
    ''' </summary>
    Private Function IsSimpleScheduleTabValid(ByVal blnShowMessage As Boolean) As Boolean
        If Not (optScheduleNone.Checked Or optScheduleHourly.Checked Or optScheduleDaily.Checked Or optScheduleEveryDay.Checked Or _
                optScheduleEveryWeekday.Checked Or optScheduleWeekly.Checked Or optScheduleMonthly.Checked Or optScheduleAfterBackup.Checked) Then
            Return InvalidTab(blnShowMessage, "Please choose when the job should run.", tabJobSchedule, optScheduleNone)
        End If

        If optScheduleDaily.Checked AndAlso Not (chkSunday.Checked Or chkMonday.Checked Or chkTuesday.Checked Or chkWednesday.Checked Or _
                                                  chkThursday.Checked Or chkFriday.Checked Or chkSaturday.Checked) Then
            Return InvalidTab(blnShowMessage, "Please check the days the job should run on.", tabJobSchedule, chkMonday)
        End If

        If optScheduleWeekly.Checked AndAlso cboScheduleWeekDay.Text.Trim = "" Then
            Return InvalidTab(blnShowMessage, "Please choose the day of the week the job should run on.", tabJobSchedule, cboScheduleWeekDay)
        End If

        If optScheduleMonthly.Checked AndAlso cboScheduleMonthDay.Text.Trim = "" Then
            Return InvalidTab(blnShowMessage, "Please choose the day of the month the job should run on.", tabJobSchedule, cboScheduleMonthDay)
        End If

        If optScheduleHourly.Checked AndAlso nudScheduleHours.Value < 1 Then
            Return InvalidTab(blnShowMessage, "Please choose how many hours apart the job should run.", tabJobSchedule, nudScheduleHours)
        End If

        If optScheduleAfterBackup.Checked AndAlso cboBackupParentJob.Text.Trim = "" Then
            Return InvalidTab(blnShowMessage, "This job has no parent job to run after.  Please choose another schedule.", tabJobSchedule, optScheduleNone)
        End If

        Return True
    End Function

#End Region

#Region "Naming Convention"

    ''' <summary>
    ''' The full path of a backup made now: the destination folder followed by the folder name the
    ''' convention gives for the job, e.g. "D:\Backups\" + "Payroll - 12_15_26".
    ''' </summary>
    Private Shared Function GetExampleOfNamingConvention(ByVal strJobName As String, ByVal strConvention As String, ByVal strDestination As String) As String
        Return GetExampleOfNamingConvention(strJobName, strConvention, strDestination, Now)
    End Function

    Friend Shared Function GetExampleOfNamingConvention(ByVal strJobName As String, ByVal strConvention As String, ByVal strDestination As String, ByVal dteDate As Date) As String
        Return Formatter.AppendDirectorySeparatorIfNecessary(strDestination.Trim) & GetValueForNamingConvention(strJobName, strConvention, dteDate)
    End Function

#End Region

#Region "Next Run"

    Private Const m_strNEXT_RUN_NOT_SCHEDULED As String = "N/A"
    Private Const m_strNEXT_RUN_INACTIVE As String = "Scheduled but inactive"
    Private Const m_strNEXT_RUN_OWNER_INACTIVE As String = "Scheduled but owner inactive"

    ''' <summary>
    ''' When a saved job runs next, as the engine's scheduler works it out: "N/A" when it is not
    ''' scheduled, "Scheduled but inactive", "Today @ 3:00 PM" or "Monday, December 21, 2026 @ 3:00
    ''' PM". A job that runs after its parent job runs when the parent does.
    ''' </summary>
    Friend Shared Function DetermineNextRunForJob(ByVal objJob As Job) As String
        If objJob.Scheduled = False Then Return m_strNEXT_RUN_NOT_SCHEDULED
        If objJob.Status = Job.JobStatuses.Inactive Then Return m_strNEXT_RUN_INACTIVE

        If objJob.ScheduleType = Job.ScheduleTypes.AutoOwner Then
            Dim objParentJob As New Job(objJob.IONengine)
            If objParentJob.SetByID(objJob.ParentJobID) <> BaseObj.ReturnValue.Success Then Return ""
            Dim strNextRun As String = DetermineNextRunForJob(objParentJob)
            If strNextRun = m_strNEXT_RUN_INACTIVE Then strNextRun = m_strNEXT_RUN_OWNER_INACTIVE
            Return strNextRun
        End If

        Dim blnDays() As Boolean = {objJob.Sunday, objJob.Monday, objJob.Tuesday, objJob.Wednesday, objJob.Thursday, objJob.Friday, objJob.Saturday}
        Return GetNextRunText(objJob.ScheduleType, objJob.ScheduleInterval, objJob.ScheduleTime, blnDays, objJob.LastRan, objJob.LastUpdated, Now)
    End Function

    ''' <summary>
    ''' The next-run text for a schedule. blnDays holds the run days indexed by DayOfWeek (Sunday
    ''' first). Hourly: every decInterval hours from the last run (from dteLastUpdated when the job
    ''' never ran, LastRan year 1900), moved to the next run day, and never before now. Daily: at the
    ''' schedule time on the next run day from now. Monthly: at the schedule time on day decInterval
    ''' of the month, 31 meaning the last day. Returns "" when no day qualifies.
    ''' </summary>
    Friend Shared Function GetNextRunText(ByVal enmScheduleType As Job.ScheduleTypes, ByVal decInterval As Decimal, ByVal dteScheduleTime As Date, _
                                          ByVal blnDays() As Boolean, ByVal dteLastRan As Date, ByVal dteLastUpdated As Date, ByVal dteNow As Date) As String
        Dim dteNextRun As Date
        Dim blnFound As Boolean = False

        Select Case enmScheduleType
            Case Job.ScheduleTypes.Hourly
                If dteLastRan.Year = 1900 Then
                    dteNextRun = dteLastUpdated.AddHours(Convert.ToDouble(decInterval))
                Else
                    dteNextRun = dteLastRan.AddHours(Convert.ToDouble(decInterval))
                End If
                ' A day that is not a run day moves the run to the start of the next day.
                For intTry As Integer = 0 To 7
                    If blnDays(dteNextRun.DayOfWeek) Then
                        blnFound = True
                        Exit For
                    End If
                    dteNextRun = dteNextRun.Date.AddDays(1)
                Next
                If blnFound AndAlso DateDiff(DateInterval.Minute, dteNow, dteNextRun) < 0 Then dteNextRun = dteNow

            Case Job.ScheduleTypes.Daily
                dteNextRun = dteNow.Date.Add(dteScheduleTime.TimeOfDay)
                If DateDiff(DateInterval.Minute, dteNow, dteNextRun) < 0 Then dteNextRun = dteNextRun.AddDays(1)
                For intTry As Integer = 0 To 7
                    If blnDays(dteNextRun.DayOfWeek) Then
                        blnFound = True
                        Exit For
                    End If
                    dteNextRun = dteNextRun.AddDays(1)
                Next

            Case Job.ScheduleTypes.Monthly
                Dim intDay As Integer = Convert.ToInt32(decInterval)
                dteNextRun = dteNow.Date.Add(dteScheduleTime.TimeOfDay)
                ' At most two months ahead holds the next day of that number (or last day).
                For intTry As Integer = 0 To 62
                    Dim intLastDayInMonth As Integer = Date.DaysInMonth(dteNextRun.Year, dteNextRun.Month)
                    If (dteNextRun.Day = intDay Or (intDay >= 31 And dteNextRun.Day = intLastDayInMonth)) _
                       AndAlso DateDiff(DateInterval.Minute, dteNow, dteNextRun) >= 0 Then
                        blnFound = True
                        Exit For
                    End If
                    dteNextRun = dteNextRun.AddDays(1)
                Next

        End Select

        If Not blnFound Then Return ""

        If dteNextRun.Date = dteNow.Date Then
            Return "Today @ " & dteNextRun.ToShortTimeString()
        Else
            Return dteNextRun.ToLongDateString() & " @ " & dteNextRun.ToShortTimeString()
        End If
    End Function

    ''' <summary>
    ''' The next-run text for the schedule tab. Given a job, that job's next run; given Nothing, the
    ''' next run of the schedule the tab's controls describe, for a job saved now.
    ''' </summary>
    Private Function DetermineScheduleNextRunMessage(ByVal objJob As Job) As String
        If objJob IsNot Nothing Then Return DetermineNextRunForJob(objJob)

        Dim blnDays(6) As Boolean
        Dim dteNow As Date = Now

        If optScheduleNone.Checked Then
            Return m_strNEXT_RUN_NOT_SCHEDULED

        ElseIf optScheduleAfterBackup.Checked Then
            If cboBackupParentJob.Text = "" Then Return ""
            Dim objParentJob As New Job(m_rmsIONengine)
            If objParentJob.SetByName(cboBackupParentJob.Text) <> BaseObj.ReturnValue.Success Then Return ""
            Dim strNextRun As String = DetermineNextRunForJob(objParentJob)
            If strNextRun = m_strNEXT_RUN_INACTIVE Then strNextRun = m_strNEXT_RUN_OWNER_INACTIVE
            Return strNextRun

        ElseIf optScheduleHourly.Checked Then
            For intDay As Integer = 0 To 6
                blnDays(intDay) = True
            Next
            Return GetNextRunText(Job.ScheduleTypes.Hourly, nudScheduleHours.Value, dteNow, blnDays, New Date(1900, 1, 1), dteNow, dteNow)

        ElseIf optScheduleDaily.Checked Or optScheduleEveryDay.Checked Or optScheduleEveryWeekday.Checked Then
            blnDays = New Boolean() {chkSunday.Checked, chkMonday.Checked, chkTuesday.Checked, chkWednesday.Checked, _
                                     chkThursday.Checked, chkFriday.Checked, chkSaturday.Checked}
            Return GetNextRunText(Job.ScheduleTypes.Daily, 0, dtpScheduleTime.Value, blnDays, New Date(1900, 1, 1), dteNow, dteNow)

        ElseIf optScheduleWeekly.Checked Then
            ' Stored as a daily schedule with the one day set (as PopulatePropertiesOfJobObject does).
            Dim intDayOfWeek As Integer = Array.IndexOf(New String() {"sunday", "monday", "tuesday", "wednesday", "thursday", "friday", "saturday"}, _
                                                        cboScheduleWeekDay.Text.ToLower())
            If intDayOfWeek < 0 Then Return ""
            blnDays(intDayOfWeek) = True
            Return GetNextRunText(Job.ScheduleTypes.Daily, 0, dtpScheduleTime.Value, blnDays, New Date(1900, 1, 1), dteNow, dteNow)

        ElseIf optScheduleMonthly.Checked Then
            If cboScheduleMonthDay.Text = "" Then Return ""
            Dim strDay As String = cboScheduleMonthDay.Text.Replace("th", "").Replace("rd", "").Replace("nd", "").Replace("st", "")
            Dim intDay As Integer = 31
            If IsNumeric(strDay) Then intDay = CInt(strDay)
            Return GetNextRunText(Job.ScheduleTypes.Monthly, intDay, dtpScheduleTime.Value, blnDays, New Date(1900, 1, 1), dteNow, dteNow)

        End If

        Return ""
    End Function

#End Region

#Region "Saving a Job's Parts"

    ''' <summary>
    ''' Adds a row for a path to the job's files and returns the collection to go on with (a new one
    ''' when the job had none). The row is saved with the collection.
    ''' </summary>
    Friend Shared Function AddJobFile(ByVal objJobFiles As JobFiles, ByVal strPath As String, ByVal intJobID As Integer, _
                                      ByVal blnIncludeSubFolders As Boolean, ByVal enmStatus As JobFiles.JobFileStatus, _
                                      ByVal rmsIONengine As RemoteStation) As JobFiles
        If objJobFiles Is Nothing Then objJobFiles = New JobFiles(rmsIONengine)

        objJobFiles.Add()
        objJobFiles.JobID = intJobID
        objJobFiles.Path = strPath
        objJobFiles.IncludeSubFolders = blnIncludeSubFolders
        objJobFiles.Status = enmStatus

        Return objJobFiles
    End Function

    ''' <summary>
    ''' Replaces a job's pre- and post-job commands with the rows of the list (as filled by
    ''' PopulateCommandsListView: command, arguments, working folder, timeout or "Infinite"; group
    ''' lvgPre or lvgPost). As with the exclude rules, nothing is written when the list holds
    ''' exactly the stored commands (same count, every "I:id" key present).
    ''' </summary>
    Friend Shared Sub UpdateJobCommands(ByVal objCommands As JobCommands, ByVal intJobID As Integer, ByVal lvw As ListView)
        Dim blnSame As Boolean = (objCommands.Count = lvw.Items.Count)
        If blnSame Then
            For intIndex As Integer = 0 To objCommands.Count - 1
                objCommands.CurrentRowPosition = intIndex
                If Not lvw.Items.ContainsKey("I:" & objCommands.ID.ToString) Then
                    blnSame = False
                    Exit For
                End If
            Next
        End If
        If blnSame Then Exit Sub

        For intIndex As Integer = objCommands.Count - 1 To 0 Step -1
            objCommands.CurrentRowPosition = intIndex
            objCommands.Delete()
        Next

        If lvw.Items.Count = 0 Then Exit Sub

        For Each lviCommand As ListViewItem In lvw.Items
            objCommands.Add()
            objCommands.JobID = intJobID
            objCommands.Command = lviCommand.Text
            objCommands.Arguments = lviCommand.SubItems(1).Text
            objCommands.WorkingPath = lviCommand.SubItems(2).Text
            If lviCommand.SubItems(3).Text = "Infinite" OrElse Not IsNumeric(lviCommand.SubItems(3).Text) Then
                objCommands.Timeout = -1
            Else
                objCommands.Timeout = CInt(lviCommand.SubItems(3).Text)
            End If
            If lviCommand.Group IsNot Nothing AndAlso lviCommand.Group.Name = "lvgPre" Then
                objCommands.Type = JobCommands.JobCommandTypes.Pre
            Else
                objCommands.Type = JobCommands.JobCommandTypes.Post
            End If
        Next
        objCommands.Save()
    End Sub

    ''' <summary>
    ''' Stores the job's Exchange choice: the server and its checked storage groups, or nothing when
    ''' Exchange is not chosen. What was stored before is removed first.
    ''' </summary>
    Friend Shared Sub UpdateExchange(ByVal objExchangeServers As JobExchangeServers, ByVal intJobID As Integer, ByVal blnEnabled As Boolean, _
                                     ByVal strServerName As String, ByVal lvw As ListView, ByVal rmsIONengine As RemoteStation)
        If objExchangeServers Is Nothing Then objExchangeServers = New JobExchangeServers(intJobID, rmsIONengine)

        For intIndex As Integer = objExchangeServers.Count - 1 To 0 Step -1
            objExchangeServers.CurrentRowPosition = intIndex
            Dim objGroups As ExchangeStorageGroups = objExchangeServers.StorageGroups
            If objGroups IsNot Nothing Then
                For intGroup As Integer = objGroups.Count - 1 To 0 Step -1
                    objGroups.CurrentRowPosition = intGroup
                    objGroups.Delete()
                Next
            End If
            objExchangeServers.Delete()
        Next

        If Not blnEnabled Then Exit Sub

        Dim objServer As New JobExchangeServers(rmsIONengine)
        objServer.Add()
        objServer.JobID = intJobID
        objServer.ServerName = strServerName
        objServer.Status = JobExchangeServers.JobDatabaseServerStatus.Active
        objServer.Save()

        If lvw.CheckedItems.Count = 0 Then Exit Sub
        Dim objNewGroups As New ExchangeStorageGroups(rmsIONengine)
        For Each lviGroup As ListViewItem In lvw.CheckedItems
            objNewGroups.Add()
            objNewGroups.ExchangeServerID = objServer.ID
            objNewGroups.Name = lviGroup.Text
        Next
        objNewGroups.Save()
    End Sub

    ''' <summary>
    ''' Stores the job's SQL Server choice: the instance, how to log on to it and its checked
    ''' databases, or nothing when SQL Server is not chosen. What was stored before is removed
    ''' first. The user name and password are kept only for SQL Server authentication.
    ''' </summary>
    Friend Shared Sub UpdateSQLDatabases(ByVal objDatabaseServers As JobDatabaseServers, ByVal intJobID As Integer, ByVal blnEnabled As Boolean, _
                                         ByVal strInstance As String, ByVal lvw As ListView, ByVal blnSQLServerAuthentication As Boolean, _
                                         ByVal strUserName As String, ByVal strPassword As String, ByVal rmsIONengine As RemoteStation)
        If objDatabaseServers Is Nothing Then objDatabaseServers = New JobDatabaseServers(intJobID, rmsIONengine)

        For intIndex As Integer = objDatabaseServers.Count - 1 To 0 Step -1
            objDatabaseServers.CurrentRowPosition = intIndex
            Dim objDatabases As ServerDatabases = objDatabaseServers.Databases
            If objDatabases IsNot Nothing Then
                For intDatabase As Integer = objDatabases.Count - 1 To 0 Step -1
                    objDatabases.CurrentRowPosition = intDatabase
                    objDatabases.Delete()
                Next
            End If
            objDatabaseServers.Delete()
        Next

        If Not blnEnabled Then Exit Sub

        Dim objServer As New JobDatabaseServers(rmsIONengine)
        objServer.Add()
        objServer.JobID = intJobID
        objServer.ServerName = strInstance
        If blnSQLServerAuthentication Then
            objServer.AuthenticationType = JobDatabaseServers.ServerAuthenticationTypes.SQLServer
            objServer.UserName = strUserName
            objServer.Password = strPassword
        Else
            objServer.AuthenticationType = JobDatabaseServers.ServerAuthenticationTypes.Windows
            objServer.UserName = ""
            objServer.Password = ""
        End If
        objServer.Status = JobDatabaseServers.JobExchangeServerStatuses.Active
        objServer.Save()

        If lvw.CheckedItems.Count = 0 Then Exit Sub
        Dim objNewDatabases As New ServerDatabases(rmsIONengine)
        For Each lviDatabase As ListViewItem In lvw.CheckedItems
            objNewDatabases.Add()
            objNewDatabases.DatabaseServerID = objServer.ID
            objNewDatabases.Name = lviDatabase.Text
            objNewDatabases.Status = ServerDatabases.ServerDatabaseStatus.Active
        Next
        objNewDatabases.Save()
    End Sub

    ''' <summary>
    ''' Stores the job's Outlook choice: whether to close and restart Outlook around the backup, and
    ''' every Outlook file of the list, checked ones as included and the rest as excluded. Nothing is
    ''' stored when Outlook is not chosen. What was stored before is removed first.
    ''' </summary>
    Friend Shared Sub UpdatePrograms(ByVal objPrograms As JobPrograms, ByVal intJobID As Integer, ByVal blnOutlook As Boolean, _
                                     ByVal blnAttemptClose As Boolean, ByVal blnAttemptRestart As Boolean, ByVal lvw As ListView, _
                                     ByVal rmsIONengine As RemoteStation)
        If objPrograms Is Nothing Then objPrograms = New JobPrograms(intJobID, rmsIONengine)

        For intIndex As Integer = objPrograms.Count - 1 To 0 Step -1
            objPrograms.CurrentRowPosition = intIndex
            Dim objFiles As ProgramFiles = objPrograms.Files
            If objFiles IsNot Nothing Then
                For intFile As Integer = objFiles.Count - 1 To 0 Step -1
                    objFiles.CurrentRowPosition = intFile
                    objFiles.Delete()
                Next
            End If
            objPrograms.Delete()
        Next

        If Not blnOutlook Then Exit Sub

        Dim objProgram As New JobPrograms(rmsIONengine)
        objProgram.Add()
        objProgram.JobID = intJobID
        objProgram.Program = JobPrograms.Programs.Outlook
        objProgram.AttemptClose = blnAttemptClose
        objProgram.AttemptRestart = blnAttemptRestart
        objProgram.Status = JobPrograms.JobProgramStatuses.Active
        objProgram.Save()

        If lvw.Items.Count = 0 Then Exit Sub
        Dim objNewFiles As New ProgramFiles(rmsIONengine)
        For Each lviFile As ListViewItem In lvw.Items
            objNewFiles.Add()
            objNewFiles.ProgramID = objProgram.ID
            ' The item's key is the file's full path (PopulateListViewWithOutlookStores).
            objNewFiles.Path = lviFile.Name
            If lviFile.Checked Then
                objNewFiles.Status = ProgramFiles.ProgramFileStatuses.Included
            Else
                objNewFiles.Status = ProgramFiles.ProgramFileStatuses.Excluded
            End If
        Next
        objNewFiles.Save()
    End Sub

    ''' <summary>
    ''' Stores the Outlook choice of the wizard's What tab.
    ''' </summary>
    Private Sub UpdateProgramsFromSimpleView(ByVal intJobID As Integer, ByVal objPrograms As JobPrograms)
        UpdatePrograms(objPrograms, intJobID, chkSimpleOutlookBackup.Checked, chkSimpleOutlookAttemptClose.Checked, _
                       chkSimpleOutlookAttemptRestart.Checked, lvwSimpleOutlookFiles, IONengine)
    End Sub

#End Region

End Class
