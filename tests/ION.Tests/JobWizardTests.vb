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
''' The job wizard of frmWizardGUI driven page by page through its own handlers against an engine
''' started in this process on a working folder of its own, and the checks of its pages.
''' </summary>
Public Class JobWizardTests
    Implements IDisposable

    Private Const m_strSETTINGS_KEY As String = "SOFTWARE\TalroTix\ION\Settings"
    Private Const m_strSERVICE_PORT_VALUE As String = "Service Port"
    Private Const m_intSTATION_ID As Integer = 15

    Private ReadOnly m_objWorkingFolder As New EngineWorkingFolder
    Private ReadOnly m_strRoot As String = m_objWorkingFolder.Folder
    Private ReadOnly m_objPreviousServicePort As Object
    Private ReadOnly m_intEnginePort As Integer = GetFreePort()
    Private ReadOnly m_objEngine As New Global.ION_Engine.ION_Engine
    Private ReadOnly m_colReplies As New RemoteStation.MessageReplyCollection
    Private m_rmsEngine As RemoteStation
    Private m_frm As frmWizardGUI

    Public Sub New()
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strSETTINGS_KEY)
            m_objPreviousServicePort = objKey.GetValue(m_strSERVICE_PORT_VALUE)
            objKey.SetValue(m_strSERVICE_PORT_VALUE, m_intEnginePort)
        End Using
        ' No central server: the station keeps the licence its database gives it, sending included.
        Dim objSettings As New GlobalSettings
        objSettings.ServerPort = GetFreePort()
        objSettings.RegistrationState = GlobalSettings.RegistrationStates.Registered
        objSettings.LicenseState = GlobalSettings.LicenseStates.Licensed
        objSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation
        objSettings.CanBackup = True
        objSettings.CanSend = True
        objSettings.LastCommunicationWithServer = Date.Now
        objSettings.Save()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_frm IsNot Nothing Then m_frm.Dispose()
        If m_rmsEngine IsNot Nothing AndAlso m_rmsEngine.Connected Then m_rmsEngine.Disconnect()
        m_objEngine.StopEngine(MessageTranslator.IOClosedByReasons.User, False)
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
    ''' A local backup of a folder: name, type, the folder checked in the tree, destination, and
    ''' Next on every page up to Save, which leaves the job with that folder and destination.
    ''' </summary>
    <Fact>
    Public Sub ALocalBackupJobIsBuiltPageByPageAndSaved()
        Dim strFolder As String = WalkLocalJobToOutputPage("Docs")
        Dim strBackups As String = Path.Combine(m_strRoot, "backups")
        Run("uscOutput_NextClicked")
        NextFromScheduleToConfirm()
        Assert.Same(m_frm.tabJobConfirm, m_frm.tbcIO.SelectedTab)
        Run("upbJobSave_Click", m_frm.upbJobSave, EventArgs.Empty)

        Assert.True(m_frm.tbcIO.TabPages.Contains(m_frm.tabJobDone))
        Dim objJob As New Job
        Assert.Equal(BaseObj.ReturnValue.Success, objJob.SetByName("Docs"))
        Assert.Equal(Job.JobTypes.Backup, objJob.Type)
        Assert.Equal(strBackups, objJob.Destination)
        Dim objFiles As JobFiles = objJob.Files
        Assert.Equal(1, objFiles.Count)
        Assert.Equal(strFolder, objFiles.Path)
    End Sub

    ''' <summary>
    ''' The Confirm page lists the job's own choices, never its password; going back to change the
    ''' schedule and returning changes the list.
    ''' </summary>
    <Fact>
    Public Sub TheConfirmPageSummarisesTheJobAndFollowsAChangedSchedule()
        Dim strFolder As String = WalkLocalJobToOutputPage("Docs")
        Dim strBackups As String = Path.Combine(m_strRoot, "backups")
        m_frm.cboOutputType.Text = "Zip"
        m_frm.cboOutputEncryption.Text = "AES 256 bit"
        m_frm.txtOutputPassword.Text = "secret"
        Run("uscOutput_NextClicked")
        NextFromScheduleToConfirm()
        Run("tabConfirmation_Enter", m_frm.tabJobConfirm, EventArgs.Empty)

        Assert.Equal(New String() {"Backup Name: Docs", "What: " & strFolder, "Backup Destination: " & strBackups, "Type: Full", _
                                   "Output files as: Zip, Compression: Normal, Encryption: AES 256 bit", _
                                   "Schedule: When I say so (no schedule), Next Run: N/A", "Verification: Off", _
                                   "Keep backups until I delete them manually", "When it's Over: Don't do anything"}, m_frm.rtbSimpleConfirmMessage.Lines)
        Assert.DoesNotContain("secret", m_frm.rtbSimpleConfirmMessage.Text)

        Run("upbSimpleConfirmBack_Click", m_frm.upbJobConfirmBack, EventArgs.Empty)
        Run("uscExtraSettings_BackClicked")
        Run("uscPowerOptions_BackClicked")
        Run("uscPurge_BackClicked")
        Assert.Same(m_frm.tabJobSchedule, m_frm.tbcIO.SelectedTab)
        ' A start time hours away, so the next run does not move while the test runs.
        m_frm.dtpScheduleTime.Value = Date.Now.AddHours(12)
        m_frm.optScheduleWeekly.Checked = True
        m_frm.cboScheduleWeekDay.Text = "Friday"
        NextFromScheduleToConfirm()
        Run("tabConfirmation_Enter", m_frm.tabJobConfirm, EventArgs.Empty)

        Assert.Equal("Schedule: Once a week on Friday, Next Run: " & m_frm.txtScheduleNextRun.Text, m_frm.rtbSimpleConfirmMessage.Lines(5))
    End Sub

    ''' <summary>
    ''' An off-site backup of a local backup job: no station chosen is refused; choosing one in My
    ''' Stations makes it the destination that one click on Save stores, with the local job as parent.
    ''' </summary>
    <Fact>
    Public Sub ATransferJobGoesToTheStoredStationChosen()
        Dim objLocalJob As BackupJob = BackupProcessTests.MakeJob(MakeFolder("docs", "a.txt"), MakeFolder("backups"), "")
        AddStoredStation()
        OpenForm()

        Run("upbBackupTypeOffsite_Click", m_frm.upbBackupTypeOffsite, EventArgs.Empty)
        m_frm.txtJobName.Text = "Offsite"
        Run("uscStartBackup_NextClicked")
        m_frm.cboBackupType.Text = "Transfer of Local Backup"
        m_frm.cboBackupParentJob.Text = objLocalJob.Name
        Run("uscBackupType_NextClicked")
        Assert.Same(m_frm.tabJobWhereTransfer, m_frm.tbcIO.SelectedTab)
        Assert.False(CBool(Run("IsSimpleWhereTransferTabValid", False)))

        ' A list takes a selection once its window exists (the shown page has made it).
        Dim hdlList As IntPtr = m_frm.lvwTransferMyStations.Handle
        m_frm.lvwTransferMyStations.Items(0).Selected = True
        Run("lvwTransferMyStations_SelectedIndexChanged", m_frm.lvwTransferMyStations, EventArgs.Empty)
        Assert.Equal("Offsite Box", m_frm.lblJobCurrentSelectedRemoteStation.Text)
        Run("uscWhereTransfer_NextClicked")
        Run("uscOutput_NextClicked")
        Assert.True(m_frm.optScheduleAfterBackup.Checked)
        Run("uscSchedule_NextClicked")
        Run("uscPowerOptions_NextClicked")
        Run("uscExtraSettings_NextClicked")
        ' Save is clicked as its user clicks it, on the form shown (without the start that its Load
        ' makes, which the test has made).
        RemoveHandler m_frm.Load, DirectCast([Delegate].CreateDelegate(GetType(EventHandler), m_frm, GetType(frmWizardGUI).GetMethod("frmWizardGUI_Load", BindingFlags.NonPublic Or BindingFlags.Instance)), EventHandler)
        m_frm.Show()
        WaitUntil(Function() False, 1)
        Dim ptSave As Drawing.Point = m_frm.upbJobSave.PointToScreen(New Drawing.Point(m_frm.upbJobSave.Width \ 2, m_frm.upbJobSave.Height \ 2))
        RunTool("xdotool", "mousemove " & ptSave.X & " " & ptSave.Y & " click 1")
        Assert.True(WaitUntil(Function() m_frm.tbcIO.SelectedTab Is m_frm.tabJobDone, 10), "one click on Save did not save the job")

        Dim objJob As New Job
        Assert.Equal(BaseObj.ReturnValue.Success, objJob.SetByName("Offsite"))
        Assert.Equal(Job.JobTypes.Transfer, objJob.Type)
        Assert.Equal(objLocalJob.ID, objJob.ParentJobID)
        Assert.Equal(m_intSTATION_ID, objJob.DestinationStationID)
    End Sub

    ''' <summary>
    ''' The name must be given, usable as a folder name and not taken; a differential backup needs
    ''' the full backup it works off; the destination folder must exist.
    ''' </summary>
    <Fact>
    Public Sub ThePagesRefuseWhatTheJobCannotUse()
        Dim strFolder As String = MakeFolder("docs", "a.txt")
        MakeFolderBackupJob("Taken", strFolder, Path.Combine(m_strRoot, "backups"))
        OpenForm()
        Run("upbBackupTypeLocal_Click", m_frm.upbBackupTypeLocal, EventArgs.Empty)

        m_frm.txtJobName.Text = "  "
        Assert.False(CBool(Run("IsSimpleStartTabValid", False)))
        m_frm.txtJobName.Text = "a/b"
        Assert.False(CBool(Run("IsSimpleStartTabValid", False)))
        m_frm.txtJobName.Text = "Taken"
        Assert.False(CBool(Run("IsSimpleStartTabValid", False)))
        m_frm.txtJobName.Text = "New"
        Assert.True(CBool(Run("IsSimpleStartTabValid", False)))

        m_frm.cboBackupType.Text = "Differential"
        Assert.False(CBool(Run("IsSimpleBackupTypeTabValid", False)))
        m_frm.cboBackupParentJob.Text = "Taken"
        Assert.True(CBool(Run("IsSimpleBackupTypeTabValid", False)))

        m_frm.txtJobDestination.Text = Path.Combine(m_strRoot, "missing")
        Assert.False(CBool(Run("IsSimpleWhereBackupTabValid", False)))
        m_frm.txtJobDestination.Text = strFolder
        Assert.True(CBool(Run("IsSimpleWhereBackupTabValid", False)))
    End Sub

    ''' <summary>
    ''' The System State box checks the tree's node, and clearing the node clears the box.
    ''' </summary>
    <Fact>
    Public Sub TheSystemStateBoxAndTheTreeFollowEachOther()
        OpenForm()
        Run("upbBackupTypeLocal_Click", m_frm.upbBackupTypeLocal, EventArgs.Empty)
        Dim nodSystemState As TreeNode = m_frm.utvWhat.FindNodeByPath("System State")

        m_frm.chkSimpleWhatSystemState.Checked = True
        Assert.Equal(UniverseTreeView.CheckBoxStates.Checked, DirectCast(nodSystemState.Tag, UniverseTreeView.NodeInfo).enmCheckState)
        m_frm.utvWhat.ToggleTreeNodeState(nodSystemState)
        Assert.False(m_frm.chkSimpleWhatSystemState.Checked)
    End Sub

    ''' <summary>
    ''' With OUTLOOK.EXE under the folder that ProgramFiles names (Mono gives no program folder),
    ''' the Outlook box stays checked and lists the user's stores.
    ''' </summary>
    <Fact>
    Public Sub TheOutlookBoxListsTheStoresWhenOutlookIsUnderProgramFiles()
        MakeFolder(Path.Combine("Programs", "Microsoft Office", "Office12"), "OUTLOOK.EXE")
        MakeFolder(Path.Combine("data", "Microsoft", "Outlook"), "Mail.pst", "Archive.pst")
        Dim strPreviousPrograms As String = Environment.GetEnvironmentVariable("ProgramFiles")
        Dim strPreviousData As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        Environment.SetEnvironmentVariable("ProgramFiles", Path.Combine(m_strRoot, "Programs"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(m_strRoot, "data"))
        Try
            OpenForm()
            Run("upbBackupTypeLocal_Click", m_frm.upbBackupTypeLocal, EventArgs.Empty)
            m_frm.txtJobName.Text = "Mail"
            Run("uscStartBackup_NextClicked")
            Run("uscBackupType_NextClicked")
            m_frm.chkSimpleOutlookBackup.Checked = True
            Assert.True(WaitUntil(Function() m_frm.lvwSimpleOutlookFiles.Items.Count = 2), "the stores were not listed")
            Assert.True(m_frm.chkSimpleOutlookBackup.Checked)
        Finally
            Environment.SetEnvironmentVariable("ProgramFiles", strPreviousPrograms)
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", strPreviousData)
        End Try
    End Sub

#Region "Helpers"

    ''' <summary>
    ''' The form as the client has it after start-up: connected to the engine, its replies filed
    ''' where it waits for them. Its window exists but is not shown (showing it loads the client).
    ''' </summary>
    Private Sub OpenForm()
        m_objEngine.StartEngine()
        m_rmsEngine = ConnectToEngine(0, m_intEnginePort, m_colReplies)
        Assert.True(WaitUntil(Function() m_rmsEngine.Connected), "no connection to the engine")
        BaseObj.MessageReplies = m_colReplies

        m_frm = OpenWizardForm(m_rmsEngine, m_colReplies)
        ' The wizard's lists as the form's start fills them.
        Run("InitializeTheLittleStuff")
    End Sub

    ''' <summary>
    ''' The form opened and a local backup named as given walked from its button to the Output page:
    ''' a new folder of one file checked on the What page (returned), a new destination folder given
    ''' on the Where page.
    ''' </summary>
    Private Function WalkLocalJobToOutputPage(ByVal strName As String) As String
        Dim strFolder As String = MakeFolder("docs", "a.txt")
        OpenForm()
        Run("upbBackupTypeLocal_Click", m_frm.upbBackupTypeLocal, EventArgs.Empty)
        m_frm.txtJobName.Text = strName
        Run("uscStartBackup_NextClicked")
        Assert.Same(m_frm.tabJobBackupType, m_frm.tbcIO.SelectedTab)
        Run("uscBackupType_NextClicked")
        Assert.Same(m_frm.tabJobWhat, m_frm.tbcIO.SelectedTab)
        m_frm.utvWhat.ToggleTreeNodeState(m_frm.utvWhat.FindNodeByPath(strFolder))
        ' The folder's size is counted on a thread that waits for the form to show it.
        Assert.True(WaitUntil(Function() m_frm.txtWhatFileCount.Text = "1"))
        Run("uscWhatBackup_NextClicked")
        m_frm.txtJobDestination.Text = MakeFolder("backups")
        Run("uscWhereBackup_NextClicked")
        Assert.Same(m_frm.tabJobOutput, m_frm.tbcIO.SelectedTab)
        Return strFolder
    End Function

    ''' <summary>Next on the schedule, purge, power and extra settings pages of a local backup.</summary>
    Private Sub NextFromScheduleToConfirm()
        Run("uscSchedule_NextClicked")
        Run("uscPurge_NextClicked")
        Run("uscPowerOptions_NextClicked")
        Run("uscExtraSettings_NextClicked")
    End Sub

    Private Function Run(ByVal strMethod As String, ByVal ParamArray aryArgs() As Object) As Object
        Return GetType(frmWizardGUI).GetMethod(strMethod, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m_frm, aryArgs)
    End Function

    ''' <summary>A member of the form, a field or (for WithEvents) the property over it.</summary>
    ''' <summary>Another station of this customer, as the central server's list would leave it.</summary>
    Private Sub AddStoredStation()
        Dim objStation As New StoredStations
        objStation.Add()
        objStation.ID = m_intSTATION_ID
        objStation.Name = "Offsite Box"
        objStation.ExternalIP = "127.0.0.1"
        objStation.LocalIP = "127.0.0.1"
        objStation.AlternateIPAddress = ""
        objStation.Port = GetFreePort()
        objStation.LicenseType = "Registered Workstation"
        objStation.Status = StoredStations.RemoteStationStatuses.Online
        objStation.Save()
    End Sub

    Private Function MakeFolder(ByVal strName As String, ByVal ParamArray strFiles As String()) As String
        Dim strFolder As String = Path.Combine(m_strRoot, strName)
        Directory.CreateDirectory(strFolder)
        For Each strFile As String In strFiles
            File.WriteAllText(Path.Combine(strFolder, strFile), strFile & " in " & strName)
        Next
        Return strFolder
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
