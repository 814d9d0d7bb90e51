' Handles events from the local station connection, the global settings object and the Outlook
' helper, and holds UI helpers for the wizard form. Transfer events drive two status-strip
' progress bars, with byte counts scaled into the Integer range. Each completed receive is decoded
' and passed to DecipherMessage. Job statistics replies update JobProcessingStats entries in
' m_colJobProcessingStats, which AdjustTrayIconMessageByCurrentState later reads to build the tray
' text. Settings changes are forwarded to the engine as messages. Outlook store lists are fetched
' either locally, synchronously or through the OutlookStorePathsRetrieved event, or from a remote
' engine, and the handlers close the shared m_objMessagerForm.
Imports System.Threading
Imports System.Net.Sockets
Imports System.Net
Imports System.Management
Imports System.ServiceProcess
Imports System.IO
Imports System.Text

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Class Level Declarations"
#Region "Alerts"
#End Region    'Alerts

#End Region    'Class Level Declarations

#Region "Controls"
#End Region    'Controls

#Region "Properties"
#End Region    'Properties

#Region "Event Handlers"

#Region "IONengine Events"

    ''' <summary>
    ''' Parses an all-job-stats reply and copies its counters onto the JobProcessingStats entry
    ''' whose key is the reply's job name. Replies for job names not in the collection change
    ''' nothing, including names ending in ":". FileProgress is forced to 100 because this reply
    ''' carries job totals rather than per-file progress. Exceptions are only logged, so a malformed
    ''' reply leaves the existing stats untouched.
    ''' </summary>
    Private Sub HandleAllJobStatsReply(ByVal strXML As String)
        Try
            Dim objEventInfo As MessageTranslator.jbAllJobStatsReply = MessageTranslator.GetAllJobStatsReply(strXML)
            If m_colJobProcessingStats.Contains(objEventInfo.JobName) Then
                Dim objStats As JobProcessingStats = m_colJobProcessingStats.Item(objEventInfo.JobName)
                If m_colJobProcessingStats.Contains(objStats.JobName) Then

                    objStats.AmountProcessed = objEventInfo.lngBytesProcessed
                    objStats.FilesProcessed = objEventInfo.intTotalFilesProcessed
                    objStats.FilesSkipped = objEventInfo.intTotalFilesSkipped
                    objStats.Errors = objEventInfo.intTotalErrors
                    objStats.FilesVerified = objEventInfo.intFilesVerified
                    objStats.FilesVerifyFailures = objEventInfo.intFileVerificationFailures
                    objStats.FileProgress = 100
                    objStats.OverallProgress = objEventInfo.intPercentCompleted
                    objStats.EstimatedTimeRemaining = objEventInfo.lngEstimatedSecondsRemaining
                    objStats.TransferRate = objEventInfo.lngTransferRate
                    objStats.CompressionRatio = objEventInfo.decCompressionRatio
                End If
                objStats = Nothing
            ElseIf objEventInfo.JobName.EndsWith(":") Then
                'File progress is an out of job progress
            End If
            ' Pumps the message loop so controls bound to the updated stats can repaint while the
            ' handler runs on the UI thread.
            Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Operation)
        End Try
    End Sub


    ''' <summary>
    ''' The engine raises this one event for both connect and disconnect, so
    ''' objRemoteStation.Connected picks the branch. The status strip changes only when the
    ''' station's IP address and port both match IONengine.
    ''' </summary>
    Private Sub LocalStation_ConnectedEvent(ByVal objRemoteStation As RemoteStation) Handles m_locLocalStation.ConnectedEvent
        Try
            Dim strMsg As String
            strMsg = "Connection event fired - [" & objRemoteStation.IPAddress & "]"
            g_objLogger.Log(strMsg, Logger.EventCategory.Communication, Logger.EventID.ConnectEventFired, System.Diagnostics.EventLogEntryType.Information)
            If objRemoteStation.Connected Then
                If objRemoteStation.IPAddress = IONengine.IPAddress And objRemoteStation.Port = IONengine.Port Then tsslServerConnectionStatus.Text = "Connected to ION Engine"
            Else
                If objRemoteStation.IPAddress = IONengine.IPAddress And objRemoteStation.Port = IONengine.Port Then tsslServerConnectionStatus.Text = "Disconnected from ION Engine"
                ' Both tests must hold: the dropped station is not this machine, and the settings
                ' being shown belong to another station. That means the form was controlling a
                ' remote engine, so the user is told and control moves back to the local engine. A
                ' disconnect of the local engine itself does not trigger this.
                If objRemoteStation.StationID <> m_objGlobalSettingsThisMachine.StationID And m_objGlobalSettings.StationID <> m_objGlobalSettingsThisMachine.StationID Then
                    'We lost our controlling machine
                    Windows.Forms.MessageBox.Show("You have lost your connection to " & m_objGlobalSettings.UserGivenStationName & ".  ION will now reconnect to the local station", "Boink!", Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Information)
                    Me.TakeControlOfLocalEngine()
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try

    End Sub

    Private Sub LocalStation_ConnectionRequest(ByVal objRemoteStation As RemoteStation) Handles m_locLocalStation.ConnectionRequest
        Try
            Dim strMsg As String
            strMsg = "Connection request fired - [" & objRemoteStation.IPAddress & "]"
            g_objLogger.Log(strMsg, Logger.EventCategory.Communication, Logger.EventID.ConnectRequestEventFired, System.Diagnostics.EventLogEntryType.Information)
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try

    End Sub

    ''' <summary>
    ''' Writes two log entries: a one-line informational entry with the message, then the full
    ''' exception.
    ''' </summary>
    Private Sub LocalStation_ErrorEvent(ByVal objRemoteStation As RemoteStation, ex As System.Exception) Handles m_locLocalStation.ErrorEvent
        Try
            g_objLogger.Log("Remote Station Error event fired - [" & ex.Message & "]", System.Diagnostics.EventLogEntryType.Information)
            g_objLogger.Log(ex, "")
        Catch exc As Exception
            g_objLogger.Log(exc, Logger.EventCategory.Communication)
        End Try
    End Sub

    Private Sub LocalStation_ListeningEvent(ByVal intPort As Integer, ByVal blnIsListening As Boolean) Handles m_locLocalStation.ListeningEvent
        Try
            Dim strMsg As String
            strMsg = "Listening event fired - [" & intPort.ToString & "]"
            g_objLogger.Log(strMsg, System.Diagnostics.EventLogEntryType.Information)
            Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try
    End Sub

    Private Sub LocalStation_SendInitiated(ByVal objRemoteStation As RemoteStation, ByVal lngTotalBytesSending As Long, ByVal intTransmissionID As Integer) Handles m_locLocalStation.SendInitiated
        Try
            ' Zeroing Maximum before Value empties the bar at the start of each send. SendProgress
            ' then sets the real range.
            tspbSendProgress.Maximum = 0
            tspbSendProgress.Value = 0
            Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try
    End Sub

    Private Sub LocalStation_SendProgress(ByVal objRemoteStation As RemoteStation, ByVal intBytesSentThisTime As Integer, ByVal lngBytesSentCumulative As Long, ByVal lngBytesTotalExpected As Long) Handles m_locLocalStation.SendProgress
        Try
            ' Maximum must be set before Value, or a Value above the old Maximum throws. Totals
            ' beyond the Integer range are scaled down so both values fit.
            Dim lngScale As Long = (lngBytesTotalExpected \ Integer.MaxValue) + 1
            ' Worked example: 5,000,000,000 expected bytes gives scale 5,000,000,000 \
            ' 2,147,483,647 + 1 = 3, so Maximum is 1,666,666,666. A cumulative 3,000,000,000 bytes
            ' then shows as 1,000,000,000. Totals up to Integer.MaxValue use scale 1, so they are
            ' shown unscaled.
            tspbSendProgress.Maximum = CInt(lngBytesTotalExpected \ lngScale)
            tspbSendProgress.Value = CInt(lngBytesSentCumulative \ lngScale)
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try
    End Sub

    Private Sub LocalStation_SendCompleted(ByVal objRemoteStation As RemoteStation, ByVal intBytesSentThisTime As Integer, ByVal lngCumulativeBytesSent As Long, ByVal lngProcessingTime As Long) Handles m_locLocalStation.SendCompleted
        Try
            ' Resets the send bar to empty once the transmission finishes, so the next send starts
            ' from zero.
            tspbSendProgress.Maximum = 0
            tspbSendProgress.Value = 0
            Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try
    End Sub

    Private Sub LocalStation_ReceiveInitiated(ByVal objRemoteStation As RemoteStation, ByVal lngExpectedBytes As Long, ByVal intTransmissionID As Integer) Handles m_locLocalStation.ReceiveInitiated
        Try
            ' Expected bytes beyond the Integer range are scaled down so the bar can be set.
            Dim lngScale As Long = (lngExpectedBytes \ Integer.MaxValue) + 1
            ' Uses the same scale formula as ReceiveProgress, so the Maximum set here matches the
            ' one recomputed on each progress event.
            tspbReceiveProgress.Maximum = CInt(lngExpectedBytes \ lngScale)
            tspbReceiveProgress.Value = 0
            Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try
    End Sub

    Private Sub LocalStation_ReceiveProgress(ByVal objRemoteStation As RemoteStation, ByVal intBytesReceivedThisTime As Integer, ByVal lngCumulativeReceived As Long, ByVal lngBytesTotal As Long) Handles m_locLocalStation.ReceiveProgress
        Try
            ' The scale is recomputed on every event from lngBytesTotal, so a total that differs
            ' from the one given at ReceiveInitiated still keeps Value within Maximum.
            Dim lngScale As Long = (lngBytesTotal \ Integer.MaxValue) + 1
            tspbReceiveProgress.Maximum = CInt(lngBytesTotal \ lngScale)
            tspbReceiveProgress.Value = CInt(lngCumulativeReceived \ lngScale)
            Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try
    End Sub

    'Bytes are in from the client.  Do something with them.
    Private Sub LocalStation_ReceiveComplete(ByVal objRemoteStation As RemoteStation, ByVal bytMessage As Byte(), ByVal intSizeThisTime As Long, ByVal intTranmissionID As Integer, ByVal lngProcessingTime As Long, ByVal dteDateInitiated As Date) Handles m_locLocalStation.ReceiveComplete
        Try
            ' The receive bar is cleared before the message is processed, so it reads empty even
            ' if DecipherMessage throws.
            tspbReceiveProgress.Maximum = 0
            tspbReceiveProgress.Value = 0
            ' The payload bytes are turned into text with SelreLin.Encoder and dispatched with the
            ' transmission ID, sender and start date. Any exception from the dispatch is caught
            ' and logged here under Communication.
            DecipherMessage(SelreLin.Encoder.GetString(bytMessage), intTranmissionID, objRemoteStation, dteDateInitiated)
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try
    End Sub

    Private Sub LocalStation_TransferSpeedUpdate(ByVal objRemoteStation As RemoteStation, ByVal lngBytesSentPerSecond As Long, ByVal lngBytesReceivedPerSecond As Long) Handles m_locLocalStation.TransferSpeedUpdate
        Try
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication)
        End Try
    End Sub

