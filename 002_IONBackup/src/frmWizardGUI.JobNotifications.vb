Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class frmWizardGUI
    Inherits Form

    ''' <summary>
    ''' Replaces a job's exclude rules with the rows of the list view. The stored rules are left
    ''' untouched when both hold the same number of entries and every stored rule ID has a matching
    ''' list key. Otherwise all stored rules are deleted and every list row is added back.
    ''' </summary>
    Friend Shared Sub UpdateJobExcludeRules(ByVal objExcludeRules As JobExcludeRules, ByVal intJobID As Integer, ByVal lvw As ListView)
        ' Stays True only when the counts match and every key is found. Two empty sets count as
        ' the same and exit early.
        Dim blnExcludeListSame As Boolean = True
        ' First see if no updates are necessary.
        If objExcludeRules.Count = lvw.Items.Count Then
            ' Counts equal, check every item in the collection about and verify that it exists in the list.
            For intIndex As Integer = 0 To objExcludeRules.Count - 1
                ' The collection is read through a cursor: ID and the other properties return the
                ' row at CurrentRowPosition.
                objExcludeRules.CurrentRowPosition = intIndex
                ' List items are keyed "I:" followed by the rule ID, for example "I:42". Only
                ' these keys are compared, not the rule type or value text.
                If Not lvw.Items.ContainsKey("I:" & objExcludeRules.ID.ToString) Then
                    blnExcludeListSame = False
                    Exit For
                End If
            Next
        Else
            blnExcludeListSame = False
        End If

        ' Short-circuit if not necessary.
        If blnExcludeListSame Then
            Exit Sub
        End If

        ' First, delete every item in the object.
        If Not objExcludeRules Is Nothing Then
            For intIndex As Integer = 0 To objExcludeRules.Count - 1
                objExcludeRules.CurrentRowPosition = intIndex
                objExcludeRules.Delete()
            Next
        End If

        ' Now, re-add every item.
        If lvw.Items.Count > 0 Then
            For intRuleIndex As Integer = 0 To lvw.Items.Count - 1
                objExcludeRules.Add()
                ' The rule type comes from words in the item text, case-insensitively. The first
                ' check that matches wins, and text matching none of them is stored as Equals.
                If lvw.Items(intRuleIndex).Text.ToLower.Contains("contains") Then
                    objExcludeRules.Rule = JobExcludeRules.JobFilterRules.Contains
                ElseIf lvw.Items(intRuleIndex).Text.ToLower.Contains("starts") Then
                    objExcludeRules.Rule = JobExcludeRules.JobFilterRules.StartsWith
                ElseIf lvw.Items(intRuleIndex).Text.ToLower.Contains("ends") Then
                    objExcludeRules.Rule = JobExcludeRules.JobFilterRules.EndsWith
                ElseIf lvw.Items(intRuleIndex).Text.ToLower.Contains("doesn") Then
                    objExcludeRules.Rule = JobExcludeRules.JobFilterRules.DoesntContain
                Else
                    objExcludeRules.Rule = JobExcludeRules.JobFilterRules.Equals
                End If
                ' The rule value is read from the second column, so every list row must have at
                ' least one subitem.
                objExcludeRules.Value = lvw.Items(intRuleIndex).SubItems(1).Text
                objExcludeRules.JobID = intJobID
            Next
            ' Now save the job exclude rules.
            objExcludeRules.Save()
        End If

    End Sub

    ''' <summary>
    ''' Syncs the job's stored files with the tree's checked nodes by mark and sweep. Every row is
    ''' set to Limbo, rows still checked are set back to Included, and the rest are deleted. Checked
    ''' items that are not yet stored are then added, and everything is saved once. If the counts
    ''' match and every stored path is checked, nothing is written.
    ''' </summary>
    Friend Shared Sub UpdateJobFilesAndIncludes(ByVal objJob As Job, ByVal objJobFiles As JobFiles, ByVal utv As UniverseTreeView, ByVal rmsIONengine As RemoteStation)
        Dim blnDirectoryListsSame As Boolean = True
        Dim nodeinf As UniverseTreeView.NodeInfo
        ' First loop through every path in the checked nodes and ensure it exists in JobFiles and is marked appropriately.
        If utv.CheckedNodes.Count = objJobFiles.Count Then
            For intIndex As Integer = 0 To objJobFiles.Count - 1
                objJobFiles.CurrentRowPosition = intIndex
                If Not utv.CheckedNodes.Contains(objJobFiles.Path) Then
                    blnDirectoryListsSame = False
                    Exit For
                End If
            Next
        Else
            blnDirectoryListsSame = False
        End If

        ' Short-circuit if not necessary.
        If blnDirectoryListsSame Then
            Exit Sub
        End If

        ' Delete anything marked as limbo.
        Dim tnChecked As TreeNode
        Dim blnJobIncludesSystemState As Boolean
        Dim blnJobIncludesRegistry As Boolean
        Dim tvwChild As TreeNode

        ' Set every job file limbo, then loop through the tree view, marking each as included when found.  Finally, delete every jobfile item that is left in limbo.
        For intIndex As Integer = 0 To objJobFiles.Count - 1
            ' Marking every row first is what lets the later pass delete exactly the rows no
            ' longer checked. Skipping this step would leave unchecked paths in the job.
            objJobFiles.CurrentRowPosition = intIndex
            objJobFiles.Status = JobFiles.JobFileStatus.Limbo
        Next
        For Each tnChecked In utv.CheckedNodes
            ' Get the path of the node.
            nodeinf = CType(tnChecked.Tag, UniverseTreeView.NodeInfo)
            ' This depends on DoesPathExistInJobFiles leaving the cursor on the matching row. Any
            ' other cursor move between the call and this update would mark the wrong row as
            ' included.
            If DoesPathExistInJobFiles(nodeinf.strPath, objJobFiles) Then
                ' Already exists in job files, simply update it.
                objJobFiles.Status = JobFiles.JobFileStatus.Included
            End If
        Next
        ' Delete every job file in limbo status.
        For intIndex As Integer = 0 To objJobFiles.Count - 1
            objJobFiles.CurrentRowPosition = intIndex
            If objJobFiles.Status = JobFiles.JobFileStatus.Limbo Then
                objJobFiles.Delete()
            End If
            ' Now refresh the count and cursor positions.
        Next
        ' Deleting changes the row count and cursor positions, so the collection is refreshed
        ' before the add pass searches it again.
        objJobFiles.Refresh()

        blnJobIncludesRegistry = False
        blnJobIncludesSystemState = False
        For Each tvwChild In utv.CheckedNodes
            ' Get the path of the node.
            If tvwChild.Name.ToLower = "system state" Then
                ' System State and Registry are recognised by node name rather than by the node's
                ' Tag, and are stored under these literal paths. They are only added when not
                ' already present, so repeated saves don't duplicate them.
                If Not DoesPathExistInJobFiles("System State", objJobFiles) Then
                    ' AddJobFile returns the collection to keep using, so the local reference is
                    ' replaced after every add.
                    objJobFiles = AddJobFile(objJobFiles, "System State", objJob.ID, False, JobFiles.JobFileStatus.Included, rmsIONengine)
                End If
            ElseIf tvwChild.Name.ToLower = "registry" Then
                If Not DoesPathExistInJobFiles("Registry", objJobFiles) Then
                    objJobFiles = AddJobFile(objJobFiles, "Registry", objJob.ID, False, JobFiles.JobFileStatus.Included, rmsIONengine)
                End If
            Else
                ' Get the path of the node.
                nodeinf = CType(tvwChild.Tag, UniverseTreeView.NodeInfo)
                ' Check to see if the item is a shortcut and shouln't be added to the filterlist.
                If Not nodeinf.enmType = UniverseTreeView.NodeTypes.Shortcut Then
                    ' Shortcut nodes are never stored, even when checked.
                    If DoesPathExistInJobFiles(nodeinf.strPath, objJobFiles) Then
                        ' Already exists in job files, simply update it.
                        objJobFiles.Status = JobFiles.JobFileStatus.Included
                    Else
                        objJobFiles = AddJobFile(objJobFiles, nodeinf.strPath, objJob.ID, True, JobFiles.JobFileStatus.Included, rmsIONengine)
                    End If
                End If
            End If
        Next

        ' Now, save the state of the jobfiles.
        objJobFiles.Save()

    End Sub

    ''' <summary>
    ''' Leaves CurrentRowPosition on the first row whose path matches, ignoring case, so callers can
    ''' set fields of that row straight after a True result. On False the cursor is left on the last
    ''' row, or untouched when the collection is empty. Callers must not move the cursor between
    ''' this call and their update.
    ''' </summary>
    Friend Shared Function DoesPathExistInJobFiles(ByVal strPath As String, ByRef objFiles As JobFiles) As Boolean
        For intIndex As Integer = 0 To objFiles.Count - 1
            objFiles.CurrentRowPosition = intIndex
            If objFiles.Path.ToLower = strPath.ToLower Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub upbWelcomeLicensing_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWelcomeLicensing.Click
        ' The button is disabled while the screen loads so further clicks are ignored. Finally
        ' re-enables it even when loading fails.
        Try
            ' Enable the licensing screen.
            upbWelcomeLicensing.Enabled = False
            DoEventsAndChill(30)

            ' Populate the licensing screen.
            PopulateLicensingAndRegTab(m_objGlobalSettings)
            DoEventsAndChill(150)

            ShowTab(tabLicensing, True)
            DoEventsAndChill(300)
        Catch exp As Exception
            g_objLogger.Log(exp, "")
            DisplayAndHandleException(exp, True)

        Finally
            ' Ensure the button is enabled so the software does not crash if an error.
            upbWelcomeLicensing.Enabled = True
        End Try
    End Sub

    Private Sub upbWelcomeSavedJobs_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWelcomeSavedJobs.Click
        Try
            upbWelcomeSavedJobs.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' A failure loading saved jobs is reported here but does not stop the tab from
            ' opening.
            Try
                PopulateSavedJobs(cboSavedJobs, False)
            Catch exp As Exception
                g_objLogger.Log(exp, "")
                MessageBox.Show(exp.ToString, exp.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Me.Cursor = Cursors.Default
            ' Just in case, because this function acts funny in some environments, make sure that all inited items loaded.
            ShowTab(tabSavedJobs, True)
            Application.DoEvents()
        Catch exp As Exception
            g_objLogger.Log(exp, "")
            DisplayAndHandleException(exp, True)
        Finally
            upbWelcomeSavedJobs.Enabled = True
        End Try
    End Sub

    Private Sub upbWelcomeSettings_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWelcomeSettings.Click
        Try
            upbWelcomeSettings.Enabled = False

            ' Populate the settings screen.
            PopulateSettings(m_objGlobalSettings, True)
            Application.DoEvents()
            ShowTab(tabSettings, True)
            Application.DoEvents()
        Catch exp As Exception
            g_objLogger.Log(exp, "")
            DisplayAndHandleException(exp, True)
        Finally
            upbWelcomeSettings.Enabled = True
        End Try
    End Sub

    Private Sub upbWelcomeHistory_Clicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWelcomeHistory.Click
        Try
            upbWelcomeHistory.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            ' Show the History screen.
            ShowTab(tabJobHistory, True)
            Application.DoEvents()
            ' Assigning the index it already has raises no SelectedIndexChanged. When it is
            ' already 0, the backup records are loaded directly here instead.
            If cboJobHistMode.SelectedIndex <> 0 Then
                cboJobHistMode.SelectedIndex = 0
            Else
                PopulateHistoryWithBackupRecords()
            End If
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            ' Column sizing comes after DoEvents so the grid has drawn the rows whose cells are
            ' measured.
            dgvJobHistory.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        Catch exp As Exception
            g_objLogger.Log(exp, "")
            DisplayAndHandleException(exp, True)
        Finally
            Me.Cursor = Cursors.Default
            upbWelcomeHistory.Enabled = True
        End Try
    End Sub

    Private Sub tsmiShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiTrayOpenION.Click
        Try
            Me.WindowState = FormWindowState.Normal
        Catch exp As Exception
            g_objLogger.Log(exp, "")
            DisplayAndHandleException(exp, True)
        End Try
    End Sub

    Private Sub tsmiTrayShutdown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiTrayShutdown.Click
        Try
            If MessageBox.Show("This will shut down the ION engine, this means that no backups or transfers will run.  Are you sure you wish to do proceed?", _
                "Stop ION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                ' The flag is set before Close so it is already in place while the form closes.
                m_blnShutDownRequested = True
                Me.Close()
            End If
        Catch exp As Exception
            g_objLogger.Log(exp, "")
            DisplayAndHandleException(exp, True)
        End Try
    End Sub

    Private Sub RestartIONandEngine(ByVal blnShowProgressFrom As Boolean)
        Dim objShutDownProgress As frmProgress
        ' The progress form is always created but only shown and closed when blnShowProgressFrom
        ' is True.
        objShutDownProgress = New frmProgress("Shutting down ION Engine...", 15)
        Try
            ' Show the progress.
            If blnShowProgressFrom Then
                objShutDownProgress.Show(Me)
                DoEventsAndChill(500)
            End If
            ' The engine is stopped before the GUI is reloaded, with the user given as the close
            ' reason.
            StopIONengine(MessageTranslator.IOClosedByReasons.User)
            ' Again, set the progress dialog.
            objShutDownProgress.lblMsg.Text = "Restarting ION..."
            DoEventsAndChill(500)

            ' Now, restart the gui.
            m_blnRestartRequested = True
            If blnShowProgressFrom Then
                LoadForm(False)
            Else
                LoadForm(True)
            End If
        Finally
            If blnShowProgressFrom Then
                If Not objShutDownProgress Is Nothing Then
                    objShutDownProgress.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub tsmiTrayRestart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiTrayRestart.Click
        Dim objShutDownProgress As frmProgress
        objShutDownProgress = New frmProgress("Shutting down ION Engine...", 15)
        Try
            ' Check to make sure the user really wants to restart.
            If MessageBox.Show("This will restart ION entirely, do you wish to do continue?", _
                "Stop ION", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                ' Only a Yes answer restarts, and No is the default button so a stray Enter does
                ' not restart.
                RestartIONandEngine(True)

            End If
        Catch exp As Exception
            ' Log and display any exceptions.
            g_objLogger.Log(exp, "")
            DisplayAndHandleException(exp, True)
        Finally
            If Not objShutDownProgress Is Nothing Then
                objShutDownProgress.Close()
            End If
        End Try
    End Sub

    Private Sub btnSettingsAdvancedRestoreDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbSettingsAdvancedRestoreDefaults.Click
        Try
            ' Restore the "Custom Advanced Items" defaults.
            nudSettingsReceiveBufferSize.Value = 262144
            nudSettingsSendBufferSize.Value = 131072
            nudSettingsChunkSize.Value = 1024000
            nudSettingsCommTimeout.Value = 7
            nudSettingsDBTimeout.Value = 30
            nudSettingsFileCopyBuffer.Value = 1024000
        Catch exp As Exception
            g_objLogger.Log(exp, "")
            DisplayAndHandleException(exp, True)
        End Try
    End Sub

    Private Sub HandleJobStateChangedMessage(ByVal strXML As String)
        Try
            Dim objJobState As MessageTranslator.jbStateUpdateNotification
            objJobState = MessageTranslator.GetJobStateChangedNotification(strXML)

            ' Entries are keyed by job name. State changes for a job with no entry are ignored.
            If m_colJobProcessingStats.Contains(objJobState.JobName) Then
                m_colJobProcessingStats(objJobState.JobName).StateMessage = objJobState.Status
            End If
            Application.DoEvents()
        Catch exp As Exception
            ' Failures in engine message handlers are only logged. A dialog here would interrupt
            ' the user for every bad message.
            g_objLogger.Log(exp, Logger.EventCategory.Backup, Logger.EventID.None, "")
        End Try
    End Sub


    Private Sub HandleJobStartedMessage(ByVal strXML As String)
        Dim objJobProcessingStats As JobProcessingStats
        Dim objJobCompleted As MessageTranslator.jbJobStartedNotification
        Dim strOperation As String

        Try
            ' A job was started between the last heartbeat and the present,
            ' need to update the user interface to keep track of it.
            objJobCompleted = MessageTranslator.GetJobStartedNotification(strXML)
            ' Jobs started outside the GUI get a fresh entry with zeroed counters and state
            ' Running.
            If Not m_colJobProcessingStats.Contains(objJobCompleted.JobName) Then
                ' If the job was not just started up by the GUI, then create a new processing stats and add it to the collection.
                objJobProcessingStats = New JobProcessingStats( _
                    objJobCompleted.JobName, _
                    objJobCompleted.JobType, _
                    objJobCompleted.Destination, _
                    objJobCompleted.OperationID, _
                    objJobCompleted.StartTime, _
                    0, _
                    0, _
                    JobProcessingStats.JobProcessingStates.Running, _
                    0, _
                    0, _
                    0, _
                    0, _
                    0, _
                    0, _
                    0, _
                    0, _
                    0, _
                    "Job Started", _
                    "", _
                    0, _
                    0, _
                    0)
                objJobProcessingStats.VerifyOn = objJobCompleted.VerifyOn
                m_colJobProcessingStats.Add(objJobProcessingStats)
            Else
                ' If the job was started by the gui, then update all parameters that the message handler
                ' should've taken care of (this ensures proper updating of the Run Now screen).
                objJobProcessingStats = m_colJobProcessingStats(objJobCompleted.JobName)
                ' A job the GUI started already has an entry. Its counters are reset here so
                ' figures from an earlier run don't carry into this one.
                With objJobProcessingStats
                    .JobType = objJobCompleted.JobType
                    .Destination = objJobCompleted.Destination
                    .OperationID = objJobCompleted.OperationID
                    .StartTime = objJobCompleted.StartTime
                    .State = JobProcessingStats.JobProcessingStates.Running
                    .VerifyOn = objJobCompleted.VerifyOn
                    .AmountProcessed = 0
                    .CompressionRatio = 0
                    .CurrentlyProcessing = ""
                    .DatabasesProcessed = 0
                    .Errors = 0
                    .EstimatedTimeRemaining = 0
                    .FileProgress = 0
                    .FilesProcessed = 0
                    .FilesSkipped = 0
                    .FilesVerified = 0
                    .FilesVerifyFailures = 0
                    .OverallProgress = 0
                    .TotalFileSize = 0
                    .TotalNumberOfFiles = 0
                    .TransferRate = 0
                    .CurrentTransferRate = 0
                End With
            End If

            strOperation = "Backup"
            ' Every job type other than Transfer is reported as a Backup in the notice.
            If objJobCompleted.JobType = Job.JobTypes.Transfer Then
                strOperation = "Transfer"
            End If
            ShowBalloonTip(5000, strOperation & " Started", "ION has started a " & strOperation & ". Job Name = " & objJobCompleted.JobName, ToolTipIcon.Info)
            Application.DoEvents()
        Catch exp As Exception
            g_objLogger.Log(exp, Logger.EventCategory.Backup, Logger.EventID.None, "")
        End Try
    End Sub

    Private Sub HandleJobCompletedMessage(ByVal strXML As String)
        Dim objJobCompleted As MessageTranslator.jbJobCompletedNotification
        Dim strOperation As String

        Try
            ' A job completed between the last heartbeat and the present,
            ' need to update the user interface to keep track of it.
            objJobCompleted = MessageTranslator.GetJobCompletedNotification(strXML)
            ' "Job" is kept when the completed job has no entry, because its type is then unknown.
            strOperation = "Job"
            If m_colJobProcessingStats.Contains(objJobCompleted.JobName) Then
                If m_colJobProcessingStats(objJobCompleted.JobName).JobType = Job.JobTypes.Transfer Then
                    strOperation = "Transfer"
                Else
                    strOperation = "Backup"
                End If
            End If

            ' Update every field that needs to be updated.
            If Not tbcIO.TabPages.Contains(tabRunNow) Then
                ' If the gui was not run by the user, then simply delete it from the collection.
                ResetExecutionControls()
                ' Without the Run Now tab nothing displays the entry, so it is dropped after the
                ' controls are reset.
                If m_colJobProcessingStats.Contains(objJobCompleted.JobName) Then
                    m_colJobProcessingStats.Remove(objJobCompleted.JobName)
                End If
            Else

                ' If the gui was run by the user, then update every control on the screen.
                If m_colJobProcessingStats.Contains(objJobCompleted.JobName) Then
                    ' With the Run Now tab shown, the entry is kept and filled with the final
                    ' totals so the screen can show the finished run.
                    m_colJobProcessingStats(objJobCompleted.JobName).EndTime = objJobCompleted.EndTime
                    m_colJobProcessingStats(objJobCompleted.JobName).OverallProgress = objJobCompleted.intPercentCompleted
                    m_colJobProcessingStats(objJobCompleted.JobName).Errors = objJobCompleted.intTotalErrors
                    m_colJobProcessingStats(objJobCompleted.JobName).FilesProcessed = objJobCompleted.intTotalFilesProcessed
                    m_colJobProcessingStats(objJobCompleted.JobName).FilesSkipped = objJobCompleted.intTotalFilesSkipped
                    m_colJobProcessingStats(objJobCompleted.JobName).AmountProcessed = objJobCompleted.lngBytesProcessed
                    m_colJobProcessingStats(objJobCompleted.JobName).TotalFileSize = objJobCompleted.lngTotalBytesToProcess
                    m_colJobProcessingStats(objJobCompleted.JobName).State = JobProcessingStats.JobProcessingStates.Completed

                    ' If only one job was running, and the collection only has one index, it must have been this one.  Hence, the jobs are no longer running.
                    If m_colJobProcessingStats.Contains(objJobCompleted.JobName) And (m_colJobProcessingStats.Count = 1) Then
                        ' A single remaining entry must be this job, so no jobs are running any
                        ' more.
                        upbWelcomeJobsAreRunning.Visible = False
                    End If
                End If

            End If
            ' If the message form was visible, then close it and set it to nothing.
            If (Not (m_objMessagerForm Is Nothing)) AndAlso m_objMessagerForm.Visible Then
                ' Close disposes the form, so the reference is cleared to keep later checks from
                ' touching a disposed form.
                m_objMessagerForm.Close()
                m_objMessagerForm = Nothing
            End If
            ShowBalloonTip(5000, strOperation & " Completed", "ION has completed a " & strOperation & ". Job Name = " & objJobCompleted.JobName, ToolTipIcon.Info)
            Application.DoEvents()
        Catch exp As Exception
            g_objLogger.Log(exp, Logger.EventCategory.Backup, Logger.EventID.None, "")
        End Try
    End Sub

    Private Sub ShowBalloonTip(ByVal intTimeout As Integer, ByVal strTitle As String, ByVal strMessage As String, ByVal tipIcon As ToolTipIcon)
        ' Now, show the balloon tip.
        ntiTrayIcon.ShowBalloonTip(intTimeout, strTitle, strMessage, tipIcon)
    End Sub

    Private Sub HandleJobStoppedByUser(ByVal strXML As String)
        Try
            Dim objJobStoppedByErrorNotification As MessageTranslator.jbJobStoppedByUserNotification

            objJobStoppedByErrorNotification = MessageTranslator.GetJobStoppedByUserNotification(strXML)

            ' If a job was stopped by the user between the last heartbeat and the present,
            ' need to update the user interface to keep track of it.
            If Not tbcIO.TabPages.Contains(tabRunNow) Then
                ' Meaning, the GUI was not launched by the user, only the engine, so simply remove it from the collection,
                ' no further action is necessary.
                m_colJobProcessingStats.Remove(objJobStoppedByErrorNotification.JobName)
            Else
                ' Otherwise, the GUI was launched by the user, so perform the necessary display updates.
                If (m_colJobProcessingStats.Contains(objJobStoppedByErrorNotification.JobName)) Then
                    m_colJobProcessingStats(objJobStoppedByErrorNotification.JobName).StateMessage = "STOPPED"
                    m_colJobProcessingStats(objJobStoppedByErrorNotification.JobName).CurrentlyProcessing = ""
                    m_colJobProcessingStats(objJobStoppedByErrorNotification.JobName).EndTime = System.DateTime.Now
                    m_colJobProcessingStats(objJobStoppedByErrorNotification.JobName).State = JobProcessingStats.JobProcessingStates.StoppedByUser
                End If
                ' If only one job was running, and the collection only has one index, it must have been this one.  Hence, the jobs are no longer running.
                If m_colJobProcessingStats.Contains(objJobStoppedByErrorNotification.JobName) And (m_colJobProcessingStats.Count = 1) Then
                    upbWelcomeJobsAreRunning.Visible = False
                End If
            End If
            ' If the message form was visible, then close it and set it to nothing.
            If (Not (m_objMessagerForm Is Nothing)) AndAlso m_objMessagerForm.Visible Then
                m_objMessagerForm.Close()
                m_objMessagerForm = Nothing
            End If
            Application.DoEvents()
        Catch exp As Exception
            g_objLogger.Log(exp, Logger.EventCategory.Backup, Logger.EventID.None, "")
        Finally
            ' Runs even when handling fails, so the message form is always closed once a job is
            ' stopped by the user.
            CloseMessageForm()
        End Try
    End Sub

    Private Sub HandleJobStoppedByError(ByVal strXML As String)
        Try
            Dim objJobStoppedByErrorNotification As MessageTranslator.jbJobStoppedByErrorNotification

            objJobStoppedByErrorNotification = MessageTranslator.GetJobStoppedByErrorNotification(strXML)

            ' If a job was stopped by the user between the last heartbeat and the present,
            ' need to update the user interface to keep track of it.
            If Not tbcIO.TabPages.Contains(tabRunNow) Then
                ' Meaning, the GUI was not launched by the user, only the engine, so simply remove it from the collection,
                ' no further action is necessary.
                m_colJobProcessingStats.Remove(objJobStoppedByErrorNotification.JobName)
            Else
                ' Otherwise, the GUI was launched by the user, so perform the necessary display updates.
                If (m_colJobProcessingStats.Contains(objJobStoppedByErrorNotification.JobName)) Then
                    ' The engine's error text is prefixed with "ERROR - " so it reads apart from
                    ' ordinary state messages.
                    m_colJobProcessingStats(objJobStoppedByErrorNotification.JobName).StateMessage = "ERROR - " & objJobStoppedByErrorNotification.strErrorMessage
                    m_colJobProcessingStats(objJobStoppedByErrorNotification.JobName).CurrentlyProcessing = ""
                    m_colJobProcessingStats(objJobStoppedByErrorNotification.JobName).EndTime = System.DateTime.Now
                    m_colJobProcessingStats(objJobStoppedByErrorNotification.JobName).State = JobProcessingStats.JobProcessingStates.StoppedByError
                End If
                ' If only one job was running, and the collection only has one index, it must have been this one.  Hence, the jobs are no longer running.
                If m_colJobProcessingStats.Contains(objJobStoppedByErrorNotification.JobName) And (m_colJobProcessingStats.Count = 1) Then
                    upbWelcomeJobsAreRunning.Visible = False
                End If
            End If

            ' If the message form was visible, then close it and set it to nothing.
            If (Not (m_objMessagerForm Is Nothing)) AndAlso m_objMessagerForm.Visible Then
                m_objMessagerForm.Close()
                m_objMessagerForm = Nothing
            End If

            ShowBalloonTip(5000, "ION Error", "Job stopped by error.  Job Name = " & objJobStoppedByErrorNotification.JobName, ToolTipIcon.Error)
            Application.DoEvents()
        Catch exp As Exception
            g_objLogger.Log(exp, Logger.EventCategory.Backup, Logger.EventID.None, "")
        End Try
    End Sub

    Private Sub HandleFileRetrievedForProcessing(ByVal strXML As String)
        Try
            Dim objFileRetrievedForProgressing As MessageTranslator.jbJobFileRetrievedForProgressingNotification

            objFileRetrievedForProgressing = MessageTranslator.GetJobFileRetrievedForProcessingNotification(strXML)
            If m_colJobProcessingStats.Contains(objFileRetrievedForProgressing.JobName) Then
                ' TotalNumberOfFiles grows with each retrieved file, and TotalFileSize is replaced
                ' by the size in each message rather than added up.
                m_colJobProcessingStats(objFileRetrievedForProgressing.JobName).TotalNumberOfFiles = objFileRetrievedForProgressing.intFilesRetrievedSoFar
                m_colJobProcessingStats(objFileRetrievedForProgressing.JobName).TotalFileSize = objFileRetrievedForProgressing.lngSize
                ' Overall progress now handled by only watching for files retrieved.
                m_colJobProcessingStats(objFileRetrievedForProgressing.JobName).CurrentlyProcessing = objFileRetrievedForProgressing.strFilePath
            End If
            Application.DoEvents()
        Catch exp As Exception
            g_objLogger.Log(exp, Logger.EventCategory.Backup, Logger.EventID.None, "")
        End Try
    End Sub

    Private Sub HandleFilePreProcess(ByVal strXML As String)
        Try
            Dim objFilePreProcess As MessageTranslator.jbJobPreProcessNotification
            objFilePreProcess = MessageTranslator.GetJobFilePreProcessNotification(strXML)
            If m_colJobProcessingStats.Contains(objFilePreProcess.JobName) Then
                m_colJobProcessingStats(objFilePreProcess.JobName).CurrentlyProcessing = objFilePreProcess.strFileToProcess
                ' File progress restarts at 0 for each new file so the previous file's percentage
                ' isn't shown against it.
                m_colJobProcessingStats(objFilePreProcess.JobName).FileProgress = 0
            End If
            Application.DoEvents()
        Catch exp As Exception
            ' If the exception is not a known type that abort was called, log it.
            If exp.Message.ToLower.Contains("thread was being aborted") Then
                ' Thread-abort messages are logged without the backup category. All other failures
                ' are logged under it.
                g_objLogger.Log(exp, "")
            Else
                g_objLogger.Log(exp, Logger.EventCategory.Backup, Logger.EventID.None, "")
            End If
        End Try
    End Sub

    Private Sub HandleFileCopyProgress(ByVal strXML As String)
        Try
            Dim objJobFileCopyProgress As MessageTranslator.jbJobFileCopyProgressNotification

            objJobFileCopyProgress = MessageTranslator.GetJobFileCopyProgressNotification(strXML)
            If m_colJobProcessingStats.Contains(objJobFileCopyProgress.JobName) Then
                m_colJobProcessingStats(objJobFileCopyProgress.JobName).FileProgress = objJobFileCopyProgress.intProgress
                m_colJobProcessingStats(objJobFileCopyProgress.JobName).EstimatedTimeRemaining = objJobFileCopyProgress.lngEstimatedSecondsRemaining
                m_colJobProcessingStats(objJobFileCopyProgress.JobName).TransferRate = objJobFileCopyProgress.lngTransferRate
                m_colJobProcessingStats(objJobFileCopyProgress.JobName).CurrentTransferRate = objJobFileCopyProgress.lngCurrentTransferRate
            End If
            Application.DoEvents()
        Catch exp As Exception
            g_objLogger.Log(exp, Logger.EventCategory.Backup, Logger.EventID.None, "")
        End Try
    End Sub

    Private Sub HandleRestoreStateChangedMessage(ByVal strXML As String)
        Try
            Dim objRestoreState As MessageTranslator.rsStateUpdateNotification

            objRestoreState = MessageTranslator.GetRestoreStateChangedNotification(strXML)

            ' Restore state goes straight to the Run Now text box, because restores have no entry
            ' in the job statistics collection.
            txtRunNowState.Text = objRestoreState.Status
            Application.DoEvents()
        Catch exp As Exception
            g_objLogger.Log(exp, Logger.EventCategory.Backup, Logger.EventID.None, "")
        End Try
    End Sub

    Private Sub HandleRestoreStartedNotification(ByVal strXML As String)
        Try
            ' We received a "Job Run Now Has Started" event, so do everything we need.
            Dim objRestoreNotification As MessageTranslator.rsRestoreStartedNotification
            objRestoreNotification = MessageTranslator.GetRestoreStartedNotification(strXML)

            ToggleRunNowButtons(False, True, False, False)
            cboRunNowJobName.Enabled = False
            cboRunNowJobName.Items.Add("Restore")
            ' The Tag holds the restore ID, so later restore handling can find it without
            ' re-parsing the message.
            cboRunNowJobName.Text = "Restore"
            ' Tag the ID in so that we can use it later.
            cboRunNowJobName.Tag = objRestoreNotification.RestoreID
            ' Start time.
            txtRunNowStartTime.Text = objRestoreNotification.StartTime.ToShortDateString & " @ " & objRestoreNotification.StartTime.ToLongTimeString
            txtRunNowState.Text = "Starting restore..."

            ' Set the destination and truncate what is necessary.
            UpdateAndTruncateTextBoxText(txtExecuteNowDestination, objRestoreNotification.Destination)

            ShowBalloonTip(5000, "Restore Started", "ION is restoring files", ToolTipIcon.Info)
            Application.DoEvents()
        Catch exp As Exception
            g_objLogger.Log(exp, Logger.EventCategory.Backup, Logger.EventID.None, "")
        End Try
    End Sub

End Class
