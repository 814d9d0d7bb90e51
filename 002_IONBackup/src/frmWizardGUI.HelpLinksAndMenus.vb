' Handles the help links, the saved-job delete button, the running-jobs indicator, the simple
' purge options and the check-for-updates menu item of the wizard form. Each help link hands a
' page address to the shell, which opens it in the default browser, and every handler logs its
' failures before showing them. The saved-job delete, the update check and the IONengine property
' all go through the shared m_rmsIONengine connection. ProcessAdded and ProcessRemoved events from
' m_colJobProcessingStats drive the running-jobs indicator, the run-now job list and m_tmrRunNow:
' the timer starts on the first added job and stops only when the collection is empty again.
' LocalStation is built on the first Get and then kept.
Imports System.Data.OleDb
Imports System.Threading

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Members - Wizard Navigation"
    ''' <summary>
    ''' Declared WithEvents so the ProcessAdded and ProcessRemoved handlers below fire. Its Count
    ''' falling to zero is the only thing here that hides the running indicator and stops
    ''' m_tmrRunNow.
    ''' </summary>
    Private WithEvents m_colJobProcessingStats As New JobProcessingStatsCollection
    'Used to keep track of how many jobs are running.  This is used instead of a timer for performance reasons.

    Private m_blnLoadingJob As Boolean = False
    'This boolean is used across procedures to know if it is working on a running job so as to disable events from firing...i.e. clearing values
#End Region

    'monitor connections 
    WithEvents m_tmrStationUpdate As New System.Windows.Forms.Timer
    'Timer used for running now
    WithEvents m_tmrRunNow As New System.Windows.Forms.Timer
    WithEvents m_tmrIncomingTransfers As New System.Windows.Forms.Timer
    'Boolean to tell our form if we're shutting down for an update
    Private m_blnShutDownForUpdate As Boolean = False
    'boolean for if the user wants to shut down
    Private m_blnShutDownRequested As Boolean = False
    Private m_blnClientOnlyRestart As Boolean = False
    Private m_blnRestartRequested As Boolean = False

    '2009-05-12 don't remember why we have this variable
    Private m_strIONBOXPath As String = ""

    ''' <summary>
    ''' MyBase.New must run before InitializeComponent so the base Form exists before the designer
    ''' code creates and attaches the child controls that the handlers here refer to by name.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub


    ''' <summary>
    ''' Built lazily on the first Get and cached afterwards. Set replaces the cached station, and
    ''' setting it to Nothing makes the next Get build a new one. m_objEssentialSettings must
    ''' already be loaded at the first Get because its ClientPort is read in both branches. The
    ''' station binds to IPAddress.Any, so it accepts connections on every local interface at that
    ''' port.
    ''' </summary>
    Friend Property LocalStation() As LocalStation
        Get
            If m_locLocalStation Is Nothing Then
                'if it's from the main server, we need to send it our IP settings
                If Not m_objGlobalSettings Is Nothing Then
                    m_locLocalStation = New LocalStation(System.Net.IPAddress.Any, m_objEssentialSettings.ClientPort, m_objGlobalSettings.StationID, m_objGlobalSettings.SendBufferSize, m_objGlobalSettings.ReceiveBufferSize, Me)
                Else
                    ' Used when no global settings are loaded: station ID 0, and 131072 and 262144
                    ' in the send and receive buffer size positions (128 KiB and 256 KiB), which
                    ' the other branch fills from SendBufferSize and ReceiveBufferSize.
                    m_locLocalStation = New LocalStation(System.Net.IPAddress.Any, m_objEssentialSettings.ClientPort, 0, 131072, 262144, Me)
                End If
            End If
            Return m_locLocalStation
        End Get
        Set(ByVal value As LocalStation)
            m_locLocalStation = value
        End Set
    End Property

    ''' <summary>
    ''' Anyone in the assembly can read it, but only this class can write it. The delete and update
    ''' code below also read m_rmsIONengine directly, so the field and the property always refer to
    ''' the same connection.
    ''' </summary>
    Friend Property IONengine() As RemoteStation
        Get
            Return m_rmsIONengine
        End Get
        Private Set(ByVal value As RemoteStation)
            m_rmsIONengine = value
        End Set
    End Property

    ''' <summary>
    ''' Contains the IONBOX Path for this session.
    ''' </summary>
    Private Property IONBoxPath() As String
        Get
            Return m_strIONBOXPath
        End Get
        Set(ByVal value As String)
            m_strIONBOXPath = value
        End Set
    End Property

#Region "Help Links"
    Private Sub lnkSettingsBandwidthThrottleHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSettingsBandwidthThrottleHelp.LinkClicked
        ' Process.Start with a web address lets the shell pick the registered browser. No window
        ' or process handle is kept, so the form does not track the page afterwards.
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/settingsbandwidth.aspx")
        Catch ex As Exception
            ' Every failure is logged first with an empty message, so even the failures suppressed
            ' on the next line leave a trace.
            g_objLogger.Log(ex, "")
            ' The dialog is skipped only when the lowercased exception text contains the "cannot
            ' find the file specified" wording that Windows reports when no program can open the
            ' address. Any other failure reaches DisplayAndHandleException with True. Because the
            ' test is on message text, it only works while that exact wording appears in the
            ' message.
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the handler above: open the page, log any exception, and show it
    ''' unless it is the file-not-found case.
    ''' </summary>
    Private Sub lnkHelpEmailInactivity_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHelpEmailInactivity.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/inactivity-email-reports.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkExecuteNowPerformanceMessage_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkExecuteNowPerformanceMessage.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/optimizing-ion.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkGSNotificationMoreInfo_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGSNotificationMoreInfo.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/monitoring.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same pattern, but this page is on a separate reports host over https rather than
    ''' the help pages used elsewhere.
    ''' </summary>
    Private Sub lnkGSNotificationSample_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkGSNotificationSample.LinkClicked
        Try
            System.Diagnostics.Process.Start("https://reports.backupvendor.example/Sample-Report-For-Monitored-Customers.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkLicensingHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLicensingHelp.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/licensing.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkSettingsAdvancedHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSettingsAdvancedHelp.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/settingsadvanced.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkSettingsRemoteHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSettingsRemoteHelp.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/settingsremoteaccess.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkSettingsGeneralHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSettingsGeneralHelp.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/settingsgeneral.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkIncomingTransfersHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkIncomingTransfersHelp.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/incomingTransfers.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the page from the monitoring tab that is showing. Tabs are compared by Name, not by
    ''' reference. If the selected tab is none of the email, phone or web tabs, nothing opens and no
    ''' message appears. If no tab is selected, reading SelectedTab.Name throws a
    ''' NullReferenceException, which is logged and shown because its text does not match the
    ''' filter.
    ''' </summary>
    Private Sub lnkMonitoringHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkMonitoringHelp.LinkClicked
        Try
            If tbcMonitoring.SelectedTab.Name = tabMonitoringEmail.Name Then
                System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/Monitoringemailnotification.aspx")
            ElseIf tbcMonitoring.SelectedTab.Name = tabMonitoringPhone.Name Then
                System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/Monitoringphonenotification.aspx")
            ElseIf tbcMonitoring.SelectedTab.Name = tabMonitoringWeb.Name Then
                System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/Monitoringwebnotification.aspx")
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            ' Same suppression rule as the single-page handlers, applied to whichever of the three
            ' branches ran.
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkStationsHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkStationsHelp.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/stations.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the handlers above, this one and the ones after it have no Handles clause, so they
    ''' run only for links that are hooked to them with AddHandler.
    ''' </summary>
    Private Sub lnkStartRestoreHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/restorestart.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkExcludeRulesHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/backupwhatexcludes.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkProgramsOutlookHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/backupwhatprograms.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern, but the page comes from a different help folder than most of the handlers
    ''' here.
    ''' </summary>
    Private Sub lnkSQLServerHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help/backup-sql-server.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkExchangeHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help/backup-microsoft-exchange.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkRestoreWhatHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/restorewhat.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkBackupWhereHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/backupwhere.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkTransferWhereHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/transferwhere.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkRestoreWhereHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/restorewhere.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkBackupSettingsHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/backupsettings.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkTransferSettingsHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/transfersettings.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub
