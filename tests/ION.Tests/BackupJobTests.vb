Imports System.IO
Imports ION_Engine
Imports Xunit

''' <summary>
''' The engine's file backup job as the scheduler runs it, and the rules it rests on: what an
''' incremental run takes, the global exclude rules, a missing path, the commands before and after,
''' the purge after a backup, a pause, a resume and a stop.
''' Each test has its own working folder, and so its own station database.
''' </summary>
Public Class BackupJobTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test gets a fresh working
    ''' folder, and MakeFolder, MakeJob and the CentralServerUpdates path all build under it.
    ''' </summary>
    Private ReadOnly m_objWorkingFolder As New EngineWorkingFolder
    ''' <summary>
    ''' Field initializers run in declaration order, so this reads the folder of the object created
    ''' on the line above; putting this field first would read from Nothing.
    ''' </summary>
    Private ReadOnly m_strRoot As String = m_objWorkingFolder.Folder

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit calls Dispose once the test on this instance ends, so the working folder is
        ' released whether the test passed or failed.
        m_objWorkingFolder.Dispose()
    End Sub

    ''' <summary>
    ''' The engine started on its own working folder, licensed as a registered station's database
    ''' has it, with the central server's stand-in: the client's Run Now (jo_run_now) makes its
    ''' scheduler back up a job of two folders with an excluded pattern, and the central server
    ''' hears of the start and the completion; an hourly job last run an hour ago runs too.
    ''' </summary>
    <Fact>
    Public Sub TheEnginesSchedulerBacksUpAJobSetToRunNowAndAnHourlyJobThatIsDue()
        Dim objJob As BackupJob = MakeJob("Docs", Job.BackupTypes.Full, 0, MakeFolder("docs", "a.txt", "b.tmp"), MakeFolder("photos", "p.jpg"))
        Dim objRule As New JobExcludeRules
        ' Add comes first to open a new row; the fields set after it go into that row, and Save
        ' writes it. JobCommands and GlobalExcludeRules below follow the same order.
        objRule.Add()
        objRule.JobID = objJob.ID
        objRule.Rule = JobExcludeRules.JobFilterRules.EndsWith
        objRule.Value = ".tmp"
        objRule.Save()
        ' Zipped with AES and a password, each copy verified against its source.
        objJob.Encryption = Dart.PowerTCP.Zip.Encryption.AES256
        objJob.Password = "s3cret"
        objJob.VerificationMode = Job.VerificationModes.AllFiles
        objJob.RunNow = True
        objJob.Save()
        ' An hourly job is due when the minute of its last run comes round again.
        If Date.Now.Second > 50 Then Threading.Thread.Sleep((61 - Date.Now.Second) * 1000)
        Dim objHourly As BackupJob = MakeJob("Hourly", Job.BackupTypes.Full, 0, MakeFolder("mail", "m.txt"))
        objHourly.Scheduled = True
        objHourly.ScheduleType = Job.ScheduleTypes.Hourly
        objHourly.ScheduleInterval = 1
        objHourly.Sunday = True : objHourly.Monday = True : objHourly.Tuesday = True : objHourly.Wednesday = True
        objHourly.Thursday = True : objHourly.Friday = True : objHourly.Saturday = True
        objHourly.LastRan = Date.Now.AddHours(-1)
        objHourly.Save()
        Dim objServer As New CentralServer.CentralServerStation(GetFreePort(), Path.Combine(m_strRoot, "CentralServerUpdates"))
        Dim objSettings As New GlobalSettings
        ' Two free ports, one for the engine's own service and one for the central server, so that
        ' neither clashes with another test or process.
        objSettings.ServicePort = GetFreePort()
        objSettings.ServerPort = objServer.Port
        objSettings.RegistrationState = GlobalSettings.RegistrationStates.Registered
        objSettings.LicenseState = GlobalSettings.LicenseStates.Licensed
        objSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation
        objSettings.Save()

        ' The server is started before the engine, so it already listens by the time the engine
        ' can report the run.
        objServer.Start()
        Dim objEngine As New Global.ION_Engine.ION_Engine
        Dim objRecord As New BackupRecords
        Dim objHourlyRecord As New BackupRecords
        Try
            objEngine.StartEngine()
            ' The 30-second cap ends the wait even when a run never finishes; the assertions below
            ' then fail instead of the test hanging.
            Dim dteEnd As Date = Date.Now.AddSeconds(30)
            ' SetToMostRecentRun succeeds only once a run record exists, and the status check
            ' waits past InProgress. AndAlso loads the hourly record only after the first job's
            ' record qualifies.
            Do Until (objRecord.SetToMostRecentRun(objJob.ID) = BaseObj.ReturnValue.Success AndAlso objRecord.Status <> BackupRecords.JobRunStatuses.InProgress AndAlso _
                      objHourlyRecord.SetToMostRecentRun(objHourly.ID) = BaseObj.ReturnValue.Success AndAlso objHourlyRecord.Status <> BackupRecords.JobRunStatuses.InProgress) OrElse Date.Now > dteEnd
                Threading.Thread.Sleep(100)
            Loop
            ' The extra half second leaves room for the index to be saved after the end is told,
            ' as RunBackupWait's comment explains, before ReadIndex opens it.
            Threading.Thread.Sleep(500)
        Finally
            ' This sits in Finally so that an exception in the wait still stops the engine and
            ' frees both ports.
            objEngine.StopEngine(MessageTranslator.IOClosedByReasons.User, False)
            objServer.Stop()
        End Try

        Assert.Equal(BackupRecords.JobRunStatuses.Completed, objRecord.Status)
        ' Worked: a.txt, b.tmp and p.jpg are found; b.tmp ends with ".tmp" and is skipped, which
        ' leaves 2 processed, and with AllFiles both are verified.
        Assert.Equal(2, objRecord.FilesProcessed)
        Assert.Equal(2, objRecord.VerifiedFiles)
        Assert.Equal(0, objRecord.VerificationFailures)
        Assert.Equal(BackupRecords.JobRunStatuses.Completed, objHourlyRecord.Status)
        ' ReadIndex keys by bare file name, so names must differ across all the folders of one
        ' job.
        Dim htStatus As Hashtable = ReadIndex(objRecord.Destination)
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.BackedUp, htStatus("p.jpg"))
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose, htStatus("b.tmp"))
        Assert.True(File.Exists(Path.Combine(objRecord.Destination, "BackupRecord.xml")))
        Assert.False(New BackupJob(objJob.ID).RunNow)
        Dim lstTypes As New List(Of MessageTranslator.EventTypes)
        ' Each raw message is classified, and the test only asks that both notifications appear,
        ' in any order.
        For Each strMessage As String In objServer.Received
            lstTypes.Add(MessageTranslator.DetermineMessageType(strMessage))
        Next
        Assert.Contains(MessageTranslator.EventTypes.BackupInitiatedNotification, lstTypes)
        Assert.Contains(MessageTranslator.EventTypes.BackupCompletedNotification2, lstTypes)
    End Sub

    <Fact>
    Public Sub AnIncrementalRunTakesOnlyChangedAndNewFilesMarksRemovedOnesAndLeavesOutTheGlobalRulesMatches()
        Dim strDocs As String = MakeFolder("docs", "a.txt", "b.txt", "c.log")
        Dim strMail As String = MakeFolder("mail", "m.txt", "old.txt")
        Dim objGlobalRule As New GlobalExcludeRules
        objGlobalRule.Add()
        objGlobalRule.Rule = GlobalExcludeRules.FilterRules.EndsWith
        objGlobalRule.Value = ".LOG"
        objGlobalRule.Save()
        Dim objFull As BackupJob = MakeJob("Full", Job.BackupTypes.Full, 0, strDocs, strMail)
        Assert.Equal(BackupRecords.JobRunStatuses.Completed, RunBackup(objFull.ID).Status)

        File.WriteAllText(Path.Combine(strDocs, "b.txt"), "b changed")
        ' MakeFolder set every time an hour back, so moving b.txt a minute ahead makes it differ
        ' from the full run's copy even within the same second.
        File.SetLastWriteTime(Path.Combine(strDocs, "b.txt"), Date.Now.AddMinutes(1))
        File.WriteAllText(Path.Combine(strMail, "n.txt"), "new")
        File.Delete(Path.Combine(strMail, "old.txt"))
        ' No folders are given; as MakeJob's summary says, the child takes its parent's folders.
        Dim objIncremental As BackupJob = MakeJob("Incr", Job.BackupTypes.Incremental, objFull.ID)
        Dim objRecord As BackupRecords = RunBackup(objIncremental.ID)

        Assert.Equal(BackupRecords.JobRunStatuses.Completed, objRecord.Status)
        Dim htStatus As Hashtable = ReadIndex(objRecord.Destination)
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.NotChanged, htStatus("a.txt"))
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.BackedUp, htStatus("b.txt"))
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.BackedUp, htStatus("n.txt"))
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.NotChanged, htStatus("m.txt"))
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose, htStatus("c.log"))
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.Deleted, htStatus("old.txt"))
        ' Worked: a.txt, b.txt, c.log, m.txt, n.txt and old.txt give 6 rows, since the deleted and
        ' skipped files keep rows of their own.
        Assert.Equal(6, New BackupFilesIndex(Path.Combine(objRecord.Destination, "FileIndex.xml"), False).Count)
        ' Only b.txt (changed) and n.txt (new) are copied, which gives 2.
        Assert.Equal(2, objRecord.FilesProcessed)

        ' The next incremental run chains on this one: nothing changed, nothing is copied.
        Threading.Thread.Sleep(1100)
        objRecord = RunBackup(objIncremental.ID)
        Assert.Equal(0, objRecord.FilesProcessed)
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.NotChanged, ReadIndex(objRecord.Destination)("a.txt"))
    End Sub


    <Fact>
    Public Sub AMissingIncludedPathIsAnErrorInARowOfItsOwnAndTheOtherFilesAreBackedUp()
        Dim objJob As BackupJob = MakeJob("Daily", Job.BackupTypes.Full, 0, MakeFolder("docs", "a.txt", "b.txt"), Path.Combine(m_strRoot, "gone"))

        Dim objRecord As BackupRecords = RunBackup(objJob.ID)

        Dim htStatus As Hashtable = ReadIndex(objRecord.Destination)
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.BackedUp, htStatus("a.txt"))
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.BackedUp, htStatus("b.txt"))
        ' The key is "gone" because ReadIndex keeps only the last part of the missing folder's
        ' path.
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.SkippedDueToError, htStatus("gone"))
        Assert.Equal(1, objRecord.Errors)
    End Sub

    <Fact>
    Public Sub APreCommandRunsBeforeTheFilesAreGatheredAndAPostCommandAfterTheyAreCopied()
        Dim strDocs As String = MakeFolder("docs", "a.txt")
        Dim strBackups As String = Path.Combine(m_strRoot, "backups")
        Dim objJob As BackupJob = MakeJob("Daily", Job.BackupTypes.Full, 0, strDocs)
        Dim objCommands As New JobCommands
        ' The Post row is saved before the Pre row, so the test shows that the type, not the order
        ' of the rows, decides when each command runs.
        For Each objCommand As Object() In New Object() {
                New Object() {JobCommands.JobCommandTypes.Post, "find . -name '*.zip' > ../copied.txt", strBackups},
                New Object() {JobCommands.JobCommandTypes.Pre, "echo dump > dump.sql", strDocs}}
            objCommands.Add()
            objCommands.JobID = objJob.ID
            objCommands.Type = CType(objCommand(0), JobCommands.JobCommandTypes)
            ' Both commands run through /bin/sh -c, so the station needs a POSIX shell; the
            ' command text is wrapped in double quotes as one argument.
            objCommands.Command = "/bin/sh"
            objCommands.Arguments = "-c """ & CStr(objCommand(1)) & """"
            objCommands.WorkingPath = CStr(objCommand(2))
            objCommands.Timeout = 30
            objCommands.Save()
        Next

        Dim objRecord As BackupRecords = RunBackup(objJob.ID)

        ' dump.sql exists only because the Pre command ran in docs before the files were gathered.
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.BackedUp, ReadIndex(objRecord.Destination)("dump.sql"))
        ' The Post command ran in backups and wrote ../copied.txt, which is the test's root
        ' folder.
        Dim strCopied As String = File.ReadAllText(Path.Combine(m_strRoot, "copied.txt"))
        Assert.Contains("a.txt.zip", strCopied)
        Assert.Contains("dump.sql.zip", strCopied)
    End Sub

    <Fact>
    Public Sub PurgeByCountKeepsTheNewestCopiesOfTheJob()
        Dim objJob As BackupJob = MakeJob("Daily", Job.BackupTypes.Full, 0, MakeFolder("docs", "a.txt"))
        ' With two copies kept, the third run should delete the first run's folder.
        objJob.PurgeRule = Job.PurgeRules.ByCount
        objJob.PurgeValue = 2
        objJob.Save()
        Dim strFirst As String = RunBackup(objJob.ID).Destination
        Threading.Thread.Sleep(1100)
        RunBackup(objJob.ID)
        Threading.Thread.Sleep(1100)
        Dim strThird As String = RunBackup(objJob.ID).Destination

        Assert.False(Directory.Exists(strFirst))
        ' TrimEnd strips a trailing separator so that GetDirectoryName gives the backups folder
        ' rather than the run folder itself; two run folders should be left in it.
        Assert.Equal(2, Directory.GetDirectories(Path.GetDirectoryName(strThird.TrimEnd(Path.DirectorySeparatorChar))).Length)
        Dim objRecords As New BackupRecords
        objRecords.SetByJobID(objJob.ID)
        ' The last row is expected to be the first run: its record stays, with a PurgeDate set,
        ' while its folder is gone.
        objRecords.CurrentRowPosition = objRecords.Count - 1
        Assert.Equal(strFirst, objRecords.Destination)
        Assert.NotEqual(New Date, objRecords.PurgeDate)
    End Sub

    <Fact>
    Public Sub PurgeByDateDeletesTheRunsStartedBeforeTheCutoff()
        Dim objJob As BackupJob = MakeJob("Daily", Job.BackupTypes.Full, 0, MakeFolder("docs", "a.txt"))
        Dim objOld As BackupRecords = RunBackup(objJob.ID)
        objOld.StartTime = Date.Now.AddDays(-10)
        objOld.Save()
        objJob.PurgeRule = Job.PurgeRules.ByDate
        objJob.PurgeValue = 7
        objJob.Save()
        Threading.Thread.Sleep(1100)
        Dim strNew As String = RunBackup(objJob.ID).Destination

        Assert.False(Directory.Exists(objOld.Destination))
        Assert.True(File.Exists(Path.Combine(strNew, "BackupRecord.xml")))
    End Sub

    <Fact>
    Public Sub APausedRunCopiesNothingUntilResumedAndAStopEndsItOnceAsStoppedByUser()
        Dim objJob As BackupJob = MakeJob("Daily", Job.BackupTypes.Full, 0, MakeFolder("docs", "a.txt", "b.txt"))
        ' No central server station is given here, unlike in RunBackup.
        Dim objProcess As New BackupProcess(Nothing, Nothing, objJob.ID)
        Dim intStops As Integer = 0
        ' Counting the events checks that a stop is reported exactly once.
        AddHandler objProcess.BackupStoppedByUser, Sub(objStoppedJob As BackupJob, objStoppedRecord As BackupRecords) intStops += 1
        ' The user stops the run once its first file is copied.
        AddHandler objProcess.FileProcessed, Sub(s1 As String, s2 As String, l1 As Long, l2 As Long, d1 As Date, d2 As Date, l3 As Long) objProcess.StopJob()
        ' The pause is set before the start, so the run should gather its files but copy none.
        objProcess.PauseRequested = True
        License()
        objProcess.StartJobAsync()
        Dim dteEnd As Date = Date.Now.AddSeconds(30)
        ' TotalFiles above 0 shows that gathering is done; the wait is capped at 30 seconds.
        Do Until (objProcess.BackupRecord IsNot Nothing AndAlso objProcess.BackupRecord.TotalFiles > 0) OrElse Date.Now > dteEnd
            Threading.Thread.Sleep(50)
        Loop
        ' The 700 ms leave time for a copy to happen if the pause were ignored, and FilesProcessed
        ' must still be 0 after it.
        Threading.Thread.Sleep(700)
        Assert.False(objProcess.IsFinished)
        Assert.Equal(0, objProcess.BackupRecord.FilesProcessed)

        objProcess.PauseRequested = False
        ' The same process is waited on and not started again, since RunBackupWait only waits.
        Dim objRecord As BackupRecords = RunBackupWait(objJob.ID, objProcess)

        Assert.Equal(BackupRecords.JobRunStatuses.StoppedByUser, objRecord.Status)
        ' The stop comes from the FileProcessed handler after the first copy, so the record shows
        ' 1.
        Assert.Equal(1, objRecord.FilesProcessed)
        Assert.Equal(1, intStops)
    End Sub

    Private Function MakeFolder(ByVal strName As String, ByVal ParamArray strFiles As String()) As String
        Dim strFolder As String = Path.Combine(m_strRoot, strName)
        Directory.CreateDirectory(strFolder)
        For Each strFile As String In strFiles
            ' The content names both the file and its folder, so every file's text differs.
            File.WriteAllText(Path.Combine(strFolder, strFile), strFile & " in " & strName)
            File.SetLastWriteTime(Path.Combine(strFolder, strFile), Date.Now.AddHours(-1))
        Next
        Return strFolder
    End Function

    ''' <summary>
    ''' The file index of an operation folder as file name → status.
    ''' </summary>
    Private Shared Function ReadIndex(ByVal strOperation As String) As Hashtable
        Dim objIndex As New BackupFilesIndex(Path.Combine(strOperation, "FileIndex.xml"), False)
        Dim htStatus As New Hashtable
        For i As Integer = 0 To objIndex.Count - 1
            objIndex.CurrentRowPosition = i
            ' If two files share a name, the later row overwrites the earlier one.
            htStatus(Path.GetFileName(objIndex.SourcePath)) = objIndex.Status
        Next
        Return htStatus
    End Function

    ''' <summary>
    ''' Runs the job as the engine's KickOffJob does, on a licensed station, and returns its record.
    ''' </summary>
    Private Shared Function RunBackup(ByVal intJobID As Integer, Optional ByVal objProcess As BackupProcess = Nothing) As BackupRecords
        ' The licence columns are written again before each run.
        License()
        ' The central server's station as the engine has it while the server cannot be reached.
        Dim rmsCentralServer As RemoteStation = New LocalStation(Net.IPAddress.Loopback, 0, 0, 131072, 262144, Nothing).CreateRemoteStation("127.0.0.1", GetFreePort(), 131072, 262144)
        ' The station is built only for a process made here; a process passed in keeps its own.
        If objProcess Is Nothing Then objProcess = New BackupProcess(Nothing, rmsCentralServer, intJobID)
        objProcess.StartJobAsync()
        Return RunBackupWait(intJobID, objProcess)
    End Function

    Private Shared Function RunBackupWait(ByVal intJobID As Integer, ByVal objProcess As BackupProcess) As BackupRecords
        Dim dteEnd As Date = Date.Now.AddSeconds(60)
        ' The run counts as finished once its end is told; its index is saved after that, until it
        ' no longer runs.
        Do Until (objProcess.IsFinished AndAlso Not objProcess.IsRunning) OrElse Date.Now > dteEnd
            Threading.Thread.Sleep(50)
        Loop
        Assert.True(objProcess.IsFinished AndAlso Not objProcess.IsRunning, "the backup did not end")
        Dim objRecord As New BackupRecords
        ' The result of SetToMostRecentRun is not checked here; a missing run shows up later in
        ' the callers' assertions.
        objRecord.SetToMostRecentRun(intJobID)
        Return objRecord
    End Function

    ''' <summary>
    ''' The licence columns as the central server's reply leaves them on a registered station.
    ''' </summary>
    Private Shared Sub License()
        ' Only the two licence columns are set on a new GlobalSettings before it is saved.
        Dim objSettings As New GlobalSettings
        objSettings.LicenseState = GlobalSettings.LicenseStates.Licensed
        objSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation
        objSettings.Save()
    End Sub

    ''' <summary>
    ''' A zip backup job of the given folders (a child job of intParentID takes its parent's) into
    ''' backups\, each run in its own folder named after the job and the time.
    ''' </summary>
    Private Function MakeJob(ByVal strName As String, ByVal enmType As Job.BackupTypes, ByVal intParentID As Integer, ByVal ParamArray strFolders As String()) As BackupJob
        ' The name format with seconds is why tests that run a job twice pause 1100 ms between
        ' runs.
        Return New BackupJob(MakeBackupJob(strName, Path.Combine(m_strRoot, "backups"), "[Job Name] HH.mm.ss", Job.ProcessTypes.Update, MessageTranslator.OutputFileTypes.Zip, #1/1/1900#, enmType, intParentID, strFolders).ID)
    End Function

End Class
