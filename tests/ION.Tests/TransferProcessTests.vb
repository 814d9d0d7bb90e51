Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports ION_Engine
Imports Xunit

''' <summary>
''' The sending half of an offsite transfer: a TransferProcess sends a job's files to another station
''' over a real connection, which here is a listening station played by the test.
''' </summary>
Public Class TransferProcessTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test gets its own working
    ''' folder, and Dispose removes it afterwards.
    ''' </summary>
    Private ReadOnly m_objWorkingFolder As New EngineWorkingFolder

    Public Sub Dispose() Implements IDisposable.Dispose
        m_objWorkingFolder.Dispose()
    End Sub

    <Fact>
    Public Sub ATransferSendsEachFileInChunksAndEndsWithTheCompletion()
        Dim strSource As String = Path.Combine(m_objWorkingFolder.Folder, "data")
        Directory.CreateDirectory(strSource)
        ' A VB array bound of 2500000 gives 2,500,001 bytes. The fixed seed 3 makes the content
        ' the same on every run.
        Dim bytBig(2500000) As Byte
        Call New Random(3).NextBytes(bytBig)
        File.WriteAllBytes(Path.Combine(strSource, "big.bin"), bytBig)
        File.WriteAllText(Path.Combine(strSource, "small.txt"), "a small file")

        Dim intChunks As Integer = 0
        ' ParentJobID 0 makes this a file transfer of strSource. intChunks is passed ByRef, so the
        ' chunk count from RunTransfer lands here.
        Dim htFiles As Dictionary(Of String, MemoryStream) = RunTransfer(Function(intPort) MakeTransferJob(strSource, intPort, 0),
            Sub(stcRequest)
                Assert.Equal(2, stcRequest.intFileCount)
                ' The request carries the total size of both files: 2,500,001 bytes of big.bin
                ' plus the 12 UTF-8 bytes of "a small file" gives 2,500,013.
                Assert.Equal(bytBig.Length + 12L, stcRequest.lngFileSize)
            End Sub, intChunks)

        ' The count covers the chunks of both files, so at least one of the four belongs to
        ' small.txt.
        Assert.Equal(4, intChunks)
        Assert.Equal(bytBig, htFiles(Path.Combine(strSource, "big.bin")).ToArray())
        Assert.Equal("a small file", Text.Encoding.UTF8.GetString(htFiles(Path.Combine(strSource, "small.txt")).ToArray()))
    End Sub

    ''' <summary>
    ''' A backup of a database alone has no file index: its transfer sends the database's backup file.
    ''' </summary>
    <Fact>
    Public Sub ABackupOfADatabaseAloneIsSentWithItsBackupFile()
        ' A random eight-character suffix keeps this server's registration apart from any other
        ' run's. The Finally block removes it even when an assertion fails.
        Dim strServer As String = "IONTEST-" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim objBackup As BackupJob = MakeBackupJob("Databases", Path.Combine(m_objWorkingFolder.Folder, "backups"), "[Job Name]", Job.ProcessTypes.Overwrite,
                                                   MessageTranslator.OutputFileTypes.Zip, Date.Now, Job.BackupTypes.Full, 0)
        HostJobsTests.AddSqlServer(objBackup, strServer, "Sales")
        Try
            Dim objSettings As New GlobalSettings
            objSettings.AllowSQLServer = True
            objSettings.Save()
            ' The backup must run first: a transfer with a parent job sends that job's latest
            ' backup. The FileIndex check confirms that this backup is the database-only case.
            Dim strOperation As String = BackupProcessTests.RunBackup(objBackup, GlobalSettings.LicenseStates.Licensed)
            Assert.False(File.Exists(Path.Combine(strOperation, "FileIndex.xml")))

            ' The source is "" because MakeTransferJob returns before adding a JobFiles row when a
            ' parent job is given. The literal 0 for intChunks means the chunk count is discarded.
            Dim htFiles As Dictionary(Of String, MemoryStream) = RunTransfer(Function(intPort) MakeTransferJob("", intPort, objBackup.ID),
                Sub(stcRequest) Assert.Equal(1, stcRequest.intFileCount), 0)

            ' Assert.Single fails unless exactly one file arrived. Its bytes must name the Sales
            ' database.
            Assert.Contains("Database=Sales", Text.Encoding.UTF8.GetString(Assert.Single(htFiles.Values).ToArray()))
        Finally
            HostJobsTests.RemoveSqlServer(strServer)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the transfer job that fncMakeJob makes for the port of a station the test plays: the
    ''' request is checked by subRequest and accepted, each file is gathered (and its chunks counted)
    ''' until the completion; the run must then end Completed. Returns the files by the name sent.
    ''' </summary>
    Private Shared Function RunTransfer(ByVal fncMakeJob As Func(Of Integer, Job), ByVal subRequest As Action(Of MessageTranslator.TransferInitiationRequest),
                                        ByRef intChunks As Integer) As Dictionary(Of String, MemoryStream)
        ' The receive event is raised off the test thread, so messages are queued here and taken
        ' in order by the loop below.
        Dim colMessages As New BlockingCollection(Of String)
        Dim objReceiver As New LocalStation(IPAddress.Loopback, 0, 2, 65536, 65536, Nothing)
        AddHandler objReceiver.ReceiveComplete,
            Sub(objFrom As RemoteStation, bytMessage As Byte(), lngSize As Long, intTransmissionID As Integer, lngTime As Long, dteInitiated As Date)
                ' Each received message is decoded to text with SelreLin.Encoder before it is
                ' queued.
                colMessages.Add(SelreLin.Encoder.GetString(bytMessage))
            End Sub
        ' The receiver must be listening before the job is made, because the job is given the
        ' receiver's port, read from LocalEndpoint.
        objReceiver.Listen(0)
        Dim objSender As New LocalStation(IPAddress.Loopback, 0, 3, 65536, 65536, Nothing)

        ' CanSend is saved as True before the process starts.
        Dim objSettings As New GlobalSettings
        objSettings.CanSend = True
        objSettings.Save()
        Try
            Dim objJob As Job = fncMakeJob(CType(objReceiver.LocalEndpoint, IPEndPoint).Port)
            Dim objProcess As New TransferProcess(Nothing, Nothing, objJob.ID)
            ' StartJobAsync returns at once. The loop below plays the receiving station by
            ' consuming what the process sends.
            objProcess.StartJobAsync(objSender)

            Dim htFiles As New Dictionary(Of String, MemoryStream)
            Dim blnCompleted As Boolean = False
            Dim strMessage As String = Nothing
            Do Until blnCompleted
                ' Each message gets up to 30 seconds, so a stalled transfer fails the test instead
                ' of hanging it.
                Assert.True(colMessages.TryTake(strMessage, 30000), "the transfer stopped sending")
                Select Case MessageTranslator.DetermineMessageType(strMessage)
                    Case MessageTranslator.EventTypes.TransferInitiationRequest
                        Dim stcRequest As MessageTranslator.TransferInitiationRequest = MessageTranslator.GetTransferInitiationRequest(strMessage)
                        subRequest(stcRequest)
                        ' The engine hands the receiving station's acceptance on to the process.
                        Dim stcReply As MessageTranslator.TransferInitiationReply
                        stcReply.blnAccepted = True
                        ' The acceptance carries the request's backup record ID as its operation
                        ' ID.
                        stcReply.intOperationID = stcRequest.intBackupRecordID
                        stcReply.strMsg = ""
                        ' Only after this reply is set do file chunks follow. Without it, the loop
                        ' would time out waiting.
                        objProcess.TransferInitiationReply = stcReply
                    Case MessageTranslator.EventTypes.TransferFileChunk
                        Dim stcChunk As MessageTranslator.TransferFileChunk = MessageTranslator.GetTransferFileChunk(strMessage)
                        Assert.Equal(objProcess.BackupRecord.ID, stcChunk.intBackupRecordID)
                        ' A file's first chunk creates its stream. Later chunks of the same path
                        ' unzip into that stream, appending in arrival order.
                        If Not htFiles.ContainsKey(stcChunk.strFilePath) Then htFiles(stcChunk.strFilePath) = New MemoryStream
                        ' Each chunk of an unzipped file is a one-entry zip of its bytes.
                        Dim objZip As New Dart.PowerTCP.Zip.Archive
                        objZip.Open(New MemoryStream(stcChunk.bytChunks))
                        objZip.Item(0).Unzip(htFiles(stcChunk.strFilePath))
                        intChunks += 1
                    Case MessageTranslator.EventTypes.TransferCompletion
                        ' The completion must name the same backup record as the chunks did. It
                        ' ends the message loop.
                        Assert.Equal(objProcess.BackupRecord.ID, MessageTranslator.GetTransferCompletion(strMessage).intBackupRecordID)
                        blnCompleted = True
                    Case Else
                        Assert.Fail("unexpected message: " & strMessage)
                End Select
            Loop

            ' The process may still be finishing after sending the completion. It is polled every
            ' 50 ms for up to 20 seconds.
            Dim dteEnd As Date = Date.Now.AddSeconds(20)
            Do Until objProcess.IsFinished OrElse Date.Now > dteEnd
                Threading.Thread.Sleep(50)
            Loop
            Assert.True(objProcess.IsFinished)
            ' The record is reloaded from storage so that its final status and file count are
            ' checked as saved. FilesProcessed must match the number of distinct paths received.
            Dim objRecord As New BackupRecords
            objRecord.SetByID(objProcess.BackupRecord.ID)
            Assert.Equal(BackupRecords.JobRunStatuses.Completed, objRecord.Status)
            Assert.Equal(htFiles.Count, objRecord.FilesProcessed)
            Return htFiles
        Finally
            ' Listening stops in Finally so that a failed assertion does not leave the port open.
            objReceiver.StopListening()
        End Try
    End Function

    ''' <summary>
    ''' A transfer to a station at 127.0.0.1 on the given port: of a folder's files, or, given a backup
    ''' job, of that job's latest backup.
    ''' </summary>
    Private Shared Function MakeTransferJob(ByVal strSource As String, ByVal intPort As Integer, ByVal intParentJobID As Integer) As Job
        Dim objStation As New StoredStations
        objStation.Add()
        objStation.ID = 2
        objStation.Name = "Receiving station"
        objStation.ExternalIP = "127.0.0.1"
        objStation.Port = intPort
        objStation.Status = StoredStations.RemoteStationStatuses.Online
        objStation.Save()

        Dim strName As String = "Offsite"
        Dim objJob As New Job
        objJob.Add()
        With objJob
            .Name = strName
            .Description = ""
            .Type = Job.JobTypes.Transfer
            ' An ID of 0 gives a File transfer, and any other ID gives a BackupJob transfer. For
            ' example, the first test passes 0 and gets File; the second passes the backup's ID
            ' and gets BackupJob.
            .TransferType = If(intParentJobID = 0, MessageTranslator.TransferTypes.File, MessageTranslator.TransferTypes.BackupJob)
            .ParentJobID = intParentJobID
            .Status = Job.JobStatuses.Active
            .DestinationStationID = objStation.ID
            .OffSiteConnectType = Job.OffSiteConnectTypes.ExternalIPOnly
            .NamingConvention = "[Job Name]"
            .Compression = Dart.PowerTCP.Zip.CompressionLevel.Normal
            .Encryption = Dart.PowerTCP.Zip.Encryption.None
            .VerificationMode = Job.VerificationModes.Off
            .PurgeRule = Job.PurgeRules.None
            .PurgeValue = 0
            .PowerOption = Job.PowerOptions.None
            .ProcessPriority = Threading.ThreadPriority.Normal
            .Monitored = Job.MonitorFlags.NotMonitored
            .SkipIONFiles = True
            .Scheduled = False
            .RunNow = False
            .LastRan = Date.Now
        End With
        objJob.Save()
        ' A backup-job transfer takes its files from the parent's backup, so no JobFiles row is
        ' added.
        If intParentJobID <> 0 Then Return objJob

        Dim objFiles As New JobFiles
        objFiles.Add()
        objFiles.JobID = objJob.ID
        objFiles.Path = strSource
        ' One JobFiles row includes the whole source folder, subfolders and all.
        objFiles.IncludeSubFolders = True
        objFiles.Status = JobFiles.JobFileStatus.Included
        objFiles.Save()
        Return objJob
    End Function

End Class
