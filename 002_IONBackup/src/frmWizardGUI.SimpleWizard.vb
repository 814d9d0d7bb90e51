' Runs the simplified wizard view of the form. The welcome-page buttons lead to creating a local
' or off-site job, running or editing a saved job, or setting up the station to receive transfers.
' Navigation shows one tab and then hides every tab except the welcome tab and that target, with
' DoEvents calls in between so the form repaints. The field m_enmCurrentSimpleViewJobType is set
' when the user picks local (Backup) or off-site (Transfer), and later decides which help page
' opens, which tab Next leads to, which where-tab validation runs and what job type is saved.
' Running a job follows one path: load it as a BackupJob or TransferJob, refuse it if Inactive,
' initialize the execute tab, mark its m_colJobProcessingStats entry Running, then call
' btnRunNowStart_Click. Each event handler wraps its work in Try/Catch, logs the exception, and
' most then pass it to DisplayAndHandleException.
Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Form-level Declarations"

#End Region

#Region "Simplified GUI"

#Region "Create a New Backup Job"

#Region "Power"

    ''' <summary>
    ''' Opens a help page chosen by the job type picked on the job-type tab: Backup gets the local
    ''' power-options page, and any other type gets the off-site page.
    ''' </summary>
    Private Sub uscPowerOptions_HelpClicked() Handles uscPowerOptions.HelpClicked
        Try
            If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
                Process.Start("http://www.bluefield.example/help25/backuppower.aspx")
            Else
                Process.Start("http://www.bluefield.example/help25/offsitebackuppower.aspx")
            End If


        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Next on the power-options step always goes to the job settings tab, whatever the job type.
    ''' </summary>
    Private Sub uscPowerOptions_NextClicked() Handles uscPowerOptions.NextClicked
        Try
            ShowTab(tabJobSettings, True)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Welcome"

    ''' <summary>
    ''' Starts the create-job path by moving from the welcome tab to the job-type tab.
    ''' </summary>
    Private Sub upbSimpleWelcomeCreateBackup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbWelcomeCreateBackup.Click
        Try
            ' The button is disabled first because the DoEvents calls below pump messages, and a
            ' second click could otherwise re-enter this handler while it is still running.
            upbWelcomeCreateBackup.Enabled = False

            ' The target tab is shown before the others are hidden, so the form always has a
            ' visible tab besides welcome while it repaints.
            ShowTab(tabJobTypeOfBackup, True)

            'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
            System.Windows.Forms.Application.DoEvents()

            'This method is to be run at first load AND if the form gets minimized and then brought back up
            HideAllTabsExceptWelcomeAnd(tabJobTypeOfBackup)

            'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            ' Runs on success, on failure and on early exit, so the button can never stay
            ' disabled.
            upbWelcomeCreateBackup.Enabled = True

        End Try
    End Sub

#End Region

#Region "Job Type"

