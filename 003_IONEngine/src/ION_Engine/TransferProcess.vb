Option Strict On

Imports System.IO
Imports System.Threading
Imports Dart.PowerTCP.Zip

Namespace ION_Engine
''' <summary>
''' Sends one transfer job to another station: the sending half of the transfer protocol whose
''' receiving half is in the engine (ION_Engine.TransferHandlers.vb and ION_Engine.Timers.vb). A transfer of a backup job sends the files
''' of the owning job's latest successful backup (below its operation folder); a transfer of files
''' sends the job's own files. In order: a backup record for this run, a TransferInitiationRequest,
''' the wait for the station's reply (set by the engine as TransferInitiationReply, or a refusal
''' through StopTransferFromRemoteStation), each file in chunks (TransferFileChunk, or
''' TransferFileFailed for a file that cannot be read), then TransferCompletion, or a stopped by
''' user or by error notice. Chunks go through a RemoteStation of the engine's LocalStation, so the
''' bandwidth throttle the engine sets on its remote stations applies to them.
''' </summary>
Public Class TransferProcess
    Inherits JobProcess

    Private Const m_intDEFAULT_CHUNK_SIZE As Integer = 512000

    Private m_objJob As TransferJob
    Private m_objBackupRecord As BackupRecords
    Private m_stcReply As MessageTranslator.TransferInitiationReply
    Private m_blnReplyReceived As Boolean = False
    Private m_strRefusal As String = ""
    Private m_rmsDestination As RemoteStation

    ''' <summary>
    ''' One file to send: the path sent as its name, the file read, its version ID, whether it is a
    ''' zip already; for a backup's file its original write time; for a database's backup file its
    ''' server, database, size and its path below the operation folder, for Exchange's the server
    ''' and storage group of each group it holds.
    ''' </summary>
    Private Structure TransferItem
        Friend strName As String
        Friend strPath As String
        Friend intVersionID As Integer
        Friend blnZipped As Boolean
        Friend strServerName As String
        Friend strDatabase As String
        Friend lngDatabaseSize As Long
        Friend strDestinationPath As String
        Friend lstStorageGroups As List(Of KeyValuePair(Of String, String))
        Friend dteLastModified As Date
    End Structure

    Friend Sub New(ByVal rmsION As RemoteStation, ByVal rmsTalroTix As RemoteStation, ByVal intJobID As Integer)
        MyBase.New(rmsION, rmsTalroTix, intJobID)
    End Sub

#Region "Properties"
    Friend ReadOnly Property Job() As TransferJob
        Get
            If m_objJob Is Nothing OrElse m_objJob.ID <> JobID Then m_objJob = New TransferJob(JobID)
            Return m_objJob
        End Get
    End Property

    ''' <summary>
    ''' The backup record of this run; its ID is the operation ID the stations exchange.
    ''' </summary>
    Friend ReadOnly Property BackupRecord() As BackupRecords
        Get
            Return m_objBackupRecord
        End Get
    End Property

    ''' <summary>
    ''' Set by the engine when the receiving station accepts the transfer.
    ''' </summary>
    Friend Property TransferInitiationReply() As MessageTranslator.TransferInitiationReply
        Get
            Return m_stcReply
        End Get
        Set(ByVal Value As MessageTranslator.TransferInitiationReply)
            m_stcReply = Value
            m_blnReplyReceived = True
        End Set
    End Property
#End Region

#Region "Stop"
    ''' <summary>
    ''' The receiving station refused or ended the transfer; the run stops with its reason.
    ''' </summary>
    Friend Sub StopTransferFromRemoteStation(ByVal strMsg As String)
        m_strRefusal = "Transfer stopped by remote station - " & strMsg
        MyBase.StopJob(m_strRefusal)
    End Sub
#End Region

