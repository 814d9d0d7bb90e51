Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports ION_Engine
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The engine's data layer: record classes saved and read through BaseObj on the station database, the
''' Jet SQL of the given code run through the Jet stand-in, and a missing database made from the schema.
''' Each test has its own working folder: the engine's WorkingPath setting points at a new temp folder
''' while it runs.
''' </summary>
Public Class EngineDataTests
    Implements IDisposable

    Private Const m_strWORKING_PATH_KEY As String = "SOFTWARE\EXAMPLE VENDOR\ION"
    Private Const m_strWORKING_PATH_VALUE As String = "WorkingPath"

    Private ReadOnly m_strFolder As String
    Private ReadOnly m_objPreviousWorkingPath As Object
    Private ReadOnly m_culPrevious As CultureInfo

    Public Sub New()
        m_strFolder = Path.Combine(Path.GetTempPath(), "ion-data-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(m_strFolder)
        m_culPrevious = Thread.CurrentThread.CurrentCulture
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strWORKING_PATH_KEY)
            m_objPreviousWorkingPath = objKey.GetValue(m_strWORKING_PATH_VALUE)
            objKey.SetValue(m_strWORKING_PATH_VALUE, m_strFolder)
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Thread.CurrentThread.CurrentCulture = m_culPrevious
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strWORKING_PATH_KEY)
            If m_objPreviousWorkingPath Is Nothing Then
                objKey.DeleteValue(m_strWORKING_PATH_VALUE, False)
            Else
                objKey.SetValue(m_strWORKING_PATH_VALUE, m_objPreviousWorkingPath)
            End If
            ' Mono writes its registry to disk a few seconds later; the programs other tests start read it.
            objKey.Flush()
        End Using
        Try
            Directory.Delete(m_strFolder, True)
        Catch ex As IOException
        End Try
    End Sub

    <Fact>
    Public Sub AJobWithItsFilesAndExcludeRulesIsSavedAndReadBack()
        Dim objJob As New Job
        objJob.Add()
        objJob.Name = "Documents"
        objJob.Type = Job.JobTypes.Backup
        objJob.Status = Job.JobStatuses.Active
        objJob.Save()
        Assert.True(objJob.ID > 0)

        Dim objFiles As New JobFiles
        For Each strPath As String In New String() {"C:\Docs", "C:\Docs\Temp"}
            objFiles.Add()
            objFiles.JobID = objJob.ID
            objFiles.Path = strPath
            objFiles.IncludeSubFolders = True
            objFiles.Status = If(strPath.EndsWith("Temp"), JobFiles.JobFileStatus.Excluded, JobFiles.JobFileStatus.Included)
        Next
        objFiles.Save()
        Dim objRules As New JobExcludeRules
        For Each strValue As String In New String() {".tmp", "~"}
            objRules.Add()
            objRules.JobID = objJob.ID
            objRules.Rule = JobExcludeRules.JobFilterRules.EndsWith
            objRules.Value = strValue
        Next
        objRules.Save()
        ' Delete removes the current rule (the last added) from the database at once.
        objRules.Delete()

        Dim objRead As New Job
        Assert.Equal(BaseObj.ReturnValue.Success, objRead.SetByID(objJob.ID))
        Assert.Equal("Documents", objRead.Name)
        Dim objReadFiles As JobFiles = objRead.Files
        Assert.Equal(2, objReadFiles.Count)
        objReadFiles.CurrentRowPosition = 1
        Assert.Equal("C:\Docs\Temp", objReadFiles.Path)
        Assert.Equal(JobFiles.JobFileStatus.Excluded, objReadFiles.Status)
        Dim objReadRules As JobExcludeRules = objRead.ExcludeRules
        Assert.Equal(1, objReadRules.Count)
        Assert.Equal(".tmp", objReadRules.Value)
        Assert.Equal(JobExcludeRules.JobFilterRules.EndsWith, objReadRules.Rule)
    End Sub

    <Fact>
    Public Sub AChangeSetThatCameAsAnUpdateRequestIsWrittenRowByRowAndAnswersTheNewAutoNumber()
        Dim objStored As New JobExcludeRules
        For Each strValue As String In New String() {"old", "gone"}
            objStored.Add()
            objStored.JobID = 5
            objStored.Rule = JobExcludeRules.JobFilterRules.Contains
            objStored.Value = strValue
        Next
        objStored.Save()

        ' A client's changes: one rule changed, one deleted, one added; sent as a dbUpdateRequest.
        Dim objClient As New JobExcludeRules(5, Nothing)
        objClient.CurrentRowPosition = 0
        objClient.Value = "changed"
        objClient.DataTable.Rows(1).Delete()
        objClient.Add()
        objClient.JobID = 5
        objClient.Rule = JobExcludeRules.JobFilterRules.StartsWith
        objClient.Value = "added"
        Dim dstChanges As New DataSet("TalroTix")
        dstChanges.Tables.Add(objClient.DataTable.GetChanges())
        Dim strRequest As String = MessageTranslator.CreateUpdateRequest(dstChanges)

        ' The engine's side (ION_Engine.HandleUpdateRequest).
        Dim intLastAutoNumber As Integer = New BaseObj("", "", "", Nothing).Update(MessageTranslator.GetUpdateRequest(strRequest))

        Dim objRead As New JobExcludeRules(5, Nothing)
        Assert.Equal(2, objRead.Count)
        Assert.Equal("changed", objRead.Value)
        objRead.CurrentRowPosition = 1
        Assert.Equal("added", objRead.Value)
        Assert.Equal(objRead.ID, intLastAutoNumber)
    End Sub

    <Fact>
    Public Sub ADateFilterSelectsTheEarlierRunsInADayFirstCulture()
        ' Day before month: were the cutoff 2 March written as 02/03, Jet would read 3 February and leave out the 10 February run.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Dim intJobID As Integer = 7
        For Each dteStart As Date In New Date() {New Date(2025, 2, 10, 9, 0, 0), New Date(2025, 3, 5, 9, 0, 0)}
            Dim objRecord As New BackupRecords
            objRecord.Add()
            objRecord.JobID = intJobID
            objRecord.StartTime = dteStart
            objRecord.Status = BackupRecords.JobRunStatuses.Completed
            objRecord.Save()
        Next

        Dim objNotPurged As New BackupRecords
        Assert.Equal(BaseObj.ReturnValue.Success, objNotPurged.SetToNotPurged(New Date(2025, 3, 2), intJobID))
        Assert.Equal(1, objNotPurged.Count)
        Assert.Equal(New Date(2025, 2, 10, 9, 0, 0), objNotPurged.StartTime)
    End Sub

    <Fact>
    Public Sub ALikeWithJetWildcardsMatchesPartOfAStoredPathAndTakesUnderscoresLiterally()
        Dim objFiles As New JobFiles
        objFiles.Add()
        objFiles.JobID = 3
        objFiles.Path = "C:\Users\Bob\My Docs\fileXa.txt"
        objFiles.IncludeSubFolders = False
        objFiles.Status = JobFiles.JobFileStatus.Included
        objFiles.Save()

        Assert.True(objFiles.IsPathPresent("Bob\My Docs", 3))
        Assert.False(objFiles.IsPathPresent("Bob\My Docs", 4))
        ' Jet's LIKE has no _ wildcard: file_a is not fileXa.
        Assert.False(objFiles.IsPathPresent("file_a", 3))
    End Sub

    ''' <summary>
    ''' The database and Exchange versions a transfer records for a backup are read back with the
    ''' database and the storage group they are versions of.
    ''' </summary>
    <Fact>
    Public Sub ABackupsDatabaseAndExchangeVersionsAreReadWithWhatTheyAreVersionsOf()
        Dim objDatabase As New TransferDatabaseRecords
        objDatabase.Add()
        objDatabase.JobID = 1
        objDatabase.ServerName = "HOST"
        objDatabase.Database = "Sales"
        objDatabase.Save()
        Dim objDatabaseVersion As New TransferDatabaseRecordVersions
        objDatabaseVersion.Add()
        objDatabaseVersion.DatabaseID = objDatabase.ID
        objDatabaseVersion.BackupID = 7
        objDatabaseVersion.BackupDate = Date.Now
        objDatabaseVersion.Save()
        Dim objGroup As New TransferExchangeRecords
        objGroup.Add()
        objGroup.JobID = 1
        objGroup.ServerName = "HOST"
        objGroup.StorageGroup = "First Storage Group"
        objGroup.Save()
        Dim objGroupVersion As New TransferExchangeRecordVersions
        objGroupVersion.Add()
        objGroupVersion.ExchangeID = objGroup.ID
        objGroupVersion.BackupID = 7
        objGroupVersion.BackupDate = Date.Now
        objGroupVersion.Save()

        Assert.Equal("Sales", Assert.Single(New TransferDatabaseRecordVersions().GetVersionAndFileInfo(7).Rows.Cast(Of DataRow)())("dr_database"))
        Assert.Equal("First Storage Group", Assert.Single(New TransferExchangeRecordVersions().GetVersionAndFileInfo(7).Rows.Cast(Of DataRow)())("er_storage_group"))
    End Sub

    <Fact>
    Public Sub AMissingDatabaseIsMadeFromTheSchemaWithTheStationsSettingsRow()
        Dim strDatabase As String = Path.Combine(m_strFolder, "ION25_1.udb")
        Assert.False(File.Exists(strDatabase))

        Dim objSettings As New GlobalSettings
        Assert.True(File.Exists(strDatabase))
        Assert.Equal(9090, objSettings.ServicePort)
        Assert.Equal("127.0.0.1", objSettings.ServerIP)
        Assert.Equal(9091, objSettings.ServerPort)
        Assert.Equal(GlobalSettings.RegistrationStates.Unregistered, objSettings.RegistrationState)
        Assert.Equal(GlobalSettings.LicenseStates.Unlicensed, objSettings.LicenseState)
        ' The saved restore query stands as a view.
        Assert.Equal(0, New RestoreRecords().GetAllRestoreRecordsForDisplay().Count)

        ' The settings row has no key column; Save finds it by its old values.
        objSettings.ServicePort = 9095
        objSettings.Save()
        Assert.Equal(9095, New GlobalSettings().ServicePort)
    End Sub

End Class
