Imports System.IO
Imports System.IO.Compression
Imports ION_Engine
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The engine's backup job: a BackupProcess run through its own start method, on a made folder. Each
''' test has its own working folder, and so its own station database.
''' </summary>
Public Class BackupProcessTests
    Implements IDisposable

    Private ReadOnly m_objWorkingFolder As New EngineWorkingFolder

    Public Sub Dispose() Implements IDisposable.Dispose
        m_objWorkingFolder.Dispose()
    End Sub

    <Fact>
    Public Sub ABackupZipsTheJobsFilesAndWritesItsRecordAndFileIndex()
        Dim strRoot As String = m_objWorkingFolder.Folder
        Dim strSource As String = Path.Combine(strRoot, "data")
        Directory.CreateDirectory(Path.Combine(strSource, "sub"))
        File.WriteAllText(Path.Combine(strSource, "a.txt"), "first file")
        File.WriteAllText(Path.Combine(strSource, "sub", "b.txt"), "second file")
        File.WriteAllText(Path.Combine(strSource, "scratch.tmp"), "left out by the job's rule")
        Dim objJob As BackupJob = MakeJob(strSource, Path.Combine(strRoot, "backups"), ".tmp")

        Dim strOperation As String = RunBackup(objJob, GlobalSettings.LicenseStates.Licensed)

        Dim objRecord As New BackupRecords
        objRecord.SetFromFile(Path.Combine(strOperation, "BackupRecord.xml"))
        Assert.Equal(BackupRecords.JobRunStatuses.Completed, objRecord.Status)
        Assert.Equal(2, objRecord.FilesProcessed)

        Dim objIndex As New BackupFilesIndex(Path.Combine(strOperation, "FileIndex.xml"), False)
        Dim htRows As New Hashtable
        For i As Integer = 0 To objIndex.Count - 1
            objIndex.CurrentRowPosition = i
            htRows(Path.GetFileName(objIndex.SourcePath)) = New Object() {objIndex.Status, objIndex.DestinationPath}
        Next
        Assert.Equal(3, htRows.Count)
        Assert.Equal(BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose, CType(htRows("scratch.tmp"), Object())(0))
        For Each strName As String In New String() {"a.txt", "b.txt"}
            Dim objRow As Object() = CType(htRows(strName), Object())
            Assert.Equal(BackupFilesIndex.FileIndexStatuses.BackedUp, objRow(0))
            ' Each file's archive sits at the index's destination path inside the operation folder.
            Using objZip As ZipArchive = ZipFile.OpenRead(Path.Combine(strOperation, CStr(objRow(1)).TrimStart("\"c, "/"c)))
                Using objReader As New StreamReader(objZip.Entries(0).Open())
                    Assert.Equal(If(strName = "a.txt", "first file", "second file"), objReader.ReadToEnd())
                End Using
            End Using
        Next
        Assert.Empty(Directory.GetFiles(strOperation, "scratch.tmp*", SearchOption.AllDirectories))
    End Sub

    <Fact>
    Public Sub AStationWithoutALicenceStopsTheBackupByErrorAndCopiesNothing()
        Dim strRoot As String = m_objWorkingFolder.Folder
        Dim strSource As String = Path.Combine(strRoot, "data")
        Directory.CreateDirectory(strSource)
        File.WriteAllText(Path.Combine(strSource, "a.txt"), "first file")
        Dim objJob As BackupJob = MakeJob(strSource, Path.Combine(strRoot, "backups"), "")

        Dim strOperation As String = RunBackup(objJob, GlobalSettings.LicenseStates.Unlicensed)

        ' The refused run keeps its record in the station database; no operation folder is made.
        Dim objRecord As New BackupRecords
        Assert.Equal(BaseObj.ReturnValue.Success, objRecord.SetToMostRecentRun(objJob.ID))
        Assert.Equal(BackupRecords.JobRunStatuses.StoppedByError, objRecord.Status)
        Assert.Contains("license", objRecord.Message)
        Assert.False(Directory.Exists(strOperation))
    End Sub

    ''' <summary>
    ''' Runs the job as the engine does, with the station's licence in the given state (as the
    ''' central server's reply records it), and returns its operation folder.
    ''' </summary>
    Friend Shared Function RunBackup(ByVal objJob As BackupJob, ByVal enmLicence As GlobalSettings.LicenseStates) As String
        Dim objSettings As New GlobalSettings
        objSettings.LicenseState = enmLicence
        objSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation
        objSettings.Save()

        Dim objProcess As New BackupProcess(Nothing, Nothing, objJob.ID)
        objProcess.StartJobAsync()
        Dim dteEnd As Date = Date.Now.AddSeconds(60)
        ' The outcome events set IsFinished before the run's last step saves the indexes; it ends when it no longer runs.
        Do Until (objProcess.IsFinished AndAlso Not objProcess.IsRunning) OrElse Date.Now > dteEnd
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(objProcess.IsFinished AndAlso Not objProcess.IsRunning, "the backup did not end")
        Return Path.Combine(objJob.Destination, objJob.Name)
    End Function

    ''' <summary>
    ''' A full backup job that zips one folder with its subfolders into an operation folder named
    ''' after the job, leaving out names that end as given.
    ''' </summary>
    Friend Shared Function MakeJob(ByVal strSource As String, ByVal strDestination As String, ByVal strExcludeEnding As String) As BackupJob
        Dim objJob As BackupJob = MakeBackupJob("Nightly", strDestination, "[Job Name]", Job.ProcessTypes.Overwrite, MessageTranslator.OutputFileTypes.Zip, Date.Now, Job.BackupTypes.Full, 0, strSource)

        If strExcludeEnding <> "" Then
            Dim objRules As New JobExcludeRules
            objRules.Add()
            objRules.JobID = objJob.ID
            objRules.Rule = JobExcludeRules.JobFilterRules.EndsWith
            objRules.Value = strExcludeEnding
            objRules.Save()
        End If
        Return objJob
    End Function

End Class

''' <summary>
''' A new temp folder as the engine's working folder (its WorkingPath setting) while a test runs,
''' so the test gets a station database of its own; the setting is put back and the folder deleted
''' after.
''' </summary>
Friend NotInheritable Class EngineWorkingFolder
    Implements IDisposable

    Private Const m_strWORKING_PATH_KEY As String = "SOFTWARE\EXAMPLE VENDOR\ION"
    Private Const m_strWORKING_PATH_VALUE As String = "WorkingPath"

    Private ReadOnly m_objPreviousWorkingPath As Object

    Friend ReadOnly Property Folder As String

    Friend Sub New()
        Folder = Path.Combine(Path.GetTempPath(), "ion-engine-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Folder)
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strWORKING_PATH_KEY)
            m_objPreviousWorkingPath = objKey.GetValue(m_strWORKING_PATH_VALUE)
            objKey.SetValue(m_strWORKING_PATH_VALUE, Folder)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strWORKING_PATH_KEY)
            If m_objPreviousWorkingPath Is Nothing Then
                objKey.DeleteValue(m_strWORKING_PATH_VALUE, False)
            Else
                objKey.SetValue(m_strWORKING_PATH_VALUE, m_objPreviousWorkingPath)
            End If
        End Using
        Try
            Directory.Delete(Folder, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
