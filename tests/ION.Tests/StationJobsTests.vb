Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports ION_Engine
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Jobs between two stations: station A (ID 10) backs up a folder and sends the backup off site to
''' station B (ID 20); A restores from its backup and from B's copy; B asks to control A. Each
''' station is an engine program of its own (its own working folder, database, registry and port),
''' started as a user starts it; the test plays the stations' clients. The stations are set up and
''' the backup and transfer run once for the class.
''' </summary>
Public Class StationJobsTests
    Implements IClassFixture(Of TwoStations)

    Private ReadOnly m_objStations As TwoStations

    Public Sub New(ByVal objStations As TwoStations)
        m_objStations = objStations
    End Sub

    <Fact>
    Public Sub AnOffsiteTransferLeavesTheBackupAndItsRecordsOnTheOtherStation()
        With m_objStations
            .B.Use()
            Dim objRecord As New ReceiveRecords
            Assert.Equal(BaseObj.ReturnValue.Success, objRecord.SetBy(.A.ID, .TransferRecordID))
            Assert.Equal(ReceiveRecords.ReceiveRecordStatuses.Complete, objRecord.Status)
            Assert.Equal(3, objRecord.FilesProcessed)
            Dim strLocation As String = objRecord.Location
            Assert.True(File.Exists(strLocation & "ReceiveRecord.xml"))
            Dim objIndex As New ReceiveFileRecordIndex(strLocation & "ReceiveFileIndex.xml", False)
            Assert.Equal(3, objIndex.Count)
            ' The backup's zip of each file is held there as it was sent, the database's .bak as it is.
            For i As Integer = 0 To objIndex.Count - 1
                objIndex.CurrentRowPosition = i
                Assert.True(File.Exists(strLocation & objIndex.Destination), objIndex.Destination)
            Next
            Assert.Single(Directory.GetFiles(strLocation, .SqlServer & "-Sales.bak", SearchOption.AllDirectories))

            ' A records the database sent as a version of this transfer; its client, asking A's engine as
            ' its off-site restore view does, reads it with its server and database.
            BaseObj.MessageReplies = .A.Replies
            Dim objDatabases As New TransferDatabaseRecordVersions(.A.Client)
            Assert.Equal(BaseObj.ReturnValue.Success, objDatabases.SetByBackupRecordID(.TransferRecordID, True))
            Assert.Equal(1, objDatabases.Count)
            Assert.Equal(.SqlServer, objDatabases.ServerName)
            Assert.Equal("Sales", objDatabases.Database)
            Assert.Equal(TransferFileRecordVersions.FileRecordStatuses.BackedUp, objDatabases.Status)
            ' Its restore page lists the database checked under its server.
            .A.Use()
            Dim objBR As New BackupRecords
            objBR.SetByID(.TransferRecordID)
            Dim udiDatabases As New ION_Backup.UniverseDatabaseIndexViewer
            udiDatabases.Load(objBR, objDatabases)
            Assert.Equal(ION_Backup.UniverseDatabaseIndexViewer.CheckBoxStates.Checked, DirectCast(udiDatabases.Nodes(.SqlServer).Nodes("Sales").Tag, ION_Backup.UniverseDatabaseIndexViewer.NodeInfo).enmCheckState)
            Assert.Single(udiDatabases.CheckedNodes)
        End With
    End Sub

    <Fact>
    Public Sub AStationThatDoesNotReceiveRefusesTheTransfer()
        With m_objStations
            .B.Use()
            Dim objSettings As New GlobalSettings
            objSettings.ReceiveState = GlobalSettings.ReceiveStates.Inactive
            objSettings.Save()
            Try
                Dim objRecord As BackupRecords = .RunJob(.TransferJobID)
                Assert.Equal(BackupRecords.JobRunStatuses.StoppedByError, objRecord.Status)
                Assert.Contains("does not have receive transfers enabled", objRecord.Message)
                .B.Use()
                Assert.Equal(BaseObj.ReturnValue.Failed, New ReceiveRecords().SetBy(.A.ID, objRecord.ID))
            Finally
                .B.Use()
                objSettings = New GlobalSettings
                objSettings.ReceiveState = GlobalSettings.ReceiveStates.Active
                objSettings.Save()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' A transfer that A's user stops while B receives it: B closes its record as stopped by the
    ''' user. Here the test speaks for A's engine.
    ''' </summary>
    <Fact>
    Public Sub ATransferStoppedByTheSendersUserIsClosedSoOnTheReceivingStation()
        With m_objStations
            Dim objSender As StationClient = .B.ConnectClient(.A.ID)
            Try
                objSender.Station.SendMessage(MessageTranslator.CreateTransferInitiationRequest(.TransferJobID, "Offsite", 9001, "Station A", 1, 10, 0, 0,
                    MessageTranslator.OutputFileTypes.SameAsOriginal, Dart.PowerTCP.Zip.CompressionLevel.Normal, Dart.PowerTCP.Zip.Encryption.None, MessageTranslator.TransferTypes.File, ""))
                Assert.True(TwoStations.WaitUntil(Function() objSender.Replies.Contains(MessageTranslator.EventTypes.TransferInitiationReply)), "B did not answer")
                objSender.Station.SendMessage(MessageTranslator.CreateTransferStoppedByUserNotification(.TransferJobID, "Offsite", 9001, Date.Now, False))

                Dim objRecord As New ReceiveRecords
                Assert.True(TwoStations.WaitUntil(Function()
                                                      .B.Use()
                                                      Return objRecord.SetBy(.A.ID, 9001) = BaseObj.ReturnValue.Success AndAlso objRecord.Status = ReceiveRecords.ReceiveRecordStatuses.StoppedByUser
                                                  End Function), "B's record was not closed")
                Assert.True(File.Exists(objRecord.Location & "ReceiveRecord.xml"))
            Finally
                objSender.Dispose()
            End Try
        End With
    End Sub

    <Fact>
    Public Sub AChosenFileOfALocalBackupIsRestoredBelowAnotherFolder()
        With m_objStations
            Dim strTarget As String = Path.Combine(.A.Folder, "restored-local")
            Directory.CreateDirectory(strTarget)
            Dim arlFiles As New ArrayList
            arlFiles.Add(.BackupCopyOf("b.txt"))
            Dim objReply As RemoteStation.MessageReply = .A.Request(MessageTranslator.CreateInitiateRestoreOfBackupRequest(.BackupFolder, arlFiles, MessageTranslator.RestoreLocationOptions.Alternate,
                MessageTranslator.RestoreFileOptions.RestoreAll, strTarget, New DatabaseRestoreInfoCollection), MessageTranslator.EventTypes.rsInitiateRestoreReply)
            Assert.Contains("<SUC>True</SUC>", objReply.Message)

            ' The file's folders below the root are kept under the chosen folder; a.txt was not chosen.
            Dim strRestored As String = Path.Combine(strTarget, .SourceFolder.Substring(Path.GetPathRoot(.SourceFolder).Length), "sub", "b.txt")
            Assert.True(TwoStations.WaitUntil(Function() File.Exists(strRestored)), "nothing restored")
            Assert.Equal("second file", File.ReadAllText(strRestored))
            Assert.Single(Directory.GetFiles(strTarget, "*", SearchOption.AllDirectories))
            .A.Use()
            Assert.True(TwoStations.WaitUntil(Function() .LastRestoreStatus() = RestoreRecords.RestoreRecordStatuses.Completed))
        End With
    End Sub

    <Fact>
    Public Sub FilesAreRestoredFromTheCopyHeldByTheOtherStation()
        With m_objStations
            Dim strTarget As String = Path.Combine(.A.Folder, "restored-offsite")
            Dim stcFile As MessageTranslator.RestoreFileInfo = .FileToRestore("a.txt")
            ' The transfer sent and recorded the file under its original path.
            Assert.Equal(Path.Combine(.SourceFolder, "a.txt"), stcFile.strSourcePath)
            Dim objReply As RemoteStation.MessageReply = .A.Request(MessageTranslator.CreateInitiateRestoreOfTransferRequest("", New MessageTranslator.RestoreFileInfo() {stcFile},
                MessageTranslator.RestoreFileOptions.RestoreAll, strTarget, New DatabaseRestoreInfoCollection, .TransferRecordID), MessageTranslator.EventTypes.rsInitiateRestoreReply)
            Assert.Contains("<SUC>True</SUC>", objReply.Message)

            .A.Use()
            Assert.True(TwoStations.WaitUntil(Function() .LastRestoreStatus() = RestoreRecords.RestoreRecordStatuses.Completed), "the restore did not complete")
            Dim intRestoreID As Integer = CInt(New RestoreRecords().ExecuteQuery("SELECT MAX(re_id_pk) FROM restore_records").Tables(0).Rows(0)(0))
            Assert.True(TwoStations.WaitUntil(Function() .A.WasTold(MessageTranslator.EventTypes.rsCompletedNotification, "<ID>" & intRestoreID & "</ID>")), "the client was not told")
            ' The zip B holds is unzipped on arrival: the file's own bytes, below the chosen folder.
            Dim strRestored As String = Path.Combine(strTarget, stcFile.strSourcePath.TrimStart("/"c, "\"c))
            Assert.True(TwoStations.WaitUntil(Function() TwoStations.Holds(strRestored, "first file")), "the file was not restored")
        End With
    End Sub

    ''' <summary>
    ''' Restored to where they came from with "Do not overwrite": a file that is still there stays as
    ''' it is, a missing one is brought back from B's copy.
    ''' </summary>
    <Fact>
    Public Sub FilesAreRestoredToTheirOriginalPathsKeepingThoseThatExist()
        With m_objStations
            Dim strKept As String = Path.Combine(.SourceFolder, "a.txt")
            Dim strMissing As String = Path.Combine(.SourceFolder, "sub", "b.txt")
            Dim stcFiles As MessageTranslator.RestoreFileInfo() = {.FileToRestore("a.txt"), .FileToRestore("b.txt")}
            File.WriteAllText(strKept, "changed")
            File.Delete(strMissing)
            Try
                Dim objReply As RemoteStation.MessageReply = .A.Request(MessageTranslator.CreateInitiateRestoreOfTransferRequest("", stcFiles,
                    MessageTranslator.RestoreFileOptions.RestoreDoNotOverwrite, "", New DatabaseRestoreInfoCollection, .TransferRecordID), MessageTranslator.EventTypes.rsInitiateRestoreReply)
                Assert.Contains("<SUC>True</SUC>", objReply.Message)
                Assert.True(TwoStations.WaitUntil(Function() TwoStations.Holds(strMissing, "second file")), "the missing file was not restored")
                Assert.True(TwoStations.WaitUntil(Function() .LastRestoreStatus() = RestoreRecords.RestoreRecordStatuses.Completed), "the restore did not complete")
                Assert.Equal("changed", File.ReadAllText(strKept))
            Finally
                File.WriteAllText(strKept, "first file")
                File.WriteAllText(strMissing, "second file")
            End Try
        End With
    End Sub

    ''' <summary>
    ''' The database checked on A's restore page of the off-site backup is restored on its server from
    ''' the copy of its backup file fetched from B, and A's client is told that the restore started and
    ''' once it is restored; once B no longer holds that file, the database is skipped with the reason,
    ''' though the file is also checked and a copy of it stands at its original path.
    ''' </summary>
    <Fact>
    Public Sub ACheckedDatabaseIsRestoredFromTheCopyHeldByTheOtherStation()
        With m_objStations
            .A.Use()
            Dim objBR As New BackupRecords
            objBR.SetByID(.TransferRecordID)
            Dim objDatabases As New TransferDatabaseRecordVersions
            objDatabases.SetByBackupRecordID(.TransferRecordID, True)
            Dim udiDatabases As New ION_Backup.UniverseDatabaseIndexViewer
            udiDatabases.Load(objBR, objDatabases)
            Dim objInfo As New DatabaseRestoreInfo
            objInfo.SourceDatabaseName = "Sales"
            objInfo.PathToBackupFile = DirectCast(udiDatabases.Nodes(.SqlServer).Nodes("Sales").Tag, ION_Backup.UniverseDatabaseIndexViewer.NodeInfo).strPathToBackupFile
            objInfo.DestinationServer = .SqlServer
            objInfo.DestinationDatabase = "Sales Offsite"
            objInfo.UseNTAuthentication = True

            Dim objRow As RestoreDatabases = .RestoreOffsiteDatabase(objInfo)
            Assert.Equal(RestoreDatabases.RestoreDatabaseStatuses.SuccessfullyRestored, objRow.Status)
            Assert.True(SqlServer.GetDatabasesFromSQLServer(.SqlServer, True, "", "").Contains("Sales Offsite"))
            Assert.True(TwoStations.WaitUntil(Function() .A.WasTold(MessageTranslator.EventTypes.rsCompletedNotification, "<ID>" & objRow.RestoreID & "</ID>")), "the client was not told")
            Assert.True(.A.WasTold(MessageTranslator.EventTypes.rsStartedNotification, "<ID>" & objRow.RestoreID & "</ID>"), "the client was not told the restore started")

            Dim strHeld As String = Directory.GetFiles(.B.Folder, .SqlServer & "-Sales.bak", SearchOption.AllDirectories)(0)
            File.Move(strHeld, strHeld & ".gone")
            Try
                objInfo.DestinationDatabase = "Sales Gone"
                objRow = .RestoreOffsiteDatabase(objInfo, .FileToRestore(.SqlServer & "-Sales.bak"))
                Assert.Equal(RestoreDatabases.RestoreDatabaseStatuses.Skipped, objRow.Status)
                Assert.Contains("no longer holds the backup file", objRow.Message)
                Assert.False(SqlServer.GetDatabasesFromSQLServer(.SqlServer, True, "", "").Contains("Sales Gone"))
            Finally
                File.Move(strHeld & ".gone", strHeld)
            End Try
        End With
    End Sub

    <Fact>
    Public Sub AVersionSentOffSiteIsRestoredToTheChosenPath()
        With m_objStations
            Dim strTarget As String = Path.Combine(.A.Folder, "version-of-b.txt")
            .A.Client.SendMessage(MessageTranslator.CreateInitiateRestoreOfSingleFileRequest(.VersionOf("b.txt").ID, strTarget))
            ' B sends the zip it holds; A unzips it at the chosen path, and tells its client (whose
            ' progress window waits for the start before it shows its bar) that it started and ended.
            Assert.True(TwoStations.WaitUntil(Function() .A.WasTold(MessageTranslator.EventTypes.rsSingleFileRestoreCompleted, strTarget)), "the client was not told")
            Assert.True(.A.WasTold(MessageTranslator.EventTypes.rsSingleFileRestoreStarted, strTarget), "the client was not told of the start")
            Assert.True(TwoStations.Holds(strTarget, "second file"))
        End With
    End Sub

    ''' <summary>
    ''' A version of a local backup is restored from the backup's own copy, which its file index
    ''' names.
    ''' </summary>
    <Fact>
    Public Sub AVersionOfALocalBackupIsRestoredFromTheBackupThatHoldsIt()
        With m_objStations
            .A.Use()
            Dim objVersion As New TransferFileRecordVersions
            objVersion.Add()
            objVersion.BackupID = .BackupRecordID
            objVersion.SourcePath = Path.Combine(.SourceFolder, "a.txt")
            objVersion.BackupDate = Date.Now
            objVersion.LastModified = Date.Now
            objVersion.SourceFileSize = 10
            objVersion.DestinationFileSize = 10
            objVersion.Message = ""
            objVersion.Status = TransferFileRecordVersions.FileRecordStatuses.BackedUp
            objVersion.Save()

            Dim strTarget As String = Path.Combine(.A.Folder, "version-of-a.txt")
            .A.Client.SendMessage(MessageTranslator.CreateInitiateRestoreOfSingleFileRequest(objVersion.ID, strTarget))
            Assert.True(TwoStations.WaitUntil(Function() TwoStations.Holds(strTarget, "first file")), "the version was not restored")
        End With
    End Sub

    ''' <summary>
    ''' B's client asks A for control; A's user, asked through A's client, agrees; A's client later
    ''' takes control back. A station A does not allow is refused without asking.
    ''' </summary>
    <Fact>
    Public Sub AnAllowedStationGetsControlWhenTheUserAgreesAndTheClientTakesItBack()
        With m_objStations
            Dim objOther As StationClient = .A.ConnectClient(.B.ID)
            Try
                Dim intID As Integer = MessageTranslator.GetRandomTransmissionID()
                objOther.Station.SendMessage(MessageTranslator.CreateRemoteAccessAuthorizationRequest("Station B"), intID, Date.Now)
                ' A's user is asked through A's client, and agrees.
                Assert.True(TwoStations.WaitUntil(Function() .A.Replies.Contains(MessageTranslator.EventTypes.xoRemoteAccessAuthorizationRequest, intID)), "A's user was not asked")
                .A.Client.SendMessage(MessageTranslator.CreateRemoteAccessAuthorizationReply(True, ""), intID, Date.Now)
                Assert.True(TwoStations.WaitUntil(Function() objOther.Replies.Contains(MessageTranslator.EventTypes.xoRemoteAccessAuthorizationReply, intID)), "no answer to B")
                Assert.True(MessageTranslator.GetRemoteAccessAuthorizationReply(objOther.Replies(MessageTranslator.EventTypes.xoRemoteAccessAuthorizationReply, intID).Message).blnSuccess)
                ' The engine's client is now B's: A's own connection is closed.
                Assert.True(TwoStations.WaitUntil(Function() Not .A.Client.Connected), "A's client kept control")

                ' A's client comes back and takes control (847).
                .A.ReconnectClient()
                Dim objReply As RemoteStation.MessageReply = .A.Request(MessageTranslator.CreateTakeControlRequest(), MessageTranslator.EventTypes.xoTakeControlReply)
                Assert.True(MessageTranslator.GetTakeControlReply(objReply.Message).blnSuccess)
            Finally
                objOther.Dispose()
            End Try
        End With
    End Sub

    <Fact>
    Public Sub AStationThatIsNotAllowedIsRefusedControl()
        With m_objStations
            .A.Use()
            Dim objStation As New StoredStations
            objStation.SetByID(.B.ID)
            objStation.AllowRemoteAccess = False
            objStation.Save()
            Dim objOther As StationClient = .A.ConnectClient(.B.ID)
            Try
                Dim intID As Integer = MessageTranslator.GetRandomTransmissionID()
                objOther.Station.SendMessage(MessageTranslator.CreateRemoteAccessAuthorizationRequest("Station B"), intID, Date.Now)
                Assert.True(TwoStations.WaitUntil(Function() objOther.Replies.Contains(MessageTranslator.EventTypes.xoRemoteAccessAuthorizationReply, intID)), "no answer to B")
                Dim stcReply As MessageTranslator.RemoteAccessAuthorizationReply = MessageTranslator.GetRemoteAccessAuthorizationReply(objOther.Replies(MessageTranslator.EventTypes.xoRemoteAccessAuthorizationReply, intID).Message)
                Assert.False(stcReply.blnSuccess)
                Assert.Contains("not authorized", stcReply.strMsg)
            Finally
                objOther.Dispose()
                .A.Use()
                objStation = New StoredStations
                objStation.SetByID(.B.ID)
                objStation.AllowRemoteAccess = True
                objStation.Save()
            End Try
        End With
    End Sub

End Class

''' <summary>
''' Stations A and B with the central server's stand-in; A has a backup job of a folder (a.txt,
''' sub/b.txt) and a SQL Server database (Sales, on the SQL-DMO stand-in) and a transfer job sending
''' that backup to B, and both have run once.
''' </summary>
Public NotInheritable Class TwoStations
    Implements IDisposable

    Private ReadOnly m_objWorkingFolder As New EngineWorkingFolder
    Private ReadOnly m_objServer As CentralServer.CentralServerStation

    Friend ReadOnly A As EngineStation
    Friend ReadOnly B As EngineStation
    Friend ReadOnly SourceFolder As String
    Friend ReadOnly BackupJobID As Integer
    Friend ReadOnly TransferJobID As Integer
    Friend ReadOnly BackupRecordID As Integer
    Friend ReadOnly TransferRecordID As Integer
    Friend ReadOnly BackupFolder As String
    Friend ReadOnly SqlServer As String = "IONTEST-" & Guid.NewGuid().ToString("N").Substring(0, 8)

    Public Sub New()
        m_objServer = New CentralServer.CentralServerStation(GetFreePort(), Path.Combine(m_objWorkingFolder.Folder, "CentralServerUpdates"))
        m_objServer.Start()
        A = New EngineStation(10, "Station A", m_objServer.Port)
        B = New EngineStation(20, "Station B", m_objServer.Port)
        A.AddStoredStation(B)
        B.AddStoredStation(A)

        A.Use()
        SourceFolder = Path.Combine(A.Folder, "data")
        Directory.CreateDirectory(Path.Combine(SourceFolder, "sub"))
        File.WriteAllText(Path.Combine(SourceFolder, "a.txt"), "first file")
        File.WriteAllText(Path.Combine(SourceFolder, "sub", "b.txt"), "second file")
        Dim objBackupJob As BackupJob = BackupProcessTests.MakeJob(SourceFolder, Path.Combine(A.Folder, "backups"), "")
        BackupJobID = objBackupJob.ID
        BackupFolder = Path.Combine(objBackupJob.Destination, objBackupJob.Name)
        HostJobsTests.AddSqlServer(objBackupJob, SqlServer, "Sales")
        Dim objSettings As New GlobalSettings
        objSettings.AllowSQLServer = True
        objSettings.Save()
        Dim objTransferJob As New Job
        objTransferJob.Add()
        With objTransferJob
            .Name = "Offsite"
            .Description = ""
            .Type = Job.JobTypes.Transfer
            .TransferType = MessageTranslator.TransferTypes.BackupJob
            .ParentJobID = BackupJobID
            .Status = Job.JobStatuses.Active
            .DestinationStationID = B.ID
            .OffSiteConnectType = Job.OffSiteConnectTypes.ExternalIPOnly
            .NamingConvention = "[Job Name]"
            .Compression = Dart.PowerTCP.Zip.CompressionLevel.Normal
            .Encryption = Dart.PowerTCP.Zip.Encryption.None
            .VerificationMode = Job.VerificationModes.Off
            .PurgeRule = Job.PurgeRules.None
            .PurgeValue = 0
            .PowerOption = Job.PowerOptions.None
            .ProcessPriority = ThreadPriority.Normal
            .Monitored = Job.MonitorFlags.NotMonitored
            .SkipIONFiles = True
            .Scheduled = False
            .RunNow = False
            .LastRan = Date.Now
        End With
        objTransferJob.Save()
        TransferJobID = objTransferJob.ID

        A.Start()
        B.Start()
        ' A's own client holds its engine, as the client program does once it has started.
        A.Request(MessageTranslator.CreateTakeControlRequest(), MessageTranslator.EventTypes.xoTakeControlReply)
        BackupRecordID = RunJob(BackupJobID).ID
        Dim objTransfer As BackupRecords = RunJob(TransferJobID)
        Assert.Equal(BackupRecords.JobRunStatuses.Completed, objTransfer.Status)
        TransferRecordID = objTransfer.ID
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        A.Dispose()
        B.Dispose()
        m_objServer.Stop()
        m_objWorkingFolder.Dispose()
        HostJobsTests.RemoveSqlServer(SqlServer)
    End Sub

    ''' <summary>
    ''' Runs one of A's jobs now, as the client asks for it (the job's run-now flag), and returns
    ''' its record once it has ended.
    ''' </summary>
    Friend Function RunJob(ByVal intJobID As Integer) As BackupRecords
        A.Use()
        Dim objLast As New BackupRecords
        Dim intLast As Integer = If(objLast.SetToMostRecentRun(intJobID) = BaseObj.ReturnValue.Success, objLast.ID, 0)
        Dim objJob As New Job
        objJob.SetByID(intJobID)
        objJob.RunNow = True
        objJob.Save()
        Dim objRecord As New BackupRecords
        Assert.True(WaitUntil(Function()
                                  A.Use()
                                  Return objRecord.SetToMostRecentRun(intJobID) = BaseObj.ReturnValue.Success AndAlso objRecord.ID <> intLast AndAlso
                                      objRecord.Status <> BackupRecords.JobRunStatuses.InProgress
                              End Function, 60), "the job did not end")
        Return objRecord
    End Function

    ''' <summary>The zip of a source file in A's backup.</summary>
    Friend Function BackupCopyOf(ByVal strName As String) As String
        A.Use()
        Dim objIndex As New BackupFilesIndex(Path.Combine(BackupFolder, "FileIndex.xml"), False)
        For i As Integer = 0 To objIndex.Count - 1
            objIndex.CurrentRowPosition = i
            If Path.GetFileName(objIndex.SourcePath) = strName Then Return objIndex.BackupPath & objIndex.DestinationPath
        Next
        Throw New FileNotFoundException(strName)
    End Function

    ''' <summary>The version the transfer sent a source file as (its ID and the name it went under).</summary>
    Friend Function VersionOf(ByVal strName As String) As TransferFileRecordVersions
        A.Use()
        Dim objVersions As New TransferFileRecordVersions
        objVersions.SetByBackupRecordID(TransferRecordID)
        For i As Integer = 0 To objVersions.Count - 1
            objVersions.CurrentRowPosition = i
            If Path.GetFileName(objVersions.SourcePath) = strName Then Return objVersions
        Next
        Throw New FileNotFoundException(strName)
    End Function

    ''' <summary>The version of a source file as the restore wizard asks for it.</summary>
    Friend Function FileToRestore(ByVal strName As String) As MessageTranslator.RestoreFileInfo
        Dim objVersion As TransferFileRecordVersions = VersionOf(strName)
        Dim stcFile As New MessageTranslator.RestoreFileInfo
        stcFile.intVersionID = objVersion.ID
        stcFile.strSourcePath = objVersion.SourcePath
        Return stcFile
    End Function

    ''' <summary>True once the file holds the text (it may be written in steps).</summary>
    Friend Shared Function Holds(ByVal strPath As String, ByVal strText As String) As Boolean
        Try
            Return File.Exists(strPath) AndAlso File.ReadAllText(strPath) = strText
        Catch ex As IOException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Asks A's engine, as its client does, to restore the database from B's copy of the transfer,
    ''' with the files given to their original paths, and returns the row that restore records for it.
    ''' </summary>
    Friend Function RestoreOffsiteDatabase(ByVal objInfo As DatabaseRestoreInfo, ByVal ParamArray stcFiles As MessageTranslator.RestoreFileInfo()) As RestoreDatabases
        Dim colDatabases As New DatabaseRestoreInfoCollection
        colDatabases.Add(objInfo)
        Dim objReply As RemoteStation.MessageReply = A.Request(MessageTranslator.CreateInitiateRestoreOfTransferRequest("", stcFiles,
            MessageTranslator.RestoreFileOptions.RestoreAll, "", colDatabases, TransferRecordID), MessageTranslator.EventTypes.rsInitiateRestoreReply)
        Assert.Contains("<SUC>True</SUC>", objReply.Message)
        A.Use()
        Dim intRestoreID As Integer = CInt(New RestoreRecords().ExecuteQuery("SELECT MAX(re_id_pk) FROM restore_records").Tables(0).Rows(0)(0))
        Dim objRow As New RestoreDatabases
        Assert.True(WaitUntil(Function()
                                  A.Use()
                                  Return objRow.SetByRestoreRecordID(intRestoreID) = BaseObj.ReturnValue.Success
                              End Function), "the database was not restored")
        Assert.True(WaitUntil(Function() LastRestoreStatus() = RestoreRecords.RestoreRecordStatuses.Completed), "the restore did not complete")
        Return objRow
    End Function

    Friend Function LastRestoreStatus() As RestoreRecords.RestoreRecordStatuses
        A.Use()
        Dim objRecords As New RestoreRecords
        Dim dtRows As DataTable = objRecords.ExecuteQuery("SELECT re_status FROM restore_records ORDER BY re_id_pk DESC").Tables(0)
        If dtRows.Rows.Count = 0 Then Return 0
        Return CType(CInt(dtRows.Rows(0)(0)), RestoreRecords.RestoreRecordStatuses)
    End Function

    Friend Shared Function WaitUntil(ByVal fncCondition As Func(Of Boolean), Optional ByVal intSeconds As Integer = 30) As Boolean
        Dim dteEnd As Date = Date.Now.AddSeconds(intSeconds)
        Do Until fncCondition()
            If Date.Now > dteEnd Then Return False
            Thread.Sleep(100)
        Loop
        Return True
    End Function

