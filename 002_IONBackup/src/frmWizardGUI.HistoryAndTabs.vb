' Handles the wizard form's history-tab deletions for receive, backup and restore records, plus
' time formatting, tab visibility and transfer-rate helpers. Each delete method reads the IDs of
' the selected rows in dgvJobHistory, asks for confirmation twice and then refreshes the grid.
' Receive and backup deletions choose a path by station: when IONengine.StationID matches this
' machine's station ID, records are loaded and deleted one at a time behind a frmProgress window.
' Otherwise all IDs go in one request to the remote station, and the code waits for a matching
' reply for up to the row count times DbTimeout. The tab methods all work on tbcIO and remove
' pages from the last index down to the first.
Imports Microsoft.Win32
Imports System
Imports System.Net.Sockets
Imports System.Management
Imports System.IO
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports Dart.PowerTCP.Zip
Imports Dart.PowerTCP
Imports System.ServiceProcess

Imports ION_Backup.IONCommon
Imports ION_Engine.BaseObj

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Methods:  Histroy  "
    'Delete all database file(s) as well as the parent directory
    Private Sub DeleteSelectedReceiveRecordsFromHistoryTab()


#Region "Declarations"
        ' objProgress starts as Nothing so the Finally block can tell whether a progress window
        ' was ever created and still needs closing.
        Dim objProgress As frmProgress = Nothing
        Dim strMsgProceedWarning As String  'Used for the "are you sure?" and the "last message" messages boxes
        Dim strPluralModifier As String     'Used by the "are you sure?" messages boxes

        Dim strStationsInvolved As String
        Dim intCount As Integer
        Dim strMsgDone As String

        Dim objRR As ReceiveRecords
