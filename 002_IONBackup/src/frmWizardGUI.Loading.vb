' Handles startup and support tasks for the wizard form. On Load it swaps in a pending replacement
' for the zip library DLL, runs a fixed series of database mini-updates, and may migrate an older
' database through a migration dialog. It then calls LoadForm, in silent mode when "/q" is on the
' command line. LoadForm makes sure the engine is running, connects to it on the loopback address
' with one retry, builds the global settings, runs InitializeForm, starts the local listener and
' offers any downloaded update. Several paths stop the process with End, for example when the
' engine can't be reached or the user declines migration. Other members install or uninstall the
' engine service through InstallUtil, read the service's registry values, test connectivity and
' build the Confirm page summary.
Imports System.Net.Sockets
Imports System.IO
Imports System.IO.Compression
Imports System.Threading
Imports System.ServiceProcess
Imports System.Reflection
Imports Dart.PowerTCP.Zip
Imports Microsoft.Win32
Imports ION_Backup.ION_Logic
Imports ION_Backup.ION_Logic.PublicEnums

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The outer Try makes SetToolTips and the "ION Started" log line run even when a startup step
    ''' throws. Such errors are always logged, and they are shown to the user only when "/q" is
    ''' absent.
    ''' </summary>
    Private Sub frmWizardGUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Try
                ' The executing assembly's folder is the install directory. A trailing separator
                ' is appended so that file names can be concatenated onto it directly.
                Dim strCurrentDir As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location.ToString)
                strCurrentDir = Formatter.AppendDirectorySeparatorIfNecessary(strCurrentDir)

                ' A file ending in ".dl_" marks a pending replacement for the zip library. The
                ' existing DLL is deleted first because File.Move throws when the destination
                ' already exists.
                Dim blnNeedsReplacing As Boolean = System.IO.File.Exists(strCurrentDir & "Dart.PowerTCP.Zip.dl_")
                If blnNeedsReplacing Then
                    Dim blnFileExists As Boolean = System.IO.File.Exists(strCurrentDir & "Dart.PowerTCP.Zip.dll")
                    If blnFileExists Then System.IO.File.Delete(strCurrentDir & "Dart.PowerTCP.Zip.dll")
                    System.IO.File.Move(strCurrentDir & "Dart.PowerTCP.Zip.dl_", strCurrentDir & "Dart.PowerTCP.Zip.dll")
                    modGlobals.g_objLogger.Log("Dart Zip DLL updated to 2.0.1.0", Logger.EventCategory.GeneralDebugInfo, _
                                                                         Logger.EventID.GeneralInfo, System.Diagnostics.EventLogEntryType.Information)
                End If
            Catch ex As Exception
                modGlobals.g_objLogger.Log(ex, "")
                ' A failed swap is reported but is not fatal, so startup continues with whichever
                ' DLL is present.
                MessageBox.Show("There was an error updating the compression and encryption libraries.  Please contact TalroTix support at support@talrotix.com", "Ugh", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            ' The four mini-updates run in a fixed order and independently. A False result only
            ' skips the log line, and the later updates still run.
            Dim blnSuccess As Boolean = DatabaseUpdateEngine.PerformMini25_3010_Update()
            If blnSuccess Then
                modGlobals.g_objLogger.Log("Database mini-update completed (25_1-3010)", System.Diagnostics.EventLogEntryType.Information)
            End If

            blnSuccess = DatabaseUpdateEngine.PerformMini25_3042_Update()
            If blnSuccess Then
                modGlobals.g_objLogger.Log("Database mini-update completed (25_1-3042)", System.Diagnostics.EventLogEntryType.Information)
            End If

            blnSuccess = DatabaseUpdateEngine.PerformMini25_3045_Update()
            If blnSuccess Then
                modGlobals.g_objLogger.Log("Database mini-update completed (25_1-3045)", System.Diagnostics.EventLogEntryType.Information)
            End If

            blnSuccess = DatabaseUpdateEngine.PerformMini25_3050_Update()
            If blnSuccess Then
                modGlobals.g_objLogger.Log("Database mini-update completed (25_1-3050)", System.Diagnostics.EventLogEntryType.Information)
            End If

            ' A True result means an older database exists that can be migrated. Answering No
            ' stops the process with End, so ION never runs on top of an unmigrated database.
            blnSuccess = DatabaseUpdateEngine.IsDatabaseUpdateable()
            If blnSuccess Then
                Dim blnCancel As Boolean = MessageBox.Show("ION will now attempt to migrate from version 2 to the current version.  Do you wish to continue? (If you choose ""No"" then ION will close)", _
                                                            "Migration", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = _
                                                            Windows.Forms.DialogResult.No
                If blnCancel Then
                    End
                Else
                    Dim frm As New frmDatabaseMigration
                    ' Migration counts as done only when the dialog returns OK. Any other result
                    ' also ends the process.
                    blnSuccess = frm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK
                    If blnSuccess Then
                        'Renaming file
                        Try
                            ' A failed rename is not fatal. It is logged, and the user is told
                            ' which file to rename by hand and what to rename it to.
                            DatabaseUpdateEngine.RenameVersion2Database()
                        Catch ex As Exception
                            modGlobals.g_objLogger.Log("Error renaming version 2 database - " & ex.Message, Diagnostics.EventLogEntryType.Error)
                            MessageBox.Show("There was an error renaming the old ION database.  Please go to the ION install directory and rename the file named ""ION.udb"" to ""ION.udb.old""", "Database Rename", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End Try
                    Else
                        End
                    End If
                End If
            End If

            ' "/q" makes LoadForm run silently, which suppresses its message boxes and its update
            ' prompt.
            blnSuccess = My.Application.CommandLineArgs.Contains("/q")
            If blnSuccess Then
                LoadForm(True)
            Else
                LoadForm(False)
            End If
        Catch ex As Exception
            modGlobals.g_objLogger.Log(ex, "")
            ' In quiet mode the exception is only logged and is never displayed.
            If Not My.Application.CommandLineArgs.Contains("/q") Then DisplayAndHandleException(ex, True)
        Finally
            SetToolTips()
            modGlobals.g_objLogger.Log("ION Started", Diagnostics.EventLogEntryType.Information)
        End Try

    End Sub

    ''' <summary>
    ''' The order of steps matters here. The collections and this machine's settings are created
    ''' first because the engine check and the connection read them. The station ID and the global
    ''' settings follow the connection, and InitializeForm, the listener and the update check come
    ''' last. BaseObj.MessageReplies is given the same collection object as the form's field, so
    ''' replies collected through BaseObj can be seen here.
    ''' </summary>
    Private Sub LoadForm(ByVal blnSilent As Boolean)

        m_objGlobalSettingsThisMachine = New GlobalSettings
        m_dtIncomingTransfers = New DataTable
        m_colJobProcessingStats = New JobProcessingStatsCollection
        m_colMessageReplies = New RemoteStation.MessageReplyCollection
        BaseObj.MessageReplies = m_colMessageReplies

        ' "/d" skips the check on the engine process or service. Without it, when the engine can't
        ' be found or started, the tray icon is removed and the process ends.
        If Not My.Application.CommandLineArgs.Contains("/d") Then
            If Not CheckIfIONserviceIsRunning() Then
                If Not blnSilent Then MessageBox.Show("The ION Engine cannot be contacted.  Please ensure that ION is correctly installed and then restart it.", "Ouch", MessageBoxButtons.OK, MessageBoxIcon.Information)
                KillTrayIcon()
                End
            End If
        End If

        ' Both branches pass 15, and only the Boolean differs. It is True only when "/s" was given
        ' and no restart was requested.
        If m_blnRestartRequested Or Not My.Application.CommandLineArgs.Contains("/s") Then
            WaitForIONengineToStart(15, False)
        Else
            WaitForIONengineToStart(15, True)
        End If
        ' DoEvents keeps the form processing window messages between the slow, blocking startup
        ' steps.
        Application.DoEvents()

        m_objEssentialSettings = New EssentialSettings
        Application.DoEvents()

        ' The engine is always reached on the loopback address, using the service port from this
        ' machine's settings.
        Dim strEngineIP As String = "127.0.0.1"
        modGlobals.g_objLogger.Log("Connecting to Engine. IP:" & strEngineIP & " Port:" & m_objGlobalSettingsThisMachine.ServicePort.ToString, Diagnostics.EventLogEntryType.Information)
        ConnectToIONService(strEngineIP, m_objGlobalSettingsThisMachine.ServicePort)
        ' On failure there is exactly one retry, after a one-second pause. A second failure
        ' removes the tray icon and ends the process, with a message box unless silent.
        If Not IONengine.Connected Then
            System.Threading.Thread.Sleep(1000)
            modGlobals.g_objLogger.Log("First attempt to connect to engine failed...  Trying one more time", Diagnostics.EventLogEntryType.Warning)
            ConnectToIONService(strEngineIP, m_objGlobalSettingsThisMachine.ServicePort)
            If Not IONengine.Connected Then
                If Not blnSilent Then MessageBox.Show("ION cannot connect to the ION service.  Please ensure that ION is installed correctly.", "ION", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                KillTrayIcon()
                End
            End If
        End If

        ' The local station takes its ID from this machine's settings once the engine connection
        ' is up.
        LocalStation.StationID = m_objGlobalSettingsThisMachine.StationID

        'Get global settings
        modGlobals.g_objLogger.Log("Retrieving global settings", Diagnostics.EventLogEntryType.Information)
        ' The global settings are created only after a successful connection. InitializeForm reads
        ' them for the tray icon, the window state, the FunID and the licensing checks.
        m_objGlobalSettings = New GlobalSettings
        InitializeForm()
        LocalStation.Listen(m_objEssentialSettings.ClientPort)

        ' Errors in the update check are logged only and never block startup. "/u" applies an
        ' available update without asking. In silent mode without "/u", AndAlso skips the prompt,
        ' so nothing is applied.
        Try
            If IsUpdateAvailable() Then
                Dim strVersion As String = GetLatestVersionDownloaded()
                If My.Application.CommandLineArgs.Contains("/u") Then
                    ApplyNewVersion()
                Else
                    If Not blnSilent AndAlso MessageBox.Show("There is an update available to version " & strVersion & ".  Would you like to apply it now?", "Keepin' it fresh", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ApplyNewVersion()
                    End If
                End If
            End If
        Catch Exc As Exception
            modGlobals.g_objLogger.Log(Exc, "Error checking for update in start up")
        End Try
    End Sub

    ''' <summary>
    ''' The first entry is this station, added only when its user-given name isn't blank. A second
    ''' entry, the station the global settings describe, is added when its ID differs from this
    ''' machine's. The combo text ends as the last entry added. For example, this machine "Office"
    ''' viewing station "Lab" gives the items "Office - [This Station]" and "Lab", with the text
    ''' "Lab". With a blank name and matching IDs the list stays empty and the text is "".
    ''' </summary>
    Private Sub InitializeRemoteAccessCombo()

        cboWelcomeChooseStation.Items.Clear()

        Dim strThisStation As String = ""
        If m_objGlobalSettingsThisMachine.UserGivenStationName.Trim <> "" Then
            cboWelcomeChooseStation.Items.Add(m_objGlobalSettingsThisMachine.UserGivenStationName & " - [This Station]")
            strThisStation = m_objGlobalSettingsThisMachine.UserGivenStationName & " - [This Station]"
        End If

        If m_objGlobalSettings.StationID <> m_objGlobalSettingsThisMachine.StationID Then
            cboWelcomeChooseStation.Items.Add(m_objGlobalSettings.UserGivenStationName)
            strThisStation = m_objGlobalSettings.UserGivenStationName
            ' The tree view is given the engine connection only when another station is being
            ' viewed; otherwise it gets Nothing.
            utvWhat.IONengine = Me.IONengine
            utvWhat.IONengine = Me.IONengine
        Else
            utvWhat.IONengine = Nothing
            utvWhat.IONengine = Nothing
        End If

        cboWelcomeChooseStation.Text = strThisStation

    End Sub

    ''' <summary>
    ''' The BackupJob object works as a cursor over rows. SetToAll loads every job, and setting
    ''' CurrentRowPosition makes Name and ID read that row.
    ''' </summary>
    Private Sub InitializeTrayRunBackupsList()

        'Load quick backups sub menu
        Dim objColBackupJobs As New BackupJob(m_rmsIONengine)
        objColBackupJobs.SetToAll()

        tsmiTrayRunBackup.DropDownItems.Clear()
        ' With no jobs, the tray item is disabled and its text says none are configured, so an
        ' empty submenu never opens.
        If objColBackupJobs.Count = 0 Then
            tsmiTrayRunBackup.Text = "Run Backup (none configured)"
            tsmiTrayRunBackup.Enabled = False
        Else
            tsmiTrayRunBackup.Text = "Run Backup"
            tsmiTrayRunBackup.Enabled = True
            Dim tmiNew As ToolStripItem
            Dim i As Integer
            For i = 0 To objColBackupJobs.Count - 1
                objColBackupJobs.CurrentRowPosition = i
                tmiNew = tsmiTrayRunBackup.DropDownItems.Add(objColBackupJobs.Name)
                ' Each menu item carries its job ID in Tag, so a click can be matched to the job
                ' even when two jobs share a name.
                tmiNew.Tag = objColBackupJobs.ID
            Next
        End If

    End Sub

    ''' <summary>
    ''' A Tag of 1 is held during initialization, and the Finally block resets it to 0 even when a
    ''' step throws.
    ''' </summary>
    Private Sub InitializeForm()

        Try
            'cboWelcomeChooseStation.Tag = 1 prevents infinite loop
            cboWelcomeChooseStation.Tag = 1

            'Hide all tabs except Welcome
            HideAllTabs()
            Application.DoEvents()

            'Add ION Backup to the system tray if stated in the global settings
            If Not m_objGlobalSettings.ShowIconInTray Then
                ntiTrayIcon.Visible = False
            Else
                ntiTrayIcon.Visible = True
            End If

            'Retrieving key settings
            InitializeTheLittleStuff()

            'Show ION Backup at launch
            If (My.Application.CommandLineArgs.Contains("/s") Or m_blnRestartRequested) Then
                Me.WindowState = FormWindowState.Normal
                m_blnRestartRequested = False
            Else
                If m_objGlobalSettings.StartInSystemTray And (m_objGlobalSettings.RegistrationState = GlobalSettings.RegistrationStates.Registered And m_objGlobalSettings.LicenseState = GlobalSettings.LicenseStates.Licensed) Then
                    Me.WindowState = FormWindowState.Minimized
                Else
                    Me.WindowState = FormWindowState.Normal
                End If
            End If
            Application.DoEvents()

            Me.Show()
            Application.DoEvents()

            'Send Current Display Job message to ION engine so it won't erase it (system messages always show on the display if no current display job - not Invalid Funk ID red)
            SendCurrentDisplayJobMessageToIONengine("")
            Application.DoEvents()

            ' An empty FunID means no customer ID has been entered yet. In that case only the
            ' customer ID tab is shown, and the licensing checks and job loading are skipped. If
            ' the station is unregistered or unlicensed, it gets a warning balloon and limited
            ' tabs. Otherwise loading continues and any job already running is picked up.
            If m_objGlobalSettings.FunID = "" Then
                ShowTabCustomerID()
            Else
                'Check if the station is registered and licensed
                CheckIfStationIsRegisteredAndLicensed(False, True)
                If m_objGlobalSettings.RegistrationState = GlobalSettings.RegistrationStates.Unregistered Or m_objGlobalSettings.LicenseState = GlobalSettings.LicenseStates.Unlicensed Then
                    ShowBalloonTip(1500, "ION", "ION - Needs action to be able to run", ToolTipIcon.Warning)
                    ShowTabsAccordingToLicensingAndRegistrationState()
                Else
                    ContinueLoadingWithValidFunIDAndConnected()
                    Application.DoEvents()

                    CheckIfJobsAreRunningAndPopulateCollection()
                End If
            End If
            Application.DoEvents()

            ' The box path, the tray backup list and the transfers timer are set up on every path
            ' through the branch above.
            IONBoxPath = GetIONBOXPath()

            'Set up run backup list in sys tray menu
            InitializeTrayRunBackupsList()

            ' The incoming-transfers timer ticks every 3000 ms, which is every 3 seconds, and
            ' starts only after everything else is initialized.
            m_tmrIncomingTransfers.Interval = 3000
            m_tmrIncomingTransfers.Start()

        Finally
            cboWelcomeChooseStation.Tag = 0
        End Try

    End Sub

    ''' <summary>
    ''' Builds a current-display-job notification and sends it without waiting for a reply.
    ''' InitializeForm passes "" as the job name.
    ''' </summary>
    Private Sub SendCurrentDisplayJobMessageToIONengine(ByVal strJobName As String)

        'Send Current Display Job message to ION engine so it won't erase it (system messages always show on the display if no current display job - not Invalid Funk ID red)
        Dim strMessage As String = MessageTranslator.CreateJobCurrentDisplayNotification(strJobName)
        IONengine.SendMessage(strMessage)

    End Sub

    ''' <summary>
    ''' Returns True when an engine process is found, when the service exists (whether or not it was
    ''' just started), or when the engine executable is launched. It returns False when the
    ''' executable is missing, when Process.Start returns Nothing, or when an exception is thrown in
    ''' the not-running branch.
    ''' </summary>
    Private Function CheckIfIONserviceIsRunning() As Boolean

        'Check if the ION engine is running.  Return true if it's running or we can start it
        Dim aryIONengine As Process() = ION_Engine.ION_Engine.GetProgramProcesses("ION_Engine")
        Dim blnReturn As Boolean = False

        If aryIONengine.Length > 0 Then
            ' If found, check status
            Dim blnCheckAgain As Boolean = True
            ' When a process is found, the loop polls every 500 ms until this machine's
            ' EngineStatus reads Off or ten passes are done. That is at most about 5 seconds
            ' before the status is set to Running.
            If blnCheckAgain Then
                Dim i As Integer = 0
                Do Until m_objGlobalSettingsThisMachine.EngineStatus = GlobalSettings.EngineStatuses.Off Or i >= 10
                    i += 1
                    Thread.Sleep(500)
                Loop
            End If
        End If

        ' With the service installed, a stopped service is marked Starting and started.
        ' ServiceController.Start doesn't wait for the Running state, so control falls through to
        ' the final Return True. Without the service, ION_Engine.exe is launched from the install
        ' directory instead.
        If aryIONengine.Length = 0 Then 'Engine is not running
            Try
                Dim blnIsIONinstalledAsAService As Boolean = IsIONinstalledAsAService()
                If blnIsIONinstalledAsAService Then
                    Dim objServiceController As New ServiceController("ION Engine")
                    If objServiceController.Status <> ServiceControllerStatus.Running Then
                        Try
                            ' Each registry write of the engine status is wrapped separately, so a
                            ' permissions failure is logged without stopping the engine from being
                            ' started.
                            m_objGlobalSettingsThisMachine.EngineStatus = GlobalSettings.EngineStatuses.Starting
                        Catch ex As Exception
                            modGlobals.g_objLogger.Log("Error setting engine status in registry. This is usually a permissions issue. Error = " & ex.Message, Diagnostics.EventLogEntryType.Error)
                        End Try
                        objServiceController.Start()
                    Else
                        Try
                            m_objGlobalSettingsThisMachine.EngineStatus = GlobalSettings.EngineStatuses.Running
                        Catch ex As Exception
                            modGlobals.g_objLogger.Log("Error setting engine status in registry. This is usually a permissions issue. Error = " & ex.Message, Diagnostics.EventLogEntryType.Error)
                        End Try
                    End If
                Else
                    ' The executable path is the install directory plus "ION_Engine.exe".
                    Dim strEngineFullPath As String = Formatter.AppendDirectorySeparatorIfNecessary(GetCurrentDirectory())
                    strEngineFullPath &= "ION_Engine.exe"

                    If Not System.IO.File.Exists(strEngineFullPath) Then
                        Return False
                    Else
                        Try
                            m_objGlobalSettingsThisMachine.EngineStatus = GlobalSettings.EngineStatuses.Starting
                        Catch ex As Exception
                            modGlobals.g_objLogger.Log("Error setting engine status in registry. This is usually a permissions issue. Error = " & ex.Message, Diagnostics.EventLogEntryType.Error)
                        End Try
                        Dim objEngine As System.Diagnostics.Process
                        objEngine = System.Diagnostics.Process.Start(strEngineFullPath)
                        If objEngine Is Nothing Then
                            Return False
                        Else
                            Return True
                        End If
                    End If
                End If
            Catch ex As Exception
                DisplayAndHandleException(ex, False)
                Return False
            End Try
        Else    'Engine is running
            Try
                m_objGlobalSettingsThisMachine.EngineStatus = GlobalSettings.EngineStatuses.Running
            Catch ex As Exception
                modGlobals.g_objLogger.Log("Error setting engine status in registry. This is usually a permissions issue. Error = " & ex.Message, Diagnostics.EventLogEntryType.Error)
            End Try
            Return True
        End If

        ' Reached from the service branch, this returns True without confirming that the service
        ' has reached Running. LoadForm's wait for the engine comes next.
        Return True

    End Function

    ''' <summary>
    ''' Looks for a backup record whose status is InProgress. On Success it loads that record's job
    ''' by JobID and adds one Running entry to the processing-stats collection, using the record's
    ''' destination, start time and totals.
    ''' </summary>
    Private Sub CheckIfJobsAreRunningAndPopulateCollection()

        Dim objBackupRecs As New BackupRecords(m_rmsIONengine)

        If objBackupRecs.SetByStatus(BackupRecords.JobRunStatuses.InProgress) = BaseObj.ReturnValue.Success Then
            'There is a job running
            'Get the job name in the collection
            Dim objJob As New Job(IONengine)
            objJob.SetByID(objBackupRecs.JobID)

            'Add this job to the chrono display
            Dim objJobProcessingStats As New JobProcessingStats(objJob.Name, objJob.Type, objBackupRecs.Destination, objBackupRecs.ID, _
                                                                objBackupRecs.StartTime, objBackupRecs.TotalFiles, objBackupRecs.TotalBytes, _
                                                                JobProcessingStats.JobProcessingStates.Running, Nothing, Nothing, Nothing, Nothing, Nothing, _
                                                                Nothing, Nothing, Nothing, Nothing, "", "", 0, 0, 0)
            ' The totals are also assigned to these two properties after the constructor has run.
            objJobProcessingStats.TotalNumberOfFiles = objBackupRecs.TotalFiles
            objJobProcessingStats.TotalFileSize = objBackupRecs.TotalBytes
            m_colJobProcessingStats.Add(objJobProcessingStats)
        End If

    End Sub

    ''' <summary>
    ''' Sets the menu text from the service's current state. The service click handler calls this
    ''' again once it has finished.
    ''' </summary>
    Private Sub AdjustInstallServiceMenuOptionByServiceState()

        If IsIONinstalledAsAService() Then
            tsmiIONService.Text = "Uninstall ION service"
        Else
            tsmiIONService.Text = "Install ION as a service"
        End If

    End Sub

    ''' <summary>
    ''' Creates three balloon-style ToolTip components, one per group of buttons. This runs once,
    ''' from the Finally block of Load.
    ''' </summary>
    Private Sub SetToolTips()
        ' Create the ToolTip and associate with the Form container.
        Dim toolTip1 As New ToolTip

        ' Set up the ToolTip text for the Object.
        With toolTip1
            .IsBalloon = True
            .SetToolTip(btnGlobalExcludeRuleAdd, "Add Rule")
            .SetToolTip(btnGlobalExcludeRuleEdit, "Edit Rule")
            .SetToolTip(btnGlobalExcludeRuleRemove, "Remove Rule")
        End With

        Dim tt As New ToolTip
        With tt
            .IsBalloon = True
            .SetToolTip(upbJobHistBrowseTo, "Manually browse to a job")
            .SetToolTip(upbJobHistClose, "Close the Job History tab")
            .SetToolTip(upbJobHistDelete, "Delete the selected job(s) from the history and their location")
            .SetToolTip(upbJobHistGoTo, "Go to the folder of the selected job")
            .SetToolTip(upbJobHistRefresh, "Refeshes the history")
            .SetToolTip(upbJobHistView, "View the selected job in the Job Viewer")
        End With

        Dim toolTip3 As New ToolTip
        ' Set up the ToolTip text for the Object.
        With toolTip3
            .IsBalloon = True
            .SetToolTip(btnEmailNotificationAdd, "Add an email address")
            .SetToolTip(btnEmailNotificationRemove, "Remove the current email address")
        End With
    End Sub

    ''' <summary>
    ''' Refresh reloads the global settings before the tabs are chosen from the registration and
    ''' license states.
    ''' </summary>
    Private Sub ContinueLoadingWithValidFunIDAndConnected()

        'Retrieve global backup properties and show the appropriate tabs accordingly
        m_objGlobalSettings.Refresh()

        ShowTabsAccordingToLicensingAndRegistrationState()

        'Remote station combo
        If m_objGlobalSettings.RegistrationState = GlobalSettings.RegistrationStates.Registered And m_objGlobalSettings.LicenseState = GlobalSettings.LicenseStates.Licensed Then
            InitializeRemoteAccessCombo()
            LocalStation.Listen(m_objEssentialSettings.ClientPort)
        Else
            cboWelcomeChooseStation.Visible = False
            lblWelcomeChooseStation.Visible = False
        End If

        'Adjust tray icon
        AdjustTrayIconMessageByCurrentState()

        'Refresh all remote client stations' info and update the database accordingly
        If IONengine.Connected Then RequestRemoteStationUpdate(False)

    End Sub

    ''' <summary>
    ''' There are three outcomes: CanReceive with Active, CanReceive with Inactive, and everything
    ''' else. For example, CanReceive False with ReceiveState Active still shows "not allowed".
    ''' </summary>
    Private Sub AdjustStatusBarAccordingToListeningState()

        If m_objGlobalSettings.CanReceive And m_objGlobalSettings.ReceiveState = GlobalSettings.ReceiveStates.Active Then
            tsslListener.Text = "Allowing incoming transfers"
        ElseIf m_objGlobalSettings.CanReceive And m_objGlobalSettings.ReceiveState = GlobalSettings.ReceiveStates.Inactive Then
            tsslListener.Text = "Incoming transfers not activated"
        Else
            tsslListener.Text = "Incoming transfers not allowed"
        End If

    End Sub

    ''' <summary>
    ''' The engine check is simply IONengine.Connected. The server check sends an IP update
    ''' notification and waits for its confirmation, where an empty reply or an exception means the
    ''' server can't be reached. When the engine isn't connected, a reconnect to the loopback
    ''' address is attempted instead.
    ''' </summary>
    Private Sub tsmiCheckConnectivityToServerAndEngine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCheckConnectivityToServerAndEngine.Click

        Dim objProgress As New frmProgress("Checking connectivity status")
        objProgress.pbrProgress.Style = ProgressBarStyle.Marquee

        Try
            objProgress.Show(Me)
            DoEventsAndChill(500)
            Dim blnTestIONengine As Boolean = False
            Dim blnTestIONserver As Boolean = False

            If IONengine.Connected Then
                blnTestIONengine = True
                Try
                    If SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateStationIPupdateNotification(0, ""), MessageTranslator.EventTypes.StationIPupdateConfirmation) = "" Then
                        blnTestIONserver = False
                    Else
                        blnTestIONserver = True
                    End If
                Catch exc As Exception
                    blnTestIONserver = False
                End Try

            Else
                ConnectToIONService("127.0.0.1", m_objEssentialSettings.ServicePort)
            End If

            ' The progress form is closed before the result box appears. The Finally block closes
            ' it again, which covers the exception path.
            objProgress.Close()
            DoEventsAndChill(70)

            Dim strMessage As String
            ' Both checks passing gives an information box; any other combination gives a warning
            ' box with the matching text.
            If blnTestIONengine And blnTestIONserver Then
                strMessage = "Connection to the ION engine and the TalroTix server are good to go!"
            ElseIf blnTestIONengine Then
                strMessage = "Connection cannot be made to the TalroTix server"
            Else
                strMessage = "Connection to the ION engine is not established.  Please restart ION and try again."
            End If

            If blnTestIONengine And blnTestIONserver Then
                MessageBox.Show(strMessage, "Hi-yo!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(strMessage, "Argh", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            modGlobals.g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            If objProgress IsNot Nothing Then
                objProgress.Close()
                objProgress = Nothing
            End If
        End Try

    End Sub

    Private Function IsIONinstalledAsAService() As Boolean

        ' Any exception while reading ServiceName, as happens when no service of that name exists,
        ' is turned into False.
        Using objServiceController As New ServiceController("ION Engine")
        Try
            Select Case objServiceController.ServiceName
                Case "" : Return False
                Case Else : Return True
            End Select
        Catch ex As Exception
            Return False
        End Try
        End Using

    End Function

    ''' <summary>
    ''' Reads the service's "Start" value from its registry key, defaulting to 0 when the value is
    ''' absent, and casts it to ServiceStartMode. For example, 2 is Automatic, 3 is Manual and 4 is
    ''' Disabled.
    ''' </summary>
    Private Function GetServiceStartupType() As ServiceStartMode
        Dim ptrRegKey As RegistryKey

        ptrRegKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Services\ION Engine", False)
        Using ptrRegKey
            Return CType(CInt(ptrRegKey.GetValue("Start", 0)), ServiceStartMode)
        End Using
    End Function

    Private Sub SetServiceStartupType(ByVal enm As ServiceStartMode)
        Dim ptrRegKey As RegistryKey

        ' The key is opened writable (True), which needs write rights under HKEY_LOCAL_MACHINE.
        ptrRegKey = Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Services\ION Engine", True)
        Using ptrRegKey
            ptrRegKey.SetValue("Start", CInt(enm))
        End Using
    End Sub

    ''' <summary>
    ''' "ObjectName" holds the account the service runs under. On any failure the error is logged,
    ''' and the text "Could not retrieve" is returned as the value rather than raised.
    ''' </summary>
    Private Function GetServiceAccountName() As String

        Try
            Using rgkServiceKey As RegistryKey = _
                Registry.LocalMachine.OpenSubKey("System\CurrentControlSet\Services\ION Engine", False)

            Dim strServiceAccountName As String = ""
            strServiceAccountName = rgkServiceKey.GetValue("ObjectName", "").ToString
            Return strServiceAccountName
            End Using
        Catch exc As Exception
            modGlobals.g_objLogger.Log(exc, "")
            Return "Could not retrieve"
        End Try

    End Function

    ''' <summary>
    ''' Works as a toggle: when the service is absent it is installed, and when present it is
    ''' uninstalled by passing " /u " to InstallUtil. Only a Yes answer runs InstallUtil, but the
    ''' menu text is refreshed either way.
    ''' </summary>
    Private Sub tsmiIONService_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiIONService.Click

        Dim strArgs As String

        Try

            Dim blnIsIONinstalledAsAService As Boolean = IsIONinstalledAsAService()
            Dim strQuestion As String = "Do you wish to install ION as a service?"
            strArgs = ""
            If blnIsIONinstalledAsAService Then
                strQuestion = "Do you wish to uninstall ION as a service? (ION will have to been restarted)"
                strArgs = " /u "
            End If

            If MessageBox.Show(strQuestion, "At your service", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                Dim strInstallUtilPath As String = Formatter.AppendDirectorySeparatorIfNecessary(Environment.SystemDirectory)
                ' The path is lowercased so that the case-sensitive Replace matches. For example,
                ' "C:\Windows\System32\" becomes "c:\windows\system32\", then "c:\windows\", and
                ' the framework folder is appended to that.
                strInstallUtilPath = strInstallUtilPath.ToLower.Replace("system32\", "")
                strInstallUtilPath = strInstallUtilPath & "Microsoft.NET\Framework\v2.0.50727"

                If Not File.Exists(strInstallUtilPath & "\InstallUtil.exe") Then
                    Throw New Exception("Cannot find the service installation exectuable required to install ION as service.  Please contact tech support at support@talrotix.com")
                End If

                Dim psiStart As New ProcessStartInfo
                psiStart.FileName = "InstallUtil.exe"
                ' The engine path is wrapped in double quotes so that an install directory with
                ' spaces stays a single argument.
                psiStart.Arguments = """" & GetCurrentDirectory() & "ION_Engine.exe" & """" & strArgs
                psiStart.WindowStyle = ProcessWindowStyle.Normal
                psiStart.WorkingDirectory = strInstallUtilPath

                Dim prcServiceInstall As Process = System.Diagnostics.Process.Start(psiStart)
                ' Waits for InstallUtil to finish. Success is decided by reading the service state
                ' again, not by InstallUtil's exit code.
                prcServiceInstall.WaitForExit()

                ' The branch is chosen from the state read before InstallUtil ran. Success is
                ' confirmed by reading the state again, and on success ION restarts.
                If Not blnIsIONinstalledAsAService Then 'should be installed now
                    modGlobals.g_objLogger.Log("Installing ION as a service using InstallUtil and these arguments - [" & psiStart.Arguments & "]", System.Diagnostics.EventLogEntryType.Information)
                    If IsIONinstalledAsAService() Then
                        MessageBox.Show("ION can now run as a service. ION will now restart.", "Woo Hoo!", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RestartIONandEngine(True)
                    Else
                        MessageBox.Show("There was as error installing ION as service.  Please check the Event Viewer and contact TalroTix support.", "Bummer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else 'should be uninstalled now
                    modGlobals.g_objLogger.Log("Uninstalling ION as a service using InstallUtil and these arguments - [" & psiStart.Arguments & "]", System.Diagnostics.EventLogEntryType.Information)
                    If Not IsIONinstalledAsAService() Then
                        MessageBox.Show("ION service has been removed.  ION will now restart.", "Later Gator", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        RestartIONandEngine(True)
                    Else
                        MessageBox.Show("There was as error uninstalling ION as service.  Please check the Event Viewer and contact TalroTix support.", "Bummer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If
            End If

            AdjustInstallServiceMenuOptionByServiceState()
        Catch ex As Exception
            modGlobals.g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Sends the same IP update notification as the connectivity test, but without waiting for a
    ''' confirmation.
    ''' </summary>
    Private Sub SendIPUpdateToMainServer()

        'Send the new IP to the main server
        Dim strMessage As String = MessageTranslator.CreateStationIPupdateNotification(0, "")
        IONengine.SendMessage(strMessage)

    End Sub

    ''' <summary>
    ''' The Confirm page's summary of the job the wizard is about to save, one plain line a choice,
    ''' read from the wizard's own controls. The password is never shown.
    ''' </summary>
    Private Sub RefreshLinksInRichTextBoxes()
        Dim lstLines As New List(Of String)
        lstLines.Add(Label9.Text & ": " & txtJobName.Text)

        ' A transfer of a local backup lists its parent job as its source. Every other job lists
        ' each checked tree node's path and skips shortcut nodes.
        If m_enmCurrentSimpleViewJobType = Job.JobTypes.Transfer AndAlso cboBackupType.Text = "Transfer of Local Backup" Then
            lstLines.Add("What: " & cboBackupParentJob.Text)
        Else
            For Each nod As TreeNode In utvWhat.CheckedNodes
                Dim objNI As UniverseTreeView.NodeInfo = DirectCast(nod.Tag, UniverseTreeView.NodeInfo)
                If objNI.enmType <> UniverseTreeView.NodeTypes.Shortcut Then lstLines.Add("What: " & objNI.strPath)
            Next
        End If
        ' Each optional source adds a line with its tab caption, the chosen server or instance and
        ' its checked items. For example, checked databases "A" and "B" end the line with "- A,
        ' B".
        If chkSQLServer.Checked Then lstLines.Add("What: " & tabWhatSQLServer.Text & " " & cboSQLChooseInstance.Text & " - " & GetCheckedItemsText(lvwSQLDatabases))
        If chkExchange.Checked Then lstLines.Add("What: " & tabWhatExchange.Text & " " & txtExchangeServerName.Text & " - " & GetCheckedItemsText(lvwExchangeStorageGroups))
        If chkSimpleOutlookBackup.Checked Then lstLines.Add("What: " & tabWhatOutlook.Text & " - " & GetCheckedItemsText(lvwSimpleOutlookFiles))

        ' Transfer jobs show the selected remote station in place of a destination path.
        If m_enmCurrentSimpleViewJobType = Job.JobTypes.Transfer Then
            lstLines.Add(Label103.Text & " " & lblJobCurrentSelectedRemoteStation.Text)
        Else
            lstLines.Add(Label6.Text & ": " & txtJobDestination.Text)
        End If

        Dim strType As String = Label18.Text & ": " & cboBackupType.Text
        ' Differential and Incremental types add the parent job's name after the text of lblOf.
        If cboBackupType.Text = "Differential" Or cboBackupType.Text = "Incremental" Then strType &= " " & lblOf.Text & " " & cboBackupParentJob.Text
        lstLines.Add(strType)

        Dim strOutput As String = Label31.Text & ": " & cboOutputType.Text
        ' Compression and encryption are listed only when the output type is the zip output.
        If cboOutputType.Text = m_strBACKUP_OUTPUT_ZIP Then
            strOutput &= ", " & lblOutputCompression.Text & ": " & cboOutputCompression.Text & ", " & lblOutputEncryption.Text & ": " & cboOutputEncryption.Text
        End If
        lstLines.Add(strOutput)

        ' The line starts with the caption of the checked schedule option. Hourly adds the hour
        ' count, Weekly and Monthly add the chosen day, and Daily adds each checked day in
        ' Sunday-to-Saturday order. For example, Daily with Monday and Friday checked ends in "
        ' Monday Friday".
        Dim strSchedule As String = GetCheckedOptionText(tabJobSchedule)
        If optScheduleHourly.Checked Then strSchedule &= " " & nudScheduleHours.Value & " " & lblScheduleHourly.Text
        If optScheduleWeekly.Checked Then strSchedule &= " " & cboScheduleWeekDay.Text
        If optScheduleMonthly.Checked Then strSchedule &= " " & cboScheduleMonthDay.Text
        If optScheduleDaily.Checked Then
            For Each chk As CheckBox In New CheckBox() {chkSunday, chkMonday, chkTuesday, chkWednesday, chkThursday, chkFriday, chkSaturday}
                If chk.Checked Then strSchedule &= " " & chk.Text
            Next
        End If
        ' The next run as the Schedule page shows it. The page is entered again when a click (on Save)
        ' brings the focus to it, and working the next run out anew could wait there for the engine,
        ' whose wait handles the click's release before the button is pressed, losing the click.
        lstLines.Add("Schedule: " & strSchedule & ", " & Label19.Text & " " & txtScheduleNextRun.Text)

        ' Verification and purging are chosen for local backups only.
        If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
            lstLines.Add(lblExtraVerification.Text & " " & cboExtraVerification.Text)
            Dim strPurge As String = GetCheckedOptionText(tabJobPurge).Trim
            If optSimplePurgeDays.Checked Then strPurge &= " " & nudSimplePurgeDays.Value & " " & lblSimplePurgeDays.Text
            If optSimplePurgeCount.Checked Then strPurge &= " " & nudSimplePurgeCount.Value & " " & Label41.Text
            lstLines.Add(strPurge)
        End If
        ' Trim removes any double-quote characters at either end of the tab caption.
        lstLines.Add(tabJobPowerOptions.Text.Trim(""""c) & ": " & GetCheckedOptionText(tabJobPowerOptions))

        ' Assigning Lines replaces the whole content of the box on every call.
        rtbSimpleConfirmMessage.Lines = lstLines.ToArray
    End Sub

    ''' <summary>The text of the option checked on a page, or "" when none is.</summary>
    Private Function GetCheckedOptionText(ByVal tabPage As TabPage) As String
        ' Only the page's direct child controls are scanned, so radio buttons inside a nested
        ' container aren't found. The first checked one is returned.
        For Each ctl As Control In tabPage.Controls
            If TypeOf ctl Is RadioButton AndAlso DirectCast(ctl, RadioButton).Checked Then Return ctl.Text
        Next
        Return ""
    End Function

    ''' <summary>The texts of a list's checked items, comma separated.</summary>
    Private Function GetCheckedItemsText(ByVal lvw As ListView) As String
        Dim lstNames As New List(Of String)
        ' Items keep the ListView's checked order. With none checked, Join returns "".
        For Each lvi As ListViewItem In lvw.CheckedItems
            lstNames.Add(lvi.Text)
        Next
        Return String.Join(", ", lstNames.ToArray)
    End Function

    Private Sub StartTransfer(ByVal objParameters As Object)

        Try
            Dim objRemoteStation As RemoteStation

            ' A parameter that isn't a RemoteStation makes DirectCast throw, and that error is
            ' logged and shown to the user.
            objRemoteStation = DirectCast(objParameters, RemoteStation)
        Catch ex As Exception
            modGlobals.g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub ResumeTransfer(ByVal objParameters As Object)

        Try
            ' Expects a one-based Visual Basic Collection holding the BackupRecords at item 1 and
            ' the RemoteStation at item 2. A different layout or type throws, and the error is
            ' logged and shown to the user.
            Dim colParameters As Microsoft.VisualBasic.Collection = DirectCast(objParameters, Collection)
            Dim objResumeBackupRecord As BackupRecords = CType(colParameters.Item(1), BackupRecords)
            Dim objRemoteStation As RemoteStation = CType(colParameters.Item(2), RemoteStation)
        Catch ex As Exception
            modGlobals.g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

End Class
