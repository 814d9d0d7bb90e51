Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports ION_Backup
Imports ION_Engine
Imports Xunit

''' <summary>
''' The client's dialogs driven through their own handlers, on a working folder (and station
''' database) of the test's own. The forms are never shown: a message box one of them opens would
''' stop the test's thread, so a watchdog answers any titled window and fails the test.
''' </summary>
Public Class ClientDialogTests
    Implements IDisposable

    Private ReadOnly m_objWorkingFolder As New EngineWorkingFolder
    Private ReadOnly m_strRoot As String = m_objWorkingFolder.Folder
    Private ReadOnly m_tskWatchdog As Threading.Tasks.Task
    Private m_blnDisposed As Boolean
    Private m_strDialogShown As String = ""

    Public Sub New()
        m_tskWatchdog = Threading.Tasks.Task.Run(AddressOf AnswerDialogs)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_blnDisposed = True
        m_tskWatchdog.Wait(5000)
        m_objWorkingFolder.Dispose()
    End Sub

    ''' <summary>
    ''' A Daily Monday and Wednesday job shows as "Daily" with those days; once a week on Friday,
    ''' confirmed with OK, leaves the job with Friday alone.
    ''' </summary>
    <Fact>
    Public Sub TheScheduleDialogShowsTheJobsDaysAndSavesTheWeeklyDay()
        Dim objSaved As New Job
        objSaved.Add()
        With objSaved
            .Name = "Docs"
            .Type = Job.JobTypes.Backup
            .Status = Job.JobStatuses.Active
            .Scheduled = True
            .ScheduleType = Job.ScheduleTypes.Daily
            .ScheduleTime = #1/1/2000 9:30:00 PM#
            .ScheduleInterval = 0
            .Sunday = False
            .Monday = True
            .Tuesday = False
            .Wednesday = True
            .Thursday = False
            .Friday = False
            .Saturday = False
        End With
        objSaved.Save()
        Dim objJob As New Job
        Assert.Equal(BaseObj.ReturnValue.Success, objJob.SetByID(objSaved.ID))

        Using frm As New frmEditSchedule(objJob, Nothing, Nothing)
            Assert.True(frm.optScheduleDaily.Checked)
            Assert.Equal({False, True, False, True, False, False, False}, Days(frm))

            frm.optScheduleWeekly.Checked = True
            frm.cboScheduleWeekDay.SelectedIndex = 5
            Invoke(frm, "upbOK_Click", frm.upbOK, EventArgs.Empty)

            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.True(objJob.Scheduled)
        Assert.Equal(Job.ScheduleTypes.Daily, objJob.ScheduleType)
        Assert.Equal({False, False, False, False, False, True, False},
                     {objJob.Sunday, objJob.Monday, objJob.Tuesday, objJob.Wednesday, objJob.Thursday, objJob.Friday, objJob.Saturday})
    End Sub

    ''' <summary>
    ''' A backup folder as the engine leaves it is loaded through the Load button: the summary
    ''' shows the run, the details tree groups its files, and the text file lists each file once.
    ''' </summary>
    <Fact>
    Public Sub TheJobViewerLoadsABackupFolderAndSavesItAsText()
        Dim strFolder As String = Path.Combine(m_strRoot, "Docs 10.00.00")
        Directory.CreateDirectory(strFolder)
        WriteBackupFolder(strFolder)

        Using frm As New frmJobViewer(Nothing)
            frm.txtFileName.Text = strFolder
            Assert.True(frm.btnLoad.Enabled)
            Invoke(frm, "btnGo_Click", frm.btnLoad, EventArgs.Empty)

            Assert.Equal("Docs", frm.txtBackupName.Text)
            Assert.Equal("Completed with Errors", frm.txtBackupStatus.Text)
            Assert.Equal("67%", frm.txtBackupSuccessRate.Text)
            Assert.True(frm.tbcViewer.TabPages.Contains(frm.tabDetails))

            Invoke(frm, "tabDetails_Enter", frm.tabDetails, EventArgs.Empty)
            Dim nodAll As TreeNode = frm.tvwDetails.Nodes("All Files")
            Assert.Equal("All Files (3)", nodAll.Text)
            Assert.Equal("Backed Up (2)", nodAll.Nodes("Backed Up").Text)
            Assert.Equal("File Not Found (1)", nodAll.Nodes("Skipped").Nodes("File Not Found").Text)

            Dim strText As String = Path.Combine(m_strRoot, "Docs.txt")
            frm.SaveToTextFile(strText, False)
            Assert.Equal("", m_strDialogShown)
            Dim strContent As String = File.ReadAllText(strText)
            Assert.Equal(3, strContent.Split({"File #: "}, StringSplitOptions.None).Length - 1)
            For Each strFile As String In {"a.txt", "b.txt", "c.txt"}
                Assert.Contains("Source: " & Path.Combine("C:\Docs", strFile), strContent)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A migration that fails, as a whole (no old database to read) or in one stage (old commands
    ''' that cannot be copied), shows no success, and closing the dialog answers Abort, so the client
    ''' ends before it renames the old database away.
    ''' </summary>
    <Fact>
    Public Sub AFailedMigrationSaysNoSuccessAndClosesWithAbort()
        Using frm As New frmDatabaseMigration
            Invoke(frm, "btnProcess_Click", frm.btnProcess, EventArgs.Empty)
            Assert.Equal("Close", frm.btnProcess.Text)
            Invoke(frm, "btnProcess_Click", frm.btnProcess, EventArgs.Empty)

            Assert.Equal(DialogResult.Abort, frm.DialogResult)
        End Using

        Dim objOld As New BaseObj("", "", "", Nothing)
        objOld.ConnectionString = BaseObj.GetDatabaseConnectionString(BaseObj.GetCurrentDirectory() & "ION2.udb")
        objOld.ExecuteNonQuery("CREATE TABLE job_commands (jc_id_pk INT, jc_command TEXT)")
        objOld.ExecuteNonQuery("INSERT INTO job_commands VALUES (1, 'echo a')")
        objOld.ExecuteNonQuery("INSERT INTO job_commands VALUES (1, 'echo b')")
        Using frm As New frmDatabaseMigration
            Invoke(frm, "btnProcess_Click", frm.btnProcess, EventArgs.Empty)
            Assert.Equal(Drawing.Color.Red, frm.lblCommands.BackColor)
            Invoke(frm, "btnProcess_Click", frm.btnProcess, EventArgs.Empty)

            Assert.Equal(DialogResult.Abort, frm.DialogResult)
        End Using
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' BackupRecord.xml and FileIndex.xml as a backup run writes them: a record saved in the
    ''' station database, then written out; an index of three files, one not found.
    ''' </summary>
    Private Sub WriteBackupFolder(ByVal strFolder As String)
        Dim objRecord As New BackupRecords
        With objRecord
            .Add()
            .JobID = 1
            .JobName = "Docs"
            .JobType = Job.JobTypes.Backup
            .BackupType = Job.BackupTypes.Full
            .Destination = strFolder
            .StartTime = #12/1/2026 10:00:00 AM#
            .EndTime = #12/1/2026 10:01:00 AM#
            .Status = BackupRecords.JobRunStatuses.CompletedWithErrors
            .OutputType = MessageTranslator.OutputFileTypes.SameAsOriginal
            .Compression = Dart.PowerTCP.Zip.CompressionLevel.Normal
            .Encryption = Dart.PowerTCP.Zip.Encryption.None
            .TotalFiles = 3
            .TotalBytes = 300
            .BytesProcessed = 300
            .ActualBytes = 200
            .FilesProcessed = 2
            .FilesSkipped = 1
            .Errors = 1
            .ParentJobID = 0
            .VerifiedFiles = 0
            .VerificationFailures = 0
            .Message = ""
            .StartedBy = "ION Service"
            .Password = ""
            .Save()
        End With
        objRecord.DataTable.WriteXml(Path.Combine(strFolder, "BackupRecord.xml"))

        Dim objIndex As New BackupFilesIndex(Path.Combine(strFolder, "FileIndex.xml"), True)
        For Each strFile As String In {"a.txt", "b.txt", "c.txt"}
            With objIndex
                .CreateNewRow()
                .SourcePath = Path.Combine("C:\Docs", strFile)
                .SourceSize = 100
                .LastModifedDate = #11/30/2026#
                .DestinationPath = If(strFile = "c.txt", "", "\" & strFile)
                .DestinationSize = If(strFile = "c.txt", 0, 100)
                .StartTime = #12/1/2026 10:00:00 AM#
                .EndTime = #12/1/2026 10:00:01 AM#
                .ProcessingTime = 1000
                .BackupPath = strFolder
                .Message = If(strFile = "c.txt", "Source file could not be found", "")
                .Type = BackupFilesIndex.FileTypes.File
                .VerificationStatus = BackupFilesIndex.FileVerificationStatuses.NotVerified
                .Status = If(strFile = "c.txt", BackupFilesIndex.FileIndexStatuses.SkippedDueToError, BackupFilesIndex.FileIndexStatuses.BackedUp)
                .AddNewRow()
            End With
        Next
        objIndex.Save()
    End Sub

    Private Shared Function Days(ByVal frm As frmEditSchedule) As Boolean()
        Return {frm.chkSunday.Checked, frm.chkMonday.Checked, frm.chkTuesday.Checked, frm.chkWednesday.Checked,
                frm.chkThursday.Checked, frm.chkFriday.Checked, frm.chkSaturday.Checked}
    End Function

    ''' <summary>Runs one of the form's own handlers; a message box it opened fails the test.</summary>
    Private Sub Invoke(ByVal frm As Form, ByVal strMethod As String, ByVal ParamArray aryArgs() As Object)
        frm.GetType().GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, aryArgs)
        Assert.True(m_strDialogShown = "", strMethod & " showed """ & m_strDialogShown & """")
    End Sub

    ''' <summary>
    ''' No form of these tests is shown, and the progress window has no title: a titled window is
    ''' a message box, noted and closed so its caller goes on. Windows already there when the test
    ''' starts (a progress window an earlier test closed, whose thread has not let it go) are not
    ''' this test's.
    ''' </summary>
    Private Sub AnswerDialogs()
        Dim lstEarlier As New List(Of String)(FindNamedWindows())
        Do Until m_blnDisposed
            For Each strWindow As String In FindNamedWindows().Except(lstEarlier)
                m_strDialogShown = RunTool("xdotool", "getwindowname " & strWindow).Trim()
                RunTool("xdotool", "key --window " & strWindow & " Return")
            Next
            Threading.Thread.Sleep(500)
        Loop
    End Sub

    Private Shared Function FindNamedWindows() As String()
        Return RunTool("xdotool", "search --onlyvisible --name "".""").Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

#End Region

End Class
