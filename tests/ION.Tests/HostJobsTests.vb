Imports System.IO
Imports System.IO.Compression
Imports ION_Engine
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The engine's jobs that need a Windows host: SQL Server databases, Exchange storage groups, System
''' State and Outlook files in a backup job, and restoring a database from such a backup. Each runs
''' through BackupProcess or BackupRestoreProcess on the stand-ins (SQL-DMO with its SQLDMO.txt,
''' the Exchange helper, Outlook, ntbackup), in its own engine working folder; and the
''' client's questions about the host, asked of a running engine.
''' </summary>
Public Class HostJobsTests
    Implements IDisposable

    Private ReadOnly m_objWorkingFolder As New EngineWorkingFolder
    ' A server of the SQL-DMO stand-in's setting, named for this test alone and removed after it.
    Private ReadOnly m_strSqlServer As String = "IONTEST-" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private Shared ReadOnly m_strSqlSetting As String = Path.Combine(Path.GetDirectoryName(GetType(SQLDMO.Database).Assembly.Location), "SQLDMO.txt")

    ' The central server's station the engine hands each run; nothing listens at its port, as when the server is down.
    Private ReadOnly m_rmsCentralServer As RemoteStation = New LocalStation(Net.IPAddress.Loopback, 0, 0, 131072, 262144, Nothing).CreateRemoteStation("127.0.0.1", GetFreePort(), 131072, 262144)

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveSqlServer(m_strSqlServer)
        m_objWorkingFolder.Dispose()
    End Sub

    ''' <summary>Takes the server out of the SQL-DMO stand-in's setting.</summary>
    Friend Shared Sub RemoveSqlServer(ByVal strServer As String)
        If File.Exists(m_strSqlSetting) Then
            Dim strLines As String() = File.ReadAllLines(m_strSqlSetting).Where(Function(s) Not s.StartsWith(strServer)).ToArray()
            If strLines.Length = 0 Then File.Delete(m_strSqlSetting) Else File.WriteAllLines(m_strSqlSetting, strLines)
        End If
    End Sub

    ''' <summary>
    ''' Two databases on one server, with the licence allowing SQL, must each end up backed up: the
    ''' index holds two rows, each row's file exists, and the record counts both as processed.
    ''' </summary>
    <Fact>
    Public Sub ASqlServerBackupWritesEachDatabasesBackupFileAndItsIndex()
        Dim objJob As BackupJob = MakeJob()
        ' Both databases are written to the SQL-DMO setting file and to the job's rows, in that
        ' order, so the index rows follow "Sales" then "Stock".
        AddSqlServer(objJob, m_strSqlServer, "Sales", "Stock")

        ' SQL is allowed and Exchange is not, so only the database part of the job runs.
        Dim strOperation As String = RunBackup(objJob, True, False)

        ' The index file sits in the operation folder returned by RunBackup. It is read back from
        ' disk, which is why RunBackup waits until the run's final save is done.
        Dim objIndex As New BackupDatabasesIndex(Path.Combine(strOperation, "DatabaseIndex.xml"), False)
        Assert.Equal(2, objIndex.Count)
        For i As Integer = 0 To 1
            ' CurrentRowPosition moves the index's row cursor, and Status, Database and
            ' DestinationPath then read from that row.
            objIndex.CurrentRowPosition = i
            Assert.Equal(BackupFilesIndex.FileIndexStatuses.BackedUp, objIndex.Status)
            ' The destination is relative to the operation folder: server, a dash, then the
            ' database. With the server "IONTEST-1a2b3c4d" and "Sales", it is "\SQL
            ' Server\IONTEST-1a2b3c4d-Sales.bak".
            Assert.Equal("\SQL Server\" & m_strSqlServer & "-" & objIndex.Database & ".bak", objIndex.DestinationPath)
            ' The written file's text names its database. This ties each index row to the file
            ' actually produced for it, not just to a path string.
            Assert.Contains("Database=" & objIndex.Database, File.ReadAllText(Path.Combine(strOperation, "SQL Server", m_strSqlServer & "-" & objIndex.Database & ".bak")))
        Next
        ' SQLProcessed counts databases, not servers, so one server with two databases gives 2.
        Assert.Equal(2, ReadRecord(strOperation).SQLProcessed)
    End Sub

    ''' <summary>
    ''' A user's stop while the first of two databases is backed up ends the run there, told once.
    ''' </summary>
    <Fact>
    Public Sub AStopDuringADatabaseBackupEndsTheRunOnceAndLeavesTheOtherDatabase()
        Dim objJob As BackupJob = MakeJob()
        AddSqlServer(objJob, m_strSqlServer, "Sales", "Stock")
        ' The process is built here rather than in RunBackup so its events can be hooked before
        ' the run starts. RunBackup then uses this process instead of making its own.
        Dim objProcess As New BackupProcess(Nothing, m_rmsCentralServer, objJob.ID)
        Dim intStops As Integer = 0
        ' Counts every BackupStoppedByUser raise; the test needs exactly one, however many steps
        ' notice the stop.
        AddHandler objProcess.BackupStoppedByUser, Sub(objStoppedJob As BackupJob, objStoppedRecord As BackupRecords) intStops += 1
        ' The stop is issued from inside SQLBackupStarted, so it lands while the first database
        ' ("Sales") is in progress. The handler stays attached, so if the run went on to "Stock",
        ' StopJob would be called again.
        AddHandler objProcess.SQLBackupStarted, Sub(strServer As String, strDatabase As String) objProcess.StopJob()

        Dim strOperation As String = RunBackup(objJob, True, False, objProcess)

        ' One notification, even though the run had a second database still to do.
        Assert.Equal(1, intStops)
        Assert.Equal(BackupRecords.JobRunStatuses.StoppedByUser, ReadRecord(strOperation).Status)
        ' Only "Stock" is checked: its file must be absent, proving the second database never
        ' started.
        Assert.False(File.Exists(Path.Combine(strOperation, "SQL Server", m_strSqlServer & "-Stock.bak")))
    End Sub

    ''' <summary>
    ''' Same two databases, but the licence refuses SQL: nothing is written, and the refusal is
    ''' counted once, not once per database.
    ''' </summary>
    <Fact>
    Public Sub AStationNotLicensedForSqlServerBacksUpNoDatabaseAndCountsAnError()
        Dim objJob As BackupJob = MakeJob()
        AddSqlServer(objJob, m_strSqlServer, "Sales", "Stock")

        Dim strOperation As String = RunBackup(objJob, False, False)

        Dim objRecord As BackupRecords = ReadRecord(strOperation)
        ' The run still ends as Completed; a refused part is an error in the record, not a failed
        ' run.
        Assert.Equal(BackupRecords.JobRunStatuses.Completed, objRecord.Status)
        Assert.Equal(0, objRecord.SQLProcessed)
        ' One error for the whole refused server, although two databases were listed.
        Assert.Equal(1, objRecord.Errors)
        ' Not even the "SQL Server" subfolder is created when the part is refused.
        Assert.False(Directory.Exists(Path.Combine(strOperation, "SQL Server")))
        ' The databases stay listed as pending, each with its own size (3 MB in the stand-in's setting).
        Dim objIndex As New BackupDatabasesIndex(Path.Combine(strOperation, "DatabaseIndex.xml"), False)
        For i As Integer = 0 To 1
            objIndex.CurrentRowPosition = i
            Assert.Equal(BackupFilesIndex.FileIndexStatuses.Pending, objIndex.Status)
            Assert.Equal(3 * 1024 * 1024L, objIndex.DatabaseSize)
        Next
    End Sub

    ''' <summary>
    ''' Backs up one database, restores it under a new name to its original server, and then checks
    ''' that a restore to a folder that is absent is recorded as stopped by error.
    ''' </summary>
    <Fact>
    Public Sub ADatabaseIsRestoredFromItsBackupUnderANewNameAndTheRestoreIsRecorded()
        Dim objJob As BackupJob = MakeJob()
        AddSqlServer(objJob, m_strSqlServer, "Sales")
        ' The backup runs first, so the .bak file named in the restore info exists before the
        ' restore starts.
        Dim strOperation As String = RunBackup(objJob, True, False)
        Dim objInfo As New DatabaseRestoreInfo
        ' The source name must match the database inside the backup. The destination name differs,
        ' so the restore creates a second database rather than overwriting "Sales".
        objInfo.SourceDatabaseName = "Sales"
        objInfo.DestinationServer = m_strSqlServer
        objInfo.DestinationDatabase = "Sales Copy"
        objInfo.PathToBackupFile = Path.Combine(strOperation, "SQL Server", m_strSqlServer & "-Sales.bak")
        objInfo.UseNTAuthentication = True
        Dim colInfo As New DatabaseRestoreInfoCollection
        colInfo.Add(objInfo)

        Dim objRestore As New BackupRestoreProcess(Nothing, m_rmsCentralServer, "Restore")
        ' No files are listed (an empty ArrayList); only the database in colInfo is restored, to
        ' its original location, so the alternate path is empty.
        objRestore.StartRestoreOfBackup(strOperation, New ArrayList, MessageTranslator.RestoreLocationOptions.Original, MessageTranslator.RestoreFileOptions.RestoreAll, "", colInfo)
        Dim dteEnd As Date = Date.Now.AddSeconds(30)
        ' The restore runs on its own; this polls IsFinished for up to 30 seconds. The assertion
        ' after the loop tells a timeout apart from a finished run.
        Do Until objRestore.IsFinished OrElse Date.Now > dteEnd
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(objRestore.IsFinished, "the restore did not end")

        Dim objRecord As New RestoreRecords
        ' The record is loaded by the ID of the restore operation the process created. Success
        ' means a row was found for it.
        Assert.Equal(BaseObj.ReturnValue.Success, objRecord.SetByID(objRestore.RestoreOp.ID))
        Assert.Equal(RestoreRecords.RestoreRecordStatuses.Completed, objRecord.Status)
        Dim objDatabases As New RestoreDatabases
        Assert.Equal(BaseObj.ReturnValue.Success, objDatabases.SetByRestoreRecordID(objRecord.ID))
        Assert.Equal(RestoreDatabases.RestoreDatabaseStatuses.SuccessfullyRestored, objDatabases.Status)
        ' The server's database list is read again from SQL-DMO; the new name must now be there
        ' beside the original.
        Assert.True(SqlServer.GetDatabasesFromSQLServer(m_strSqlServer, True, "", "").Contains("Sales Copy"))

        ' A restore to a folder that does not exist stops by error, and stays so recorded.
        Dim objFailed As New BackupRestoreProcess(Nothing, m_rmsCentralServer, "Restore")
        ' Alternate location, pointed at a "missing" folder under the operation folder that
        ' nothing creates. The same colInfo is reused, so only the location differs from the first
        ' restore.
        objFailed.StartRestoreOfBackup(strOperation, New ArrayList, MessageTranslator.RestoreLocationOptions.Alternate, MessageTranslator.RestoreFileOptions.RestoreAll, Path.Combine(strOperation, "missing"), colInfo)
        dteEnd = Date.Now.AddSeconds(30)
        Do Until objFailed.IsFinished OrElse Date.Now > dteEnd
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(objFailed.IsFinished, "the failed restore did not end")
        ' objRecord is reloaded by the second process's ID, so the status checked belongs to the
        ' failed restore.
        Assert.Equal(BaseObj.ReturnValue.Success, objRecord.SetByID(objFailed.RestoreOp.ID))
        Assert.Equal(RestoreRecords.RestoreRecordStatuses.StoppedByError, objRecord.Status)
    End Sub

    ''' <summary>
    ''' The licence allows Exchange but no ntbackup is on the PATH. The storage group is indexed as
    ''' skipped by error, the job still completes, and a differential child job inherits its
    ''' parent's storage groups.
    ''' </summary>
    <Fact>
    Public Sub AnExchangeBackupRunsNtbackupOnTheStorageGroupsAndRecordsItsOutcomeInTheExchangeIndex()
        Dim objJob As BackupJob = MakeJob()
        AddExchangeServer(objJob)

        ' Exchange is allowed and SQL is not; the job has no databases, so only the storage-group
        ' part runs.
        Dim strOperation As String = RunBackup(objJob, False, True)

        ' No ntbackup here: the run is recorded as failed for the group, and the job goes on to its end.
        Dim objIndex As New BackupExchangeIndex(Path.Combine(strOperation, "ExchangeIndex.xml"), False)
        ' One row: the single storage group added by AddExchangeServer.
        Assert.Equal(1, objIndex.Count)
        Assert.Equal("MAIL01", objIndex.ServerName)
        Assert.Equal("First Storage Group", objIndex.StorageGroup)
        Assert.Equal(BackupExchangeIndex.ExchangeIndexStatuses.SkippedDueToError, objIndex.Status)
        ' Only part of the message is matched, so added details such as a path or exit code don't
        ' break the test.
        Assert.Contains("did not successfully complete", objIndex.Message)
        Assert.Equal(BackupRecords.JobRunStatuses.Completed, ReadRecord(strOperation).Status)
        ' A storage group that was backed up is told to the client as completed.
        Assert.Equal(MessageTranslator.EventTypes.jbExchangeBackupCompleteNotification, MessageTranslator.DetermineMessageType(MessageTranslator.CreateExchangeBackupCompletedNotification("Host", "MAIL01", New ArrayList From {"First Storage Group"}, Date.Now, 5)))

        ' A differential job backs up the storage groups of the job it belongs to.
        Dim objChild As BackupJob = MakeJob("Host Differential")
        ' The child has no Exchange server rows of its own. Any server in its index can only come
        ' from the parent through ParentJobID.
        objChild.BackupType = Job.BackupTypes.Differential
        objChild.ParentJobID = objJob.ID
        ' Saved before the run, so the engine reads the type and parent link from the stored job.
        objChild.Save()
        ' The child has its own name, so it gets its own operation folder ("Host Differential")
        ' next to the parent's.
        Dim objChildIndex As New BackupExchangeIndex(Path.Combine(RunBackup(objChild, False, True), "ExchangeIndex.xml"), False)
        Assert.Equal("MAIL01", objChildIndex.ServerName)
    End Sub

    ''' <summary>
    ''' Here the licence allows SQL but not Exchange, so the storage group is refused with a fixed
    ''' message and no folder is made for it.
    ''' </summary>
    <Fact>
    Public Sub AStationNotLicensedForExchangeRecordsItsStorageGroupsAsSkippedByError()
        Dim objJob As BackupJob = MakeJob()
        AddExchangeServer(objJob)

        Dim strOperation As String = RunBackup(objJob, True, False)

        Dim objIndex As New BackupExchangeIndex(Path.Combine(strOperation, "ExchangeIndex.xml"), False)
        Assert.Equal(BackupExchangeIndex.ExchangeIndexStatuses.SkippedDueToError, objIndex.Status)
        ' The full text is compared, so any change to this message must be made here too.
        Assert.Equal("This station is not licensed for Exchange Server backups", objIndex.Message)
        Assert.False(Directory.Exists(Path.Combine(strOperation, "Exchange")))
    End Sub

    ''' <summary>
    ''' System State and Exchange are backed up by Windows' ntbackup, found on the PATH; here its stand-in
    ''' (stubs/ntbackup, beside the engine) writes the .bkf it is given and a log where ntbackup keeps its logs.
    ''' </summary>
    <Fact>
    Public Sub ASystemStateAndExchangeBackupRunNtbackupIntoTheOperationFolderAndReadItsLog()
        Dim objJob As BackupJob = MakeJob()
        AddFile(objJob, "System State")
        AddExchangeServer(objJob)
        ' PATH and XDG_DATA_HOME are process-wide, so both old values are kept and put back in the
        ' Finally below. Without that, later tests in the same process would find this ntbackup or
        ' this data folder.
        Dim strPreviousPath As String = Environment.GetEnvironmentVariable("PATH")
        Dim strPreviousData As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        ' The engine assembly's folder goes first on PATH, so the ntbackup placed there is found
        ' before any other.
        Environment.SetEnvironmentVariable("PATH", Path.GetDirectoryName(GetType(BackupJob).Assembly.Location) & Path.PathSeparator & strPreviousPath)
        ' The data-home variable is pointed inside the test's working folder. Whatever log is
        ' written under it stays there and is removed with the folder.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(m_objWorkingFolder.Folder, "data"))
        ' Declared outside the Try so the assertions after the Finally can use it.
        Dim strOperation As String
        Try
            strOperation = RunBackup(objJob, False, True)
        Finally
            Environment.SetEnvironmentVariable("PATH", strPreviousPath)
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", strPreviousData)
        End Try

        Dim objIndex As New BackupFilesIndex(Path.Combine(strOperation, "FileIndex.xml"), False)
        ' "System State" is a name the engine recognises, not a folder on disk; it is stored as
        ' the entry's source path as given.
        Assert.Equal("System State", objIndex.SourcePath)
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.BackedUp, objIndex.Status)
        ' The .bkf is written to a "System State" subfolder of the operation folder, and its text
        ' names this machine.
        Assert.Contains("System State of " & Environment.MachineName, File.ReadAllText(Path.Combine(strOperation, "System State", "System State.bkf")))
        Dim objExchangeIndex As New BackupExchangeIndex(Path.Combine(strOperation, "ExchangeIndex.xml"), False)
        Assert.Equal(BackupExchangeIndex.ExchangeIndexStatuses.Success, objExchangeIndex.Status)
        ' The storage group is found in the Exchange.bkf text as a path of server, store and
        ' group, with a trailing backslash.
        Assert.Contains("JET MAIL01\Microsoft Information Store\First Storage Group\", File.ReadAllText(Path.Combine(strOperation, "Exchange", "Exchange.bkf")))
    End Sub

    <Fact>
    Public Sub AnOutlookBackupZipsTheJobsStoresIntoTheOutlookFolder()
        ' The mail store is listed through a program row and its file rows, not through the job's
        ' file list, so the job itself stays without files.
        Dim objJob As BackupJob = MakeJob()
        Dim strStore As String = Path.Combine(m_objWorkingFolder.Folder, "Mail.pst")
        File.WriteAllText(strStore, "the mail store")
        Dim objPrograms As New JobPrograms(Nothing)
        objPrograms.Add()
        objPrograms.JobID = objJob.ID
        objPrograms.Program = JobPrograms.Programs.Outlook
        ' Close is attempted and restart is not.
        objPrograms.AttemptClose = True
        objPrograms.AttemptRestart = False
        objPrograms.Status = JobPrograms.JobProgramStatuses.Active
        objPrograms.Save()
        Dim objFiles As New ProgramFiles(Nothing)
        objFiles.Add()
        ' The file row points at the program row by its ID, read after that row's Save. This is
        ' why the program is saved before the file row is filled in.
        objFiles.ProgramID = objPrograms.ID
        objFiles.Path = strStore
        objFiles.Status = ProgramFiles.ProgramFileStatuses.Included
        objFiles.Save()

        ' Neither SQL nor Exchange is allowed; the program part needs neither.
        Dim strOperation As String = RunBackup(objJob, False, False)

        Dim objIndex As New BackupFilesIndex(Path.Combine(strOperation, "FileIndex.xml"), False)
        Assert.Equal(1, objIndex.Count)
        ' The entry is typed as an Outlook file rather than an ordinary file.
        Assert.Equal(BackupFilesIndex.FileTypes.OutlookFile, objIndex.Type)
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.BackedUp, objIndex.Status)
        ' The archive is the store's file name plus ".zip" in an "Outlook" subfolder. Its first
        ' entry must hold the original text unchanged.
        Using objZip As ZipArchive = ZipFile.OpenRead(Path.Combine(strOperation, "Outlook", "Mail.pst.zip"))
            Using objReader As New StreamReader(objZip.Entries(0).Open())
                Assert.Equal("the mail store", objReader.ReadToEnd())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The client's questions about the host while it sets up a job, asked of a running engine over
    ''' its connection and answered from this machine and the stand-ins.
    ''' </summary>
    <Fact>
    Public Sub AClientAsksTheEngineAboutItsHostAndReadsTheAnswers()
        ' The job made here is only needed to write the server and its one database. The engine's
        ' later answers list exactly "Sales".
        AddSqlServer(MakeJob(), m_strSqlServer, "Sales")
        ' The folder holds one subfolder and one file before the listing is asked for.
        Dim strFolder As String = Path.Combine(m_objWorkingFolder.Folder, "data")
        Directory.CreateDirectory(Path.Combine(strFolder, "sub"))
        File.WriteAllText(Path.Combine(strFolder, "a.txt"), "a")

        ' Disposing the engine stops it and restores the registry port, even when an assertion
        ' below fails.
        Using objEngine As New RunningEngine
            Assert.True(MessageTranslator.GetPathExistsReply(objEngine.Ask(MessageTranslator.CreatePathExistsRequest(strFolder), MessageTranslator.EventTypes.xoPathExistsReply)).blnExists)
            Dim stcDrives As MessageTranslator.DriveInfo() = MessageTranslator.GetGetDrivesReply(objEngine.Ask(MessageTranslator.CreateGetDrivesRequest(), MessageTranslator.EventTypes.xoDrivesReply))
            ' At least one drive must be the root "/" with a positive size.
            Assert.Contains(stcDrives, Function(d) d.strPath = "/" AndAlso d.lngSize > 0)
            Dim stcEntries As MessageTranslator.FolderAndFileInfo() = MessageTranslator.GetSubFolderAndFileReply(objEngine.Ask(MessageTranslator.CreateSubFoldersAndFilesRequest(strFolder), MessageTranslator.EventTypes.xoGetSubFolderAndFilesReply))
            ' The listing returns folders before files; the order is compared as well as the
            ' names.
            Assert.Equal({"sub", "a.txt"}, stcEntries.Select(Function(e) Path.GetFileName(e.strPath)).ToArray())
            Assert.Equal({False, True}, stcEntries.Select(Function(e) e.blnIsFile).ToArray())
            ' Written only after the listing, so the listing saw two entries, but the size request
            ' below includes this file.
            File.WriteAllText(Path.Combine(strFolder, "sub", "b.txt"), "bbb")
            Dim stcFolderSize As MessageTranslator.xoGetFolderSizeReply = MessageTranslator.GetGetFolderSizeReply(objEngine.Ask(MessageTranslator.CreateGetFolderSizeRequest(strFolder), MessageTranslator.EventTypes.xoGetFolderSizeReply))
            ' Folder size counts subfolders: "a" (1 byte) plus "bbb" (3 bytes) gives 4 bytes in 2
            ' files.
            Assert.Equal({4L, 2L}, {stcFolderSize.lngSize, stcFolderSize.lngNumberOfFiles})
            Assert.Equal(3L, MessageTranslator.GetGetFileSizeReply(objEngine.Ask(MessageTranslator.CreateGetFileSizeRequest(Path.Combine(strFolder, "sub", "b.txt")), MessageTranslator.EventTypes.xoGetFileSizeReply)).lngSize)

            Assert.True(MessageTranslator.GetSQLokReply(objEngine.Ask(MessageTranslator.CreateSQLokRequest(), MessageTranslator.EventTypes.xoSQLokReply)).blnAvailable)
            ' The instance list comes from the SQL-DMO setting file, so it holds this test's
            ' unique server name.
            Assert.Contains(m_strSqlServer, MessageTranslator.GetSQLAvailableInstancesReply(objEngine.Ask(MessageTranslator.CreateSQLAvailableInstancesRequest(), MessageTranslator.EventTypes.xoSQLAvailableInstancesReply)).Cast(Of String)())
            ' Windows login, so the user and password are empty.
            Dim stcDatabases As MessageTranslator.xoSQLDatabasesReply = MessageTranslator.GetSQLDatabaseReply(objEngine.Ask(MessageTranslator.CreateSQLDatabaseRequest(m_strSqlServer, "", "", True), MessageTranslator.EventTypes.xoSQLDatabasesReply))
            Assert.True(stcDatabases.blnSuccess)
            Assert.Equal({"Sales"}, stcDatabases.arlDBs.Cast(Of String)().ToArray())

            Assert.True(MessageTranslator.GetOutlookStorePathsReply(objEngine.Ask(MessageTranslator.CreateOutlookStorePathsRequest(), MessageTranslator.EventTypes.xoOutlookStorePathsReply)).blnSuccess)
            ' No Exchange server in the stand-in's setting: the answer says so. Then this machine is listed with two groups.
            Dim stcExchange As MessageTranslator.xoExchangeStorageGroupsReply = MessageTranslator.GetExchangeStorageGroupsReply(objEngine.Ask(MessageTranslator.CreateExchangeStorageGroupsRequest(), MessageTranslator.EventTypes.xoExchangeStorageGroupsReply))
            ' The first ask happens before the storage-group file below exists.
            Assert.False(stcExchange.blnSuccess)
            Assert.Equal("Could not connect to Exchange server", stcExchange.strMsg)
            Dim strExchangeSetting As String = Path.Combine(Path.GetDirectoryName(GetType(ExchangeBackerUpper).Assembly.Location), "ExchangeBackerUpper.txt")
            ' Each line is the machine name, a tab, and a group name. The reply lists the groups
            ' in file order.
            File.WriteAllText(strExchangeSetting, Environment.MachineName & vbTab & "First Storage Group" & Environment.NewLine & Environment.MachineName & vbTab & "Second Storage Group" & Environment.NewLine)
            Try
                ' Ask removes a reply once read, so this second request of the same type waits for
                ' a fresh answer rather than returning the first one.
                stcExchange = MessageTranslator.GetExchangeStorageGroupsReply(objEngine.Ask(MessageTranslator.CreateExchangeStorageGroupsRequest(), MessageTranslator.EventTypes.xoExchangeStorageGroupsReply))
            Finally
                ' Deleted even if the ask fails, so no other test sees these storage groups.
                File.Delete(strExchangeSetting)
            End Try
            Assert.True(stcExchange.blnSuccess)
            Assert.Equal({"First Storage Group", "Second Storage Group"}, stcExchange.arlPaths.Cast(Of String)().ToArray())
        End Using
    End Sub

    ''' <summary>Runs the job as the engine does, with the licence and its SQL and Exchange permissions as given.</summary>
    Private Function RunBackup(ByVal objJob As BackupJob, ByVal blnAllowSql As Boolean, ByVal blnAllowExchange As Boolean, Optional ByVal objProcess As BackupProcess = Nothing) As String
        ' The settings are saved before every run, so each test's SQL and Exchange permissions
        ' replace the previous test's. The licence is always set as registered and licensed.
        Dim objSettings As New GlobalSettings
        objSettings.LicenseState = GlobalSettings.LicenseStates.Licensed
        objSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredServer
        objSettings.AllowSQLServer = blnAllowSql
        objSettings.AllowExchange = blnAllowExchange
        objSettings.Save()

        ' As the engine does, the run is handed the central server's station; here it is never reached.
        If objProcess Is Nothing Then objProcess = New BackupProcess(Nothing, m_rmsCentralServer, objJob.ID)
        ' The job runs in the background, and this method polls until it ends or 60 seconds pass.
        objProcess.StartJobAsync()
        Dim dteEnd As Date = Date.Now.AddSeconds(60)
        ' The outcome events set IsFinished before the run's last step saves the indexes; it ends when it no longer runs.
        Do Until (objProcess.IsFinished AndAlso Not objProcess.IsRunning) OrElse Date.Now > dteEnd
            Threading.Thread.Sleep(100)
        Loop
        ' After a timeout the loop exits with IsRunning still true, and this assertion fails.
        Assert.False(objProcess.IsRunning, "the backup did not end")
        ' The operation folder is the job's destination joined with its name. Every index and
        ' record read by the tests is under it.
        Return Path.Combine(objJob.Destination, objJob.Name)
    End Function

    ''' <summary>
    ''' Loads the run's record from the BackupRecord.xml written into the operation folder.
    ''' </summary>
    Private Shared Function ReadRecord(ByVal strOperation As String) As BackupRecords
        Dim objRecord As New BackupRecords
        objRecord.SetFromFile(Path.Combine(strOperation, "BackupRecord.xml"))
        Return objRecord
    End Function

    ''' <summary>
    ''' Adds one included path to the job, with subfolders.
    ''' </summary>
    Private Shared Sub AddFile(ByVal objJob As BackupJob, ByVal strPath As String)
        Dim objFiles As New JobFiles
        objFiles.Add()
        objFiles.JobID = objJob.ID
        objFiles.Path = strPath
        objFiles.IncludeSubFolders = True
        objFiles.Status = JobFiles.JobFileStatus.Included
        objFiles.Save()
    End Sub

    ''' <summary>The job's Exchange server MAIL01 with its storage group.</summary>
    Private Shared Sub AddExchangeServer(ByVal objJob As BackupJob)
        ' The server row is saved first; the storage-group row then refers to it through the
        ' server's ID.
        Dim objServer As New JobExchangeServers(Nothing)
        objServer.Add()
        objServer.JobID = objJob.ID
        objServer.ServerName = "MAIL01"
        objServer.Status = JobExchangeServers.JobDatabaseServerStatus.Active
        objServer.Save()
        Dim objGroups As New ExchangeStorageGroups(Nothing)
        objGroups.Add()
        objGroups.ExchangeServerID = objServer.ID
        objGroups.Name = "First Storage Group"
        objGroups.Save()
    End Sub

    ''' <summary>The job's SQL Server (Windows login) with the given databases; the stand-in's setting knows them.</summary>
    Friend Shared Sub AddSqlServer(ByVal objJob As BackupJob, ByVal strServer As String, ByVal ParamArray strDatabases As String())
        ' Each database adds one line: server, tab, database, tab, "3". AppendAllText creates the
        ' file if needed. The "3" is read back as a size of 3 × 1024 × 1024 = 3145728 bytes.
        For Each strDatabase As String In strDatabases
            File.AppendAllText(m_strSqlSetting, strServer & vbTab & strDatabase & vbTab & "3" & Environment.NewLine)
        Next
        Dim objServer As New JobDatabaseServers(Nothing)
        objServer.Add()
        objServer.JobID = objJob.ID
        objServer.ServerName = strServer
        objServer.UserName = ""
        objServer.Password = ""
        ' Windows authentication with an empty user name and password; the restore test also sets
        ' UseNTAuthentication.
        objServer.AuthenticationType = JobDatabaseServers.ServerAuthenticationTypes.Windows
        objServer.Status = JobDatabaseServers.JobExchangeServerStatuses.Active
        objServer.Save()
        Dim objDatabases As New ServerDatabases(Nothing)
        ' One collection object gets a row per database, and all rows are saved after the loop
        ' with a single Save.
        For Each strDatabase As String In strDatabases
            objDatabases.Add()
            objDatabases.DatabaseServerID = objServer.ID
            objDatabases.Name = strDatabase
            objDatabases.Status = ServerDatabases.ServerDatabaseStatus.Active
        Next
        objDatabases.Save()
    End Sub

    ''' <summary>A full backup job with no files, zipping into an operation folder named after it (a job is saved under its name).</summary>
    Private Function MakeJob(Optional ByVal strName As String = "Host") As BackupJob
        ' Each job gets a "backups" destination inside the test's working folder. It is full, zip,
        ' overwrite, and starts now, so RunBackup can start it at once.
        Return MakeBackupJob(strName, Path.Combine(m_objWorkingFolder.Folder, "backups"), "[Job Name]", Job.ProcessTypes.Overwrite, MessageTranslator.OutputFileTypes.Zip, Date.Now, Job.BackupTypes.Full, 0)
    End Function

End Class

''' <summary>
''' The engine service started on the test's working folder with the central server's stand-in, and a
''' client station connected to it as the client program connects; stopped when disposed.
''' </summary>
Friend NotInheritable Class RunningEngine
    Implements IDisposable

    Private Const m_strSETTINGS_KEY As String = "SOFTWARE\TalroTix\ION\Settings"
    Private Const m_strSERVICE_PORT_VALUE As String = "Service Port"

    ''' <summary>
    ''' The engine's previous port value, or Nothing if it had none, kept so Dispose can put the
    ''' registry back as it was.
    ''' </summary>
    Private ReadOnly m_objPreviousServicePort As Object
    Private ReadOnly m_objServer As CentralServer.CentralServerStation
    Private ReadOnly m_objEngine As New Global.ION_Engine.ION_Engine
    ''' <summary>
    ''' Collects the replies that arrive from the engine; Ask reads and removes them by reply type.
    ''' </summary>
    Private ReadOnly m_colReplies As New RemoteStation.MessageReplyCollection
    Private ReadOnly m_rmsEngine As RemoteStation

    Friend Sub New()
        Dim intEnginePort As Integer = GetFreePort()
        ' The engine's port is written to the registry before StartEngine. The same port is given
        ' to ConnectToEngine below.
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strSETTINGS_KEY)
            m_objPreviousServicePort = objKey.GetValue(m_strSERVICE_PORT_VALUE)
            objKey.SetValue(m_strSERVICE_PORT_VALUE, intEnginePort)
        End Using
        ' The central server gets its own free port and a fresh temporary folder, so runs never
        ' share its files.
        m_objServer = New CentralServer.CentralServerStation(GetFreePort(), Path.Combine(Path.GetTempPath(), "ion-cs-" & Guid.NewGuid().ToString("N")))
        Dim objSettings As New GlobalSettings
        ' The server's port is saved before the engine starts, so the engine is set up with the
        ' port this server listens on.
        objSettings.ServerPort = m_objServer.Port
        objSettings.Save()
        ' The server is started before the engine, so it is already listening when the engine
        ' starts.
        m_objServer.Start()
        m_objEngine.StartEngine()

        m_rmsEngine = ConnectToEngine(0, intEnginePort, m_colReplies)
        ' Waits up to 20 seconds for the connection to come up; the assertion after the loop
        ' reports a failure to connect.
        Dim dteEnd As Date = Date.Now.AddSeconds(20)
        Do Until m_rmsEngine.Connected OrElse Date.Now > dteEnd
            Threading.Thread.Sleep(50)
        Loop
        Assert.True(m_rmsEngine.Connected, "the client could not connect to the engine")
    End Sub

    ''' <summary>Sends a request and returns the reply of the given type that comes back, as the client waits for it.</summary>
    Friend Function Ask(ByVal strRequest As String, ByVal enmReply As MessageTranslator.EventTypes) As String
        m_rmsEngine.SendMessage(strRequest)
        Dim dteEnd As Date = Date.Now.AddSeconds(20)
        ' Polls for up to 20 seconds for a reply of the requested type; replies of other types are
        ' left in the collection.
        Do Until m_colReplies.Contains(enmReply) OrElse Date.Now > dteEnd
            Threading.Thread.Sleep(50)
        Loop
        Assert.True(m_colReplies.Contains(enmReply), "no " & enmReply.ToString)
        Dim strReply As String = m_colReplies(enmReply).Message
        ' The reply is removed once read, so a later Ask of the same type cannot return a stale
        ' answer.
        m_colReplies.Remove(enmReply)
        Return strReply
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The client disconnects first, and only if it is still connected, before the server and
        ' engine are stopped.
        If m_rmsEngine.Connected Then m_rmsEngine.Disconnect()
        m_objServer.Stop()
        m_objEngine.StopEngine(MessageTranslator.IOClosedByReasons.User, False)
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strSETTINGS_KEY)
            ' If there was no value before, it is deleted; with False as the second argument,
            ' DeleteValue does not throw when the value is missing. Otherwise the old value is
            ' written back.
            If m_objPreviousServicePort Is Nothing Then
                objKey.DeleteValue(m_strSERVICE_PORT_VALUE, False)
            Else
                objKey.SetValue(m_strSERVICE_PORT_VALUE, m_objPreviousServicePort)
            End If
        End Using
    End Sub

End Class
