Imports ION_Backup.LocalComputer
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports ION_Backup.ProcessManagement
Imports ION_Backup.Shared
Imports ION_Engine.EventTransmissions
Imports System.Net
Imports System.Xml.XPath

Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Private Methods"

    ''' <summary>
    ''' Routes one incoming XML message by its event type. Replies that a caller is waiting for are
    ''' queued through UpdateRepliesCollection, where WaitForReplyFromRemoteStation and
    ''' WaitForReplyFromIONengine poll for them. Notifications go straight to handlers that update
    ''' the form. A few requests (suspend, hibernate, take control, restart) are acted on at once.
    ''' objRemoteStation is dereferenced in the transfer branches and in Case Else, so it must not
    ''' be Nothing there.
    ''' </summary>
    Private Sub DecipherMessage(ByVal strXML As String, _
                                ByVal intTransmissionID As Int32, _
                                ByVal objRemoteStation As RemoteStation, _
                                ByVal dteDateInitiated As Date)
        Dim enmMessageType As MessageTranslator.EventTypes

        ' Only the type read from the XML picks the branch. A type with no Case below is only
        ' logged by Case Else.
        enmMessageType = MessageTranslator.DetermineMessageType(strXML)

        ' Lets pending window messages run before dispatch so the form stays responsive. Because
        ' events can be handled inside DoEvents, this method can be entered again before this call
        ' finishes.
        Application.DoEvents()
        Select Case enmMessageType
            ' Confirmations are dropped here. WaitForTransmissionConfirmation learns of them from
            ' the transmission record's Status, not from the replies collection.
            Case MessageTranslator.EventTypes.TransmissionConfirmation
                Exit Sub
            Case MessageTranslator.EventTypes.ServerAuthenticationReply
                Call UpdateRepliesCollection(strXML, enmMessageType, objRemoteStation, Date.Now(), intTransmissionID)
            ' Plain replies to request/reply exchanges. Nothing is shown; the message is only
            ' queued until a waiting caller removes it by type, or by type and transmission ID.
            Case MessageTranslator.EventTypes.ApplyLicenseReply, MessageTranslator.EventTypes.LicenseInfoReply, MessageTranslator.EventTypes.ValidateFunIDReply, MessageTranslator.EventTypes.RegistrationReply, MessageTranslator.EventTypes.ListenerTestReply, _
                 MessageTranslator.EventTypes.dbNonQueryReply, MessageTranslator.EventTypes.dbQueryReply, MessageTranslator.EventTypes.dbScalarReply, MessageTranslator.EventTypes.dbUpdateReply, MessageTranslator.EventTypes.dbUpdateGlobalSettingsReply, _
                 MessageTranslator.EventTypes.xoDrivesReply, MessageTranslator.EventTypes.xoGetSubFolderAndFilesReply, MessageTranslator.EventTypes.xoGetFolderSizeReply, MessageTranslator.EventTypes.xoGetFileSizeReply, MessageTranslator.EventTypes.xoEngineStopReply, MessageTranslator.EventTypes.xoRemoteAccessAuthorizationReply, MessageTranslator.EventTypes.xoDeleteJobOperationsReply, MessageTranslator.EventTypes.xoDeleteReceiveOperationsReply, MessageTranslator.EventTypes.xoPathExistsReply, MessageTranslator.EventTypes.xoTransferOperationFolderReply, MessageTranslator.EventTypes.xoSQLAvailableInstancesReply, MessageTranslator.EventTypes.xoSQLDatabasesReply, MessageTranslator.EventTypes.xoSQLokReply, MessageTranslator.EventTypes.xoOutlookStorePathsReply, MessageTranslator.EventTypes.xoTakeControlReply, MessageTranslator.EventTypes.xoExchangeStorageGroupsReply, _
                 MessageTranslator.EventTypes.rsInitiateRestoreReply, MessageTranslator.EventTypes.StationIPupdateConfirmation
                Call UpdateRepliesCollection(strXML, enmMessageType, objRemoteStation, Date.Now(), intTransmissionID)
            Case MessageTranslator.EventTypes.UpdateDownloadProgress
                ' Handled directly and not queued, so no caller can wait for this message; the
                ' same holds for every branch that calls a Handle method without
                ' UpdateRepliesCollection.
                Call HandleUpdateDownloadProgress(strXML)
            Case MessageTranslator.EventTypes.IONSuspendRequest
                ' Passing True for force suspends without asking running applications, and False
                ' keeps wake events enabled. The hibernate branch below uses the same arguments.
                Call Application.SetSuspendState(PowerState.Suspend, True, False)
            Case MessageTranslator.EventTypes.IONHibernateRequest
                Call Application.SetSuspendState(PowerState.Hibernate, True, False)
            Case MessageTranslator.EventTypes.xoTakeControlRequest
                ' Acted on at once. The request is neither queued nor answered in this method.
                Call TakeControlOfLocalEngine()
            Case MessageTranslator.EventTypes.VersionDownloadedReply
                ' Queued for a waiter and also reflected on the form. The update button shows only
                ' when blnUpdateDownloaded is True, its Tag keeps the version string, and the
                ' download progress bar is hidden in both cases.
                Call UpdateRepliesCollection(strXML, enmMessageType, objRemoteStation, Date.Now(), intTransmissionID)

                With MessageTranslator.GetVersionDownloadedReply(strXML)
                    Me.upbUpdateAvailable.Visible = .blnUpdateDownloaded
                    Me.upbUpdateAvailable.Tag = .strVersion
                    Me.pbrDownloadingUpdate.Visible = False
                End With

            Case MessageTranslator.EventTypes.VersionUpdateReply
                With MessageTranslator.GetVersionUpdateReply(strXML)

                End With

            Case MessageTranslator.EventTypes.VersionAvailableReply

                With MessageTranslator.GetVersionAvailableReply(strXML)
                End With
                Call UpdateRepliesCollection(strXML, enmMessageType, objRemoteStation, Date.Now(), intTransmissionID)

            Case MessageTranslator.EventTypes.jbPauseRequest
                Call HandleJobPauseRequest(strXML)
            Case MessageTranslator.EventTypes.jbResumeRequest
                Call HandleJobResumeRequest(strXML)

            Case MessageTranslator.EventTypes.TransferFileChunk
                ' Chunk, completion and stop handlers get only the sender's StationID. The
                ' initiation reply handler gets the whole RemoteStation.
                Call HandleTransferFileChunkMessage(strXML, objRemoteStation.StationID)
            Case MessageTranslator.EventTypes.TransferInitiationReply
                Call HandleTransferInitiationReply(strXML, objRemoteStation)
            Case MessageTranslator.EventTypes.TransferCompletion
                Call HandleTransferCompletionMessage(strXML, objRemoteStation.StationID)
            Case MessageTranslator.EventTypes.TransferStoppedByUserNotification
                Call HandleTransferStoppedByRemoteStationUser(strXML, objRemoteStation.StationID)
                ' The stop is handled first and only then is the station disconnected, so the
                ' handler runs while the connection is still open.
                objRemoteStation.Disconnect()
            Case MessageTranslator.EventTypes.TransferStoppedByErrorNotification
                Call HandleTransferStoppedByRemoteStationError(strXML, objRemoteStation.StationID)
                objRemoteStation.Disconnect()

            Case MessageTranslator.EventTypes.RemoteStationsReply
                With MessageTranslator.GetRemoteStationsReply(strXML)
                End With
                ' Queued before the handler runs, so a waiter gets the reply even if
                ' HandleRemoteStationReply throws. The handler's exceptions are logged and go no
                ' further, which keeps them away from whoever called DecipherMessage.
                Call UpdateRepliesCollection(strXML, enmMessageType, objRemoteStation, Date.Now(), intTransmissionID)
                'Just in case 
                Try
                    Call HandleRemoteStationReply(strXML)
                Catch ex As Exception
                    Call g_objLogger.Log(ex, "")
                End Try

            Case MessageTranslator.EventTypes.jbCompletedNotification
                Call HandleJobCompletedMessage(strXML)
            Case MessageTranslator.EventTypes.jbStartedNotification
                Call HandleJobStartedMessage(strXML)
            Case MessageTranslator.EventTypes.jbStateChangedNotification
                Call HandleJobStateChangedMessage(strXML)

            Case MessageTranslator.EventTypes.jbExchangeBackupCompleteNotification
                Call HandleExchangeCompletedNotification(strXML)
            Case MessageTranslator.EventTypes.jbExchangeBackupErrorNotification
                Call HandleExchangeStoppedByErrorNotification(strXML)
            Case MessageTranslator.EventTypes.jbExchangeBackupStartNotification
                Call HandleExchangeStartedNotification(strXML)

            Case MessageTranslator.EventTypes.jbFileCopyProgressNotification
                Call HandleFileCopyProgress(strXML)
            Case MessageTranslator.EventTypes.jbFilePreProcessNotification
                Call HandleFilePreProcess(strXML)
            Case MessageTranslator.EventTypes.jbFileProcessedNotification
                Call HandleFileProcessed(strXML)
            Case MessageTranslator.EventTypes.jbAllJobStatsReply
                Call HandleAllJobStatsReply(strXML)
            Case MessageTranslator.EventTypes.jbFileRetrievedForProcessingNotification
                Call HandleFileRetrievedForProcessing(strXML)
            Case MessageTranslator.EventTypes.jbInitialDataPostedNotification
                Call HandleInitialDataPosted(strXML)
            Case MessageTranslator.EventTypes.jbSQLBackupAbortedNotification
                Call HandleSQLBackupAborted(strXML)
            Case MessageTranslator.EventTypes.jbSQLBackupCompleteNotification
                Call HandleSQLBackupCompleted(strXML)
            Case MessageTranslator.EventTypes.jbSQLBackupProgressNotification
                Call HandleSQLBackupProgress(strXML)
            Case MessageTranslator.EventTypes.jbSQLBackupStartNotification
                Call HandleSQLBackupStarted(strXML)
            Case MessageTranslator.EventTypes.jbSQLBackupErrorNotification
                Call HandleSQLBackupStoppedByError(strXML)

            Case MessageTranslator.EventTypes.jbStoppedByErrorNotification
                Call HandleJobStoppedByError(strXML)
            Case MessageTranslator.EventTypes.jbStoppedByUserNotification
                Call HandleJobStoppedByUser(strXML)

            Case MessageTranslator.EventTypes.rsStartedNotification
                Call HandleRestoreStartedNotification(strXML)
            Case MessageTranslator.EventTypes.rsCompletedNotification
                Call HandleRestoreCompletedMessage(strXML)
            Case MessageTranslator.EventTypes.rsStoppedByUserNotification
                Call HandleRestoreStoppedByUser(strXML)
            Case MessageTranslator.EventTypes.rsStoppedByErrorNotification
                Call HandleRestoreStoppedByError(strXML)
            Case MessageTranslator.EventTypes.rsFileCopyProgressNotification
                Call HandleRestoreFileCopyProgress(strXML)
            Case MessageTranslator.EventTypes.rsFilePreProcessNotification
                Call HandleRestoreFilePreProcess(strXML)
            Case MessageTranslator.EventTypes.rsFileProcessedNotification
                Call HandleRestoreFileProcessedNotification(strXML)
            Case MessageTranslator.EventTypes.rsFileRetrievedForProcessingNotification
                Call HandleRestoreFileRetrievedForProcessing(strXML)
            Case MessageTranslator.EventTypes.rsInitialDataPostedNotification
                Call HandleRestoreInitialDataPostedNotification(strXML)

            Case MessageTranslator.EventTypes.rsRemoteRestoreInitiationRequest
                Call HandleRemoteRestoreInitiationRequest(strXML)
            Case MessageTranslator.EventTypes.rsRemoteRestoreInitiationReply
                Call HandleRemoteRestoreInitiationReply(strXML)
            Case MessageTranslator.EventTypes.rsRemoteRestoreStoppedByError
                Call HandleRemoteRestoreStoppedByError(strXML)
            Case MessageTranslator.EventTypes.rsRemoteRestoreStoppedByUser
                Call HandleRemoteRestoreStoppedByUser(strXML)
            Case MessageTranslator.EventTypes.rsSingleFileRestoreStarted
                Call UpdateRepliesCollection(strXML, enmMessageType, objRemoteStation, Date.Now(), intTransmissionID)
                ' Besides queueing, the Restore button is disabled so a second single-file restore
                ' cannot be started. The stopped, error, reply and completed branches below turn
                ' it back on. All these branches use m_frmRestoreSingleFileForm directly, so that
                ' form must exist when such messages arrive.
                m_frmRestoreSingleFileForm.upbRestore.Enabled = False
            Case MessageTranslator.EventTypes.rsSingleFileRestoreStoppedByError
                With MessageTranslator.GetSingleFileRestoreStoppedByErrorNotification(strXML)
                    m_frmRestoreSingleFileForm.ShowMessageBox(.strError, True)
                    m_frmRestoreSingleFileForm.upbRestore.Enabled = True
                End With
            Case MessageTranslator.EventTypes.rsSingleFileRestoreStoppedByUser
                m_frmRestoreSingleFileForm.upbRestore.Enabled = True
            Case MessageTranslator.EventTypes.rsInitiateRestoreOfSingleFileReply
                With MessageTranslator.GetRemoteSingleFileRestoreReply(strXML)
                    ' This reply is shown as a stopped restore: the bar is filled, .strMsg is
                    ' shown after the error prefix with the error flag True, and the button is
                    ' enabled again.
                    m_frmRestoreSingleFileForm.pbrRestore.Value = m_frmRestoreSingleFileForm.pbrRestore.Maximum
                    m_frmRestoreSingleFileForm.ShowMessageBox("Restore Stopped by error! - " & .strMsg, True)

                    m_frmRestoreSingleFileForm.upbRestore.Enabled = True
                End With

            Case MessageTranslator.EventTypes.rsSingleFileRestoreCompleted
                ' Setting the bar to Maximum makes it read complete even when the last progress
                ' message reported less.
                m_frmRestoreSingleFileForm.pbrRestore.Value = m_frmRestoreSingleFileForm.pbrRestore.Maximum
                m_frmRestoreSingleFileForm.ShowMessageBox("Restore Completed!", False)
                m_frmRestoreSingleFileForm.upbRestore.Enabled = True
            Case MessageTranslator.EventTypes.rsSingleFileRestoreProgress
                With MessageTranslator.GetSingleFileRestoreProgressNotification(strXML)
                    ' The percentage goes straight into Value, so it must lie between the bar's
                    ' Minimum and Maximum. Otherwise ProgressBar throws
                    ' ArgumentOutOfRangeException, for example with 101 on a 0..100 bar.
                    m_frmRestoreSingleFileForm.pbrRestore.Value = .intPercentCompleted
                End With

            Case MessageTranslator.EventTypes.rcReceiveInitiated
                Call HandleReceiveTransferInitiated(strXML)
            Case MessageTranslator.EventTypes.rcReceivedFileChunk
                Call HandleReceivedFileChunk(strXML)
            Case MessageTranslator.EventTypes.rcReceivedFile
                Call HandleReceivedFile(strXML)
            Case MessageTranslator.EventTypes.rcReceiveStopped
                Call HandleReceiveTransferStopped(strXML)

            Case MessageTranslator.EventTypes.xoRemoteAccessAuthorizationRequest
                ' Unlike the other requests, this handler gets the sending station and the
                ' transmission ID as well as the XML.
                Call HandleRemoteAccessRequest(strXML, objRemoteStation, intTransmissionID)

            Case MessageTranslator.EventTypes.xoConnectedStationsReply
                Call HandleConnectedStationsReply(strXML)
            Case MessageTranslator.EventTypes.xoIncomingTransferStatsReply
                Call HandleIncomingTransferStatsReply(strXML)

            Case MessageTranslator.EventTypes.Message
                With MessageTranslator.GetMessage(strXML)
                    ' Server text messages only reach the log: plain ones as Information, and
                    ' error messages (next branch) as Error.
                    Call g_objLogger.Log("Message received from server - [" & .strMessage & "]", EventLogEntryType.Information)
                End With
            Case MessageTranslator.EventTypes.ErrorMessage
                With MessageTranslator.GetErrorMessage(strXML)
                    Call g_objLogger.Log("Error message received from server - [" & .strMessage & "]", EventLogEntryType.Error)
                End With

            Case MessageTranslator.EventTypes.IONRestartRequest
                Call HandleRestartRequest(strXML)

            Case Else
                ' Unknown types are logged with the sender's IP and the enum's numeric value. For
                ' example, a type whose value is 57 logs Message=57.
                Call g_objLogger.Log("Invalid Request [" & objRemoteStation.IPAddress & "] Message=" & CStr(CInt(enmMessageType)), EventLogEntryType.Information)
        End Select


    End Sub


    ''' <summary>
    ''' Decides whether and how to restart after a server request. With
    ''' blnDoNotRestartIfRunningBackup set, the first job found Running or Paused in
    ''' m_colJobProcessingStats cancels the request. Otherwise enmOption picks either a client-only
    ''' restart or a full restart, and the full restart applies a new version when one is both
    ''' wanted and available. An option other than these two leaves only the log line.
    ''' </summary>
    Private Sub HandleRestartRequest(ByVal strXML As String)
        Dim objIONrestartRequest As MessageTranslator.IONRestartRequest

        objIONrestartRequest = MessageTranslator.GetIONRestartRequest(strXML)

        ' Logged before any check, so a refused or ignored request still leaves a trace.
        Call g_objLogger.Log("ION client received restart request.", EventLogEntryType.Information)

        'Check whether the ION client should restart if it is running a job
        If objIONrestartRequest.blnDoNotRestartIfRunningBackup = True Then
            Dim intCount As Int32

            For intCount = 0 To m_colJobProcessingStats.Count - 1
                ' A paused job blocks the restart just as a running one does; Ready, stopped and
                ' completed jobs do not. With jobs [Completed, Paused] the method returns at the
                ' second entry.
                If (m_colJobProcessingStats.Item(intCount).State = JobProcessingStats.JobProcessingStates.Running) Or _
                    (m_colJobProcessingStats.Item(intCount).State = JobProcessingStats.JobProcessingStates.Paused) Then

                    Call g_objLogger.Log("Did not restart ION because backup jobs were running.", EventLogEntryType.Information)

                    Exit Sub
                End If
            Next

        End If


        If objIONrestartRequest.enmOption = MessageTranslator.IONrestartOptions.RestartClientOnly Then

            Call RestartIONclientOnly()

        ElseIf objIONrestartRequest.enmOption = MessageTranslator.IONrestartOptions.Restart Then
            ' VB's And evaluates both sides, so IsUpdateAvailable is called even when no update
            ' was asked for. The update path is taken only when both sides are True.
            If objIONrestartRequest.blnUpdateIfPossible = True And IsUpdateAvailable() = True Then
                Call g_objLogger.Log("Applying auto-update...", EventLogEntryType.Information)
                Call ApplyNewVersion()
            Else
                Call RestartIONandEngine(False)
            End If

        End If

    End Sub


    ''' <summary>
    ''' Wraps a reply with its type, sender, receipt time and transmission ID. It then adds the
    ''' wrapper to m_colMessageReplies, the store that the WaitForReply functions poll and take
    ''' replies out of.
    ''' </summary>
    Private Sub UpdateRepliesCollection(ByVal strXML As String, _
                                        ByVal enmMessageType As MessageTranslator.EventTypes, _
                                        ByVal objRM As RemoteStation, _
                                        ByVal dteDateReceived As Date, _
                                        ByVal intTransmissionID As Int32)
        Dim objMessageReply As New RemoteStation.MessageReply

        With objMessageReply
            .Message = strXML
            .MessageType = enmMessageType
            .RemoteStation = objRM
            .DateReceived = dteDateReceived
            .TransmissionID = intTransmissionID
        End With

        m_colMessageReplies.Add(objMessageReply)

    End Sub

    ''' <summary>
    ''' Reads the local drive list and sends it through the engine connection, tagged with the FunID
    ''' from global settings. It then records the send time in user settings. Save makes
    ''' LastDriveInfoUpdate persist past this run. If the send throws, neither the timestamp nor the
    ''' log line is written.
    ''' </summary>
    Private Sub SendDriveInfoToMainServer()
        Dim aryLogicalDrives() As LocalComputer.LogicalDriveInfo, strMessageXML As String

        aryLogicalDrives = Me.LocalStation.LocalComputer.GetDriveInfo()

        strMessageXML = MessageTranslator.CreateDriveInfoUpdate(m_objGlobalSettings.FunID, aryLogicalDrives)

        Call IONengine.SendMessage(strMessageXML)

        My.Settings.LastDriveInfoUpdate() = Date.Now()
        My.Settings.Save()

        Call g_objLogger.Log("Drive info sent to server", EventLogEntryType.Information)
        Call DoEventsAndChill(10)


    End Sub

    ''' <summary>
    ''' Converts the exception into an error message and sends it through the engine connection. No
    ''' reply is waited for here.
    ''' </summary>
    Private Sub SendErrorToTalroTixServer(ByVal ex As Exception)
        Dim strMsgXML As String = MessageTranslator.CreateErrorMessage(ex)

        IONengine.SendMessage(strMsgXML)

        Call DoEventsAndChill(10)
    End Sub

    Private Function SendIONClosedMessage(ByVal enmCloseReason As MessageTranslator.IOClosedByReasons) As Int32
        Return 0
    End Function

    ''' <summary>
    ''' Waits on the engine connection using CommTimeout from the essential settings, and returns
    ''' Nothing on timeout. The station-mismatch exception is recognised by its exact text and
    ''' rethrown with Main Server wording. The text thrown in WaitForReplyFromRemoteStation and the
    ''' text compared here must therefore stay identical.
    ''' </summary>
    Private Function WaitForReplyFromIONengine(ByVal enmMessageType As MessageTranslator.EventTypes) As RemoteStation.MessageReply
        Try
            Return WaitForReplyFromRemoteStation(Me.IONengine, enmMessageType, m_objEssentialSettings.CommTimeout)
        Catch ex As Exception
            If ex.Message = "Reply received was not from Remote Station" Then
                Throw New Exception("Reply received was not from Main Server")
            Else
                Throw ex
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same as the overload above, but the caller gives the timeout in seconds.
    ''' </summary>
    Private Function WaitForReplyFromIONengine(ByVal enmMessageType As MessageTranslator.EventTypes, ByVal intTimeout As Int32) As RemoteStation.MessageReply
        Try
            Return WaitForReplyFromRemoteStation(Me.IONengine, enmMessageType, intTimeout)
        Catch ex As Exception
            If ex.Message = "Reply received was not from Remote Station" Then
                Throw New Exception("Reply received was not from Main Server")
            Else
                Throw ex
            End If
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Returns true if the specified Remote Station is connected, or false if it becomes disconnected within the specified timeout period.
    ''' </summary>
    ''' <param name="intTimeout">Timeout in seconds</param>
    Private Function WaitForRemoteStationIsConnected(ByVal objRemoteStation As RemoteStation, _
                                                     ByVal intTimeout As Int32) As Boolean
        Dim dteStart As Date, dteElapsed As Date, tspDiff As New TimeSpan

        dteStart = Now()

        ' Busy-waits with DoEvents so the form keeps handling events, which is what can change
        ' Connected. A station that is already connected returns True without waiting. The result
        ' only reports that Connected became True within the time, not that it stays so.
        Do Until objRemoteStation.Connected = True
            Application.DoEvents()

            dteElapsed = Now()
            tspDiff = dteElapsed.Subtract(dteStart)

            ' The test is strictly greater. With intTimeout 10 the wait gives up on the first
            ' check after more than 10 seconds; with 0 it ends as soon as any time has passed.
            If tspDiff.TotalSeconds > intTimeout Then
                Return False
            End If
        Loop

        Return True

    End Function

    ''' <summary>
    ''' Polls the shared reply store until a reply of enmMessageType is present, then takes it out
    ''' and checks that it came from the expected station's IP address. Returns Nothing on timeout,
    ''' so callers must test for Nothing. A mismatch raises an exception whose text
    ''' WaitForReplyFromIONengine recognises.
    ''' </summary>
    Friend Overloads Shared Function WaitForReplyFromRemoteStation(ByVal objRemoteStation As RemoteStation, _
                                                                   ByVal enmMessageType As MessageTranslator.EventTypes, _
                                                                   ByVal intTimeout As Int32) As RemoteStation.MessageReply
        Dim dteStart As Date, dteElapsed As Date, tspDiff As New TimeSpan, objReply As RemoteStation.MessageReply

        dteStart = Now()

        ' Matching is by type alone, so the reply taken is whichever one of that type the store
        ' gives, from any station or transmission.
        Do Until m_colMessageReplies.Contains(enmMessageType)
            ' DoEvents is what lets DecipherMessage run and queue the awaited reply while this
            ' loop spins.
            Application.DoEvents()

            dteElapsed = Now()
            tspDiff = dteElapsed.Subtract(dteStart)

            If tspDiff.TotalSeconds > intTimeout Then
                Return Nothing
            End If
        Loop

        objReply = m_colMessageReplies.Item(enmMessageType)
        ' Removed before the sender check, so a reply from another station is consumed and
        ' discarded even though an exception follows.
        m_colMessageReplies.Remove(enmMessageType)

        ' Stations are compared by IPAddress only.
        If objReply.RemoteStation.IPAddress <> objRemoteStation.IPAddress Then
            Throw New Exception("Reply received was not from Remote Station")
        Else
            Return objReply
        End If

    End Function

    ''' <summary>
    ''' Same wait as above, but the reply must also carry intTransmissionID. This tells apart
    ''' replies of one type that answer different requests, such as two queries sent one after the
    ''' other.
    ''' </summary>
    Friend Overloads Shared Function WaitForReplyFromRemoteStation(ByVal objRemoteStation As RemoteStation, _
                                                                   ByVal enmMessageType As MessageTranslator.EventTypes, _
                                                                   ByVal intTransmissionID As Int32, _
                                                                   ByVal intTimeout As Int32) As RemoteStation.MessageReply
        Dim dteStart As Date, dteElapsed As Date, tspDiff As New TimeSpan, objReply As RemoteStation.MessageReply

        dteStart = Now()

        Do Until m_colMessageReplies.Contains(enmMessageType, intTransmissionID)
            Application.DoEvents()

            dteElapsed = Now()
            tspDiff = dteElapsed.Subtract(dteStart)

            If tspDiff.TotalSeconds > intTimeout Then
                Return Nothing
            End If
        Loop

        objReply = m_colMessageReplies.Item(enmMessageType, intTransmissionID)
        m_colMessageReplies.Remove(enmMessageType)

        If objReply.RemoteStation.IPAddress <> objRemoteStation.IPAddress Then
            Throw New Exception("Reply received was not from Remote Station")
        Else
            Return objReply
        End If

    End Function

    ''' <summary>
    ''' Loads the transmission record for intTransmissionID through the engine station and polls its
    ''' Status. It returns True once Status reads Confirmed, or False once more than intTimeout
    ''' seconds have passed. An ID with no record throws before any waiting.
    ''' </summary>
    Private Function WaitForTransmissionConfirmation(ByVal intTransmissionID As Int32, ByVal intTimeout As Int32) As Boolean
        Dim dteStart As Date, dteElapsed As Date, tspDiff As New TimeSpan
        Dim objTransmission As EventTransmissions

        dteStart = Now()
        objTransmission = New EventTransmissions(m_rmsIONengine)
        If objTransmission.SetByID(intTransmissionID) = BaseObj.ReturnValue.Failed Then
            Throw New Exception("Cannot wait for tranmission ID because it does not exist [" & intTransmissionID.ToString & "]")
        End If

        Do Until objTransmission.Status = EventTransmissions.TransmissionStatuses.Confirmed
            Application.DoEvents()

            dteElapsed = Now()
            tspDiff = dteElapsed.Subtract(dteStart)

            If tspDiff.TotalSeconds > intTimeout Then
                Return False
            End If
            ' The loop never sets Status itself; calling Refresh on the record is what lets a
            ' confirmation be seen on the next check.
            objTransmission.Refresh()
        Loop

        Return True

    End Function

    ''' <summary>
    ''' Adds lngValue to the number shown in txt, treating an empty box as zero. For example, ""
    ''' plus 5 gives "5" and "12" plus 5 gives "17". Text that CLng cannot convert raises
    ''' InvalidCastException.
    ''' </summary>
    Private Sub IncrementValueInTextBox(ByVal txt As TextBox, ByVal lngValue As Int64)

        If txt.Text = "" Then
            txt.Text = CStr(lngValue)
        Else
            txt.Text = CStr(CLng(txt.Text) + lngValue)
        End If

    End Sub


End Class
