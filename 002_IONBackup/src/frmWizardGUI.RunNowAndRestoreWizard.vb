Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Run Now"

    ''' <summary>
    ''' The job and state the Run Now buttons were last set for. The timer sets the buttons only
    ''' when either changes, so a button the user just pressed is not turned back on before the
    ''' engine answers.
    ''' </summary>
    Private m_strRunNowButtonsJobName As String = ""
    ''' <summary>
    ''' Starts at -1 while the job name starts empty, so the first stats painted for any named job
    ''' always set the buttons.
    ''' </summary>
    Private m_intRunNowButtonsState As Integer = -1

    ''' <summary>
    ''' Paints the Run Now tab from the stats of the job the combo shows. The engine's backup
    ''' notifications only update m_colJobProcessingStats; this is what brings them to the screen.
    ''' A restore ("Restore" is never in the collection) is painted by its own notifications.
    ''' </summary>
    Private Sub m_tmrRunNow_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_tmrRunNow.Tick
        Try
            ' While the Run Now tab is hidden nothing is painted. The stats go on changing in the
            ' collection and are painted on the first tick after the tab is shown again.
            If Not tbcIO.TabPages.Contains(tabRunNow) Then Exit Sub
            ' The combo's text is the key into the stats collection. A name with no entry leaves
            ' every field as it was last painted, and the check also keeps the indexer below from
            ' getting a missing key.
            If Not m_colJobProcessingStats.Contains(cboRunNowJobName.Text) Then Exit Sub

            ' Takes the stats object straight from the collection, so the values shown are
            ' whatever the engine's notifications last stored for this job.
            ShowJobProcessingStats(m_colJobProcessingStats(cboRunNowJobName.Text))

        Catch ex As Exception
            ' The timer ticks 20 times a second, so a failure is logged and not shown.
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Every box is written only when its value differs from what it already shows. At 20 ticks a
    ''' second this keeps unchanged boxes from being reassigned and repainted, and from raising
    ''' TextChanged each tick.
    ''' </summary>
    Private Sub ShowJobProcessingStats(ByVal objStats As JobProcessingStats)
        Dim lngSeconds As Long

        With objStats
            SetTextIfChanged(txtRunNowState, .StateMessage)
            ' Tag keeps the full path and Text only the shortened one. Comparing against Text
            ' would differ on every tick for any long path, so the full value is compared instead.
            ' A box with no Tag yet compares as empty, so an empty path leaves it alone.
            If CStr(txtRunNowCurrentlyProcessing.Tag) <> .CurrentlyProcessing Then
                txtRunNowCurrentlyProcessing.Tag = .CurrentlyProcessing
                ' Only the display is shortened, with 95 passed as the limit. The full path was
                ' stored in Tag just above for the next tick's comparison.
                txtRunNowCurrentlyProcessing.Text = TruncateFilePath(.CurrentlyProcessing, 95)
            End If
            If CStr(txtExecuteNowDestination.Tag) <> .Destination Then
                txtExecuteNowDestination.Tag = .Destination
                txtExecuteNowDestination.Text = TruncateFilePath(.Destination, 95)
            End If

            ' "###,##0" groups thousands and still shows a single 0 for zero. For example, 1234567
            ' shows as 1,234,567 with the culture's separator.
            SetTextIfChanged(txtRunNowTotalFiles, .TotalNumberOfFiles.ToString("###,##0"))
            SetTextIfChanged(txtRunNowTotalFileSize, Formatter.GetSizeFromByteCount(.TotalFileSize))
            SetTextIfChanged(txtRunNowFilesProcessed, .FilesProcessed.ToString("###,##0"))
            SetTextIfChanged(txtRunNowFilesSkipped, .FilesSkipped.ToString("###,##0"))
            SetTextIfChanged(txtRunNowErrors, .Errors.ToString("###,##0"))
            SetTextIfChanged(txtExecuteNowFilesVerified, .FilesVerified.ToString("###,##0"))
            SetTextIfChanged(txtExecuteNowFilesVerifiedFailed, .FilesVerifyFailures.ToString("###,##0"))
            SetTextIfChanged(txtExecuteNowDatabasesProcessed, .DatabasesProcessed.ToString("###,##0"))
            ' Processed and skipped files are counted apart, and the total counts the databases too,
            ' so all three leave the files to do.
            SetTextIfChanged(txtRunNowFilesLeftToProcess, Math.Max(0, .TotalNumberOfFiles - .FilesProcessed - .FilesSkipped - .DatabasesProcessed).ToString("###,##0"))
            ' Bytes left is the total size less the amount processed, clamped at 0. For example,
            ' 10,000 total and 7,500 processed leave 2,500 bytes, which GetSizeFromByteCount
            ' formats.
            SetTextIfChanged(txtRunNowAmountLeftToProcess, Formatter.GetSizeFromByteCount(Math.Max(0, .TotalFileSize - .AmountProcessed)))
            ' TransferRate is a byte count formatted like the sizes, with "/s" added for per
            ' second.
            SetTextIfChanged(txtRunNowTransferRate, Formatter.GetSizeFromByteCount(.TransferRate) & "/s")
            ' Two decimals are always shown, so a ratio of 2.5 appears as 2.50.
            SetTextIfChanged(txtExecuteNowCompressionRatio, .CompressionRatio.ToString("0.00"))

            ' A job that has not run yet has no meaningful start time, so all three time boxes are
            ' blanked.
            If .State = JobProcessingStats.JobProcessingStates.Ready Then
                SetTextIfChanged(txtRunNowStartTime, "")
                SetTextIfChanged(txtRunNowTimeElapsed, "")
                SetTextIfChanged(txtRunNowEstimatedTimeRemaining, "")
            Else
                ' Shown as the short date, " @ ", then the long time of the start.
                SetTextIfChanged(txtRunNowStartTime, .StartTime.ToShortDateString & " @ " & .StartTime.ToLongTimeString)
                ' A finished job shows the time it took, a running or paused one the time so far.
                If .State = JobProcessingStats.JobProcessingStates.Running Or .State = JobProcessingStats.JobProcessingStates.Paused Then
                    ' DateDiff counts whole seconds from the start to now. For example, a start at
                    ' 10:00:00 with now at 10:02:05 gives 125, which goes to ConvertSecondsToTime
                    ' in Exact mode at the end of this block.
                    lngSeconds = DateDiff(DateInterval.Second, .StartTime, DateTime.Now)
                    ' The engine's own remaining-time estimate is shown in General mode only while
                    ' the job is running or paused.
                    SetTextIfChanged(txtRunNowEstimatedTimeRemaining, ConvertSecondsToTime(.EstimatedTimeRemaining, TimeEstimateModes.General))
                Else
                    ' Any other non-Ready state measures from the start to the recorded end time,
                    ' so the elapsed time stops growing once the job is over.
                    lngSeconds = DateDiff(DateInterval.Second, .StartTime, .EndTime)
                    SetTextIfChanged(txtRunNowEstimatedTimeRemaining, "")
                End If
                ' A negative difference, such as an end time before the start time, is shown as
                ' zero rather than as a negative duration.
                If lngSeconds < 0 Then lngSeconds = 0
                SetTextIfChanged(txtRunNowTimeElapsed, ConvertSecondsToTime(lngSeconds, TimeEstimateModes.Exact))
            End If

            ' A ProgressBar throws if Value is set outside its range. Clamping between 0 and the
            ' bar's Maximum keeps an overshooting progress value from failing the tick.
            SetProgressBarValue(pbrRunNowOverall, Math.Min(Math.Max(.OverallProgress, 0), pbrRunNowOverall.Maximum))
            SetProgressBarValue(pbrRunNowFile, Math.Min(Math.Max(.FileProgress, 0), pbrRunNowFile.Maximum))

            ' The state is compared as an Integer so it can match the -1 start value. The buttons
            ' are re-set on a job change or a state change, and never on other ticks.
            If .JobName <> m_strRunNowButtonsJobName Or CInt(.State) <> m_intRunNowButtonsState Then
                m_strRunNowButtonsJobName = .JobName
                m_intRunNowButtonsState = CInt(.State)
                SetRunNowButtonsByState(.State)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Ready and finished jobs may be started; a running job may be paused or stopped; a paused
    ''' job may be resumed (Start) or stopped. The summary is there once a run has ended.
    ''' </summary>
    Private Sub SetRunNowButtonsByState(ByVal enmState As JobProcessingStats.JobProcessingStates)
        ' The four flags passed to ToggleRunNowButtons differ only by state. Each case below sets
        ' all four of them at once.
        Select Case enmState
            Case JobProcessingStats.JobProcessingStates.Ready
                ToggleRunNowButtons(True, False, True, False)
            Case JobProcessingStats.JobProcessingStates.Running
                ToggleRunNowButtons(False, True, False, False)
            Case JobProcessingStats.JobProcessingStates.Paused
                ToggleRunNowButtons(True, False, False, False)
                ' For a paused job, Stop is switched on separately after the toggle call has set
                ' the other buttons.
                upbRunNowStop.Enabled = True
            Case Else
                ' Any state other than Ready, Running or Paused lands here, which is how a
                ' finished job gets its summary offered.
                ToggleRunNowButtons(True, False, True, True)
        End Select
    End Sub

    ''' <summary>
    ''' Comparing before assigning means an unchanged value causes no assignment. This is what lets
    ''' the tick handler call it for every box on every tick.
    ''' </summary>
    Private Sub SetTextIfChanged(ByVal txt As TextBox, ByVal strText As String)
        If txt.Text <> strText Then txt.Text = strText
    End Sub

    ''' <summary>
    ''' Opens the Run Now help page through the shell's default handler for the address.
    ''' </summary>
    Private Sub lnkExecuteNowHelp_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkExecuteNowHelp.LinkClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/runnow.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            ' A failure whose message contains "the system cannot find the file specified" is only
            ' logged; any other failure is also shown to the user. The match is on lower-cased
            ' message text.
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shown while jobs run: opens the Run Now tab on a running job (the first one, unless the
    ''' combo already shows one that is running or paused).
    ''' </summary>
    Private Sub upbWelcomeJobsAreRunning_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWelcomeJobsAreRunning.Click
        Try
            ' The tab is shown first, so it opens even when the checks below end the handler
            ' early.
            ShowTab(tabRunNow, True)

            ' AndAlso keeps the indexer from being used for a name that has no stats. If the shown
            ' job is running or paused, the user's choice is kept.
            If m_colJobProcessingStats.Contains(cboRunNowJobName.Text) AndAlso _
               (m_colJobProcessingStats(cboRunNowJobName.Text).State = JobProcessingStats.JobProcessingStates.Running Or _
                m_colJobProcessingStats(cboRunNowJobName.Text).State = JobProcessingStats.JobProcessingStates.Paused) Then
                Exit Sub
            End If

            ' Walks the collection in order and takes the first running or paused job, so with
            ' several running jobs the earliest entry wins.
            For intIndex As Integer = 0 To m_colJobProcessingStats.Count - 1
                If m_colJobProcessingStats(intIndex).State = JobProcessingStats.JobProcessingStates.Running Or _
                   m_colJobProcessingStats(intIndex).State = JobProcessingStats.JobProcessingStates.Paused Then
                    ' A running job may not be in the combo yet. It is added so that
                    ' FindStringExact, which ignores case, finds an index for it.
                    If cboRunNowJobName.Items.Contains(m_colJobProcessingStats(intIndex).JobName) = False Then
                        cboRunNowJobName.Items.Add(m_colJobProcessingStats(intIndex).JobName)
                    End If
                    ' Setting SelectedIndex changes the combo's text, which is the key the timer
                    ' paints from on its next tick.
                    cboRunNowJobName.SelectedIndex = cboRunNowJobName.FindStringExact(m_colJobProcessingStats(intIndex).JobName)
                    ' If no job is running or paused, the loop ends without a match and the combo
                    ' stays as it was.
                    Exit For
                End If
            Next
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Restore Wizard"

    ''' <summary>
    ''' Cancel on any page of the restore wizard goes back to the Welcome page.
    ''' </summary>
    Private Sub RestoreWizardCancel() Handles uscRestoreType.CancelClicked, uscRestoreChoose.CancelClicked, uscRestoreWhat.CancelClicked, _
                                              uscRestoreWhere.CancelClicked, uscVersionRestore.CancelClicked
        Try
            ' Shared by Cancel on the Type, Choose, What, Where and Version pages, so any of them
            ' abandons the wizard the same way.
            HideAllTabsExceptWelcome()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscRestoreType_HelpClicked() Handles uscRestoreType.HelpClicked
        Try
            ' Same handling as the Run Now help link: a "cannot find the file" failure is only
            ' logged, anything else is also shown.
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/restoretype.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscVersionRestore_HelpClicked() Handles uscVersionRestore.HelpClicked
        Try
            ' Same pattern for the version-restore help page.
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/restoreversion.aspx")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscRestoreChoose_BackClicked() Handles uscRestoreChoose.BackClicked
        Try
            ' The previous page is shown first and only then is the page being left taken out of
            ' the tab control. Every Back and Next in this wizard follows this order.
            ShowTab(tabRestoreType, True)
            tbcIO.TabPages.Remove(tabRestoreStart)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscRestoreChoose_HelpClicked() Handles uscRestoreChoose.HelpClicked
        ' Reuses the Start page's help link handler with Nothing for its sender and event
        ' arguments.
        lnkStartRestoreHelp_LinkClicked(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' A backup must be chosen; its files and databases are then loaded into the What page.
    ''' </summary>
    Private Sub uscRestoreChoose_NextClicked() Handles uscRestoreChoose.NextClicked
        Dim intBackupRecordID As Integer
        Dim strOperationLocation As String = ""

        Try
            ' GetSelectedRestoreOperation supplies the backup record ID and its location. When it
            ' returns False the handler stops, and the page stays as it is.
            If Not GetSelectedRestoreOperation(intBackupRecordID, strOperationLocation) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' Only backups built on others (differential, incremental) have other backups' files
            ' to show; their list starts with all of them.
            cboRestoreWhatShowType.Visible = txtRestoreBackupType.Text.Contains("[")
            ' Tag = 1 makes the combo's SelectedIndexChanged handler return at once. That way
            ' resetting to item 0 does not load the What page here, and it is loaded only once,
            ' just below. Tag is cleared straight afterwards so later user changes load as usual.
            If cboRestoreWhatShowType.SelectedIndex <> 0 Then
                cboRestoreWhatShowType.Tag = 1
                cboRestoreWhatShowType.SelectedIndex = 0
                cboRestoreWhatShowType.Tag = Nothing
            End If
            ' Any choice other than the "only current set" text passes True, meaning all related
            ' backups.
            LoadRestoreWhatTab(intBackupRecordID, strOperationLocation, cboRestoreWhatShowType.Text <> m_strRESTORE_SHOW_TYPE_ONLY_CURRENT_SET)

            ShowTab(tabRestoreWhat, True)
            ' The Start page is removed only after the What page has been loaded and shown. A load
            ' failure jumps to Catch and leaves the user on the Start page.
            tbcIO.TabPages.Remove(tabRestoreStart)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            ' Finally restores the cursor on every path, including the early Exit Sub taken before
            ' the wait cursor was set.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills ufiRestoreFiles and udiRestoreDBs with what the chosen backup holds: a local backup
    ''' from the index files in its folder, an off-site one from its file and database versions.
    ''' With blnAllRelated False only what this backup itself copied is shown.
    ''' </summary>
    Private Sub LoadRestoreWhatTab(ByVal intBackupRecordID As Integer, ByVal strOperationLocation As String, ByVal blnAllRelated As Boolean)
        Dim objBR As New BackupRecords(m_rmsIONengine)
        ' Any non-Success result, including a record that is not there, throws. Each caller's
        ' Catch then logs the error and shows it.
        If objBR.SetByID(intBackupRecordID) <> BaseObj.ReturnValue.Success Then
            Throw New Exception("The backup chosen cannot be found.  ID = " & intBackupRecordID.ToString)
        End If

        ' The same case-insensitive "local" test in the backup type text is used when the restore
        ' is started, so the page loading and the restore always take the same branch.
        If txtRestoreBackupType.Text.ToLower.Contains("local") Then
            ' A trailing separator is added so that appending the index file names builds paths
            ' inside the folder.
            Dim strFolder As String = Formatter.AppendDirectorySeparatorIfNecessary(strOperationLocation)
            Dim objFileIndex As BackupFilesIndex

            If File.Exists(strFolder & "FileIndex.xml") Then
                objFileIndex = New BackupFilesIndex(strFolder & "FileIndex.xml", False)
                If Not blnAllRelated Then
                    ' A file copied by an earlier backup carries that backup's folder.
                    For intRow As Integer = objFileIndex.Rows.Count - 1 To 0 Step -1
                        objFileIndex.CurrentRowPosition = intRow
                        ' A row with an empty BackupPath is kept as this backup's own. Other rows
                        ' are compared with a trailing separator added and in lower case, so
                        ' "D:\B\Set2" matches the folder "d:\b\set2\".
                        If objFileIndex.BackupPath <> "" AndAlso _
                           Formatter.AppendDirectorySeparatorIfNecessary(objFileIndex.BackupPath).ToLower <> strFolder.ToLower Then
                            objFileIndex.Rows.RemoveAt(intRow)
                        End If
                    Next
                End If
            Else
                ' No index: an empty list.
                objFileIndex = New BackupFilesIndex("", False)
            End If
            ufiRestoreFiles.Load(objBR, objFileIndex)

            If File.Exists(strFolder & "DatabaseIndex.xml") Then
                ' The database index is loaded whole, because blnAllRelated filters only the
                ' files.
                udiRestoreDBs.Load(objBR, New BackupDatabasesIndex(strFolder & "DatabaseIndex.xml", False))
            Else
                ' Both the nodes and the checked list are cleared, so checks left from a previous
                ' backup cannot pass the "at least one" rule on Next.
                udiRestoreDBs.Nodes.Clear()
                udiRestoreDBs.CheckedNodes.Clear()
            End If
        Else
            Dim objVersions As New TransferFileRecordVersions(m_rmsIONengine)
            If blnAllRelated Then
                ' All related: every version of this job's files with status BackedUp.
                objVersions.SetByJobIDAndStatus(objBR.JobID, TransferFileRecordVersions.FileRecordStatuses.BackedUp, True)
            Else
                ' Only this backup: the versions recorded under this backup record's ID.
                objVersions.SetByBackupRecordIDAndStatus(intBackupRecordID, TransferFileRecordVersions.FileRecordStatuses.BackedUp)
            End If
            ufiRestoreFiles.Load(objVersions)

            Dim objDatabases As New TransferDatabaseRecordVersions(m_rmsIONengine)
            ' Databases are always taken by this backup's ID, whatever blnAllRelated says. A
            ' non-Success result clears the database tree as in the local branch.
            If objDatabases.SetByBackupRecordID(intBackupRecordID, True) = BaseObj.ReturnValue.Success Then
                udiRestoreDBs.Load(objBR, objDatabases)
            Else
                udiRestoreDBs.Nodes.Clear()
                udiRestoreDBs.CheckedNodes.Clear()
            End If
        End If

        ' The link's text is the only expand/collapse state, so every fresh load starts it back at
        ' "Expand all".
        lnkWhatToRestoreExpandCollapse.Text = "Expand all"
    End Sub

    Private Sub cboRestoreWhatShowType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRestoreWhatShowType.SelectedIndexChanged
        Dim intBackupRecordID As Integer
        Dim strOperationLocation As String = ""

        Try
            ' Tag = 1 while the Start page's Next sets the list itself.
            If cboRestoreWhatShowType.Tag IsNot Nothing Then Exit Sub
            ' Changing the show type before the What page is in the tab control does nothing; the
            ' Start page's Next loads it then.
            If Not tbcIO.TabPages.Contains(tabRestoreWhat) Then Exit Sub
            If Not GetSelectedRestoreOperation(intBackupRecordID, strOperationLocation) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            ' Reloads both trees, which drops any checks the user had made under the previous show
            ' type.
            LoadRestoreWhatTab(intBackupRecordID, strOperationLocation, cboRestoreWhatShowType.Text <> m_strRESTORE_SHOW_TYPE_ONLY_CURRENT_SET)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub lnkWhatToRestoreExpandCollapse_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWhatToRestoreExpandCollapse.LinkClicked
        Try
            ' The toggle is decided by the link's exact text. Any text other than "Collapse all"
            ' expands.
            If lnkWhatToRestoreExpandCollapse.Text = "Collapse all" Then
                ufiRestoreFiles.CollapseAll()
                lnkWhatToRestoreExpandCollapse.Text = "Expand all"
            Else
                ufiRestoreFiles.ExpandAll()
                lnkWhatToRestoreExpandCollapse.Text = "Collapse all"
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscRestoreWhat_BackClicked() Handles uscRestoreWhat.BackClicked
        Try
            ShowTab(tabRestoreStart, True)
            ' The Start page is shown again while What is removed. Its earlier choice is not reset
            ' here.
            tbcIO.TabPages.Remove(tabRestoreWhat)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscRestoreWhat_HelpClicked() Handles uscRestoreWhat.HelpClicked
        ' Reuses the What page's help link handler.
        lnkRestoreWhatHelp_LinkClicked(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' At least one file or database must be checked. The checked databases are listed on the
    ''' Where page, each to be restored under its own name until another is assigned.
    ''' </summary>
    Private Sub uscRestoreWhat_NextClicked() Handles uscRestoreWhat.NextClicked
        Try
            If IsRestoreWhatTabValid(True) = False Then Exit Sub

            ' The list is rebuilt on every Next. After a Back and new checks it matches the
            ' checked databases, and any target names set earlier on the Where page are lost.
            lvwRestoreDatabase.Items.Clear()
            For Each nodDatabase As TreeNode In udiRestoreDBs.CheckedNodes
                ' Each checked node's Tag must hold a NodeInfo. A node with a Tag of another type
                ' fails the cast, and the handler's Catch reports it.
                Dim objInfo As UniverseDatabaseIndexViewer.NodeInfo = CType(nodDatabase.Tag, UniverseDatabaseIndexViewer.NodeInfo)
                Dim lviDatabase As New ListViewItem(objInfo.strDatabase)
                ' The second column starts as the same database name.
                lviDatabase.SubItems.Add(objInfo.strDatabase)
                lvwRestoreDatabase.Items.Add(lviDatabase)
            Next

            ShowTab(tabRestoreWhere, True)
            tbcIO.TabPages.Remove(tabRestoreWhat)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Function IsRestoreWhatTabValid(ByVal blnShowMessage As Boolean) As Boolean
        ' Both counts are read every time because And does not short-circuit. The page is valid if
        ' either tree has a check.
        If ufiRestoreFiles.CheckedNodes.Count = 0 And udiRestoreDBs.CheckedNodes.Count = 0 Then
            ' InvalidTab receives the message, the tab and the control to point at, and its result
            ' becomes this function's result.
            Return InvalidTab(blnShowMessage, "Please choose at least one file or database to restore.", tabRestoreWhat, ufiRestoreFiles)
        End If
        Return True
    End Function

    Private Sub uscRestoreWhere_BackClicked() Handles uscRestoreWhere.BackClicked
        Try
            ShowTab(tabRestoreWhat, True)
            tbcIO.TabPages.Remove(tabRestoreWhere)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscRestoreWhere_HelpClicked() Handles uscRestoreWhere.HelpClicked
        lnkRestoreWhereHelp_LinkClicked(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Starts the restore the wizard describes; the Run Now tab then follows it and the wizard's
    ''' last page goes away.
    ''' </summary>
    Private Sub uscRestoreWhere_NextClicked() Handles uscRestoreWhere.NextClicked
        Try
            ' Validation runs first, then the connection check, and only then does anything start.
            If IsRestoreWhereTabValid(True) = False Then Exit Sub

            ' A broken connection only shows a message. The wizard stays on the Where page so
            ' nothing the user chose is lost.
            If IONengine.Connected = False Then
                MessageBox.Show("The communication with the ION engine has been broken.  Please restart ION.", "Argh", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            ' The same "local" test that chose how the What page was loaded picks how the restore
            ' starts.
            If txtRestoreBackupType.Text.ToLower.Contains("local") Then
                StartRestoreOfBackup()
            Else
                StartRestoreOfTransfer()
            End If

            ' The Where page is removed only if starting the restore moved the selection to Run
            ' Now. Otherwise the page stays in place and the user can try again.
            If tbcIO.SelectedTab Is tabRunNow Then tbcIO.TabPages.Remove(tabRestoreWhere)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A place to restore to must be chosen, and an alternate folder must exist on the engine's
    ''' station.
    ''' </summary>
    Private Function IsRestoreWhereTabValid(ByVal blnShowMessage As Boolean) As Boolean
        ' Neither option is checked yet, so there is nowhere to restore to.
        If optRestoreToOriginalLocation.Checked = False And optRestoreToAlternateLocation.Checked = False Then
            Return InvalidTab(blnShowMessage, "Please choose where to restore to.", tabRestoreWhere, optRestoreToOriginalLocation)
        End If
        If optRestoreToAlternateLocation.Checked Then
            ' The path is trimmed, and OrElse keeps an empty path from being sent to
            ' DoesPathExistOnEngineStation.
            If txtRestoreAlternateLocation.Text.Trim = "" OrElse Not DoesPathExistOnEngineStation(txtRestoreAlternateLocation.Text.Trim) Then
                Return InvalidTab(blnShowMessage, "The alternate restore location you specified does not exist.  Please choose a folder.", tabRestoreWhere, txtRestoreAlternateLocation)
            End If
        End If
        Return True
    End Function

#End Region

#Region "History Tab"

    ''' <summary>
    ''' These values are compared with cboJobHistMode's SelectedIndex, so they must match the order
    ''' of its items.
    ''' </summary>
    Private Const m_intHISTORY_MODE_JOBS As Integer = 0
    Private Const m_intHISTORY_MODE_RECEIVES As Integer = 1
    Private Const m_intHISTORY_MODE_RESTORES As Integer = 2

    ''' <summary>
    ''' Shows the history the mode names and offers its visible columns to filter on.
    ''' </summary>
    Private Sub cboJobHistMode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJobHistMode.SelectedIndexChanged
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Case Else takes the jobs mode and also a SelectedIndex of -1, so with no selection
            ' backup records are shown.
            Select Case cboJobHistMode.SelectedIndex
                Case m_intHISTORY_MODE_RECEIVES
                    PopulateHistoryWithReceiveRecords()
                Case m_intHISTORY_MODE_RESTORES
                    PopulateHistoryWithRestoreRecords()
                Case Else
                    PopulateHistoryWithBackupRecords()
            End Select

            ' The filter columns are rebuilt after the grid is refilled, since each mode has its
            ' own visible columns. The combo lists column Names, which ApplyFilterToDataGridView
            ' receives.
            cboJobHistFilterColumn.Items.Clear()
            For Each dgcColumn As DataGridViewColumn In dgvJobHistory.Columns
                If dgcColumn.Visible Then cboJobHistFilterColumn.Items.Add(dgcColumn.Name)
            Next
            ' The value box is emptied and disabled until a column is chosen again.
            cboJobHistFilterValue.Items.Clear()
            cboJobHistFilterValue.Text = ""
            cboJobHistFilterValue.Enabled = False

            ' Called directly because the mode change alone does not raise SelectionChanged, and
            ' Go To depends on the mode.
            dgvJobHistory_SelectionChanged(sender, e)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A new column clears the filter and offers the column's values.
    ''' </summary>
    Private Sub cboJobHistFilterColumn_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJobHistFilterColumn.SelectedIndexChanged
        Try
            ' Before any history is loaded the grid has no data source and no filter is applied.
            If dgvJobHistory.DataSource Is Nothing Then Exit Sub

            ' An empty value is passed for the new column. Setting the value box to "" afterwards
            ' raises TextChanged when it had text, which applies the same empty filter again.
            ApplyFilterToDataGridView(dgvJobHistory, cboJobHistFilterColumn.Text, "")
            cboJobHistFilterValue.Text = ""
            PopulateFilterValueComboWithValues(dgvJobHistory, cboJobHistFilterColumn.Text, cboJobHistFilterValue)
            ' Only an empty column name leaves the value box disabled.
            cboJobHistFilterValue.Enabled = (cboJobHistFilterColumn.Text <> "")
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub cboJobHistFilterValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJobHistFilterValue.TextChanged
        Try
            If dgvJobHistory.DataSource Is Nothing Then Exit Sub

            ApplyFilterToDataGridView(dgvJobHistory, cboJobHistFilterColumn.Text, cboJobHistFilterValue.Text)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' One operation may be viewed or its folder opened, any number deleted. A restore has no
    ''' folder of its own to open.
    ''' </summary>
    Private Sub dgvJobHistory_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvJobHistory.SelectionChanged
        Try
            ' Go To is also off in restore mode. And evaluates both sides, which only read
            ' properties here.
            upbJobHistView.Enabled = (dgvJobHistory.SelectedRows.Count = 1)
            upbJobHistGoTo.Enabled = (dgvJobHistory.SelectedRows.Count = 1) And (cboJobHistMode.SelectedIndex <> m_intHISTORY_MODE_RESTORES)
            upbJobHistDelete.Enabled = (dgvJobHistory.SelectedRows.Count > 0)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub cmsOpHistory_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsOpHistory.Opening
        Try
            ' With no rows selected the context menu does not open at all.
            If dgvJobHistory.SelectedRows.Count = 0 Then
                e.Cancel = True
                Exit Sub
            End If
            tsmiOpHistoryView.Enabled = (dgvJobHistory.SelectedRows.Count = 1)
            ' The menu items follow the same rules as the buttons in the SelectionChanged handler.
            tsmiOpHistoryGotoLocation.Enabled = (dgvJobHistory.SelectedRows.Count = 1) And (cboJobHistMode.SelectedIndex <> m_intHISTORY_MODE_RESTORES)
            tsmiOpHistoryDelete.Enabled = True
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shared by the button and the context menu item.
    ''' </summary>
    Private Sub upbJobHistDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbJobHistDelete.Click, tsmiOpHistoryDelete.Click
        Try
            If dgvJobHistory.SelectedRows.Count = 0 Then
                MessageBox.Show("Please choose the operations to delete.", "Delete", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The same mode switch as loading picks which delete routine runs.
            Select Case cboJobHistMode.SelectedIndex
                Case m_intHISTORY_MODE_RECEIVES
                    DeleteSelectedReceiveRecordsFromHistoryTab()
                Case m_intHISTORY_MODE_RESTORES
                    DeleteSelectedRestoreRecordsFromHistoryTab()
                Case Else
                    DeleteSelectedBackupRecordsFromHistoryTab()
            End Select
            ' A delete reloads the grid; the filter chosen stays in force.
            ApplyFilterToDataGridView(dgvJobHistory, cboJobHistFilterColumn.Text, cboJobHistFilterValue.Text)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' A double-click on the grid also views, and only with exactly one row selected.
    ''' </summary>
    Private Sub upbJobHistView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbJobHistView.Click, tsmiOpHistoryView.Click, dgvJobHistory.DoubleClick
        Try
            If dgvJobHistory.SelectedRows.Count <> 1 Then Exit Sub

            ' The ID column's value is read for every mode. The receive viewer is called without
            ' it.
            Dim intID As Integer = CInt(dgvJobHistory.SelectedRows(0).Cells("ID").Value)
            Select Case cboJobHistMode.SelectedIndex
                Case m_intHISTORY_MODE_RECEIVES
                    ViewReceiveOperation()
                Case m_intHISTORY_MODE_RESTORES
                    Dim objViewer As New frmJobViewer(m_rmsIONengine)
                    ' A restore is viewed by its ID alone.
                    objViewer.ShowDialog(Me, intID)
                Case Else
                    Dim objRecord As New BackupRecords(m_rmsIONengine)
                    ' A backup record is loaded first. If it is not found, a message names the ID
                    ' and no viewer opens.
                    If objRecord.SetByID(intID) <> BaseObj.ReturnValue.Success Then
                        MessageBox.Show("The operation cannot be found.  ID = " & intID.ToString, "View", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    Dim objViewer As New frmJobViewer(m_rmsIONengine)
                    objViewer.ShowDialog(Me, objRecord)
            End Select
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the folder of the selected operation: a backup's destination, a transfer's log folder,
    ''' a receive's location.
    ''' </summary>
    Private Sub upbJobHistGoTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbJobHistGoTo.Click, tsmiOpHistoryGotoLocation.Click
        Dim strLocation As String

        Try
            ' Go To needs exactly one selected row, matching when the button is enabled.
            If dgvJobHistory.SelectedRows.Count <> 1 Then Exit Sub

            If cboJobHistMode.SelectedIndex = m_intHISTORY_MODE_RECEIVES Then
                ' A receive's folder is read straight from its Location column.
                strLocation = dgvJobHistory.SelectedRows(0).Cells("Location").Value.ToString
            ElseIf cboJobHistMode.SelectedIndex = m_intHISTORY_MODE_JOBS Then
                Dim objRecord As New BackupRecords(m_rmsIONengine)
                If objRecord.SetByID(CInt(dgvJobHistory.SelectedRows(0).Cells("ID").Value)) <> BaseObj.ReturnValue.Success Then Exit Sub
                Dim objJob As New Job(m_rmsIONengine)
                ' AndAlso means a job that cannot be found falls back to the record's Destination,
                ' like any job that is not a transfer.
                If objJob.SetByID(objRecord.JobID) = BaseObj.ReturnValue.Success AndAlso objJob.Type = Job.JobTypes.Transfer Then
                    strLocation = GetTransferOperationFolderPath(objRecord)
                Else
                    strLocation = objRecord.Destination
                End If
            Else
                ' Restore mode has no folder to open, so it ends here even if the handler is
                ' reached.
                Exit Sub
            End If

            ' Directory.Exists is False for a folder that was removed and also for an empty path.
            ' The message shows the path in brackets.
            If Not Directory.Exists(strLocation) Then
                MessageBox.Show("The folder of this operation no longer exists. [" & strLocation & "]", "Go To", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            OpenWindowsExplorerAndSetPath(strLocation)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

End Class