#End Region

        ' There is only a Try/Finally, so an exception not caught by the inner handlers reaches
        ' the caller; the Finally block still closes the progress window first.
        Try
            'Find out which recs have been selected for deletion
            strStationsInvolved = ""
            ' Builds one quoted "station : record ID" line per selected row. Only the single-row
            ' prompt uses this text; with several rows the prompt shows just the count, and with
            ' no rows it reads "delete the 0 jobs".
            For intCount = 0 To dgvJobHistory.SelectedRows.Count - 1
                strStationsInvolved += ControlChars.Quote & dgvJobHistory.SelectedRows.Item(intCount).Cells("Remote Station Name").Value.ToString & " : " & dgvJobHistory.SelectedRows.Item(intCount).Cells("Backup Record ID").Value.ToString & ControlChars.Quote & ControlChars.CrLf

            Next

            If dgvJobHistory.SelectedRows.Count = 1 Then
                strMsgProceedWarning = "Removing " & strStationsInvolved & " will completely erase it from the system, do you wish to continue?"
                strPluralModifier = "Are you really, really sure you want to DELETE " & strStationsInvolved & "?"
            Else
                strMsgProceedWarning = "You are about to delete the " & dgvJobHistory.SelectedRows.Count.ToString & " jobs you have seleceted, do you wish to continue?"
                strPluralModifier = "Are you really, really sure you want to DELETE these jobs?"
            End If
            ' Both confirmations default to the second button (No), so pressing Enter on either
            ' box cancels. Nothing is deleted, and the grid is not refreshed, unless both answers
            ' are Yes.
            If MessageBox.Show(strMsgProceedWarning, "Delete Job", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                If MessageBox.Show(strPluralModifier, "Sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    If dgvJobHistory.SelectedRows.Count = 1 Then
                        strMsgDone = "Receive operation successfully deleted and removed from system!"
                    Else
                        strMsgDone = "Receive operations successfully deleted and removed from system!"
                    End If

                    ' Records on this machine are deleted directly through the record objects. For
                    ' another station, the IDs are sent as a message and that station does the
                    ' deleting.
                    If IONengine.StationID = m_objGlobalSettingsThisMachine.StationID Then
                        'This registered IONserver is the local computer
                        objProgress = New frmProgress("Deleting selected receive jobs...", 0)    'Initialize the progress indicator
                        objProgress.Show(Me)
                        DoEventsAndChill(200)
                        ' Each record that is deleted without an exception advances the bar by
                        ' one, so any failure leaves the bar short of Maximum when the window
                        ' closes.
                        objProgress.pbrProgress.Maximum = dgvJobHistory.SelectedRows.Count
                        objRR = New ReceiveRecords()
                        ' The warning string is reused here to collect errors. If it is still
                        ' empty after the loop, every selected row was found and deleted, and the
                        ' success box is shown instead of the warning.
                        strMsgProceedWarning = ""
                        For intCount = 0 To dgvJobHistory.SelectedRows.Count - 1
                            ' SetByID loads the record for the row's ID. If it returns anything
                            ' other than Success, a "cannot be found" line is added and the loop
                            ' goes on to the next row.
                            If objRR.SetByID(CType(dgvJobHistory.SelectedRows(intCount).Cells("ID").Value, Integer)) = ReturnValue.Success Then
                                'Delete incoming transfer record
                                Try
                                    objProgress.lblMsg.Text = "Deleting record..."
                                    DoEventsAndChill(100)
                                    ' The record is deleted before its folder. A failure in the
                                    ' folder deletion is only logged and is not counted as an
                                    ' error. The information log line after it is written even if
                                    ' Directory.Delete threw.
                                    objRR.Delete()
                                    If Directory.Exists(objRR.Location) Then
                                        'The parent folder also needs to be deleted
                                        Try
                                            objProgress.lblMsg.Text = "Deleting folder..."
                                            DoEventsAndChill(50)
                                            ' The True argument deletes the folder recursively,
                                            ' including all files and subfolders under
                                            ' objRR.Location.
                                            Directory.Delete(objRR.Location, True)
                                        Catch exENotify As Exception
                                            'Take note but not matter enough to end the delete job
                                            g_objLogger.Log(exENotify)
                                        End Try
                                        g_objLogger.Log("Incoming transfer folder was deleted - " & objRR.Location, EventLogEntryType.Information)
                                    End If
                                    objProgress.pbrProgress.Value += 1
                                Catch exEDelete As Exception
                                    ' An exception from Delete adds one Cr-terminated line and
                                    ' skips the progress increment. The loop carries on with the
                                    ' next row.
                                    strMsgProceedWarning += "Error deleting receive operation - " & exEDelete.Message & ControlChars.Cr
                                End Try
                            Else
                                strMsgProceedWarning += "Receive operation cannot be found so it cannot be deleted.  ID = " & dgvJobHistory.SelectedRows(intCount).Cells("ID").Value.ToString & ControlChars.Cr
                            End If
                        Next
                        DoEventsAndChill(200)
                        objProgress.Close()
                        DoEventsAndChill(200)
                        If strMsgProceedWarning = "" Then
                            MessageBox.Show(strMsgDone, "Bang!", 0, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show(strMsgProceedWarning, "Uh oh", 0, MessageBoxIcon.Warning)
                        End If
                    Else
                        'This registered IONserver is not the local computer
                        objProgress = New frmProgress("Deleting incoming transfers...", dgvJobHistory.SelectedRows.Count * m_objEssentialSettings.DbTimeout)
                        ' The bar maximum and the wait budget both use the row count times
                        ' DbTimeout. For example, 3 rows with a DbTimeout of 30 give 90 for each.
                        objProgress.pbrProgress.Maximum = dgvJobHistory.SelectedRows.Count * m_objEssentialSettings.DbTimeout
                        objProgress.Show(Me)
                        DoEventsAndChill(300)
                        ' In VB the declared bound is the upper index, so Count - 1 gives exactly
                        ' one slot per selected row.
                        Dim intDeleteOperationIDs(dgvJobHistory.SelectedRows.Count - 1) As Integer
                        For intCount = 0 To dgvJobHistory.SelectedRows.Count - 1
                            intDeleteOperationIDs(intCount) = CType(dgvJobHistory.SelectedRows(intCount).Cells("ID").Value, Integer)
                            Application.DoEvents()
                        Next
                        ' All selected IDs go in one request, so the remote side reports a single
                        ' combined result, not one result per row.
                        Dim strSendMsg As String = MessageTranslator.CreateDeleteReceiveOperationsRequest(intDeleteOperationIDs)
                        ' The random transmission ID is sent with the message and passed to the
                        ' wait call, so that only a reply carrying the same ID is accepted.
                        Dim intRandomID As Integer = MessageTranslator.GetRandomTransmissionID
                        IONengine.SendMessage(strSendMsg, intRandomID, System.DateTime.Now)
                        ' The code treats Nothing as a timeout. In that case it cannot tell how
                        ' many records were deleted, so the message says some may have completed.
                        Dim objResponse As RemoteStation.MessageReply = WaitForReplyFromRemoteStation(IONengine, MessageTranslator.EventTypes.xoDeleteReceiveOperationsReply, intRandomID, dgvJobHistory.SelectedRows.Count * m_objEssentialSettings.DbTimeout)
                        DoEventsAndChill(200)
                        objProgress.Close()
                        DoEventsAndChill(200)
                        If objResponse Is Nothing Then
                            MessageBox.Show("The request has timed out, some delete operation may have completed.", "Delete", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            Dim objProcessed As MessageTranslator.xoDeleteJobOperationsReply = MessageTranslator.GetDeleteJobOperationsReply(objResponse.Message)
                            ' Success is shown only when the reported deleted count equals the
                            ' number of IDs sent. Otherwise the partial count is shown along with
                            ' the error text from the reply.
                            If objProcessed.intRecordsDeleted = intDeleteOperationIDs.Length Then
                                MessageBox.Show(strMsgDone, "Bang!", 0, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show(objProcessed.intRecordsDeleted & " out of " & intDeleteOperationIDs.Length & " jobs were successfully deleted.  The error encoutered are:" & ControlChars.Cr & ControlChars.Cr & objProcessed.strMsg, "Uh oh", 0, MessageBoxIcon.Warning)
                            End If
                        End If
                    End If
                    ' The grid is reloaded after either the local or the remote path, so rows that
                    ' were actually deleted disappear even when some deletions failed.
                    PopulateHistoryWithReceiveRecords()
                    Application.DoEvents()
                End If
            End If
        Finally
            ' On the normal path the window is already closed, and the Visible check skips a
            ' second Close. After an exception escapes while the window is open, it is closed
            ' here.
            If objProgress IsNot Nothing Then
                If objProgress.Visible Then
                    DoEventsAndChill(200)
                    objProgress.Close()
                    DoEventsAndChill(200)
                End If
                objProgress = Nothing
                Application.DoEvents()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds the path "&lt;current directory&gt;Logs\&lt;job ID&gt; - &lt;record ID&gt; [&lt;job
    ''' name&gt;]", appending directly to GetCurrentDirectory's result. For example, job 7, record
    ''' 42, named Nightly, gives "...Logs\7 - 42 [Nightly]". It throws if the record's job can no
    ''' longer be loaded.
    ''' </summary>
    Friend Shared Function GetTransferOperationFolderPath(ByVal objBR As BackupRecords) As String
        Dim objJ As New TransferJob
        If objJ.SetByID(objBR.JobID) = ReturnValue.Failed Then Throw New Exception("Job associated with Operation no longer exists [" & objBR.JobID.ToString & "]")

        Dim strLocation As String = GetCurrentDirectory()
        strLocation += "Logs\"
        strLocation = strLocation & objJ.ID & " - " & objBR.ID & " [" & objJ.Name & "]"
        Return strLocation
    End Function
    ''' <summary>
    ''' Follows the same confirm, local-or-remote and refresh sequence as the receive deletion.
    ''' Locally, it also removes each operation's folder, picked according to the job type.
    ''' </summary>
    Private Sub DeleteSelectedBackupRecordsFromHistoryTab()

#Region "Declarations"
        Dim objProgress As frmProgress = Nothing
        Dim strMsgProceedWarning As String  'Used for the "are you sure?" and the "last message" messages boxes
        Dim strPluralModifier As String     'Used by the "are you sure?" messages boxes

        Dim strStationsInvolved As String
        Dim intCount As Integer
        Dim strMsgDone As String

        Dim objBackupRecords As BackupRecords
#End Region

        Try
            'Find out which recs have been selected for deletion
            strStationsInvolved = ""
            For intCount = 0 To dgvJobHistory.SelectedRows.Count - 1
                ' Each line shows the row's job name and start time. As before, only the
                ' single-row prompt includes this list.
                strStationsInvolved += ControlChars.Quote & dgvJobHistory.SelectedRows.Item(intCount).Cells("Job Name").Value.ToString & " : " & dgvJobHistory.SelectedRows.Item(intCount).Cells("Start Time").Value.ToString & ControlChars.Quote & ControlChars.CrLf

            Next

            If dgvJobHistory.SelectedRows.Count = 1 Then
                strMsgProceedWarning = "Removing " & strStationsInvolved & " will completely erase it from the system, do you wish to continue?"
                strPluralModifier = "Are you really, really sure you want to DELETE " & strStationsInvolved & "?"
            Else
                strMsgProceedWarning = "You are about to delete the " & dgvJobHistory.SelectedRows.Count.ToString & " backups you have seleceted, do you wish to continue?"
                strPluralModifier = "Are you really, really sure you want to DELETE these backups?"
            End If
            If MessageBox.Show(strMsgProceedWarning, "Delete Job", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                If MessageBox.Show(strPluralModifier, "Sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    If dgvJobHistory.SelectedRows.Count = 1 Then
                        strMsgDone = "Job successfully deleted and removed from system!"
                    Else
                        strMsgDone = "Jobs successfully deleted and removed from system!"
                    End If

                    If IONengine.StationID = m_objGlobalSettingsThisMachine.StationID Then
                        'This registered IONserver is the local computer
                        objProgress = New frmProgress("Deleting jobs...", 0)    'Initialize the progress indicator
                        objProgress.Show(Me)
                        DoEventsAndChill(100)
                        objProgress.pbrProgress.Maximum = dgvJobHistory.SelectedRows.Count
                        ' The ID is read into a local variable so the same value can be used both
                        ' for loading and for the "cannot be found" message.
                        objBackupRecords = New BackupRecords(m_rmsIONengine)
                        strMsgProceedWarning = ""
                        For intCount = 0 To dgvJobHistory.SelectedRows.Count - 1
                            'Delete BR/JL assoc w/ folders since it exists locally
                            Dim intSelectedJobOpID As Integer = CType(dgvJobHistory.SelectedRows(intCount).Cells("ID").Value, Integer)
                            If objBackupRecords.SetByID(intSelectedJobOpID) = ReturnValue.Success Then
                                'Delete BR
                                Try
                                    objProgress.lblMsg.Text = "Deleting job record..."
                                    DoEventsAndChill(100)
                                    ' The record is deleted first, but its loaded fields (JobID,
                                    ' ID, Destination) are still read afterwards to locate the
                                    ' folder.
                                    objBackupRecords.Delete()
                                    'Delete operation folder - if it still exists
                                    Dim strOperationLocation As String
                                    Dim objJob As New Job(m_rmsIONengine)
                                    ' For a transfer job, the folder is the path under Logs. For
                                    ' any other job type, or when the job cannot be loaded, the
                                    ' record's Destination is used.
                                    If (objJob.SetByID(objBackupRecords.JobID) = ReturnValue.Success) AndAlso (objJob.Type = Job.JobTypes.Transfer) Then
                                        Try
                                            strOperationLocation = GetTransferOperationFolderPath(objBackupRecords)
                                        Catch exEfindFolder As Exception
                                            ' If building the path throws, the location becomes
                                            ' empty. Directory.Exists returns False for an empty
                                            ' string, so no folder is deleted, and the record
                                            ' deletion still counts as a success.
                                            strOperationLocation = ""
                                            g_objLogger.Log(exEfindFolder)
                                        End Try
                                    Else
                                        strOperationLocation = objBackupRecords.Destination
                                    End If
                                    If Directory.Exists(strOperationLocation) Then
                                        Try
                                            objProgress.lblMsg.Text = "Deleting job folder..."
                                            DoEventsAndChill(50)
                                            Directory.Delete(strOperationLocation, True)
                                        Catch exEdism As Exception
                                            g_objLogger.Log(exEdism)
                                            'Take note but not matter enough to end the delete job
                                        End Try
                                        ' This line is logged after the Try, so it appears even
                                        ' when Directory.Delete failed and the folder may still
                                        ' exist.
                                        g_objLogger.Log("Folder was deleted - " & strOperationLocation, EventLogEntryType.Information)
                                    End If
                                    objProgress.pbrProgress.Value += 1
                                Catch exEDelete As Exception
                                    strMsgProceedWarning += "Error deleting operation - " & exEDelete.Message & ControlChars.Cr
                                End Try
                            Else
                                strMsgProceedWarning += "Job operation cannot be found so it cannot be deleted.  ID = " & intSelectedJobOpID.ToString & ControlChars.Cr
                            End If
                        Next
                        DoEventsAndChill(200)
                        objProgress.Close()
                        DoEventsAndChill(200)
                        Application.DoEvents()
                        If strMsgProceedWarning = "" Then
                            MessageBox.Show(strMsgDone, "It's Gone", 0, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show(strMsgProceedWarning, "Uh oh", 0, MessageBoxIcon.Warning)
                        End If
                    Else
                        'This registered IONserver is not the local computer
                        objProgress = New frmProgress("Deleting jobs...", dgvJobHistory.SelectedRows.Count * m_objEssentialSettings.DbTimeout)
                        ' The row count times DbTimeout is used for both the bar maximum and the
                        ' reply wait, as in the receive path.
                        objProgress.pbrProgress.Maximum = dgvJobHistory.SelectedRows.Count * m_objEssentialSettings.DbTimeout
                        objProgress.Show(Me)
                        DoEventsAndChill(200)
                        Dim intDeleteOperationIDs(dgvJobHistory.SelectedRows.Count - 1) As Integer
                        For intCount = 0 To dgvJobHistory.SelectedRows.Count - 1
                            intDeleteOperationIDs(intCount) = CType(dgvJobHistory.SelectedRows(intCount).Cells("ID").Value, Integer)
                            Application.DoEvents()
                        Next
                        ' This path differs from the receive path in the request builder and in
                        ' the reply event type it waits for.
                        Dim strSendMsg As String = MessageTranslator.CreateDeleteJobOperationsRequest(intDeleteOperationIDs)
                        Dim intRandomID As Integer = MessageTranslator.GetRandomTransmissionID
                        IONengine.SendMessage(strSendMsg, intRandomID, System.DateTime.Now)
                        Dim objResponse As RemoteStation.MessageReply = WaitForReplyFromRemoteStation(IONengine, MessageTranslator.EventTypes.xoDeleteJobOperationsReply, intRandomID, dgvJobHistory.SelectedRows.Count * m_objEssentialSettings.DbTimeout)
                        DoEventsAndChill(200)
                        objProgress.Close()
                        DoEventsAndChill(200)
                        If objResponse Is Nothing Then
                            MessageBox.Show("The request has timed out, some delete operation may have completed.", "Delete", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            Dim objProcessed As MessageTranslator.xoDeleteJobOperationsReply = MessageTranslator.GetDeleteJobOperationsReply(objResponse.Message)
                            If objProcessed.intRecordsDeleted = intDeleteOperationIDs.Length Then
                                MessageBox.Show(strMsgDone, "Bang!", 0, MessageBoxIcon.Information)
                            Else
                                MessageBox.Show(objProcessed.intRecordsDeleted & " out of " & intDeleteOperationIDs.Length & " jobs were successfully deleted.  The error encoutered are:" & ControlChars.Cr & ControlChars.Cr & objProcessed.strMsg, "Uh oh", 0, MessageBoxIcon.Warning)
                            End If
                        End If

                    End If
                    ' The backup history is reloaded once both confirmations were accepted,
                    ' whether or not every deletion succeeded.
                    PopulateHistoryWithBackupRecords()
                End If
            End If
        Finally
            If objProgress IsNot Nothing Then
                If objProgress.Visible Then
                    DoEventsAndChill(200)
                    objProgress.Close()
                    DoEventsAndChill(200)
                End If
                objProgress = Nothing
                Application.DoEvents()
            End If
        End Try
    End Sub
    'Just remove record from database.  Don't actually delete the data
    Private Sub DeleteSelectedRestoreRecordsFromHistoryTab()

#Region "Declarations"
        ' Removes restore-history records only; no folders or files are touched. There is no
        ' station check, so it always works through the local RestoreRecords object.
        Dim objProgress As frmProgress = Nothing
        Dim strMsgProceedWarning As String  'Used for the "are you sure?" and the "last message" messages boxes

        Dim intCount As Integer
        Dim strMsgDone As String

        Dim objRestoreRecords As RestoreRecords
#End Region

        Try
            ' The prompt does not list the selected rows; it only warns that files are left in
            ' place.
            strMsgProceedWarning = "This will only delete the restore history.  This will not delete any files.  Do you wish to continue?"
            If MessageBox.Show(strMsgProceedWarning, "Delete Job", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                If MessageBox.Show("You sure?", "Sure?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    strMsgDone = "Selected restore history deleted!"

                    objProgress = New frmProgress("Deleting restore history...", 0)    'Initialize the progress indicator
                    objProgress.Show(Me)
                    DoEventsAndChill(100)
                    ' The bar advances once for each record deleted without an exception, against
                    ' a maximum equal to the selected row count.
                    objProgress.pbrProgress.Maximum = dgvJobHistory.SelectedRows.Count
                    objRestoreRecords = New RestoreRecords(m_rmsIONengine)
                    strMsgProceedWarning = ""
                    For intCount = 0 To dgvJobHistory.SelectedRows.Count - 1
                        Dim intSelectedJobOpID As Integer = CType(dgvJobHistory.SelectedRows(intCount).Cells("ID").Value, Integer)
                        ' A row whose ID cannot be loaded adds a "cannot be found" line, and the
                        ' loop continues.
                        If objRestoreRecords.SetByID(intSelectedJobOpID) = ReturnValue.Success Then
                            Try
                                DoEventsAndChill(100)
                                objRestoreRecords.Delete()
                                objProgress.pbrProgress.Value += 1
                            Catch exEDelete As Exception
                                strMsgProceedWarning += "Error deleting operation - " & exEDelete.Message & ControlChars.Cr
                            End Try
                        Else
                            strMsgProceedWarning += "Job operation cannot be found so it cannot be deleted.  ID = " & intSelectedJobOpID.ToString & ControlChars.Cr
                        End If
                    Next
                    DoEventsAndChill(200)
                    objProgress.Close()
                    DoEventsAndChill(200)
                    Application.DoEvents()
                    If strMsgProceedWarning = "" Then
                        MessageBox.Show(strMsgDone, "It's Gone", 0, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(strMsgProceedWarning, "Uh oh", 0, MessageBoxIcon.Warning)
                    End If

                    ' The restore history is reloaded after the result box, whether or not every
                    ' deletion succeeded.
                    PopulateHistoryWithRestoreRecords()
                End If
            End If
        Finally
            If objProgress IsNot Nothing Then
                If objProgress.Visible Then
                    DoEventsAndChill(200)
                    objProgress.Close()
                    DoEventsAndChill(200)
                End If
                objProgress = Nothing
                Application.DoEvents()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Uses only the first selected row, so it expects at least one selected row. The SetByID
    ''' result is not checked; the viewer opens with whatever the record object holds.
    ''' </summary>
    Private Sub ViewReceiveOperation()
        'Determine receive record id
        Dim intReceiveOperationID As Integer = CType(dgvJobHistory.SelectedRows.Item(0).Cells("ID").Value.ToString, Integer)
        Dim objRR As New ReceiveRecords(m_rmsIONengine)
        objRR.SetByID(intReceiveOperationID)
        Dim objV As New frmJobViewer(m_rmsIONengine)
        objV.ShowDialog(Me, objRR)
    End Sub
#End Region

#Region "Methods:  File-based Jobs"
#Region "Methods:  ByTime"
    ''' <summary>
    ''' Splits a number of seconds into hours, minutes and seconds. General mode gives words and
    ''' Exact mode gives "HH:MM:SS". For example, 3725 gives 1 hour, 125 left, 2 minutes and 5
    ''' seconds: General returns "1 hour 2 minutes " and Exact returns "01:02:05". Any other mode
    ''' returns an empty string.
    ''' </summary>
    Private Function ConvertSecondsToTime(ByVal dblSeconds As Double, ByVal enmTimeFormat As TimeEstimateModes) As String
        Dim strReturnString As String
        Dim sngModulus As Double
        Dim intHours As Integer
        Dim intMinutes As Integer
        Dim intSeconds As Integer

        strReturnString = ""

        intHours = 0
        intMinutes = 0
        intSeconds = 0

        ' Values of 59 or less skip both divisions. Values from 60 to 3599 skip the hour step.
        If dblSeconds > 59 Then
            If dblSeconds > 3599 Then
                intHours = Fix(dblSeconds / 3600)
                sngModulus = dblSeconds Mod 3600

                If sngModulus > 59 Then
                    intMinutes = Fix(sngModulus / 60)
                Else
                    intMinutes = 0
                End If

                ' Mod on a Double keeps fractions, so the result is truncated before it is assigned
                ' to an Integer.
                intSeconds = Fix(dblSeconds Mod 60)
            Else
                intMinutes = Fix(dblSeconds / 60)
                intSeconds = Fix(dblSeconds Mod 60)
            End If
        Else
            ' Assigning a Double to an Integer here rounds rather than truncates, unlike the Fix
            ' calls in the branches above.
            intSeconds = dblSeconds
        End If

        If enmTimeFormat = TimeEstimateModes.General Then
            If intHours > 0 Then
                If intHours = 1 Then
                    strReturnString = intHours.ToString & " hour "
                Else
                    strReturnString = intHours.ToString & " hours "
                End If
            End If

            If intMinutes > 0 Then
                If intMinutes = 1 Then
                    strReturnString = strReturnString & intMinutes & " minute "
                Else
                    strReturnString = strReturnString & intMinutes & " minutes "
                End If
            End If

            ' Seconds appear only when no hours or minutes were written, so the General text never
            ' has more than two units. Zero seconds gives an empty string in General mode and
            ' "00:00:00" in Exact mode.
            If intSeconds > 0 And strReturnString = "" Then
                If intSeconds = 1 Then
                    strReturnString = strReturnString & intSeconds & " second "
                Else
                    strReturnString = strReturnString & intSeconds & " seconds "
                End If
            End If
        ElseIf enmTimeFormat = TimeEstimateModes.Exact Then
            strReturnString = Format(intHours, "00") & ":"
            strReturnString = strReturnString & Format(intMinutes, "00") & ":"
            strReturnString = strReturnString & Format(intSeconds, "00")
        End If

        Return strReturnString
    End Function

#End Region
#End Region

#Region "Methods:  Showing and Hiding Stuff"

    ''' <summary>
    ''' The order of the checks matters. Full access needs both a Registered or DisconnectPending
    ''' registration and a Licensed state, and leaves only the Welcome tab. An unregistered or
    ''' unlicensed state is caught before Expired or DisconnectHold is tested. Any combination left
    ''' over shows a warning and changes no tabs.
    ''' </summary>
    Private Sub ShowTabsAccordingToLicensingAndRegistrationState()
        If (m_objGlobalSettings.RegistrationState = GlobalSettings.RegistrationStates.Registered Or m_objGlobalSettings.RegistrationState = GlobalSettings.RegistrationStates.DisconnectPending) And m_objGlobalSettings.LicenseState = GlobalSettings.LicenseStates.Licensed Then
            'Everything will be unlocked
            ShowTabWelcome()
        ElseIf m_objGlobalSettings.RegistrationState = GlobalSettings.RegistrationStates.Unregistered Or m_objGlobalSettings.LicenseState = GlobalSettings.LicenseStates.Unlicensed Then
            'All tabs will be locked
            ShowTab(tabLicensing, True)
        ElseIf m_objGlobalSettings.LicenseState = GlobalSettings.LicenseStates.Expired Then
            ShowTab(tabLicensing, True)     'Let him register license again to renew the license

            ' Shows an expired-license warning in addition to opening the licensing tab.
            MessageBox.Show("Your license is expired.  Please contact TalroTix to obtain a full registered copy", "Expired License", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf m_objGlobalSettings.RegistrationState = GlobalSettings.RegistrationStates.DisconnectHold Then
            'Bring him to the customer id wiz
            ShowTab(tabLicensing, True)
        Else
            MessageBox.Show("Unexpected instance in [ShowTabsAccordingToLicensingAndRegistrationState]", "Whoops", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Removal goes from the last index down to 0, so removing a page never shifts the index of a
    ''' page not yet visited.
    ''' </summary>
    Private Sub HideAllTabs()
        Dim intCount As Integer

        'Remove all tabs
        ' No page is selected while they go: Mono otherwise reads the removed selected page when the
        ' focus leaves it.
        tbcIO.SelectedIndex = -1
        For intCount = tbcIO.TabCount - 1 To 0 Step -1
            tbcIO.TabPages.Remove(tbcIO.TabPages.Item(intCount))
        Next
    End Sub

    ''' <summary>
    ''' Welcome is selected first, and DoEvents lets that selection change run before the other
    ''' pages are removed around it.
    ''' </summary>
    Private Sub HideAllTabsExceptWelcome()
        Dim intCount As Integer

        'Remove all tabs
        If tbcIO.TabPages.Contains(tabWelcome) Then
            tbcIO.SelectedTab = tabWelcome
            Application.DoEvents()
        End If
        For intCount = tbcIO.TabCount - 1 To 0 Step -1
            ' Pages are matched by Name, not by reference, so any page sharing the Welcome page's
            ' name is also kept.
            If tbcIO.TabPages.Item(intCount).Name <> tabWelcome.Name Then
                tbcIO.TabPages.Remove(tbcIO.TabPages.Item(intCount))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps Welcome and the given page, matched by Name. It only removes pages; it never adds a
    ''' missing one.
    ''' </summary>
    Private Sub HideAllTabsExceptWelcomeAnd(ByVal tab As TabPage)
        Dim intCount As Integer

        For intCount = tbcIO.TabCount - 1 To 0 Step -1
            If tbcIO.TabPages.Item(intCount).Name <> tabWelcome.Name And tbcIO.TabPages.Item(intCount).Name <> tab.Name Then
                tbcIO.TabPages.Remove(tbcIO.TabPages.Item(intCount))
            End If
        Next
    End Sub

    ''' <summary>
    ''' The two-page version of the same filter; a page is removed only when its name matches none
    ''' of the three.
    ''' </summary>
    Private Sub HideAllTabsExceptWelcomeAnd(ByVal tab1 As TabPage, ByVal tab2 As TabPage)
        Dim intCount As Integer

        For intCount = tbcIO.TabCount - 1 To 0 Step -1
            If tbcIO.TabPages.Item(intCount).Name <> tabWelcome.Name And tbcIO.TabPages.Item(intCount).Name <> tab1.Name And tbcIO.TabPages.Item(intCount).Name <> tab2.Name Then
                tbcIO.TabPages.Remove(tbcIO.TabPages.Item(intCount))
            End If
        Next
    End Sub


    ''' <summary>
    ''' Clears every page, then adds Welcome, so Welcome ends up as the only tab.
    ''' </summary>
    Private Sub ShowTabWelcome()
        HideAllTabs()

        tbcIO.TabPages.Add(tabWelcome)
    End Sub

    ''' <summary>
    ''' A missing page is appended at the end of tbcIO. A page already present keeps its position
    ''' and is only selected when blnGiveFocus is True.
    ''' </summary>
    Private Sub ShowTab(ByVal tabToShow As TabPage, ByVal blnGiveFocus As Boolean)
        If Not tbcIO.TabPages.Contains(tabToShow) Then
            tbcIO.TabPages.Add(tabToShow)
        End If
        If blnGiveFocus Then tbcIO.SelectedTab = tabToShow
    End Sub

    ''' <summary>
    ''' The two overloads differ only in the job type and the initializer they call. Both make sure
    ''' the Run Now page exists and is selected before it is filled.
    ''' </summary>
    Private Sub ShowAndInitializeExecuteNowTab(ByVal objJob As BackupJob)
        If Not tbcIO.TabPages.Contains(tabRunNow) Then
            tbcIO.TabPages.Add(tabRunNow)
        End If

        tbcIO.SelectedTab = tabRunNow

        InitializeExecuteNowTabWithBackupJob(objJob)
    End Sub

    Private Sub ShowAndInitializeExecuteNowTab(ByVal objJob As TransferJob)
        If Not tbcIO.TabPages.Contains(tabRunNow) Then
            tbcIO.TabPages.Add(tabRunNow)
        End If

        tbcIO.SelectedTab = tabRunNow

        InitializeExecuteNowTabWithTransferJob(objJob)
    End Sub

    Private Sub HideTabMonitor()
        ' Removal is delegated to CloseTab with the stations page.
        CloseTab(tabStations)
    End Sub

    ''' <summary>
    ''' Leaves the registration page as the only tab, and moves its inner tab control back to the
    ''' first step.
    ''' </summary>
    Private Sub ShowTabCustomerID()
        HideAllTabs()

        tbcIO.TabPages.Add(tabRegistration)
        tbcRegistration.SelectedTab = tabRegistrationStep1


    End Sub

    Private Sub ToggleWhatToBackupTabAppearance()
    End Sub

#End Region

#Region "Methods:  GUI Support"

    ''' <summary>
    ''' Converts bytes to kilobytes by dividing by 1024. Past one second it divides by TotalSeconds;
    ''' otherwise it divides by whole elapsed milliseconds over 1000. For example, 2048 bytes at 500
    ''' ms gives 2 / 0.5 = 4. At 0 ms, the floating division yields infinity, or NaN for zero bytes,
    ''' instead of throwing.
    ''' </summary>
    Private Function CalculateKilobytesPerSecond(ByVal lngBytesReceived As Long, ByVal stpTimer As Stopwatch) As Single
        Dim sngReturnValue As Single
        sngReturnValue = 0

        If stpTimer.Elapsed.TotalSeconds > 1 Then
            sngReturnValue = CType(((lngBytesReceived / 1024) / stpTimer.Elapsed.TotalSeconds), Single)
        Else
            sngReturnValue = CType(lngBytesReceived / 1024 / (stpTimer.ElapsedMilliseconds / 1000), Single)
        End If

        Return sngReturnValue
    End Function

    Private Function CalculateKilobytesPerSecond(ByVal lngBytesReceived As Long, ByVal lngElapsedSeconds As Long) As Single
        Dim sngReturnValue As Single
        sngReturnValue = 0

        ' VB's / operator divides as Double, so zero elapsed seconds gives infinity, or NaN for
        ' zero bytes, instead of an exception. For example, 1048576 bytes over 8 seconds gives
        ' 128.
        sngReturnValue = CType(lngBytesReceived / 1024 / lngElapsedSeconds, Single)

        Return sngReturnValue
    End Function

    Private Sub ResetIncomingTransferStats()
        txtIncomingTransferETA.Clear()
        txtIncomingTransferFilesExpected.Clear()
        txtIncomingTransferFilesReceived.Clear()
        txtIncomingTransferStartTime.Clear()
        txtIncomingTransferJobName.Clear()
        txtIncomingTransferTransferRate.Clear()
        txtIncomingTransferSizeExpected.Clear()
        txtIncomingTransferSizeReceived.Clear()
        ' Both the text and the Tag of the received-size and elapsed-time boxes are cleared, so
        ' anything that reads these Tags starts again from 0.
        txtIncomingTransferSizeReceived.Tag = 0
        txtIncomingTransferTimeElapsed.Clear()
        txtIncomingTransferTimeElapsed.Tag = 0
        ' Value is set to 0 before Maximum is set to 100, so the value stays within range whatever
        ' maximum the bar had before.
        pbrIncomingTransferJobProgress.Value = 0
        pbrIncomingTransferJobProgress.Maximum = 100
        pbrIncomingTransferFileProgress.Value = 0
        pbrIncomingTransferFileProgress.Maximum = 100
    End Sub

#End Region

End Class