End Class

''' <summary>
''' A station's engine as a program of its own: a working folder with its database, a registry of
''' its own (MONO_REGISTRY_PATH) naming that folder and the engine's port, started as
''' "mono ION_Engine.exe" from the build folder; and a client connection to it. Use points this
''' test's own working path at the station, so that the data classes read its database.
''' </summary>
Friend NotInheritable Class EngineStation
    Implements IDisposable

    Friend ReadOnly ID As Integer
    Friend ReadOnly Folder As String
    Friend ReadOnly Port As Integer = GetFreePort()
    Private m_objProcess As Process
    Private m_objClient As StationClient

    Friend Sub New(ByVal intID As Integer, ByVal strName As String, ByVal intServerPort As Integer)
        ID = intID
        Folder = Path.Combine(Path.GetTempPath(), "ion-station-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Folder, "receive"))
        Use()
        ' As a station that registered earlier would have them: licensed to back up, send and receive;
        ' receiving switched on; its user asked (for 3 seconds) before another station takes control.
        Dim objSettings As New GlobalSettings
        With objSettings
            .StationID = intID
            .UserGivenStationName = strName
            .ServicePort = Port
            .ServerPort = intServerPort
            .RegistrationState = GlobalSettings.RegistrationStates.Registered
            .LicenseState = GlobalSettings.LicenseStates.Licensed
            .LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation
            .CanBackup = True
            .CanSend = True
            .CanReceive = True
            .LastCommunicationWithServer = Date.Now
            .ReceivePath = Path.Combine(Folder, "receive")
            .ReceiveState = GlobalSettings.ReceiveStates.Active
            .ReceiveNamingConvention = "Station Name|Job Name|None|MM_dd_yy"
            .AllocatedSpace = 100
            .ChunkSize = 65536
            .RemoteAccessPrompt = True
            .RemoteAccessPromptTimeout = 3
            .RemoteAccessPromptTimeoutAction = GlobalSettings.RemoteAccessTimeoutOptions.DenyAccess
        End With
        objSettings.Save()
    End Sub

    Friend Sub Use()
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\EXAMPLE VENDOR\ION")
            objKey.SetValue("WorkingPath", Folder)
        End Using
    End Sub

    ''' <summary>The other station as this one knows it: at 127.0.0.1, allowed to take control.</summary>
    Friend Sub AddStoredStation(ByVal objOther As EngineStation)
        Use()
        Dim objStation As New StoredStations
        objStation.Add()
        objStation.ID = objOther.ID
        objStation.Name = If(objOther.ID = 10, "Station A", "Station B")
        objStation.ExternalIP = "127.0.0.1"
        objStation.Port = objOther.Port
        objStation.Status = StoredStations.RemoteStationStatuses.Online
        objStation.AllowRemoteAccess = True
        objStation.Save()
    End Sub

    Friend Sub Start()
        Dim strRegistry As String = Path.Combine(Folder, "registry", "LocalMachine", "software")
        WriteRegistryValues(Path.Combine(strRegistry, "example vendor", "ion"), "WorkingPath", "string", Folder)
        WriteRegistryValues(Path.Combine(strRegistry, "talrotix", "ion", "settings"), "Service Port", "int", Port.ToString)
        Dim objStart As New ProcessStartInfo("mono", "ION_Engine.exe")
        objStart.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        objStart.UseShellExecute = False
        objStart.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Folder, "registry")
        objStart.EnvironmentVariables("MONO_IOMAP") = "all"
        objStart.EnvironmentVariables("HOME") = Folder
        m_objProcess = Process.Start(objStart)
        Assert.True(TwoStations.WaitUntil(Function()
                                              Use()
                                              Return New GlobalSettings().EngineStatus = GlobalSettings.EngineStatuses.Running
                                          End Function), "the engine did not start")
        m_objClient = ConnectClient(ID)
    End Sub

    ''' <summary>This station's own client: messages it was sent, and the replies among them.</summary>
    Friend ReadOnly Property Client As RemoteStation
        Get
            Return m_objClient.Station
        End Get
    End Property

    Friend ReadOnly Property Replies As RemoteStation.MessageReplyCollection
        Get
            Return m_objClient.Replies
        End Get
    End Property

    ''' <summary>True when this station's client was sent a message of the type that mentions the text.</summary>
    Friend Function WasTold(ByVal enmType As MessageTranslator.EventTypes, ByVal strText As String) As Boolean
        For i As Integer = 0 To Replies.Count - 1
            If Replies(i).MessageType = enmType AndAlso Replies(i).Message.Contains(strText) Then Return True
        Next
        Return False
    End Function

    Friend Sub ReconnectClient()
        m_objClient.Dispose()
        m_objClient = ConnectClient(ID)
    End Sub

    Friend Function Request(ByVal strMessage As String, ByVal enmReplyType As MessageTranslator.EventTypes) As RemoteStation.MessageReply
        Dim intID As Integer = MessageTranslator.GetRandomTransmissionID()
        Client.SendMessage(strMessage, intID, Date.Now)
        Assert.True(TwoStations.WaitUntil(Function() Replies.Contains(enmReplyType, intID)), "no " & enmReplyType.ToString)
        Return Replies(enmReplyType, intID)
    End Function

    ''' <summary>A client of the given station connected to this engine.</summary>
    Friend Function ConnectClient(ByVal intStationID As Integer) As StationClient
        Dim objClient As New StationClient(intStationID, Port)
        Assert.True(TwoStations.WaitUntil(Function() objClient.Station.Connected), "no connection to the engine")
        Return objClient
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_objClient IsNot Nothing Then m_objClient.Dispose()
        If m_objProcess IsNot Nothing AndAlso Not m_objProcess.HasExited Then
            m_objProcess.Kill()
            m_objProcess.WaitForExit(5000)
        End If
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

    Private Shared Sub WriteRegistryValues(ByVal strKeyFolder As String, ByVal strName As String, ByVal strType As String, ByVal strValue As String)
        Directory.CreateDirectory(strKeyFolder)
        Dim xmlValues As New Xml.Linq.XElement("values", New Xml.Linq.XElement("value", New Xml.Linq.XAttribute("name", strName), New Xml.Linq.XAttribute("type", strType), strValue))
        xmlValues.Save(Path.Combine(strKeyFolder, "values.xml"))
    End Sub

End Class

''' <summary>A client's connection to an engine, keeping every message it is sent as a reply.</summary>
Friend NotInheritable Class StationClient
    Implements IDisposable

    Friend ReadOnly Station As RemoteStation
    Friend ReadOnly Replies As New RemoteStation.MessageReplyCollection

    Friend Sub New(ByVal intStationID As Integer, ByVal intPort As Integer)
        Station = ConnectToEngine(intStationID, intPort, Replies)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Station.Connected Then Station.Disconnect()
    End Sub

End Class
