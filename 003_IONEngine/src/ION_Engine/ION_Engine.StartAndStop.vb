Imports System.IO
Imports System.Threading
Imports System.ServiceProcess

Namespace ION_Engine
''' <summary>
''' The start and stop of the engine, as a service or as a plain process, and the message
''' handlers that DecipherMessage names.
''' </summary>
Partial Public Class ION_Engine

#Region "Member Variables"

    ''' <summary>
    ''' Thread that runs StartEngine. StartEngineAsync replaces it on every start or restart, and
    ''' StopEngine joins it so that a stop waits for a start that is still in progress.
    ''' </summary>
    Private m_thdStartEngine As Thread
    ''' <summary>
    ''' Set only by Main, just before ServiceBase.Run. StopEngine reads it to choose between ending
    ''' the service and releasing the wait in RunUntilStopped.
    ''' </summary>
    Private m_blnRunAsService As Boolean = False
    ''' <summary>
    ''' OnStop and OnShutdown set this before they call StopEngine. It keeps StopEngine from asking
    ''' the host to stop a service that the host is already stopping.
    ''' </summary>
    Private m_blnStopFromServiceHost As Boolean = False
    ''' <summary>
    ''' Guards the test and set of the stop request flag. Two threads that call StopEngine at the
    ''' same moment cannot both run the stop sequence.
    ''' </summary>
    Private ReadOnly m_objStopLock As New Object
    ''' <summary>
    ''' Created unsignalled and reset on every start. RunUntilStopped blocks on it, and
    ''' EndProcessAfterStop sets it, which lets Main return and the plain process end.
    ''' </summary>
    Private ReadOnly m_evtEngineStopped As New ManualResetEvent(False)
    ''' <summary>
    ''' Holds BackupRestoreProcess objects. Every access locks the list itself, because message
    ''' handlers add to it while StopEngine and HandleRestoreStopRequest walk it. Finished entries
    ''' are pruned only when a new restore is added.
    ''' </summary>
    Private ReadOnly m_colBackupRestoreProcesses As New ArrayList 'restores of local backups asked for by the client

#End Region

#Region "Start and Stop"

    ''' <summary>
    ''' These settings must be in place before ServiceBase.Run sees the instance. CanStop and
    ''' CanShutdown let the host deliver OnStop and OnShutdown.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.ServiceName = "ION Engine"
        Me.CanStop = True
        Me.CanShutdown = True
    End Sub

    ''' <summary>
    ''' Under a service host (mono-service, or the Windows service control manager) the engine runs
    ''' as the service "ION Engine". Started as a plain program, which is what the client does when
    ''' no service is installed, it runs until it is stopped.
    ''' </summary>
    Public Shared Sub Main()
        ' One engine instance serves both modes; only the flag set below tells them apart.
        Dim objEngine As New ION_Engine

        If IsRunByServiceHost() Then
            objEngine.m_blnRunAsService = True
            ' ServiceBase.Run blocks until the service has stopped. OnStart, OnStop and OnShutdown
            ' are called by the host, not from this thread.
            ServiceBase.Run(objEngine)
        Else
            ' Blocks the main, foreground thread. The start thread is a background thread, so the
            ' process lives only as long as this call.
            objEngine.RunUntilStopped()
        End If
    End Sub

    ''' <summary>
    ''' mono-service runs the program in an application domain of its own; the Windows service
    ''' control manager starts it outside any user session.
    ''' </summary>
    Private Shared Function IsRunByServiceHost() As Boolean
        ' A non-default application domain is taken as the sign of a service host.
        If Not AppDomain.CurrentDomain.IsDefaultAppDomain() Then Return True
        ' On Windows NT a non-interactive process counts as started by the service control
        ' manager. On any other platform, a process in the default domain runs as a plain process.
        Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Not Environment.UserInteractive
    End Function

    ''' <summary>
    ''' The plain process: starts the engine and waits until StopEngine has run. Ctrl+C stops it.
    ''' </summary>
    Friend Sub RunUntilStopped()
        ' The handler is added before the start, so Ctrl+C during a slow start still reaches
        ' StopEngine. StopEngine then waits for the start thread.
        AddHandler Console.CancelKeyPress, AddressOf Console_CancelKeyPress
        ' Returns at once; WaitOne then holds the main thread until a stop from any source has run
        ' its course.
        StartEngineAsync()
        m_evtEngineStopped.WaitOne()
    End Sub

    Private Sub Console_CancelKeyPress(ByVal sender As Object, ByVal e As ConsoleCancelEventArgs)
        ' Cancelling keeps the runtime from ending the process at once. StopEngine can then tell
        ' the server, stop the jobs and save the Off status before Main returns.
        e.Cancel = True
        StopEngine(MessageTranslator.IOClosedByReasons.User, False)
    End Sub

    ''' <summary>
    ''' StartEngine waits up to 15 seconds for the central server, so it runs on a thread of its
    ''' own and the service host gets its answer at once.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        StartEngineAsync()
    End Sub

    Protected Overrides Sub OnStop()
        ' Set before StopEngine, so the end of the stop takes the last branch and does not call
        ' Me.Stop from inside the host's own stop.
        m_blnStopFromServiceHost = True
        StopEngine(MessageTranslator.IOClosedByReasons.User, False)
    End Sub

    Protected Overrides Sub OnShutdown()
        m_blnStopFromServiceHost = True
        ' Same path as OnStop, but the central server is told that a Windows shutdown is the
        ' reason.
        StopEngine(MessageTranslator.IOClosedByReasons.WindowsShutDown, False)
    End Sub

    Friend Sub StartEngineAsync()
        ' Reset first so that, after a restart, RunUntilStopped keeps waiting until the next stop
        ' that does not restart.
        m_evtEngineStopped.Reset()
        m_thdStartEngine = New Thread(AddressOf StartEngine)
        ' Background, so a start that hangs cannot keep the process alive once Main has returned.
        m_thdStartEngine.IsBackground = True
        m_thdStartEngine.Start()
    End Sub

    ''' <summary>
    ''' Tells the central server why the engine closes, stops the timers, the running jobs and
    ''' the listener, and leaves the engine status Off. With blnRestart the engine then starts
    ''' again in this process; otherwise the service or the process ends.
    ''' </summary>
    Friend Sub StopEngine(ByVal enmReason As MessageTranslator.IOClosedByReasons, ByVal blnRestart As Boolean)

        ' The check and the set happen together under the lock. A second caller returns at once,
        ' whether the first stop is still running or already done. That second caller may be
        ' OnStop, raised by Me.Stop in EndServiceAfterStop.
        SyncLock m_objStopLock
            'a stop already under way (OnStop runs again when the service is stopped from here)
            If m_blnEngineStopRequest Then Exit Sub
            m_blnEngineStopRequest = True
            ' Cleared here and set again in the Finally below, whether the steps succeed or throw.
            m_blnEngineStopRequestCompleted = False
        End SyncLock

        ' An exception in any step below is logged and ends the sequence there. The restart or end
        ' branch after this Try still runs.
        Try
            g_objLogger.Log("ION Engine is stopping. Reason = " & enmReason.ToString, EventLogEntryType.Information)

            'let a start that is still running finish first
            If m_thdStartEngine IsNot Nothing AndAlso m_thdStartEngine IsNot Thread.CurrentThread AndAlso m_thdStartEngine.IsAlive Then
                ' Waits at most 30 seconds; a start still alive after that is left running and the
                ' stop goes on. The self-check skips the join when StopEngine runs on the start
                ' thread, since a thread cannot join itself.
                m_thdStartEngine.Join(30000)
            End If

            If m_objGlobalSettings IsNot Nothing Then
                'a message handler saves settings and refreshes this copy on its own thread meanwhile
                SyncLock m_objGlobalSettings
                    ' ShuttingDown is saved first, so the stored status is correct while jobs and
                    ' the listener are being stopped. Off is saved only at the very end.
                    m_objGlobalSettings.EngineStatus = GlobalSettings.EngineStatuses.ShuttingDown
                    m_objGlobalSettings.Save()
                End SyncLock
            End If

            ' A Try of its own, so a failed close message does not skip stopping the timers, the
            ' jobs and the listener.
            Try
                If TalroTixServer IsNot Nothing AndAlso TalroTixServer.Connected Then
                    SendIONClosedMessage(enmReason)
                End If
            Catch ex As Exception
                g_objLogger.Log(ex, "Sending close message to main server")
            End Try

            StopAllTimers()

            'stop the jobs that are still running
            For intProcess As Integer = 0 To ProcessManager.BackupProcesses.Count - 1
                ' Only unfinished jobs get StopJob. The collection is walked by index up to the
                ' count taken when the loop starts.
                If Not ProcessManager.BackupProcesses(intProcess).IsFinished Then ProcessManager.BackupProcesses(intProcess).StopJob()
            Next
            For intProcess As Integer = 0 To ProcessManager.TransferProcesses.Count - 1
                If Not ProcessManager.TransferProcesses(intProcess).IsFinished Then ProcessManager.TransferProcesses(intProcess).StopJob()
            Next
            SyncLock m_colBackupRestoreProcesses
                For Each objRestore As BackupRestoreProcess In m_colBackupRestoreProcesses
                    ' Restores only get the StopRequested flag, not a StopJob call, and this loop
                    ' does not wait for them to end.
                    If Not objRestore.IsFinished Then objRestore.StopRequested = True
                Next
            End SyncLock

            If m_locLocalStation IsNot Nothing Then
                ' Runs only after every job and restore has been told to stop.
                m_locLocalStation.StopListening()
            End If

            If TalroTixServer IsNot Nothing AndAlso TalroTixServer.Connected Then
                ' Comes after the close message, so the server has been told the reason before the
                ' link drops.
                TalroTixServer.Disconnect()
            End If

            If m_objGlobalSettings IsNot Nothing Then
                SyncLock m_objGlobalSettings
                    ' Reached only when every step above succeeded. An exception jumps past it and
                    ' leaves ShuttingDown as the saved status.
                    m_objGlobalSettings.EngineStatus = GlobalSettings.EngineStatuses.Off
                    m_objGlobalSettings.Save()
                End SyncLock
            End If

            g_objLogger.Log("ION Engine has stopped.", EventLogEntryType.Information)
        Catch ex As Exception
            g_objLogger.Log(ex, "Stop Engine")
        Finally
            ' Set however the steps ended, including after an exception.
            m_blnEngineStopRequestCompleted = True
        End Try

        ' Three outcomes follow: start again in this process, end a service that the host did not
        ' stop itself, or release the plain process's wait.
        If blnRestart Then
            g_objLogger.Log("ION Engine is restarting...", EventLogEntryType.Information)
            ' The stopped listener's station object is dropped before the next start.
            m_locLocalStation = Nothing
            SyncLock m_objStopLock
                ' Cleared under the same lock as the check at the top, so the first StopEngine
                ' after the restart runs in full.
                m_blnEngineStopRequest = False
            End SyncLock
            StartEngineAsync()
        ElseIf m_blnRunAsService AndAlso Not m_blnStopFromServiceHost Then
            'a stop the service host did not ask for (a stop request, a shutdown or an update)
            'ends the service too, once the handler that asked for it has returned
            Dim thdEnd As New Thread(AddressOf EndServiceAfterStop)
            ' Not a background thread, so the process stays up until Me.Stop has been called.
            thdEnd.Start()
        Else
            'the plain process ends when Main's wait returns; the foreground thread keeps it alive
            'until the handler that asked for the stop has returned
            Dim thdEnd As New Thread(AddressOf EndProcessAfterStop)
            thdEnd.Start()
        End If

    End Sub

    Private Sub EndProcessAfterStop()
        ' The one-second delay lets the handler that called StopEngine return, for example after
        ' HandleEngineStopRequest has sent its reply. Only then is Main's wait released.
        Thread.Sleep(1000)
        m_evtEngineStopped.Set()
    End Sub

    Private Sub EndServiceAfterStop()
        Thread.Sleep(1000)
        ' Stop makes the host call OnStop, which reaches StopEngine again. The stop request flag
        ' is still set, so that call returns at once.
        Me.Stop()
        'mono-service goes on running after Stop; the service ends with its process
        If Not AppDomain.CurrentDomain.IsDefaultAppDomain() Then Environment.Exit(0)
    End Sub