#End Region    'IONengine Events

    ''' <summary>
    ''' Each flag sent by GlobalSettings selects one follow-up message. The licensing tab is
    ''' refreshed on every update, whatever the flags say.
    ''' </summary>
    Private Sub m_objGlobalSettings_SettingsUpdated(ByVal blnServicePortUpdated As Boolean, ByVal blnReceiveSettingsUpdated As Boolean, ByVal blnEmailNotificationSettingsUpdated As Boolean) Handles m_objGlobalSettings.SettingsUpdated
        Try

            PopulateLicensingAndRegTab(m_objGlobalSettings)

            If blnServicePortUpdated Then SendIPUpdateToMainServer()
            If blnReceiveSettingsUpdated Then
                ' Measures the bytes already stored under ReceivePath so the free allowance can be
                ' reported in megabytes.
                Dim lngSpaceCurrentlyUsed As Long = UniverseDatabaseIndexViewer.GetSizeOfFolder(m_objGlobalSettings.ReceivePath, False, 0)
                ' AllocatedSpace is treated as megabytes and turned into bytes; the L suffix makes
                ' the last multiplication Long. Example: an allocation of 500 with 104,857,600
                ' bytes used leaves 419,430,400 bytes, which the next line turns into 400. If
                ' usage exceeds the allocation, the result is negative.
                Dim lngSpaceLeft As Long = ((m_objGlobalSettings.AllocatedSpace * 1024) * 1024L) - lngSpaceCurrentlyUsed
                If lngSpaceLeft <> 0 Then lngSpaceLeft = (lngSpaceLeft \ 1024) \ 1024
                ' Receive state is sent as a Boolean that is True only for ReceiveStates.Active.
                ' Free space is narrowed to Integer megabytes.
                SendSettingsUpdatedToUniversePoint(m_objGlobalSettings.ReceiveState = GlobalSettings.ReceiveStates.Active, m_objGlobalSettings.ReceivePath, "", 0, 0, m_objGlobalSettings.AllocatedSpace, CInt(lngSpaceLeft))
            End If

            ' The email settings are sent when the email flag is set. They are also sent on any
            ' settings update while both auto and job notifications are off, so the disabled state
            ' is resent each time.
            If blnEmailNotificationSettingsUpdated Or (m_objGlobalSettings.EmailAutoNotificationType = MessageTranslator.AutoNotificationTypes.Disabled And m_objGlobalSettings.EmailJobNotificationType = MessageTranslator.EmailJobNotificationTypes.Off) Then
                With m_objGlobalSettings
                    ' EmailNotificationAddresses holds entries separated by ";", each written as
                    ' name|email.
                    Dim arlEmailAddresses As String() = Split(.EmailNotificationAddresses, ";")

                    Dim arlAddresses As MessageTranslator.EmailAddressInfo() = Nothing
                    Dim intAdded As Integer = 0
                    ' Entries without "|" are skipped, and the array grows by one per accepted
                    ' entry. Example: three entries where only two contain "|" give a two-element
                    ' array. If none qualify, arlAddresses stays Nothing and is sent that way.
                    For Each strAddress As String In arlEmailAddresses
                        If strAddress.Contains("|") Then
                            ReDim Preserve arlAddresses(intAdded)
                            ' Because the entry contains "|", Split returns at least two parts, so
                            ' index 1 exists. Any text after a second "|" is dropped.
                            Dim arlNameAddress As String() = Split(strAddress, "|")
                            arlAddresses(intAdded).Name = arlNameAddress(0)
                            arlAddresses(intAdded).Email = arlNameAddress(1)
                            intAdded += 1
                        End If
                    Next

                    SendEmailNotificationSettingsUpdatedToUniversePoint(.EmailJobNotificationType, arlAddresses, .EmailNotificationSubject, .EmailNotificationTime, .EmailAutoNotificationType, .EmailInactivityNotificationValue)
                End With
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the email notification update message and records it as an EventTransmissions entry
    ''' with status ConfirmPending. It then sends the message with that record's ID and creation
    ''' date, which pairs the send with the tracked transmission.
    ''' </summary>
    Private Sub SendEmailNotificationSettingsUpdatedToUniversePoint(ByVal enmEmailJobNotificationType As MessageTranslator.EmailJobNotificationTypes, ByVal stcEmailInfo As MessageTranslator.EmailAddressInfo(), ByVal strSubject As String, ByVal dtePreferredTime As Date, ByVal enmAutoNotificationType As MessageTranslator.AutoNotificationTypes, ByVal intInactivityNotificationHours As Integer)
        Dim strMsg As String = MessageTranslator.CreateStationEmailNotificationUpdate(enmEmailJobNotificationType, stcEmailInfo, strSubject, dtePreferredTime, enmAutoNotificationType, intInactivityNotificationHours)
        Dim objRSU As EventTransmissions = EventTransmissions.CreateEventTransmission(IONengine.IPAddress, strMsg, MessageTranslator.EventTypes.StationEmailNotficationUpdateNotification, EventTransmissions.TransmissionStatuses.ConfirmPending)
        IONengine.SendMessage(strMsg, objRSU.ID, objRSU.CreateDate)
    End Sub

#Region "Outlook events"

    ''' <summary>
    ''' Raised once the asynchronous lookup started by BeginGetOutlookFilePaths finishes. It fills
    ''' lvwSimpleOutlookFiles, not the list view passed to PopulateOutlookFilesListview, and only
    ''' when the tab holding tabJobWhat is still present.
    ''' </summary>
    Private Sub m_objOutlook_OutlookStorePathsRetrieved(ByVal arlStores As System.Collections.ArrayList) Handles m_objOutlook.OutlookStorePathsRetrieved
        Try
            If Me.tbcIO.Contains(Me.tabJobWhat) Then
                Dim lvw As ListView = Me.lvwSimpleOutlookFiles
                ' The event can arrive off the UI thread, so the list is filled through Invoke
                ' with the delegate. Touching the ListView directly from another thread would
                ' fail.
                If Me.InvokeRequired Then
                    Dim obHandler As New PopulateListViewWithOutlookStores_DELEGATE(AddressOf PopulateListViewWithOutlookStores)
                    Me.Invoke(obHandler, New Object() {lvw, arlStores})
                Else
                    PopulateListViewWithOutlookStores(lvw, arlStores)
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            ' Closes the progress form opened by the asynchronous branch of
            ' PopulateOutlookFilesListview, whether population succeeded or threw.
            If m_objMessagerForm IsNot Nothing Then CloseMessageForm()
        End Try
    End Sub

    ''' <summary>
    ''' Shared so it can fill any ListView. A Nothing list adds no rows, leaving the view as it was.
    ''' Items are appended, so callers must clear the view first if they want to avoid duplicates.
    ''' </summary>
    Friend Shared Sub PopulateListViewWithOutlookStores(ByVal lvw As ListView, ByVal arlStores As ArrayList)
        If arlStores IsNot Nothing Then
            For Each strStore As String In arlStores
                Application.DoEvents()
                ' Skips temporary stores: paths ending in "tmp" in any case, and file names
                ' starting with "~".
                If strStore.ToLower.EndsWith("tmp") Or Path.GetFileName(strStore).ToLower.StartsWith("~") Then
                    Continue For
                End If
                ' The full path serves as both the item key and Tag, and the file name is the
                ' display text. A path that no longer exists is still listed, with size 0.
                Dim itmStore As ListViewItem = lvw.Items.Add(strStore, Path.GetFileName(strStore), "")
                Dim lngSize As Long = 0
                If File.Exists(strStore) Then
                    lngSize = New FileInfo(strStore).Length
                End If
                itmStore.SubItems.Add(Formatter.GetSizeFromByteCount(lngSize))
                itmStore.SubItems.Add(Path.GetDirectoryName(strStore))
                itmStore.Tag = strStore
                ' New rows start checked, matching the "all files" option that
                ' SelectOutlookFilesBySimpleOptionSelected enforces.
                itmStore.Checked = True
                Application.DoEvents()
            Next
            lvw.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Reports a failed asynchronous Outlook lookup. The progress form is closed before the message
    ''' box so the box is not hidden behind it.
    ''' </summary>
    Private Sub m_objOutlook_OutlookStorePathsRetrieveError(ByVal strError As String) Handles m_objOutlook.OutlookStorePathsRetrieveError
        Try
            If m_objMessagerForm IsNot Nothing Then CloseMessageForm()
            MessageBox.Show("Error retrieving Outlook files - " & strError, "Outlook files", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            If m_objMessagerForm IsNot Nothing Then CloseMessageForm()
        End Try
    End Sub

#End Region    'Outlook events

#End Region    'Event Handlers

    ''' <summary>
    ''' Builds the tray tooltip from current activity: one receiving line if any incoming transfer
    ''' row exists, plus one line per running job. Example: receiving with two running jobs gives 32
    ''' + 20 + 20 = 72 characters, which the 63-character cut truncates mid-line.
    ''' </summary>
    Private Sub AdjustTrayIconMessageByCurrentState()
        Dim strStates As String = ""

        'First receive states
        If m_dtIncomingTransfers.Rows.Count > 0 Then
            For intRow As Integer = 0 To m_dtIncomingTransfers.Rows.Count - 1
                ' The receiving line is assigned, not appended, so it appears once no matter how
                ' many incoming rows there are.
                strStates = "ION is receiving incoming files" & vbCr
            Next
        End If

        'Now send states
        If m_colJobProcessingStats.Count > 0 Then
            For intPtr As Integer = 0 To m_colJobProcessingStats.Count - 1
                If m_colJobProcessingStats.Item(intPtr).State = JobProcessingStats.JobProcessingStates.Running Then strStates &= "ION is running jobs" & vbCr
            Next
        End If
        If strStates = "" Then strStates = "ION is up and running and at your service"
        ' NotifyIcon.Text rejects strings longer than 63 characters, so longer text is cut to fit.
        If strStates.Length > 63 Then strStates = strStates.Substring(0, 63)
        ntiTrayIcon.Text = strStates
    End Sub

    Private Function TruncateFilePath(ByVal strPath As String, ByVal intMaxLength As Integer) As String
        If strPath.Length <= intMaxLength Then
            Return strPath
        End If

        ' Only paths longer than intMaxLength reach this point, so at least the middle of the path
        ' is replaced by "...".
        TruncateFilePath = strPath
        ' Example: a 30-character path with a maximum of 20 gives half = 10, keeps the first 7
        ' characters and the last 10 (from index 20), and returns 7 + 3 + 10 = 20 characters. A
        ' maximum below 6 gives a negative Substring length and throws.
        Dim intTakeFromFrontAndEnd As Integer = (intMaxLength \ 2)
        Dim strFirst As String = strPath.Substring(0, (intTakeFromFrontAndEnd - 3))
        Dim strLast As String = strPath.Substring(strPath.Length - intTakeFromFrontAndEnd)
        TruncateFilePath = strFirst & "..." & strLast
    End Function

    ''' <summary>
    ''' Applies a per-column filter to a grid whose DataSource must be a DataView, since the CType
    ''' throws otherwise. An empty column name makes no change. Any earlier filter is cleared first,
    ''' so a rejected value leaves the grid unfiltered.
    ''' </summary>
    Private Sub ApplyFilterToDataGridView(ByVal dgv As DataGridView, ByVal strFilterColumn As String, ByVal strFilterValue As String)
        If strFilterColumn <> "" Then
            Dim dtv As DataView = CType(dgv.DataSource, DataView)
            dtv.RowFilter = ""
            If strFilterValue = "" Then
                dtv.RowFilter = ""
            Else
                ' Brackets are escaped for the RowFilter expression. Tracing "[": the first
                ' Replace gives "[[]", and the second then turns its "]" into "[]]", producing
                ' "[[[]]". The next line folds that back to "[[]". A lone "]" becomes "[]]".
                strFilterValue = strFilterValue.Replace("[", "[[]").Replace("]", "[]]")
                strFilterValue = strFilterValue.Replace("[[[]]", "[[]")
                ' Doubling single quotes keeps the value inside the quoted literals built below.
                strFilterValue = strFilterValue.Replace("'", "''")
                Dim strColumn As String = strFilterColumn.Trim
                ' Column names containing spaces are bracketed for the expression. The grid lookup
                ' below still uses the untrimmed name.
                If strColumn.Contains(" ") Then strColumn = "[" & strColumn & "]"
                ' Any value type whose name contains "int" (Int16, Int32, Int64 and so on) gets an
                ' exact numeric match. Non-numeric input is rejected with a message, and the grid
                ' stays unfiltered.
                If dgv.Columns(strFilterColumn).ValueType.ToString.ToLower.Contains("int") Then
                    Dim decFilterValue As Decimal
                    If Not Decimal.TryParse(strFilterValue.Trim, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, decFilterValue) Then
                        MessageBox.Show("Value entered must be numeric", "Filter", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    dtv.RowFilter = strColumn & " = " & strFilterValue
                ElseIf dgv.Columns(strFilterColumn).ValueType.ToString.ToLower.Contains("date") Then
                    ' Date columns match rows on or after the entered date. Text that is not a
                    ' date leaves the filter empty.
                    If IsDate(strFilterValue.Trim) Then
                        dtv.RowFilter = strColumn & " >= '" & strFilterValue & "'"
                    End If
                Else
                    ' Every other column type gets a prefix match, so "ab" matches values that
                    ' start with "ab".
                    dtv.RowFilter = strColumn & " LIKE '" & strFilterValue & "%'"
                End If
            End If
            dgv.DataSource = dtv
            ' Reassigning the source can regenerate columns, so the ID column is hidden again and
            ' widths are refit.
            If dgv.Columns.Contains("ID") Then dgv.Columns("ID").Visible = False
            dgv.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End If
    End Sub


    Private Sub OpenWindowsExplorerAndSetPath(ByVal strPath As String)
        Dim si As New ProcessStartInfo()
        With si
            ' The path is wrapped in quotes so explorer.exe receives a path containing spaces as
            ' one argument.
            .Arguments = """" & strPath & """"
            .FileName = "explorer.exe"
            .WorkingDirectory = Environment.SystemDirectory
            .WindowStyle = ProcessWindowStyle.Normal
        End With
        Using prs As Process = Process.Start(si)
            ' Waits at most 100 ms, then disposes only the Process handle; Explorer keeps running.
            prs.WaitForExit(100)
        End Using
    End Sub

    ''' <summary>
    ''' Fills the combo with the distinct text values of one column, in grid row order. The list is
    ''' cleared first, so repeated calls do not accumulate entries.
    ''' </summary>
    Private Sub PopulateFilterValueComboWithValues(ByVal dgv As DataGridView, ByVal strColumnName As String, ByVal cboFilterValue As ComboBox)
        cboFilterValue.Items.Clear()
        For inRow As Integer = 0 To dgv.Rows.Count - 1
            If Not cboFilterValue.Items.Contains(dgv.Rows(inRow).Cells(strColumnName).Value.ToString) Then cboFilterValue.Items.Add(dgv.Rows(inRow).Cells(strColumnName).Value.ToString)
        Next
    End Sub

    ''' <summary>
    ''' Fills the restore context menu with database names. The placeholder message stays as the
    ''' only item unless a non-empty list comes back. The progress form and cursor are always
    ''' restored in Finally.
    ''' </summary>
    Private Sub PopulateRestoreContextMenuWithDatabases()
        Dim objMessagerForm As New frmProgress("Connecting to SQL Server and retrieving databases...", 60)
        objMessagerForm.Show(Me)
        Windows.Forms.Application.DoEvents()
        Try
            Me.Cursor = Cursors.WaitCursor
            cmsRestoreDatabases.Items.Clear()
            cmsRestoreDatabases.Items.Add(m_strCONTEXT_RESTORE_MSG)

            Dim strError As String = ""
            Dim arlDBs As ArrayList = Nothing
            ' Steps the progress bar from 1 to 5 with 100 ms pauses before the query starts, about
            ' half a second in all.
            For intCtr As Integer = 1 To 5
                objMessagerForm.pbrProgress.Value = intCtr
                Windows.Forms.Application.DoEvents()
                Thread.Sleep(100)
            Next
            Dim objGlobalSettings As New GlobalSettings()
            ' Compares the connected engine's StationID with this machine's settings. When they
            ' match, SQL Server is queried directly from here; otherwise the request goes through
            ' the engine.
            If m_rmsIONengine.StationID = objGlobalSettings.StationID Then
                If optSQLAuthenticationSQLServer.Checked Then
                    ' SQL authentication passes the typed username and password. The other branch
                    ' requests integrated security with empty credentials.
                    arlDBs = SqlServer.GetDatabasesFromSQLServer(cboRestoreDatabaseServer.Text, False, txtRestoreSQLUsername.Text, txtRestoreSQLPassword.Text)
                Else
                    arlDBs = SqlServer.GetDatabasesFromSQLServer(cboRestoreDatabaseServer.Text, True, "", "")
                End If
            Else
                ' Blocks until an xoSQLDatabasesReply arrives or the progress form's Timeout runs
                ' out. The reply's error text is kept for the warning shown below.
                Dim strSQLDatabasesReply As String = Me.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateSQLDatabaseRequest(cboRestoreDatabaseServer.Text, txtRestoreSQLUsername.Text, txtRestoreSQLPassword.Text, optRestoreDBWindowsAuthentication.Checked), MessageTranslator.EventTypes.xoSQLDatabasesReply, objMessagerForm.Timeout)
                Dim objSQLDatabaseReply As MessageTranslator.xoSQLDatabasesReply = MessageTranslator.GetSQLDatabaseReply(strSQLDatabasesReply)
                If objSQLDatabaseReply.blnSuccess Then
                    arlDBs = objSQLDatabaseReply.arlDBs
                Else
                    strError = objSQLDatabaseReply.strMsg
                End If
            End If
            objMessagerForm.pbrProgress.Value = 6
            Windows.Forms.Application.DoEvents()
            ' A Nothing list means failure, and the warning shows strError. That text is empty
            ' when the local query returned Nothing.
            If arlDBs IsNot Nothing Then
                Windows.Forms.Application.DoEvents()
                If arlDBs.Count > 0 Then
                    cmsRestoreDatabases.Items.Clear()
                    For Each strDB As String In arlDBs
                        cmsRestoreDatabases.Items.Add(strDB)
                    Next
                End If
                For intCtr As Integer = 7 To 10
                    objMessagerForm.pbrProgress.Value = intCtr
                    Windows.Forms.Application.DoEvents()
                    Thread.Sleep(100)
                Next
            Else
                objMessagerForm.Close()
                MessageBox.Show("Databases could not be retrieved for the following reasons - " & strError, "SQL Server", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        Finally
            Me.Cursor = Cursors.Default
            objMessagerForm.Close()
            objMessagerForm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The local engine branch either starts an asynchronous lookup that OutlookStorePathsRetrieved
    ''' completes, or, while a job is loading, reads paths synchronously into lvw. The remote branch
    ''' asks the engine and waits up to OutlookTimeout.
    ''' </summary>
    Private Sub PopulateOutlookFilesListview(ByVal lvw As ListView, ByVal blnShowAllFiles As Boolean)
        Dim intTimeout As Integer = m_objEssentialSettings.OutlookTimeout
        Dim objMessagerForm As New frmProgress("Retrieving Outlook files...", intTimeout)
        Try
            Dim arlStores As ArrayList = Nothing
            If IONengine.StationID = m_objGlobalSettingsThisMachine.StationID Then
                If Not m_blnLoadingJob Then
                    ' Outside job loading, the form is stored in m_objMessagerForm because the
                    ' event handlers close it later, after this method returns.
                    m_objMessagerForm = New frmProgress("Retrieving Outlook files...", intTimeout)
                    m_objMessagerForm.Show(Me)
                Else
                    objMessagerForm = New frmProgress("Retrieving Outlook files...", intTimeout)
                    objMessagerForm.Show(Me)
                End If
                DoEventsAndChill(500)

                If m_objOutlook Is Nothing Then m_objOutlook = New Outlook()
                If Not m_blnLoadingJob Then
                    ' Returns right away; the results reach lvwSimpleOutlookFiles through
                    ' OutlookStorePathsRetrieved or OutlookStorePathsRetrieveError.
                    m_objOutlook.BeginGetOutlookFilePaths(False)
                Else
                    arlStores = Outlook.GetOutlookFilePaths(False)
                    PopulateListViewWithOutlookStores(lvw, arlStores)
                End If

                If m_blnLoadingJob Then objMessagerForm.Close()
                ' Clearing the local reference stops Finally from closing a form here. The
                ' asynchronous form belongs to the event handlers.
                objMessagerForm = Nothing
            Else
                objMessagerForm.Show(Me)
                DoEventsAndChill(100)
                Dim strReply As String = Me.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateOutlookStorePathsRequest(), MessageTranslator.EventTypes.xoOutlookStorePathsReply, intTimeout)
                Dim objReply As MessageTranslator.xoOutlookStoresReply = MessageTranslator.GetOutlookStorePathsReply(strReply)
                If objReply.blnSuccess Then
                    arlStores = objReply.arlPaths
                Else
                    MessageBox.Show("Error retrieving Outlook store paths - " & objReply.strMsg, "Outlook", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' On a failed reply arlStores is still Nothing, so this call adds no rows after
                ' the error box.
                PopulateListViewWithOutlookStores(lvw, arlStores)
            End If
        Finally
            If objMessagerForm IsNot Nothing Then
                ' Pauses 300 ms with message pumping before closing, so the form is visible
                ' briefly even on a fast reply.
                DoEventsAndChill(300)
                objMessagerForm.Close()
                objMessagerForm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Both radio buttons feed this handler. "All" checks every file and keeps the list disabled so
    ''' nothing can be unchecked; "Choose" re-enables it for manual selection.
    ''' </summary>
    Private Sub SelectOutlookFilesBySimpleOptionSelected() Handles optSimpleOutlookAll.CheckedChanged, optSimpleOutlookChoose.CheckedChanged
        Me.lvwSimpleOutlookFiles.Enabled = False
        If Me.optSimpleOutlookAll.Checked Then
            For Each itm As ListViewItem In Me.lvwSimpleOutlookFiles.Items
                itm.Checked = True
            Next
        ElseIf Me.optSimpleOutlookChoose.Checked Then
            Me.lvwSimpleOutlookFiles.Enabled = True
        End If
    End Sub

    Private Sub TellEngineToDownloadNewVersion()
        Dim strScheduleVersion As String = MessageTranslator.CreateVersionUpdateRequest("")
        ' Uses the SendMessage overload without an ID or date, so unlike the email update no
        ' EventTransmissions record is created.
        IONengine.SendMessage(strScheduleVersion)
    End Sub

End Class