#End Region

#Region "Right Click Menu Items"
    'Simple event that deletes jobs selected in the cbosavedjobs
    Private Sub upbSavedJobsDelete_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles upbSavedJobsDelete.MouseUp
        ' Runs on the release of any mouse button. An empty combo text stops everything first. A
        ' right-button release on a transfer job only offers to delete that job's transfer records
        ' and then exits, leaving the job itself in place. A right-button release on any other job
        ' type falls through to the normal two-step delete. The normal delete reloads the job by
        ' name, deletes child jobs before the parent, then refreshes the saved-job list.
        Try
            If cboSavedJobs.Text = "" Then 'they haven't specified a jobname
                MessageBox.Show("You must select a job!", "Doht!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' Loads the job by the combo text only to read its Type for the right-click
                ' branch. A second Job object is loaded again for the actual delete below.
                Dim objJob As New Job(m_rmsIONengine)
                objJob.SetByName(cboSavedJobs.Text)
                If objJob.Type = Job.JobTypes.Transfer Then
                    ' Button2 makes No the default, so pressing Enter does not delete the records.
                    If MessageBox.Show("Do you wish to delete the transfer records for this job?", "Secret Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        Dim brc As New BackupRecords(m_rmsIONengine)
                        ' Loads every backup record tied to this job's ID. The loop below moves
                        ' the row position to each index and deletes the record there.
                        brc.SetByJobID(objJob.ID)
                        ' The wait cursor is also cleared in Finally, so an exception during the
                        ' deletes does not leave the form stuck in the wait state.
                        Me.Cursor = Cursors.WaitCursor
                        For rpos As Integer = 0 To brc.Count - 1
                            brc.CurrentRowPosition = rpos
                            brc.Delete()
                        Next
                        Me.Cursor = Cursors.Default
                        MessageBox.Show("Transfer records successfully deleted", "Woah", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    ' Exits whether or not the records were deleted, so a right-click on a
                    ' transfer job never reaches the job delete below.
                    Exit Sub
                End If
            End If

            Dim strDeleteMessage As String
            strDeleteMessage = "Removing this job will completely erase it and all of its history from the system, do you wish to continue?"
            ' Two confirmations are needed, each defaulting to No. Declining either one ends the
            ' handler without changes.
            If System.Windows.Forms.MessageBox.Show(strDeleteMessage, "Delete Job", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If System.Windows.Forms.MessageBox.Show("Are you really, really sure?", "Sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Dim objJobToBeDeleted As New Job(m_rmsIONengine)
                    Dim blnJobHadChildJobs As Boolean = False
                    ' A name that no longer resolves to a job does not return Success, so the user
                    ' gets a warning and nothing is deleted.
                    If objJobToBeDeleted.SetByName(cboSavedJobs.Text) = BaseObj.ReturnValue.Success Then
                        If objJobToBeDeleted.DoesJobHaveChildJob(objJobToBeDeleted.ID) Then
                            ' Answering No here cancels the entire delete, parent included. The
                            ' flag is set only once the user has agreed to lose the child jobs.
                            If MessageBox.Show("This job has jobs attached to it.   Deleting this job will delete the child jobs as well.  Do you wish to proceed?", "Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
                            blnJobHadChildJobs = True
                        End If
                        ' Children are removed before the parent, so no child job is left pointing
                        ' at a deleted parent ID.
                        If blnJobHadChildJobs = True Then objJobToBeDeleted.DeleteChildJobs(objJobToBeDeleted.ID)
                        objJobToBeDeleted.Delete()
                    Else
                        MessageBox.Show("Job was not deleted because it could not be found!", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    'let the user know what happened
                    MessageBox.Show("Job successfully deleted!", "bye bye", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    'reset the joblist
                    PopulateSavedJobs(cboSavedJobs, False)
                    'reset the text
                    cboSavedJobs.Text = ""
                    ' Calls the selection handler directly with the mouse event's arguments, which
                    ' is valid because MouseEventArgs derives from EventArgs. This makes the
                    ' controls that depend on the selected job reset to the now-empty selection.
                    cboSavedJobs_SelectedIndexChanged(sender, e)
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex)
            DisplayAndHandleException(ex)
        Finally
            ' Exit Sub inside Try still runs Finally, so every path out of this handler, including
            ' the early exits, restores the default cursor.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

    'Called when job processing begins
    Private Sub m_colJobProcessingStats_ProcessAdded(ByVal strJobName As String) Handles m_colJobProcessingStats.ProcessAdded
        ' Showing the indicator and adding the name are both guarded, so repeated events for the
        ' same job name leave one list entry.
        Try
            If upbWelcomeJobsAreRunning.Visible = False Then upbWelcomeJobsAreRunning.Visible = True
            'add to the run now list
            If cboRunNowJobName.Items.Contains(strJobName) = False Then cboRunNowJobName.Items.Add(strJobName)
            ' The timer is started only when it is not already running. With several jobs, the
            ' first one starts it at a 50 ms interval and later jobs leave it alone.
            If m_tmrRunNow.Enabled = False Then
                m_tmrRunNow.Interval = 50
                m_tmrRunNow.Start()
            End If
        Catch ex As Exception
            g_objLogger.Log(ex)
            DisplayAndHandleException(ex)
        End Try
    End Sub

    'Called when job processing ends
    Private Sub m_colJobProcessingStats_ProcessRemoved(ByVal strJobName As String) Handles m_colJobProcessingStats.ProcessRemoved
        Try
            ' Acts only when no tracked jobs remain: for example, with two jobs running, the first
            ' removal leaves Count at 1 and changes nothing but the list. DoEvents lets the hidden
            ' indicator repaint before the timer stops and the tray message is recalculated.
            If m_colJobProcessingStats.Count = 0 Then
                upbWelcomeJobsAreRunning.Visible = False
                System.Windows.Forms.Application.DoEvents()
                m_tmrRunNow.Stop()
                'let's adjust our tray icon message
                AdjustTrayIconMessageByCurrentState()
            End If
            'remove from the run now list
            If cboRunNowJobName.Items.Contains(strJobName) = True Then cboRunNowJobName.Items.Remove(strJobName)

        Catch ex As Exception
            g_objLogger.Log(ex)
            DisplayAndHandleException(ex)
        End Try
    End Sub

    'Simple event to manage the simple purge screen
    Private Sub optSimplePurgees_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSimplePurgeDays.CheckedChanged, optSimplePurgeCount.CheckedChanged, optSimplePurgeDont.CheckedChanged
        ' All three radio buttons share this handler, and one switch raises CheckedChanged for
        ' both the button losing and the button gaining the check. The result depends only on the
        ' current Checked states, so running it twice gives the same outcome. Only the numeric box
        ' that matches the chosen option stays enabled.
        Try
            If optSimplePurgeDont.Checked = True Then
                nudSimplePurgeCount.Enabled = False
                nudSimplePurgeDays.Enabled = False
            ElseIf optSimplePurgeDays.Checked = True Then
                nudSimplePurgeCount.Enabled = False
                nudSimplePurgeDays.Enabled = True
            ElseIf optSimplePurgeCount.Checked = True Then
                nudSimplePurgeCount.Enabled = True
                nudSimplePurgeDays.Enabled = False
            Else
                'impossible to get here.
                nudSimplePurgeCount.Enabled = False
                nudSimplePurgeDays.Enabled = False
            End If
        Catch ex As Exception
            g_objLogger.Log(ex)
            DisplayAndHandleException(ex)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#Region "Check For Updates"
    Private Sub tsmiCheckForUpdates_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiCheckForUpdates.Click
        Try
            ' Starts empty and is passed to the server check. The message shows whatever version
            ' text it holds after that call.
            Dim strNewVersionNumber As String = ""
            ' In VB the = comparison binds tighter than Not, so this reads as "station IDs
            ' differ". Updates are refused whenever the engine in use is not this machine's own
            ' station. If IONengine is Nothing, the property read throws and the exception is
            ' handled in the Catch block.
            If Not IONengine.StationID = m_objGlobalSettingsThisMachine.StationID Then
                MessageBox.Show("You cannot check for updates when you are connected remotely to a station.", "Nope", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' The main server is asked first. The local already-downloaded check runs only when
            ' the server reports nothing new, so a newer server version always wins over a pending
            ' local install.
            If IsUpdateAvailableFromMainServer(strNewVersionNumber) Then
                MessageBox.Show("There is an update available to version " & strNewVersionNumber & ".  ION will download it and when it is finished a link will appear in the top right corner telling you it's ready.  Just click the link to install the new version.", "Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
                'start the download.
                TellEngineToDownloadNewVersion()
                ' The progress bar is shown right after the download request is sent. The link the
                ' message promises appears through the update-available button.
                pbrDownloadingUpdate.Visible = True
            ElseIf IsUpdateAvailable() Then
                'This is to cover the case where ION automatically checked for updates,
                'downloaded it and the user hadn't restarted happy IONing.
                'In this case, display the upgrade link, but it is already downloaded.
                Me.upbUpdateAvailable_Click(sender, e)
            Else
                MessageBox.Show("There are no updates available at this time", "Update", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex)
            ' The engine not replying, matched by exact message text, is reported as "no updates"
            ' with the [x] marker and a warning icon instead of an error dialog. Every other
            ' failure goes through DisplayAndHandleException.
            If ex.Message = "Reply not received from ION engine" Then
                MessageBox.Show("There are no updates available at this time [x]", "Update", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                DisplayAndHandleException(ex)
            End If
        End Try
    End Sub

#End Region


End Class
