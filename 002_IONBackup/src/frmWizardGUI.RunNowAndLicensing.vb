' Handles the Run Now tab, the incoming-transfers list, the job-name combo, the licensing tab and
' the settings Save button of the wizard form. User actions become text messages built by the
' Create...Request helpers and sent through IONengine.SendMessage. The licensing handlers then
' block in WaitForReplyFromIONengine behind a frmProgress window until the matching reply arrives.
' Per-job state is shared through m_colJobProcessingStats, keyed by job name, and license and
' station data through m_objGlobalSettings. Starting a job sends no message; it sets RunNow on the
' job's database record and saves it. Every event handler here logs any exception through
' g_objLogger and then passes it to DisplayAndHandleException.
Imports System.Windows.Forms
Imports System.IO
Imports ION_Engine.MessageTranslator
Imports ION_Backup_Functions
Imports System
Imports System.Data.SqlClient

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Adding the Stations tab to the tab control starts the station update timer with a one-second
    ''' interval. Adding any other tab leaves the timer as it is.
    ''' </summary>
    Private Sub tbcIO_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles tbcIO.ControlAdded
        Try
            ' A control with an empty name is ignored, so an unnamed control is never compared
            ' against the tab names.
            If e.Control.Name <> "" Then
                If e.Control.Name = tabStations.Name Then
                    m_tmrStationUpdate.Interval = 1000
                    m_tmrStationUpdate.Start()
                End If
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Removing the Run Now tab prunes the per-job stats of jobs that are not in progress.
    ''' </summary>
    Private Sub tbcIO_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles tbcIO.ControlRemoved
        Dim intIndex As Integer
        Try
            If e.Control.Name <> "" Then
                If e.Control.Name = tabRunNow.Name Then
                    ' The walk runs from the last index down to zero so that a removal only shifts
                    ' entries already checked. With three entries, removing index 1 moves the old
                    ' index 2 down, and that entry has already been visited.
                    intIndex = m_colJobProcessingStats.Count - 1
                    While intIndex >= 0
                        ' Only StoppedByUser, StoppedByError, Completed and Ready entries are
                        ' dropped. Entries in any other state, such as Paused, stay in the
                        ' collection so that a later resume can find them.
                        If m_colJobProcessingStats(intIndex).State = JobProcessingStats.JobProcessingStates.StoppedByUser Or m_colJobProcessingStats(intIndex).State = JobProcessingStats.JobProcessingStates.StoppedByError Or m_colJobProcessingStats(intIndex).State = JobProcessingStats.JobProcessingStates.Completed Or m_colJobProcessingStats(intIndex).State = JobProcessingStats.JobProcessingStates.Ready Then
                            m_colJobProcessingStats.Remove(intIndex)
                        End If
                        intIndex = intIndex - 1
                    End While
                ElseIf e.Control.Name = tabIncomingTransfers.Name Then
                End If
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)

        End Try
    End Sub

    ''' <summary>
    ''' Tells the engine which job the user is now looking at, based on the newly selected tab. Tabs
    ''' other than Run Now and Incoming Transfers send nothing.
    ''' </summary>
    Private Sub tbcIO_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbcIO.SelectedIndexChanged
        Try
            If Not (tbcIO.SelectedTab Is Nothing) Then
                If tbcIO.SelectedTab.Name = tabRunNow.Name Then
                    SendCurrentDisplayJobMessageToIONengine(cboRunNowJobName.Text)
                ElseIf tbcIO.SelectedTab.Name = tabIncomingTransfers.Name Then
                    ' With no transfer selected, an empty job string is sent. Otherwise the first
                    ' selected item's Tag supplies the job identifier.
                    If lvwIncomingTransfers.SelectedItems.Count = 0 Then
                        SendCurrentDisplayJobMessageToIONengine("")
                    Else
                        SendCurrentDisplayJobMessageToIONengine(lvwIncomingTransfers.SelectedItems(0).Tag.ToString)
                    End If
                End If
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order: license expiry, then the engine connection, then a choice
    ''' between re-running a restore, resuming a paused job, or starting a job fresh. Each failed
    ''' check returns before any message is sent.
    ''' </summary>
    Private Sub btnRunNowStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbRunNowStart.Click
        Dim objJob As Job
        Dim dr As DialogResult

        Try
            If IsLicenseExpired() Then
                MessageBox.Show("Cannot start job because license is currently expired", "Uh-oh", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If

            If IONengine.Connected = False Then
                MessageBox.Show("The communication with the ION engine has been broken.  Please restart ION.", "Argh", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' Restore mode is recognised by the combo showing "Restore" while disabled. The
            ' confirmation box defaults to No, so pressing Enter does not re-run the restore.
            If cboRunNowJobName.Text = "Restore" And cboRunNowJobName.Enabled = False Then
                dr = MessageBox.Show("Do you really want to run the restore again?", "No way", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If dr = DialogResult.Yes Then
                    ' A restore type containing "local" in any letter case restarts the backup
                    ' restore; any other text restarts the transfer restore.
                    If txtRestoreBackupType.Text.ToLower.Contains("local") Then
                        StartRestoreOfBackup()
                    Else
                        StartRestoreOfTransfer()
                    End If
                End If
            Else
                ' AndAlso keeps the collection from being indexed by a job name it does not
                ' contain. A Paused entry makes Start act as Resume, which pairs with the Pause
                ' button.
                If m_colJobProcessingStats.Contains(cboRunNowJobName.Text) AndAlso m_colJobProcessingStats(cboRunNowJobName.Text).State = JobProcessingStats.JobProcessingStates.Paused Then
                    ' This is a resume
                    ' Create the message and send it to the IONEngine
                    ' ------------------------------
                    IONengine.SendMessage(CreateJobResumeRequest(cboRunNowJobName.Text))
                Else
                    ' Prepare Text
                    ' -------------
                    upbRunNowStart.Enabled = False
                    ' The job is looked up by its display name. KickOffJob then loads it again by
                    ' ID and runs its own license and inactive checks.
                    objJob = New Job(m_rmsIONengine)
                    If objJob.SetByName(cboRunNowJobName.Text) = BaseObj.ReturnValue.Success Then
                        ' After the RunNow flag is saved, the engine is told which job is
                        ' displayed, so that its progress is reported to this view.
                        KickOffJob(objJob.ID)
                        SendCurrentDisplayJobMessageToIONengine(cboRunNowJobName.Text)
                    Else
                        Throw New Exception("Cannot start job because it's record cannot be found - " & objJob.ID & " - " & cboRunNowJobName.Text)
                    End If
                End If
            End If

            ' Lets the form repaint and process pending events before the handler returns.
            Application.DoEvents()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the transfer detail fields from the m_dtIncomingTransfers row whose ID matches the
    ''' selected item's Tag. With no selection or no matching row, the fields are reset.
    ''' </summary>
    Private Sub lvwIncomingTransfers_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwIncomingTransfers.SelectedIndexChanged
        Dim drTransfers() As DataRow
        Dim dr As DataRow
        Dim intProgress As Integer
        Dim lngElapsed As Long

        Try
            ' The Tag is placed straight into the DataTable.Select filter as "ID = <tag>", so it
            ' has to hold a value the filter accepts as an ID.
            If lvwIncomingTransfers.SelectedItems.Count > 0 Then
                ' get the corresponding data row for this Job ID
                drTransfers = m_dtIncomingTransfers.Select("ID = " & lvwIncomingTransfers.SelectedItems(0).Tag.ToString)
                If drTransfers.Length > 0 Then
                    dr = drTransfers(0)

                    'show the stats
                    txtIncomingTransferDestination.Text = dr.Item("Location").ToString
                    ' ETA is converted to Long and formatted by the same helper that formats the
                    ' elapsed seconds below.
                    txtIncomingTransferETA.Text = Formatter.GetDateTimePrettyString(CLng(dr.Item("ETA")))

                    ' The "#,##0" format adds group separators and drops decimals. For example,
                    ' 12345 becomes "12,345" under a culture that uses commas.
                    txtIncomingTransferFilesExpected.Text = String.Format("{0:#,##0}", CInt(dr.Item("Files Expected")))
                    txtIncomingTransferFilesReceived.Text = String.Format("{0:#,##0}", CInt(dr.Item("Files Received")))
                    txtIncomingTransferFilesFailed.Text = String.Format("{0:#,##0}", CInt(dr.Item("File Failures")))

                    txtIncomingTransferJobName.Text = dr.Item("Job Name").ToString

                    txtIncomingTransferSizeExpected.Text = Formatter.GetSizeFromByteCount(CLng(dr.Item("Size Expected")))
                    txtIncomingTransferSizeReceived.Text = Formatter.GetSizeFromByteCount(CLng(dr.Item("Size Received")))

                    txtIncomingTransferStartTime.Text = dr.Item("Start Time").ToString
                    ' Elapsed time is the number of whole seconds from the row's start time to
                    ' now. A transfer started 90 seconds ago yields 90.
                    lngElapsed = DateDiff(DateInterval.Second, CDate(dr.Item("Start Time")), DateTime.Now)
                    txtIncomingTransferTimeElapsed.Text = Formatter.GetDateTimePrettyString(lngElapsed)
                    txtIncomingTransferState.Text = dr.Item("State").ToString
                    ' The transfer rate column is treated as a byte count, and "/s" is appended to
                    ' show that it is per second.
                    txtIncomingTransferTransferRate.Text = Formatter.GetSizeFromByteCount(CLng(dr.Item("Transfer Rate"))) & "/s"

                    ' Set progress amounts on the progress bars
                    ' -------------------------------------------
                    intProgress = 0
                    ' The size check prevents a divide by zero, so a transfer with an expected
                    ' size of 0 shows 0% progress.
                    If CLng(dr.Item("Size Expected")) > 0 Then
                        ' The division gives a Double before scaling. For example, 750 of 1000
                        ' bytes gives 0.75 * 100 = 75, and 1 of 3 gives 33.33, which CInt rounds
                        ' to 33.
                        intProgress = CInt(CLng(dr.Item("Size Received")) / CLng(dr.Item("Size Expected")) * 100)
                    End If

                    ' Received bytes can exceed the expected size, for example 1200 of 1000 gives
                    ' 120. Values above the bar's Maximum are clamped so that setting Value does
                    ' not throw.
                    If intProgress > pbrIncomingTransferJobProgress.Maximum Then
                        pbrIncomingTransferJobProgress.Value = pbrIncomingTransferJobProgress.Maximum
                    Else
                        pbrIncomingTransferJobProgress.Value = intProgress
                    End If

                    ' File Progress is used directly as a bar value and is clamped to Maximum the
                    ' same way.
                    If CInt(dr.Item("File Progress")) > pbrIncomingTransferFileProgress.Maximum Then
                        pbrIncomingTransferFileProgress.Value = pbrIncomingTransferFileProgress.Maximum
                    Else
                        pbrIncomingTransferFileProgress.Value = CInt(dr.Item("File Progress"))
                    End If
                    dr = Nothing
                Else
                    ResetIncomingTransferStats()
                End If
            Else
                ResetIncomingTransferStats()
            End If

            ' Lets the updated fields and bars repaint right away.
            Application.DoEvents()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Runs each time the job list drops down and walks the combo items from last to first.
    ''' </summary>
    Private Sub cboExecuteNowJobName_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRunNowJobName.DropDown
        Dim intIndex As Integer

        Try
            ' Figure out which job to load up for this View category
            ' A loop is used here since the backwards loop is required for the delete
            ' ----------------------------------
            For intIndex = cboRunNowJobName.Items.Count - 1 To 0 Step -1
                ' The job currently shown in the combo is skipped, so its stats are never touched
                ' here.
                If cboRunNowJobName.Items(intIndex).ToString <> cboRunNowJobName.Text Then
                    If m_colJobProcessingStats.Contains(cboRunNowJobName.Items(intIndex).ToString) = False Then
                        ' This item in the list is being removed, so we no longer need it's data
                        ' -----------------------------------------
                        m_colJobProcessingStats.Remove(cboRunNowJobName.Items(intIndex).ToString)
                    End If
                End If
            Next

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Selecting a job tells the engine which job is displayed, then asks for fresh data through
    ''' the Refresh button handler.
    ''' </summary>
    Private Sub cboExecuteNowJobName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRunNowJobName.SelectedIndexChanged
        Try
            ' Send off any current selections
            ' ----------------------
            SendCurrentDisplayJobMessageToIONengine(cboRunNowJobName.Text)

            ' Force an update from the ION engine
            ' -------------------------------------
            If cboRunNowJobName.Text <> "Restore" And cboRunNowJobName.Text <> "" Then
                btnRunNowRefresh_Click(sender, e)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Only Evaluation licenses are tested for expiry; every other license type is reported as not
    ''' expired.
    ''' </summary>
    Private Function IsLicenseExpired() As Boolean
        If m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.Evaluation Then
            ' A negative day difference means the expiration date has passed. For example, an
            ' expiration three days ago gives -3, which counts as expired.
            If DateDiff(DateInterval.Day, DateTime.Now, m_objGlobalSettings.ExpirationDate) < 0 Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Starts a job by setting RunNow on its stored record and saving it. No message is sent to the
    ''' engine here.
    ''' </summary>
    Private Sub KickOffJob(ByVal intJobID As Integer)
        Dim objJob As Job

        ' The license is checked again here, so a job is not flagged while the license is expired.
        ' The failure is raised as an exception for the caller's Catch to report.
        If IsLicenseExpired() Then
            Throw New Exception("Cannot start job because license is currently expired")
        End If

        objJob = New Job(m_rmsIONengine)
        If objJob.SetByID(intJobID) = BaseObj.ReturnValue.Success Then
            ' Inactive jobs and missing records both throw, and in both cases RunNow is never
            ' saved.
            If objJob.Status = Job.JobStatuses.Inactive Then
                Throw New Exception("Job cannot be started because it is inactive")
            End If
            objJob.RunNow = True
            objJob.Save()
        Else
            Throw New Exception("Could not start job because Job does not exist")
        End If
    End Sub

    ''' <summary>
    ''' Pause only sends the request. Resuming is done through the Start button once the job's stats
    ''' show Paused.
    ''' </summary>
    Private Sub btnRunNowPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbRunNowPause.Click
        Try
            ' Disable the pause button to show that the request has been sent
            ' ----------------------------------------------
            upbRunNowPause.Enabled = False

            ' Create the message and send it to the IONEngine
            ' ------------------------------
            IONengine.SendMessage(CreateJobPauseRequest(cboRunNowJobName.Text))

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a marquee "Stopping job..." window with a 30-unit timeout and keeps it in
    ''' m_objMessagerForm. It then sends either a restore stop or a job stop, and disables the Stop
    ''' button in either case.
    ''' </summary>
    Private Sub btnStopJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbRunNowStop.Click
        Dim strStopRestoreMessage As String
        Dim strTextForRunNowStop As String
        Dim strStopJobMessage As String

        Try
            ' Send message to interrupt the restore
            ' ---------------------------------
            m_objMessagerForm = New frmProgress("Stopping job...")
            m_objMessagerForm.pbrProgress.Style = ProgressBarStyle.Marquee
            m_objMessagerForm.pbrProgress.Maximum = 30
            m_objMessagerForm.Timeout = 30
            m_objMessagerForm.Show(Me)

            If cboRunNowJobName.Text = "Restore" And cboRunNowJobName.Enabled = False Then
                ' In restore mode the combo's Tag holds the restore identifier, which is converted
                ' to Integer for the stop request.
                strStopRestoreMessage = CreateRestoreStopRequest(CInt(cboRunNowJobName.Tag))
                IONengine.SendMessage(strStopRestoreMessage)
            Else
                ' Create the message and send it to the IONEngine
                ' ------------------------------

                strTextForRunNowStop = ""
                If cboRunNowJobName.Text <> "" Then
                    strTextForRunNowStop = cboRunNowJobName.Text
                End If

                ' A stop request goes out only when a job name is present. An empty combo sends
                ' nothing, but the Stop button is still disabled.
                If strTextForRunNowStop <> "" Then
                    strStopJobMessage = CreateJobStopRequest(strTextForRunNowStop)
                    IONengine.SendMessage(strStopJobMessage)
                End If
            End If

            upbRunNowStop.Enabled = False

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' A station ID of 0 means the license is not assigned to any station. For example, ID 7 with a
    ''' blank given name, on a station other than this one, gives "Applied to Station ID 7".
    ''' </summary>
    Private Function GetStatusFromLicenseInfo(ByVal li As MessageTranslator.LicenseInfo) As String
        Dim strStatus As String

        If li.intStationID <> 0 Then
            If li.intStationID = m_objGlobalSettings.StationID Then
                strStatus = "Applied to this station"
            ElseIf li.strStationUserGivenName.Trim <> "" Then
                strStatus = "Applied to " & li.strStationUserGivenName
            Else
                strStatus = "Applied to Station ID " & li.intStationID.ToString
            End If
        Else
            strStatus = "Not Applied"
        End If

        Return strStatus
    End Function

    ''' <summary>
    ''' Fills lvwLicenses with one row per license that is either unassigned or assigned to this
    ''' station. The columns are status, type, backup, send, receive, monitor and expiration, and
    ''' each row's Tag holds the license ID.
    ''' </summary>
    Private Sub PopulateLicenseInfoIntoRegistrationListView(ByVal strFunID As String)
        Dim objPleaseWaitForm As frmProgress
        Dim objLicenseInfoReply As LicenseInfoReply
        Dim objMessageReply As RemoteStation.MessageReply
        Dim strMessage As String
        Dim objLicenseInfo As LicenseInfo
        Dim lviLicense As ListViewItem
        Dim strStatus As String

        objPleaseWaitForm = New frmProgress("Retrieve licensing info from Contoso Central...", 15)
        Try
            ' The request is sent before the wait window is shown. The reply is read only after a
            ' short pause.
            strMessage = CreateLicenseInfoRequest(strFunID)
            IONengine.SendMessage(strMessage)

            objPleaseWaitForm.Show(Me)
            DoEventsAndChill(50)

            ' Blocks until the engine posts a LicenseInfoReply. There is no Catch here, so any
            ' failure reaches the caller after the Finally block runs.
            objMessageReply = WaitForReplyFromIONengine(MessageTranslator.EventTypes.LicenseInfoReply)
            objLicenseInfoReply = GetLicenseInfoReply(objMessageReply.Message)
            objPleaseWaitForm.Close()

            ' Old rows are cleared first, and BeginUpdate then holds redrawing until EndUpdate
            ' runs in the Finally block.
            lvwLicenses.Items.Clear()
            lvwLicenses.BeginUpdate()

            For Each objLicenseInfo In objLicenseInfoReply.stcLicenseInfo
                ' Licenses bound to other stations are left out of the list.
                If objLicenseInfo.intStationID = 0 Or objLicenseInfo.intStationID = m_objGlobalSettings.StationID Then
                    strStatus = GetStatusFromLicenseInfo(objLicenseInfo)
                    lviLicense = lvwLicenses.Items.Add(strStatus)

                    ' The type text is compared in lower case so that the two known types get
                    ' readable names. Any other type is shown exactly as received.
                    If objLicenseInfo.strLicenseType.ToLower = "registeredworkstation" Then
                        lviLicense.SubItems.Add("Registered Workstation")
                    ElseIf objLicenseInfo.strLicenseType.ToLower = "registeredserver" Then
                        lviLicense.SubItems.Add("Registered Server")
                    Else
                        lviLicense.SubItems.Add(objLicenseInfo.strLicenseType.ToString)
                    End If

                    If objLicenseInfo.blnCanBackup Then
                        lviLicense.SubItems.Add("Yes")
                    Else
                        lviLicense.SubItems.Add("No")
                    End If

                    If objLicenseInfo.blnCanSend Then
                        lviLicense.SubItems.Add("Yes")
                    Else
                        lviLicense.SubItems.Add("No")
                    End If

                    If objLicenseInfo.blnCanReceive Then
                        lviLicense.SubItems.Add("Yes")
                    Else
                        lviLicense.SubItems.Add("No")
                    End If

                    If objLicenseInfo.blnCanMonitor Then
                        lviLicense.SubItems.Add("Yes")
                    Else
                        lviLicense.SubItems.Add("No")
                    End If

                    If objLicenseInfo.blnExpires Then
                        lviLicense.SubItems.Add(objLicenseInfo.dteExpiration.ToShortDateString)
                    Else
                        lviLicense.SubItems.Add("Doesn't Expire")
                    End If

                    lviLicense.Tag = objLicenseInfo.intLicenseID
                End If
            Next

            ' Columns are sized to their headers once all rows have been added.
            lvwLicenses.AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        Finally
            ' The Finally block ends the list update and closes the wait window even when the
            ' request or reply handling throws.
            lvwLicenses.EndUpdate()
            objPleaseWaitForm.Close()
            objPleaseWaitForm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Makes two round trips to the engine. The first fetches license info for the customer ID and
    ''' lets the user pick a license in frmSelectLicense. The second asks for that license to be
    ''' applied to this station.
    ''' </summary>
    Private Sub upbLicensingUpdateLicense_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbLicensingUpdateLicense.Click
        Dim objPleaseWaitForm As frmProgress
        Dim strMessage As String
        Dim objMessageReply As RemoteStation.MessageReply
        Dim objFrmSelectLicense As frmSelectLicense
        Dim objApplyLicenseReply As ApplyLicenseReply

        objPleaseWaitForm = New frmProgress("Retrieving license information from server...")
        Try
            Try
                strMessage = CreateLicenseInfoRequest(m_objGlobalSettings.FunID)
                IONengine.SendMessage(strMessage)

                objPleaseWaitForm.Show(Me)
                DoEventsAndChill(1000)

                objMessageReply = WaitForReplyFromIONengine(MessageTranslator.EventTypes.LicenseInfoReply)
                ' A reply of Nothing is treated as a timeout. The outer Finally closes the wait
                ' window on every path.
                If Not (objMessageReply Is Nothing) Then
                    objPleaseWaitForm.Close()

                    ' Now display the licenses in a new dialog
                    ' -------------------------------------------
                    objFrmSelectLicense = New frmSelectLicense()
                    objFrmSelectLicense.LicenseInfoReply = GetLicenseInfoReply(objMessageReply.Message)
                    ' Cancelling the dialog ends the handler without sending an apply request.
                    If objFrmSelectLicense.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        ' The frmSelectLicense dialog has the selected license ID
                        ' so we'll get that and try to apply it to this station

                        strMessage = CreateApplyLicenseRequest(m_objGlobalSettings.StationID, _
                              objFrmSelectLicense.SelectedLicenseID)
                        Me.IONengine.SendMessage(strMessage)

                        ' A new wait window replaces the variable's reference. The first window
                        ' has already been closed, so the Finally block closes this second one.
                        objPleaseWaitForm = New frmProgress("Attempting to apply license to this station...")
                        objPleaseWaitForm.Show(Me)
                        DoEventsAndChill(1000)
                        objMessageReply = WaitForReplyFromIONengine(MessageTranslator.EventTypes.ApplyLicenseReply)

                        If Not (objMessageReply Is Nothing) Then
                            objPleaseWaitForm.Close()

                            objApplyLicenseReply = GetApplyLicenseReply(objMessageReply.Message)

                            If objApplyLicenseReply.blnSuccess Then
                                MessageBox.Show("License successfully applied!  Information will now be validated and refreshed", _
                                    "Licensing", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                ' After a successful apply, registration and license state are
                                ' checked again before the tabs are rebuilt, so that the visible
                                ' tabs match the new license.
                                CheckIfStationIsRegisteredAndLicensed(True, True)
                                ShowTabsAccordingToLicensingAndRegistrationState()
                            Else
                                MessageBox.Show("Apply license failed!", "Licensing", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            End If
                        Else
                            MessageBox.Show("Request for license application timed info", "Request License Info", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                    End If
                Else
                    objPleaseWaitForm.Close()
                    MessageBox.Show("Request for license info timed info", "Request License Info", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

            Catch ex As Exception
                g_objLogger.Log(ex, "")
                DisplayAndHandleException(ex, True)
            End Try
        Finally
            objPleaseWaitForm.Close()
            objPleaseWaitForm = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Closes the licensing tab; any failure is logged and displayed like the other handlers.
    ''' </summary>
    Private Sub upbLicensingClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbLicensingClose.Click
        Try
            CloseTab(tabLicensing)

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Clears all license and registration fields after two confirmations, both defaulting to No.
    ''' It then saves the settings and returns the user to the customer ID tab.
    ''' </summary>
    Private Sub upbLicensingReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbLicensingReset.Click
        Dim objGlobalSettings As GlobalSettings
        Dim objEssentialSettings As EssentialSettings

        Try
            If MessageBox.Show("This will reset all of the licensing information, including your customer ID.  Are you sure that you wish to continue?", _
                "Reset", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            If MessageBox.Show("Are you sure?", _
                "Reset", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' The shared m_objGlobalSettings object is edited in place, so the cleared values are
            ' seen everywhere it is used, not only in this copy.
            objGlobalSettings = m_objGlobalSettings
            With objGlobalSettings
                ' Refresh runs before the fields are overwritten, and Save writes the cleared
                ' values back.
                .Refresh()
                .CanBackup = False
                .CanReceive = False
                .CanSend = False
                .AllowExchange = False
                .AllowSQLServer = False
                ' Expiration is set to 1 January 1900 together with LicenseExpires = False, so no
                ' reset license is counted as expiring.
                .ExpirationDate = #1/1/1900#
                .FunID = ""
                .LicenseExpires = False
                .LicenseState = GlobalSettings.LicenseStates.Unlicensed
                .LicenseType = 0
                .Monitored = False
                .RegistrationState = GlobalSettings.RegistrationStates.Unregistered
                .StationID = 0
                .UserGivenStationName = ""
                .Save()
            End With
            objGlobalSettings = Nothing

            objEssentialSettings = m_objEssentialSettings
            ' The essential settings object is saved as it stands. Nothing in it is changed here.
            objEssentialSettings.SaveSettings()
            objEssentialSettings = Nothing

            ShowTabCustomerID()
            MessageBox.Show("Licensing and Registration reset successfully completed!", "Reset", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first problem. It switches to that
    ''' field's settings tab, focuses the field, and does not save. SaveSettings runs only when
    ''' every check passes.
    ''' </summary>
    Private Sub upbSettingsSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbSettingsSave.Click
        Try
            If nudSettingsCommTimeout.Value = 0 Then
                MessageBox.Show("You must supply a value greater than zero for a timeout period", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tbcGlobalSettings.SelectedTab = tabGSAdvanced
                nudSettingsCommTimeout.Focus()

            ElseIf nudSettingsDBTimeout.Value = 0 Then
                MessageBox.Show("You must supply a value greater than zero for a timeout period", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tbcGlobalSettings.SelectedTab = tabGSAdvanced
                nudSettingsDBTimeout.Focus()

            ElseIf cboSettingsMinimizeButtonAction.Text.Trim = "" Then
                MessageBox.Show("You must choose a ""minimize"" button option", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tbcGlobalSettings.SelectedTab = tabGSGeneral
                cboSettingsMinimizeButtonAction.Focus()

            ElseIf chkGSThrottlingEnabled.Checked And nudGSThrottleSendLimit.Value = 0 Then
                MessageBox.Show("You must choose a value greater than zero for bandwidth throttling.", _
                "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                tbcGlobalSettings.SelectedTab = tabGSBandwidth
                nudGSThrottleSendLimit.Focus()

            Else
                SaveSettings()
                MessageBox.Show("Settings successfully updated!", "Save Settings", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Application.DoEvents()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub


End Class
