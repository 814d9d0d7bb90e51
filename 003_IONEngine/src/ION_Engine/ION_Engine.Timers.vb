Option Explicit On
Option Strict On

Imports System.Threading
Imports System.ServiceProcess.ServiceBase
Imports System.Configuration.Install.Installer
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Runtime.Remoting.Messaging
Imports System.IO.File
Imports Dart.PowerTCP.Zip
Imports System.Security.Cryptography

Namespace ION_Engine
Partial Public Class ION_Engine

    ''' <summary>
    ''' Timer handlers that drive the engine's background work, plus the helpers they call. The
    ''' chunk timer drains two shared queues in order: every queued file chunk or failed-file notice
    ''' is written and indexed against its in-memory receive record, and then each
    ''' transfer-completion message closes its record. Closing saves the record and its file index,
    ''' reports to the main server and the client, and drops both from their collections. The
    ''' message timer does periodic server upkeep, the throttler pushes the current throttle limit
    ''' to remote stations, and the scheduler picks the first due job and starts it unless a process
    ''' for it is still unfinished.
    ''' </summary>
    Private Sub m_tmrTransferFileChunker_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_tmrTransferFileChunker.Elapsed
        Dim objFileChunk As FileChunkMessage
        Dim objTransferComplete As TransferCompletionMessage
        Dim objTransferReceiveRecord As New ReceiveRecords
        Dim strQualifiedReceivePath As String
        Dim strCurrentFilePath As String = ""
        Dim strIncomingFilePath As String = ""
        strQualifiedReceivePath = ""
        Try
            ' Stopping the timer first keeps overlapping Elapsed events from draining the same
            ' queues at once. The Finally block restarts it only if work is left.
            IsProcessingTransferMessage = True
            m_tmrTransferFileChunker.Stop()

            ' Chunks are taken from index 0 and removed only after they are handled, so each
            ' transfer's chunks are written in the order they were queued.
            Do Until m_arlTransferChunkQueue.Count = 0
                Dim dteStart As Date
                Dim intTransferID As Integer
                Dim bytBytesToWrite() As Byte
                Dim intPercentComplete As Integer
                Dim objZip As Archive
                Dim strZippedFilePath As String
                Debug.Print(DateTime.Now.ToString & " - Transfer queue count = " & m_arlTransferChunkQueue.Count.ToString)
                ' The warning fires each time the remaining count is an exact multiple of 100.
                ' Since the loop shrinks the queue by one each pass, a long backlog logs once for
                ' every hundred it passes.
                If m_arlTransferChunkQueue.Count Mod 100 = 0 Then
                    g_objLogger.Log("Transfer chunk queue capacity is at " & m_arlTransferChunkQueue.Count.ToString, EventLogEntryType.Warning)
                End If
                objFileChunk = CType(m_arlTransferChunkQueue(0), FileChunkMessage)
                ' A failed-file notice carries its backup ID in stcFF rather than stcTF, so the
                ' lookup key must come from whichever part is filled in.
                If Not objFileChunk.blnFailedFile Then
                    intTransferID = objFileChunk.stcTF.intBackupRecordID
                Else
                    intTransferID = objFileChunk.stcFF.intBackupRecordID
                End If
                ' The receive record must already be in m_colReceiveRecords under
                ' "station-backup". Otherwise the throw goes to the outer Catch, which drops this
                ' chunk and reports the error.
                If m_colReceiveRecords.Contains(objFileChunk.intStationID, intTransferID) Then
                    objTransferReceiveRecord = m_colReceiveRecords.Item(objFileChunk.intStationID, intTransferID)
                Else
                    Throw New Exception("Cannot locate records for incoming transfer - Station ID=" & objFileChunk.intStationID & " - BID=" & intTransferID)
                End If
                strQualifiedReceivePath = GetQualifiedReceivePath(objTransferReceiveRecord)
                dteStart = DateTime.Now
                If Not objFileChunk.stcTF.blnIsZipped OrElse True Then
                End If
                If Not objFileChunk.blnFailedFile Then
                    strCurrentFilePath = objFileChunk.stcTF.strFilePath
                    strIncomingFilePath = GetPathForIncomingFile(objTransferReceiveRecord, objFileChunk.stcTF.strFilePath)
                    objZip = New Archive
                    ' When blnIsZipped is False, the chunk bytes are opened as an archive and the
                    ' first entry is extracted into memory. When it is True, the bytes are written
                    ' as received.
                    If Not objFileChunk.stcTF.blnIsZipped Then
                        Dim objStream As New IO.MemoryStream(objFileChunk.stcTF.bytChunks)
                        objStream.Read(objFileChunk.stcTF.bytChunks, 0, objFileChunk.stcTF.bytChunks.Length)
                        objStream.Position = 0
                        objZip.Open(objStream)
                        Dim objUnzippedStream As New IO.MemoryStream
                        objZip.Item(0).Unzip(objUnzippedStream)
                        objUnzippedStream.Position = 0
                        ' The buffer is sized to the extracted length. For example, 4096 extracted
                        ' bytes give indexes 0 to 4095.
                        ReDim bytBytesToWrite(CInt(objUnzippedStream.Length - 1))
                        objUnzippedStream.Read(bytBytesToWrite, 0, CInt(objUnzippedStream.Length))
                    Else
                        bytBytesToWrite = objFileChunk.stcTF.bytChunks
                    End If
                    ' Chunk 1 creates or overwrites the target file, and every later chunk appends
                    ' to it. This relies on chunks arriving in order.
                    If objFileChunk.stcTF.intCurrentChunk = 1 Then
                        ''Creates the file and writes the current chunk to it.
                        My.Computer.FileSystem.WriteAllBytes(strIncomingFilePath, bytBytesToWrite, False)
                    Else
                        ''Appends the current chunk to the file.
                        My.Computer.FileSystem.WriteAllBytes(strIncomingFilePath, bytBytesToWrite, True)
                    End If
                    ' BytesProcessed counts the bytes written to disk, which are the extracted
                    ' bytes whenever extraction happened.
                    objTransferReceiveRecord.BytesProcessed += bytBytesToWrite.Length
                    intPercentComplete = 0
                    If objFileChunk.stcTF.intTotalChunks > 0 Then
                        ' The total-chunks guard avoids dividing by zero. For example, chunk 3 of
                        ' 8 gives 3 / 8 * 100 = 37.5, which CInt rounds to 38.
                        intPercentComplete = CInt(objFileChunk.stcTF.intCurrentChunk / objFileChunk.stcTF.intTotalChunks * 100)
                    End If
                    objTransferReceiveRecord.CurrentFileProgress = intPercentComplete
                    strZippedFilePath = strIncomingFilePath
                    ' The last chunk finishes the file. SaveIncomingFile returns the final path,
                    ' and that path is what the index row records.
                    If objFileChunk.stcTF.intCurrentChunk = objFileChunk.stcTF.intTotalChunks Then
                        strZippedFilePath = SaveIncomingFile(strIncomingFilePath, DateTime.Now, objFileChunk.stcTF.blnIsZipped, objFileChunk.stcTF.intTotalChunks)
                        objTransferReceiveRecord.FilesProcessed += 1
                        'begin log file processing
                        Dim strIndexPath As String = objTransferReceiveRecord.Location & "ReceiveFileIndex.xml"
                        Dim objReceiveFileRecordIndex As ReceiveFileRecordIndex
                        ' One file index is kept per receive location, keyed by its path. It is
                        ' created on the first finished file and reused for later ones until the
                        ' completion message saves it and removes it.
                        With m_colReceiveFileIndexes
                            If .Contains(strIndexPath) Then
                                objReceiveFileRecordIndex = .Item(strIndexPath)
                            Else
                                objReceiveFileRecordIndex = New ReceiveFileRecordIndex(strIndexPath, True)
                                m_colReceiveFileIndexes.Add(objReceiveFileRecordIndex)
                            End If
                        End With
                        With objReceiveFileRecordIndex
                            .CreateNewRow()
                            .BackupDate = DateTime.Now
                            .BackupPath = ""
                            .StartTime = dteStart
                            .EndTime = DateTime.Now
                            .ProcessingTime = 0
                            .SourceFileSize = 0
                            ' Removing the location prefix makes the destination relative. For
                            ' example, location "D:\Recv\Job1\" and file "D:\Recv\Job1\docs\a.zip"
                            ' give "docs\a.zip".
                            .Destination = strZippedFilePath.Replace(objTransferReceiveRecord.Location, "")
                            .DestinationFileSize = JobProcess.GetFileSize(strZippedFilePath)
                            .SourcePath = objFileChunk.stcTF.strFilePath
                            .LastModified = System.IO.File.GetLastWriteTime(strZippedFilePath)
                            .ReceiveRecordID = objTransferReceiveRecord.ID
                            .SourceVersionID = objFileChunk.stcTF.intFileVersionID
                            .Message = ""
                            .VerificationStatus = BackupFilesIndex.FileVerificationStatuses.NotVerified
                            .Status = BackupFilesIndex.FileIndexStatuses.BackedUp
                            .Type = BackupFilesIndex.FileTypes.File
                            .AddNewRow()
                            ' The index is saved to disk only when its row count reaches a
                            ' multiple of 100. Rows added since the last save are written when the
                            ' transfer-complete message saves the index.
                            If .Count Mod 100 = 0 Then
                                .Save()
                            End If
                        End With
                    End If
                Else
                    ' A failed file counts as both skipped and an error. Its reported size is
                    ' still added to BytesProcessed, so processed bytes can still reach the
                    ' transfer's total.
                    objTransferReceiveRecord.CurrentFileProgress = 0
                    objTransferReceiveRecord.FilesSkipped += 1
                    objTransferReceiveRecord.Errors += 1
                    objTransferReceiveRecord.BytesProcessed += objFileChunk.stcFF.lngSize
                    Dim strIndexPath As String = objTransferReceiveRecord.Location & "ReceiveFileIndex.xml"
                    Dim objReceiveFileRecordIndex As ReceiveFileRecordIndex
                    With m_colReceiveFileIndexes
                        If .Contains(strIndexPath) Then
                            objReceiveFileRecordIndex = .Item(strIndexPath)
                        Else
                            objReceiveFileRecordIndex = New ReceiveFileRecordIndex(strIndexPath, True)
                            m_colReceiveFileIndexes.Add(objReceiveFileRecordIndex)
                        End If
                    End With
                    With objReceiveFileRecordIndex
                        .CreateNewRow()
                        .BackupDate = DateTime.Now
                        .BackupPath = ""
                        .StartTime = dteStart
                        .EndTime = DateTime.Now
                        .ProcessingTime = 0
                        .SourceFileSize = 0
                        .Destination = ""
                        .DestinationFileSize = 0
                        .SourcePath = objFileChunk.stcFF.strName
                        .LastModified = DateTime.Now
                        .ReceiveRecordID = objTransferReceiveRecord.ID
                        .SourceVersionID = objFileChunk.stcFF.intFileVersionID
                        .Message = objFileChunk.stcFF.strReason
                        .VerificationStatus = BackupFilesIndex.FileVerificationStatuses.NotVerified
                        ' The row has no destination and takes its message from the sender's
                        ' failure reason, so the index records why the file is missing.
                        .Status = BackupFilesIndex.FileIndexStatuses.SkippedDueToError
                        .Type = BackupFilesIndex.FileTypes.File
                        .AddNewRow()
                        If .Count Mod 100 = 0 Then
                            .Save()
                        End If
                    End With
                End If
                m_arlTransferChunkQueue.RemoveAt(0)
            Loop
            ' Completion messages are handled only after the chunk queue is empty. Any chunks
            ' queued before this tick are therefore written before their transfer is closed.
            Do Until m_arlTransferMessageQueue.Count = 0
                Dim intCurrentTransferStation As Integer = 0
                Try
                    objTransferComplete = CType(m_arlTransferMessageQueue(0), TransferCompletionMessage)
                    g_objLogger.Log("Transfer complete message received.  Station ID=" & objTransferComplete.intStationID, EventLogEntryType.Information)
                    intCurrentTransferStation = objTransferComplete.intBackupRecordID
                    ' The record left over from the chunk loop is reused when it already matches
                    ' this station and backup. Otherwise SetBy loads it, and a failed load throws
                    ' to the inner Catch.
                    If objTransferReceiveRecord.Count = 0 OrElse _
                              Not (objTransferReceiveRecord.RemoteStationID = objTransferComplete.intStationID _
                              And objTransferReceiveRecord.BackupRecordID = objTransferComplete.intBackupRecordID) Then
                        If objTransferReceiveRecord.SetBy(objTransferComplete.intStationID, objTransferComplete.intBackupRecordID) = BaseObj.ReturnValue.Failed Then
                            Throw New Exception("Cannot complete transfer because it does not exist.  Station ID=" & _
                                                            objTransferComplete.intStationID & " - Op ID=" & objTransferComplete.intBackupRecordID)
                        End If
                    End If
                        ' The in-memory copy holds the running counters that the chunk loop
                        ' updated. They are copied onto the record being saved, and the entry is
                        ' then removed. Any chunk arriving later for this transfer fails the
                        ' lookup in the chunk loop.
                        If m_colReceiveRecords.Contains(objTransferReceiveRecord.RemoteStationID, objTransferReceiveRecord.BackupRecordID) Then
                            objTransferReceiveRecord.BytesProcessed = m_colReceiveRecords.Item(objTransferReceiveRecord.RemoteStationID, objTransferReceiveRecord.BackupRecordID).BytesProcessed
                            objTransferReceiveRecord.CompressedBytes = m_colReceiveRecords.Item(objTransferReceiveRecord.RemoteStationID, objTransferReceiveRecord.BackupRecordID).CompressedBytes
                            objTransferReceiveRecord.Errors = m_colReceiveRecords.Item(objTransferReceiveRecord.RemoteStationID, objTransferReceiveRecord.BackupRecordID).Errors
                            objTransferReceiveRecord.FilesProcessed = m_colReceiveRecords.Item(objTransferReceiveRecord.RemoteStationID, objTransferReceiveRecord.BackupRecordID).FilesProcessed
                            objTransferReceiveRecord.FilesSkipped = m_colReceiveRecords.Item(objTransferReceiveRecord.RemoteStationID, objTransferReceiveRecord.BackupRecordID).FilesSkipped
                            objTransferReceiveRecord.TotalFiles = m_colReceiveRecords.Item(objTransferReceiveRecord.RemoteStationID, objTransferReceiveRecord.BackupRecordID).TotalFiles
                            objTransferReceiveRecord.TotalBytes = m_colReceiveRecords.Item(objTransferReceiveRecord.RemoteStationID, objTransferReceiveRecord.BackupRecordID).TotalBytes
                            m_colReceiveRecords.Remove(objTransferReceiveRecord.RemoteStationID, objTransferReceiveRecord.BackupRecordID)
                        End If
                        objTransferReceiveRecord.Status = objTransferComplete.enmStatus
                        objTransferReceiveRecord.EndDate = objTransferComplete.dteEndDate
                        objTransferReceiveRecord.Message = objTransferComplete.strMessage
                        objTransferReceiveRecord.Save()

                        ' The record is written both through Save and as ReceiveRecord.xml inside
                        ' the receive location.
                        SaveReceiveRecordToFile(objTransferReceiveRecord.Location & "ReceiveRecord.xml", objTransferReceiveRecord)

                        Dim strIndexPath As String = objTransferReceiveRecord.Location & "ReceiveFileIndex.xml"
                        ' A failed index save is only logged. The index is still removed so that
                        ' it is not saved again later.
                        If m_colReceiveFileIndexes.Contains(strIndexPath) Then
                            Try
                                m_colReceiveFileIndexes.Item(strIndexPath).Save()
                            Catch Exception As Exception
                                'if an error occurs here, we are going to log it, but still remove the index from the collection
                                'so that we don't accidentaly save to the file when the application shuts down.
                                g_objLogger.Log(Exception, "Error saving receive file index.  Path = " & strIndexPath)
                            End Try

                            m_colReceiveFileIndexes.Remove(strIndexPath)
                        End If

                        g_objLogger.Log("Receive record save to " & objTransferReceiveRecord.Location & "ReceiveRecord.xml", EventLogEntryType.Information)
                        SendTransferReceiveCompletedToTalroTixServer(objTransferReceiveRecord.JobName, objTransferComplete.intBackupRecordID)
                        If IsEngineConnectedToIONclient() Then
                            Dim dtsStats As DataSet = CreateIncomingTransferStatsDataSet()
                            Dim strMessage As String = MessageTranslator.CreateReceiveTransferStoppedNotification(objTransferReceiveRecord.ID, _
                                                                                                                  objTransferReceiveRecord.FilesProcessed, _
                                                                                                                  objTransferReceiveRecord.EndDate, dtsStats)
                            IONClient.SendMessage(strMessage)
                        End If

                        Dim intNewSpaceUsed As Integer
                        ' The folder size in bytes is divided twice by 1024 to get megabytes, and
                        ' the result is subtracted from AllocatedSpace. For example, 5,368,709,120
                        ' bytes is 5120 MB, and an allocation of 10240 sends 5120.
                        intNewSpaceUsed = CType(GetSizeOfFolder(m_objGlobalSettings.ReceivePath, False, 0) / 1024 / 1024, Integer)
                        intNewSpaceUsed = m_objGlobalSettings.AllocatedSpace - intNewSpaceUsed
                        SendSpaceUpdatedToTalroTix(m_objGlobalSettings.AllocatedSpace, intNewSpaceUsed)
                    ' The message is removed only after all steps succeed. On failure, the inner
                    ' Catch removes it, so a bad message is never retried.
                    m_arlTransferMessageQueue.RemoveAt(0)
                Catch Exception As Exception
                    g_objLogger.Log(Exception, "Error processing transfer complete message")
                    SendTransferReceiveProcessErrorToTalroTixServer(intCurrentTransferStation, "Error processing transfer complete message - " & Exception.Message, "")
                    m_arlTransferMessageQueue.RemoveAt(0)
                End Try
            Loop
        Catch Exception As Exception
            ' An exception reaching here almost always comes from the chunk loop, where the head
            ' chunk is the one being handled. Removing it keeps the next tick from failing on it
            ' again.
            g_objLogger.Log(Exception, Logger.EventCategory.FileTransfer, Logger.EventID.FileChunkerTick, "Current File=" & strCurrentFilePath)
            If m_arlTransferChunkQueue.Count > 0 Then
                m_arlTransferChunkQueue.RemoveAt(0)
            End If
            ' A non-zero Count means a receive record was loaded, so its ID goes with the error
            ' report. Otherwise 0 is sent.
            If objTransferReceiveRecord.Count > 0 Then
                SendTransferReceiveProcessErrorToTalroTixServer(objTransferReceiveRecord.ID, Exception.Message, strCurrentFilePath)
            Else
                SendTransferReceiveProcessErrorToTalroTixServer(0, Exception.Message, strCurrentFilePath)
            End If
        Finally
            IsProcessingTransferMessage = False
            ' If the queues are empty, the timer stays stopped, and nothing here restarts it.
            If m_arlTransferChunkQueue.Count > 0 Or m_arlTransferMessageQueue.Count > 0 Then
                m_tmrTransferFileChunker.Start()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The rate so far is processed bytes per elapsed second, and the estimate is remaining bytes
    ''' divided by that rate. For example, 50,000 bytes in 100 s gives 500 B/s, and 150,000
    ''' remaining bytes give 300 s.
    ''' </summary>
    Friend Shared Function EstimateProcessTimeRemaining(ByVal lngSecondsElapsed As Long, ByVal lngProcessedBytes As Long, ByVal lngTotalBytesToProcess As Long) As Long
        Dim lngEstimate As Long = 0
        Try
            ' A zero elapsed time or zero processed bytes gives an estimate of 0 instead of a
            ' division.
            If lngSecondsElapsed = 0 Or lngProcessedBytes = 0 Then
                lngEstimate = 0
            Else
                Dim lngRemainingBytesToProcess As Long
                Dim sngByteProcessRate As Single
                sngByteProcessRate = CType(lngProcessedBytes / lngSecondsElapsed, Single)
                lngRemainingBytesToProcess = lngTotalBytesToProcess - lngProcessedBytes
                lngEstimate = CType(lngRemainingBytesToProcess / sngByteProcessRate, Long)
            End If
            Return lngEstimate
        Catch Exception As Exception
            g_objLogger.Log(Exception, "")
            ' Only a divide-by-zero message is absorbed, and the function then returns 0. Any
            ' other error is logged and then rethrown.
            If Exception.Message.ToLower.Contains("divide by zero") Then
                lngEstimate = 0
            Else
                Throw Exception
            End If
            Exit Function
        End Try

    End Function
    Private Sub SendServerAuthenticationRequest()
        Dim strUniqueID As String
        ' The stored unique ID is used only when it is not empty and DoesMacAddressExist accepts
        ' it. Otherwise a new ID from LocalComputer.GetUniqueID is sent.
        If m_objGlobalSettings.UniqueID = "" Then
            strUniqueID = LocalStation.LocalComputer.GetUniqueID
        Else
            If LocalComputer.DoesMacAddressExist(m_objGlobalSettings.UniqueID) Then
                strUniqueID = m_objGlobalSettings.UniqueID
            Else
                strUniqueID = LocalStation.LocalComputer.GetUniqueID
            End If
        End If
        Dim strMessage As String = MessageTranslator.CreateServerAuthenticationRequest(strUniqueID)
        TalroTixServer.SendMessage(strMessage)
    End Sub
    Private Sub tmrSendMessages_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_tmrSendMessages.Elapsed
        ' The Static flag is True only until the end of the first tick, because the Finally block
        ' clears it even when the tick fails. That first tick sends an info update and checks for
        ' updates regardless of the stored dates.
        Static Caught As Boolean = True
        Try
            ' Whatever interval the timer started with, from the first tick onward it runs every
            ' 600,000 ms, which is 10 minutes.
            If m_tmrSendMessages.Interval <> CType(600000.0, Double) Then
                m_tmrSendMessages.Stop()
                m_tmrSendMessages.Interval = 600000.0
                m_tmrSendMessages.Start()
            End If
            ' Each periodic step compares a stored My.Settings timestamp with now. A step runs
            ' only when more than its allowed number of days or minutes has passed.
            If DateDiff(DateInterval.Day, My.Settings.LastDriveInfoUpdate, Date.Now) > 7 Then
                SendDriveInfoToMainServer()
            End If
            If DateDiff(DateInterval.Minute, My.Settings.LastIPupdateSent, Date.Now) > m_objEssentialSettings.IPupdateFrequency Then
                SendIPUpdateToMainServer(0)
            End If
            ' The first tick sends an info update in place of the remote-station update check.
            ' Later ticks request remote-station updates once RemoteStationupdateFrequency minutes
            ' have passed.
            If Caught Then
                SendInfoUpdateToMainServer()
            Else
                If DateDiff(DateInterval.Minute, My.Settings.LastRemoteStationUpdate, DateTime.Now) > m_objEssentialSettings.RemoteStationupdateFrequency Then
                    RequestRemoteStationUpdate()
                End If
            End If
            If DateDiff(DateInterval.Day, My.Settings.LastLicenseCheck, DateTime.Now) > 1 Then
                ' A failed license request is logged without stopping the tick. Confirmed event
                ' transmissions are deleted whether or not the request succeeded.
                Try
                    SendServerAuthenticationRequest()
                Catch Exception As Exception
                    g_objLogger.Log(Exception, "Error performing daily licensing authentication check")
                End Try
                EventTransmissions.DeleteAllConfirmed(Nothing)
            End If
            ' Pending unconfirmed messages are resent and old messages purged on every tick,
            ' whichever time checks passed.
            ResendAllConfirmPendingMessages()
            PurgeOldMessagesFromCollection()
            If Caught Or _
                    DateDiff(DateInterval.Day, My.Settings.LastUpdateCheck, DateTime.Now) > 1 Then
                g_objLogger.Log("Checking for updates...", Logger.EventCategory.Operation, Logger.EventID.AutoUpdateCheck, EventLogEntryType.Information)
                Dim strAvailableVersion As String = ""
                ' IsUpdateAvailableFromMainServer fills strAvailableVersion through its ByRef
                ' argument, and the version is used here only for the log line.
                If IsUpdateAvailableFromMainServer(strAvailableVersion) Then
                    g_objLogger.Log("Update is available and will be downloaded.  Version = " & strAvailableVersion, Logger.EventCategory.Operation, Logger.EventID.AutoUpdateCheck, EventLogEntryType.Information)
                    Dim strMessage As String = MessageTranslator.CreateVersionUpdateRequest(GetLatestVersionDownloaded)
                    TalroTixServer.SendMessage(strMessage)
                End If
            End If
        Catch Exception As Exception
            g_objLogger.Log(Exception, "Send message timer")
        Finally
            Caught = False
        End Try
    End Sub

    '''<summary>
    '''Updates all remote stations' MaxSendingKBs with the current throttle level.
    '''</summary>
    Private Sub UpdateRemoteStationThrottles()
        ' A speed of 0 from GetCurrentThrottleSpeed turns throttling off for each station. Any
        ' other value is used as the station's limit.
        Dim intMaxSendingKBs As Integer = GetCurrentThrottleSpeed()
        'use a for loop to update all remote stations with current throttle 
        For intLoop As Integer = 0 To LocalStation.RemoteStations.Count - 1

            ' Stations whose IP matches the main server's are skipped, so their throttle settings
            ' are left as they are.
            If LocalStation.RemoteStations.Item(intLoop).IPAddress <> TalroTixServer.IPAddress Then
                '--is the remote station the main server?  Then don't throttle it

                If intMaxSendingKBs = 0 Then
                    LocalStation.RemoteStations.Item(intLoop).BandwidthThrottleActive = False
                Else
                    LocalStation.RemoteStations.Item(intLoop).BandwidthThrottleActive = True
                End If
                ' MaxSendingKBs is set even when throttling is off, so a station turned off here
                ' holds 0.
                LocalStation.RemoteStations.Item(intLoop).MaxSendingKBs = intMaxSendingKBs
            End If

        Next
    End Sub
    Private Sub m_tmrThrottler_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_tmrThrottler.Elapsed
        Try
            ' Errors are logged and swallowed, so a failed update does not break the timer
            ' handler, and later ticks try again.
            UpdateRemoteStationThrottles()
        Catch Exception As Exception
            g_objLogger.Log(Exception, "")
        End Try
    End Sub

    Private Sub m_tmrScheduler_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs) Handles m_tmrScheduler.Elapsed
        'Is it time to kick off a job?
        'If yes, then create a backup process and call it's run method.
        Try
            ' The timer is stopped while jobs are checked and restarted in Finally even after an
            ' error, so ticks do not overlap.
            m_tmrScheduler.Stop()

            Dim objJobs As New Job
            Dim dteRunTime As Date
            Dim dteNow As Date = Date.Now
            Dim blnRun As Boolean = False
            Dim blnRunNow As Boolean = False
            ' Only jobs that are both active and scheduled are loaded. The loop stops at the first
            ' due job and leaves CurrentRowPosition on it, so objJobs.ID and Name below refer to
            ' that job.
            If objJobs.SetByStatusAndScheduled(Job.JobStatuses.Active, True) = BaseObj.ReturnValue.Success Then
                '-If the current active and scheduled job has a run now flag turned on then kick off the job now.
                Dim intLoop As Integer
                For intLoop = 0 To objJobs.Count - 1
                    objJobs.CurrentRowPosition = intLoop
                    ' A RunNow flag starts the job at once, ahead of any schedule check.
                    If objJobs.RunNow Then
                        blnRunNow = True
                        Exit For
                    End If
                    Select Case objJobs.ScheduleType
                        Case Job.ScheduleTypes.Hourly
                            ' A LastRan year of 1900 makes LastUpdated the base time. The next run
                            ' is the base time plus ScheduleInterval hours.
                            If objJobs.LastRan.Year = 1900 Then
                                dteRunTime = objJobs.LastUpdated
                            Else
                                dteRunTime = objJobs.LastRan
                            End If
                            dteRunTime = dteRunTime.AddHours(CType(objJobs.ScheduleInterval, Double))
                            If IsScheduledJobAbleToRunToday(objJobs) Then
                                ' The job runs when its run time is not later than now, it did not
                                ' run in the current minute, and the current minute equals the run
                                ' time's minute. For example, a last run at 09:15 with interval 2
                                ' gives 11:15; a tick that misses 11:15 can still start it at
                                ' 12:15.
                                If DateDiff(DateInterval.Minute, dteNow, dteRunTime) <= 0 And _
                                        DateDiff(DateInterval.Minute, objJobs.LastRan, DateTime.Now) <> 0 And _
                                        dteNow.Minute = dteRunTime.Minute Then
                                    blnRunNow = True
                                    Exit For
                                End If
                            End If
                        Case Job.ScheduleTypes.Daily
                            ' The run time is today's date combined with ScheduleTime's clock
                            ' time, so the job fires only in that exact minute and at most once
                            ' per minute.
                            dteRunTime = CType(dteNow.ToShortDateString & " " & objJobs.ScheduleTime.ToShortTimeString, Date)
                            If DateDiff(DateInterval.Minute, dteRunTime, DateTime.Now) = 0 And _
                                        DateDiff(DateInterval.Minute, objJobs.LastRan, DateTime.Now) <> 0 And _
                                        dteNow.Minute = dteRunTime.Minute Then
                                If IsScheduledJobAbleToRunToday(objJobs) Then
                                    blnRunNow = True
                                    Exit For
                                End If
                            End If
                        Case Job.ScheduleTypes.Monthly
                            Dim intDaysInMonth As Integer = Date.DaysInMonth(Date.Now.Year, Date.Now.Month)
                            ' ScheduleInterval is used as the day of the month, and 31 also
                            ' matches the last day. In a 30-day month, an interval of 31 runs on
                            ' the 30th.
                            If dteNow.Day = objJobs.ScheduleInterval Or (objJobs.ScheduleInterval = 31 And dteNow.Day = intDaysInMonth) Then
                                ' Comparing only the month of LastRan keeps the job from running
                                ' twice in one month.
                                If objJobs.LastRan.Month <> dteNow.Month Then
                                    dteRunTime = CType(dteNow.ToShortDateString & " " & objJobs.ScheduleTime.ToShortTimeString, Date)
                                    If DateDiff(DateInterval.Minute, dteNow, dteRunTime) = 0 And _
                                            dteNow.Minute = dteRunTime.Minute Then
                                        blnRunNow = True
                                        Exit For
                                    End If
                                End If
                            End If
                    End Select
                Next
            End If
            If blnRunNow Then
                Dim blnResend As Boolean = False
                ' If an unfinished backup or transfer process already exists for the job, the
                ' throw sends the job name to the log and nothing is started.
                If Not IsJobAlreadyRunning(objJobs.ID) Then
                    KickOffJob(objJobs.ID)
                Else
                    Throw New Exception("Cannot kick off job because it is already running! Job Name = " & objJobs.Name)
                End If
            End If
        Catch Exception As Exception
            g_objLogger.Log(Exception, "")
        Finally
            m_tmrScheduler.Start()
        End Try
    End Sub

    ''' <summary>
    ''' A job counts as running when any backup process, or failing that any transfer process, has
    ''' its JobID and is not finished.
    ''' </summary>
    Private Function IsJobAlreadyRunning(ByVal intJobID As Integer) As Boolean
        Dim blnIsRunning As Boolean = False
        For intProcess As Integer = 0 To ProcessManager.BackupProcesses.Count - 1
            If ProcessManager.BackupProcesses(intProcess).JobID = intJobID And Not ProcessManager.BackupProcesses(intProcess).IsFinished Then
                blnIsRunning = True
                Exit For
            End If
        Next
        If Not blnIsRunning Then
            'check to see if a transfer on this job is active.
            For intProcess As Integer = 0 To ProcessManager.TransferProcesses.Count - 1
                If ProcessManager.TransferProcesses(intProcess).JobID = intJobID And Not ProcessManager.TransferProcesses(intProcess).IsFinished Then
                    blnIsRunning = True
                    Exit For
                End If
            Next
        End If
        Return blnIsRunning
    End Function

    Private Function GetSizeOfFolder(ByVal strFolderPath As String, ByVal blnClock As Boolean, ByRef lngNumberOfFiles As Long) As Long
        ' A missing folder returns 0 and resets the file count. On other paths the count is only
        ' added to, so callers pass in 0.
        If Not System.IO.Directory.Exists(strFolderPath) Then
            lngNumberOfFiles = 0
            Return 0
        End If
        Dim objBaseDir As System.IO.DirectoryInfo = New System.IO.DirectoryInfo(strFolderPath)
        Dim objDrive As New System.IO.DriveInfo(objBaseDir.Root.Name)
        Dim lngTotalSize As Long = 0
        ' When the path is the drive root, compared ignoring case and backslashes, the size is the
        ' drive's used space, and no files are counted.
        If strFolderPath.ToUpper.Replace("\", "") = objDrive.Name.ToUpper.Replace("\", "") Then
            lngTotalSize = objDrive.TotalSize - objDrive.TotalFreeSpace
        Else
            Dim objClock As Stopwatch = Nothing
            If blnClock Then
                objClock = Stopwatch.StartNew()
            End If
            Try
                ' Files in this folder are summed, and then each subfolder is added recursively,
                ' sharing the ByRef file count. An error is logged, and the partial total so far
                ' is returned.
                Dim arrFiles() As System.IO.FileInfo = objBaseDir.GetFiles
                For intLoop As Integer = 0 To arrFiles.Length - 1
                    lngTotalSize += arrFiles(intLoop).Length
                    lngNumberOfFiles += 1
                Next

                Dim arrDirs() As System.IO.DirectoryInfo = objBaseDir.GetDirectories
                For intLoop As Integer = 0 To arrDirs.Length - 1
                    ' Recursive calls pass False for blnClock, so only the outermost call is timed
                    ' and logged.
                    lngTotalSize += GetSizeOfFolder(arrDirs(intLoop).FullName, False, lngNumberOfFiles)
                Next
            Catch Exception As Exception
                g_objLogger.Log(Exception, "Error in getting folder size")
            Finally
                If blnClock And objClock IsNot Nothing Then
                    objClock.Stop()
                    g_objLogger.Log("Retrieving folder size of [" & strFolderPath & "] took " & objClock.Elapsed.Seconds & " seconds", EventLogEntryType.Information)
                End If
            End Try

        End If
        Return lngTotalSize
    End Function

End Class
End Namespace
