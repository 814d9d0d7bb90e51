' Reports engine events to the central server, answers a few incoming requests (restore stopped,
' listener test, client restart) and handles socket events and incoming-file paths for the local
' listening station. Most outbound senders work the same way. MessageTranslator builds the XML,
' and EventTransmissions.CreateEventTransmission stores it in ConfirmPending status.
' TalroTixServer.SendMessage then sends it with that record's ID and creation date, so each send
' is tied to a stored record. The IP and info updates send without creating a record. Received
' bytes enter through LocalStation_ReceiveComplete, which throttles server last-communication
' updates and hands the decoded text to DecipherMessage. The receive-transfer helpers build a
' ".part" path inside the receive folder, report progress to the client only for the job it is
' displaying, and rename the finished file.
#Region " Imports "

Imports System
Imports System.Threading
Imports System.Xml
Imports System.Data
Imports System.Math
Imports System.Reflection
Imports System.ComponentModel
Imports System.ServiceProcess
Imports System.Runtime.InteropServices
Imports System.Text.StringBuilder
Imports system.Configuration.Install
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Net
Imports System.Net.Sockets
Imports System.IO


#End Region

Namespace ION_Engine
Partial Public Class ION_Engine

#Region " Class Variables "

    ''' <summary>
    ''' Time of the last server communication-time refresh, read and reset only in
    ''' LocalStation_ReceiveComplete. It starts as DateTime.MinValue, so the first qualifying
    ''' message always triggers a refresh.
    ''' </summary>
    Private m_dteLastCommunicationUpdate As DateTime

#End Region



    ''' <summary>
    ''' Marks a stored restore as stopped by the user at the end time given in the message, saves
    ''' it, then tells the local ION client the restore completed with every count argument set to
    ''' zero.
    ''' </summary>
    Private Sub HandleRemoteRestoreStoppedByUser(ByVal strXML As String, ByVal intStationID As Integer)

        ' Parses the incoming XML into a typed notification whose restore ID and end time drive
        ' the rest of this method.
        Dim objMessage As MessageTranslator.rsRemoteRestoreStoppedByUserNotification = MessageTranslator.GetRemoteRestoreStoppedByUserNotification(strXML)
        Dim objRestore As New RestoreRecords

        ' Only a Success return from SetByID counts as found; any other result goes to the
        ' exception, so an unknown restore ID surfaces to the caller instead of being ignored.
        If objRestore.SetByID(objMessage.intRestoreID) = BaseObj.ReturnValue.Success Then

            objRestore.Status = RestoreRecords.RestoreRecordStatuses.StoppedByUser
            objRestore.EndDate = objMessage.dteEndTime
            objRestore.Save()

            ' EndDate was just set from the message, so the client receives the same end time the
            ' remote side reported.
            SendMessageToIONclient(MessageTranslator.CreateRestoreCompletedNotification(objMessage.intRestoreID, _
                                                objRestore.EndDate, 0, 0, 0, 0, 0, 0))

        Else
            Throw New Exception("Cannot find restore ID [" & objMessage.intRestoreID & "]")
        End If

    End Sub


    Private Sub SendBackupStoppedByErrorToTalroTixServer(ByVal objJob As BackupJob, _
                                                    ByVal objBackupRecord As BackupRecords, _
                                                    ByVal ex As Exception, _
                                                    ByVal strSettingsIndexXML As String, _
                                                    ByVal strFileIndexXML As String)

        'This procedure will generate the XML string that tells the UniversePoint Server that the backup had been stopped.  It will
        'write that string to the EventTransmissions table to ensure its delivery.

        Dim strMessage As String
        ' The stored transmission record; it must exist before sending because its ID and
        ' CreateDate are passed with the message.
        Dim objEvent As EventTransmissions
        Dim strError As String = "Message=" & ex.Message & "||Full=" & ex.ToString()
        ' True only when the job's Monitored flag equals Job.MonitorFlags.Monitored; any other
        ' flag value reports as unmonitored.
        Dim blnMonitored As Boolean = objJob.Monitored = Job.MonitorFlags.Monitored

        Dim intBackupID As Integer
        ' A Nothing backup record is reported as backup ID 0, so this can be called before any
        ' backup record exists.
        If Not objBackupRecord Is Nothing Then
            intBackupID = objBackupRecord.ID
        Else
            intBackupID = 0
        End If
        strMessage = MessageTranslator.CreateBackupStoppedByErrorNotifcation(objJob.ID, _
                                                    objJob.Name, _
                                                    intBackupID, _
                                                    Now, _
                                                    blnMonitored, _
                                                    ex, _
                                                    strSettingsIndexXML, _
                                                    strFileIndexXML)

        ' The record is written first, in ConfirmPending status, so the message is on file even if
        ' the send below throws.
        objEvent = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                                strMessage, _
                                                MessageTranslator.EventTypes.BackupStoppedByErrorNotification, _
                                                EventTransmissions.TransmissionStatuses.ConfirmPending)

        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

    End Sub



    ''' <summary>
    ''' Collects the logical drive info of this computer and sends it as a tracked DriveInfoUpdate.
    ''' It then saves the send time to My.Settings and logs the send.
    ''' </summary>
    Private Sub SendDriveInfoToMainServer()

        'Get the local drive info
        Dim arrDriveInfo As LocalComputer.LogicalDriveInfo() = LocalStation.LocalComputer.GetDriveInfo()

        'Create the message
        Dim strMessage As String = MessageTranslator.CreateDriveInfoUpdate(m_objGlobalSettings.FunID, arrDriveInfo)

        'Send the message
        Dim objEvent As EventTransmissions
        objEvent = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                                strMessage, _
                                                MessageTranslator.EventTypes.DriveInfoUpdate, _
                                                EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)
        ' Stored only after SendMessage returns, so a send that throws leaves the previous
        ' timestamp in place.
        My.Settings.LastDriveInfoUpdate = Date.Now()
        ' Save persists the setting immediately, so the timestamp survives a service restart.
        My.Settings.Save()
        g_objLogger.Log("Drive info sent to server", EventLogEntryType.Information)
    End Sub

    ''' <summary>
    ''' Sends the station's receive settings as a tracked update; the allocated and free figures
    ''' come from the caller (see HandleStationSettingsUpdate).
    ''' </summary>
    Private Sub SendSettingsUpdatedToUniversePoint( _
                ByVal blnReceiveEnabled As Boolean, _
                ByVal strReceivePath As String, _
                ByVal strNamingConvention As String, _
                ByVal intPurgeRule As Integer, _
                ByVal intPurgeValue As Integer, _
                ByVal intAllocatedMB As Integer, _
                ByVal intFreeMB As Integer)
        Dim strMessage As String = MessageTranslator.CreateStationSettingsUpdate(blnReceiveEnabled, strReceivePath, strNamingConvention, intPurgeRule, intPurgeValue, _
                                    intAllocatedMB, intFreeMB)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                strMessage, _
                                MessageTranslator.EventTypes.StationSettingsUpdateNotification, _
                                EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)
    End Sub

    ''' <summary>
    ''' Sends the station's email-notification settings as a tracked update, passing the caller's
    ''' values straight to the message builder.
    ''' </summary>
    Private Sub SendEmailNotificationSettingsUpdatedToUniversePoint( _
                            ByVal enmEmailJobNotificationType As MessageTranslator.EmailJobNotificationTypes, _
                            ByVal stcEmailInfo As MessageTranslator.EmailAddressInfo(), _
                            ByVal strSubject As String, _
                            ByVal dtePreferredTime As DateTime, _
                            ByVal enmAutoNotificationType As MessageTranslator.AutoNotificationTypes, _
                            ByVal intInactivityHours As Integer)
        Dim strMessage As String = MessageTranslator.CreateStationEmailNotificationUpdate(enmEmailJobNotificationType, _
                                                              stcEmailInfo, _
                                                              strSubject, _
                                                              dtePreferredTime, _
                                                              enmAutoNotificationType, _
                                                              intInactivityHours)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                strMessage, _
                                MessageTranslator.EventTypes.StationEmailNotficationUpdateNotification, _
                                EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)
    End Sub

    ''' <summary>
    ''' Reports that a transfer send began, using the backup record's ID and start time; unlike the
    ''' error senders, this one reads objBackupRecords without a Nothing check, so it must be
    ''' supplied.
    ''' </summary>
    Private Sub SendTransferSendStartedEventToUniversePointServer(ByVal objJob As TransferJob, ByVal objBackupRecords As BackupRecords)

        Dim strMessage As String = MessageTranslator.CreateTransferSendInitiatedNotification(objJob.ID, objBackupRecords.ID, objBackupRecords.StartTime, objJob.Monitored = Job.MonitorFlags.Monitored)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                        strMessage, _
                                        MessageTranslator.EventTypes.TransferSendInitiatedNotification, _
                                        EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

    End Sub

    ''' <summary>
    ''' Tells the server this station accepted an incoming transfer for the given operation, stamped
    ''' with the current time.
    ''' </summary>
    Private Sub SendTransferReceiveAcceptedToUniversePointServer(ByVal intOperationID As Integer)

        Dim strMessage As String = MessageTranslator.CreateTransferReceiveInitiationAcceptedNotification(intOperationID, Now())
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                        strMessage, _
                                        MessageTranslator.EventTypes.TransferReceiveInitiatedAccepted, _
                                        EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

    End Sub

    ''' <summary>
    ''' Tells the server this station refused an incoming transfer, with the caller's reason text
    ''' and the current time.
    ''' </summary>
    Private Sub SendTransferReceiveDeniedToUniversePointServer(ByVal intOperationID As Integer, ByVal strReason As String)

        Dim strMessage As String = MessageTranslator.CreateTransferReceiveInitiationDeniedNotification(intOperationID, Now(), strReason)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                        strMessage, _
                                        MessageTranslator.EventTypes.TransferReceiveInitiatedDenied, _
                                        EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

    End Sub

    ''' <summary>
    ''' Reports that a transfer send finished, taking job ID, job name, backup ID and end time from
    ''' the backup record.
    ''' </summary>
    Private Sub SendTransferSendCompletedToUniversePointServer(ByVal objBackupRecords As BackupRecords)

        ' The job is loaded only to read its Monitored flag; all other message fields come from
        ' the backup record.
        Dim objJob As New Job
        objJob.SetByID(objBackupRecords.JobID)

        Dim strMessage As String = MessageTranslator.CreateTransferSendCompletedNotification(objBackupRecords.JobID, objBackupRecords.JobName, _
                                        objBackupRecords.ID, "", "", objBackupRecords.EndTime, objJob.Monitored = Job.MonitorFlags.Monitored)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                        strMessage, _
                                        MessageTranslator.EventTypes.TransferSendCompleteNotification, _
                                        EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

    End Sub

    ''' <summary>
    ''' Reports that an incoming transfer finished for the given operation, stamped with the current
    ''' time.
    ''' </summary>
    Private Sub SendTransferReceiveCompletedToTalroTixServer(ByVal strJobName As String, ByVal intOperationID As Integer)

        Dim strMessage As String = MessageTranslator.CreateTransferReceiveCompletedNotification(strJobName, intOperationID, "", "", Now, True)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                        strMessage, _
                                        MessageTranslator.EventTypes.TransferReceiveCompletedNotification, _
                                        EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

    End Sub

    ''' <summary>
    ''' Reports a user-stopped transfer using the job's ID and name and the backup record's ID and
    ''' start time.
    ''' </summary>
    Private Sub SendTransferStoppedByUserToUniversePointServer(ByVal objJob As TransferJob, ByVal objBackupRecords As BackupRecords)
        Dim strMessage As String = MessageTranslator.CreateTransferStoppedByUserNotification(objJob.ID, _
                                            objJob.Name, _
                                            objBackupRecords.ID, _
                                            objBackupRecords.StartTime, _
                                            objJob.Monitored = Job.MonitorFlags.Monitored)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                            strMessage, _
                                            MessageTranslator.EventTypes.TransferStoppedByUserNotification, _
                                            EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)
    End Sub

    ''' <summary>
    ''' Builds the same stopped-by-user message and event type as
    ''' SendTransferStoppedByUserToUniversePointServer, so the server records a stop by the remote
    ''' station the same way as a user stop.
    ''' </summary>
    Private Sub SendTransferStoppedByRemoteStationToUniversePointServer(ByVal objJob As TransferJob, _
                                                                        ByVal objBackupRecords As BackupRecords, _
                                                                        ByVal strMsg As String)
        Dim strMessage As String = MessageTranslator.CreateTransferStoppedByUserNotification(objJob.ID, _
                                            objJob.Name, _
                                            objBackupRecords.ID, _
                                            objBackupRecords.StartTime, _
                                            objJob.Monitored = Job.MonitorFlags.Monitored)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                            strMessage, _
                                            MessageTranslator.EventTypes.TransferStoppedByUserNotification, _
                                            EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)
    End Sub


    ''' <summary>
    ''' Reports a transfer ended by an exception. The exception goes to the message builder, and the
    ''' stop time is Now.
    ''' </summary>
    Private Sub SendTransferStoppedByErrorToTalroTixServer(ByVal objJob As TransferJob, _
                                                    ByVal objBackupRecords As BackupRecords, _
                                                    ByVal ex As Exception)
        Dim blnMonitored As Boolean = objJob.Monitored = Job.MonitorFlags.Monitored
        Dim intBackupID As Integer
        ' As with backups, a Nothing backup record is reported as backup ID 0.
        If Not objBackupRecords Is Nothing Then
            intBackupID = objBackupRecords.ID
        Else
            intBackupID = 0
        End If
        Dim strMessage As String = MessageTranslator.CreateTransferStoppedByErrorNotification(objJob.ID, _
                                            objJob.Name, _
                                            intBackupID, _
                                            Now, _
                                            blnMonitored, _
                                            ex)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                            strMessage, _
                                            MessageTranslator.EventTypes.TransferStoppedByErrorNotification, _
                                            EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)
    End Sub

    ''' <summary>
    ''' Reports a per-file error during a transfer send, naming the operation, the file and the
    ''' error text, without stopping anything itself.
    ''' </summary>
    Private Sub SendTransferSendProcessErrorToUniversePointServer(ByVal objJob As TransferJob, _
                                                                  ByVal intOperationID As Integer, _
                                                                  ByVal strError As String, _
                                                                  ByVal strFile As String, _
                                                                  ByVal strJobName As String)

        Dim blnMonitored As Boolean = objJob.Monitored = Job.MonitorFlags.Monitored

        Dim strMessage As String = MessageTranslator.CreateTransferSendProcessErrorNotification(objJob.ID, _
                                            intOperationID, _
                                            Now, _
                                            blnMonitored, _
                                            strError, _
                                            strFile, _
                                            strJobName)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                            strMessage, _
                                            MessageTranslator.EventTypes.TransferSendProcessErrorNotification, _
                                            EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

    End Sub

    ''' <summary>
    ''' Receive-side counterpart of the send process error: reports a failed file in an incoming
    ''' operation with the current time.
    ''' </summary>
    Private Sub SendTransferReceiveProcessErrorToTalroTixServer(ByVal intOperationID As Integer, ByVal strError As String, ByVal strFile As String)

        Dim strMessage As String = MessageTranslator.CreateTransferReceiveProcessErrorNotification(intOperationID, _
                                            Now, _
                                            strError, _
                                            strFile)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                            strMessage, _
                                            MessageTranslator.EventTypes.TransferReceiveProcessErrorNotification, _
                                            EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

    End Sub

    ''' <summary>
    ''' Sends an exception to the server as a tracked ErrorMessage and returns the stored
    ''' transmission ID, so the caller can refer to that record.
    ''' </summary>
    Private Function SendErrorToUniversePointServer(ByVal ex As Exception) As Integer

        Dim strMessage As String = MessageTranslator.CreateErrorMessage(ex)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                            strMessage, _
                                            MessageTranslator.EventTypes.ErrorMessage, _
                                            EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

        Return objEvent.ID

    End Function

    ''' <summary>
    ''' Tells the server why the engine closed and returns the stored transmission ID; the
    ''' close-reason value itself is stored as the record's event type.
    ''' </summary>
    Private Function SendIONClosedMessage(ByVal enmCloseReason As MessageTranslator.IOClosedByReasons) As Integer

        Dim strMessage As String = MessageTranslator.CreateIONClosedByMessage(enmCloseReason)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                            strMessage, _
                                            enmCloseReason, _
                                            EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

        Return objEvent.ID

    End Function

    ''' <summary>
    ''' Sends the allocated and free space figures, in MB, as a tracked
    ''' AllocatedSpaceUpdateNotification.
    ''' </summary>
    Private Sub SendSpaceUpdatedToTalroTix(ByVal intAllocatedMB As Integer, ByVal intFreeMB As Integer)

        Dim strMessage As String = MessageTranslator.CreateAllocatedSpaceUpdate(intAllocatedMB, intFreeMB)
        Dim objEvent As EventTransmissions = EventTransmissions.CreateEventTransmission(TalroTixServer.IPAddress, _
                                            strMessage, _
                                            MessageTranslator.EventTypes.AllocatedSpaceUpdateNotification, _
                                            EventTransmissions.TransmissionStatuses.ConfirmPending)
        TalroTixServer.SendMessage(strMessage, objEvent.ID, objEvent.CreateDate)

    End Sub

    ''' <summary>
    ''' Sends this station's service port and local IP address. No transmission record is created;
    ''' the caller supplies the transmission ID, and the current time is the send date.
    ''' </summary>
    Private Sub SendIPUpdateToMainServer(ByVal intTransmissionID As Integer)

        Dim strMessage As String = MessageTranslator.CreateStationIPupdateNotification(m_objGlobalSettings.ServicePort, LocalStation.GetLocalIPAddress)
        TalroTixServer.SendMessage(strMessage, intTransmissionID, Date.Now)

        ' Only set in memory here; this method never calls My.Settings.Save, unlike the drive-info
        ' sender.
        My.Settings.LastIPupdateSent = Date.Now()

        g_objLogger.Log("IP update sent to server", EventLogEntryType.Information)

    End Sub

    ''' <summary>
    ''' Sends the running application version as an untracked update: no transmission ID, date or
    ''' stored record.
    ''' </summary>
    Private Sub SendInfoUpdateToMainServer()

        Dim strMessage As String = MessageTranslator.CreateStationInfoUpdateNotitication(My.Application.Info.Version.ToString())
        TalroTixServer.SendMessage(strMessage)
        g_objLogger.Log("IP Info update sent to server", EventLogEntryType.Information)

    End Sub

    ''' <summary>
    ''' Asks the given station to test a connection back to this station on intPort and waits for a
    ''' ListenerTestReply, passing 15 as the wait limit. Any reply of that type returns True; the
    ''' parsed reply content does not change the result. No reply (Nothing) returns False.
    ''' </summary>
    Private Function TestListenerPort(ByVal objRemoteStation As RemoteStation, ByVal intPort As Integer) As Boolean

        Dim strMessage As String = MessageTranslator.CreateListenerTestRequest(m_objGlobalSettings.StationID, intPort)

        ' The request carries this station's ID and the port, so the remote side knows which
        ' listener to try.
        objRemoteStation.SendMessage(strMessage)

        Dim objMessage As RemoteStation.MessageReply
        objMessage = WaitForReplyFromRemoteStation(objRemoteStation, _
                                    MessageTranslator.EventTypes.ListenerTestReply, _
                                    15)

        If Not objMessage Is Nothing Then

            Dim objListenerTestReply As MessageTranslator.ListenerTestReply
            objListenerTestReply = MessageTranslator.GetListenerTestReply(objMessage.Message)

            Return True

        End If

        Return False

    End Function

    ''' <summary>
    ''' Replaces the current listener with a new LocalStation bound to every local address on
    ''' intPort. It then polls until the station reports it is listening or CommTimeout seconds
    ''' pass. For example, with CommTimeout 5 the loop gives up once a little over 5 seconds have
    ''' elapsed.
    ''' </summary>
    Private Function ListenOnPort(ByVal intPort As Integer) As Boolean

        ' LocalStation must already exist here, since IsListening is read before any replacement.
        Dim blnStartedListener As Boolean = LocalStation.IsListening

        If blnStartedListener Then

            ' The old listener is stopped first so its port is released before the new object
            ' starts.
            LocalStation.StopListening()

        End If

        ' The new station reuses the configured station ID, buffer sizes and m_isyInvoker; only
        ' the port differs from the normal service listener.
        LocalStation = New LocalStation(System.Net.IPAddress.Any, _
            intPort, _
            m_objGlobalSettings.StationID, _
            m_objGlobalSettings.SendBufferSize, _
            m_objGlobalSettings.ReceiveBufferSize, _
            m_isyInvoker)
        LocalStation.Listen(intPort)

        'Give it a few seconds to try to connect
        Dim dte1 As DateTime = Now()
        Dim tsp As TimeSpan

        ' Listen may not take effect at once, so the flag is polled against the elapsed time from
        ' dte1.
        While Not LocalStation.IsListening

            Dim dte2 As DateTime = Now()
            tsp = dte2.Subtract(dte1)

            ' The comparison is strictly greater than, so the loop runs for slightly more than
            ' CommTimeout seconds.
            If tsp.TotalSeconds > m_objEssentialSettings.CommTimeout Then Exit While

        End While

        ' Reports the final state, so a listener that came up during the last check still returns
        ' True.
        Return LocalStation.IsListening

    End Function

    ''' <summary>
    ''' Reads fresh global settings, measures the receive folder and sends the settings update to
    ''' the server with the remaining free space.
    ''' </summary>
    Private Sub HandleStationSettingsUpdate()

        Dim objGlobals As New GlobalSettings

        ' Despite its name, this value holds the receive folder's used size: bytes are divided by
        ' 1024 twice and rounded into a Long. For example, 3,145,728 bytes gives 3 MB.
        Dim intAllocatedSpaceMB As Long = Me.GetSizeOfFolder(objGlobals.ReceivePath, False, 0) / 1024 / 1024
        ' Free space is the allocation minus the used size, e.g. an allocation of 100 with 3 MB
        ' used gives 97. It goes negative if the folder exceeds its allocation.
        Dim intFreeMB As Integer = objGlobals.AllocatedSpace - intAllocatedSpaceMB

        Me.SendSettingsUpdatedToUniversePoint(objGlobals.ReceiveState = GlobalSettings.ReceiveStates.Active, _
                                             objGlobals.ReceivePath, _
                                             objGlobals.ReceiveNamingConvention, _
                                             objGlobals.PurgeRule, _
                                             objGlobals.PurgeValue, _
                                             objGlobals.AllocatedSpace, _
                                             intFreeMB)

    End Sub


    ''' <summary>
    ''' Answers a client request to prove the server can reach this station on a given port. If the
    ''' port differs from the current one, the listener is moved there; if that fails, a failure
    ''' reply goes back. If listening works, TestListenerPort asks the server to connect, and
    ''' success or failure is returned. Each reply to the client uses the request's transmission ID.
    ''' Finally, a port other than ServicePort causes a move back to ServicePort.
    ''' </summary>
    Private Sub HandleListenerTestRequest(ByVal strXML As String, ByVal intTransmissionID As Integer)

        Dim objRequest As MessageTranslator.ListenerTestRequest = MessageTranslator.GetListenerTestRequest(strXML)
        Dim blnListenerSucceeded As Boolean = False
        '
        ' Listen on the test port
        '
        
        If objRequest.intPort <> Me.LocalStation.ListeningPort Then
            '
            ' Only start this code if the port being used is not the same as the current listening port
            '
            Try

                ' A False return or an exception each produce exactly one failure reply, and in
                ' both cases the server test below is skipped.
                If ListenOnPort(objRequest.intPort) Then

                    blnListenerSucceeded = True

                Else

                    blnListenerSucceeded = False

                    Dim strMsg As String = MessageTranslator.CreateListenerTestReply(False, "Attempt to listen on port " & objRequest.intPort.ToString & " failed.")

                    Me.SendMessageToIONclient(strMsg, intTransmissionID)

                End If

            Catch ex As Exception

                blnListenerSucceeded = False

                Dim strMsg As String = MessageTranslator.CreateListenerTestReply(False, "Attempt to listen on port " & objRequest.intPort.ToString & " failed. [" & ex.Message & "]")

                Me.SendMessageToIONclient(strMsg, intTransmissionID)

            End Try
        Else
            '
            ' If the requested port is the current listening port, then its success is obvious
            '
            blnListenerSucceeded = True

        End If
        '
        ' Test the listener
        '
        If blnListenerSucceeded Then

            ' The test request goes to the main server connection, which must reach this station
            ' from outside.
            If TestListenerPort(TalroTixServer, objRequest.intPort) Then

                Dim strSuccessMsg As String = MessageTranslator.CreateListenerTestReply(True, "")
                Me.SendMessageToIONclient(strSuccessMsg, intTransmissionID)

            Else

                Dim strFailMsg As String = MessageTranslator.CreateListenerTestReply(False, "Attempt to listen on port " & objRequest.intPort.ToString & " failed.")
                Me.SendMessageToIONclient(strFailMsg, intTransmissionID)

            End If

        End If

        ' This runs whether or not the test succeeded, so the station does not stay on a temporary
        ' test port.
        If Not objRequest.intPort = m_objGlobalSettings.ServicePort Then

            Me.LocalStation.StopListening()

            ' Skips recreation when the current station object is already set to the service port.
            If ((Not Me.LocalStation Is Nothing) AndAlso (Me.LocalStation.ListeningPort = m_objGlobalSettings.ServicePort)) Then Return

            ' Same construction as ListenOnPort, but bound to the configured ServicePort.
            Me.LocalStation = New LocalStation(IPAddress.Any, _
                m_objGlobalSettings.ServicePort, _
                m_objGlobalSettings.StationID, _
                m_objGlobalSettings.SendBufferSize, _
                m_objGlobalSettings.ReceiveBufferSize, _
                m_isyInvoker)
            Me.LocalStation.Listen(m_objGlobalSettings.ServicePort)

        End If

    End Sub

    ''' <summary>
    ''' Starts ION_Backup.exe with the "/s" argument, using the folder of the running engine
    ''' assembly as the working directory.
    ''' </summary>
    Private Sub HandleClientRestartRequest()

        Dim ps As New ProcessStartInfo()

        With ps
            .WorkingDirectory = IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
            .Arguments = "/s"
            .FileName = "ION_Backup.exe"
        End With

        ' Waits 2.5 seconds before launching the new process.
        Thread.Sleep(2500)

        Dim p As Process = Process.Start(ps)

    End Sub

