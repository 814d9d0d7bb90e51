' Handles incoming XML notifications and replies about restores, Exchange and SQL backups,
' connected stations, incoming transfers and remote access, and shows them on this form. Every
' Handle method decodes its string through a matching MessageTranslator call into a typed message,
' then writes its fields to the Run Now controls, balloon tips, list views or the job's entry in
' m_colJobProcessingStats. Every Handle method catches its own exceptions and logs them to
' g_objLogger instead of rethrowing, so a failing step leaves the screen as the earlier steps set
' it. Several handlers close the shared message form in a Finally block, and the remote access
' handler also sends a reply back through the requesting RemoteStation.
Imports System.Net.Sockets
Imports System.Threading


Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Decodes the request only to show the requesting station and job in an informational balloon
    ''' tip; it changes no other form state.
    ''' </summary>
    Private Sub HandleRemoteRestoreInitiationRequest(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.rsRemoteRestoreInitiationRequest
            objMess = MessageTranslator.GetRemoteRestoreInitiationRequest(strXML)
            ShowBalloonTip(5, "Remote Restore Requested", "A remote restore request has been received from " & objMess.strStationName & " - Job=" & objMess.strJobName, ToolTipIcon.Info)
            ' DoEvents processes pending window messages so the new text is painted before the
            ' handler returns; most handlers in this file end the same way.
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Shows one of two balloon tips, depending only on the message's blnAccepted flag.
    ''' </summary>
    Private Sub HandleRemoteRestoreInitiationReply(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.rsRemoteRestoreInitiationReply
            objMess = MessageTranslator.GetRemoteRestoreInitiationReply(strXML)
            If objMess.blnAccepted = True Then
                ShowBalloonTip(5, "Remote Restore Accepted!", "The remote restore request has been accepted and will now run", ToolTipIcon.Info)
            Else
                ShowBalloonTip(5, "Remote Restore Denied!", "The remote restore request has been denied!", ToolTipIcon.Error)
            End If
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the error text in the state box and resets the Run Now buttons. The first
    ''' ToggleRunNowButtons argument is True here and False in the user-stopped handler below; the
    ''' other three are the same.
    ''' </summary>
    Private Sub HandleRemoteRestoreStoppedByError(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.rsRemoteRestoreStoppedByErrorNotification
            objMess = MessageTranslator.GetRemoteRestoreStoppedByErrorNotification(strXML)
            txtRunNowState.Text = "Restore stopped by error! " & objMess.strError
            ToggleRunNowButtons(True, False, True, True)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    Private Sub HandleRemoteRestoreStoppedByUser(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.rsRemoteRestoreStoppedByUserNotification
            objMess = MessageTranslator.GetRemoteRestoreStoppedByUserNotification(strXML)
            txtRunNowState.Text = "Restore stopped by user"
            ToggleRunNowButtons(False, False, True, True)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the Run Now totals from the first data the restore reports, before any file is
    ''' processed.
    ''' </summary>
    Private Sub HandleRestoreInitialDataPostedNotification(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.rsRestoreInitialDataPostedNotification
            objMess = MessageTranslator.GetRestoreInitialDatePostedNotification(strXML)

            ' With the "###,##0" format a zero count displays as "0", and 1234567
            ' displays as "1,234,567".
            txtRunNowTotalFiles.Text = objMess.intTotalFiles.ToString("###,##0")
            ' The byte count is turned into display text by Formatter.GetSizeFromByteCount rather
            ' than being shown raw.
            txtRunNowTotalFileSize.Text = Formatter.GetSizeFromByteCount(objMess.lngTotalBytes)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the Run Now panel into its finished state and works out the elapsed time from the start
    ''' time shown on screen and the message's EndTime.
    ''' </summary>
    Private Sub HandleRestoreCompletedMessage(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.rsRestoreCompletedNotification
            objMess = MessageTranslator.GetRestoreCompletedNotification(strXML)

            ' Both bars are set to their own Maximum, so they show full whatever scale they were
            ' initialised with.
            SetProgressBarValue(pbrRunNowOverall, pbrRunNowOverall.Maximum)
            SetProgressBarValue(pbrRunNowFile, pbrRunNowFile.Maximum)
            ToggleRunNowButtons(True, False, True, True)
            txtRunNowAmountLeftToProcess.Text = "0"
            txtRunNowFilesLeftToProcess.Text = "0"
            UpdateTextBoxText(txtRunNowState, "Restore Complete")
            UpdateTextBoxText(txtRunNowEstimatedTimeRemaining, "")
            UpdateAndTruncateTextBoxText(txtRunNowCurrentlyProcessing, "")
            Dim lngSeconds As Long
            ' Every "@" is removed from the start-time text so CDate can parse what remains. For
            ' example, a start of 10:00:00 and an EndTime of 10:02:05 give 125 seconds, which
            ' ConvertSecondsToTime then formats in Exact mode.
            lngSeconds = DateDiff(DateInterval.Second, CDate(txtRunNowStartTime.Text.Replace("@", "")), objMess.EndTime)
            txtRunNowTimeElapsed.Text = ConvertSecondsToTime(lngSeconds, TimeEstimateModes.Exact)
            ' The messager form is closed, and its reference cleared, only when it exists and is
            ' visible; a hidden one is left as it is.
            If Not m_objMessagerForm Is Nothing AndAlso m_objMessagerForm.Visible = True Then
                m_objMessagerForm.Close()
                m_objMessagerForm = Nothing
            End If
            ShowBalloonTip(5000, "Restore Completed", "ION has finished restoring files", ToolTipIcon.Info)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the restore as stopped and disables the Stop button. Unlike the error handler it shows
    ''' no balloon tip, and it also calls CloseMessageForm in the Finally block, which runs even if
    ''' a step above throws.
    ''' </summary>
    Private Sub HandleRestoreStoppedByUser(ByVal strXML As String)
        Try
            Dim objMesse As MessageTranslator.rsRestoreStoppedByUserNotification
            objMesse = MessageTranslator.GetRestoreStoppedByUserNotification(strXML)
            ToggleRunNowButtons(False, False, True, True)
            upbRunNowStop.Enabled = False
            txtRunNowState.Text = "STOPPED"
            txtRunNowCurrentlyProcessing.Text = ""
            ' The close depends on visibility, but the reference on the next line is cleared
            ' whether or not the form was closed.
            If Not m_objMessagerForm Is Nothing AndAlso m_objMessagerForm.Visible = True Then m_objMessagerForm.Close()
            m_objMessagerForm = Nothing
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        Finally
            CloseMessageForm()
        End Try
    End Sub

    ''' <summary>
    ''' Same button and field reset as the user-stopped case, but the state box shows "ERROR - "
    ''' followed by the message's error text, and an error balloon tip is raised.
    ''' </summary>
    Private Sub HandleRestoreStoppedByError(ByVal strXML As String)
        Try
            Dim objMesse As MessageTranslator.rsRestoreStoppedByErrorNotification
            objMesse = MessageTranslator.GetRestoreStoppedByErrorNotification(strXML)
            ToggleRunNowButtons(False, False, True, True)
            upbRunNowStop.Enabled = False
            txtRunNowState.Text = "ERROR - " & objMesse.strErrorMessage
            txtRunNowCurrentlyProcessing.Text = ""
            If Not m_objMessagerForm Is Nothing AndAlso m_objMessagerForm.Visible = True Then
                m_objMessagerForm.Close()
                m_objMessagerForm = Nothing
            End If
            ShowBalloonTip(5000, "ION Error", "Restore stopped by error.", ToolTipIcon.Error)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Called as files are fetched for the restore. The total files box shows the count retrieved
    ''' so far, so it rises as files arrive.
    ''' </summary>
    Private Sub HandleRestoreFileRetrievedForProcessing(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.rsRestoreFileRetrievedForProgressingNotification
            objMess = MessageTranslator.GetRestoreFileRetrievedForProcessingNotification(strXML)

            UpdateTextBoxText(txtRunNowTotalFiles, objMess.intFilesRetrievedSoFar.ToString)
            UpdateAndTruncateTextBoxText(txtRunNowCurrentlyProcessing, objMess.strFilePath)
            ' The size box is updated through UpdateTextBoxWithByteValue with the message's
            ' lngSize; the two False flags are passed as they stand.
            UpdateTextBoxWithByteValue(txtRunNowTotalFileSize, objMess.lngSize, False, False)
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the per-file bar to a 0–100 scale and shows the file about to be processed, ready for
    ''' the copy-progress percentages that follow.
    ''' </summary>
    Private Sub HandleRestoreFilePreProcess(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.rsRestorePreProcessNotification
            objMess = MessageTranslator.GetRestoreFilePreProcessNotification(strXML)
            InitializeProgressBar(pbrRunNowFile, 100)
            UpdateAndTruncateTextBoxText(txtRunNowCurrentlyProcessing, objMess.strFileToProcess)
            Application.DoEvents()
        Catch ex As Exception
            ' Exceptions whose message mentions an aborted thread are logged with an empty
            ' category, and all others under Backup, so aborts are kept apart from real restore
            ' errors.
            If ex.Message.ToLower.Contains("thread was being aborted") Then
                g_objLogger.Log(ex, "")
            Else
                g_objLogger.Log(ex, Logger.EventCategory.Backup)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the running counters from a per-file processed notification into the Run Now boxes,
    ''' each formatted with thousands separators.
    ''' </summary>
    Private Sub HandleRestoreFileProcessedNotification(ByVal strXML As String)
        Try
            Dim objMes As MessageTranslator.rsRestoreFileProcessedNotification
            objMes = MessageTranslator.GetRestoreFileProcessedNotification(strXML)

            txtRunNowFilesLeftToProcess.Text = objMes.intFilesLeftToProcess.ToString("###,##0")
            ' The percentage goes straight into ProgressBar.Value, which throws
            ' ArgumentOutOfRangeException outside Minimum..Maximum. That exception is caught below
            ' and the later boxes are then not updated.
            pbrRunNowOverall.Value = objMes.intPercentCompleted
            txtRunNowErrors.Text = objMes.intTotalErrors.ToString("###,##0")
            txtRunNowFilesProcessed.Text = objMes.intTotalFilesProcessed.ToString("###,##0")
            txtRunNowFilesSkipped.Text = objMes.intTotalFilesSkipped.ToString("###,##0")
            ' The amount left is the total minus the bytes done. For example, 10,000,000 total and
            ' 4,000,000 processed pass 6,000,000 bytes to the formatter.
            txtRunNowAmountLeftToProcess.Text = Formatter.GetSizeFromByteCount(objMes.lngTotalBytesToProcess - objMes.lngBytesProcessed)
            txtRunNowTotalFileSize.Text = Formatter.GetSizeFromByteCount(objMes.lngTotalBytesToProcess)
            Application.DoEvents()

        Catch ex As Exception
            If ex.Message.ToLower.Contains("thread was being aborted") Then
                g_objLogger.Log(ex, "")
            Else
                g_objLogger.Log(ex, Logger.EventCategory.Backup)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Routes copy-progress percentages either to the single-file restore form or to the main Run
    ''' Now panel.
    ''' </summary>
    Private Sub HandleRestoreFileCopyProgress(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.rsRestoreFileCopyProgressNotification
            objMess = MessageTranslator.GetRestoreFileCopyProgressNotification(strXML)
            ' While the single-file restore form is visible, progress goes only to its bar, and the
            ' main form's time remaining and transfer rate are not updated.
            If Not m_frmRestoreSingleFileForm Is Nothing AndAlso m_frmRestoreSingleFileForm.Visible Then
                ' Maximum is set to 100 before Value so a percentage in 0–100 is always within
                ' range on that bar.
                m_frmRestoreSingleFileForm.pbrRestore.Maximum = 100
                m_frmRestoreSingleFileForm.pbrRestore.Value = objMess.intProgress
            Else
                SetProgressBarValue(pbrRunNowFile, objMess.intProgress)
                ' The remaining time uses General mode here, while the completed handler uses
                ' Exact mode for the elapsed time.
                txtRunNowEstimatedTimeRemaining.Text = ConvertSecondsToTime(objMess.lngEstimatedSecondsRemaining, TimeEstimateModes.General)
                txtRunNowTransferRate.Text = Formatter.GetSizeFromByteCount(objMess.lngTransferRate) & "/s"
            End If
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Updates only a job already in m_colJobProcessingStats; notifications for job names not in
    ''' the collection are ignored.
    ''' </summary>
    Private Sub HandleExchangeStartedNotification(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.jbExchangeBackupStartedNotification
            objMess = MessageTranslator.GetExchangeBackupStartedNotification(strXML)
            If m_colJobProcessingStats.Contains(objMess.JobName) Then
                m_colJobProcessingStats(objMess.JobName).StateMessage = "Backing up Exchange"
                Dim strStorageGroups As String = ""
                ' Each storage group is wrapped in braces and followed by a space. For example,
                ' groups "SG1" and "SG2" give "{SG1} {SG2} " with a trailing space.
                For Each strTemp As String In objMess.arlStorageGroups
                    strStorageGroups &= "{" & strTemp & "} "
                Next
                m_colJobProcessingStats(objMess.JobName).StateMessage = "Server = " & objMess.strServer & " Storage Groups = " & strStorageGroups
            End If
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same job lookup and storage-group text as the started handler, but for the
    ''' completed notification.
    ''' </summary>
    Private Sub HandleExchangeCompletedNotification(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.jbExchangeBackupCompleteNotification
            objMess = MessageTranslator.GetExchangeBackupCompletedNotification(strXML)
            If m_colJobProcessingStats.Contains(objMess.JobName) Then
                m_colJobProcessingStats(objMess.JobName).StateMessage = "Exchange backup completed!"
                Dim strStorageGroups As String = ""
                For Each strTemp As String In objMess.arlStorageGroups
                    strStorageGroups &= "{" & strTemp & "} "
                Next
                m_colJobProcessingStats(objMess.JobName).StateMessage = "Server = " & objMess.strServer & " Storage Groups = " & strStorageGroups
            End If
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' The error text is written first and the server and storage-group text is appended with
    ''' &amp;=, so both appear in the one state message.
    ''' </summary>
    Private Sub HandleExchangeStoppedByErrorNotification(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.jbExchangeBackupStoppedByErrorNotification
            objMess = MessageTranslator.GetExchangeBackupStoppedByErrorNotification(strXML)
            If m_colJobProcessingStats.Contains(objMess.JobName) Then
                m_colJobProcessingStats(objMess.JobName).StateMessage = "Exchange backup stopped by error! - " & objMess.strError
                Dim strStorageGroups As String = ""
                For Each strTemp As String In objMess.arlStorageGroups
                    strStorageGroups &= "{" & strTemp & "} "
                Next
                m_colJobProcessingStats(objMess.JobName).StateMessage &= " Server = " & objMess.strServer & " Storage Groups = " & strStorageGroups
            End If
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the server and database straight into the Run Now controls and logs failures under
    ''' the Operation category. Unlike most handlers here, it does not call DoEvents.
    ''' </summary>
    Private Sub HandleSQLBackupStarted(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.jbSQLBackupStartedNotification
            Dim strTemp As String
            objMess = MessageTranslator.GetSQLBackupStartedNotification(strXML)
            strTemp = "Server=" & objMess.strServer & " Database=" & objMess.strDatabase
            InitializeProgressBar(pbrRunNowFile, 100)
            UpdateTextBoxText(txtRunNowState, "Backing up SQL Server Databases")
            UpdateTextBoxText(txtRunNowCurrentlyProcessing, strTemp)
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Operation)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the SQL percentage, estimated seconds, transfer rate and a server/database
    ''' description into the job's stats entry. It does nothing for jobs missing from
    ''' m_colJobProcessingStats.
    ''' </summary>
    Private Sub HandleSQLBackupProgress(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.jbSQLBackupProgressNotification
            objMess = MessageTranslator.GetSQLBackupProgressNotification(strXML)
            If m_colJobProcessingStats.Contains(objMess.JobName) Then
                m_colJobProcessingStats(objMess.JobName).FileProgress = objMess.intPercentComplete
                m_colJobProcessingStats(objMess.JobName).EstimatedTimeRemaining = objMess.lngEstimatedSecondsRemaining
                m_colJobProcessingStats(objMess.JobName).TransferRate = objMess.lngTransferRate
                m_colJobProcessingStats(objMess.JobName).CurrentlyProcessing = "Server = " & objMess.strServer & " -- Database = " & objMess.strDatabase
            End If
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Operation)
        End Try
    End Sub

    Private Sub HandleSQLBackupAborted(ByVal strXML As String)
        Try
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Operation)
        End Try
    End Sub

    Private Sub HandleSQLBackupStoppedByError(ByVal strXML As String)
        Try
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Operation)
        End Try
    End Sub

    Private Sub HandleSQLBackupCompleted(ByVal strXML As String)
        Try

        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Operation)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the first table of the decoded DataSet in m_dtConnectedStations, then refreshes the
    ''' monitor list only in one view state. The message form is closed in Finally whatever the
    ''' outcome.
    ''' </summary>
    Private Sub HandleConnectedStationsReply(ByVal strXML As String)
        Try
            Dim dsTemp As DataSet
            dsTemp = MessageTranslator.GetConnectedStationsReply(strXML)
            m_dtConnectedStations = dsTemp.Tables(0)

            ' "And" evaluates both sides, but CInt runs only on the inner line, after IsNumeric
            ' has confirmed the Tag. The list is repopulated only when the stations tab is present
            ' and the Tag is 1.
            If tbcIO.TabPages.Contains(tabStations) = True And IsNumeric(lvwStationsAll.Tag) = True Then
                If CInt(lvwStationsAll.Tag) = 1 Then PopulateMonitorListviewWithConnectedStations(False)
            End If

            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        Finally
            CloseMessageForm()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the first table in m_dtIncomingTransfers and rebuilds the list view from it.
    ''' </summary>
    Private Sub HandleIncomingTransferStatsReply(ByVal strXML As String)
        Try
            Dim dsTemp As DataSet
            dsTemp = MessageTranslator.GetIncomingTransferStatsReply(strXML)
            m_dtIncomingTransfers = dsTemp.Tables(0)
            BuildIncomingTransferListView(m_dtIncomingTransfers)
            ' The detail refresh runs only when both the incoming-transfers tab and its
            ' current-activity sub-tab are selected. It calls the selection handler directly with
            ' Nothing for both arguments.
            If tbcIO.SelectedTab.Name = tabIncomingTransfers.Name Then
                If tbcIncomingTransfers.SelectedTab.Name = tabIncomingTransfersCurrentActivity.Name Then
                    lvwIncomingTransfers_SelectedIndexChanged(Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        Finally
            CloseMessageForm()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the incoming-transfers list only when its contents no longer match
    ''' m_dtIncomingTransfers, and keeps the selected transfer selected across the rebuild. The
    ''' comparison and the rows added both read the field m_dtIncomingTransfers.
    ''' </summary>
    Private Sub BuildIncomingTransferListView(ByVal dt As DataTable)
        Dim objItem As ListViewItem
        Dim intSelectedTransferID As Integer = 0
        Dim blnRebuildNeeded As Boolean = False
        Try
            ' A rebuild is needed if the item count differs or any row's ID is missing as an item
            ' key. Equal counts with the same IDs leave the list untouched, even if names changed.
            If lvwIncomingTransfers.Items.Count <> m_dtIncomingTransfers.Rows.Count Then
                blnRebuildNeeded = True
            Else
                For intCounter As Integer = 0 To m_dtIncomingTransfers.Rows.Count - 1
                    Dim objRow As DataRow = m_dtIncomingTransfers.Rows(intCounter)
                    If lvwIncomingTransfers.Items.ContainsKey(objRow.Item("ID").ToString) = False Then
                        blnRebuildNeeded = True
                        Exit For
                    End If
                    objRow = Nothing
                Next
            End If
            ' The selected item's Tag holds its ID as text, so CInt recovers it. With nothing
            ' selected the ID stays 0.
            If lvwIncomingTransfers.SelectedItems.Count > 0 Then intSelectedTransferID = CInt(lvwIncomingTransfers.SelectedItems(0).Tag)
            ' BeginUpdate is paired with EndUpdate in the Finally block, so the list redraws even
            ' if an exception escapes.
            lvwIncomingTransfers.BeginUpdate()
            If blnRebuildNeeded Then
                lvwIncomingTransfers.Items.Clear()
                ' Items are cleared even when the tab is absent or not selected, and rows are
                ' added back only while it is the selected tab. With rows present, the next reply
                ' then sees a count mismatch and rebuilds.
                If tbcIO.TabPages.Contains(tabIncomingTransfers) = True Then
                    If tbcIO.SelectedTab.Name = tabIncomingTransfers.Name Then

                        If m_dtIncomingTransfers.Rows.Count > 0 Then
                            For intCounter As Integer = 0 To m_dtIncomingTransfers.Rows.Count - 1
                                Dim objRow As DataRow = m_dtIncomingTransfers.Rows(intCounter)
                                ' The ID is used as the item key, which the ContainsKey check
                                ' above depends on, and is also kept in Tag for restoring the
                                ' selection.
                                objItem = lvwIncomingTransfers.Items.Add(objRow.Item("ID").ToString, objRow.Item("Station Name").ToString, 0)
                                objItem.SubItems.Add(objRow.Item("Job Name").ToString)
                                objItem.Tag = objRow.Item("ID").ToString
                                If CInt(objItem.Tag) = intSelectedTransferID Then
                                    objItem.Selected = True
                                Else
                                    objItem.Selected = False
                                End If
                                objRow = Nothing
                            Next
                            ' This runs only after at least one row was added, so Items(0) exists;
                            ' it selects the first item when the earlier selection is gone.
                            If lvwIncomingTransfers.SelectedItems.Count = 0 Then lvwIncomingTransfers.Items(0).Selected = True
                            Application.DoEvents()
                            lvwIncomingTransfers.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
                            Application.DoEvents()


                        End If
                    End If
                End If
            End If
            Application.DoEvents()
        Finally
            lvwIncomingTransfers.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Answers a remote access authorization request and sends the reply with the same
    ''' intTransmissionID through objRM. On acceptance, the form's tabs are replaced by the
    ''' remotely-accessed tab.
    ''' </summary>
    Private Sub HandleRemoteAccessRequest(ByVal strXML As String, ByVal objRM As RemoteStation, ByVal intTransmissionID As Integer)
        Dim blnAuthorized As Boolean
        Dim strReply As String
        Try
            blnAuthorized = False
            Dim objMess As MessageTranslator.RemoteAccessAuthorizationRequest
            objMess = MessageTranslator.GetRemoteAccessAuthorizationRequest(strXML)

            ' Exit Try skips the reply and the tab change for a request naming this machine's own
            ' station; the Finally block still closes the message form.
            If objMess.strStationName = m_objGlobalSettingsThisMachine.UserGivenStationName Then Exit Try

            ' With prompting on, the dialog gets the station ID, name, timeout and timeout action,
            ' and only an OK result accepts. With prompting off, every request that reaches this
            ' point is accepted.
            If m_objGlobalSettings.RemoteAccessPrompt = True Then
                Dim objPrompt As frmRemoteAccessRequest
                objPrompt = New frmRemoteAccessRequest(objRM.StationID, objMess.strStationName, m_objGlobalSettings.RemoteAccessPromptTimeout, m_objGlobalSettings.RemoteAccessPromptTimeoutAction)
                If objPrompt.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    strReply = MessageTranslator.CreateRemoteAccessAuthorizationReply(True, "")
                    blnAuthorized = True
                Else
                    strReply = MessageTranslator.CreateRemoteAccessAuthorizationReply(False, "Remote access was denied from remote station [through prompt]")
                    blnAuthorized = False
                End If
            Else
                strReply = MessageTranslator.CreateRemoteAccessAuthorizationReply(True, "")
                blnAuthorized = True
            End If

            ' The reply is sent before the tabs change, whether access was granted or denied.
            objRM.SendMessage(strReply, intTransmissionID, DateTime.Now)
            If blnAuthorized = True Then
                HideAllTabs()
                Application.DoEvents()
                ShowTab(tabRemotelyAccessed, True)
                Application.DoEvents()
            End If
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        Finally
            CloseMessageForm()
        End Try
    End Sub

    ''' <summary>
    ''' Stores the job's total file count and total bytes in its stats entry, if the job is in the
    ''' collection.
    ''' </summary>
    Private Sub HandleInitialDataPosted(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.jbJobInitialDataPostedNotification
            objMess = MessageTranslator.GetJobInitialDatePostedNotification(strXML)
            If m_colJobProcessingStats.Contains(objMess.JobName) Then
                m_colJobProcessingStats(objMess.JobName).TotalNumberOfFiles = objMess.intTotalFiles
                m_colJobProcessingStats(objMess.JobName).TotalFileSize = objMess.lngTotalBytes
            End If
            Application.DoEvents()

        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Backup)
        End Try
    End Sub

    ''' <summary>
    ''' Copies every counter from a per-file processed notification into the job's stats entry, and
    ''' logs failures under the Operation category.
    ''' </summary>
    Private Sub HandleFileProcessed(ByVal strXML As String)
        Try
            Dim objMess As MessageTranslator.jbJobFileProcessedNotification
            Dim objStats As frmWizardGUI.JobProcessingStats

            objMess = MessageTranslator.GetJobFileProcessedNotification(strXML)
            If m_colJobProcessingStats.Contains(objMess.JobName) Then
                objStats = m_colJobProcessingStats(objMess.JobName)
                objStats.AmountProcessed = objMess.lngBytesProcessed
                objStats.FilesProcessed = objMess.intTotalFilesProcessed
                objStats.FilesSkipped = objMess.intTotalFilesSkipped
                objStats.Errors = objMess.intTotalErrors
                objStats.FilesVerified = objMess.intFilesVerified
                objStats.FilesVerifyFailures = objMess.intFileVerificationFailures
                objStats.DatabasesProcessed = objMess.intDatabasesProcessed
                ' FileProgress is set to 100 because this notification reports a finished file,
                ' while OverallProgress takes the job percentage from the message.
                objStats.FileProgress = 100
                objStats.OverallProgress = objMess.intPercentCompleted
                objStats.EstimatedTimeRemaining = objMess.lngEstimatedSecondsRemaining
                objStats.TransferRate = objMess.lngTransferRate
                objStats.CompressionRatio = objMess.decCompressionRatio
            End If
            objStats = Nothing
            Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Operation)
        End Try
    End Sub

End Class
