Option Strict On

Imports System.IO
Imports System.Threading
Imports Dart.PowerTCP.Zip

Namespace ION_Engine
''' <summary>
''' Restores files from a copy held by another station: the requesting half whose providing half
''' is RemoteRestoreProcess on that station. A Transfer restore asks for chosen files of a transfer
''' (RemoteRestoreInitiationRequest, restore ID of its restore record); a Version restore asks for
''' one file version (RemoteRestoreFileRequest, restore ID 0). The engine hands the incoming chunks
''' on through AddRemoteFileChunkMessage / AddRemoteSingleFileChunkMessage; this process writes
''' them, each chunk being a one-entry zip of the file's next bytes, numbered from 1 (a file of a
''' zipped transfer is then unzipped). A Transfer
''' restore ends once the station's completion notice (which the engine hands on through
''' ProviderCompleted) has come and every requested file has arrived, when its restore record is
''' closed (by the error notice the engine handles), on a stop, or when the station disconnects;
''' after the completion notice it closes its record and tells the client itself.
''' The databases it restores have their backup files fetched the same way, by the file versions
''' the transfer sent them as, into a folder of their own; once the station has sent all it holds,
''' each is restored from its copy as a local restore restores it.
''' </summary>
Public Class TransferRestoreProcess

    Friend Enum TransferRestoreTypes
        Transfer = 1
        Version = 2
    End Enum

    Private m_rmsTalroTix As RemoteStation
    Private m_rmsIONclient As RemoteStation
    Private m_intVersionID As Integer = 0
    Private m_intJobID As Integer = 0
    Private m_strJobName As String = ""
    Private m_objLocalStation As LocalStation
    Private m_rmsProvider As RemoteStation
    Private m_enmRestoreType As TransferRestoreTypes = TransferRestoreTypes.Transfer
    Private m_intRestoreID As Integer = 0
    Private m_objRestoreRecord As RestoreRecords
    Private m_blnStopRequested As Boolean = False
    Private m_blnIsFinished As Boolean = False
    Private ReadOnly m_queChunks As New Queue(Of Object)
    ' Requested files by version ID: the path they were sent under.
    Private ReadOnly m_htFiles As New Hashtable
    Private m_strRestoreLocation As String = ""
    Private m_intFilesWritten As Integer = 0
    Private m_intFilesExpected As Integer = 0
    Private m_blnZipped As Boolean = False
    ' Time since the last chunk was written: a closed connection ends the restore only once the
    ' chunks it brought have all been handed on.
    Private ReadOnly m_swSinceLastChunk As Stopwatch = Stopwatch.StartNew
    Private m_strPassword As String = ""
    ' The databases to restore, each with the version ID of its backup file (0: none was sent), and
    ' where each version's copy is written.
    Private ReadOnly m_lstDatabases As New List(Of KeyValuePair(Of DatabaseRestoreInfo, Integer))
    Private ReadOnly m_htDatabaseFiles As New Hashtable
    ' The files whose last chunk has been written in this restore.
    Private ReadOnly m_lstArrived As New List(Of String)
    Private ReadOnly m_strDatabaseFolder As String = Path.Combine(Path.GetTempPath(), "ION_Restore_" & Guid.NewGuid().ToString("N"))
    Private m_blnProviderCompleted As Boolean = False

    ''' <summary>
    ''' The connection to the other station is made through objLocalStation, the engine's own. The
    ''' central server is told when a restore of a transfer starts and ends; the client hears of
    ''' its end from the engine, which handles the station's completion and error notices. Of a
    ''' Version restore, which the station ends with no notice, the client hears from this process.
    ''' </summary>
    Friend Sub New(ByVal rmsIONclient As RemoteStation, ByVal rmsTalroTix As RemoteStation, ByVal objLocalStation As LocalStation)
        m_rmsIONclient = rmsIONclient
        m_rmsTalroTix = rmsTalroTix
        m_objLocalStation = objLocalStation
    End Sub

