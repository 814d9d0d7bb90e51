' Handles the form's settings, stations and receive-side work: testing email notifications, taking
' back the local engine, refreshing job history and station lists, registering the station, and
' reacting to engine notifications about incoming transfers and remote restores. Click handlers
' catch errors, log them and show them to the user. Most transfer notification handlers only log,
' so a bad message does not interrupt the user. State shared across methods includes
' m_objGlobalSettings, m_dtConnectedStations, m_dtIncomingTransfers, m_colJobProcessingStats and
' the pbrRunNowOverall bar. A remote restore is expected to arrive as initiated, then one
' file-received call per file, then stopped.
Option Explicit On
Imports ION_Backup.modProductionMethods
Imports ION_Backup.modGlobals
Imports ION_Backup.frmWizardGUI.ReplyStates
Imports ION_Backup.frmWizardGUI.JobProcessingStats
Imports System.IO

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Initialization Methods"

#Region "Event Handlers"

    Private Sub upbEmailNotificationTest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbEmailNotificationTest.Click

        Try

            ' The test reads the saved settings object, not the controls on screen, so unsaved
            ' edits in the address list or subject box are ignored until they are saved.
            If m_objGlobalSettings.EmailNotificationAddresses = "" Then
                MessageBox.Show("You must have at least one email address saved for notifications.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                lvwEmailNotificationAddresses.Focus()
                Exit Sub
            End If

            If m_objGlobalSettings.EmailNotificationSubject = "" Then
                MessageBox.Show("You must save a subject for the email notification.", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                cboEmailNotificationSubject.Focus()
                Exit Sub
            End If

            Dim prompt = MessageBox.Show("This will send a test email using your SAVED settings.  Do you wish to continue?", "Email Away", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If prompt = Windows.Forms.DialogResult.Yes Then

                Dim strEmails As String = m_objGlobalSettings.EmailNotificationAddresses

                Dim astrAddresses() As String
                ' The saved value is a semicolon-separated list. Only entries holding a bar are
                ' used, split as name|address. For example, a value with one name|address entry
                ' and one entry without a bar yields a one-element array. If no entry has a bar,
                ' structAddresses stays Nothing and is passed on as such.
                astrAddresses = Split(strEmails, ";")

                Dim structAddresses As MessageTranslator.EmailAddressInfo()
                structAddresses = Nothing
                Dim intAddressCount As Integer = 0
                Dim text As String
                For Each text In astrAddresses
                    If (text.Contains("|")) Then
                        ' Grows the array by exactly one slot per accepted entry, so
                        ' intAddressCount is always both the next free index and the number of
                        ' recipients so far.
                        ReDim Preserve structAddresses(intAddressCount)
                        Dim astrSplit() As String = Split(text, "|")
                        structAddresses(intAddressCount).Name = astrSplit(0)
                        ' Only the first two bar-separated parts are read. An entry with extra
                        ' bars drops the rest, and an entry ending in a bar gives an empty
                        ' address.
                        structAddresses(intAddressCount).Email = astrSplit(1)
                        intAddressCount += 1
                    End If
                Next

                Dim strRequest As String = ""

                ' The subject and the recipients both come from the saved settings.
                strRequest = MessageTranslator.CreateTestEmailNotificationRequest(structAddresses, m_objGlobalSettings.EmailNotificationSubject)

                ' Fire-and-forget: no reply is awaited, so the confirmation below only means the
                ' request was sent, not that mail was delivered.
                IONengine.SendMessage(strRequest)

                MessageBox.Show("Email test notification request sent to server.  Please check your email to verify.", "Email", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub dtpGSNotificationPreferredTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpGSNotificationPreferredTime.ValueChanged
        Try
            ' Drops the seconds so the preferred time is always on a whole minute, e.g. 14:30:45
            ' becomes 14:30:00. Setting Value raises ValueChanged again, but on that pass Second
            ' is 0, AddSeconds(0) leaves the value unchanged and the recursion stops.
            dtpGSNotificationPreferredTime.Value = dtpGSNotificationPreferredTime.Value.AddSeconds(dtpGSNotificationPreferredTime.Value.Second * -1)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub upbRemoteAccessTakeControlBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRemoteAccessTakeControlBack.Click
        Try
            Dim prompt = MessageBox.Show("This will disconnect the remote station and could potentially cause ION to be restarted, do you wish to continue?", "Take back the power", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If prompt = Windows.Forms.DialogResult.Yes Then
                TakeControlOfLocalEngine()
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub TakeControlOfLocalEngine()

        ' Always targets the loopback address on the configured service port, so this reclaims the
        ' engine on this machine regardless of which remote station was connected.
        ConnectToIONService("127.0.0.1", m_objEssentialSettings.ServicePort)

        Dim strXML = MessageTranslator.CreateTakeControlRequest()
        ' Blocks for the xoTakeControlReply event type. The reply string is then parsed into a
        ' success flag and message.
        Dim strReply = Me.SendMessageToIONengineAndWaitForReply(strXML, MessageTranslator.EventTypes.xoTakeControlReply)

        Dim objReply As MessageTranslator.RemoteAccessAuthorizationReply = MessageTranslator.GetTakeControlReply(strReply)

        ' On success the global settings are rebuilt from IONengine before InitializeForm runs, so
        ' the form is re-initialized with m_objGlobalSettings already replaced.
        If objReply.blnSuccess Then
            g_objLogger.Log("Retrieving global settings", EventLogEntryType.Information)
            m_objGlobalSettings = New GlobalSettings(Me.IONengine)
            InitializeForm()
        Else
            ' Failure is reported by throwing. The calling click handler's Catch logs it and shows
            ' the engine's message to the user.
            Throw New Exception("Error reconnecting to ION engine [" & objReply.strMsg & "].  Please restart ION.")
        End If

    End Sub

    Private Sub upbSettingsClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbSettingsClose.Click
        Try
            CloseTab(tabSettings)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub upbJobHistClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbJobHistClose.Click
        Try
            CloseTab(tabJobHistory)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub upbJobHistRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbJobHistRefresh.Click
        Try
            ' Mode is chosen by a case-insensitive substring test, so any combo text containing
            ' "receive" shows receive records and everything else shows backup records.
            If cboJobHistMode.Text.ToLower.Contains("receive") Then
                PopulateHistoryWithReceiveRecords()
            Else
                PopulateHistoryWithBackupRecords()
            End If
            ' Pending messages are processed first so the grid has laid out its rows before
            ' columns are sized to the displayed cells.
            Application.DoEvents()
            dgvJobHistory.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.DisplayedCells)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub upbStationsClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbStationsClose.Click, lnkMonitorClose.LinkClicked
        Try
            HideTabMonitor()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub tabMonitor_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles tabStations.Enter
        Try

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub upbStationsRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbStationsRefresh.Click
        Try
            ' The button stays disabled while both lists reload, because the populate methods pump
            ' messages and could otherwise process a second click mid-refresh. Finally re-enables
            ' it even when an error is thrown.
            upbStationsRefresh.Enabled = False
            PopulateStationsListviewsWithStoredStations()
            PopulateMonitorListviewWithConnectedStations(True)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            upbStationsRefresh.Enabled = True
        End Try
    End Sub

    Private Sub RequestRemoteStationUpdateToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiRequestRemoteStationUpdate.Click
        Try
            If IONengine.Connected Then

                RequestRemoteStationUpdate()
                ' Gives the form a moment to pump messages after sending. The message box only
                ' confirms the request was sent, since this path does not wait for the reply.
                DoEventsAndChill(10)
                MessageBox.Show("Request sent to Universe Point server.  Check remote stations in a few minutes for updates", "Updates", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

            Else
                MessageBox.Show("A request cannot be made because you are not currently connected to the Universe Point server.  Please attempt to connect and retry this operation", "Updates", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub RequestRemoteStationUpdate()

        ' Silently does nothing when the engine is not connected; callers that need to know use
        ' the Boolean overload.
        If IONengine.Connected Then
            Dim strRequest = MessageTranslator.CreateRemoteStationRequest(m_objGlobalSettings.FunID)
            IONengine.SendMessage(strRequest)
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the engine is connected, the caller asked to wait and a
    ''' RemoteStationsReply arrived. A request sent without waiting also returns False, so False
    ''' does not by itself mean nothing was sent.
    ''' </summary>
    Friend Function RequestRemoteStationUpdate(ByVal blnWaitForReply As Boolean) As Boolean
        If IONengine.Connected Then
            RequestRemoteStationUpdate()
            If blnWaitForReply Then
                If WaitForReplyFromIONengine(MessageTranslator.EventTypes.RemoteStationsReply) IsNot Nothing Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    Private Function WaitForRemoteStationToBeConnected(ByVal objRM As RemoteStation, Optional ByVal intTimeout As Integer = 15) As frmWizardGUI.ReplyStates

        ' A timeout of 0 falls back to the 15-second default. Other values, including negatives,
        ' are used as given, and a negative one times out on the first check.
        If intTimeout = 0 Then intTimeout = 15
        Dim objStopWatch As New Stopwatch
        objStopWatch.Start()

        ' Polls every 50 ms while pumping messages, so the UI stays responsive and events that set
        ' objRM.Connected can run on this thread. With the default 15 s this is roughly 300 polls
        ' before Timeout is returned.
        While Not objRM.Connected
            Application.DoEvents()
            If objStopWatch.Elapsed.TotalSeconds >= intTimeout Then
                objStopWatch.Stop()
                Return ReplyStates.Timeout
            End If
            Threading.Thread.Sleep(50)
        End While

        objStopWatch.Stop()
        Return ReplyStates.Received
    End Function

    Private Sub upbLicensingUpdateStation_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbLicensingUpdateStation.Click
        Try

            ' The prompt differs depending on whether an ID was typed. In both cases No is the
            ' default button, so pressing Enter cancels.
            If txtStationEasyID.Text.Trim = "" Then
                If MessageBox.Show("Do you wish to proceed without specifying a user ID for the station?", "ID", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
            Else
                If MessageBox.Show("Are you sure that you want to send a register station request to the Universe Point server?", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then Exit Sub
            End If

            Dim objReply As MessageTranslator.RegisterStationReply = AttemptToRegisterStationWithUniversePoint(m_objGlobalSettings.FunID, txtStationEasyID.Text)

            If Not objReply.Equals(Nothing) Then

                If objReply.blnSuccess Then
                    MessageBox.Show("Station successfully registered with Universe Point.", "Register Station", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' After a successful registration, the registration and licensing state is
                    ' re-checked first, and only then are tabs shown or hidden from that state.
                    CheckIfStationIsRegisteredAndLicensed(True, True)
                    ShowTabsAccordingToLicensingAndRegistrationState()
                Else
                    ' An empty server message gets a generic retry hint; otherwise the server's
                    ' text is shown in brackets.
                    If objReply.strMsg = "" Then
                        MessageBox.Show("Station could not be registered.  If this is the first time you have received this message please try again.", "Register Station", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Station could not be registered.  Error message = [" & objReply.strMsg & "]", "Register Station", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                MessageBox.Show("Could not retrieve Registration Reply from server", "Activation Request", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub PopulateMonitorListviewWithConnectedStations(ByVal blnFullRefresh As Boolean)

        Try
            ' The list is cleared and repainted before BeginUpdate, so the user sees it empty
            ' while the new data is gathered.
            lvwStationsActive.Items.Clear()
            Application.DoEvents()
            lvwStationsActive.BeginUpdate()

            ' Only a full refresh asks the engine for a new list. Otherwise the rows already held
            ' in m_dtConnectedStations are redrawn as they are.
            If blnFullRefresh Then
                IONengine.SendMessage(MessageTranslator.CreateConnectedStationsRequest)
                DoEventsAndChill(500)
            End If

            ' This method reads m_dtConnectedStations but never writes it. When the table is
            ' Nothing the list is simply left empty.
            If Not m_dtConnectedStations Is Nothing Then
                Dim lviItem As ListViewItem
                Dim drRow As DataRow
                For Each drRow In m_dtConnectedStations.Rows
                    ' Each item is keyed by station ID through Name, and the sub-items are added
                    ' in a fixed order that must match the list view's column order.
                    lviItem = lvwStationsActive.Items.Add(drRow("Name").ToString)
                    lviItem.Name = drRow("ID").ToString
                    lviItem.SubItems.Add(drRow("IP Address").ToString)
                    lviItem.SubItems.Add(drRow("Port").ToString)
                    lviItem.SubItems.Add(drRow("Connected Since").ToString)
                    lviItem.SubItems.Add(drRow("Down Speed").ToString)
                    lviItem.SubItems.Add(drRow("Up Speed").ToString)
                    lviItem.SubItems.Add(drRow("Data Sent").ToString)
                    lviItem.SubItems.Add(drRow("Data Received").ToString)
                Next
            End If

            Application.DoEvents()
            lvwStationsActive.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
        Finally
            ' EndUpdate sits in Finally so the list view is never left frozen if reading a row
            ' throws.
            lvwStationsActive.EndUpdate()
        End Try
    End Sub

    Private Sub PopulateStationsListviewsWithStoredStations()

        Try
            lvwStationsAll.BeginUpdate()
            lvwStationsDCs.BeginUpdate()

            lvwStationsAll.Items.Clear()
            lvwStationsDCs.Items.Clear()

            ' StoredStations is read like a cursor: SetToAll loads every stored station, and
            ' setting CurrentRowPosition makes the property reads below refer to that row.
            Dim objStations As New StoredStations(m_rmsIONengine)
            objStations.SetToAll()
            Dim lviItem As ListViewItem
            For intCounter = 0 To objStations.Count - 1
                objStations.CurrentRowPosition = intCounter
                ' Stations are split by license type, compared case-insensitively: data centers go
                ' to their own list with company name first and fewer columns, and all others go
                ' to the main list.
                If objStations.LicenseType.ToLower <> "data center" Then
                    lviItem = lvwStationsAll.Items.Add(objStations.Name)
                    lviItem.Name = objStations.ID.ToString
                    lviItem.SubItems.Add(objStations.ExternalIP)
                    lviItem.SubItems.Add(objStations.Port.ToString)
                    lviItem.SubItems.Add(objStations.LocalIP.Trim)
                    lviItem.SubItems.Add(objStations.LicenseType)
                    lviItem.SubItems.Add(objStations.Monitored.ToString)
                    lviItem.SubItems.Add(objStations.ReceiveEnabled.ToString)
                    ' FreeSpace is scaled by 1024 twice before formatting, so it is treated as
                    ' megabytes; a stored 2 becomes 2,097,152 bytes.
                    lviItem.SubItems.Add(Formatter.GetSizeFromByteCount(objStations.FreeSpace * 1024 * 1024))
                    lviItem.SubItems.Add(objStations.AlternateIPAddress)
                Else
                    lviItem = lvwStationsDCs.Items.Add(objStations.CompanyName)
                    lviItem.Name = objStations.ID.ToString
                    lviItem.SubItems.Add(objStations.Name)
                    lviItem.SubItems.Add(objStations.ExternalIP)
                    lviItem.SubItems.Add(objStations.Port.ToString)
                End If
            Next

            ' The data-center panel is only shown when at least one data-center station was found.
            If lvwStationsDCs.Items.Count > 0 Then
                spcStations.Panel2Collapsed = False
            Else
                spcStations.Panel2Collapsed = True
            End If

            lvwStationsAll.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            lvwStationsDCs.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            Application.DoEvents()

        Finally
            lvwStationsAll.EndUpdate()
            lvwStationsDCs.EndUpdate()
        End Try

    End Sub

#End Region

#Region "Receive Transfer Methods"

    ''' <summary>
    ''' Called with the raw XML of a receive-stopped notification. The incoming transfer table is
    ''' only replaced when the notification carries a data set; otherwise the previous list is kept.
    ''' </summary>
    Private Sub HandleReceiveTransferStopped(ByVal strXML As String)

        Try

            Dim objEngineReply As MessageTranslator.rcTransferStoppedNotification = MessageTranslator.GetReceiveTransferStoppedNotification(strXML)

            If Not objEngineReply.ds Is Nothing Then
                m_dtIncomingTransfers = objEngineReply.ds.Tables(0)
                BuildIncomingTransferListView(m_dtIncomingTransfers)
            End If

            ' The balloon is shown even when the notification had no data set.
            ShowBalloonTip(5000, "ION - Receiving Files", "ION is done receiving files", ToolTipIcon.Info)

            ' The connected-stations list is refreshed only when the stations tab is currently one
            ' of tbcIO's pages, which avoids a round-trip to the engine for a hidden list.
            If tbcIO.TabPages.Contains(tabStations) Then
                PopulateMonitorListviewWithConnectedStations(True)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    Private Sub HandleReceiveTransferInitiated(ByVal strXML As String)

        Dim objEngineReply As MessageTranslator.rcTransferInitiatedNotification = MessageTranslator.GetReceiveTransferInitiatedNotification(strXML)

        Try

            ' The first table of the notification's data set replaces the stored incoming
            ' transfers wholesale and drives both the list view and the welcome-screen indicator.
            m_dtIncomingTransfers = objEngineReply.ds.Tables(0)

            BuildIncomingTransferListView(m_dtIncomingTransfers)

            ' The receiving indicator is shown only while at least one incoming transfer row
            ' exists.
            If m_dtIncomingTransfers.Rows.Count > 0 Then
                upbWelcomeIONisReceivingFiles.Visible = True
            Else
                upbWelcomeIONisReceivingFiles.Visible = False
            End If

            Dim strMsg As String
            strMsg = "A file transfer has been initiated by " & objEngineReply.strStationName & " for the following job: " & objEngineReply.strJobName
            strMsg &= vbNewLine
            ' The format gives grouped thousands with at least one digit, e.g. 1234567 shows as
            ' 1,234,567 and 0 as 0. The byte total is formatted into a readable size.
            strMsg &= "There are a total of " & objEngineReply.intFileCount.ToString("###,###,##0") & " files expected equalling " & Formatter.GetSizeFromByteCount(objEngineReply.lngTotalBytes)

            ShowBalloonTip(5000, "ION - Receiving Files", strMsg, ToolTipIcon.Info)

            BuildIncomingTransferListView(m_dtIncomingTransfers)

            If tbcIO.TabPages.Contains(tabStations) Then
                PopulateMonitorListviewWithConnectedStations(True)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    Private Sub HandleReceivedFile(ByVal strXML As String)

        Try

        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    Private Sub HandleReceivedFileChunk(ByVal strXML As String)

        Try
            Dim objEngineReply As MessageTranslator.rcTransferChunkReceivedNotification = MessageTranslator.GetReceiveTransferChunkNotification(strXML)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    Private Sub HandleRemoteRestoreFileReceived(ByVal intRestoreID As Integer, ByVal strCurrentLocation As String, ByVal strOriginalLocation As String, ByVal intFileIndex As Integer, ByVal lngFileSize As Long, ByVal dteStartTime As Date, ByVal dteEndTime As Date)

        Try

            ' Each received file adds its own RestoreFiles row, already marked as successfully
            ' restored, linked to the restore by intRestoreID, with the original path as source
            ' and the current path as destination.
            Dim objRestoreFiles As New RestoreFiles(m_rmsIONengine)
            With objRestoreFiles
                .Add()
                .RestoreID = intRestoreID
                .Source = strOriginalLocation
                .Destination = strCurrentLocation
                .StartDate = dteStartTime
                .EndDate = dteEndTime
                .Status = RestoreFiles.RestoreFileStatuses.SuccessfullyRestored
                .Save()
            End With

            ' Steps the overall bar once per file, capped at Maximum, which the initiated handler
            ' set to the expected file count. Extra notifications therefore stop at full instead
            ' of raising the out-of-range error a ProgressBar gives for Value above Maximum.
            If pbrRunNowOverall.Value < pbrRunNowOverall.Maximum Then pbrRunNowOverall.Value += 1
            Application.DoEvents()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the run-now and incoming-transfer displays for a remote restore. This must run
    ''' before the per-file calls so their progress steps start from zero.
    ''' </summary>
    Private Sub HandleRemoteRestoreReceiveInitiated(ByVal objRO As RestoreRecords, ByVal intFileCount As Integer, ByVal lngTotalSizeInBytes As Long)

        Try

            ToggleRunNowButtons(False, False, False, False)
            txtRunNowState.Text = "Ready to receive files"
            txtRunNowStartTime.Text = DateTime.Now.ToShortDateString & " " & DateTime.Now.ToLongTimeString
            ' Both elapsed-time boxes keep their running count in Tag, so these are zeroed here
            ' for the new restore.
            txtRunNowTimeElapsed.Tag = 0
            ResetIncomingTransferStats()
            Application.DoEvents()

            txtIncomingTransferTimeElapsed.Tag = 0

            ' The job name is found in two steps: the restore record gives a backup record ID, and
            ' that backup record gives the job ID.
            Dim objBR As New BackupRecords(m_rmsIONengine)
            objBR.SetByID(objRO.BackupRecordID)
            Dim objJob As New Job(m_rmsIONengine)
            objJob.SetByID(objBR.JobID)

            txtIncomingTransferJobName.Text = objJob.Name
            txtIncomingTransferFilesExpected.Text = intFileCount.ToString
            txtIncomingTransferFilesReceived.Text = "0"
            ' Value is zeroed before Maximum is set to the file count. With a count of 0, the bar
            ' stays at 0 and every later per-file step is skipped by the cap.
            pbrRunNowOverall.Value = 0
            pbrRunNowOverall.Maximum = intFileCount

            UpdateTextBoxWithByteValue(txtIncomingTransferSizeExpected, lngTotalSizeInBytes, False, True)

            txtIncomingTransferSizeReceived.Text = "0"
            Application.DoEvents()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' The denial is shown by resetting the progress displays and is persisted by marking the
    ''' restore record StoppedByError with the reason as its message.
    ''' </summary>
    Private Sub HandleRemoteRestoreReceiveDenied(ByVal objRO As RestoreRecords, ByVal strReason As String)
        Try
            ToggleRunNowButtons(False, False, True, False)
            upbRunNowStop.Enabled = False
            pbrRunNowFile.Value = 0
            pbrRunNowOverall.Value = 0
            txtIncomingTransferSizeReceived.Text = "0"
            Application.DoEvents()
            objRO.Status = RestoreRecords.RestoreRecordStatuses.StoppedByError
            objRO.Message = strReason
            objRO.Save()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the other transfer handlers, this one also shows errors to the user. The outcome
    ''' message depends on the status already stored on the restore record.
    ''' </summary>
    Private Sub HandleRemoteRestoreReceiveStopped(ByVal objRestoreOperation As RestoreRecords)
        Try

            ToggleRunNowButtons(False, False, True, True)
            upbRunNowStop.Enabled = False
            ResetIncomingTransferStats()
            Application.DoEvents()

            If Not objRestoreOperation Is Nothing Then

                Select Case objRestoreOperation.Status
                    Case RestoreRecords.RestoreRecordStatuses.Completed
                        ' Only a completed restore forces the bar to full; stopped restores leave
                        ' it where the last file left it.
                        pbrRunNowOverall.Value = pbrRunNowOverall.Maximum
                        MessageBox.Show("Restore Completed!", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Case RestoreRecords.RestoreRecordStatuses.StoppedByError
                        MessageBox.Show("Restore stopped by error! Message = [" & objRestoreOperation.Message & "]", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Case RestoreRecords.RestoreRecordStatuses.StoppedByUser
                        MessageBox.Show("Restore stopped by user!", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Case Else
                        MessageBox.Show("Restore stopped! [" & objRestoreOperation.Status.ToString & "]", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End Select
            Else
                ' Reached when the stop notification comes with no restore record; the user is
                ' told rather than the call being ignored.
                MessageBox.Show("Restore complete message fired with no active restore operation!", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Only acts when a job is given. The job name is added to the combo only if it is not already
    ''' there, so repeated calls never duplicate entries, and FindStringExact then always finds it.
    ''' </summary>
    Private Sub InitializeExecuteNowTabWithBackupJob(ByVal objJob As BackupJob)

        If objJob Is Nothing = False Then

            If cboRunNowJobName.Items.Contains(objJob.Name) = False Then
                cboRunNowJobName.Items.Add(objJob.Name)
            End If

            cboRunNowJobName.SelectedIndex = cboRunNowJobName.FindStringExact(objJob.Name)

            ' Each call appends a fresh stats object in the Ready state with zeroed counters, even
            ' when the name was already in the combo, using the job's Destination as the target
            ' label.
            Dim objJPS As New JobProcessingStats(objJob.Name, Job.JobTypes.Backup, objJob.Destination, 0, DateTime.Now, 0, 0, JobProcessingStats.JobProcessingStates.Ready, 0, 0, 0, 0, 0, 0, 0, 0, 0, "Ready", "", 0, 0, 0)
            m_colJobProcessingStats.Add(objJPS)

        End If

    End Sub

    Private Sub InitializeExecuteNowTabWithTransferJob(ByVal objJob As TransferJob)

        If objJob Is Nothing = False Then

            If cboRunNowJobName.Items.Contains(objJob.Name) = False Then
                cboRunNowJobName.Items.Add(objJob.Name)
            End If

            cboRunNowJobName.SelectedIndex = cboRunNowJobName.FindStringExact(objJob.Name)

            ' Looks up the destination station by its ID to build a readable target label for the
            ' stats entry.
            Dim objStations = New StoredStations(objJob.DestinationStationID, m_rmsIONengine)
            Dim strStorageHost As String

            If objStations.Count > 0 Then
                ' Falls back to <No Name> both when no station row was found and when the stored
                ' name is empty.
                If objStations.Name = "" Then
                    strStorageHost = "<No Name>"
                Else
                    strStorageHost = objStations.Name
                End If

            Else
                strStorageHost = "<No Name>"
            End If

            ' Produces labels such as "StationA - <external IP>::<port>" from the stored station's
            ' external IP and port.
            strStorageHost &= " - " & objStations.ExternalIP & "::" & CStr(objStations.Port)

            Dim objJPS As New JobProcessingStats(objJob.Name, Job.JobTypes.Backup, strStorageHost, 0, DateTime.Now, 0, 0, JobProcessingStats.JobProcessingStates.Ready, 0, 0, 0, 0, 0, 0, 0, 0, 0, "Ready", "", 0, 0, 0)
            m_colJobProcessingStats.Add(objJPS)

        End If

    End Sub

#End Region

End Class
