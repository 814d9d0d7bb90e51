' Handles incoming messages from remote stations and the local client about remote access,
' transfers and restores. A remote access request is checked against the current client and the
' stored station list, and the controlling station may be prompted. After that, IONClient may be
' replaced and m_blnRemotelyControlled is recomputed. Transfer chunk, failure, completion and stop
' messages are not processed inline: they are queued on m_arlTransferChunkQueue or
' m_arlTransferMessageQueue, and m_tmrTransferFileChunker is started to work through them.
' Transfer and restore requests are checked against settings, receive records and disk space,
' answered, and handed to process objects held by ProcessManager.
Option Strict Off
Option Explicit On

Imports System.IO


Namespace ION_Engine
Partial Public Class ION_Engine
    Inherits System.ServiceProcess.ServiceBase

#Region "Variable Declarations"
    '******************************VARIABLE DECLARATIONS**************************************

    'Flag used to determine if Remote Station is being remotely accessed

#End Region

#Region "Message Handlers"

    ''' <summary>
    ''' Decides whether objRM may take remote control of this engine, then sends objRM an
    ''' authorization reply with the decision and strDenyReason under the same transmission ID.
    ''' Order matters: the lookup checks run first, then the controlling station may be prompted,
    ''' and IONClient is swapped only after a final yes.
    ''' </summary>
    Private Sub HandleRemoteAccessAuthorizationRequest(ByVal objRM As RemoteStation, ByVal strXML As String, ByVal intTransmissionID As Integer)
        Dim blnAllowRemoteAccess As Boolean
        Dim objStoredStations As New StoredStations
        Dim strDenyReason As String = ""
        Dim strRequest As String
        Dim mrReply As RemoteStation.MessageReply
        Dim stcRMR As MessageTranslator.RemoteAccessAuthorizationReply
        Dim objOldIONclient As RemoteStation  'When remote access is changed to someone else old object needs to be disposed of

        ' Any exception is only logged, so in that case the requester receives no reply at all.
        Try

            '---------------------------------------------------------
            'Determine if remote access is allowed.
            '---------------------------------------------------------
            If IONClient IsNot Nothing AndAlso IONClient.Connected AndAlso _
                (m_objGlobalSettings.StationID <> IONClient.StationID) AndAlso _
                (IONClient.StationID <> objRM.StationID) Then

                ' Another station, neither this engine's own station nor the requester, already
                ' holds a live connection, so access is refused. The reason names the current
                ' holder, taken from the stored station list.
                blnAllowRemoteAccess = False
                objStoredStations.SetByID(IONClient.StationID)
                strDenyReason = "Station is already being remotely accessed by " & objStoredStations.Name

            Else
                ' With no other remote holder, the requester must have a stored station record
                ' whose AllowRemoteAccess flag is set. A missing record and a cleared flag give
                ' different reasons, and both point the user to this station's name.
                If objStoredStations.SetByID(objRM.StationID) = BaseObj.ReturnValue.Success Then
                    If objStoredStations.AllowRemoteAccess = True Then
                        blnAllowRemoteAccess = True
                    Else
                        blnAllowRemoteAccess = False
                        strDenyReason = "Remote access is not authorized for this station.  To fix this you must go to " & m_objGlobalSettings.UserGivenStationName & " and adjust the settings for remote access."
                    End If
                Else
                    blnAllowRemoteAccess = False
                    strDenyReason = "Remote access is not authorized for this station because there is no record.  To fix this you must go to " & m_objGlobalSettings.UserGivenStationName & " and adjust the settings for remote access."
                End If
            End If

            '---------------------------------------------------------
            'Prompt the controlling user if necessary
            '---------------------------------------------------------
            If blnAllowRemoteAccess = True Then
                ' The prompt step runs only when a client is connected; with no connected client,
                ' the outcome of the checks above is final.
                If IONClient IsNot Nothing AndAlso IONClient.Connected Then

                    'Refresh GlobalSettings incase user changed it.
                    m_objGlobalSettings.Refresh()

                    ' A connected client here is either this station's own client or the requester
                    ' itself, and only the former is asked, so a station that already holds access
                    ' is granted again without a prompt. The original request XML and transmission
                    ' ID are forwarded. The wait lasts the prompt timeout plus the communication
                    ' timeout, e.g. 30 plus 10 gives 40 in the settings' unit.
                    If IONClient.StationID <> objRM.StationID Then

                        '--------Send request to the controlling station--------
                        IONClient.SendMessage(strXML, intTransmissionID, DateTime.Now)

                        'Wait for response from remotely controlling station
                        mrReply = WaitForReplyFromRemoteStation(IONClient, MessageTranslator.EventTypes.xoRemoteAccessAuthorizationReply,
                                                                m_objGlobalSettings.RemoteAccessPromptTimeout + m_objEssentialSettings.CommTimeout, intTransmissionID)

                        'Process response
                        If m_objGlobalSettings.RemoteAccessPrompt = False And mrReply Is Nothing Then
                            'User not prompted for permission
                            blnAllowRemoteAccess = True
                        ElseIf m_objGlobalSettings.RemoteAccessPrompt = True And mrReply Is Nothing Then
                            'User was prompted but did not reply in the alloted time
                            If m_objGlobalSettings.RemoteAccessPromptTimeoutAction = GlobalSettings.RemoteAccessTimeoutOptions.AllowAccess Then
                                ' With prompting off, getting no reply is the expected outcome and
                                ' access is granted. With prompting on, no reply means the prompt
                                ' expired, so the configured timeout action decides, and an
                                ' allowed request then carries an empty reason.
                                blnAllowRemoteAccess = True
                            Else
                                blnAllowRemoteAccess = False
                            End If
                        Else

                            'User replied to the prompt. Check the user's reponse
                            stcRMR = MessageTranslator.GetRemoteAccessAuthorizationReply(mrReply.Message)

                            ' Any reply that does arrive, even with prompting off, is parsed and
                            ' its success flag alone decides the outcome.
                            If stcRMR.blnSuccess Then
                                blnAllowRemoteAccess = True
                            Else
                                blnAllowRemoteAccess = False
                            End If

                            'We use "strDenyReason" - even if access is allowed - so it can be passed to the Remote Station responsible for this request.
                            strDenyReason = stcRMR.strMsg
                        End If

                    End If

                End If
            End If

            '---------------------------------------------------------
            'Notify station that requested access if access was granted or denied
            '---------------------------------------------------------
            If blnAllowRemoteAccess = True Then
                'Swap out to another object that is being remotely conrolled (saves on creating objects constantly)
                objOldIONclient = IONClient
                ' The requester's connection becomes the engine's client; the previous object is
                ' kept in objOldIONclient only long enough to disconnect it.
                IONClient = objRM

                'Get rid of IONClient because it is being replaced.
                If objOldIONclient IsNot Nothing AndAlso objOldIONclient.Connected Then
                    Dim intCount As Integer

                    ' After Disconnect, Connected is polled every 500 ms for at most 10 rounds. So
                    ' this handler blocks for up to about 5 seconds, then carries on whether or
                    ' not the old link has closed.
                    objOldIONclient.Disconnect()
                    intCount = 0
                    Do While objOldIONclient.Connected = True And intCount <> 10
                        intCount += 1
                        Threading.Thread.Sleep(500)
                    Loop
                End If

                'Altert the Process object if it exists. Otherwise it is going to mis out on 
                'getting updated with new information such as the IONClient object
                UpdateProcessWithIONclient()

            End If

            'Set remotecontrolled
            If IONClient Is Nothing Then
                ' Remote control is reported only when the client belongs to another station; no
                ' client, or this station's own client, clears the flag. This runs whether or not
                ' access was just granted, so a refusal also re-evaluates it.
                m_blnRemotelyControlled = False
            Else
                If IONClient.StationID = m_objGlobalSettings.StationID Then
                    m_blnRemotelyControlled = False
                Else
                    m_blnRemotelyControlled = True
                End If
            End If


            ' The reply goes to objRM, not to IONClient, and reuses intTransmissionID so the
            ' requester can match it to its request.
            strRequest = MessageTranslator.CreateRemoteAccessAuthorizationReply(blnAllowRemoteAccess, strDenyReason)
            objRM.SendMessage(strRequest, intTransmissionID, DateTime.Now)

        Catch ex As System.Exception

            g_objLogger.Log(ex, "")

        End Try

    End Sub

    ''' <summary>
    ''' Answers a size query for a path on this station with a file-size or a folder-size reply,
    ''' depending on what exists at strPath. A path that is neither a file nor a folder sends
    ''' nothing, so the requester gets no answer.
    ''' </summary>
    Private Sub HandleGetSizeOfFolderOrFileRequest(ByVal objRM As RemoteStation, ByVal strPath As String)

        Dim lngSize As Long = 0
        Dim lngFileSize As Long
        Dim lngFolderSize As Long

        If File.Exists(strPath) Then
            lngFileSize = JobProcess.GetFileSize(strPath)
            objRM.SendMessage(MessageTranslator.CreateGetFileSizeReply(strPath, lngFileSize))
        ElseIf Directory.Exists(strPath) Then
            ' The folder reply carries both the returned folder size and lngSize, which starts at
            ' zero and is passed to GetSizeOfFolder as its third argument.
            lngFolderSize = GetSizeOfFolder(strPath, False, lngSize)
            objRM.SendMessage(MessageTranslator.CreateGetFolderSizeReply(strPath, lngFolderSize, lngSize))
        Else
            'This path is invalid - should never happen
        End If

    End Sub

    ''' <summary>
    ''' Stores the identifier carried by a validate reply. A separate GlobalSettings object writes
    ''' and saves FunID, and only afterwards is the engine's own m_objGlobalSettings refreshed, so
    ''' it is reloaded after the save rather than before.
    ''' </summary>
    Private Sub HandleValidateFunIDReply(ByVal strXML As String)
        Dim objGlobalSettings As GlobalSettings
        Dim stcVFID As MessageTranslator.ValidateFunIDReply

        '----------------------------------------------------------------------
        'Retrieve new settings from message
        '----------------------------------------------------------------------
        stcVFID = MessageTranslator.GetValidateFunIDReply(strXML)

        objGlobalSettings = New GlobalSettings

        objGlobalSettings.FunID = stcVFID.strFunID
        objGlobalSettings.Save()

        m_objGlobalSettings.Refresh()

    End Sub

    ''' <summary>
    ''' Synchronises the stored station list with the list a remote client sends. Each listed
    ''' station other than this one is created or updated and saved. Then each stored station whose
    ''' ID is not in the list is deleted. For example, with this station as 4, a list of 4 and 7,
    ''' and stored stations 7 and 9: station 7 is updated and 9 is deleted.
    ''' </summary>
    Private Sub HandleRemoteStationInfoReply(ByVal stcRSR As MessageTranslator.RemoteStationsReply)

        'Remote Client is notifing us of a change in the global settings
        Dim intIndex As Integer
        Dim objStoredStations As StoredStations
        Dim blnFound As Boolean
        Dim intIndex2 As Integer

        ' The timestamp is written before the Try, so it records the attempt even if the update
        ' below fails.
        My.Settings.LastRemoteStationUpdate = DateTime.Now                      'Added desire to see last time remote station updated

        Try

            'Create Or update each receive station in our stored stations list
            objStoredStations = New StoredStations
            ' A Nothing station array makes Length throw, which the Catch only logs. An empty
            ' array saves nothing here and then matches no stored station in the second loop, so
            ' each row that loop visits is deleted.
            For intIndex = 0 To stcRSR.structRemoteStations.Length - 1
                'Skipping myself so while it should have been handled below by setbyID - method returning failed, I code for that case here anyway.
                If stcRSR.structRemoteStations(intIndex).StationID <> m_objGlobalSettings.StationID Then

                    'Set or create
                    If objStoredStations.SetByID(stcRSR.structRemoteStations(intIndex).StationID) = BaseObj.ReturnValue.Failed Then
                        objStoredStations.Add()
                        objStoredStations.ID = stcRSR.structRemoteStations(intIndex).StationID
                        objStoredStations.Status = StoredStations.RemoteStationStatuses.Unknown     'struct does not support this value, so we just allow it with add and ignore otherwise.
                    End If

                    objStoredStations.CompanyFunID = stcRSR.structRemoteStations(intIndex).CompanyFunID
                    objStoredStations.CompanyName = stcRSR.structRemoteStations(intIndex).CompanyName
                    objStoredStations.ExternalIP = stcRSR.structRemoteStations(intIndex).IPAddress
                    objStoredStations.Name = stcRSR.structRemoteStations(intIndex).UserGivenName
                    objStoredStations.LicenseType = stcRSR.structRemoteStations(intIndex).LicenseType
                    objStoredStations.Port = stcRSR.structRemoteStations(intIndex).Port

                    objStoredStations.AllocatedSpace = stcRSR.structRemoteStations(intIndex).AllocatedSpace
                    objStoredStations.FreeSpace = stcRSR.structRemoteStations(intIndex).FreeSpace
                    objStoredStations.CanReceive = stcRSR.structRemoteStations(intIndex).CanReceive
                    objStoredStations.Monitored = stcRSR.structRemoteStations(intIndex).Monitored
                    objStoredStations.PurgeRule = stcRSR.structRemoteStations(intIndex).PurgeRule
                    objStoredStations.PurgeValue = stcRSR.structRemoteStations(intIndex).PurgeValue
                    objStoredStations.ReceiveEnabled = stcRSR.structRemoteStations(intIndex).ReceiveEnabled
                    objStoredStations.ReceiveNamingConvention = stcRSR.structRemoteStations(intIndex).NamingConvention
                    objStoredStations.ReceivePath = stcRSR.structRemoteStations(intIndex).ReceivePath
                    objStoredStations.LocalIP = stcRSR.structRemoteStations(intIndex).LocalIP

                    ' Each field in the received structure overwrites the stored value, so local
                    ' edits to these fields are replaced by the next update.
                    objStoredStations.Save()
                End If
            Next

            'Delete outdated items from the receive station list
            'This occurs when the user of the remote station was deleted in a local database manager
            objStoredStations.SetToAll()
            ' SetToAll loads the full stored list, and each row is compared by ID against the
            ' received array with a linear search, so the cost grows with the product of the two
            ' counts.
            For intIndex = 0 To objStoredStations.Count - 1
                objStoredStations.CurrentRowPosition = intIndex

                blnFound = False
                For intIndex2 = 0 To stcRSR.structRemoteStations.Length - 1
                    If stcRSR.structRemoteStations(intIndex2).StationID = objStoredStations.ID Then
                        blnFound = True
                        Exit For
                    End If
                Next

                If blnFound = False Then
                    objStoredStations.Delete()
                    g_objLogger.Log("Remote station delete", EventLogEntryType.Warning)
                End If
            Next

        Catch Ex As System.Exception

            g_objLogger.Log(Ex, "HandleRemoteStationReply")

        End Try

    End Sub

    ''' <summary>
    ''' Records that the sending station reported a failed file. The parsed failure is wrapped with
    ''' a blank chunk structure and blnFailedFile set, so failure entries can be told apart from
    ''' data entries while both sit in one queue in arrival order.
    ''' </summary>
    Private Sub HandleTransferFileFailedMessage(ByVal strXML As String, ByVal intStationID As Integer)

        Dim stcTransferFileFailed As MessageTranslator.TransferFileFailed
        Dim objFileChunkMessage As FileChunkMessage

        stcTransferFileFailed = MessageTranslator.GetTransferFileFailed(strXML)

        objFileChunkMessage.stcTF = New MessageTranslator.TransferFileChunk   'Blank structure
        objFileChunkMessage.intStationID = intStationID
        objFileChunkMessage.blnFailedFile = True
        objFileChunkMessage.stcFF = stcTransferFileFailed
        m_arlTransferChunkQueue.Add(objFileChunkMessage)

        'Start the timer that will process the information just added to the queue
        'Also check to make sure the queue is not already being processed in an earlier timer tick
        If m_tmrTransferFileChunker.Enabled = False And Me.IsProcessingTransferMessage = False Then
            ' The timer is started only when it is stopped and no earlier tick is still working
            ' through the queues; otherwise Start is skipped and the new entry is left in the
            ' queue.
            m_tmrTransferFileChunker.Start()
        End If


    End Sub

    ''' <summary>
    ''' Queues a data chunk from station intStationID. It mirrors the failure handler, but with a
    ''' blank failure structure and blnFailedFile cleared, so both kinds of entry have one shape and
    ''' share one queue.
    ''' </summary>
    Private Sub HandleTransferFileChunkMessage(ByVal strXML As String, ByVal intStationID As Integer)

        Dim objFileChunkMessage As FileChunkMessage
        Dim stcTransferFileChunk As MessageTranslator.TransferFileChunk

        stcTransferFileChunk = MessageTranslator.GetTransferFileChunk(strXML)

        objFileChunkMessage.stcTF = stcTransferFileChunk
        objFileChunkMessage.intStationID = intStationID
        objFileChunkMessage.blnFailedFile = False
        objFileChunkMessage.stcFF = New MessageTranslator.TransferFileFailed()
        m_arlTransferChunkQueue.Add(objFileChunkMessage)

        'Start the timer that will process the information just added to the queue
        'Also check to make sure the queue is not already being processed in an earlier timer tick
        If m_tmrTransferFileChunker.Enabled = False And Me.IsProcessingTransferMessage = False Then
            m_tmrTransferFileChunker.Start()
        End If

    End Sub

    ''' <summary>
    ''' Routes a remote station's answer to a transfer this engine started, by matching the reply's
    ''' operation ID against the BackupRecord ID of each transfer process. Processes without a
    ''' BackupRecord, or with an empty one, are skipped, and a reply that matches none is only
    ''' logged.
    ''' </summary>
    Private Sub HandleTransferInitiationReply(ByVal strXML As String, ByVal objAcceptingStation As RemoteStation)

        Dim stcTIR As MessageTranslator.TransferInitiationReply
        Dim intIndex As Integer
        Dim intJobRecordCount As Integer

        stcTIR = MessageTranslator.GetTransferInitiationReply(strXML)

        If stcTIR.blnAccepted Then
            g_objLogger.Log("Transfer accepted by remote station. Operation ID = " & stcTIR.intOperationID, EventLogEntryType.Information)
            For intIndex = 0 To Me.ProcessManager.TransferProcesses.Count - 1
                If Me.ProcessManager.TransferProcesses(intIndex).BackupRecord IsNot Nothing AndAlso Me.ProcessManager.TransferProcesses(intIndex).BackupRecord.Count > 0 Then


                    If Me.ProcessManager.TransferProcesses(intIndex).BackupRecord.ID = stcTIR.intOperationID Then
                        ' The first matching process receives the whole reply; any later process
                        ' with the same ID is not visited.
                        Me.ProcessManager.TransferProcesses(intIndex).TransferInitiationReply = stcTIR
                        Exit For
                    End If
                End If
            Next
        ElseIf stcTIR.blnAccepted = False Then
            g_objLogger.Log("Transfer denied by remote station. Operation ID = " & stcTIR.intOperationID & " - Station ID = " & objAcceptingStation.StationID & " - reason = " & stcTIR.strMsg, EventLogEntryType.Warning)

            For intJobRecordCount = 0 To Me.ProcessManager.TransferProcesses.Count - 1
                If Me.ProcessManager.TransferProcesses(intJobRecordCount).BackupRecord IsNot Nothing AndAlso Me.ProcessManager.TransferProcesses(intJobRecordCount).BackupRecord.Count > 0 Then

                    If Me.ProcessManager.TransferProcesses(intJobRecordCount).BackupRecord.ID = stcTIR.intOperationID Then
                        ' A refusal stops the matching transfer with the remote station's reason
                        ' and returns at once.
                        Me.ProcessManager.TransferProcesses(intJobRecordCount).StopTransferFromRemoteStation(stcTIR.strMsg)
                        Return
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Queues a completion for the receive record identified by the sender's backup record ID. The
    ''' end date is this station's clock at receipt, not a time from the message. The entry goes to
    ''' m_arlTransferMessageQueue but is driven by the same timer as the chunk queue, so the
    ''' completion is handled by the timer pass rather than here.
    ''' </summary>
    Private Sub HandleTransferCompletionMessage(ByVal strXML As String, ByVal intStationID As Integer)

        Dim stcTransferCompletion As MessageTranslator.TransferCompletion
        Dim objTransferCompletionMessage As TransferCompletionMessage

        stcTransferCompletion = MessageTranslator.GetTransferCompletion(strXML)

        objTransferCompletionMessage.intBackupRecordID = stcTransferCompletion.intBackupRecordID
        objTransferCompletionMessage.dteEndDate = DateTime.Now
        objTransferCompletionMessage.enmStatus = ReceiveRecords.ReceiveRecordStatuses.Complete
        objTransferCompletionMessage.intStationID = intStationID
        objTransferCompletionMessage.strMessage = ""

        m_arlTransferMessageQueue.Add(objTransferCompletionMessage)

        'Start the timer that will process the information just added to the queue
        'Also check to make sure the queue is not already being processed in an earlier timer tick
        If m_tmrTransferFileChunker.Enabled = False And Me.IsProcessingTransferMessage = False Then
            m_tmrTransferFileChunker.Start()
        End If


    End Sub

    ''' <summary>
    ''' Writes the receive record table as XML to strPath, removing any existing file first so the
    ''' result holds only the current table.
    ''' </summary>
    Private Sub SaveReceiveRecordToFile(ByVal strPath As String, ByVal objRR As ReceiveRecords)
        If File.Exists(strPath) = True Then
            File.Delete(strPath)
        End If
        objRR.DataTable.WriteXml(strPath)
    End Sub
    ''' <summary>
    ''' Same pattern as SaveReceiveRecordToFile, applied to the file record index table.
    ''' </summary>
    Private Sub SaveReceiveFileRecordsToFile(ByVal strPath As String, ByVal objRF As ReceiveFileRecordIndex)
        If File.Exists(strPath) = True Then
            File.Delete(strPath)
        End If
        objRF.DataTable.WriteXml(strPath)
    End Sub

    ''' <summary>
    ''' Queues the same completion shape as a normal completion, but with StoppedByUser status and
    ''' an empty message, so the record is closed as stopped by the remote user.
    ''' </summary>
    Private Sub HandleTransferStoppedByRemoteStationUser(ByVal strXML As String, ByVal intStationID As Integer)
        Dim stcTsbur As MessageTranslator.TransferStoppedByUserNotification
        Dim objTransferCompletionMessage As TransferCompletionMessage

        stcTsbur = MessageTranslator.GetTransferStoppedByUserNotification(strXML)

        objTransferCompletionMessage.intBackupRecordID = stcTsbur.intBackupRecordID
        objTransferCompletionMessage.dteEndDate = DateTime.Now
        objTransferCompletionMessage.enmStatus = ReceiveRecords.ReceiveRecordStatuses.StoppedByUser
        objTransferCompletionMessage.intStationID = intStationID
        objTransferCompletionMessage.strMessage = ""

        m_arlTransferMessageQueue.Add(objTransferCompletionMessage)

        'Start the timer that will process the information just added to the queue
        'Also check to make sure the queue is not already being processed in an earlier timer tick
        If m_tmrTransferFileChunker.Enabled = False And Me.IsProcessingTransferMessage = False Then
            m_tmrTransferFileChunker.Start()
        End If

    End Sub

    ''' <summary>
    ''' Logs the remote error, then queues a StoppedByError completion whose message carries that
    ''' error text, so the text is kept with the receive record.
    ''' </summary>
    Private Sub HandleTransferStoppedByRemoteStationError(ByVal strXML As String, ByVal intStationID As Integer)
        Dim stcTsber As MessageTranslator.TransferStoppedByErrorNotification
        Dim objTransferCompletionMessage As TransferCompletionMessage

        stcTsber = MessageTranslator.GetTransferStoppedByErrorNotification(strXML)
        g_objLogger.Log("Transfer stopped by remote station error.  Error message = " & stcTsber.strError, EventLogEntryType.Error)

        objTransferCompletionMessage.intBackupRecordID = stcTsber.intBackupRecordID
        objTransferCompletionMessage.dteEndDate = DateTime.Now
        objTransferCompletionMessage.enmStatus = ReceiveRecords.ReceiveRecordStatuses.StoppedByError
        objTransferCompletionMessage.intStationID = intStationID
        objTransferCompletionMessage.strMessage = stcTsber.strError

        m_arlTransferMessageQueue.Add(objTransferCompletionMessage)

        'Start the timer that will process the information just added to the queue
        'Also check to make sure the queue is not already being processed in an earlier timer tick
        If m_tmrTransferFileChunker.Enabled = False And Me.IsProcessingTransferMessage = False Then
            m_tmrTransferFileChunker.Start()
        End If

    End Sub

    ''' <summary>
    ''' Decides whether this station will receive a transfer and, if so, prepares a destination
    ''' folder, a receive job and a receive record before replying. Licence, receive state, receive
    ''' path and space figures come from a freshly loaded GlobalSettings. The naming convention,
    ''' destination containment check and folder icon use m_objGlobalSettings. The reply is sent to
    ''' objRequestingStation at the end, built into strXML.
    ''' </summary>
    Private Sub HandleTransferInitiationRequest(ByVal strXML As String, ByVal objRequestingStation As RemoteStation)

        Dim stcTID As MessageTranslator.TransferInitiationRequest
        Dim blnAccepted As Boolean
        Dim strMsg As String
        Dim strDestinationPath As String
        Dim objDriveInfo As DriveInfo
        Dim lngFolderContentsSize As Long
        Dim lngFreeSpace As Long
        Dim objRR As ReceiveRecords
        Dim ex As System.Exception
        Dim lngPublishedSize As Long
        Dim objReceiveJob As ReceiveJob


        Dim strXMLToSend As String
        Dim dsIncomingXferStats As DataSet

        ' Parsed before any check, so the backup record ID is available for a refusal reply as
        ' well.
        stcTID = MessageTranslator.GetTransferInitiationRequest(strXML)

        Dim objReceivingStationSettings As New GlobalSettings

        ' The request starts as accepted; each failing check below clears blnAccepted and sets the
        ' message that is sent back to the requester.
        blnAccepted = True
        strMsg = ""
        strDestinationPath = ""
        'import variables to check some necessary settings that would stop a 4E backup
        If objReceivingStationSettings.CanReceive = False Then
            blnAccepted = False
            strMsg = "Remote station is not licensed to receive transfers"
        ElseIf objReceivingStationSettings.ReceiveState = GlobalSettings.ReceiveStates.Inactive Then
            blnAccepted = False
            strMsg = "Remote station is licensed to receive transfers but does not have receive transfers enabled"
        ElseIf Not Directory.Exists(objReceivingStationSettings.ReceivePath) Then
            blnAccepted = False
            strMsg = "Receive path on destination server does not exist"
        Else
            Try

                'There may be a time when m_objGlobalSettings was not populated - or this code would give a VB error
                If m_objGlobalSettings.ReceiveNamingConvention = "" Then
                    ' An empty naming convention triggers one refresh; if it is still empty after
                    ' that, the request is refused rather than building a path from it.
                    m_objGlobalSettings.Refresh()
                End If

                If m_objGlobalSettings.ReceiveNamingConvention = "" Then
                    blnAccepted = False
                    strMsg = "There is a problem with the naming convention on the receiving station."
                Else

                    ' The destination folder is built from the job name, requesting station ID and
                    ' station name through the naming convention, and must lie inside the receive
                    ' path. Otherwise the exception is raised here on purpose so the Catch below
                    ' turns it into the refusal message.
                    strDestinationPath = BuildReceivePathFromNamingConvention(stcTID.strJobName, objRequestingStation.StationID, stcTID.strStationName)

                    If Not IsPathInsideFolder(strDestinationPath, m_objGlobalSettings.ReceivePath) Then
                        Throw New System.Exception("The destination path for the transfer is outside the receive path.")
                    End If

                    If Not Directory.Exists(strDestinationPath) Then
                        ' The folder is created before the space check, so a request later refused
                        ' for lack of space still leaves it in place.
                        Directory.CreateDirectory(strDestinationPath)
                    End If

                    'The following lines will modify the folder icon for the receive path
                    '------------------------------------------------------------------------------
                    Dim strAppPath As String = ""

                    ' The icon path is the folder holding the running assembly joined with
                    ' ION_Folder.ico. It is applied to the receive path root, not to the new
                    ' destination folder.
                    strAppPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location().ToString)
                    strAppPath = Formatter.AppendDirectorySeparatorIfNecessary(strAppPath)
                    strAppPath = strAppPath & "ION_Folder.ico"

                    Formatter.ChangeFolderIcon(m_objGlobalSettings.ReceivePath, "ION Operation", strAppPath)

                    'Get the size of the pre-allocated directory in bytes
                    lngPublishedSize = objReceivingStationSettings.AllocatedSpace * 1024 * 1024

                    ' Used space is the current total size of the whole receive path, so every
                    ' earlier transfer held there counts against the allocation.
                    lngFolderContentsSize = GetSizeOfFolder(objReceivingStationSettings.ReceivePath, False, 0)

                    'This checks that there is enough space on the device not on the allocated path
                    '----------------------------------------------------------------------------------
                    objDriveInfo = New DriveInfo(Directory.GetDirectoryRoot(objReceivingStationSettings.ReceivePath))

                    ' The usable space is the smaller of the allocated space not yet used by the
                    ' receive folder and the drive's free space. For example, an allocation of
                    ' 500 MB is 524,288,000 bytes; with an empty receive folder and 2 GB free on
                    ' the drive, the limit is the 500 MB.
                    If objDriveInfo.AvailableFreeSpace > lngPublishedSize - lngFolderContentsSize Then
                        lngFreeSpace = lngPublishedSize - lngFolderContentsSize
                    Else
                        lngFreeSpace = objDriveInfo.AvailableFreeSpace
                    End If

                    ' For example, 1000 MB allocated gives 1,048,576,000 bytes, and with 900 MB
                    ' already used, 104,857,600 bytes remain. If the drive has only 52,428,800
                    ' bytes free, that lower figure is the limit, so a 60 MB request is refused
                    ' with both sizes in the message.
                    If stcTID.lngFileSize > lngFreeSpace Then
                        blnAccepted = False
                        strMsg = "There is not enough free space on the allocated path to receive the transfer." & _
                        "  Space Requested = " & _
                        Formatter.GetSizeFromByteCount(stcTID.lngFileSize) & " - Space Available = " & _
                        Formatter.GetSizeFromByteCount(lngFreeSpace)
                    End If

                End If
            Catch ex
                ' Any exception in these checks, including the deliberate containment one, refuses
                ' the request with the exception text as the reply message.
                blnAccepted = False
                strMsg = ex.Message
                g_objLogger.Log("Error in handling Transfer Initiation Request - " & ex.Message, EventLogEntryType.Error)
            End Try
        End If

        'Create a receive record if everything checked out allright
        '----------------------------------------------------------
        objRR = New ReceiveRecords
        If blnAccepted Then
            ' A receive record already held for this station and backup record ID means this
            ' transfer was initiated before, so a repeat request is refused instead of creating a
            ' second record.
            If objRR.SetBy(objRequestingStation.StationID, stcTID.intBackupRecordID) = BaseObj.ReturnValue.Success Then
                blnAccepted = False
                strMsg = "Cannot initiate transfer because it already exists"

                g_objLogger.Log("Cannot initiate transfer because it already exists - " & stcTID.intBackupRecordID, EventLogEntryType.Error)

            Else

                'Ensure ReceiveJob is populated
                '--------------------------------------------
                objReceiveJob = New ReceiveJob()
                ' The receive job is keyed by station and job ID. An existing job is saved again
                ' only when its name or purge settings differ from the request, and a missing one
                ' is created with both dates set to now.
                If objReceiveJob.SetByID(objRequestingStation.StationID, stcTID.intJobID) = BaseObj.ReturnValue.Success Then
                    With objReceiveJob
                        If .JobName <> stcTID.strJobName Or .PurgeRule <> stcTID.intPurgeRule Or .PurgeValue <> stcTID.intPurgeValue Then
                            .JobName = stcTID.strJobName
                            .LastUpdated = Date.Now
                            .PurgeRule = stcTID.intPurgeRule
                            .PurgeValue = stcTID.intPurgeValue
                            .Save()
                        End If
                    End With
                Else
                    With objReceiveJob
                        .Add()
                        .CreateDate = Date.Now
                        .JobID = stcTID.intJobID
                        .JobName = stcTID.strJobName
                        .LastUpdated = Date.Now
                        .PurgeRule = stcTID.intPurgeRule
                        .PurgeValue = stcTID.intPurgeValue
                        .StationID = objRequestingStation.StationID
                        .Save()
                    End With
                End If

                'Create New receive record
                '--------------------------------------------
                With objRR
                    ' The new record starts InProgress, with zero counters and the totals from the
                    ' request. Location gets a trailing separator, so the ReceiveRecord.xml name
                    ' appended below is joined inside the destination folder instead of onto its
                    ' last name.
                    .Add()
                    .RemoteStationID = objRequestingStation.StationID
                    .StartDate = DateTime.Now
                    .Status = ReceiveRecords.ReceiveRecordStatuses.InProgress
                    .Location = Formatter.AppendDirectorySeparatorIfNecessary(strDestinationPath)
                    .BackupRecordID = stcTID.intBackupRecordID
                    .Status = ReceiveRecords.ReceiveRecordStatuses.InProgress
                    .TotalFiles = stcTID.intFileCount
                    .TotalBytes = stcTID.lngFileSize
                    .BytesProcessed = 0
                    .Errors = 0
                    .FilesProcessed = 0
                    .FilesSkipped = 0
                    .JobID = stcTID.intJobID
                    .JobName = stcTID.strJobName
                    .Message = ""
                    .OutputType = stcTID.enmOutputType
                    .Compression = stcTID.enmCompression
                    .Encryption = stcTID.enmEncryption
                    .TransferType = stcTID.enmTransferType
                    .ParentBackupPath = stcTID.strParentBackupPath
                    .Save()

                    'Create a record of the receive record in the operation directory
                    .DataTable.WriteXml(.Location & "ReceiveRecord.xml")
                End With

                'Add receive record to collection so we can track online notifications and receive messages.
                m_colReceiveRecords.Add(objRR)

            End If
        End If

        ' Both outcomes are also reported to the server through the accepted or denied
        ' notification methods. Only acceptance tells the local client, and only when it is
        ' connected.
        If blnAccepted Then

            strXML = MessageTranslator.CreateTransferInitiationReply(True, stcTID.intBackupRecordID, "Good to go!")

            SendTransferReceiveAcceptedToUniversePointServer(stcTID.intBackupRecordID)

            g_objLogger.Log("Transfer initiation request accepted. ID = " & objRequestingStation.StationID & " IP Address = " & objRequestingStation.IPAddress, EventLogEntryType.Information)

            'Otherwise - no one is there - so skip it.
            If IsEngineConnectedToIONclient() = True Then
                ' The station name shown to the client falls back to Unknown when the requester
                ' has no stored record. The notification carries the new record's ID, start date
                ' and location, plus the dataset from CreateIncomingTransferStatsDataSet.
                Dim strStationName As String = "Unknown"
                'send information to ION to let them know that a transfer has started
                'Get the name of the station that is sending the operation

                Dim objStoredStations As New StoredStations           'Need do this early for reporting purposes
                If objStoredStations.SetByID(objRequestingStation.StationID) = BaseObj.ReturnValue.Success Then
                    strStationName = objStoredStations.Name
                End If

                'instantiat the dataset to form an array
                dsIncomingXferStats = CreateIncomingTransferStatsDataSet()

                'create real aray by formatting the actual message
                strXMLToSend = MessageTranslator.CreateReceiveTransferInitiatedNotification(objRR.ID, stcTID.strJobName, stcTID.intFileCount, stcTID.lngFileSize, objRequestingStation.StationID, strStationName, objRequestingStation.IPAddress, objRR.StartDate, objRR.Location, dsIncomingXferStats)

                IONClient.SendMessage(strXMLToSend)
            End If
        Else
            g_objLogger.Log("Transfer initiation request DENIED. ID = " & objRequestingStation.StationID & " IP Address = " & objRequestingStation.IPAddress & vbCr & "Message = " & strMsg, EventLogEntryType.Warning)
            strXML = MessageTranslator.CreateTransferInitiationReply(False, stcTID.intBackupRecordID, strMsg)
            SendTransferReceiveDeniedToUniversePointServer(stcTID.intBackupRecordID, strMsg)
        End If

        ' strXML now holds the reply built in whichever branch ran, not the incoming request.
        objRequestingStation.SendMessage(strXML)

    End Sub

    ''' <summary>
    ''' Handles a request to send one stored file version back to the requesting station. The
    ''' operation needs an unpurged receive record for that station and backup record ID, and the
    ''' version must be found in the ReceiveFileIndex.xml kept in the operation folder. On success
    ''' no reply is sent here, because a new RemoteRestoreProcess takes over the station and the
    ''' located index entry; only refusals are answered directly.
    ''' </summary>
    Private Sub HandleRemoteRestoreFileRequest(ByVal strXML As String, ByVal objRequestingStation As RemoteStation)
        Dim stcRFR As MessageTranslator.rsRestoreFileRequest
        Dim blnAccepted As Boolean
        Dim rrRR As ReceiveRecords
        Dim strMsg As String
        Dim rfrsIdx As ReceiveFileRecordIndex
        Dim strPath As String
        Dim objRestore As RemoteRestoreProcess

        'Get message info
        '---------------------------------------------
        stcRFR = MessageTranslator.GetRemoteRestoreFileRequest(strXML)


        'Check
        '---------------------------------------------
        blnAccepted = True
        strMsg = ""
        rrRR = New ReceiveRecords
        If rrRR.SetBy(objRequestingStation.StationID, stcRFR.intBackupRecordID) = BaseObj.ReturnValue.Failed Then
            blnAccepted = False
            strMsg = "Remote station cannot find record for operation requested."
        ElseIf Not rrRR.PurgeDate.Year = 1900 Then
            ' A purge date whose year is not 1900 is treated as a real purge and reported with its
            ' date and time; a year of 1900 is how an unpurged record is recognised here.
            blnAccepted = False
            strMsg = "Remote station purged operation on " & rrRR.PurgeDate.ToShortDateString & " @ " & rrRR.PurgeDate.ToShortTimeString
        End If

        'Find Received File record and start restore
        '---------------------------------------------
        If blnAccepted Then
            g_objLogger.Log("Restore File request accepted. ID = " & objRequestingStation.StationID & " IP Address = " & objRequestingStation.IPAddress, EventLogEntryType.Information)

            ' The index file is read from the record's Location. SetByVersionID positions the
            ' index on the requested version, and that positioned object is what the restore
            ' process receives.
            strPath = Formatter.AppendDirectorySeparatorIfNecessary(rrRR.Location) & "ReceiveFileIndex.xml"
            rfrsIdx = New ReceiveFileRecordIndex(strPath, False)
            If rfrsIdx.SetByVersionID(stcRFR.intFileVersionID) = Index.ReturnValue.Failed Then
                blnAccepted = False
                strMsg = "Cannot locate file by Version ID - [" & stcRFR.intFileVersionID & "]"
            End If
        End If

        If blnAccepted Then
            ' The process is registered with ProcessManager before it starts, and it is given the
            ' current IONClient, which can be Nothing when no client is attached.
            objRestore = New RemoteRestoreProcess(IONClient)
            Me.ProcessManager.RemoteRestoreProcesses.Add(objRestore)
            objRestore.StartFileRestoreToRemoteStation(objRequestingStation, rfrsIdx, stcRFR.strRestoreLocation)
        Else
            g_objLogger.Log("Restore initiation request DENIED. ID = " & objRequestingStation.StationID & " IP Address = " & objRequestingStation.IPAddress & vbCr & "Message = " & strMsg, EventLogEntryType.Warning)
            strXML = MessageTranslator.CreateRemoteSingleFileRestoreReply(False, stcRFR.intFileVersionID, strMsg)
            objRequestingStation.SendMessage(strXML)
        End If


    End Sub

    ''' <summary>
    ''' Handles a request to restore a whole operation back to the requesting station. The raw
    ''' request is forwarded to the local client first, before any check, and then the receive
    ''' record is validated as in the single-file handler. The reply is sent before the restore
    ''' process is started, whether access is accepted or denied.
    ''' </summary>
    Private Sub HandleRemoteRestoreInitiationRequest(ByVal strXML As String, ByVal objRequestingStation As RemoteStation)
        Dim stcRRI As MessageTranslator.rsRemoteRestoreInitiationRequest
        Dim blnAccepted As Boolean
        Dim rrRR As ReceiveRecords
        Dim strMsg As String
        Dim objRestore As RemoteRestoreProcess

        'Get message info
        '---------------------------------------------
        stcRRI = MessageTranslator.GetRemoteRestoreInitiationRequest(strXML)

        'Notify ION of request
        '---------------------------------------------
        SendMessageToIONclient(strXML)


        'Check
        '---------------------------------------------
        blnAccepted = True
        strMsg = ""
        rrRR = New ReceiveRecords
        If rrRR.SetBy(objRequestingStation.StationID, stcRRI.intBackupRecordID) = BaseObj.ReturnValue.Failed Then
            blnAccepted = False
            strMsg = "Remote station cannot find record for operation requested."
        ElseIf Not rrRR.PurgeDate.Year = 1900 Then
            blnAccepted = False
            strMsg = "Remote station purged operation on " & rrRR.PurgeDate.ToShortDateString & " @ " & rrRR.PurgeDate.ToShortTimeString
        End If

        'Notify remote station of request
        '---------------------------------------------
        If blnAccepted Then
            g_objLogger.Log("Restore initiation request accepted. ID = " & objRequestingStation.StationID & " IP Address = " & objRequestingStation.IPAddress, EventLogEntryType.Information)

            strXML = MessageTranslator.CreateRemoteRestoreInitiationReply(True, stcRRI.intRestoreID, "Good to go!")
        Else
            g_objLogger.Log("Restore initiation request DENIED. ID = " & objRequestingStation.StationID & " IP Address = " & objRequestingStation.IPAddress & vbCr & "Message = " & strMsg, EventLogEntryType.Warning)
            strXML = MessageTranslator.CreateRemoteRestoreInitiationReply(False, stcRRI.intRestoreID, strMsg)
        End If

        objRequestingStation.SendMessage(strXML)

        'Start Restore process
        '---------------------------------------------
        If blnAccepted Then
            objRestore = New RemoteRestoreProcess(IONClient)
            Me.ProcessManager.RemoteRestoreProcesses.Add(objRestore)
            ' The process is given the restore ID and file list from the request, together with
            ' the receive record validated above.
            objRestore.StartRestoreToRemoteStation(objRequestingStation, stcRRI.intRestoreID, stcRRI.stcFiles, rrRR)
        End If

    End Sub

    ''' <summary>
    ''' Passes a restore data chunk to the running restore process with the same restore ID. Chunks
    ''' for an unknown restore, or for one whose stop was requested, are dropped without a reply.
    ''' </summary>
    Private Sub HandleRemoteRestoreFileChunkReceived(ByVal strXML As String, ByVal objRequestingStation As RemoteStation)
        Dim stcFC As MessageTranslator.rsRemoteRestoreFileChunk
        Dim objTRP As TransferRestoreProcess

        'Get message
        '---------------------------------------------
        stcFC = MessageTranslator.GetRemoteRestoreFileChunk(strXML)

        'Get ReceiveProcess
        '---------------------------------------------
        objTRP = Me.ProcessManager.RestoreTransferProcesses.GetByRestoreID(stcFC.intRestoreID)

        'Increment progress
        '---------------------------------------------
        If Not objTRP Is Nothing AndAlso objTRP.StopRequested = False Then
            objTRP.AddRemoteFileChunkMessage(stcFC)
        Else
            'DO nothing - Operation is no good anf most likely will be disposed of soon.
        End If

    End Sub

    ''' <summary>
    ''' Handles the second single-file chunk format, which is routed by restore type rather than by
    ''' ID. The chunk goes to the first restore transfer process whose type is Version, and is
    ''' dropped if there is none. With more than one Version restore running, the first in the list
    ''' receives every chunk.
    ''' </summary>
    Private Sub HandleRemoteRestoreFileChunkReceived2(ByVal strXML As String, ByVal objRequestingStation As RemoteStation)
        Dim stcFC As MessageTranslator.rsRemoteRestoreFileChunk2
        Dim objTRP As TransferRestoreProcess
        Dim i As Integer

        'Get message
        '---------------------------------------------
        stcFC = MessageTranslator.GetRemoteRestoreFileChunk2(strXML)

        'Get ReceiveProcess
        '---------------------------------------------
        objTRP = Me.ProcessManager.RestoreTransferProcesses.GetByRestoreID(0)


        'Increment progress
        '---------------------------------------------
        For i = 0 To Me.ProcessManager.RestoreTransferProcesses.Count - 1
            If Me.ProcessManager.RestoreTransferProcesses(i).RestoreType = TransferRestoreProcess.TransferRestoreTypes.Version Then
                Me.ProcessManager.RestoreTransferProcesses(i).AddRemoteSingleFileChunkMessage(stcFC)
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Closes a restore whose data came from another station. A missing restore record raises an
    ''' exception to the caller instead of being logged here.
    ''' </summary>
    Private Sub HandleRemoteRestoreCompletion(ByVal strXML As String, ByVal intStationID As Integer)
        Dim stcRC As MessageTranslator.rsRemoteRestoreCompletion
        Dim rrRR As RestoreRecords

        stcRC = MessageTranslator.GetRemoteRestoreCompletion(strXML)
        rrRR = New RestoreRecords

        ' A restore of a transfer that is still running ends itself: once its files have arrived it
        ' restores its databases, closes its record and tells the client.
        Dim objTRP As TransferRestoreProcess = Me.ProcessManager.RestoreTransferProcesses.GetByRestoreID(stcRC.intRestoreID)
        If objTRP IsNot Nothing Then
            objTRP.ProviderCompleted()
            Exit Sub
        End If

        'Get Restore record and flag complete
        '-----------------------------------------------------------------------
        If rrRR.SetByID(stcRC.intRestoreID) = BaseObj.ReturnValue.Success Then
            ' With no running process for this ID, the stored record is marked Completed with this
            ' station's current time and saved. The client is then sent a completion notice with
            ' all six counts passed as zero.
            rrRR.Status = RestoreRecords.RestoreRecordStatuses.Completed
            rrRR.EndDate = DateTime.Now
            rrRR.Save()
            SendMessageToIONclient(MessageTranslator.CreateRestoreCompletedNotification(stcRC.intRestoreID, rrRR.EndDate, 0, 0, 0, 0, 0, 0))
        Else
            Throw New System.Exception("Cannot find restore ID [" & stcRC.intRestoreID & "]")
        End If

    End Sub

    ''' <summary>
    ''' Closes a restore that the providing station stopped with an error. The record keeps the
    ''' error text and takes its end date from the message, not this station's clock, and the client
    ''' gets the same completion notice as a normal finish, with zero counts. Unlike the completion
    ''' handler, no running process is consulted first, and a missing record raises an exception.
    ''' </summary>
    Private Sub HandleRemoteRestoreStoppedByError(ByVal strXML As String, ByVal intStationID As Integer)
        Dim stcSBE As MessageTranslator.rsRemoteRestoreStoppedByErrorNotification
        Dim rrRR As RestoreRecords

        stcSBE = MessageTranslator.GetRemoteRestoreStoppedByErrorNotification(strXML)
        rrRR = New RestoreRecords

        'Get Restore record and flag stopped by error
        '-----------------------------------------------------------------------
        If rrRR.SetByID(stcSBE.intRestoreID) = BaseObj.ReturnValue.Success Then
            rrRR.Status = RestoreRecords.RestoreRecordStatuses.StoppedByError
            rrRR.EndDate = stcSBE.dteTime
            rrRR.Message = stcSBE.strError
            rrRR.Save()
            SendMessageToIONclient(MessageTranslator.CreateRestoreCompletedNotification(stcSBE.intRestoreID, rrRR.EndDate, 0, 0, 0, 0, 0, 0))
        Else
            Throw New System.Exception("Cannot find restore ID [" & stcSBE.intRestoreID & "]")
        End If

    End Sub

#End Region

End Class
End Namespace