#Region "Properties"
    Friend ReadOnly Property RestoreType() As TransferRestoreTypes
        Get
            Return m_enmRestoreType
        End Get
    End Property

    Friend ReadOnly Property RestoreID() As Integer
        Get
            Return m_intRestoreID
        End Get
    End Property

    Friend Property StopRequested() As Boolean
        Get
            Return m_blnStopRequested
        End Get
        Set(ByVal Value As Boolean)
            m_blnStopRequested = Value
        End Set
    End Property

    Friend ReadOnly Property IsFinished() As Boolean
        Get
            Return m_blnIsFinished
        End Get
    End Property

    ''' <summary>
    ''' A restore with databases restores them once the station's completion notice has come.
    ''' </summary>
    Friend ReadOnly Property RestoresDatabases() As Boolean
        Get
            Return m_lstDatabases.Count > 0
        End Get
    End Property

    Friend Sub ProviderCompleted()
        m_blnProviderCompleted = True
    End Sub
#End Region

#Region "Stop"
    ''' <summary>
    ''' Stop asked for by the user: no more chunks are written and the restore record is closed as
    ''' stopped by the user.
    ''' </summary>
    Friend Sub StopJob()
        m_blnStopRequested = True
    End Sub
#End Region

#Region "Chunks from the engine"
    Friend Sub AddRemoteFileChunkMessage(ByVal stcChunk As MessageTranslator.rsRemoteRestoreFileChunk)
        SyncLock m_queChunks
            m_queChunks.Enqueue(stcChunk)
        End SyncLock
    End Sub

    Friend Sub AddRemoteSingleFileChunkMessage(ByVal stcChunk As MessageTranslator.rsRemoteRestoreFileChunk2)
        SyncLock m_queChunks
            m_queChunks.Enqueue(stcChunk)
        End SyncLock
    End Sub
#End Region

#Region "Start"
    ''' <summary>
    ''' Asks the station that received the transfer (backup record intOperationID) for the chosen
    ''' files and restores them to their own paths, or below strRestoreLocation when it is given.
    ''' A file whose target exists is not asked for when the overwrite option keeps it.
    ''' Returns once the request is sent; the files arrive in the background.
    ''' </summary>
    Friend Sub StartRestoreOfTransfer(ByVal stcRequest As MessageTranslator.rsRestoreOfTransferInitiationRequest)
        m_enmRestoreType = TransferRestoreTypes.Transfer
        m_strRestoreLocation = If(stcRequest.strRestoreLocation, "")
        Dim stcFiles As MessageTranslator.RestoreFileInfo() = If(stcRequest.stcFilesToBeRestored, New MessageTranslator.RestoreFileInfo() {})
        For Each stcFile As MessageTranslator.RestoreFileInfo In stcFiles
            m_htFiles(stcFile.intVersionID) = stcFile.strSourcePath
        Next
        stcFiles = Array.FindAll(stcFiles, Function(stcFile) Not KeepsExistingFile(stcFile.intVersionID, CType(stcRequest.intRestoreFileOption, MessageTranslator.RestoreFileOptions)))
        m_intFilesExpected = m_htFiles.Count

        Dim objRecord As BackupRecords = GetTransferRecord(stcRequest.intOperationID)
        m_objRestoreRecord = New RestoreRecords
        With m_objRestoreRecord
            .Add()
            .BackupRecordID = stcRequest.intOperationID
            .Source = stcRequest.strOperationLocation
            .Destination = If(m_strRestoreLocation = "", "Original Location", m_strRestoreLocation)
            .StartDate = Date.Now
            .Status = RestoreRecords.RestoreRecordStatuses.InProgress
            .Save()
        End With
        m_intRestoreID = m_objRestoreRecord.ID
        m_intJobID = objRecord.JobID
        m_strJobName = objRecord.JobName
        SetZipped(objRecord)
        If stcRequest.colDatabaseRestoreInfo IsNot Nothing Then stcFiles = AddDatabases(objRecord, stcRequest.colDatabaseRestoreInfo, stcFiles)

        Try
            ConnectToProvider(objRecord)
            Dim objSettings As New GlobalSettings
            m_rmsProvider.SendMessage(MessageTranslator.CreateRemoteRestoreInitiationRequest(objSettings.UserGivenStationName, objRecord.JobName, stcRequest.intOperationID, m_intRestoreID, stcFiles))
            NotifyServer(MessageTranslator.CreateTransferRestoreInitiatedNotification(m_intJobID, m_intRestoreID, Date.Now, m_strJobName, m_intFilesExpected, objRecord.TotalBytes), MessageTranslator.EventTypes.TransferRestoreInitiated)
        Catch ex As Exception
            CloseRestoreRecord(RestoreRecords.RestoreRecordStatuses.StoppedByError, ex.Message)
            m_blnIsFinished = True
            Throw
        End Try
        StartWriting()
    End Sub

    ''' <summary>
    ''' Asks the station that received the transfer (backup record intOperationID) for one file
    ''' version and writes it to strRestoreLocation (the full path the station sends back).
    ''' </summary>
    Friend Sub StartRestoreOfVersion(ByVal intOperationID As Integer, ByVal intVersionID As Integer, ByVal strRestoreLocation As String)
        m_enmRestoreType = TransferRestoreTypes.Version
        m_intRestoreID = 0
        m_intFilesExpected = 1
        m_intVersionID = intVersionID
        m_strRestoreLocation = strRestoreLocation
        Try
            Dim objRecord As BackupRecords = GetTransferRecord(intOperationID)
            SetZipped(objRecord)
            ConnectToProvider(objRecord)
            m_rmsProvider.SendMessage(MessageTranslator.CreateRemoteRestoreFileRequest(intOperationID, intVersionID, strRestoreLocation))
            TellClient(MessageTranslator.CreateSingleFileRestoreStartedNotification(intVersionID, strRestoreLocation))
        Catch
            m_blnIsFinished = True
            Throw
        End Try
        StartWriting()
    End Sub

    ''' <summary>
    ''' Each database with the file version its backup file was sent as; a version not requested
    ''' already is added to the files asked for, its copy going to the databases' own folder.
    ''' </summary>
    Private Function AddDatabases(ByVal objRecord As BackupRecords, ByVal colDatabases As DatabaseRestoreInfoCollection, ByVal stcFiles As MessageTranslator.RestoreFileInfo()) As MessageTranslator.RestoreFileInfo()
        Dim lstFiles As New List(Of MessageTranslator.RestoreFileInfo)(stcFiles)
        ' The transfer's database versions and its backed-up file versions, read once for all databases.
        Dim objDatabases As New TransferDatabaseRecordVersions
        Dim objVersion As New TransferFileRecordVersions
        Dim blnSent As Boolean = objDatabases.SetByBackupRecordID(objRecord.ID, True) = BaseObj.ReturnValue.Success AndAlso
            objVersion.SetByBackupRecordIDAndStatus(objRecord.ID, TransferFileRecordVersions.FileRecordStatuses.BackedUp) = BaseObj.ReturnValue.Success
        For i As Integer = 0 To colDatabases.Count - 1
            Dim intVersionID As Integer = If(blnSent AndAlso FindBackupFileVersion(objRecord, objDatabases, objVersion, colDatabases.Item(i)), objVersion.ID, 0)
            If intVersionID <> 0 AndAlso Not m_htDatabaseFiles.ContainsKey(intVersionID) Then
                If m_htFiles.ContainsKey(intVersionID) Then
                    m_htDatabaseFiles(intVersionID) = GetTargetPath(intVersionID, objVersion.SourcePath)
                Else
                    m_htDatabaseFiles(intVersionID) = Path.Combine(m_strDatabaseFolder, intVersionID.ToString & ".bak")
                    Dim stcFile As New MessageTranslator.RestoreFileInfo
                    stcFile.intVersionID = intVersionID
                    stcFile.strSourcePath = objVersion.SourcePath
                    lstFiles.Add(stcFile)
                    m_intFilesExpected += 1
                End If
            End If
            m_lstDatabases.Add(New KeyValuePair(Of DatabaseRestoreInfo, Integer)(colDatabases.Item(i), intVersionID))
        Next
        Return lstFiles.ToArray
    End Function

    ''' <summary>
    ''' Moves objVersions (the transfer's backed-up file versions) to the one the transfer sent a
    ''' database's backup file as: among objDatabases, the transfer's versions of that database, the one
    ''' whose destination (the file's path below the backup's folder) ends the path the client was given
    ''' names the file sent from that folder. False when none was sent.
    ''' </summary>
    Private Shared Function FindBackupFileVersion(ByVal objRecord As BackupRecords, ByVal objDatabases As TransferDatabaseRecordVersions, ByVal objVersions As TransferFileRecordVersions, ByVal objInfo As DatabaseRestoreInfo) As Boolean
        For i As Integer = 0 To objDatabases.Count - 1
            objDatabases.CurrentRowPosition = i
            If objDatabases.Database <> objInfo.SourceDatabaseName OrElse objDatabases.Destination = "" OrElse Not If(objInfo.PathToBackupFile, "").EndsWith(objDatabases.Destination) Then Continue For
            Dim strSourcePath As String = objRecord.ParentBackupPath & objDatabases.Destination.TrimStart("\"c, "/"c)
            For j As Integer = 0 To objVersions.Count - 1
                objVersions.CurrentRowPosition = j
                If objVersions.SourcePath = strSourcePath Then Return True
            Next
        Next
        Return False
    End Function

    ''' <summary>
    ''' True, and the file is no longer asked for, when its target exists and the overwrite option
    ''' keeps it, as BackupRestoreProcess keeps it: always for Do Not Overwrite, and for Only If Newer
    ''' when it is not older than the version restored (the write time recorded with the version).
    ''' </summary>
    Private Function KeepsExistingFile(ByVal intVersionID As Integer, ByVal enmOption As MessageTranslator.RestoreFileOptions) As Boolean
        Dim strTarget As String = GetTargetPath(intVersionID, "")
        Dim blnKeep As Boolean = False
        If File.Exists(strTarget) Then
            If enmOption = MessageTranslator.RestoreFileOptions.RestoreDoNotOverwrite Then
                blnKeep = True
            ElseIf enmOption = MessageTranslator.RestoreFileOptions.RestoreOnlyIfNewerThanSource Then
                Dim objVersion As New TransferFileRecordVersions
                blnKeep = objVersion.SetByID(intVersionID) = BaseObj.ReturnValue.Success AndAlso DateDiff(DateInterval.Second, File.GetLastWriteTime(strTarget), objVersion.LastModified) <= 0
            End If
        End If
        If Not blnKeep Then Return False
        g_objLogger.Log("File not restored because it exists and the overwrite option keeps it [" & strTarget & "]", EventLogEntryType.Information)
        m_htFiles.Remove(intVersionID)
        Return True
    End Function

    Private Shared Function GetTransferRecord(ByVal intOperationID As Integer) As BackupRecords
        Dim objRecord As New BackupRecords
        If objRecord.SetByID(intOperationID) <> BaseObj.ReturnValue.Success Then Throw New Exception("Cannot find transfer operation [" & intOperationID.ToString & "]")
        Return objRecord
    End Function

    ''' <summary>
    ''' A transfer of a zipped backup holds each file as its zip: the restored file is unzipped,
    ''' with the backup job's password, once its last chunk is written.
    ''' </summary>
    Private Sub SetZipped(ByVal objRecord As BackupRecords)
        m_blnZipped = (objRecord.OutputType = MessageTranslator.OutputFileTypes.Zip)
        If Not m_blnZipped Then Return
        Dim objParent As New Job
        If objParent.SetByID(objRecord.ParentJobID) = BaseObj.ReturnValue.Success Then m_strPassword = objParent.Password
    End Sub

    ''' <summary>
    ''' Connects to the station the transfer went to, at the address its transfer job's connect
    ''' type names, waiting up to the communication timeout.
    ''' </summary>
    Private Sub ConnectToProvider(ByVal objRecord As BackupRecords)
        If m_objLocalStation Is Nothing Then Throw New Exception("Cannot restore because the engine is not listening")
        Dim objStation As New StoredStations
        If objStation.SetByID(objRecord.DestinationStationID) <> BaseObj.ReturnValue.Success Then Throw New Exception("Cannot find the station that holds the transfer [ID=" & objRecord.DestinationStationID & "]")
        Dim objJob As New TransferJob(objRecord.JobID)
        Dim strAddress As String = objStation.ExternalIP
        If objJob.Count > 0 Then
            If objJob.OffSiteConnectType = Job.OffSiteConnectTypes.InternalIPOnly Then strAddress = objStation.LocalIP
            If objJob.OffSiteConnectType = Job.OffSiteConnectTypes.AlternateIP Then strAddress = objStation.AlternateIPAddress
        End If
        Dim objSettings As New GlobalSettings
        m_rmsProvider = m_objLocalStation.CreateRemoteStation(strAddress.Trim, objStation.Port, objSettings.SendBufferSize, objSettings.ReceiveBufferSize)
        m_rmsProvider.Connect()
        Dim intTimeout As Integer = New EssentialSettings().CommTimeout
        If intTimeout <= 0 Then intTimeout = 7
        Dim sw As Stopwatch = Stopwatch.StartNew
        While Not m_rmsProvider.Connected AndAlso sw.Elapsed.TotalSeconds < intTimeout
            Thread.Sleep(50)
        End While
        If Not m_rmsProvider.Connected Then Throw New Exception("Cannot connect to the station that holds the transfer [" & objStation.Name & "]")
    End Sub