#Region " Event Handlers "

    ''' <summary>
    ''' Runs on connection-state changes. It acts only when the station is now disconnected and
    ''' matches both the IP address and the port of the known ION client. If the engine was under
    ''' remote control, it clears that flag and reconnects to the local client. It then sends a
    ''' take-control request and disconnects. Errors are logged, not rethrown, so a failure here
    ''' cannot escape into the communication layer's event call.
    ''' </summary>
    Private Sub LocalStation_ConnectedEvent(ByVal objRemoteStation As RemoteStation) Handles m_locLocalStation.ConnectedEvent
        Try

            Dim strMessage As String = "Connection event fired - [" & objRemoteStation.IPAddress & "]"

            g_objLogger.Log(strMessage, Logger.EventCategory.Communication, Logger.EventID.ConnectEventFired, EventLogEntryType.Information)

            'Check if the connection disconnected
            If objRemoteStation.Connected = False Then

                ' IONClient is checked for Nothing first; the inner And evaluates both the address
                ' and the port comparison.
                If Me.IONClient IsNot Nothing AndAlso ((objRemoteStation.IPAddress = Me.IONClient.IPAddress) And (objRemoteStation.Port = Me.IONClient.Port)) Then

                    'Check if the client was taking remote controll when it disconnected
                    If m_blnRemotelyControlled Then


                        ' Cleared before reconnecting, so a failed reconnect still leaves the
                        ' engine marked as not remotely controlled.
                        m_blnRemotelyControlled = False

                        'Re-establish connection with client
                        Dim objStation As RemoteStation = Me.ConnectToLocalIONClient()

                        If Not objStation Is Nothing Then

                            objStation.SendMessage(MessageTranslator.CreateTakeControlRequest)
                            ' The connection is used only to deliver this one request and is
                            ' closed right after.
                            objStation.Disconnect()

                        Else

                            g_objLogger.Log("Could not re-establish connection to ION client after remote access disconnect", _
                                EventLogEntryType.Error)

                        End If

                    End If

                End If

            End If

        Catch ex As Exception

            g_objLogger.Log(ex, Logger.EventCategory.Communication)

        End Try

    End Sub

    ''' <summary>
    ''' Only logs the requesting address under the communication category. Any logging error is
    ''' itself logged rather than rethrown.
    ''' </summary>
    Private Sub LocalStation_ConnectionRequest(ByVal objRemoteStation As RemoteStation) Handles m_locLocalStation.ConnectionRequest
        Try

            Dim strMessage As String = "Connection request fired - [" & objRemoteStation.IPAddress & "]"

            g_objLogger.Log(strMessage, Logger.EventCategory.Communication, Logger.EventID.ConnectRequestEventFired, EventLogEntryType.Information)

        Catch ex As Exception

            g_objLogger.Log(ex, Logger.EventCategory.Communication)

        End Try
    End Sub

    ''' <summary>
    ''' Logs the error message as a summary line, then the full exception. A failure while logging
    ''' is logged separately as ex2.
    ''' </summary>
    Private Sub LocalStation_ErrorEvent(ByVal objRemoteStation As RemoteStation, ByVal ex As System.Exception) Handles m_locLocalStation.ErrorEvent
        Try

            g_objLogger.Log("Remote Station Error event fired - [" & ex.Message & "]", EventLogEntryType.Error)
            g_objLogger.Log(ex)

        Catch ex2 As Exception

            g_objLogger.Log(ex2, Logger.EventCategory.Communication)

        End Try
    End Sub

    Private Sub LocalStation_ReceiveComplete(ByVal objRemoteStation As RemoteStation, _
                                                ByVal bytMessage() As Byte, _
                                                ByVal intSizeThisTime As Long, _
                                                ByVal intTransmissionID As Integer, _
                                                ByVal lngProcessingTime As Long, _
                                                ByVal dteDateInitiated As Date) Handles m_locLocalStation.ReceiveComplete

        '----------------------------------------------------------------------------------
        ' Purpose:      Message handler method for local station object.  Messages received are processed here.
        '----------------------------------------------------------------------------------


        'Wrapper
        Try

            ' Messages from the station with ID 1 refresh the server's last-communication time at
            ' most once per ten minutes. For example, after a refresh at 10:00:00, a message at
            ' 10:10:30 is 10 minutes away and is skipped, while one at 10:11:00 triggers a
            ' refresh. The timestamp is stored before the call, so a failing refresh still waits
            ' another ten minutes.
            If objRemoteStation.StationID = 1 And _
                DateDiff(DateInterval.Minute, m_dteLastCommunicationUpdate, Date.Now()) > 10 Then
                m_dteLastCommunicationUpdate = Date.Now()
                Me.UpdateServerLastCommunicationTime()
            End If

            ' The raw bytes are turned into text with Encoder. The transmission ID, sending
            ' station and initiation date are passed on so handlers can reply against the same
            ' transmission.
            Me.DecipherMessage(Encoder.GetString(bytMessage), intTransmissionID, objRemoteStation, dteDateInitiated)

        Catch ex As Exception

            g_objLogger.Log(ex, Logger.EventCategory.Communication)

        End Try
    End Sub

    ''' <summary>
    ''' Maps an incoming file's source path to a ".part" path under the receive location. With no
    ''' parent backup path, "C:\Data\Sub\a.txt" becomes Location &amp; "C\Data\Sub\a.txt". With
    ''' parent "C:\Data\", it becomes Location &amp; "Data\Sub\a.txt". Paths that resolve outside
    ''' the location, or whose folder cannot be created, return an empty string, which means skip
    ''' the file.
    ''' </summary>
    Private Function GetPathForIncomingFile( _
                            ByVal objRO As ReceiveRecords, _
                            ByVal strSourcePath As String) _
                            As String
        Dim strPath As String = ""
        Dim strSettingsIndexPath As String = Formatter.AppendDirectorySeparatorIfNecessary(objRO.Location)
        strSettingsIndexPath = strSettingsIndexPath & "SettingsIndex.xml"
        strPath = IO.Path.GetDirectoryName(strSourcePath)

        If objRO.ParentBackupPath.Trim() <> "" Then

            ' Trims one trailing backslash on the caller's record itself, so later reads of
            ' ParentBackupPath see the trimmed value.
            If objRO.ParentBackupPath.EndsWith("\") Then objRO.ParentBackupPath = objRO.ParentBackupPath.Substring(0, objRO.ParentBackupPath.Length - 1)

            ' Keeps only the last folder name of the parent path, e.g. "Data" from "C:\Data".
            Dim strName As String = objRO.ParentBackupPath.Substring(objRO.ParentBackupPath.LastIndexOf("\") + 1)

            ' Replace is case-sensitive and replaces every occurrence, so the parent path must
            ' match the source path's casing to be shortened.
            strPath = strPath.Replace(objRO.ParentBackupPath, strName)

        End If

        If objRO.ParentBackupPath.Trim() = "" Then

            ' Turns the drive root into a plain folder: "C:\" becomes "C\", so each source drive
            ' gets its own subfolder under the receive location.
            Dim strPathRoot As String = System.IO.Path.GetPathRoot(strPath)
            strPathRoot = strPathRoot.Substring(0, 1) & "\"
            strPath = strPathRoot & strPath.Replace(Path.GetPathRoot(strPath), "")

        End If

        strPath = Formatter.AppendDirectorySeparatorIfNecessary(strPath)
        ' Location is joined directly to the relative path, so the result depends on how Location
        ' ends.
        strPath = objRO.Location & strPath & Path.GetFileName(strSourcePath)

        If objRO.ParentBackupPath.Trim() = "" Then

            ' The shortening helper receives the source path only when there is no parent backup
            ' path; otherwise it gets an empty string.
            strPath = JobProcess.ShrinkFileNameIfGreaterThan255Characters(objRO.Location, strSourcePath, strPath)

        Else

            strPath = JobProcess.ShrinkFileNameIfGreaterThan255Characters(objRO.Location, "", strPath)

        End If

        ' The ".part" suffix marks a file still being received; SaveIncomingFile removes it when
        ' the file is finished.
        strPath &= ".part"

        ' The check is done on the final path so a name that climbs out with "..", once resolved,
        ' is refused.
        If Not IsPathInsideFolder(strPath, objRO.Location) Then

            g_objLogger.Log( _
                           "File skipped because its location is outside the receive folder.  Location = " & _
                           strPath, _
                           EventLogEntryType.Error)

            ' On refusal, m_arlTransferChunkQueue.Remove(0) runs before returning the empty path.
            m_arlTransferChunkQueue.Remove(0)
            Return ""

        End If

        ' Everything before the last separator is the folder that must exist before the file is
        ' written.
        Dim strRootPath As String = strPath.Substring(0, strPath.LastIndexOf(IO.Path.DirectorySeparatorChar))

        If Not Directory.Exists(strRootPath) Then

            Try

                Directory.CreateDirectory(strRootPath)

            Catch ex As Exception

                g_objLogger.Log( _
                               "File skipped because directory could not be created.  Error = " & _
                               ex.Message & vbCr & _
                               "Location = " & _
                               strPath, _
                               EventLogEntryType.Error)

                ' A folder that cannot be created is handled like an outside path: the same queue
                ' call is made and an empty path is returned.
                m_arlTransferChunkQueue.Remove(0)
                strPath = ""

            End Try

        End If

        Return (strPath)
    End Function

    ''' <summary>
    ''' True when strPath resolves to somewhere under strFolder. The base gets a trailing separator,
    ''' so "D:\Receive2\x" is not accepted for the folder "D:\Receive". An empty folder means the
    ''' current directory. The comparison ignores case. Any exception, such as invalid path
    ''' characters, returns False.
    ''' </summary>
    Private Function IsPathInsideFolder(ByVal strPath As String, ByVal strFolder As String) As Boolean
        Try
            Dim strBase As String = Path.GetFullPath(If(String.IsNullOrEmpty(strFolder), ".", strFolder))
            If Not strBase.EndsWith(Path.DirectorySeparatorChar.ToString()) Then strBase &= Path.DirectorySeparatorChar
            Dim strFull As String = Path.GetFullPath(strPath)
            Return strFull.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends chunk progress to the client only when the client is showing this receive job and is
    ''' connected. The rate is BytesProcessed plus the current chunk times the chunk size, divided
    ''' by the elapsed seconds. For example, 1,000,000 bytes plus 3 chunks of 65,536 gives
    ''' 1,196,608, and over 10 seconds that is 119,660 per second.
    ''' </summary>
    Private Sub SendTransferReceiveChunkToClient( _
                            ByVal objRO As ReceiveRecords, _
                            ByVal intCurrentChunk As Integer, _
                            ByVal intTotalChunks As Integer, _
                            ByVal lngChunkSize As Long, _
                            ByVal strPath As String)

        'Send percent complete of file to client.  This is done so that if they open the Receive tab, we 
        'can send them immediate feedback.
        If m_strCurrentDisplayJob = objRO.ID.ToString Then
            If Me.IsEngineConnectedToIONclient() Then

                'Find process time
                Dim lngSecondsProcessed As Long = DateDiff(DateInterval.Second, objRO.StartDate, DateTime.Now)
                'Find estimated time remaining
                Dim lngEstimatedSecondsRemaining As Long = EstimateProcessTimeRemaining(lngSecondsProcessed, _
                                                                        objRO.BytesProcessed, _
                                                                        objRO.TotalBytes)
                'Find bytes per second
                Dim lngBytesPerSecond As Long = objRO.BytesProcessed + (intCurrentChunk * lngChunkSize)
                ' With zero elapsed seconds no division happens, so the raw byte total is sent as
                ' the rate.
                If lngSecondsProcessed > 0 Then
                    lngBytesPerSecond = lngBytesPerSecond \ lngSecondsProcessed
                End If

                Dim strMsg As String = MessageTranslator.CreateReceiveTransferChunkNotification(objRO.ID, _
                                        strPath, _
                                        intCurrentChunk, _
                                        intTotalChunks, _
                                        lngChunkSize, _
                                        lngEstimatedSecondsRemaining, _
                                        lngBytesPerSecond)

                Me.IONClient.SendMessage(strMsg)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends a file-finished update to the client, with the same display and connection checks as
    ''' the chunk update. Remaining files are TotalFiles minus processed and skipped files, e.g. 50
    ''' - (30 + 2) = 18.
    ''' </summary>
    Private Sub SendTransferReceiveFileToClient( _
                            ByVal objRO As ReceiveRecords, _
                            ByVal strFinalFileName As String)


        If m_strCurrentDisplayJob = objRO.ID.ToString Then

            If Me.IsEngineConnectedToIONclient() Then

                ' Percentage of bytes done, rounded to an integer: 250 of 1000 bytes gives 25.
                Dim intPercentComplete As Integer = CType(objRO.BytesProcessed / objRO.TotalBytes * 100, Int32)
                Dim strMsg As String = MessageTranslator.CreateReceiveTransferFileNotification( _
                                                 objRO.ID, _
                                                 strFinalFileName, _
                                                 objRO.FilesProcessed, _
                                                 objRO.FilesSkipped, _
                                                 objRO.Errors, _
                                                 objRO.TotalFiles - _
                                                   (objRO.FilesProcessed + objRO.FilesSkipped), _
                                                 objRO.BytesProcessed, _
                                                 objRO.TotalBytes, _
                                                 intPercentComplete)

                Me.IONClient.SendMessage(strMsg)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Turns a finished ".part" file into its final name. Zip files get ".zip" in place of ".part";
    ''' others simply drop it, so "x.doc.part" becomes "x.doc". An existing file with the final name
    ''' is deleted first, the file is renamed, and its last-write time is set to the source's
    ''' modification date. Returns the final path.
    ''' </summary>
    Private Function SaveIncomingFile(ByVal strPath As String, _
                                      ByVal dteLastModifiedDate As Date, _
                                      ByVal blnIsZip As Boolean, _
                                      ByVal intTotalChunks As Integer) As String

        Dim objFile As FileInfo = New FileInfo(strPath)
        Dim strFinalName As String

        If blnIsZip Then
            ' String.Replace changes every ".part" in the whole path, including folder names, not
            ' only the suffix.
            strFinalName = strPath.Replace(".part", ".zip")
        Else
            strFinalName = strPath.Replace(".part", "")
        End If

        ' Rename fails when the target exists, so any older copy with the final name is deleted
        ' first.
        If File.Exists(strFinalName) Then
            File.Delete(strFinalName)
        End If

        Rename(strPath, strFinalName)
        strPath = strFinalName
        ' Set after the rename, so the final file keeps the modification date of the source file,
        ' not the time it was received.
        System.IO.File.SetLastWriteTime(strFinalName, dteLastModifiedDate)

        Return strPath

    End Function

#End Region

End Class
End Namespace
