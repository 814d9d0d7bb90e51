' Handles the engine's side of talks with the local ION client and the TalroTix server, along with
' startup and purge housekeeping for operation records. Restart requests either go on to a
' connected client, which then acts on them itself, or are carried out here by closing and
' relaunching the ION_Backup process, stopping the engine or applying a newer downloaded version.
' Outgoing client messages pass through SendMessageToIONclient, which sends only while the client
' connection is up, and replies update EventTransmissions records and the shared
' m_colMessageReplies collection. At startup, UpdateJobStatusesForMissedJobs reports operations
' left In Progress to the server before marking them Incomplete.
Imports System.IO
Imports System.Management
Imports System.Net.Sockets
Imports ION_Engine.MessageTranslator
Imports System.Data.SqlClient
Imports System.Threading

Namespace ION_Engine
Partial Public Class ION_Engine

#Region "Methods"

    Private Sub HandleIONrestartRequest(ByVal strXML As String)
        Dim objRS As IONRestartRequest = GetIONRestartRequest(strXML)
        ' Force is only the inverse of the request flag and is computed just for the log line.
        Dim blnForce As Boolean = Not objRS.blnDoNotRestartIfRunningBackup
        g_objLogger.Log("ION restart request was received. Type=" & objRS.enmOption.ToString & " Force=" & blnForce.ToString & " - Update=" & objRS.blnUpdateIfPossible.ToString, EventLogEntryType.Information)
        ' When the request asks to spare running backups and any backup process is active, the
        ' request is dropped whole, with no client message, kill or stop.
        If objRS.blnDoNotRestartIfRunningBackup Then
            If ProcessManager.AreAnyProcessesRunning Then
                g_objLogger.Log("Did not restart ION because backup jobs were running.", EventLogEntryType.Information)
                Exit Sub
            End If
        End If

        ' A restart of the client alone is passed on as the same XML when the client runs here and
        ' is connected, so it can close itself; otherwise the process is closed and relaunched
        ' with the /q argument.
        If objRS.enmOption = IONrestartOptions.RestartClientOnly Then
            If IsIONclientRunningOnThisMachine() And IsEngineConnectedToIONclient() Then
                IONClient.SendMessage(strXML)
            Else
                KillIONClient(True, True)
            End If
        ElseIf objRS.enmOption = IONrestartOptions.ShutDown Then
            ' Shutdown stops the engine with False as the second argument and then closes the
            ' client without relaunching it.
            StopEngine(IOClosedByReasons.Server, False)
            KillIONClient(False)
        ElseIf objRS.enmOption = IONrestartOptions.Restart Then
            ' A full restart is also forwarded as-is to a connected local client; only when no
            ' connected client exists does the engine update or stop itself.
            If IsIONclientRunningOnThisMachine() And IsEngineConnectedToIONclient() Then
                IONClient.SendMessage(strXML)
            Else
                If objRS.blnUpdateIfPossible Then
                    g_objLogger.Log("Attempt update if possible", EventLogEntryType.Information)

                    ' System.Version parses dotted numbers, so a malformed downloaded version
                    ' string throws here and the exception leaves this method uncaught.
                    Dim objCurrentVersion As System.Version = New System.Version(My.Application.Info.Version.ToString)
                    Dim objVersioOfDownload As System.Version = New System.Version(GetLatestVersionDownloaded())

                    If objCurrentVersion.CompareTo(objVersioOfDownload) < 0 Then
                        g_objLogger.Log("Attempting update to version " & objVersioOfDownload.ToString, EventLogEntryType.Information)

                        ' The client is closed without relaunch before ApplyNewVersion, and the
                        ' method exits so StopEngine is not also called on this path.
                        KillIONClient(False)
                        ApplyNewVersion()
                        Exit Sub
                    End If
                End If

                StopEngine(IOClosedByReasons.Server, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Closes the first ION_Backup process found, politely at first and by force after the timeout,
    ''' and then optionally starts a fresh one. The relaunch runs whether or not the close
    ''' succeeded.
    ''' </summary>
    Private Sub KillIONClient(ByVal blnRestart As Boolean, Optional ByVal blnRestartSilent As Boolean = False)
        Try
            Dim objProcesses() As Process = GetProgramProcesses("ION_Backup")
            ' Only element 0 is handled; any other ION_Backup processes are left running.
            If objProcesses.Length > 0 Then
                objProcesses(0).CloseMainWindow()
                ' CloseMainWindow only asks the client to exit. It gets 5000 ms (5 s) before it is
                ' killed. HasExited is polled, as under Mono WaitForExit returns at once for a
                ' process this program did not start.
                Dim dteKill As Date = Date.Now.AddMilliseconds(5000)
                Do Until objProcesses(0).HasExited OrElse Date.Now > dteKill
                    Thread.Sleep(250)
                Loop
                If Not objProcesses(0).HasExited Then
                    g_objLogger.Log("Could not close ION Client so using kill command.", EventLogEntryType.Warning)
                    objProcesses(0).Kill()
                End If
            End If
        Catch ex As Exception
            ' If the graceful path throws, the process list is read again and Kill is tried once
            ' as a fallback, with its own failure logged as an error.
            g_objLogger.Log("Error closing ION process - " & ex.ToString, EventLogEntryType.Warning)
            Try
                Dim objProcesses() As Process = GetProgramProcesses("ION_Backup")
                If objProcesses.Length > 0 Then
                    objProcesses(0).Kill()
                End If
            Catch exKill As Exception
                g_objLogger.Log("Error killing ION process - " & exKill.ToString, EventLogEntryType.Error)
            End Try

        End Try

        If blnRestart Then
            Dim objStartInfo As New System.Diagnostics.ProcessStartInfo
            With objStartInfo
                .WorkingDirectory = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
                ' /q is passed only when the caller asks for a silent restart, as on the
                ' client-only restart path.
                If blnRestartSilent Then
                    .Arguments = "/q"
                Else
                    .Arguments = ""
                End If
                .FileName = "ION_Backup.exe"
            End With

            ' Waits half a second after the close or kill before the new instance is launched.
            Thread.Sleep(500)

            Dim objProcess As Process = Process.Start(objStartInfo)
        End If
    End Sub

    ''' <summary>
    ''' Gathers hardware, OS and engine details about this machine into a StationInfo and sends a
    ''' register-station request to the TalroTix server. strUniqueID fills both the MAC address and
    ''' the unique ID fields.
    ''' </summary>
    Private Sub SendRegisterStationRequest(ByVal strFunID As String, ByVal strStationName As String, ByVal strUniqueID As String)
        Dim objStationInfo As New MessageTranslator.StationInfo
        With objStationInfo
            ' Audio, Nic, DownSpeed and UpSpeed are fixed placeholder values and are not read from
            ' the machine.
            .Audio = "audio"
            .ComputerName = LocalStation.LocalComputer.GetComputerName
            .DomainName = LocalStation.LocalComputer.GetComputerDomain
            .FunID = strFunID
            .DownSpeed = "0"
            .ListeningPort = m_objEssentialSettings.ServicePort
            .MACAddress = strUniqueID
            .Manufacturer = LocalStation.LocalComputer.GetHardwareInfo.strManufacturer
            .Model = LocalStation.LocalComputer.GetHardwareInfo.strModel
            .Nic = "NIC"
            .OSFullName = LocalStation.LocalComputer.OSFullName
            .OSPlatform = LocalStation.LocalComputer.OSPlatform
            .OSVersion = LocalStation.LocalComputer.OSVersion
            ' If any processor getter throws, the fields after it stay unset and registration
            ' still goes ahead with only the error logged.
            Try
                .ProcessorClockSpeed = LocalStation.LocalComputer.GetProcessorInfo.strClockSpeed
                .ProcessorCount = LocalStation.LocalComputer.GetProcessorInfo.shtProcessorCount
                .ProcessorManufacturer = LocalStation.LocalComputer.GetProcessorInfo.strManufacturer
                .ProcessorDescription = LocalStation.LocalComputer.GetProcessorInfo.strDescription
                .ProcessorName = LocalStation.LocalComputer.GetProcessorInfo.strName
                .ProcessorType = LocalStation.LocalComputer.GetProcessorInfo.shtProcessorType
                .ProcessorVersion = LocalStation.LocalComputer.GetProcessorInfo.strVersion
            Catch ex As Exception
                g_objLogger.Log(ex, "Error getting processor info")
            End Try
            .UniqueID = strUniqueID
            .UpSpeed = "0"

            Try
                Dim objCard As LocalComputer.DisplayAdapterInfo = LocalStation.LocalComputer.GetDisplayAdapterInfo
                ' The adapter details are joined with pipes, as in name|driver|description; any
                ' failure replaces the whole value with an error text.
                .Video = objCard.strDeviceName & "|" & objCard.strDriverVersion & "|" & objCard.strDescription

            Catch exCard As Exception
                .Video = "Error retrieving info"
            End Try

            .Version = My.Application.Info.Version.ToString
            .DPI = LocalComputer.GetDPISetting
            .TimeZone = LocalComputer.GetTimeZoneOffset
        End With

        Dim strMsg As String = MessageTranslator.CreateRegisterStationRequest(strFunID, strStationName, LocalStation.GetLocalIPAddress, objStationInfo)
        m_rmsTalroTixServer.SendMessage(strMsg)
    End Sub

    ''' <summary>
    ''' Lists the immediate subfolders and then the files of a folder as FolderAndFileInfo entries,
    ''' folders first. Returns Nothing when the folder cannot be listed or holds no entries, so
    ''' callers must check for Nothing.
    ''' </summary>
    Private Function GetSubFolderAndFiles(ByVal strParentPath As String) As MessageTranslator.FolderAndFileInfo()
        Dim objCurrentFolder As New System.IO.DirectoryInfo(strParentPath)
        Dim objAllSubDirectories() As DirectoryInfo = Nothing
        Try
            ' A failure here is only logged; objAllSubDirectories stays Nothing, and the file
            ' listing below is skipped as well.
            objAllSubDirectories = objCurrentFolder.GetDirectories
        Catch ex As Exception
            g_objLogger.Log(ex, "Error getting directory info when building child nodes")
        End Try

        Dim objTmpBuilder() As MessageTranslator.FolderAndFileInfo = Nothing
        Dim intCtr As Integer = 0

        If objAllSubDirectories IsNot Nothing Then
            For intFolderPos As Integer = 0 To objAllSubDirectories.Length - 1
                Try
                    ' Attributes and LastWriteTime are read before the array grows, so a folder
                    ' whose details throw is skipped without leaving a gap, because intCtr does
                    ' not advance.
                    Dim enmFolderAttributes As System.IO.FileAttributes = objAllSubDirectories(intFolderPos).Attributes
                    Dim dteFolderLastWrite As Date = objAllSubDirectories(intFolderPos).LastWriteTime
                    ' The array grows by one element for each entry kept, and ReDim Preserve
                    ' copies the earlier entries every time.
                    ReDim Preserve objTmpBuilder(intCtr)
                    objTmpBuilder(intCtr).blnIsFile = False
                    ' Each flag is tested with a bitwise And, so Hidden combined with Directory
                    ' still yields True for blnIsHidden.
                    objTmpBuilder(intCtr).blnIsHidden = (enmFolderAttributes And System.IO.FileAttributes.Hidden) <> 0
                    objTmpBuilder(intCtr).blnIsSystem = (enmFolderAttributes And System.IO.FileAttributes.System) <> 0
                    objTmpBuilder(intCtr).strPath = objAllSubDirectories(intFolderPos).FullName
                    objTmpBuilder(intCtr).dteLastWrite = dteFolderLastWrite
                    intCtr += 1

                Catch ex As Exception
                    g_objLogger.Log("Will not add tree node with the path of [" & objAllSubDirectories(intFolderPos).FullName & "] because of the following error [" & ex.Message & "]", EventLogEntryType.Error)
                End Try
            Next

            ' GetFiles sits outside any Try, so an error listing files propagates to the caller.
            Dim objFiles() As IO.FileInfo = objCurrentFolder.GetFiles
            For intFilePos As Integer = 0 To objFiles.Length - 1
                Try
                    ReDim Preserve objTmpBuilder(intCtr)
                    objTmpBuilder(intCtr).blnIsFile = True
                    objTmpBuilder(intCtr).blnIsHidden = (objFiles(intFilePos).Attributes And System.IO.FileAttributes.Hidden) <> 0
                    objTmpBuilder(intCtr).blnIsSystem = (objFiles(intFilePos).Attributes And System.IO.FileAttributes.System) <> 0
                    objTmpBuilder(intCtr).strPath = objFiles(intFilePos).FullName
                    objTmpBuilder(intCtr).dteLastWrite = objFiles(intFilePos).LastWriteTime
                Finally
                    intCtr += 1
                End Try
            Next
        End If

        Return objTmpBuilder
    End Function 'GetSubFolderAndFiles

    ''' <summary>
    ''' In the event ION-Client is reconnected to ION-Engine.  The ION-Client icon needs to be updated.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateProcessWithIONclient()
        ' Puts the current IONClient connection on every backup process so that each one reports
        ' through the reconnected client.
        For intProcess As Integer = 0 To ProcessManager.BackupProcesses.Count - 1
            ProcessManager.BackupProcesses(intProcess).IONclient = IONClient
        Next intProcess
    End Sub

    Private Sub SendMessageToIONclient(ByVal strMsg As String)
        ' Messages sent through this overload carry a transmission ID of 0.
        SendMessageToIONclient(strMsg, 0)
    End Sub 'SendMessageToIONclient

    Private Sub SendMessageToIONclient(ByVal strMsg As String, ByVal intTransmissionID As Integer)
        ' The message goes out only if the engine reports a connection and IONClient exists and is
        ' connected; in any other case it is dropped without an error.
        If IsEngineConnectedToIONclient() Then
            If IONClient IsNot Nothing AndAlso IONClient.Connected Then IONClient.SendMessage(strMsg, intTransmissionID, Date.Now)
        End If
    End Sub 'SendMessageToIONclient

    ''' <summary>
    ''' Takes Object, the shape that ParameterizedThreadStart and thread-pool callbacks expect; CStr
    ''' throws if the argument cannot be converted to a string.
    ''' </summary>
    Private Sub SendMessageToTalroTixAsync(ByVal objMsg As Object)
        Me.TalroTixServer.SendMessage(CStr(objMsg))
    End Sub 'SendMessageToTalroTix

    ''' <summary>
    ''' Marks the EventTransmissions record of a replied message as Confirmed and stamps the confirm
    ''' date.
    ''' </summary>
    Private Sub UpdateEventMessageAfterReplyReceived(ByVal intTransmissionID As Integer)
        'Update event message for reply
        Dim objTransmission As MessageTranslator = New MessageTranslator
        Dim objET As EventTransmissions = New EventTransmissions

        ' A zero ID is thrown before the Try, so it reaches the caller, while lookup or save
        ' failures below are only logged.
        If intTransmissionID = 0 Then Throw New Exception("Reply message contained a TransmissionID of zero")
        Try
            ' If the lookup does not return Success, the record is left unchanged and nothing is
            ' logged.
            If objET.SetByID(intTransmissionID) = BaseObj.ReturnValue.Success Then
                objET.Status = EventTransmissions.TransmissionStatuses.Confirmed
                objET.ConfrimDate = Now()
                objET.Save()
            End If

        Catch ex As Exception
            g_objLogger.Log("Updated transmission status to confirmed FAILED [" & intTransmissionID.ToString & "] - " & ex.Message, EventLogEntryType.Error)
        End Try

    End Sub 'UpdateEventMessageAfterReplyReceived

    ''' <summary>
    ''' Packs a received reply with its type, sender, time and transmission ID and appends it to the
    ''' shared m_colMessageReplies collection for subscribers.
    ''' </summary>
    Private Sub UpdateRepliesCollection(ByVal strXML As String, ByVal enmMessageType As EventTypes, ByVal objRM As RemoteStation, ByVal dteDateReceived As DateTime, ByVal intTransmissionID As Integer)
        'Update collection of replies for subscribers
        Dim objMsgRec As New RemoteStation.MessageReply

        With objMsgRec
            .Message = strXML
            .MessageType = enmMessageType
            .RemoteStation = objRM
            .DateReceived = dteDateReceived
            .TransmissionID = intTransmissionID
        End With
        m_colMessageReplies.Add(objMsgRec)
    End Sub

    ''' <summary>
    ''' Returns the receive record's location after the separator helper has run on it, and throws
    ''' if that directory does not exist.
    ''' </summary>
    Private Function GetQualifiedReceivePath(ByVal objRO As ReceiveRecords) As String
        Dim strPath As String = objRO.Location
        strPath = Formatter.AppendDirectorySeparatorIfNecessary(strPath)

        If Not Directory.Exists(strPath) Then
            Throw New Exception("Receive path does not exist - [" & strPath & "]")
        End If

        Return strPath
    End Function

    Private Sub UpdateServerLastCommunicationTime()
        Dim objMST As GlobalSettings

        ' The setting is saved through a separate instance. Refresh must come after Save so the
        ' event-bound copy sees the new time. The lock keeps the engine's start and stop from
        ' saving that copy in between (the server's first message may come while they run).
        SyncLock m_objGlobalSettings
            objMST = New GlobalSettings
            objMST.LastCommunicationWithServer = Now
            objMST.Save()
            m_objGlobalSettings.Refresh()
        End SyncLock

        ' The log call sits outside the lock so that logging does not hold up other users of
        ' m_objGlobalSettings.
        g_objLogger.Log("Updated server last communication time", EventLogEntryType.Information)
    End Sub

    ''' <summary>
    ''' Job operations (jobs, transfers, restore) seeing as though the engine restarted, cannot proceed.  This will reset the statuses.
    ''' </summary>
    ''' <remarks>This is important to keep the engine to run jobs.  Most logic uses status in the database to decide what jobs to run next.</remarks>
    Private Sub UpdateJobStatusesForMissedJobs(ByVal blnSendMessagesToTalroTix As Boolean)
        ' The report step must run before the bulk status updates below: once records are set to
        ' Incomplete, SetByStatus(InProgress) would no longer find them to report.
        Dim objBO As New BackupRecords
        Dim objRO As New ReceiveRecords
        Dim objReorec As New RestoreRecords

        'Get the missed jobs
        If blnSendMessagesToTalroTix Then
            'Update the missed jobs
            If objBO.SetByStatus(BackupRecords.JobRunStatuses.InProgress) = BaseObj.ReturnValue.Success Then
                For intJobOpPos As Integer = 0 To objBO.Count - 1
                    objBO.CurrentRowPosition = intJobOpPos

                    Dim objJob As New Job
                    If objJob.SetByID(objBO.JobID) = BaseObj.ReturnValue.Success Then
                        ' Any job type other than Backup is reported as a transfer.
                        If objJob.Type = Job.JobTypes.Backup Then
                            Dim objBackupJob As New BackupJob(objJob.ID)
                            ' The error text carries the start date and time of the interrupted
                            ' run, so the server can see how stale it was.
                            SendBackupStoppedByErrorToTalroTixServer(objBackupJob, objBO, New Exception("Backup for job [" & objBackupJob.Name & "] was marked as In Progress during start up.  Backup was started " & objBO.StartTime.ToShortDateString & " @ " & objBO.StartTime.ToShortTimeString), "", "")
                        Else
                            Dim objTJ As New TransferJob(objJob.ID)
                            SendTransferStoppedByErrorToTalroTixServer(objTJ, objBO, New Exception("Transfer for job [" & objTJ.Name & "] was marked as In Progress during start up.  Transfer was started = " & objBO.StartTime.ToShortDateString & " @ " & objBO.StartTime.ToShortTimeString))
                        End If
                    End If
                Next
            End If

            'Locate missed transfer ops and update
            If objRO.SetByStatus(ReceiveRecords.ReceiveRecordStatuses.InProgress) = BaseObj.ReturnValue.Success Then
                For intRecPos As Integer = 0 To objRO.Count - 1
                    objRO.CurrentRowPosition = intRecPos
                    SendTransferReceiveProcessErrorToTalroTixServer(objRO.ID, "Transfer was set to In Progress during startup.  Path = [" & objRO.Location & "] - Start Time = " & objRO.StartDate.ToShortDateString & " @ " & objRO.StartDate.ToShortTimeString, "")
                Next
            End If
        End If

        'Updates any jobs operations that are still In Progress.  These will be failed as a result of the crash.
        Dim intUpdatedJobOperations As Integer = objBO.UpdateAllInProgressOperationStatuses(BackupRecords.JobRunStatuses.Incomplete)
        If intUpdatedJobOperations > 0 Then
            g_objLogger.Log(intUpdatedJobOperations.ToString & " stale job operation records updated during startup", Logger.EventCategory.Operation, Logger.EventID.StaleOperationStatusUpdate, EventLogEntryType.Warning)
        End If

        'Update transfer ops that were In Progress
        Dim intUpdatedReceiveOperations As Integer = objRO.UpdateAllInProgressOperationStatuses(ReceiveRecords.ReceiveRecordStatuses.Incomplete)
        If intUpdatedReceiveOperations > 0 Then
            g_objLogger.Log(intUpdatedReceiveOperations.ToString & " stale receive operation records updated during startup", Logger.EventCategory.Operation, Logger.EventID.StaleOperationStatusUpdate, EventLogEntryType.Warning)
        End If

        'Update restore ops that were In Progress
        Dim intUpdatedRestoreOperations As Integer = objReorec.UpdateAllInProgressStatuses(RestoreRecords.RestoreRecordStatuses.Incomplete)
        If intUpdatedRestoreOperations > 0 Then
            g_objLogger.Log(intUpdatedRestoreOperations.ToString & " stale restore operation records updated during startup", Logger.EventCategory.Operation, Logger.EventID.StaleOperationStatusUpdate, EventLogEntryType.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Deletes old transfers that have been received and their receive operations are due to be purged.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub PurgeOldTransfersByPurgeRule(ByVal intStationID As Integer, ByVal enmPurgeRule As Job.PurgeRules, ByVal intPurgeValue As Integer, ByVal intJobID As Integer, ByVal strLocation As String)
        ' Throws before any work is done when the destination folder is missing.
        If Not Directory.Exists(strLocation) Then
            Throw New Exception("Cannot purge transfers because destination does not exist")
        End If

        Dim colTransferIndexes As New ArrayList
        For Each strFolder As String In Directory.GetDirectories(strLocation)
            Try
                ' Only the immediate subfolders of the location are searched for
                ' settingsindex.xml, and a folder that cannot be read is logged and skipped.
                For Each strFile As String In Directory.GetFiles(strFolder, "settingsindex.xml")
                    If Path.GetFileName(strFile).ToLower = "settingsindex.xml" Then
                    End If
                Next strFile
            Catch ex As Exception
                g_objLogger.Log("Error encountered while attempting to read indexes for transfer job purge.  Msg=" & ex.ToString, EventLogEntryType.Error)
            End Try
        Next strFolder

        'RE-order by date
        colTransferIndexes = JobProcess.OrderOperationFilesByDate(colTransferIndexes)


        Dim objRO As New ReceiveRecords
        Select Case enmPurgeRule
            Case Job.PurgeRules.None
                'Do not purge
            Case Job.PurgeRules.ByCount
                ' This log does not exit; with a purge value at or above the count, the range
                ' below ends before it starts and runs zero times.
                If intPurgeValue >= colTransferIndexes.Count Then
                    'No need to purge
                    g_objLogger.Log("No transfers have to be purged", EventLogEntryType.Information)
                End If

                ' With 10 indexes and a purge value of 3, intPos runs from 0 to 6, covering seven
                ' positions.
                For intPos As Integer = 0 To colTransferIndexes.Count - intPurgeValue - 1
                Next

            Case Job.PurgeRules.ByDate
                Dim intCounter As Integer = 0
                For Each strFile As String In colTransferIndexes
                Next

                If intCounter = 0 Then
                    g_objLogger.Log("No transfers have to be purged", EventLogEntryType.Information)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Deletes the folder of each receive record in the set, marks every row as purged and returns
    ''' how many folders were actually deleted.
    ''' </summary>
    Private Function DeleteIncomingTransferFilesDueForPurge(ByVal objRO As ReceiveRecords) As Integer
        Dim intPurges As Integer = 0

        ' Each row is visited by moving CurrentRowPosition, so the properties read below refer to
        ' that row.
        For intPos As Integer = 0 To objRO.Count - 1
            objRO.CurrentRowPosition = intPos

            If Directory.Exists(objRO.Location) Then
                ' The delete is recursive; if it throws, the exception leaves the method before
                ' Save, so no purge dates from this call are saved.
                Directory.Delete(objRO.Location, True)
                g_objLogger.Log("Receive Operations purged [Location = " & objRO.Location & "]", Logger.EventCategory.FileTransfer, Logger.EventID.ReceiveOperationPurged, EventLogEntryType.Information)
                ' Only actual deletions are counted, so 5 rows with 2 missing folders return 3.
                intPurges += 1
            Else
                'The transfer that receive operation is pointing to no longer exists
                'Perhaps the Main Post was intentionally deleted
                g_objLogger.Log("Transfer could not be found to be purged [Location = " & objRO.Location & "]", EventLogEntryType.Information)
            End If

            'Update receipt record and set as purged
            objRO.PurgeDate = DateTime.Now
        Next intPos

        'Save changes
        objRO.Save()

        Return intPurges
    End Function


#End Region


End Class
End Namespace