#End Region

#Region "Writing"
    Private Sub StartWriting()
        Dim t As New Thread(AddressOf WriteChunks)
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub WriteChunks()
        Dim strError As String = ""
        Try
            Do
                Dim objChunk As Object = Nothing
                SyncLock m_queChunks
                    If m_queChunks.Count > 0 Then objChunk = m_queChunks.Dequeue()
                End SyncLock
                If objChunk Is Nothing Then
                    If IsDone() Then Exit Do
                    Thread.Sleep(50)
                    Continue Do
                End If
                m_swSinceLastChunk.Restart()
                If TypeOf objChunk Is MessageTranslator.rsRemoteRestoreFileChunk Then
                    Dim stc As MessageTranslator.rsRemoteRestoreFileChunk = CType(objChunk, MessageTranslator.rsRemoteRestoreFileChunk)
                    WriteChunk(GetTargetPath(stc.intFileVersionID, stc.strName), stc.bytChunks, stc.intCurrentChunk, stc.intTotalChunks)
                Else
                    Dim stc As MessageTranslator.rsRemoteRestoreFileChunk2 = CType(objChunk, MessageTranslator.rsRemoteRestoreFileChunk2)
                    WriteChunk(stc.strRestoreLocation, stc.bytChunks, stc.intCurrentChunk, stc.intTotalChunks)
                End If
            Loop
        Catch ex As Exception
            g_objLogger.Log(ex, "Error restoring from remote station")
            strError = ex.Message
        End Try

        Try
            If m_enmRestoreType = TransferRestoreTypes.Transfer Then
                If strError <> "" Then
                    CloseRestoreRecord(RestoreRecords.RestoreRecordStatuses.StoppedByError, strError)
                    TellClient(MessageTranslator.CreateRestoreStoppedByErrorNotification(m_intRestoreID, strError, 0, 0, 0, 0, 0, 0))
                    NotifyServer(MessageTranslator.CreateTransferRestoreStoppedByErrorNotification(m_intJobID, m_strJobName, m_intRestoreID, Date.Now, strError), MessageTranslator.EventTypes.TransferRestoreStoppedByError)
                ElseIf m_blnStopRequested Then
                    CloseRestoreRecord(RestoreRecords.RestoreRecordStatuses.StoppedByUser, "")
                    TellClient(MessageTranslator.CreateRestoreStoppedByUserNotification(m_intRestoreID, 0, 0, 0, 0, 0, 0))
                    NotifyServer(MessageTranslator.CreateTransferRestoreStoppedByUserNotification(m_intJobID, m_strJobName, m_intRestoreID, Date.Now), MessageTranslator.EventTypes.TransferRestoreStoppedByUser)
                ElseIf m_blnProviderCompleted Then
                    If RestoresDatabases Then RestoreFetchedDatabases()
                    CloseRestoreRecord(RestoreRecords.RestoreRecordStatuses.Completed, "")
                    TellClient(MessageTranslator.CreateRestoreCompletedNotification(m_intRestoreID, Date.Now, 0, 0, 0, 0, 0, 0))
                    NotifyServer(MessageTranslator.CreateTransferRestoreCompletedNotification(m_intJobID, m_strJobName, m_intRestoreID, Date.Now), MessageTranslator.EventTypes.TransferRestoreCompleted)
                End If
            ElseIf strError <> "" OrElse (m_intFilesWritten = 0 AndAlso Not m_blnStopRequested) Then
                TellClient(MessageTranslator.CreateSingleFileRestoreStoppedByErrorNotification(m_intVersionID, m_strRestoreLocation, If(strError <> "", strError, "The station that holds the file ended the restore")))
            ElseIf m_blnStopRequested Then
                TellClient(MessageTranslator.CreateSingleFileRestoreStoppedByUserNotification(m_intVersionID, m_strRestoreLocation))
            Else
                TellClient(MessageTranslator.CreateSingleFileRestoreCompletedNotification(m_intVersionID, m_strRestoreLocation))
            End If
            If m_rmsProvider IsNot Nothing AndAlso m_rmsProvider.Connected Then m_rmsProvider.Disconnect()
        Catch ex As Exception
            g_objLogger.Log(ex, "Error ending restore from remote station")
        Finally
            m_blnIsFinished = True
        End Try
    End Sub

    ''' <summary>
    ''' Done when every file has arrived (for a Transfer restore, and the station's completion notice),
    ''' on a stop, or, once no chunk has come for two seconds, when the station has disconnected or the
    ''' engine has closed the restore record.
    ''' </summary>
    Private Function IsDone() As Boolean
        If m_blnStopRequested Then Return True
        If m_intFilesWritten >= m_intFilesExpected AndAlso (m_blnProviderCompleted OrElse m_enmRestoreType = TransferRestoreTypes.Version) Then Return True
        ' The station's messages are handled each on its own, so its notice or its disconnect may
        ' come before its last chunks are handed on.
        If m_swSinceLastChunk.Elapsed.TotalSeconds < 2 Then Return False
        If m_rmsProvider Is Nothing OrElse Not m_rmsProvider.Connected Then Return True
        If m_objRestoreRecord IsNot Nothing Then
            Dim objRecord As New RestoreRecords
            If objRecord.SetByID(m_intRestoreID) = BaseObj.ReturnValue.Success AndAlso objRecord.Status <> RestoreRecords.RestoreRecordStatuses.InProgress Then Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The requested file's own path, or its path below the restore location when one was
    ''' given; a version that was not requested goes under its bare name there.
    ''' </summary>
    Private Function GetTargetPath(ByVal intVersionID As Integer, ByVal strName As String) As String
        If m_htDatabaseFiles.ContainsKey(intVersionID) Then Return CStr(m_htDatabaseFiles(intVersionID))
        Dim strSource As String = CStr(m_htFiles(intVersionID))
        If strSource Is Nothing Then
            If m_strRestoreLocation = "" Then Throw New Exception("A file that was not requested arrived [" & strName & "]")
            Return Formatter.AppendDirectorySeparatorIfNecessary(m_strRestoreLocation) & Path.GetFileName(strName)
        End If
        If m_strRestoreLocation = "" Then Return strSource
        Dim strBelowRoot As String = strSource
        If strBelowRoot.Length >= 2 AndAlso strBelowRoot.Chars(1) = ":"c Then strBelowRoot = strBelowRoot.Substring(0, 1) & strBelowRoot.Substring(2)
        Return Formatter.AppendDirectorySeparatorIfNecessary(m_strRestoreLocation) & strBelowRoot.TrimStart("\"c, "/"c)
    End Function

    ''' <summary>
    ''' Unzips the chunk and writes it: chunk 1 replaces the file, later chunks are appended.
    ''' </summary>
    Private Sub WriteChunk(ByVal strPath As String, ByVal bytZipped As Byte(), ByVal intChunk As Integer, ByVal intTotal As Integer)
        Dim bytData As Byte()
        Dim objArchive As New Archive
        Using msZip As New MemoryStream(bytZipped), msOut As New MemoryStream
            objArchive.Open(msZip)
            objArchive.Item(0).Unzip(msOut)
            bytData = msOut.ToArray()
        End Using
        Dim strFolder As String = Path.GetDirectoryName(strPath)
        If strFolder <> "" AndAlso Not Directory.Exists(strFolder) Then Directory.CreateDirectory(strFolder)
        Using fs As New FileStream(strPath, If(intChunk <= 1, FileMode.Create, FileMode.Append), FileAccess.Write)
            fs.Write(bytData, 0, bytData.Length)
        End Using
        If intChunk >= intTotal Then
            ' A database's backup file is sent as it is, not as a zip.
            If m_blnZipped AndAlso Not m_htDatabaseFiles.ContainsValue(strPath) Then UnzipInPlace(strPath)
            m_lstArrived.Add(strPath)
            m_intFilesWritten += 1
        End If
    End Sub

    ''' <summary>
    ''' Replaces a written zip by the one file it holds.
    ''' </summary>
    Private Sub UnzipInPlace(ByVal strPath As String)
        Dim objArchive As New Archive
        objArchive.Password = m_strPassword
        Using fsZip As New FileStream(strPath, FileMode.Open, FileAccess.Read), fsOut As New FileStream(strPath & ".unzip", FileMode.Create, FileAccess.Write)
            objArchive.Open(fsZip)
            objArchive.Item(0).Unzip(fsOut)
        End Using
        File.Delete(strPath)
        File.Move(strPath & ".unzip", strPath)
    End Sub

    ''' <summary>
    ''' Restores each database from the copy of its backup file that arrived in this restore, as
    ''' BackupRestoreProcess restores a local backup's: one at a time until a stop, each recorded in
    ''' restore_databases as restored, or as skipped with the reason it could not be. The copies in the
    ''' databases' folder are then deleted.
    ''' </summary>
    Private Sub RestoreFetchedDatabases()
        For Each kvpDatabase As KeyValuePair(Of DatabaseRestoreInfo, Integer) In m_lstDatabases
            If m_blnStopRequested Then Exit For
            Dim objInfo As DatabaseRestoreInfo = kvpDatabase.Key
            Dim objRow As New RestoreDatabases
            objRow.Add()
            objRow.RestoreID = m_intRestoreID
            objRow.StartDate = Date.Now
            objRow.BackupFile = objInfo.PathToBackupFile
            objRow.DestinationServer = objInfo.DestinationServer
            objRow.DestinationDatabase = objInfo.DestinationDatabase
            Try
                If kvpDatabase.Value = 0 Then Throw New Exception("The transfer sent no backup file of this database")
                Dim strBackupFile As String = CStr(m_htDatabaseFiles(kvpDatabase.Value))
                If Not m_lstArrived.Contains(strBackupFile) Then Throw New Exception("The station that holds the transfer no longer holds the backup file of this database")
                Dim objSQLServer As New SqlServer
                objSQLServer.RestoreSQLServerDatabase(objInfo.DestinationServer, objInfo.DestinationDatabase, strBackupFile, objInfo.UseNTAuthentication, objInfo.UserName, objInfo.Password)
                objRow.Status = RestoreDatabases.RestoreDatabaseStatuses.SuccessfullyRestored
            Catch ex As Exception
                objRow.Message = ex.Message
                objRow.Status = RestoreDatabases.RestoreDatabaseStatuses.Skipped
            End Try
            objRow.EndDate = Date.Now
            objRow.Save()
        Next
        If Directory.Exists(m_strDatabaseFolder) Then Directory.Delete(m_strDatabaseFolder, True)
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
            g_objLogger.Log(ex, "Error sending restore notice to main server")
        End Try
    End Sub

    ''' <summary>
    ''' Tells the client that this restore of a transfer has started, as a local restore does, so
    ''' that its Run Now page follows the restore. Sent once the client has the reply to its request.
    ''' </summary>
    Friend Sub TellClientStarted()
        TellClient(MessageTranslator.CreateRestoreStartedNotification(m_intRestoreID, m_objRestoreRecord.StartDate, m_objRestoreRecord.Destination,
                                                                      m_objRestoreRecord.BackupRecordID, MessageTranslator.OutputFileTypes.SameAsOriginal))
    End Sub

    Private Sub TellClient(ByVal strMessage As String)
        If m_rmsIONclient IsNot Nothing AndAlso m_rmsIONclient.Connected Then m_rmsIONclient.SendMessage(strMessage)
    End Sub

    Private Sub CloseRestoreRecord(ByVal enmStatus As RestoreRecords.RestoreRecordStatuses, ByVal strMessage As String)
        If m_objRestoreRecord Is Nothing Then Return
        Dim objRecord As New RestoreRecords
        If objRecord.SetByID(m_intRestoreID) <> BaseObj.ReturnValue.Success Then Return
        ' A record the engine has already closed keeps its status.
        If objRecord.Status <> RestoreRecords.RestoreRecordStatuses.InProgress Then Return
        objRecord.Status = enmStatus
        objRecord.EndDate = Date.Now
        objRecord.Message = strMessage
        objRecord.Save()
    End Sub
#End Region

End Class
End Namespace