#Region "Run"
    Friend Sub StartJobAsync(ByVal objLocalStation As LocalStation)
        Dim t As New Thread(New ParameterizedThreadStart(AddressOf StartJob))
        t.Priority = Me.Job.ProcessPriority
        t.IsBackground = True
        t.Start(objLocalStation)
    End Sub

    Private Sub StartJob(ByVal objParam As Object)
        Dim objLocalStation As LocalStation = CType(objParam, LocalStation)
        Dim exStop As Exception = Nothing
        Try
            IsRunning = True
            UserStopRequested = False
            ErrorStopRequested = False
            m_blnReplyReceived = False
            m_strRefusal = ""
            m_lngBytesSentToCompressor = 0
            m_lngBytesSpitOutFromCompressor = 0

            Me.Job.LastRan = Date.Now
            Me.Job.Save()
            g_objLogger.Log("Transfer Started - " & Me.Job.Name, EventLogEntryType.Information)

            ' The run's record is made first, so a refused start still leaves a record.
            Dim strParentBackupPath As String = ""
            Dim blnZipped As Boolean = False
            Dim lngTotalBytes As Long = 0
            CreateBackupRecord()
            Dim lstItems As List(Of TransferItem) = GetItemsToTransfer(strParentBackupPath, blnZipped, lngTotalBytes)
            m_objBackupRecord.TotalFiles = lstItems.Count
            m_objBackupRecord.TotalBytes = lngTotalBytes
            m_objBackupRecord.ParentBackupPath = strParentBackupPath
            m_objBackupRecord.OutputType = If(blnZipped, MessageTranslator.OutputFileTypes.Zip, MessageTranslator.OutputFileTypes.SameAsOriginal)
            m_objBackupRecord.Save()

            Dim objSettings As New GlobalSettings
            If Not objSettings.CanSend Then Throw New Exception("Cannot start transfer because this station is not licensed to do so.")
            SendMessageToClientIfPossible(MessageTranslator.CreateJobStartedNotification(Me.Job.Name, m_objBackupRecord.StartTime, m_objBackupRecord.Destination, m_objBackupRecord.ID, Me.Job.Type, False), False)
            SendMessageToClientIfPossible(MessageTranslator.CreateJobInitialDatePostedNotification(Me.Job.Name, lstItems.Count, lngTotalBytes), False)

            ConnectToDestination(objLocalStation, objSettings)

            SendStateToClient("Requesting transfer from remote station")
            Dim strRequest As String = MessageTranslator.CreateTransferInitiationRequest(Me.Job.ID, Me.Job.Name, m_objBackupRecord.ID, objSettings.UserGivenStationName, lstItems.Count, lngTotalBytes, _
                CInt(Me.Job.PurgeRule), Me.Job.PurgeValue, m_objBackupRecord.OutputType, Me.Job.Compression, Me.Job.Encryption, Me.Job.TransferType, strParentBackupPath)
            m_rmsDestination.SendMessage(strRequest)
            WaitForReply()

            If Not StopRequested Then
                Dim intChunkSize As Integer = objSettings.ChunkSize
                If intChunkSize <= 0 Then intChunkSize = m_intDEFAULT_CHUNK_SIZE
                For Each stcItem As TransferItem In lstItems
                    If StopRequested Then Exit For
                    Dim objVersion As TransferFileRecordVersions = RecordVersion(stcItem)
                    Dim intSkipped As Integer = m_objBackupRecord.FilesSkipped
                    SendFile(stcItem, stcItem.blnZipped, intChunkSize)
                    If m_objBackupRecord.FilesSkipped > intSkipped Then
                        objVersion.Status = TransferFileRecordVersions.FileRecordStatuses.SkippedDueToError
                        objVersion.Save()
                    End If
                    RecordDatabaseVersions(stcItem, objVersion.Status)
                    While PauseRequested AndAlso Not StopRequested
                        Thread.Sleep(500)
                    End While
                Next
            End If

            If ErrorStopRequested Then
                exStop = New Exception(If(m_strRefusal <> "", m_strRefusal, "Transfer stopped because of an error"))
            ElseIf UserStopRequested Then
                SendToDestination(MessageTranslator.CreateTransferStoppedByUserNotification(Me.Job.ID, Me.Job.Name, m_objBackupRecord.ID, Date.Now, Me.Job.Monitored = Job.MonitorFlags.Monitored))
                FinishRecord(BackupRecords.JobRunStatuses.StoppedByUser, "")
                NotifyServer(MessageTranslator.CreateTransferStoppedByUserNotification2(m_objBackupRecord.DataTable.DataSet, Me.Job.Monitored = Job.MonitorFlags.Monitored), MessageTranslator.EventTypes.TransferStoppedByUserNotification2)
                SendMessageToClientIfPossible(MessageTranslator.CreateJobStoppedByUserNotification(Me.Job.Name, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, m_objBackupRecord.TotalFiles - m_objBackupRecord.FilesProcessed - m_objBackupRecord.FilesSkipped), False)
            Else
                SendToDestination(MessageTranslator.CreateTransferCompletion(m_objBackupRecord.ID))
                FinishRecord(BackupRecords.JobRunStatuses.Completed, "")
                NotifyServer(MessageTranslator.CreateTransferSendCompletedNotification2(m_objBackupRecord.DataTable.DataSet, Me.Job.Monitored = Job.MonitorFlags.Monitored), MessageTranslator.EventTypes.TransferSendCompleteNotification2)
                SendMessageToClientIfPossible(MessageTranslator.CreateJobCompletedNotification(Me.Job.Name, Date.Now, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, m_objBackupRecord.TotalFiles - m_objBackupRecord.FilesProcessed), False)
                g_objLogger.Log("Transfer Completed - " & Me.Job.Name, EventLogEntryType.Information)
            End If
        Catch ex As Exception
            exStop = ex
        End Try

        Try
            If exStop IsNot Nothing Then StopByError(exStop)
        Catch ex As Exception
            g_objLogger.Log(ex, "Error ending transfer")
        Finally
            Try
                If m_rmsDestination IsNot Nothing AndAlso m_rmsDestination.Connected Then m_rmsDestination.Disconnect()
            Catch ex As Exception
                g_objLogger.Log(ex, "Error disconnecting from remote station")
            End Try
            IsRunning = False
            IsFinished = True
        End Try
    End Sub

    Private Sub CreateBackupRecord()
        Dim objStation As StoredStations = Me.Job.RemoteStation
        m_objBackupRecord = New BackupRecords
        With m_objBackupRecord
            .Add()
            .JobID = Me.Job.ID
            .JobName = Me.Job.Name
            .JobType = Job.JobTypes.Transfer
            .TransferType = Me.Job.TransferType
            .DestinationStationID = Me.Job.DestinationStationID
            If objStation IsNot Nothing AndAlso objStation.Count > 0 Then .Destination = objStation.Name Else .Destination = ""
            .StartTime = Date.Now
            .Status = BackupRecords.JobRunStatuses.InProgress
            .TotalFiles = 0
            .TotalBytes = 0
            .BytesProcessed = 0
            .Compression = Me.Job.Compression
            .Encryption = Me.Job.Encryption
            .Errors = 0
            .FilesProcessed = 0
            .FilesSkipped = 0
            .Message = ""
            .ParentJobID = Me.Job.ParentJobID
            If My.User.Name = "" Then .StartedBy = "ION Service" Else .StartedBy = My.User.Name
            .Save()
        End With
        m_objBackupRecord.SetByID(m_objBackupRecord.ID)
    End Sub

    ''' <summary>
    ''' The files to send. For a backup job, the backed-up files of the owning job's latest
    ''' successful run, each read from its copy there and named by its original path, with
    ''' its operation folder as parent path, then the backup files of its databases and Exchange
    ''' storage groups. For files, the job's own files gathered through its
    ''' exclude rules. Each is numbered here; its version row gives the ID it is sent with.
    ''' </summary>
    Private Function GetItemsToTransfer(ByRef strParentBackupPath As String, ByRef blnZipped As Boolean, ByRef lngTotalBytes As Long) As List(Of TransferItem)
        Dim lstItems As New List(Of TransferItem)
        If Me.Job.TransferType = MessageTranslator.TransferTypes.BackupJob Then
            Dim objParent As BackupJob = Me.Job.ParentJob
            If objParent Is Nothing OrElse objParent.Count = 0 Then Throw New Exception("Cannot transfer because the job has no backup job to send")
            Dim recSource As BackupRecords = objParent.GetMostRecentSuccessfulBackupRecord()
            If recSource Is Nothing OrElse recSource.Count = 0 Then Throw New Exception("Cannot transfer because the backup job [" & objParent.Name & "] has no completed backup")
            strParentBackupPath = Formatter.AppendDirectorySeparatorIfNecessary(recSource.Destination)
            blnZipped = (recSource.OutputType = MessageTranslator.OutputFileTypes.Zip)
            Dim strIndexPath As String = GetFileIndexPath(strParentBackupPath)
            ' A backup of databases or Exchange alone has no file index.
            If Not File.Exists(strIndexPath) AndAlso Not File.Exists(GetDatabaseIndexPath(strParentBackupPath)) AndAlso Not File.Exists(GetExchangeIndexPath(strParentBackupPath)) Then Throw New Exception("Cannot transfer because the file index of the backup cannot be found [" & strIndexPath & "]")
            Dim objIndex As BackupFilesIndex = If(File.Exists(strIndexPath), New BackupFilesIndex(strIndexPath, False), Nothing)
            For i As Integer = 0 To If(objIndex Is Nothing, 0, objIndex.Count) - 1
                objIndex.CurrentRowPosition = i
                If objIndex.Status <> BackupFilesIndex.FileIndexStatuses.BackedUp Then Continue For
                Dim stcItem As New TransferItem
                stcItem.strPath = Formatter.AppendDirectorySeparatorIfNecessary(objIndex.BackupPath) & objIndex.DestinationPath.TrimStart("\"c, "/"c)
                ' Sent and recorded under its original path and write time, which a restore puts it back to.
                stcItem.strName = objIndex.SourcePath
                stcItem.dteLastModified = objIndex.LastModifedDate
                stcItem.intVersionID = objIndex.ID
                stcItem.blnZipped = blnZipped
                lstItems.Add(stcItem)
                lngTotalBytes += GetFileSize(stcItem.strPath)
            Next
            AddDatabaseItems(strParentBackupPath, lstItems, lngTotalBytes)
            AddExchangeItems(strParentBackupPath, lstItems, lngTotalBytes)
        Else
            Dim intDirectories As Integer = 0
            Dim lstFiles As ArrayList = GetAllFilesToBeProcessed(Me.Job.ID, Me.Job.Files, Me.Job.SkipIONFiles, intDirectories, lngTotalBytes)
            For Each strFile As String In lstFiles
                If strFile.ToLower = "system state" Then Continue For
                Dim stcItem As New TransferItem
                stcItem.strPath = strFile
                stcItem.strName = strFile
                stcItem.intVersionID = lstItems.Count + 1
                lstItems.Add(stcItem)
            Next
        End If
        Return lstItems
    End Function

    ''' <summary>
    ''' The .bak file of each database the backup backed up (its DatabaseIndex.xml names it below
    ''' the operation folder). It is no zip: its chunks are zipped on the way as a file's are.
    ''' </summary>
    Private Sub AddDatabaseItems(ByVal strParentBackupPath As String, ByVal lstItems As List(Of TransferItem), ByRef lngTotalBytes As Long)
        Dim strIndexPath As String = GetDatabaseIndexPath(strParentBackupPath)
        If Not File.Exists(strIndexPath) Then Return
        Dim objIndex As New BackupDatabasesIndex(strIndexPath, False)
        For i As Integer = 0 To objIndex.Count - 1
            objIndex.CurrentRowPosition = i
            If objIndex.Status <> BackupFilesIndex.FileIndexStatuses.BackedUp Then Continue For
            Dim stcItem As New TransferItem
            stcItem.strPath = strParentBackupPath & objIndex.DestinationPath.TrimStart("\"c, "/"c)
            stcItem.strName = stcItem.strPath
            stcItem.strServerName = objIndex.ServerName
            stcItem.strDatabase = objIndex.Database
            stcItem.lngDatabaseSize = objIndex.DatabaseSize
            stcItem.strDestinationPath = objIndex.DestinationPath
            lstItems.Add(stcItem)
            lngTotalBytes += GetFileSize(stcItem.strPath)
        Next
    End Sub

    ''' <summary>
    ''' The files of the Exchange backup (the folder its ExchangeIndex.xml names below the operation
    ''' folder), each carrying the storage groups backed up into it.
    ''' </summary>
    Private Sub AddExchangeItems(ByVal strParentBackupPath As String, ByVal lstItems As List(Of TransferItem), ByRef lngTotalBytes As Long)
        Dim strIndexPath As String = GetExchangeIndexPath(strParentBackupPath)
        If Not File.Exists(strIndexPath) Then Return
        Dim objIndex As New BackupExchangeIndex(strIndexPath, False)
        Dim lstGroups As New List(Of KeyValuePair(Of String, String))
        Dim strDestination As String = ""
        For i As Integer = 0 To objIndex.Count - 1
            objIndex.CurrentRowPosition = i
            If objIndex.Status <> BackupExchangeIndex.ExchangeIndexStatuses.Success Then Continue For
            lstGroups.Add(New KeyValuePair(Of String, String)(objIndex.ServerName, objIndex.StorageGroup))
            strDestination = strParentBackupPath & objIndex.DestinationPath.TrimStart("\"c, "/"c)
        Next
        If lstGroups.Count = 0 Then Return
        Dim arrFiles As String() = {strDestination}
        If Directory.Exists(strDestination) Then arrFiles = Directory.GetFiles(strDestination.TrimEnd("\"c, "/"c))
        For Each strFile As String In arrFiles
            Dim stcItem As New TransferItem
            stcItem.strPath = strFile
            stcItem.strName = strFile
            stcItem.lstStorageGroups = lstGroups
            lstItems.Add(stcItem)
            lngTotalBytes += GetFileSize(strFile)
        Next
    End Sub

    ''' <summary>
    ''' Connects to the job's destination station at the address its connect type names, and
    ''' waits up to the communication timeout for the connection.
    ''' </summary>
    Private Sub ConnectToDestination(ByVal objLocalStation As LocalStation, ByVal objSettings As GlobalSettings)
        If objLocalStation Is Nothing Then Throw New Exception("Cannot start transfer because the engine is not listening")
        Dim objStation As StoredStations = Me.Job.RemoteStation
        If objStation Is Nothing OrElse objStation.Count = 0 Then Throw New Exception("Cannot start transfer because the destination station cannot be found [ID=" & Me.Job.DestinationStationID & "]")

        Dim strAddress As String
        Select Case Me.Job.OffSiteConnectType
            Case Job.OffSiteConnectTypes.InternalIPOnly
                strAddress = objStation.LocalIP
            Case Job.OffSiteConnectTypes.AlternateIP
                strAddress = objStation.AlternateIPAddress
            Case Else
                strAddress = objStation.ExternalIP
        End Select
        If strAddress Is Nothing OrElse strAddress.Trim = "" Then Throw New Exception("Cannot start transfer because the destination station [" & objStation.Name & "] has no address for this connect type")

        SendStateToClient("Connecting to " & objStation.Name)
        m_rmsDestination = objLocalStation.CreateRemoteStation(strAddress.Trim, objStation.Port, objSettings.SendBufferSize, objSettings.ReceiveBufferSize)
        m_rmsDestination.Connect()

        Dim intTimeout As Integer = New EssentialSettings().CommTimeout
        If intTimeout <= 0 Then intTimeout = 7
        Dim sw As Stopwatch = Stopwatch.StartNew
        While Not m_rmsDestination.Connected AndAlso sw.Elapsed.TotalSeconds < intTimeout AndAlso Not StopRequested
            Thread.Sleep(50)
        End While
        If Not m_rmsDestination.Connected AndAlso Not StopRequested Then
            Throw New Exception("Cannot connect to the destination station [" & objStation.Name & " - " & strAddress & ":" & objStation.Port & "]")
        End If
    End Sub

    ''' <summary>
    ''' Waits for the receiving station's answer; a refusal arrives as a stop from the remote
    ''' station. No answer within the communication timeout (at least 60 s, since the station
    ''' measures its receive folder first) stops the run by error.
    ''' </summary>
    Private Sub WaitForReply()
        Dim intTimeout As Integer = Math.Max(60, New EssentialSettings().CommTimeout)
        Dim sw As Stopwatch = Stopwatch.StartNew
        While Not m_blnReplyReceived AndAlso Not StopRequested
            If sw.Elapsed.TotalSeconds >= intTimeout Then Throw New Exception("The destination station did not answer the transfer request")
            If Not m_rmsDestination.Connected Then Throw New Exception("The destination station closed the connection")
            Thread.Sleep(50)
        End While
        If m_blnReplyReceived AndAlso Not m_stcReply.blnAccepted Then StopTransferFromRemoteStation(m_stcReply.strMsg)
    End Sub

    ''' <summary>
    ''' Sends one file in chunks numbered from 1; an empty file is one empty chunk. Unless the
    ''' file is already a zip, each chunk travels as a one-entry zip of its bytes, which the
    ''' receiver unzips. A file that cannot be read is reported with TransferFileFailed.
    ''' </summary>
    Private Sub SendFile(ByVal stcItem As TransferItem, ByVal blnZipped As Boolean, ByVal intChunkSize As Integer)
        Dim lngSize As Long = GetFileSize(stcItem.strPath)
        SendMessageToClientIfPossible(MessageTranslator.CreateJobFilePreProcessNotification(Me.Job.Name, stcItem.strName, lngSize), False)
        Try
            If Not File.Exists(stcItem.strPath) Then Throw New FileNotFoundException(m_strSOURCE_FILE_NOT_FOUND, stcItem.strPath)
            Dim intTotalChunks As Integer = CInt(Math.Max(1L, (lngSize + intChunkSize - 1) \ intChunkSize))
            Dim lngSeek As Long = 0
            For intChunk As Integer = 1 To intTotalChunks
                If StopRequested Then Return
                Dim bytChunk As Byte() = GetChunkFromFile(stcItem.strPath, lngSeek, intChunkSize)
                lngSeek += bytChunk.Length
                Dim bytSend As Byte() = bytChunk
                If Not blnZipped Then bytSend = ZipChunk(bytChunk, stcItem.strPath)
                Dim intCompressed As Integer = 0
                Dim strChunk As String = MessageTranslator.CreateTransferFileChunk(m_objBackupRecord.ID, stcItem.intVersionID, bytSend, intChunk, intTotalChunks, stcItem.strName, blnZipped, intCompressed)
                SendToDestination(strChunk)
                m_lngBytesSentToCompressor += bytChunk.Length
                m_lngBytesSpitOutFromCompressor += intCompressed
                If Not m_rmsDestination.Connected Then Throw New IOException("The destination station closed the connection")
            Next
            m_objBackupRecord.FilesProcessed += 1
            m_objBackupRecord.BytesProcessed += lngSize
            m_objBackupRecord.CompressedProcessed = m_lngBytesSpitOutFromCompressor
        Catch ex As IOException
            ' A lost connection ends the run; a file that cannot be read is skipped.
            If m_rmsDestination Is Nothing OrElse Not m_rmsDestination.Connected Then Throw
            SkipFile(stcItem, lngSize, ex.Message)
        Catch ex As UnauthorizedAccessException
            SkipFile(stcItem, lngSize, ex.Message)
        End Try
        If DoesIONclientWantMessageForThisJob() Then
            With m_objBackupRecord
                SendMessageToClientIfPossible(MessageTranslator.CreateJobFileProcessedNotification(Me.Job.Name, .FilesProcessed, .FilesSkipped, .Errors, .BytesProcessed, .TotalBytes, .TotalFiles - .FilesProcessed - .FilesSkipped, EstimateSecondsLeft(), GetTransferRate(), GetTransferRate(), 0, 0, 0, False, CompressionRatio, 0, 0), False)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Records the file as a version of this run (file_record_versions), whose ID travels with its
    ''' chunks: the client lists a transfer's files from these rows, and asks for one back by it.
    ''' </summary>
    Private Function RecordVersion(ByRef stcItem As TransferItem) As TransferFileRecordVersions
        Dim objVersion As New TransferFileRecordVersions
        objVersion.Add()
        objVersion.BackupID = m_objBackupRecord.ID
        objVersion.SourcePath = stcItem.strName
        objVersion.BackupDate = Date.Now
        objVersion.LastModified = If(stcItem.dteLastModified = Date.MinValue, File.GetLastWriteTime(stcItem.strPath), stcItem.dteLastModified)
        objVersion.SourceFileSize = GetFileSize(stcItem.strPath)
        objVersion.DestinationFileSize = objVersion.SourceFileSize
        objVersion.Message = ""
        objVersion.Status = TransferFileRecordVersions.FileRecordStatuses.BackedUp
        objVersion.Save()
        stcItem.intVersionID = objVersion.ID
        Return objVersion
    End Function

    ''' <summary>
    ''' A database's backup file sent is recorded as a version of its database (database_record_versions,
    ''' under this job's database_records row of its server and database, added when missing), an
    ''' Exchange backup file as a version of each storage group it holds (exchange_record_versions,
    ''' likewise); with the status of its file version. A database version's destination is the
    ''' file's path below the operation folder, as the backup's DatabaseIndex.xml gives it, by which
    ''' a restore finds the file version again; an Exchange version's is the station.
    ''' </summary>
    Private Sub RecordDatabaseVersions(ByVal stcItem As TransferItem, ByVal enmStatus As TransferFileRecordVersions.FileRecordStatuses)
        Dim lngSize As Long = GetFileSize(stcItem.strPath)
        If stcItem.strDatabase IsNot Nothing Then
            Dim objRecord As New TransferDatabaseRecords
            If objRecord.SetByServerAndDatabase(stcItem.strServerName, stcItem.strDatabase, Me.Job.ID) <> BaseObj.ReturnValue.Success Then
                objRecord.Add()
                objRecord.JobID = Me.Job.ID
                objRecord.ServerName = stcItem.strServerName
                objRecord.Database = stcItem.strDatabase
                objRecord.CreateDate = Date.Now
            End If
            objRecord.LastBackup = Date.Now
            objRecord.Status = enmStatus
            objRecord.Save()

            Dim objVersion As New TransferDatabaseRecordVersions
            objVersion.Add()
            objVersion.DatabaseID = objRecord.ID
            objVersion.BackupID = m_objBackupRecord.ID
            objVersion.BackupDate = Date.Now
            objVersion.SourceSize = stcItem.lngDatabaseSize
            objVersion.DestinationSize = lngSize
            objVersion.Destination = stcItem.strDestinationPath
            objVersion.Message = ""
            objVersion.Status = enmStatus
            objVersion.Save()
        End If
        If stcItem.lstStorageGroups IsNot Nothing Then
            For Each kvpGroup As KeyValuePair(Of String, String) In stcItem.lstStorageGroups
                Dim objRecord As New TransferExchangeRecords
                If objRecord.SetByServerAndStorageGroup(kvpGroup.Key, kvpGroup.Value, Me.Job.ID) <> BaseObj.ReturnValue.Success Then
                    objRecord.Add()
                    objRecord.JobID = Me.Job.ID
                    objRecord.ServerName = kvpGroup.Key
                    objRecord.StorageGroup = kvpGroup.Value
                    objRecord.CreateDate = Date.Now
                End If
                objRecord.LastBackup = Date.Now
                objRecord.Status = enmStatus
                objRecord.Save()

                Dim objVersion As New TransferExchangeRecordVersions
                objVersion.Add()
                objVersion.ExchangeID = objRecord.ID
                objVersion.BackupID = m_objBackupRecord.ID
                objVersion.BackupDate = Date.Now
                objVersion.FileSize = lngSize
                objVersion.Destination = m_objBackupRecord.Destination
                objVersion.Message = ""
                objVersion.Status = enmStatus
                objVersion.Save()
            Next
        End If
    End Sub

    Private Sub SkipFile(ByVal stcItem As TransferItem, ByVal lngSize As Long, ByVal strReason As String)
        g_objLogger.Log("File skipped during transfer [" & stcItem.strPath & "] - " & strReason, EventLogEntryType.Warning)
        m_objBackupRecord.FilesSkipped += 1
        m_objBackupRecord.Errors += 1
        m_objBackupRecord.BytesProcessed += lngSize
        SendToDestination(MessageTranslator.CreateTransferFileFailed(m_objBackupRecord.ID, stcItem.intVersionID, stcItem.strName, lngSize, strReason))
    End Sub

    ''' <summary>
    ''' One chunk as a one-entry zip archive named after the file.
    ''' </summary>
    Private Shared Function ZipChunk(ByVal bytChunk As Byte(), ByVal strFileName As String) As Byte()
        Dim objArchive As New Archive
        objArchive.CompressionLevel = CType(2, CompressionLevel)
        objArchive.DefaultEncryption = Encryption.None
        objArchive.Password = ""
        Using msSource As New MemoryStream(bytChunk), msOut As New MemoryStream
            objArchive.Add(msSource)
            objArchive.Item(0).Name = Path.GetFileName(strFileName)
            objArchive.Zip(msOut)
            objArchive.Clear()
            Return msOut.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Sends a message to the receiving station and waits until the socket has sent it.
    ''' </summary>
    Private Sub SendToDestination(ByVal strMessage As String)
        If m_rmsDestination Is Nothing OrElse Not m_rmsDestination.Connected Then Return
        m_rmsDestination.SendMessage(strMessage)
        RemoteRestoreProcess.WaitForRemoteStationToStopSending(m_rmsDestination)
    End Sub

    Private Sub StopByError(ByVal ex As Exception)
        g_objLogger.Log("Transfer Stopped by Error - " & ex.ToString, EventLogEntryType.Error)
        If m_objBackupRecord Is Nothing Then Return
        Dim blnMonitored As Boolean = False
        Try
            blnMonitored = (Me.Job.Monitored = Job.MonitorFlags.Monitored)
            ' A refused transfer was ended by the receiving station, which needs no notice.
            If m_strRefusal = "" Then SendToDestination(MessageTranslator.CreateTransferStoppedByErrorNotification(Me.Job.ID, Me.Job.Name, m_objBackupRecord.ID, Date.Now, blnMonitored, ex))
        Catch exSend As Exception
            g_objLogger.Log(exSend, "Error telling the destination station that the transfer stopped")
        End Try
        FinishRecord(BackupRecords.JobRunStatuses.StoppedByError, ex.Message)
        NotifyServer(MessageTranslator.CreateTransferStoppedByErrorNotification2(m_objBackupRecord.DataTable.DataSet, ex, blnMonitored), MessageTranslator.EventTypes.TransferStoppedByErrorNotification2)
        With m_objBackupRecord
            SendMessageToClientIfPossible(MessageTranslator.CreateJobStoppedByErrorNotification(Me.Job.Name, ex.Message, .FilesProcessed, .FilesSkipped, .Errors, .BytesProcessed, .TotalBytes, .TotalFiles - .FilesProcessed - .FilesSkipped), False)
        End With
    End Sub

    Private Sub FinishRecord(ByVal enmStatus As BackupRecords.JobRunStatuses, ByVal strMessage As String)
        With m_objBackupRecord
            .EndTime = Date.Now
            .Status = enmStatus
            .Message = strMessage
            .Save()
        End With
    End Sub

    ''' <summary>
    ''' Queues a notice for the central server as a transmission awaiting confirmation and sends
    ''' it when connected. Failures are logged only.
    ''' </summary>
    Private Sub NotifyServer(ByVal strMessage As String, ByVal enmType As MessageTranslator.EventTypes)
        Try
            If m_rmsTalroTix Is Nothing Then Return
            Dim objEventXmit As EventTransmissions = EventTransmissions.CreateEventTransmission(m_rmsTalroTix.IPAddress, strMessage, enmType, EventTransmissions.TransmissionStatuses.ConfirmPending)
            If m_rmsTalroTix.Connected Then m_rmsTalroTix.SendMessage(strMessage, objEventXmit.ID, objEventXmit.CreateDate)
        Catch ex As Exception
            g_objLogger.Log(ex, "Error sending transfer notice to main server")
        End Try
    End Sub

    Private Sub SendStateToClient(ByVal strState As String)
        SendMessageToClientIfPossible(MessageTranslator.CreateJobStateChangedNotification(Me.Job.Name, strState), False)
    End Sub

    Private Function GetTransferRate() As Long
        Dim lngSeconds As Long = CLng(Math.Max(1.0, (Date.Now - m_objBackupRecord.StartTime).TotalSeconds))
        Return m_objBackupRecord.BytesProcessed \ lngSeconds
    End Function

    Private Function EstimateSecondsLeft() As Long
        m_lngEstimatedSecondsRemaining = EstimateProcessTimeRemaining(m_objBackupRecord.TotalBytes, m_objBackupRecord.BytesProcessed, CLng((Date.Now - m_objBackupRecord.StartTime).TotalSeconds))
        Return m_lngEstimatedSecondsRemaining
    End Function
#End Region

End Class
End Namespace