#End Region

#Region "Subs for Handling Messages From RemoteStations"

    ''' <summary>
    ''' The central server's verdict on this station's registration and licence, stored as it
    ''' came, then applied to the engine's services.
    ''' </summary>
    Private Sub HandleServerAuthenticationReply(ByVal strXML As String)
        ' Every setting below is copied from this one parsed reply.
        Dim stcReply As MessageTranslator.ServerAuthenticateReply = MessageTranslator.GetServerAuthenticationReply(strXML)
        ' A fresh GlobalSettings is filled and saved. The engine's own copy is then reloaded with
        ' Refresh rather than written directly.
        Dim objGS As New GlobalSettings

        With objGS
            ' Registration and licence are independent: with blnRegistered true and blnSuccess
            ' false, the station is stored as registered but unlicensed.
            If stcReply.blnRegistered Then
                .RegistrationState = GlobalSettings.RegistrationStates.Registered
            Else
                .RegistrationState = GlobalSettings.RegistrationStates.Unregistered
            End If
            If stcReply.blnSuccess Then
                .LicenseState = GlobalSettings.LicenseStates.Licensed
            Else
                .LicenseState = GlobalSettings.LicenseStates.Unlicensed
            End If
            .LicenseID = stcReply.intLicenseID
            ' The integer from the reply is cast to the enum as it stands, with no range check.
            .LicenseType = CType(stcReply.intLicenseType, GlobalSettings.LicenseTypes)
            .LicenseExpires = stcReply.blnExpires
            .ExpirationDate = stcReply.dteExpirationDate
            .CanBackup = stcReply.blnAllowBackup
            .CanSend = stcReply.blnAllowSend
            .CanReceive = stcReply.blnAllowRecieve
            .AllowExchange = stcReply.blnAllowExchange
            .AllowSQLServer = stcReply.blnAllowSQLServer
            .Monitored = stcReply.blnMonitored
            ' An empty unique ID in the reply leaves the stored one as it was.
            If stcReply.strUniqueID <> "" Then .UniqueID = stcReply.strUniqueID
            .LastCommunicationWithServer = Date.Now
            .Save()
        End With
        m_objGlobalSettings.Refresh()

        If Not stcReply.blnSuccess Then
            g_objLogger.Log("The main server did not authenticate this station - " & stcReply.strMessage, EventLogEntryType.Warning)
        End If

        ' Called after Refresh, so the engine's settings copy already holds the values from this
        ' reply.
        AdjustEngineStatusByLicensingStatus()
    End Sub

    Private Sub HandleRegisterStationReply(ByVal strXML As String)
        Dim stcReply As MessageTranslator.RegisterStationReply = MessageTranslator.GetRegisterStationReply(strXML)

        ' On success, the new station ID is saved and also given to LocalStation. On refusal, only
        ' the registration state is set before saving.
        If stcReply.blnSuccess Then
            Dim objGS As New GlobalSettings
            objGS.StationID = stcReply.intStationID
            objGS.RegistrationState = GlobalSettings.RegistrationStates.Registered
            objGS.Save()
            m_objGlobalSettings.Refresh()

            ' LocalStation gets the ID at once, without waiting for a restart.
            LocalStation.StationID = stcReply.intStationID
            g_objLogger.Log("Station registered with the main server. Station ID = " & stcReply.intStationID.ToString, EventLogEntryType.Information)
        Else
            Dim objGS As New GlobalSettings
            objGS.RegistrationState = GlobalSettings.RegistrationStates.Unregistered
            objGS.Save()
            m_objGlobalSettings.Refresh()

            g_objLogger.Log("Registration was refused by the main server - " & stcReply.strMsg, EventLogEntryType.Warning)
        End If
    End Sub

    Private Sub HandleJobStatsRequest(ByVal strXML As String, ByVal objRM As RemoteStation)
        Dim strJobName As String = MessageTranslator.GetAllJobStatsRequest(strXML)
        Dim objProcess As JobProcess
        Dim objRecord As BackupRecords
        Dim blnVerifyOn As Boolean = False

        ' Backups are looked up first, so a name found in both collections reports the backup.
        If ProcessManager.BackupProcesses(strJobName) IsNot Nothing Then
            Dim objBackup As BackupProcess = ProcessManager.BackupProcesses(strJobName)
            objProcess = objBackup
            objRecord = objBackup.BackupRecord
            ' Verification shows as on only for a backup whose job verifies all files. A transfer
            ' always reports it off.
            blnVerifyOn = objBackup.Job IsNot Nothing AndAlso objBackup.Job.VerificationMode = Job.VerificationModes.AllFiles
        ElseIf ProcessManager.TransferProcesses(strJobName) IsNot Nothing Then
            objProcess = ProcessManager.TransferProcesses(strJobName)
            objRecord = ProcessManager.TransferProcesses(strJobName).BackupRecord
        Else
            'no such job has run since the engine started
            Exit Sub
        End If

        ' A missing or empty record sends no reply at all, just like an unknown job name.
        If objRecord Is Nothing OrElse objRecord.Count = 0 Then Exit Sub

        With objRecord
            ' Example: 100 total files, 60 processed and 5 skipped leave 35.
            Dim intFilesLeft As Integer = .TotalFiles - (.FilesProcessed + .FilesSkipped)
            ' DateDiff counts whole second boundaries between the start and now.
            Dim lngSecondsElapsed As Long = DateDiff(DateInterval.Second, .StartTime, Date.Now)
            Dim lngTransferRate As Long = 0
            ' Integer division gives bytes per second: 5,000,000 bytes over 20 seconds gives
            ' 250,000. Zero elapsed seconds leaves the rate at 0 and avoids dividing by zero.
            If lngSecondsElapsed > 0 Then lngTransferRate = .BytesProcessed \ lngSecondsElapsed

            ' The same rate fills both rate arguments of the reply.
            Dim strReply As String = MessageTranslator.CreateAllJobStatsReply(strJobName, .FilesProcessed, .FilesSkipped, .Errors, _
                                        .BytesProcessed, .TotalBytes, intFilesLeft, objProcess.EstimatedSecondsRemaining, _
                                        lngTransferRate, lngTransferRate, .VerifiedFiles, .VerificationFailures, .VerifiedBytes, _
                                        blnVerifyOn, objProcess.CompressionRatio, .SQLProcessed, .ExchangeProcessed)
            objRM.SendMessage(strReply)
        End With
    End Sub

    ''' <summary>
    ''' The running backup or transfer of the named job, or Nothing.
    ''' </summary>
    Private Function GetRunningJobProcess(ByVal strJobName As String) As JobProcess
        ' Tests by name with Contains, and backups again take precedence over transfers.
        If ProcessManager.BackupProcesses.Contains(strJobName) Then Return ProcessManager.BackupProcesses(strJobName)
        If ProcessManager.TransferProcesses.Contains(strJobName) Then Return ProcessManager.TransferProcesses(strJobName)
        Return Nothing
    End Function

    Private Sub HandleJobStopRequest(ByVal strXML As String)
        Dim stcRequest As MessageTranslator.jbJobStopRequest = MessageTranslator.GetJobStopRequest(strXML)
        Dim objProcess As JobProcess = GetRunningJobProcess(stcRequest.JobName)

        If objProcess Is Nothing Then
            g_objLogger.Log("Cannot stop job """ & stcRequest.JobName & """ because it is not running.", EventLogEntryType.Warning)
        Else
            g_objLogger.Log("Stop requested for job """ & stcRequest.JobName & """", EventLogEntryType.Information)
            ' The same StopJob call that StopEngine makes for every unfinished job.
            objProcess.StopJob()
        End If
    End Sub

    Private Sub HandleJobPauseRequest(ByVal strXML As String)
        Dim stcRequest As MessageTranslator.jbJobPauseRequest = MessageTranslator.GetJobPauseRequest(strXML)
        Dim objProcess As JobProcess = GetRunningJobProcess(stcRequest.JobName)

        ' Pause and resume only set the flag. A job that is not running is ignored, with no reply
        ' and no log entry.
        If objProcess IsNot Nothing Then objProcess.PauseRequested = True
    End Sub

    Private Sub HandleJobResumeRequest(ByVal strXML As String)
        Dim stcRequest As MessageTranslator.jbJobResumeRequest = MessageTranslator.GetJobResumeRequest(strXML)
        Dim objProcess As JobProcess = GetRunningJobProcess(stcRequest.JobName)

        If objProcess IsNot Nothing Then objProcess.PauseRequested = False
    End Sub

    Private Sub AddBackupRestoreProcess(ByVal objRestore As BackupRestoreProcess)
        SyncLock m_colBackupRestoreProcesses
            ' Walks backwards, so RemoveAt does not shift entries that have not been checked yet.
            For intPos As Integer = m_colBackupRestoreProcesses.Count - 1 To 0 Step -1
                If CType(m_colBackupRestoreProcesses(intPos), BackupRestoreProcess).IsFinished Then m_colBackupRestoreProcesses.RemoveAt(intPos)
            Next
            m_colBackupRestoreProcesses.Add(objRestore)
        End SyncLock
    End Sub

    Private Sub HandleRestoreOfBackupInitiationRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
        Dim strReply As String
        Try
            Dim stcRequest As MessageTranslator.rsRestoreOfBackupInitiationRequest = MessageTranslator.GetInitiateRestoreOfBackupRequest(strXML)
            ' Added to the list before it starts, so a stop request that arrives during the start
            ' can find it.
            Dim objRestore As New BackupRestoreProcess(IONClient, TalroTixServer, "Restore")
            AddBackupRestoreProcess(objRestore)

            objRestore.StartRestoreOfBackup(stcRequest.strOperationLocation, stcRequest.arlFilesToBeRestored, _
                                            CType(stcRequest.intRestoreLocation, MessageTranslator.RestoreLocationOptions), _
                                            CType(stcRequest.intRestoreFileOption, MessageTranslator.RestoreFileOptions), _
                                            stcRequest.strAlternateRestoreLocation, stcRequest.colDatabaseRestoreInfo)
            ' A success reply means the restore has started, not that it has finished.
            strReply = MessageTranslator.CreateInitiateRestoreReply(True, "")
        Catch ex As Exception
            g_objLogger.Log(ex, "Restore of backup initiation request")
            strReply = MessageTranslator.CreateInitiateRestoreReply(False, ex.Message)
        End Try
        ' Reaches the asking station with its transmission ID, whether the start succeeded or
        ' failed.
        objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
    End Sub

    ''' <summary>
    ''' One version of a file: a version sent with a transfer is fetched from the station that holds
    ''' it; any other is restored here, on its own thread, reporting to the client through the
    ''' restore's events. A request that cannot start is answered as the holding station would.
    ''' </summary>
    Private Sub HandleRestoreOfSingleFileRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
        ' Parsed outside the Try so the Catch can report the version ID. A parse failure here gets
        ' no reply from this handler.
        Dim stcRequest As MessageTranslator.rsRestoreOfSingleFileRequest = MessageTranslator.GetInitiateRestoreOfSingleFileRequest(strXML)
        Try
            Dim objVersion As New TransferFileRecordVersions
            Dim objRecord As New BackupRecords
            ' The version must load, then its backup record, and that record must be a transfer.
            ' If any check fails, the request takes the local restore path.
            If objVersion.SetByID(stcRequest.intVersionID) = BaseObj.ReturnValue.Success AndAlso _
               objRecord.SetByID(objVersion.BackupID) = BaseObj.ReturnValue.Success AndAlso _
               objRecord.JobType = Job.JobTypes.Transfer Then
                Dim objTransferRestore As New TransferRestoreProcess(IONClient, TalroTixServer, LocalStation)
                ProcessManager.RestoreTransferProcesses.Add(objTransferRestore)
                ' On success no reply is sent from here; the transfer restore reports on its own.
                objTransferRestore.StartRestoreOfVersion(objRecord.ID, stcRequest.intVersionID, stcRequest.strRestoreLocation)
            Else
                Dim objRestore As New BackupRestoreProcess(IONClient, TalroTixServer, "Restore")
                AddBackupRestoreProcess(objRestore)

                ' The restore runs off the message thread, so the handler returns at once. Being a
                ' background thread, it does not hold the process open.
                Dim thdRestore As New Thread(Sub() objRestore.RestoreFile(stcRequest.intVersionID, stcRequest.strRestoreLocation))
                thdRestore.IsBackground = True
                thdRestore.Start()
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "Restore of single file request")
            ' The failure reply carries the version ID, so the client can match it to its request.
            objRM.SendMessage(MessageTranslator.CreateRemoteSingleFileRestoreReply(False, stcRequest.intVersionID, ex.Message), intTransmissionID, DateTime.Now)
        End Try
    End Sub

    Private Sub HandleRestoreOfTransferInitiationRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
        Dim strReply As String
        ' Declared outside the Try, so the code after the reply can tell a started restore from a
        ' failed one.
        Dim objRestore As TransferRestoreProcess = Nothing
        Try
            Dim stcRequest As MessageTranslator.rsRestoreOfTransferInitiationRequest = MessageTranslator.GetInitiateRestoreOfTransferRequest(strXML)
            objRestore = New TransferRestoreProcess(IONClient, TalroTixServer, LocalStation)
            ProcessManager.RestoreTransferProcesses.Add(objRestore)

            objRestore.StartRestoreOfTransfer(stcRequest)
            strReply = MessageTranslator.CreateInitiateRestoreReply(True, "")
        Catch ex As Exception
            g_objLogger.Log(ex, "Restore of transfer initiation request")
            strReply = MessageTranslator.CreateInitiateRestoreReply(False, ex.Message)
            ' Cleared on failure so TellClientStarted is not called. The object stays in
            ' RestoreTransferProcesses.
            objRestore = Nothing
        End Try
        objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
        ' Runs after the reply is sent, so the client receives the initiation answer before the
        ' started notice.
        If objRestore IsNot Nothing Then objRestore.TellClientStarted()
    End Sub

    Private Sub HandleRestoreStopRequest(ByVal strXML As String)
        Dim stcRequest As MessageTranslator.rsRestoreStopRequest = MessageTranslator.GetRestoreStopRequest(strXML)

        SyncLock m_colBackupRestoreProcesses
            For Each objRestore As BackupRestoreProcess In m_colBackupRestoreProcesses
                ' Matches on the ID of the restore operation. Restores with no loaded operation
                ' are skipped.
                If Not objRestore.IsFinished AndAlso objRestore.RestoreOp IsNot Nothing AndAlso objRestore.RestoreOp.Count > 0 AndAlso objRestore.RestoreOp.ID = stcRequest.RestoreID Then
                    objRestore.StopRequested = True
                End If
            Next
        End SyncLock

        ' Transfer restores are searched as well, so one ID can stop a restore of each kind.
        Dim objTransferRestore As TransferRestoreProcess = ProcessManager.RestoreTransferProcesses.GetByRestoreID(stcRequest.RestoreID)
        If objTransferRestore IsNot Nothing Then objTransferRestore.StopJob()
    End Sub

    Private Sub HandleCurrentDisplayJobNotification(ByVal strXML As String)
        ' Stored in the engine and pushed to every running backup and transfer process.
        m_strCurrentDisplayJob = MessageTranslator.GetJobCurrentDisplayNotification(strXML)

        For intProcess As Integer = 0 To ProcessManager.BackupProcesses.Count - 1
            ProcessManager.BackupProcesses(intProcess).CurrentDisplayJob = m_strCurrentDisplayJob
        Next
        For intProcess As Integer = 0 To ProcessManager.TransferProcesses.Count - 1
            ProcessManager.TransferProcesses(intProcess).CurrentDisplayJob = m_strCurrentDisplayJob
        Next
    End Sub

    Private Sub HandleDriveInfoRequest(ByVal objRM As RemoteStation)
        Dim arrDrives() As System.IO.DriveInfo = System.IO.DriveInfo.GetDrives()
        ' One entry per drive. With no drives, the upper bound of -1 gives an empty array.
        Dim stcDrives(arrDrives.Length - 1) As MessageTranslator.DriveInfo

        For intDrive As Integer = 0 To arrDrives.Length - 1
            With stcDrives(intDrive)
                .strPath = arrDrives(intDrive).Name
                ' The DriveType enum is sent as its integer value.
                .intDriveType = CInt(arrDrives(intDrive).DriveType)
                .blnIsReady = arrDrives(intDrive).IsReady
                ' The format stays empty, and the size stays 0, unless the drive reads
                ' successfully.
                .strFormat = ""
                If .blnIsReady Then
                    Try
                        .lngSize = arrDrives(intDrive).TotalSize
                        .strFormat = arrDrives(intDrive).DriveFormat
                    Catch ex As Exception
                        'a drive that went away between the list and the read
                        .blnIsReady = False
                    End Try
                End If
            End With
        Next

        objRM.SendMessage(MessageTranslator.CreateGetDrivesReply(stcDrives))
    End Sub

    Private Sub HandleSubFolderAndFileRequest(ByVal objRM As RemoteStation, ByVal strParentPath As String, ByVal intTransmissionID As Integer)
        Dim stcEntries() As MessageTranslator.FolderAndFileInfo = Nothing

        Try
            ' Any failure is logged, and the request is then answered with the empty list below.
            stcEntries = GetSubFolderAndFiles(strParentPath)
        Catch ex As Exception
            g_objLogger.Log(ex, "Error getting the files of [" & strParentPath & "]")
        End Try
        'an empty or unreadable folder gives an empty list
        If stcEntries Is Nothing Then stcEntries = New MessageTranslator.FolderAndFileInfo() {}

        objRM.SendMessage(MessageTranslator.CreateSubFolderAndFileReply(stcEntries), intTransmissionID, DateTime.Now)
    End Sub

    ''' <summary>
    ''' The client asks the engine to stop when it closes: the reply goes first, then the engine
    ''' stops and its process ends.
    ''' </summary>
    Private Sub HandleEngineStopRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
        Dim stcRequest As MessageTranslator.EngineStopRequest = MessageTranslator.GetEngineStopRequest(strXML)
        ' Read before the stop, so the reply tells whether jobs were running when the request
        ' arrived. StopEngine stops them afterwards.
        Dim blnJobsRunning As Boolean = ProcessManager.AreAnyProcessesRunning

        g_objLogger.Log("Engine stop request received. Reason = " & stcRequest.enmReason.ToString, EventLogEntryType.Information)
        ' The reply always reports acceptance; the client cannot be refused here.
        objRM.SendMessage(MessageTranslator.CreateEngineStopReply(True, blnJobsRunning, ""), intTransmissionID, DateTime.Now)

        ' Runs on this handler's thread. The delay in the thread that ends the run lets this
        ' handler return first.
        StopEngine(stcRequest.enmReason, False)
    End Sub

    ''' <summary>
    ''' Deletes the backup records named and the folders of their operations (a transfer keeps its
    ''' operation folder under Logs in the working folder).
    ''' </summary>
    Private Sub HandleDeleteJobOperationsRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
        Dim intIDs() As Integer = MessageTranslator.GetDeleteJobOperationsRequest(strXML)
        Dim intDeleted As Integer = 0
        Dim strMsg As String = ""

        For Each intID As Integer In intIDs
            Dim objBR As New BackupRecords
            Try
                If objBR.SetByID(intID) = BaseObj.ReturnValue.Success Then
                    ' For a backup, the folder to delete is the record's destination.
                    Dim strOperationLocation As String = objBR.Destination
                    Dim objJob As New Job
                    If objJob.SetByID(objBR.JobID) = BaseObj.ReturnValue.Success AndAlso objJob.Type = Job.JobTypes.Transfer Then
                        ' Example: job 7, record 42 and job name Daily give the working folder,
                        ' then Logs\7 - 42 [Daily].
                        strOperationLocation = Formatter.AppendDirectorySeparatorIfNecessary(BaseObj.GetCurrentDirectory) & "Logs\" & objJob.ID & " - " & objBR.ID & " [" & objJob.Name & "]"
                    End If

                    ' The record is deleted before its folder. A failed folder delete is only
                    ' logged; the record stays deleted and still counts.
                    objBR.Delete()
                    intDeleted += 1

                    If strOperationLocation <> "" AndAlso Directory.Exists(strOperationLocation) Then
                        Try
                            Directory.Delete(strOperationLocation, True)
                            g_objLogger.Log("Folder was deleted - " & strOperationLocation, EventLogEntryType.Information)
                        Catch exFolder As Exception
                            g_objLogger.Log(exFolder, "Deleting operation folder")
                        End Try
                    End If
                Else
                    ' Messages for each failed ID are joined with carriage returns and sent back
                    ' together.
                    strMsg &= "Job operation cannot be found so it cannot be deleted.  ID = " & intID.ToString & ControlChars.Cr
                End If
            Catch ex As Exception
                strMsg &= "Error deleting operation - " & ex.Message & ControlChars.Cr
            End Try
        Next

        ' One reply covers the whole list: the count of deleted records and any messages.
        objRM.SendMessage(MessageTranslator.CreateDeleteJobOperationsReply(intDeleted, strMsg), intTransmissionID, DateTime.Now)
    End Sub

    Private Sub HandleDeleteReceiveRecordsRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
        Dim intIDs() As Integer = MessageTranslator.GetDeleteReceiveOperationsRequest(strXML)
        Dim intDeleted As Integer = 0
        Dim strMsg As String = ""

        For Each intID As Integer In intIDs
            Dim objRR As New ReceiveRecords
            Try
                If objRR.SetByID(intID) = BaseObj.ReturnValue.Success Then
                    ' The location is read before Delete, while the record is still loaded.
                    Dim strLocation As String = objRR.Location

                    objRR.Delete()
                    intDeleted += 1

                    ' A failed folder delete is logged only; the record is already gone and
                    ' counted.
                    If strLocation <> "" AndAlso Directory.Exists(strLocation) Then
                        Try
                            Directory.Delete(strLocation, True)
                            g_objLogger.Log("Incoming transfer folder was deleted - " & strLocation, EventLogEntryType.Information)
                        Catch exFolder As Exception
                            g_objLogger.Log(exFolder, "Deleting incoming transfer folder")
                        End Try
                    End If
                Else
                    strMsg &= "Receive operation cannot be found so it cannot be deleted.  ID = " & intID.ToString & ControlChars.Cr
                End If
            Catch ex As Exception
                strMsg &= "Error deleting receive operation - " & ex.Message & ControlChars.Cr
            End Try
        Next

        ' Like the job-operation reply, this one carries the deleted count and any joined
        ' messages.
        objRM.SendMessage(MessageTranslator.CreateDeleteReceiveOperationsReply(intDeleted, strMsg), intTransmissionID, DateTime.Now)
    End Sub

    ''' <summary>
    ''' One row per transfer being received: the columns the client's incoming transfer view reads.
    ''' </summary>
    Private Function CreateIncomingTransferStatsDataSet() As DataSet
        Dim dstTransfers As New DataSet("Incoming Transfers")
        Dim dtbTransfers As New DataTable("Transfers")

        dtbTransfers.Columns.Add("ID", GetType(Integer))
        dtbTransfers.Columns.Add("Station Name", GetType(String))
        dtbTransfers.Columns.Add("Job Name", GetType(String))
        dtbTransfers.Columns.Add("Start Time", GetType(Date))
        dtbTransfers.Columns.Add("State", GetType(String))
        dtbTransfers.Columns.Add("Location", GetType(String))
        dtbTransfers.Columns.Add("Files Expected", GetType(Integer))
        dtbTransfers.Columns.Add("Files Received", GetType(Integer))
        dtbTransfers.Columns.Add("File Failures", GetType(Integer))
        dtbTransfers.Columns.Add("Size Expected", GetType(Long))
        dtbTransfers.Columns.Add("Size Received", GetType(Long))
        dtbTransfers.Columns.Add("Transfer Rate", GetType(Long))
        dtbTransfers.Columns.Add("ETA", GetType(Long))
        dtbTransfers.Columns.Add("File Progress", GetType(Integer))

        For intPos As Integer = 0 To m_colReceiveRecords.Count - 1
            Dim objRR As ReceiveRecords = m_colReceiveRecords(intPos)
            ' Empty or missing records are left out of the table.
            If objRR Is Nothing OrElse objRR.Count = 0 Then Continue For

            Dim lngSecondsElapsed As Long = DateDiff(DateInterval.Second, objRR.StartDate, DateTime.Now)
            Dim lngTransferRate As Long = 0
            ' Same rule as the job stats: whole bytes per second, and 0 when no full second has
            ' passed.
            If lngSecondsElapsed > 0 Then lngTransferRate = objRR.BytesProcessed \ lngSecondsElapsed

            Dim strState As String
            Select Case objRR.Status
                Case ReceiveRecords.ReceiveRecordStatuses.InProgress
                    strState = "In Progress"
                Case ReceiveRecords.ReceiveRecordStatuses.Complete
                    strState = "Complete"
                Case ReceiveRecords.ReceiveRecordStatuses.Incomplete
                    strState = "Incomplete"
                Case ReceiveRecords.ReceiveRecordStatuses.StoppedByUser
                    strState = "Stopped by user"
                ' Any other status, including one not listed here, is shown as stopped by error.
                Case Else
                    strState = "Stopped by error"
            End Select

            Dim rowTransfer As DataRow = dtbTransfers.NewRow
            rowTransfer("ID") = objRR.ID
            rowTransfer("Station Name") = objRR.RemoteStationName
            rowTransfer("Job Name") = objRR.JobName
            rowTransfer("Start Time") = objRR.StartDate
            rowTransfer("State") = strState
            rowTransfer("Location") = objRR.Location
            rowTransfer("Files Expected") = objRR.TotalFiles
            rowTransfer("Files Received") = objRR.FilesProcessed
            rowTransfer("File Failures") = objRR.Errors
            rowTransfer("Size Expected") = objRR.TotalBytes
            rowTransfer("Size Received") = objRR.BytesProcessed
            rowTransfer("Transfer Rate") = lngTransferRate
            ' Estimated from the elapsed seconds and the bytes received against the bytes
            ' expected.
            rowTransfer("ETA") = EstimateProcessTimeRemaining(lngSecondsElapsed, objRR.BytesProcessed, objRR.TotalBytes)
            rowTransfer("File Progress") = objRR.CurrentFileProgress
            dtbTransfers.Rows.Add(rowTransfer)
        Next

        dstTransfers.Tables.Add(dtbTransfers)
        Return dstTransfers
    End Function

    ''' <summary>
    ''' Sends the engine's log file to the central server, on the client's or the server's request.
    ''' </summary>
    Private Sub SendErrorLogsToUniversePoint()
        ' The file path is taken from the logger itself.
        Dim strLogPath As String = g_objLogger.LogFilePath

        If Not File.Exists(strLogPath) Then
            g_objLogger.Log("There is no log file to send to the main server [" & strLogPath & "]", EventLogEntryType.Warning)
            Exit Sub
        End If

        Dim strMessage As String = MessageTranslator.CreateEventLogTransfer(strLogPath)
        ' An event transmission is recorded first with status ConfirmPending. Its ID and creation
        ' date go out with the message.
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                            strMessage, _
                                            MessageTranslator.EventTypes.EventLogTransfer, _
                                            EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)
        g_objLogger.Log("Error logs sent to server", EventLogEntryType.Information)
    End Sub

#End Region

End Class
End Namespace
