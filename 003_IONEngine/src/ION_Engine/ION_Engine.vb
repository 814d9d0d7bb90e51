' Runs the engine's start-up and the licence checks that decide which of its timers may run.
' StartEngine ends the process if an older database is waiting to be migrated. It then saves a
' Starting status, checks the database, connects to the central server and listens on the service
' port. It then calls AdjustEngineStatusByLicensingStatus, which starts the scheduler and send
' timers or stops every timer. KickOffJob starts backup and transfer jobs through a shared
' ProcessManager, keyed by job name. Other methods store update files sent by the central server
' in chunks and work out the bandwidth limit that applies at the current moment.
Imports System.Threading
Imports System.ServiceProcess
Imports System.Timers
Imports System.Net
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.IO

Namespace ION_Engine
Partial Public Class ION_Engine

#Region "Member Variables"

    ''' <summary>
    ''' Created on first use by the LocalStation property; the engine listens on this station and
    ''' its ReceiveComplete event is handled here.
    ''' </summary>
    Private WithEvents m_locLocalStation As LocalStation
    Private m_objEssentialSettings As EssentialSettings
    Private WithEvents m_objGlobalSettings As GlobalSettings
    Private m_rmsTalroTixServer As RemoteStation
    Private m_rmsION_Client As RemoteStation
    Private m_arlTransferChunkQueue As New ArrayList 'holds prepared messages to be sent to a remote station
    Private m_arlTransferMessageQueue As New ArrayList 'holds other outgoing messages
    ''' <summary>
    ''' Shared state filled and read by the message handling in other parts of this partial class.
    ''' </summary>
    Private m_colReceiveRecords As New ReceiveRecordCollection
    Private m_colMessageReplies As New RemoteStation.MessageReplyCollection
    Private m_blnIsProcessingTransferMessage As Boolean = False
    Private m_blnEngineStopRequestCompleted As Boolean = False
    ''' <summary>
    ''' Friend so that code outside this class can ask the engine to stop.
    ''' </summary>
    Friend m_blnEngineStopRequest As Boolean = False
    ''' <summary>
    ''' Started by StartEngine with a one-minute interval; unlike the other timers, it is not
    ''' started by the licence check, but it is stopped by StopAllTimers.
    ''' </summary>
    Private WithEvents m_tmrThrottler As New Timers.Timer
    Private WithEvents m_tmrScheduler As New Timers.Timer
    Private WithEvents m_tmrTransferFileChunker As New Timers.Timer
    Private WithEvents m_tmrSendMessages As New Timers.Timer
    Private m_objProcessManager As ProcessManager
    Private m_blnRemotelyControlled As Boolean = False
    ''' <summary>
    ''' Read by GetCurrentThrottleSpeed; its Enabled, schedule, day flags and times decide whether
    ''' KBSLimit applies.
    ''' </summary>
    Private m_stcBandwidthThrottleInfo As BandwidthThrottleInfo = Nothing
    ''' <summary>
    ''' Passed to the LocalStation constructor, so the station is created with this invoker.
    ''' </summary>
    Private m_isyInvoker As ISynchronizeInvoke
    Private m_strCurrentDisplayJob As String
    Private m_colReceiveFileIndexes As New ReceiveFileRecordIndexCollection

#End Region

#Region "Properties"

    Private Property LocalStation() As LocalStation
        Get
            ' A fresh GlobalSettings supplies the port, station ID and buffer sizes, and the
            ' station is bound to every local address (IPAddress.Any).
            If m_locLocalStation Is Nothing Then
                Dim objGS As New GlobalSettings
                m_locLocalStation = New LocalStation(IPAddress.Any, objGS.ServicePort, objGS.StationID, objGS.SendBufferSize, objGS.ReceiveBufferSize, m_isyInvoker)
            End If
            Return m_locLocalStation
        End Get
        Set(ByVal Value As LocalStation)
            'the connections the replaced station made or accepted (the central server's, the client's) still bring their messages
            If m_locLocalStation IsNot Nothing AndAlso Value IsNot m_locLocalStation Then AddHandler m_locLocalStation.ReceiveComplete, AddressOf LocalStation_ReceiveComplete
            m_locLocalStation = Value
        End Set
    End Property

    Private Property TalroTixServer() As RemoteStation
        Get
            Return Me.m_rmsTalroTixServer
        End Get
        Set(ByVal Value As RemoteStation)
            Me.m_rmsTalroTixServer = Value
        End Set
    End Property

    Private Property IONClient() As RemoteStation
        Get
            Return Me.m_rmsION_Client
        End Get
        Set(ByVal Value As RemoteStation)
            Me.m_rmsION_Client = Value
        End Set
    End Property

    Private Property IsProcessingTransferMessage() As Boolean
        Get
            Return Me.m_blnIsProcessingTransferMessage
        End Get
        Set(ByVal Value As Boolean)
            Me.m_blnIsProcessingTransferMessage = Value
        End Set
    End Property

    Private ReadOnly Property ProcessManager() As ProcessManager
        Get
            ' Created on first access, so every caller in this class shares one ProcessManager and
            ' its lists of running backups and transfers.
            If m_objProcessManager Is Nothing Then m_objProcessManager = New ProcessManager
            Return m_objProcessManager
        End Get
    End Property

#End Region

#Region "Events"

    Private Event GlobalSettingsUpdated As GlobalSettingsUpdatedEventHandler

    Private Sub m_objGlobalSettings_SettingsUpdated(ByVal blnServicePortUpdated As Boolean, ByVal blnReceiveSettingsUpdated As Boolean, ByVal blnEmailNotificationSettingsUpdated As Boolean) Handles m_objGlobalSettings.SettingsUpdated

        Try
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try

    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' The order matters: the migration check runs before any settings are touched, the port
    ''' override runs before Listen, and the licence check runs after the connect attempt so it can
    ''' see whether the central server is reachable.
    ''' </summary>
    Friend Sub StartEngine()

        Dim blnStarted As Boolean = False
        Try
            ' When an older database file is found, End stops the whole process at once, before
            ' any status is saved.
            If IsDatabaseMigrationReady() = True Then
                g_objLogger.Log("The ION engine is shutting down to allow for data migration from version 2.0 to 2.5", EventLogEntryType.Warning)
                End
            End If

            g_objLogger.Log("Retrieving global settings...", EventLogEntryType.Information)
            ' The Starting status is saved before anything can fail, so an outside observer sees
            ' start-up in progress.
            m_objGlobalSettings = New GlobalSettings
            m_objGlobalSettings.EngineStatus = GlobalSettings.EngineStatuses.Starting
            m_objGlobalSettings.Save()

            g_objLogger.Log("ION Engine is starting...", EventLogEntryType.Information)
            If CanDatabaseBeFound() = False Then
                Throw New Exception("ION Engine is stopping because communication with database cannot be established.")
            End If

            g_objLogger.Log("Retrieving basic settings...", EventLogEntryType.Information)
            m_objEssentialSettings = New EssentialSettings
            ' A stored service port overrides the global one only when it is non-zero and
            ' different; for example, a stored 0 leaves the global port unchanged.
            If m_objGlobalSettings.ServicePort <> m_objEssentialSettings.ServicePort And m_objEssentialSettings.ServicePort <> 0 Then
                m_objGlobalSettings.ServicePort = m_objEssentialSettings.ServicePort
                m_objGlobalSettings.Save()
            End If

            g_objLogger.Log("Connecting to TalroTix server...", EventLogEntryType.Information)
            ConnectToTalroTixServer()
            g_objLogger.Log("Listening on port: " & m_objGlobalSettings.ServicePort.ToString, EventLogEntryType.Information)
            ' Listen uses the port that may just have been overridden above.
            Me.LocalStation.Listen(m_objGlobalSettings.ServicePort)

            AdjustEngineStatusByLicensingStatus()


            'updating the status of jobs that were missed from being out of license or IO Server being offline
            Try
                g_objLogger.Log("Updating status of missed jobs (if necessary)", EventLogEntryType.Information)
                ' Errors here are logged under their own heading and do not stop start-up, so the
                ' throttler still starts.
                UpdateJobStatusesForMissedJobs(True)
            Catch ex As Exception
                g_objLogger.Log(ex, "Update Job Status for Missed Jobs")
            End Try

            'set up the throttler
            m_tmrThrottler.Interval = 60000 '1 minute
            m_tmrThrottler.Start()
            ' Set only after every step above succeeded; the Finally block reads it to choose the
            ' status it saves.
            blnStarted = True
        Catch ex As Exception
            g_objLogger.Log(ex)
        Finally
            ' The Finally block runs even when a step above threw. The status is Running only when
            ' startup completed; a failed start, whose later steps and throttler are skipped, is
            ' saved as Off. Without settings there is no status to save.
            Thread.Sleep(500)
            If m_objGlobalSettings IsNot Nothing Then
                ' Locks the settings object so the status write and save are not interleaved with
                ' other code that locks the same object.
                SyncLock m_objGlobalSettings
                    m_objGlobalSettings.EngineStatus = If(blnStarted, GlobalSettings.EngineStatuses.Running, GlobalSettings.EngineStatuses.Off)
                    m_objGlobalSettings.Save()
                End SyncLock
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Works out from a fresh GlobalSettings whether the station may keep working, and runs or
    ''' halts the timers to match. The first failing check wins: unregistered, then unlicensed, then
    ''' expired, then already on hold, then disconnected too long.
    ''' </summary>
    Private Sub AdjustEngineStatusByLicensingStatus()

        Dim objGS As New GlobalSettings
        Dim blnIsLicensed As Boolean = True

        'we need to verify that this station can still connect to TalroTix and is properly licensed
        With objGS
            If .RegistrationState = GlobalSettings.RegistrationStates.Unregistered Then
                g_objLogger.Log("ION is not properly registered and cannot connect to the main server.", EventLogEntryType.Warning)
                blnIsLicensed = False
            ElseIf .LicenseState = GlobalSettings.LicenseStates.Unlicensed Then
                g_objLogger.Log("ION is not properly licensed and cannot connect to the main server.", EventLogEntryType.Warning)
                blnIsLicensed = False
            ElseIf IsLicenseExpired(objGS) = True Then
                g_objLogger.Log("Your license is expired.", EventLogEntryType.Warning)
                blnIsLicensed = False

            ElseIf m_objGlobalSettings.RegistrationState = GlobalSettings.RegistrationStates.DisconnectHold Then
                g_objLogger.Log("ION has not been able to contact the main server for too long.  Your license is on hold.", EventLogEntryType.Warning)
                blnIsLicensed = False
            ElseIf TalroTixServer.Connected = False Then
                ' Whole hours since the last contact with the central server. For example, with
                ' DisconnectPeriod 72, a gap of 80 hours puts the licence on hold. A gap of 50
                ' hours marks it DisconnectPending, and the log warns that 22 hours remain.
                Dim intBeyondDisconnectHoldPeriod As Long = DateDiff(DateInterval.Hour, .LastCommunicationWithServer, Date.Now)
                If intBeyondDisconnectHoldPeriod > .DisconnectPeriod Then
                    g_objLogger.Log("ION has not been able to contact the main server for too long.  Your license is on hold.", EventLogEntryType.Warning)
                    .RegistrationState = GlobalSettings.RegistrationStates.DisconnectHold
                    .Save()
                    blnIsLicensed = False
                Else
                    g_objLogger.Log("ION is not able to connect to the main server.  You must reconnect within " & CStr(.DisconnectPeriod - intBeyondDisconnectHoldPeriod) & " hours or ION will go into a holding state.", EventLogEntryType.Warning)
                    .RegistrationState = GlobalSettings.RegistrationStates.DisconnectPending
                    .Save()
                    blnIsLicensed = True
                End If
            Else
                blnIsLicensed = True
            End If
        End With

        objGS.Save()
        ' Reloads the engine's own settings object so it sees the states just saved through objGS.
        m_objGlobalSettings.Refresh()

        If blnIsLicensed = True Then
            g_objLogger.Log("ION is properly licensed.  Starting internal services...", EventLogEntryType.Information)
            ' Each timer is started only if it is not already running, so a repeated check does
            ' not restart it or change its running interval.
            If m_tmrScheduler.Enabled = False Then
                m_tmrScheduler.Interval = 1000
                m_tmrScheduler.Start()
            End If

            If m_tmrSendMessages.Enabled = False Then
                m_tmrSendMessages.Interval = 10000
                m_tmrSendMessages.Start()
            End If

        Else
            g_objLogger.Log("ION is NOT properly licensed.  Internal services have been halted.", EventLogEntryType.Error)

            ' Halts every timer, the throttler included, so scheduled jobs and outgoing messages
            ' stop until a later check passes.
            StopAllTimers()
        End If

        ' Records when this check last ran.
        My.Settings.LastLicenseCheck = Date.Now
    End Sub

    Private Sub StopAllTimers()
        m_tmrScheduler.Stop()
        m_tmrSendMessages.Stop()
        m_tmrTransferFileChunker.Stop()
        m_tmrThrottler.Stop()
    End Sub

    ''' <summary>
    ''' The database counts as found only if its file exists at the configured path; its content is
    ''' not opened.
    ''' </summary>
    Friend Shared Function CanDatabaseBeFound() As Boolean

        Dim strDatabasePath As String = BaseObj.GetDatabasePath()
        Return File.Exists(strDatabasePath)

    End Function

    ''' <summary>
    ''' Looks for an older database file next to the current one by swapping in older file names. It
    ''' returns True if either older file exists, which makes StartEngine shut down.
    ''' </summary>
    Friend Shared Function IsDatabaseMigrationReady() As Boolean
        Dim strDatabasePath As String = BaseObj.GetDatabasePath()
        strDatabasePath = strDatabasePath.Replace("ION25_1.udb", "ION2.udb")

        If File.Exists(strDatabasePath) = True Then
            Return True
        Else
            strDatabasePath = BaseObj.GetDatabasePath.Replace("ION25_1.udb", "ION25.udb")
            Return File.Exists(strDatabasePath)
        End If
    End Function

    ''' <summary>
    ''' Starts one job by ID as a background process. A job of the same type and name that is
    ''' already running is reported to the central server as an error instead of being started
    ''' twice.
    ''' </summary>
    Private Sub KickOffJob(ByVal intJobID As Integer)

        Dim objJob As New Job
        objJob.SetByID(intJobID)

        ' The RunNow flag is cleared and saved before the job starts, so the request is used up
        ' even if starting fails below.
        If objJob.RunNow = True Then
            objJob.RunNow = False
            objJob.Save()
        End If

        If objJob Is Nothing OrElse objJob.Count = 0 Then
            Throw New Exception("Could not start job because Job does not exist")
        End If

        If objJob.Type = Job.JobTypes.Backup Then
            'kick off backup
            If Me.ProcessManager.BackupProcesses.Contains(objJob.Name) = True Then
                'backup already exists
                g_objLogger.Log("Cannot kick off scheduled backup """ & objJob.Name & """ because it is already running.", Logger.EventCategory.Operation, Logger.EventID.JobAlreadyRunning, EventLogEntryType.Warning)
                Dim exNew As New Exception("Cannot kick off scheduled backup """ & objJob.Name & """ because it is already running.")
                Dim bupJob As New BackupJob(objJob.ID)
                ' The already-running case is reported as a stopped-by-error event instead of
                ' thrown, so the caller carries on.
                SendBackupStoppedByErrorToTalroTixServer(bupJob, Nothing, exNew, "", "")
            Else
                'backup does not already exist, so start the backup
                Dim objProcess As BackupProcess
                objProcess = New BackupProcess(IONClient, TalroTixServer, objJob.ID)
                objProcess.CurrentDisplayJob = m_strCurrentDisplayJob
                Me.ProcessManager.AddProcess(objProcess)

                ' The process is looked up again by job name after it is added, which relies on
                ' the ProcessManager keying backups by that name.
                Me.ProcessManager.BackupProcesses(objJob.Name).StartJobAsync()
            End If

        ElseIf objJob.Type = Job.JobTypes.Transfer Then
            'kick off transfer
            If Me.m_objGlobalSettings.CanSend = False Then Throw New Exception("Cannot start transfer because this station is not licensed to do so.")
            If Me.ProcessManager.TransferProcesses.Contains(objJob.Name) = True Then
                'transfer already exists
                g_objLogger.Log("Cannot kick off scheduled transfer """ & objJob.Name & """ because it is already running.", Logger.EventCategory.Operation, Logger.EventID.JobAlreadyRunning, EventLogEntryType.Warning)
                Dim exNew As New Exception("Cannot kick off scheduled transfer """ & objJob.Name & """ because it is already running.")
                Dim xfrJob As New TransferJob(objJob.ID, Nothing)
                SendTransferStoppedByErrorToTalroTixServer(xfrJob, Nothing, exNew)
            Else
                'transfer does not already exist, so start the transfer
                Dim objProcess As TransferProcess
                ' Unlike backups, a transfer is started with the local station so it can send
                ' through the engine's listener.
                objProcess = New TransferProcess(m_rmsION_Client, m_rmsTalroTixServer, objJob.ID)
                objProcess.CurrentDisplayJob = m_strCurrentDisplayJob
                Me.ProcessManager.AddProcess(objProcess)

                ' Transfers are also keyed by job name, and the check above keeps two transfers of
                ' the same name from running at once.
                Me.ProcessManager.TransferProcesses(objJob.Name).StartJobAsync(Me.LocalStation)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sends a request for the remote station list only while the central server is connected. The
    ''' message is first stored as an event transmission with status ConfirmPending, and its ID and
    ''' creation date go out with the message.
    ''' </summary>
    Private Sub RequestRemoteStationUpdate()

        Dim strMessage As String
        Dim objTransmission As EventTransmissions

        If Me.TalroTixServer.Connected = True Then
            strMessage = MessageTranslator.CreateRemoteStationRequest(Me.m_objGlobalSettings.FunID)
            objTransmission = EventTransmissions.CreateEventTransmission(Me.TalroTixServer.IPAddress, strMessage, MessageTranslator.EventTypes.RemoteStationsRequest, EventTransmissions.TransmissionStatuses.ConfirmPending)
            TalroTixServer.SendMessage(strMessage, objTransmission.ID, objTransmission.CreateDate)
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the request was sent and a RemoteStationsReply arrived while waiting;
    ''' if the caller does not wait, the result is False even though the request was sent.
    ''' </summary>
    Private Function RequestRemoteStationUpdate(ByVal blnWaitForReply As Boolean) As Boolean

        If Me.TalroTixServer.Connected = True Then
            'send off the request
            RequestRemoteStationUpdate()

            If blnWaitForReply = True Then
                Dim message As RemoteStation.MessageReply = WaitForReplyFromTalroTixServer(MessageTranslator.EventTypes.RemoteStationsReply)

                If message IsNot Nothing Then 'reply came back
                    Return True
                Else 'no reply arrived
                    Return False
                End If
            Else
                'not waiting
                Return False
            End If
        Else
            'can't communicate with the TalroTix server
        End If

    End Function

    ''' <summary>
    ''' A monthly job passes on every weekday, so this check limits only jobs scheduled by day; a
    ''' weekly job passes only when today's weekday flag is set.
    ''' </summary>
    Private Function IsScheduledJobAbleToRunToday(ByVal objJob As Job) As Boolean
        Select Case Date.Now.DayOfWeek
            Case DayOfWeek.Sunday
                If objJob.Sunday = True Or objJob.ScheduleType = Job.ScheduleTypes.Monthly Then Return True Else Return False
            Case DayOfWeek.Monday
                If objJob.Monday = True Or objJob.ScheduleType = Job.ScheduleTypes.Monthly Then Return True Else Return False
            Case DayOfWeek.Tuesday
                If objJob.Tuesday = True Or objJob.ScheduleType = Job.ScheduleTypes.Monthly Then Return True Else Return False
            Case DayOfWeek.Wednesday
                If objJob.Wednesday = True Or objJob.ScheduleType = Job.ScheduleTypes.Monthly Then Return True Else Return False
            Case DayOfWeek.Thursday
                If objJob.Thursday = True Or objJob.ScheduleType = Job.ScheduleTypes.Monthly Then Return True Else Return False
            Case DayOfWeek.Friday
                If objJob.Friday = True Or objJob.ScheduleType = Job.ScheduleTypes.Monthly Then Return True Else Return False
            Case DayOfWeek.Saturday
                If objJob.Saturday = True Or objJob.ScheduleType = Job.ScheduleTypes.Monthly Then Return True Else Return False
        End Select
    End Function

    ''' <summary>
    ''' Stores a whole update sent in one message as "[version].zip" in the update directory,
    ''' overwriting any earlier file, then tells the client the latest downloaded version.
    ''' </summary>
    Private Sub HandleVersionUpdateReply(ByVal strXML As String)
        'this is a call from the TalroTix server
        'in response from a VersionUpdateRequest

        Dim objUpdate As MessageTranslator.VersionUpdateReply = MessageTranslator.GetVersionUpdateReply(strXML)

        Dim strFullPath As String = GetUpdateDirectory()
        strFullPath &= "[" & objUpdate.strVersion & "].zip"

        ' A reply without bytes is logged, and nothing is written or sent to the client.
        If objUpdate.bytUpdate Is Nothing Then
            g_objLogger.Log("There was an error retrieving the update, please try again in a few minutes or contact TalroTix support", EventLogEntryType.Error)
        ElseIf IsValidVersionFileName(objUpdate.strVersion) = False Then
            g_objLogger.Log("The update could not be stored because its version name is not a valid file name.", EventLogEntryType.Error)
        Else
            ' The version name has been checked above, so it cannot add path separators or other
            ' characters a file name may not hold.
            My.Computer.FileSystem.WriteAllBytes(strFullPath, objUpdate.bytUpdate, False)

            Dim strMessage As String = MessageTranslator.CreateVersionDownloadedReply(True, GetLatestVersionDownloaded)
            SendMessageToIONclient(strMessage)
        End If

    End Sub

    ''' <summary>
    ''' Builds an update file from numbered chunks. Chunk 1 creates or overwrites
    ''' "[version].zip.part", later chunks are appended, and the last chunk renames the file to drop
    ''' the ".part" suffix.
    ''' </summary>
    Private Sub HandleVersionFileChunk(ByVal strXML As String)
        'this is a call from the TalroTix server
        'in response from a VersionFileChunkRequest

        Dim objFilePart As MessageTranslator.VersionFileChunk = MessageTranslator.GetVersionFileChunk(strXML)

        Dim strFullPath As String = GetUpdateDirectory()
        strFullPath &= "[" & objFilePart.strVersion & "].zip.part"

        If objFilePart.bytChunks Is Nothing Then
            g_objLogger.Log("There was an error retrieving the update, please try again in a few minutes or contact TalroTix support", EventLogEntryType.Error)
        ElseIf IsValidVersionFileName(objFilePart.strVersion) = False Then
            g_objLogger.Log("The update could not be stored because its version name is not a valid file name.", EventLogEntryType.Error)
        Else
            ' Overwriting on chunk 1 discards any partial file left by an earlier, broken download
            ' of the same version.
            If objFilePart.intCurrentChunk = 1 Then
                My.Computer.FileSystem.WriteAllBytes(strFullPath, objFilePart.bytChunks, False)
            Else
                My.Computer.FileSystem.WriteAllBytes(strFullPath, objFilePart.bytChunks, True)
            End If

            ' Completion is judged only by the chunk number, so chunks are expected to arrive in
            ' order, one through the total.
            If objFilePart.intCurrentChunk = objFilePart.intTotalChunks Then
                'last chunk arrived, so the file is complete
                Thread.Sleep(250)
                File.Move(strFullPath, strFullPath.Replace(".part", ""))
            End If

            Dim intCurrentPercent As Integer
            ' A zero chunk number or total gives 0% and avoids dividing by zero.
            If objFilePart.intCurrentChunk = 0 Or objFilePart.intTotalChunks = 0 Then
                intCurrentPercent = 0
            Else
                ' Integer division rounds down; for example, chunk 3 of 8 gives 300 \ 8 = 37%.
                intCurrentPercent = ((objFilePart.intCurrentChunk * 100) \ objFilePart.intTotalChunks)
            End If

            Dim strMessage As String = MessageTranslator.CreateUpdateDownloadProgress(objFilePart.strVersion, objFilePart.lngTotalSize, intCurrentPercent)
            ' Progress is sent to the client after every stored chunk, including the last.
            SendMessageToIONclient(strMessage)
        End If

    End Sub

    ''' <summary>
    ''' Rejects a version string containing any character the platform forbids in file names.
    ''' </summary>
    Private Shared Function IsValidVersionFileName(ByVal strVersion As String) As Boolean
        Return strVersion Is Nothing OrElse strVersion.IndexOfAny(Path.GetInvalidFileNameChars()) < 0
    End Function

    ''' <summary>
    ''' Returns the configured KB/s limit when throttling applies right now, and 0 when it does not.
    ''' With no schedule, an enabled throttle always applies; with a schedule, today's day flag and
    ''' the time window must both match.
    ''' </summary>
    Private Function GetCurrentThrottleSpeed() As Integer

        Dim blnThrottle As Boolean = False

        If Me.m_stcBandwidthThrottleInfo.Enabled = True Then
            If Me.m_stcBandwidthThrottleInfo.ScheduleEnabled = True Then
                'find throttle day for today
                Select Case Date.Now.DayOfWeek
                    Case DayOfWeek.Monday
                        blnThrottle = Me.m_stcBandwidthThrottleInfo.Monday
                    Case DayOfWeek.Tuesday
                        blnThrottle = Me.m_stcBandwidthThrottleInfo.Tuesday
                    Case DayOfWeek.Wednesday
                        blnThrottle = Me.m_stcBandwidthThrottleInfo.Wednesday
                    Case DayOfWeek.Thursday
                        blnThrottle = Me.m_stcBandwidthThrottleInfo.Thursday
                    Case DayOfWeek.Friday
                        blnThrottle = Me.m_stcBandwidthThrottleInfo.Friday
                    Case DayOfWeek.Saturday
                        blnThrottle = Me.m_stcBandwidthThrottleInfo.Saturday
                    Case DayOfWeek.Sunday
                        blnThrottle = Me.m_stcBandwidthThrottleInfo.Sunday
                End Select

                'find throttle times for today
                Dim dtmThrottleStart As Date = CDate(Date.Now.ToShortDateString & " " & Me.m_stcBandwidthThrottleInfo.ThrottleStart.ToShortTimeString)
                Dim dtmThrottleEnd As Date = CDate(Date.Now.ToShortDateString & " " & Me.m_stcBandwidthThrottleInfo.ThrottleEnd.ToShortTimeString)

                ' When today's day flag is off, blnThrottle stays False and the time window is
                ' never checked.
                If blnThrottle = True Then
                    'throttling today, make sure we are in the range of throttle start and end times for today
                    If DateDiff(DateInterval.Second, dtmThrottleStart, dtmThrottleEnd) < 0 Then
                        'throttle ends tomorrow, so we have to watch out when it starts today
                        'e.g. 11:00 pm today to 6:00 am tomorrow

                        dtmThrottleStart = dtmThrottleStart.AddDays(-1)

                        ' Checked at minute granularity. For a window of 11:00 pm to 6:00 am, the
                        ' start moves to yesterday 11:00 pm, so at 2:00 am today throttling
                        ' applies.
                        If DateDiff(DateInterval.Minute, dtmThrottleStart, Date.Now) >= 0 And DateDiff(DateInterval.Minute, dtmThrottleEnd, Date.Now) <= 0 Then
                            blnThrottle = True
                        Else
                            blnThrottle = False
                        End If

                        ' Then the window is tried as today 11:00 pm to tomorrow 6:00 am, so at
                        ' 11:30 pm throttling applies, while at noon neither window matches.
                        If blnThrottle = False Then
                            'throttle did not take, so now check the throttle start and end time for tomorrow (adding the extra day we took away before)
                            'need to check this because tomorrow could have it's own throttle setting
                            dtmThrottleStart = dtmThrottleStart.AddDays(1)
                            dtmThrottleEnd = dtmThrottleEnd.AddDays(1)
                            If DateDiff(DateInterval.Minute, dtmThrottleStart, Date.Now) >= 0 And DateDiff(DateInterval.Minute, dtmThrottleEnd, Date.Now) <= 0 Then
                                blnThrottle = True
                            Else
                                blnThrottle = False
                            End If
                        End If
                    Else
                        'throttles starts today, so check if now is within the throttle start time and end time
                        If DateDiff(DateInterval.Minute, dtmThrottleStart, Date.Now) >= 0 And DateDiff(DateInterval.Minute, dtmThrottleEnd, Date.Now) <= 0 Then
                            blnThrottle = True
                        Else
                            blnThrottle = False
                        End If
                    End If
                End If
            Else
                'not a scheduled throttle, so just throttle it
                blnThrottle = True
            End If
        End If

        ' With throttling disabled, blnThrottle stays False, so 0 is returned.
        If blnThrottle = True Then
            Return Me.m_stcBandwidthThrottleInfo.KBSLimit
        Else
            Return 0
        End If

    End Function

#End Region

End Class
End Namespace