#Region "Local"

    ''' <summary>
    ''' Sets up the wizard for a new local backup job and moves to the job-name tab.
    ''' </summary>
    Private Sub upbBackupTypeLocal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbBackupTypeLocal.Click
        Try
            upbBackupTypeLocal.Enabled = False

            ' The type is stored before anything else because later handlers (power help, schedule
            ' Next, save) read it to pick their branch.
            m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup

            ' The controls are reset first and the tabs configured afterwards, so the tab setup
            ' for a local job is applied on top of a clean state.
            ResetAllJobControls()
            ConfigureTabsForLocalBackup()

            System.Windows.Forms.Application.DoEvents()

            ' Only local jobs offer appending the date to the job name; the off-site path unchecks
            ' and hides this box.
            chkJobNameAppendDate.Visible = True

            'show full
            cboBackupType.Text = "Full"

            ' ShowTab comes before HideAllTabsExceptWelcomeAnd here as in the other handlers, so
            ' the job-name tab is already visible when the rest are removed.
            ShowTab(tabJobName, True)

            'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
            System.Windows.Forms.Application.DoEvents()

            'This method is to be run at first load AND if the form gets minimized and then brought back up
            HideAllTabsExceptWelcomeAnd(tabJobName)

            'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
            System.Windows.Forms.Application.DoEvents()

            Dim blnShowHiddenFiles As Boolean = m_objGlobalSettings.ShowHiddenFiles
            ' The global ShowHiddenFiles setting is passed to both of the last two parameters, so
            ' the file tree is rebuilt with one setting for both.
            utvWhat.Rebuild(True, True, blnShowHiddenFiles, blnShowHiddenFiles)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            upbBackupTypeLocal.Enabled = True
        End Try
    End Sub


    ''' <summary>
    ''' Puts the what-to-back-up tab pages in the state a local job needs. Each add or remove is
    ''' guarded by Contains, so calling this repeatedly leaves each page in the tab control at most
    ''' once.
    ''' </summary>
    Private Sub ConfigureTabsForLocalBackup()
        'Outlook
        If Not tbcJobWhat.TabPages.Contains(tabWhatOutlook) Then
            ' Outlook is always available for local jobs, with no setting to check.
            tbcJobWhat.TabPages.Add(tabWhatOutlook)
        End If

        'SQL Backup
        If m_objGlobalSettings.AllowSQLServer Then
            ' The SQL Server page is added only when the global settings allow it, and is removed
            ' otherwise so a page left by an earlier run through the wizard does not stay.
            If Not tbcJobWhat.TabPages.Contains(tabWhatSQLServer) Then
                tbcJobWhat.TabPages.Add(tabWhatSQLServer)
            End If
        Else
            If tbcJobWhat.TabPages.Contains(tabWhatSQLServer) Then
                tbcJobWhat.TabPages.Remove(tabWhatSQLServer)
            End If
        End If

        'Exchange backup
        If m_objGlobalSettings.AllowExchange Then
            ' Exchange follows the same rule as SQL Server, driven by AllowExchange.
            If Not tbcJobWhat.TabPages.Contains(tabWhatExchange) Then
                tbcJobWhat.TabPages.Add(tabWhatExchange)
            End If
        Else
            If tbcJobWhat.TabPages.Contains(tabWhatExchange) Then
                tbcJobWhat.TabPages.Remove(tabWhatExchange)
            End If
        End If

        'Verification
        lblExtraVerification.Visible = True
        ' The extra-verification choice is shown for local jobs; the off-site setup hides it.
        cboExtraVerification.Visible = True
    End Sub

    ''' <summary>
    ''' Removes the Outlook, SQL Server and Exchange pages so an off-site job offers only the file
    ''' selection. Each removal is guarded by Contains, so this does nothing for pages that are
    ''' already gone.
    ''' </summary>
    Private Sub ConfigureTabsForOffsiteBackup()
        'Outlook
        If tbcJobWhat.TabPages.Contains(tabWhatOutlook) Then
            tbcJobWhat.TabPages.Remove(tabWhatOutlook)
        End If

        'SQL Backup
        If tbcJobWhat.TabPages.Contains(tabWhatSQLServer) Then
            tbcJobWhat.TabPages.Remove(tabWhatSQLServer)
        End If

        'Exchange backup
        If tbcJobWhat.TabPages.Contains(tabWhatExchange) Then
            tbcJobWhat.TabPages.Remove(tabWhatExchange)
        End If

        'Verification
        lblExtraVerification.Visible = False
        ' The extra-verification label and combo box are hidden together for off-site jobs.
        cboExtraVerification.Visible = False
    End Sub

#End Region

#Region "Off-site"

    ''' <summary>
    ''' Sets up the wizard for a new off-site (transfer) job, but only if the license allows
    ''' sending.
    ''' </summary>
    Private Sub upbBackupTypeOffsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbBackupTypeOffsite.Click
        Try
            upbBackupTypeOffsite.Enabled = False
            ' When CanSend is false the handler only shows a message: the job type, the controls
            ' and the current tab are all left unchanged.
            If Not m_objGlobalSettings.CanSend Then
                MessageBox.Show("You are not licensed to create off-site backups.  Please contact Bluefield Software at (555) 010-0199 or sales@bluefield.example to upgrade your license.", "Uh oh", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' Transfer is the job type that schedule Next, save and the power help check for
                ' on the off-site path.
                m_enmCurrentSimpleViewJobType = Job.JobTypes.Transfer
                ResetAllJobControls()
                ConfigureTabsForOffsiteBackup()

                System.Windows.Forms.Application.DoEvents()

                ' The append-date option is cleared before it is hidden, so a value checked
                ' earlier on the local path cannot carry over into an off-site job.
                chkJobNameAppendDate.Checked = False
                chkJobNameAppendDate.Visible = False

                'show file
                cboBackupType.Text = "File"

                ShowTab(tabJobName, True)

                'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
                System.Windows.Forms.Application.DoEvents()

                'This method is to be run at first load AND if the form gets minimized and then brought back up
                HideAllTabsExceptWelcomeAnd(tabJobName)

                'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
                System.Windows.Forms.Application.DoEvents()

                Dim blnShowHiddenFiles As Boolean = m_objGlobalSettings.ShowHiddenFiles
                utvWhat.Rebuild(True, True, blnShowHiddenFiles, blnShowHiddenFiles)


                ' The station and data-center lists are filled after the tabs are arranged; the
                ' two calls differ only in the list and the Boolean argument passed.
                UpdateListViewWithMyStations(lvwTransferMyStations, False)
                UpdateListViewWithDataCenters(lvwTransfersDataCenters, True)

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            upbBackupTypeOffsite.Enabled = True
        End Try
    End Sub

#End Region

#End Region

#Region "Welcome"

    ''' <summary>
    ''' Lets the user choose a saved job in a modal dialog and starts running it right away.
    ''' </summary>
    Private Sub upbSimpleWelcomeRunJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbWelcomeRunJob.Click
        ' Declared outside the Try so the Finally block can dispose the dialog on every path,
        ' including the early Exit Sub returns.
        Dim frmSelectJob As ION_Backup.frmSelectJob = Nothing
        Try
            upbWelcomeRunJob.Enabled = False
            frmSelectJob = New ION_Backup.frmSelectJob(m_rmsIONengine)

            ' The dialog is opened with ShowTypes.All, so both local and off-site jobs can be
            ' chosen.
            Dim drSelectJobResult As DialogResult = frmSelectJob.ShowDialog(Me, ION_Backup.frmSelectJob.ShowTypes.All)

            If drSelectJobResult = Windows.Forms.DialogResult.OK Then

                ' The processing-stats collection is keyed by job name. A job whose entry is
                ' Running or Paused is refused. A job whose entry is StoppedByUser, StoppedByError
                ' or Completed has that entry dropped so it can run again. An entry in any other
                ' state is left in place.
                If m_colJobProcessingStats.Contains(frmSelectJob.cboSelectBackup.Text) Then
                    'remove previous job ended if pref to remove them is on
                    If m_colJobProcessingStats.Item(frmSelectJob.cboSelectBackup.Text).State = JobProcessingStats.JobProcessingStates.Running _
                    Or m_colJobProcessingStats.Item(frmSelectJob.cboSelectBackup.Text).State = JobProcessingStats.JobProcessingStates.Paused Then
                        MessageBox.Show(frmSelectJob.cboSelectBackup.Text + " is already running", "Run, Forrest, Run", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        ' Exit Sub inside Try still runs the Finally block, so the button is
                        ' re-enabled and the dialog disposed.
                        Exit Sub
                    ElseIf m_colJobProcessingStats.Item(frmSelectJob.cboSelectBackup.Text).State = JobProcessingStats.JobProcessingStates.StoppedByUser _
                    Or m_colJobProcessingStats.Item(frmSelectJob.cboSelectBackup.Text).State = JobProcessingStats.JobProcessingStates.StoppedByError _
                    Or m_colJobProcessingStats.Item(frmSelectJob.cboSelectBackup.Text).State = JobProcessingStats.JobProcessingStates.Completed Then
                        m_colJobProcessingStats.Remove(frmSelectJob.cboSelectBackup.Text)
                    End If
                End If


                ' The job type is picked by an exact match on the dialog's type text. Only
                ' "Off-site Backup" gives a TransferJob; any other text, including an empty one,
                ' is loaded as a BackupJob.
                If frmSelectJob.txtType.Text = "Off-site Backup" Then
                    Dim tj As New TransferJob(frmSelectJob.cboSelectBackup.Text, m_rmsIONengine)
                    ' Inactive jobs are refused before the execute tab is touched, so the current
                    ' view stays as it was.
                    If tj.Status = Job.JobStatuses.Inactive Then
                        MessageBox.Show("This job cannot be run because its status is set to ""Inactive"".  Please adjust this setting in the Transfer Settings of the job if you wish to run it.", "Not Yet", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    ShowAndInitializeExecuteNowTab(tj)

                Else
                    Dim bj As New BackupJob(frmSelectJob.cboSelectBackup.Text, m_rmsIONengine)
                    If bj.Status = Job.JobStatuses.Inactive Then
                        MessageBox.Show("This job cannot be run because its status is set to ""Inactive"".  Please adjust this setting in the Backup Settings of the job if you wish to run it.", "Not Yet", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    ShowAndInitializeExecuteNowTab(bj)
                End If

                System.Windows.Forms.Application.DoEvents()

                ' The stations tab stays visible next to the run tab, unlike the run paths in the
                ' saved-jobs section.
                HideAllTabsExceptWelcomeAnd(tabRunNow, tabStations)

                System.Windows.Forms.Application.DoEvents()

                ' Marking the entry Running before the start handler is called is what makes a
                ' second attempt at the check above refuse this job while it runs.
                m_colJobProcessingStats.Item(frmSelectJob.cboSelectBackup.Text).State = JobProcessingStats.JobProcessingStates.Running

                ' Reuses the run tab's start-button handler, passing this button's sender and
                ' event arguments through.
                btnRunNowStart_Click(sender, e)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            upbWelcomeRunJob.Enabled = True
            If frmSelectJob IsNot Nothing Then frmSelectJob.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the receive-setup dialog, but only if the license allows receiving transfers.
    ''' </summary>
    Private Sub upbSimpleWelcomeSetupToReceive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbWelcomeSetupToReceive.Click
        Try
            If Not m_objGlobalSettings.CanReceive Then
                MessageBox.Show("This station is not licensed to receive transfers.  If would like to adjust your license please send an email to sales@bluefield.example or contact us at (555) 010-0199.", "Not Yet", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                upbWelcomeSetupToReceive.Enabled = False
                Dim frmReceiveSetup As New frmReceiveSetup

                ' The dialog gets the form both as its owner and as a second argument. On OK the
                ' global settings are refreshed so values changed in the dialog are read again.
                If frmReceiveSetup.ShowDialog(Me, Me) = Windows.Forms.DialogResult.OK Then
                    m_objGlobalSettings.Refresh()
                End If
            End If


        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            upbWelcomeSetupToReceive.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Empties the read-only detail boxes of the edit view so nothing from a previously chosen job
    ''' shows before a new one is selected.
    ''' </summary>
    Private Sub ClearSimpleEditConrols()
        txtEditDestination.Clear()
        txtEditLastRun.Clear()
        txtEditNextRun.Clear()
        txtEditSchedule.Clear()
        txtEditType.Clear()
    End Sub

    ''' <summary>
    ''' Opens the view-and-edit tab with the saved-job list reloaded.
    ''' </summary>
    Private Sub upbSimpleWelcomeSetupEditSavedJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbWelcomeSetupEditSavedJob.Click
        Try
            upbWelcomeSetupEditSavedJob.Enabled = False
            ' The wait cursor covers only the clear and reload steps and is reset before the tab
            ' switch; the Catch also resets it if those steps fail.
            Me.Cursor = Cursors.WaitCursor

            ClearSimpleEditConrols()
            PopulateSavedJobs(cboEditSelectBackup, False)

            Me.Cursor = Cursors.Default
            ShowTab(tabJobView, True)

            'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
            System.Windows.Forms.Application.DoEvents()

            'This method is to be run at first load AND if the form gets minimized and then brought back up
            HideAllTabsExceptWelcomeAnd(tabJobView)

            'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
            System.Windows.Forms.Application.DoEvents()

            Dim blnShowHiddenFiles As Boolean = m_objGlobalSettings.ShowHiddenFiles
            utvWhat.Rebuild(True, True, blnShowHiddenFiles, blnShowHiddenFiles)

        Catch ex As Exception
            Me.Cursor = Cursors.Default

            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            upbWelcomeSetupEditSavedJob.Enabled = True
        End Try
    End Sub

#End Region

#Region "Schedule"

    ''' <summary>
    ''' Back from the schedule step returns to the output tab and takes the schedule tab out of the
    ''' tab control.
    ''' </summary>
    Private Sub uscSchedule_BackClicked() Handles uscSchedule.BackClicked
        Try
            ShowTab(tabJobOutput, True)
            ' The schedule tab is removed after the output tab is shown, so the wizard never has
            ' nothing but the welcome tab visible.
            tbcIO.TabPages.Remove(tabJobSchedule)
        Catch ex As Exception
            Me.Cursor = Cursors.Default

            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the scheduling help page. A failure whose message contains "the system cannot find the
    ''' file specified" (checked case-insensitively) is logged but not shown to the user.
    ''' </summary>
    Private Sub uscSchedule_HelpClicked() Handles uscSchedule.HelpClicked
        Try
            Process.Start("http://www.bluefield.example/bestpractices2.aspx")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then
                DisplayAndHandleException(ex, True)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Next on the schedule step goes ahead only if the schedule tab is valid. Backup jobs go on to
    ''' the purge tab and Transfer jobs to the power-options tab; for any other type nothing
    ''' happens.
    ''' </summary>
    Private Sub uscSchedule_NextClicked() Handles uscSchedule.NextClicked
        Try
            If IsSimpleScheduleTabValid(True) Then

                If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
                    ShowTab(tabJobPurge, True)
                ElseIf m_enmCurrentSimpleViewJobType = Job.JobTypes.Transfer Then
                    ShowTab(tabJobPowerOptions, True)
                End If

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default

            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Done"

    ''' <summary>
    ''' Validates every wizard step, saves the new job and its child records, then shows the done
    ''' tab.
    ''' </summary>
    Private Sub upbJobSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbJobSave.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            Dim blnTabIsValid As Boolean
            ' Checks run in a fixed order (start, what, output, schedule, then the where tab for
            ' the job type), and the first failing check ends the save. The Finally block still
            ' restores the cursor.
            blnTabIsValid = IsSimpleStartTabValid(True)
            If Not blnTabIsValid Then Exit Sub

            blnTabIsValid = IsSimpleWhatTabValid(True)
            If Not blnTabIsValid Then Exit Sub

            blnTabIsValid = IsSimpleOutputTabValid(True)
            If Not blnTabIsValid Then Exit Sub

            blnTabIsValid = IsSimpleScheduleTabValid(True)
            If Not blnTabIsValid Then Exit Sub

            ' Only the where-tab check that matches the current job type runs; if the type is
            ' neither Backup nor Transfer, neither check runs.
            If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
                blnTabIsValid = IsSimpleWhereBackupTabValid(True)
                If Not blnTabIsValid Then Exit Sub
            ElseIf m_enmCurrentSimpleViewJobType = Job.JobTypes.Transfer Then
                blnTabIsValid = IsSimpleWhereTransferTabValid(True)
                If Not blnTabIsValid Then Exit Sub
            End If

            'Initialize the Backup object
            Dim objJob As Job = New Job(m_rmsIONengine)
            ' The new job is added, then filled from the wizard controls, then saved. The
            ' child-record updates below take objJob.ID, so they come only after Save.
            objJob.Add()
            ' The populate call returns the job object, and that returned reference replaces
            ' objJob.
            objJob = PopulatePropertiesOfJobObject(objJob, m_enmCurrentSimpleViewJobType)
            ' SkipIONFiles is set only when the exclude-rules form exists. If it was never
            ' created, the property keeps whatever value the populate step gave it.
            If m_frmConfigureExcludeRules IsNot Nothing Then
                objJob.SkipIONFiles = m_frmConfigureExcludeRules.chkSkipIONFiles.Checked
            End If

            '---------------------------------
            objJob.Save()

            ' The child collections are read from the saved job once and then passed to the update
            ' helpers below.
            Dim rmsPrograms As JobPrograms = objJob.Programs
            Dim rmsFiles As JobFiles = objJob.Files
            Dim rmsCommands As JobCommands = objJob.Commands
            Dim rmsExcludeRules As JobExcludeRules = objJob.ExcludeRules

            ' Exchange and SQL selections are passed with their checkbox states, server names,
            ' list views and, for SQL, the credentials from the wizard controls.
            UpdateExchange(objJob.ExchangeServers, objJob.ID, chkExchange.Checked, txtExchangeServerName.Text, lvwExchangeStorageGroups, IONengine)
            UpdateSQLDatabases(objJob.DatabaseServers, objJob.ID, chkSQLServer.Checked, cboSQLChooseInstance.Text, lvwSQLDatabases, _
                               optSQLAuthenticationSQLServer.Checked, txtSQLUsername.Text, txtSQLPassword.Text, IONengine)
            ' The files and includes are taken from the same tree view that the job-type handlers
            ' rebuilt.
            UpdateJobFilesAndIncludes(objJob, rmsFiles, utvWhat, IONengine)
            UpdateProgramsFromSimpleView(objJob.ID, rmsPrograms)

            ' Commands and exclude rules are written only when their configuration forms exist;
            ' otherwise their update helpers are not called at all.
            If m_frmConfigureCommands IsNot Nothing Then
                UpdateJobCommands(rmsCommands, objJob.ID, m_frmConfigureCommands.lvwSettingsCommands)
            End If

            If m_frmConfigureExcludeRules IsNot Nothing Then
                UpdateJobExcludeRules(rmsExcludeRules, objJob.ID, m_frmConfigureExcludeRules.lvwExcludeRules)
            End If

            '---------------------------------
            ShowTab(tabJobDone, True)

            'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
            System.Windows.Forms.Application.DoEvents()

            'This method is to be run at first load AND if the form gets minimized and then brought back up
            HideAllTabsExceptWelcomeAnd(tabJobDone)

            'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            Me.Cursor = Cursors.Default

            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            ' The Finally block restores the cursor on every exit path, including a failed
            ' validation.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Back from the confirm step returns to the job settings tab and takes the confirm tab out of
    ''' the tab control.
    ''' </summary>
    Private Sub upbSimpleConfirmBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbJobConfirmBack.Click
        Try
            ShowTab(tabJobSettings, True)
            tbcIO.TabPages.Remove(tabJobConfirm)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the job that was just saved, found by the name still in the job-name text box.
    ''' </summary>
    Private Sub upbSimpleWhatNowRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbSimpleWhatNowRun.Click
        Try
            Dim objJob As New Job(IONengine)
            ' The job is first looked up by name only to learn its type and ID. It is then loaded
            ' again by ID as the matching BackupJob or TransferJob.
            objJob.SetByName(txtJobName.Text)

            ' For a type that is neither Backup nor Transfer, no execute tab is initialized, but
            ' the stats entry is still set and the start handler still called.
            If objJob.Type = Job.JobTypes.Backup Then
                Dim bj As New BackupJob(objJob.ID, IONengine)
                InitializeExecuteNowTabWithBackupJob(bj)

            ElseIf objJob.Type = Job.JobTypes.Transfer Then
                Dim tj As New TransferJob(objJob.ID, IONengine)
                InitializeExecuteNowTabWithTransferJob(tj)
            End If

            ' Here the entry is marked Running and the start handler called before the run tab is
            ' shown, the reverse of the order used on the welcome-page run path.
            m_colJobProcessingStats(txtJobName.Text).State = JobProcessingStats.JobProcessingStates.Running
            btnRunNowStart_Click(sender, e)
            ShowTab(tabRunNow, True)

            'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
            System.Windows.Forms.Application.DoEvents()

            'This method is to be run at first load AND if the form gets minimized and then brought back up
            HideAllTabsExceptWelcomeAnd(tabRunNow)

            'Give the form a chance to render so the user doesn't see everything getting all jumbled up.
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Finishing the wizard goes back to the welcome tab and minimizes the window.
    ''' </summary>
    Private Sub upbSimpleWhatNowDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbSimpleWhatNowDone.Click
        Try
            HideAllTabsExceptWelcome()
            Windows.Forms.Application.DoEvents()
            ' The tabs are hidden and the form repainted before it is minimized, so the welcome
            ' view is what comes back when the window is restored.
            Me.WindowState = FormWindowState.Minimized
            Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub


#End Region

#End Region

#Region "Saved Jobs"

    ''' <summary>
    ''' Opens the full editor for the job selected in the saved-jobs list and refreshes the list if
    ''' the edit is accepted.
    ''' </summary>
    Private Sub uobSavedJobsEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uobSavedJobsEdit.Click
        Try
            ' An empty selection only shows a message; no job object is created.
            If cboSavedJobs.Text = "" Then
                MessageBox.Show("You must select a backup job to edit", "Edit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Dim objJob As New Job(m_rmsIONengine)
                objJob.SetByName(cboSavedJobs.Text)
                ' The full-view form receives the loaded job, the global settings, the engine and
                ' this form.
                Dim frmFullView As New frmFullView(objJob, m_objGlobalSettings, m_rmsIONengine, Me)

                Dim drResults As DialogResult = frmFullView.ShowDialog(Me)

                ' Cancel or any result other than OK leaves the list and its detail fields as they
                ' were.
                If drResults = Windows.Forms.DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor

                    ' The selected name is kept before the list is refilled, because refilling
                    ' replaces the items and would lose the selection.
                    Dim strSelectedItem As String = cboSavedJobs.Text
                    PopulateSavedJobs(cboSavedJobs, False)
                    cboSavedJobs.Text = strSelectedItem
                    ' The selection handler is called directly, so the detail fields are refreshed
                    ' whether or not putting the text back raised the event.
                    cboSavedJobs_SelectedIndexChanged(sender, e)

                    Me.Cursor = Cursors.Default
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as the saved-jobs edit handler, but for the selector on the view-and-edit tab.
    ''' </summary>
    Private Sub upbSimpleViewEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbSimpleViewEdit.Click
        Try
            If cboEditSelectBackup.Text = "" Then
                MessageBox.Show("You must select a backup job to edit", "Edit", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Dim objJob As New Job(m_rmsIONengine)

                objJob.SetByName(cboEditSelectBackup.Text)
                Dim frmFullView As New frmFullView(objJob, m_objGlobalSettings, m_rmsIONengine, Me)

                Dim drResults As DialogResult = frmFullView.ShowDialog(Me)

                If drResults = Windows.Forms.DialogResult.OK Then
                    Me.Cursor = Cursors.WaitCursor

                    Dim strSelectedItem As String = cboEditSelectBackup.Text
                    PopulateSavedJobs(cboEditSelectBackup, False)
                    cboEditSelectBackup.Text = strSelectedItem
                    cboEditSelectBackup_SelectedIndexChanged(sender, e)

                    Me.Cursor = Cursors.Default
                End If

            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub


    ''' <summary>
    ''' Runs the job selected in the saved-jobs list without leaving the current tab.
    ''' </summary>
    Private Sub uobSavedJobsRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uobSavedJobsRun.Click
        Try
            If cboSavedJobs.Text = "" Then
                MessageBox.Show("You must select a backup job to run", "Run", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' The job type is picked by the type text box. Text containing "Local" loads a
                ' BackupJob, and any other text, including an empty one, loads a TransferJob.
                If txtSavedJobsType.Text.Contains("Local") Then
                    Dim objJob As New BackupJob(m_rmsIONengine)
                    objJob.SetByName(cboSavedJobs.Text)
                    ' An Inactive job is refused before the execute tab is initialized. The
                    ' transfer branch shows the same wording, which points to the Backup Settings.
                    If objJob.Status = Job.JobStatuses.Inactive Then
                        MessageBox.Show("This job cannot be run because its status is set to ""Inactive"".  Please adjust this setting in the Backup Settings of the job if you wish to run it.", "Not Yet", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    ShowAndInitializeExecuteNowTab(objJob)
                Else
                    Dim tj As New TransferJob(m_rmsIONengine)
                    tj.SetByName(cboSavedJobs.Text)
                    If tj.Status = Job.JobStatuses.Inactive Then
                        MessageBox.Show("This job cannot be run because its status is set to ""Inactive"".  Please adjust this setting in the Backup Settings of the job if you wish to run it.", "Not Yet", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    ShowAndInitializeExecuteNowTab(tj)
                End If
                ' The entry keyed by the selected name is marked Running and the start handler
                ' called. No Running or Paused check is made on this path, unlike the welcome-page
                ' run.
                m_colJobProcessingStats(cboSavedJobs.Text).State = JobProcessingStats.JobProcessingStates.Running
                btnRunNowStart_Click(sender, e)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as the saved-jobs run handler, but reads the name and type from the
    ''' view-and-edit tab's controls.
    ''' </summary>
    Private Sub upbSimpleViewRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbSimpleViewRun.Click
        Try
            If cboEditSelectBackup.Text = "" Then
                MessageBox.Show("You must select a backup job to run", "Run", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' Uses the same rule as the saved-jobs run: "Local" in the type text means a
                ' BackupJob, and anything else a TransferJob.
                If txtEditType.Text.Contains("Local") Then
                    Dim objJob As New BackupJob(m_rmsIONengine)
                    objJob.SetByName(cboEditSelectBackup.Text)
                    If objJob.Status = Job.JobStatuses.Inactive Then
                        MessageBox.Show("This job cannot be run because its status is set to ""Inactive"".  Please adjust this setting in the Backup Settings of the job if you wish to run it.", "Not Yet", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    ShowAndInitializeExecuteNowTab(objJob)
                Else
                    Dim tj As New TransferJob(m_rmsIONengine)
                    tj.SetByName(cboEditSelectBackup.Text)
                    If tj.Status = Job.JobStatuses.Inactive Then
                        MessageBox.Show("This job cannot be run because its status is set to ""Inactive"".  Please adjust this setting in the Backup Settings of the job if you wish to run it.", "Not Yet", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If

                    ShowAndInitializeExecuteNowTab(tj)
                End If
                m_colJobProcessingStats(cboEditSelectBackup.Text).State = JobProcessingStats.JobProcessingStates.Running
                btnRunNowStart_Click(sender, e)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "What now"

    ''' <summary>
    ''' Going back to create another job only returns to the welcome tab. The job type and controls
    ''' are reset later, when a job type is picked.
    ''' </summary>
    Private Sub upbSimpleWhatNowBackToWelcome_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbSimpleWhatNowCreateAnother.Click
        Try
            HideAllTabsExceptWelcome()
            Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Run now"

    Private Sub uscWhatNow_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles uscWhatNow.Enter
        Try
            ' The bubble image is set again each time the control receives focus.
            uscWhatNow.BubbleImage = My.Resources.one_bubble
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#End Region

End Class
