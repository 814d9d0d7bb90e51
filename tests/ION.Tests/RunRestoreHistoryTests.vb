Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports ION_Backup
Imports ION_Engine
Imports Xunit

''' <summary>
''' The client's Run Now tab, restore wizard and job history, driven through frmWizardGUI's own
''' handlers against an engine started in this process on a working folder of its own. The form's
''' replies are filed where BaseObj and the form wait for them, as the client's message handler
''' files them.
''' </summary>
Public Class RunRestoreHistoryTests
    Implements IDisposable

    Private Const m_strSETTINGS_KEY As String = "SOFTWARE\TalroTix\ION\Settings"
    Private Const m_strSERVICE_PORT_VALUE As String = "Service Port"

    Private ReadOnly m_objWorkingFolder As New EngineWorkingFolder
    Private ReadOnly m_strRoot As String = m_objWorkingFolder.Folder
    Private ReadOnly m_objPreviousServicePort As Object
    Private ReadOnly m_intEnginePort As Integer = GetFreePort()
    Private ReadOnly m_objEngine As New Global.ION_Engine.ION_Engine
    Private ReadOnly m_objServer As CentralServer.CentralServerStation
    Private ReadOnly m_colReplies As New RemoteStation.MessageReplyCollection
    Private m_rmsEngine As RemoteStation
    Private m_frm As frmWizardGUI
    Private m_tskWatchdog As Threading.Tasks.Task
    Private m_blnDisposed As Boolean
    Private m_blnErrorShown As Boolean

    Public Sub New()
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strSETTINGS_KEY)
            m_objPreviousServicePort = objKey.GetValue(m_strSERVICE_PORT_VALUE)
            objKey.SetValue(m_strSERVICE_PORT_VALUE, m_intEnginePort)
        End Using
        m_objServer = New CentralServer.CentralServerStation(GetFreePort(), Path.Combine(m_strRoot, "CentralServerUpdates"))
        Dim objSettings As New GlobalSettings
        objSettings.ServerPort = m_objServer.Port
        objSettings.RegistrationState = GlobalSettings.RegistrationStates.Registered
        objSettings.LicenseState = GlobalSettings.LicenseStates.Licensed
        objSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation
        objSettings.LastCommunicationWithServer = Date.Now
        objSettings.Save()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_blnDisposed = True
        If m_tskWatchdog IsNot Nothing Then m_tskWatchdog.Wait(5000)
        If m_frm IsNot Nothing Then m_frm.Dispose()
        If m_rmsEngine IsNot Nothing AndAlso m_rmsEngine.Connected Then m_rmsEngine.Disconnect()
        m_objEngine.StopEngine(MessageTranslator.IOClosedByReasons.User, False)
        m_objServer.Stop()
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strSETTINGS_KEY)
            If m_objPreviousServicePort Is Nothing Then
                objKey.DeleteValue(m_strSERVICE_PORT_VALUE, False)
            Else
                objKey.SetValue(m_strSERVICE_PORT_VALUE, m_objPreviousServicePort)
            End If
        End Using
        m_objWorkingFolder.Dispose()
    End Sub

    ''' <summary>
    ''' The timer paints the running job from its stats; Pause sends the request, the engine's
    ''' answer makes Start the resume button, and Start resumes it. A processed-file notice brings
    ''' the databases processed.
    ''' </summary>
    <Fact>
    Public Sub TheRunNowTabShowsTheRunningJobAndPausesAndResumesIt()
        OpenForm()
        Dim colStats As frmWizardGUI.JobProcessingStatsCollection = DirectCast(GetMember("m_colJobProcessingStats"), frmWizardGUI.JobProcessingStatsCollection)
        colStats.Add(New frmWizardGUI.JobProcessingStats("Docs", Job.JobTypes.Backup, "/backups/Docs", 1, Date.Now.AddSeconds(-65), 10, 4096, _
                                                         frmWizardGUI.JobProcessingStats.JobProcessingStates.Running, 3, 1, 0, 1024, 40, 50, 20, 2048, 0D, _
                                                         "Copying file", "/data/a.txt", 0, 0, 0))
        m_frm.tbcIO.TabPages.Add(m_frm.tabRunNow)
        m_frm.cboRunNowJobName.SelectedIndex = m_frm.cboRunNowJobName.FindStringExact("Docs")

        Tick()
        Assert.Equal("3", m_frm.txtRunNowFilesProcessed.Text)
        Assert.Equal("6", m_frm.txtRunNowFilesLeftToProcess.Text)
        Assert.Equal(40, m_frm.pbrRunNowOverall.Value)
        Assert.StartsWith("00:01:0", m_frm.txtRunNowTimeElapsed.Text)
        Assert.True(m_frm.upbRunNowPause.Enabled)
        Assert.False(m_frm.upbRunNowStart.Enabled)

        Run("btnRunNowPause_Click", m_frm.upbRunNowPause, EventArgs.Empty)
        Run("HandleJobPauseRequest", MessageTranslator.CreateJobPauseRequest("Docs"))
        Tick()
        Assert.True(m_frm.upbRunNowStart.Enabled)
        Assert.True(m_frm.upbRunNowStop.Enabled)
        Assert.False(m_frm.upbRunNowPause.Enabled)

        Run("btnRunNowStart_Click", m_frm.upbRunNowStart, EventArgs.Empty)
        Run("HandleJobResumeRequest", MessageTranslator.CreateJobResumeRequest("Docs"))
        Tick()
        Assert.False(m_frm.upbRunNowStart.Enabled)
        Assert.True(m_frm.upbRunNowPause.Enabled)

        ' The databases processed are counted and leave fewer files to do.
        Run("HandleFileProcessed", MessageTranslator.CreateJobFileProcessedNotification("Docs", 5, 1, 0, 2048, 4096, 2, 10, 100, 100, 0, 0, 0, False, 0D, 2, 0))
        Tick()
        Assert.Equal("2", m_frm.txtExecuteNowDatabasesProcessed.Text)
        Assert.Equal("2", m_frm.txtRunNowFilesLeftToProcess.Text)
    End Sub

    ''' <summary>
    ''' Restore: the chosen backup's files are listed, nothing checked is refused, and the one file
    ''' checked is restored by the engine into another folder.
    ''' </summary>
    <Fact>
    Public Sub TheRestoreWizardRestoresTheChosenFileToAnotherFolder()
        Dim strSource As String = MakeFolder("docs", "a.txt", "b.txt")
        RunBackup(MakeFolderBackupJob("Docs", strSource, Path.Combine(m_strRoot, "backups")))
        Dim strTarget As String = Path.Combine(m_strRoot, "restored")
        Directory.CreateDirectory(strTarget)
        OpenForm()

        Run("upbRestoreBackup_Click", m_frm.upbRestoreBackup, EventArgs.Empty)
        m_frm.cboRestoreChooseJob.SelectedIndex = m_frm.cboRestoreChooseJob.FindStringExact("Docs")
        Run("uscRestoreChoose_NextClicked")
        Assert.True(m_frm.tbcIO.TabPages.Contains(m_frm.tabRestoreWhat))
        Assert.Equal(2, m_frm.ufiRestoreFiles.CheckedNodes.Count)

        m_frm.ufiRestoreFiles.UncheckAllNodes()
        Assert.False(CBool(Run("IsRestoreWhatTabValid", False)))
        m_frm.ufiRestoreFiles.ToggleTreeNodeState(FindNode(m_frm.ufiRestoreFiles.Nodes, "a.txt"))
        Run("uscRestoreWhat_NextClicked")
        Assert.True(m_frm.tbcIO.TabPages.Contains(m_frm.tabRestoreWhere))

        m_frm.optRestoreToAlternateLocation.Checked = True
        m_frm.txtRestoreAlternateLocation.Text = Path.Combine(m_strRoot, "missing")
        Assert.False(CBool(Run("IsRestoreWhereTabValid", False)))
        m_frm.txtRestoreAlternateLocation.Text = strTarget
        Run("uscRestoreWhere_NextClicked")
        Assert.Same(m_frm.tabRunNow, m_frm.tbcIO.SelectedTab)

        Dim strRestored As String = Path.Combine(strTarget, strSource.TrimStart("/"c), "a.txt")
        Assert.True(WaitUntil(Function() File.Exists(strRestored)), "the file was not restored")
        Assert.Equal("a.txt in docs", File.ReadAllText(strRestored))
        Assert.False(File.Exists(Path.Combine(strTarget, strSource.TrimStart("/"c), "b.txt")))
    End Sub

    ''' <summary>
    ''' History: the mode fills the grid, a filter keeps the rows whose column starts with the
    ''' value, the buttons follow the selection, and Delete removes the operation and its folder
    ''' after both questions are answered Yes.
    ''' </summary>
    <Fact>
    Public Sub TheHistoryFiltersTheOperationsAndDeletesTheOneChosen()
        Dim intJobID As Integer = MakeFolderBackupJob("Docs", MakeFolder("docs", "a.txt"), Path.Combine(m_strRoot, "backups"))
        Dim objFirst As BackupRecords = RunBackup(intJobID)
        Threading.Thread.Sleep(1100)
        RunBackup(intJobID)
        RunBackup(MakeFolderBackupJob("Mail", MakeFolder("mail", "m.txt"), Path.Combine(m_strRoot, "backups")))
        OpenForm()
        m_frm.tbcIO.TabPages.Add(m_frm.tabJobHistory)

        m_frm.cboJobHistMode.SelectedIndex = 0
        Assert.Equal(3, m_frm.dgvJobHistory.Rows.Count)
        m_frm.cboJobHistFilterColumn.SelectedItem = "Job Name"
        Assert.True(m_frm.cboJobHistFilterValue.Enabled)
        m_frm.cboJobHistFilterValue.Text = "Do"
        Assert.Equal(2, m_frm.dgvJobHistory.Rows.Count)

        m_frm.dgvJobHistory.ClearSelection()
        Dim objNoRow As New System.ComponentModel.CancelEventArgs
        Run("cmsOpHistory_Opening", m_frm.cmsOpHistory, objNoRow)
        Assert.True(objNoRow.Cancel)
        m_frm.dgvJobHistory.Rows(0).Selected = True
        m_frm.dgvJobHistory.Rows(1).Selected = True
        Assert.False(m_frm.upbJobHistView.Enabled)
        Assert.True(m_frm.upbJobHistDelete.Enabled)

        m_frm.dgvJobHistory.ClearSelection()
        For Each objRow As DataGridViewRow In m_frm.dgvJobHistory.Rows
            If CInt(objRow.Cells("ID").Value) = objFirst.ID Then objRow.Selected = True
        Next
        Assert.True(m_frm.upbJobHistView.Enabled)
        Dim tskAnswers As Threading.Tasks.Task = Threading.Tasks.Task.Run( _
            Sub()
                AnswerWindow("Delete Job", "Left Return")
                AnswerWindow("Sure?", "Left Return")
                AnswerWindow("It's Gone", "Return")
            End Sub)
        Run("upbJobHistDelete_Click", m_frm.upbJobHistDelete, EventArgs.Empty)
        tskAnswers.Wait(30000)

        Assert.Equal(1, m_frm.dgvJobHistory.Rows.Count)
        Assert.False(Directory.Exists(objFirst.Destination))
        Assert.Equal(BaseObj.ReturnValue.Failed, New BackupRecords().SetByID(objFirst.ID))
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' The form as the client has it after start-up: connected to the engine, its replies filed
    ''' where it waits for them. Its window exists but is not shown (showing it loads the client).
    ''' </summary>
    Private Sub OpenForm()
        m_objServer.Start()
        m_objEngine.StartEngine()
        m_rmsEngine = ConnectToEngine(0, m_intEnginePort, m_colReplies)
        Assert.True(WaitUntil(Function() m_rmsEngine.Connected), "no connection to the engine")
        BaseObj.MessageReplies = m_colReplies

        m_frm = OpenWizardForm(m_rmsEngine, m_colReplies)
        ' The small things the client sets up at start, and the Welcome page alone, as it opens on it.
        Run("InitializeTheLittleStuff")
        Run("ShowTabWelcome")
        m_tskWatchdog = Threading.Tasks.Task.Run(AddressOf AnswerErrorWindows)
    End Sub

    ''' <summary>
    ''' An error the form shows stops its thread in a dialog: the dialog is noted and closed, so the
    ''' test fails instead of waiting for ever.
    ''' </summary>
    Private Sub AnswerErrorWindows()
        Do Until m_blnDisposed
            Dim strWindow As String = RunTool("xdotool", "search --name ""^Error$""").Trim()
            If strWindow <> "" Then
                m_blnErrorShown = True
                RunTool("xdotool", "key --window " & strWindow.Split(ControlChars.Lf)(0) & " Tab Return")
            End If
            Threading.Thread.Sleep(500)
        Loop
    End Sub

    Private Sub Tick()
        Run("m_tmrRunNow_Tick", Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Runs one of the form's handlers; an error it showed fails the test.</summary>
    Private Function Run(ByVal strMethod As String, ByVal ParamArray aryArgs() As Object) As Object
        Dim objResult As Object = GetType(frmWizardGUI).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_frm, aryArgs)
        Assert.False(m_blnErrorShown, strMethod & " showed an error")
        Return objResult
    End Function

    ''' <summary>A member of the form, a field or (for WithEvents) the property over it.</summary>
    Private Function GetMember(ByVal strName As String) As Object
        Dim objProperty As PropertyInfo = GetType(frmWizardGUI).GetProperty(strName, BindingFlags.NonPublic Or BindingFlags.Instance)
        If objProperty IsNot Nothing Then Return objProperty.GetValue(m_frm)
        Return GetType(frmWizardGUI).GetField(strName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m_frm)
    End Function

    Private Shared Function FindNode(ByVal colNodes As TreeNodeCollection, ByVal strText As String) As TreeNode
        For Each nod As TreeNode In colNodes
            If nod.Text = strText Then Return nod
            Dim nodFound As TreeNode = FindNode(nod.Nodes, strText)
            If nodFound IsNot Nothing Then Return nodFound
        Next
        Return Nothing
    End Function

    ''' <summary>Waits for a window with this title and types the keys into it.</summary>
    Private Shared Sub AnswerWindow(ByVal strTitle As String, ByVal strKeys As String)
        Dim dteEnd As Date = Date.Now.AddSeconds(20)
        Do While Date.Now < dteEnd
            Dim strWindow As String = RunTool("xdotool", "search --name ""^" & strTitle.Replace("?", "\?") & "$""").Trim()
            If strWindow <> "" Then
                Threading.Thread.Sleep(300)
                RunTool("xdotool", "key --window " & strWindow.Split(ControlChars.Lf)(0) & " " & strKeys)
                Return
            End If
            Threading.Thread.Sleep(200)
        Loop
    End Sub

    Private Function MakeFolder(ByVal strName As String, ByVal ParamArray strFiles As String()) As String
        Dim strFolder As String = Path.Combine(m_strRoot, strName)
        Directory.CreateDirectory(strFolder)
        For Each strFile As String In strFiles
            File.WriteAllText(Path.Combine(strFolder, strFile), strFile & " in " & strName)
        Next
        Return strFolder
    End Function


    Private Function RunBackup(ByVal intJobID As Integer) As BackupRecords
        Dim objProcess As New BackupProcess(Nothing, Nothing, intJobID)
        objProcess.StartJobAsync()
        Assert.True(WaitUntil(Function() objProcess.IsFinished, 60), "the backup did not end")
        Dim objRecord As New BackupRecords
        objRecord.SetToMostRecentRun(intJobID)
        Return objRecord
    End Function

    ''' <summary>Waits while the form's window messages are handled, as its own waits do.</summary>
    Private Shared Function WaitUntil(ByVal fncCondition As Func(Of Boolean), Optional ByVal intSeconds As Integer = 30) As Boolean
        Dim dteEnd As Date = Date.Now.AddSeconds(intSeconds)
        Do Until fncCondition()
            If Date.Now > dteEnd Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return True
    End Function

#End Region

End Class
