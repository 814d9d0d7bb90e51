Imports System.IO
Imports System.Security.Cryptography
Imports System.Net.Mail
Imports System.Text.UTF8Encoding
Imports System.Diagnostics.Process
Imports Microsoft.Win32

Namespace ION_Engine
Partial Public Class ION_Engine
    ''' <summary>
    ''' Routes one received XML message by the event type parsed from it. objRemoteStation is the
    ''' station that sent it. Replies go back to that station, to the client connection held in
    ''' IONClient, or to the server connection. intTransmissionID ties replies to the original
    ''' transmission, and several branches treat 0 as "none". dteDateInitiated is read in only one
    ''' branch, the remote access authorization reply.
    ''' </summary>
    Private Sub DecipherMessage(ByVal strXML As String, ByVal intTransmissionID As Integer, ByVal objRemoteStation As RemoteStation, ByVal dteDateInitiated As Date)

        ' Every branch runs inside this Try. A parse failure or an error in any handler is logged
        ' and swallowed, so the caller never sees the exception, and the steps after the failing
        ' call in that branch are skipped.
        Try
            ' The type is decided once from the raw XML. Branches below that need fields parse the
            ' same string again into their own message object.
            Dim e As EventTypes = MessageTranslator.DetermineMessageType(strXML)

            Select Case e

                Case EventTypes.TransmissionConfirmation

                    ' A confirmation only closes out the stored event message for this
                    ' transmission ID. Nothing is sent back.
                    UpdateEventMessageAfterReplyReceived(intTransmissionID)

                Case EventTypes.StationIPupdateNotification

                    ' Only the transmission ID is passed on; the XML itself is not used by this
                    ' branch.
                    SendIPUpdateToMainServer(intTransmissionID)

                Case EventTypes.StationIPupdateConfirmation

                    ' The confirmation is passed to the client with the same transmission ID, so
                    ' both ends refer to one transmission.
                    SendMessageToIONclient(strXML, intTransmissionID)

                Case EventTypes.ServerAuthenticationRequest

                    ' The sender becomes the client connection only when none is held or the held
                    ' one has dropped; a live client is kept. UpdateProcessWithIONclient runs
                    ' right after every swap so the rest of the process uses the new connection.
                    If IONClient Is Nothing OrElse IONClient.Connected = False Then

                        IONClient = objRemoteStation
                        UpdateProcessWithIONclient()

                    End If

                    Dim strMessage As String
                    Dim strUPmacAddress As String

                    ' The ID is chosen three ways. With no stored ID, one is read from the local
                    ' computer. A stored ID is kept only if this machine still has that MAC
                    ' address. Otherwise it is replaced by a fresh local one. The choice is used
                    ' for this message only; this branch never writes it back to the settings.
                    If m_objGlobalSettings.UniqueID = "" Then    'If the global settings file does not yet contain the unique ID             

                        strUPmacAddress = LocalStation.LocalComputer.GetUniqueID()

                    Else           'If it does, we'll check that the mac-address found is part of the local computer

                        If LocalComputer.DoesMacAddressExist(m_objGlobalSettings.UniqueID) Then

                            strUPmacAddress = m_objGlobalSettings.UniqueID

                        Else
                            'If it is not, then we'll try to update that mac-address with one that matches the local computer
                            strUPmacAddress = LocalStation.LocalComputer.GetUniqueID

                        End If

                    End If

                    ' The client's request is not forwarded as-is; a new authentication request
                    ' carrying the chosen ID is built instead.
                    strMessage = MessageTranslator.CreateServerAuthenticationRequest(strUPmacAddress)

                    ' For an Integer, Nothing is 0. So the message is sent with the transmission
                    ' ID and the current time only when a nonzero ID came in, and is sent bare
                    ' otherwise.
                    If intTransmissionID <> Nothing Then

                        TalroTixServer.SendMessage(strMessage, intTransmissionID, DateTime.Now)

                    Else

                        TalroTixServer.SendMessage(strMessage)

                    End If

                Case EventTypes.ServerAuthenticationReply

                    ' Order matters here: the reply is recorded against the transmission first,
                    ' then acted on locally, and only then passed to the client.
                    UpdateRepliesCollection(strXML, EventTypes.ServerAuthenticationReply, objRemoteStation, DateTime.Now, intTransmissionID)

                    HandleServerAuthenticationReply(strXML)

                    SendMessageToIONclient(strXML, intTransmissionID)

                Case EventTypes.xoTakeControlRequest

                    ' A take-control request replaces any connected client. The old connection is
                    ' closed before the sender is adopted, unlike the branches that keep a live
                    ' client.
                    If IONClient IsNot Nothing AndAlso IONClient.Connected Then IONClient.Disconnect()

                    IONClient = objRemoteStation
                    UpdateProcessWithIONclient()

                    Dim strMessage As String = MessageTranslator.CreateTakeControlReply(blnSuccess:=True, strMsg:="")

                    ' The success reply goes to the newly adopted client, which at this point is
                    ' the sender itself.
                    IONClient.SendMessage(strMessage, intTransmissionID, DateTime.Now)


                Case EventTypes.ValidateFunIDRequest
                    Dim objValidateFunIDRequest As MessageTranslator.ValidateFunIDRequest

                    ' The FunID is taken from the client's request and put into a freshly built
                    ' request for the server. The sender is adopted as client only after that
                    ' send.
                    objValidateFunIDRequest = MessageTranslator.GetValidateFunIDRequest(strXML)

                    Dim strMessage As String = MessageTranslator.CreateValidateFunIDRequest(objValidateFunIDRequest.strFunID)

                    TalroTixServer.SendMessage(strMessage)

                    If IONClient Is Nothing OrElse IONClient.Connected = False Then

                        IONClient = objRemoteStation
                        UpdateProcessWithIONclient()

                    End If

                Case EventTypes.ApplyLicenseRequest

                    Dim objApplyLicenseRequest As MessageTranslator.ApplyLicenseRequest

                    objApplyLicenseRequest = MessageTranslator.GetApplyLicenseRequest(strXML)

                    ' Only the license ID comes from the client's message. The station ID is taken
                    ' from this station's global settings.
                    TalroTixServer.SendMessage(MessageTranslator.CreateApplyLicenseRequest(m_objGlobalSettings.StationID, objApplyLicenseRequest.intLicenseID))

                ' These messages go to the server verbatim. The same nonzero-transmission-ID rule
                ' as in the authentication branch decides which send overload is used.
                Case EventTypes.ApplyLicenseRequest, EventTypes.IONClosedByWindowsShutDown, EventTypes.IONClosedByTaskManager, EventTypes.IONClosedByApplicationExitCall, EventTypes.IONClosedByUser, EventTypes.LicenseInfoRequest, EventTypes.RemoteStationsRequest, EventTypes.SuggestionNotification, EventTypes.StationInfoUpdateNotification, EventTypes.StationEmailNotficationUpdateNotification, EventTypes.TestEmailNotficationRequest

                    If intTransmissionID <> Nothing Then

                        TalroTixServer.SendMessage(strXML, intTransmissionID, DateTime.Now)

                    Else

                        TalroTixServer.SendMessage(strXML)

                    End If


                Case EventTypes.StationSettingsUpdateNotification
                    ' Settings updates, listener tests and client restarts are handled locally;
                    ' none of these branches forwards anything itself.
                    HandleStationSettingsUpdate()

                Case EventTypes.ListenerTestRequest
                    HandleListenerTestRequest(strXML, intTransmissionID)

                Case EventTypes.IONClientRestartRequest

                    HandleClientRestartRequest()

                Case EventTypes.RegistrationRequest

                    Dim objStationInfo As MessageTranslator.StationInfo
                    Dim strUPmacAddress As String

                    ' The parsed request supplies the FunID and the user-given name. The ID below
                    ' is chosen the same three ways as in the authentication branch.
                    objStationInfo = MessageTranslator.GetRegisterStationRequest(strXML)

                    If m_objGlobalSettings.UniqueID = "" Then    'If the global settings file does not yet contain the unique ID             

                        strUPmacAddress = LocalStation.LocalComputer.GetUniqueID()

                    Else           'If it does, we'll check that the mac-address found is part of the local computer

                        If LocalComputer.DoesMacAddressExist(m_objGlobalSettings.UniqueID) Then

                            strUPmacAddress = m_objGlobalSettings.UniqueID

                        Else
                            'If it is not, then we'll try to update that mac-address with one that matches the local computer
                            strUPmacAddress = LocalStation.LocalComputer.GetUniqueID

                        End If

                    End If

                    'the name is saved before the request goes, so the reply's registration state is not overwritten by it
                    If m_objGlobalSettings.UserGivenStationName <> objStationInfo.UserGivenName Then

                        ' The name is set on a separate GlobalSettings instance and saved. Refresh
                        ' then reloads the shared m_objGlobalSettings, so later reads in this
                        ' process, including this comparison on the next request, see the new
                        ' name. If the name is unchanged, nothing is written.
                        Dim GS As New GlobalSettings
                        GS.UserGivenStationName = objStationInfo.UserGivenName

                        GS.Save()
                        m_objGlobalSettings.Refresh()

                    End If

                    ' The registration request carries the client's FunID and name together with
                    ' the chosen ID. The sender is adopted as client afterwards, and only if no
                    ' live one is held.
                    SendRegisterStationRequest(objStationInfo.FunID, objStationInfo.UserGivenName, strUPmacAddress)

                    If IONClient Is Nothing OrElse IONClient.Connected = False Then

                        IONClient = objRemoteStation
                        UpdateProcessWithIONclient()

                    End If

                Case EventTypes.ValidateFunIDReply
                    ' The reply is handled locally before the client sees it. Like the
                    ' registration reply, it is forwarded without a transmission ID.
                    HandleValidateFunIDReply(strXML)

                    SendMessageToIONclient(strXML)

                Case EventTypes.RegistrationReply

                    HandleRegisterStationReply(strXML)
                    SendMessageToIONclient(strXML)

                Case EventTypes.ApplyLicenseReply, EventTypes.LicenseInfoReply, EventTypes.ListenerTestReply
                    ' These replies are recorded under their own type, with the current time, and
                    ' then forwarded to the client without the transmission ID.
                    UpdateRepliesCollection(strXML, e, objRemoteStation, DateTime.Now, intTransmissionID)

                    SendMessageToIONclient(strXML)

                Case EventTypes.VersionAvailableRequest

                    Dim strMessage As String

                    ' The request carries the latest downloaded version string and goes to the
                    ' server under the incoming transmission ID.
                    strMessage = MessageTranslator.CreateVersionAvailableRequest(GetLatestVersionDownloaded)

                    TalroTixServer.SendMessage(strMessage, intTransmissionID, DateTime.Now)

                Case EventTypes.VersionAvailableReply

                    UpdateRepliesCollection(strXML, e, objRemoteStation, DateTime.Now, intTransmissionID)
                    ' Unlike the license and listener replies above, this reply keeps its
                    ' transmission ID when forwarded to the client.
                    SendMessageToIONclient(strXML, intTransmissionID)

                Case EventTypes.VersionUpdateRequest

                    Dim strMessage As String

                    strMessage = MessageTranslator.CreateVersionUpdateRequest(GetLatestVersionDownloaded)

                    TalroTixServer.SendMessage(strMessage, intTransmissionID, DateTime.Now)

                Case EventTypes.VersionUpdateRequest2

                    'This is a special duplicate update request to allow for compatibility between the IONCenty and old versions
                    Dim strMessage As String

                    ' Built by its own translator call, but otherwise sent exactly like
                    ' VersionUpdateRequest above.
                    strMessage = MessageTranslator.CreateVersionUpdateRequest2(GetLatestVersionDownloaded)

                    TalroTixServer.SendMessage(strMessage, intTransmissionID, DateTime.Now)

                Case EventTypes.VersionUpdateReply

                    HandleVersionUpdateReply(strXML)

                Case EventTypes.UpdateFileChunk

                    ' Each chunk is handed on as it arrives; this branch keeps no state of its own
                    ' between chunks.
                    HandleVersionFileChunk(strXML)


                Case EventTypes.VersionDownloadedRequest

                    Dim strMessage As String

                    If GetLatestVersionDownloaded() = My.Application.Info.Version.ToString Then
                        strMessage = MessageTranslator.CreateVersionDownloadedReply(False, GetLatestVersionDownloaded())
                    Else
                        strMessage = MessageTranslator.CreateVersionDownloadedReply(True, GetLatestVersionDownloaded())
                    End If

                    objRemoteStation.SendMessage(strMessage, intTransmissionID, DateTime.Now)

                Case EventTypes.EventLogTransfer
                    ' Nothing from this message's XML is used; its type alone triggers the log
                    ' send.
                    SendErrorLogsToUniversePoint()

                Case EventTypes.TransferFileChunk
                    ' File chunk and failure messages go straight to their handlers with the
                    ' sender's StationID. Unlike the initiation and completion messages below,
                    ' they are not stored as received event transmissions.
                    HandleTransferFileChunkMessage(strXML, objRemoteStation.StationID)
                Case EventTypes.TransferFileFailed
                    HandleTransferFileFailedMessage(strXML, objRemoteStation.StationID)

                Case EventTypes.TransferInitiationRequest
                    ' Transfer control messages are first stored as received event transmissions
                    ' keyed by the sender's IP address, then handled. Most of them are then also
                    ' forwarded to the client.
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    HandleTransferInitiationRequest(strXML, objRemoteStation)

                Case EventTypes.TransferInitiationReply
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    HandleTransferInitiationReply(strXML, objRemoteStation)
                    SendMessageToIONclient(strXML)

                Case EventTypes.TransferCompletion
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    HandleTransferCompletionMessage(strXML, objRemoteStation.StationID)
                    SendMessageToIONclient(strXML)

                Case EventTypes.TransferStoppedByUserNotification
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    HandleTransferStoppedByRemoteStationUser(strXML, objRemoteStation.StationID)
                    SendMessageToIONclient(strXML)

                Case EventTypes.TransferStoppedByErrorNotification
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    HandleTransferStoppedByRemoteStationError(strXML, objRemoteStation.StationID)
                    SendMessageToIONclient(strXML)

                Case EventTypes.RemoteStationsReply
                    Dim objRemoteStationsReply As MessageTranslator.RemoteStationsReply
                    ' The handler receives the parsed reply, while the raw XML is what gets
                    ' recorded and forwarded.
                    objRemoteStationsReply = MessageTranslator.GetRemoteStationsReply(strXML)
                    UpdateRepliesCollection(strXML, EventTypes.RemoteStationsReply, objRemoteStation, DateTime.Now, intTransmissionID)

                    HandleRemoteStationInfoReply(objRemoteStationsReply)
                    SendMessageToIONclient(strXML)

                Case EventTypes.rsRemoteRestoreInitiationRequest
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    HandleRemoteRestoreInitiationRequest(strXML, objRemoteStation)

                Case EventTypes.rsRemoteRestoreInitiationReply
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    ' Restore initiation replies and single-file restore replies are recorded and
                    ' forwarded only; no local handling happens in these branches.
                    SendMessageToIONclient(strXML)

                Case EventTypes.rsInitiateRestoreOfSingleFileReply
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    SendMessageToIONclient(strXML)


                Case EventTypes.rsRemoteRestoreFileChunkReceived
                    ' Restore chunk messages are not stored as event transmissions. Their handlers
                    ' receive the whole sender station, not just its StationID.
                    HandleRemoteRestoreFileChunkReceived(strXML, objRemoteStation)

                Case EventTypes.rsRemoteRestoreFileChunkReceived2
                    HandleRemoteRestoreFileChunkReceived2(strXML, objRemoteStation)

                Case EventTypes.rsStopRequest
                    HandleRestoreStopRequest(strXML)

                Case EventTypes.rsRemoteRestoreFileRequest
                    HandleRemoteRestoreFileRequest(strXML, objRemoteStation)

                Case EventTypes.rsRemoteRestoreStoppedByError
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    HandleRemoteRestoreStoppedByError(strXML, objRemoteStation.StationID)
                    SendMessageToIONclient(strXML)

                Case EventTypes.rsRemoteRestoreStoppedByUser
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    HandleRemoteRestoreStoppedByUser(strXML, objRemoteStation.StationID)
                    SendMessageToIONclient(strXML)

                Case EventTypes.rsRemoteRestoreCompletion
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    HandleRemoteRestoreCompletion(strXML, objRemoteStation.StationID)
                    ' After completion is recorded and handled, the link to the sending station is
                    ' closed if it is still open. A station that has already dropped is left
                    ' alone.
                    If objRemoteStation.Connected Then
                        objRemoteStation.Disconnect()
                    End If


                Case EventTypes.StationDBRequest
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    HandleDBRequest()

                Case EventTypes.jbAllJobStatsRequest
                    ' Of the job requests, only the stats request also passes the sender station;
                    ' stop, pause and resume receive just the XML.
                    HandleJobStatsRequest(strXML, objRemoteStation)

                Case EventTypes.jbStopRequest
                    HandleJobStopRequest(strXML)

                Case EventTypes.jbPauseRequest
                    HandleJobPauseRequest(strXML)

                Case EventTypes.jbResumeRequest
                    HandleJobResumeRequest(strXML)

                Case EventTypes.rsInitiateRestoreOfBackupRequest
                    ' Restore initiation requests pass the sender and the incoming transmission ID
                    ' to their handlers along with the XML.
                    HandleRestoreOfBackupInitiationRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.rsInitiateRestoreOfTransferRequest
                    HandleRestoreOfTransferInitiationRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.rsInitiateRestoreOfSingleFileRequest
                    HandleRestoreOfSingleFileRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.jbCurrentDisplayNotification
                    HandleCurrentDisplayJobNotification(strXML)

                Case EventTypes.xoDrivesRequest
                    HandleDriveInfoRequest(objRemoteStation)

                Case EventTypes.xoGetSubFolderAndFilesRequest
                    ' The request is parsed inline and the parsed object is passed on. Folder size
                    ' and file size requests share one handler and differ only in which parse call
                    ' builds its argument.
                    HandleSubFolderAndFileRequest(objRemoteStation, MessageTranslator.GetSubFoldersAndFilesRequest(strXML), intTransmissionID)

                Case EventTypes.xoGetFolderSizeRequest
                    HandleGetSizeOfFolderOrFileRequest(objRemoteStation, MessageTranslator.GetGetFolderSizeRequest(strXML))

                Case EventTypes.xoGetFileSizeRequest
                    HandleGetSizeOfFolderOrFileRequest(objRemoteStation, MessageTranslator.GetGetFileSizeRequest(strXML))

                Case EventTypes.xoRemoteAccessAuthorizationReply
                    ' This is the only reply record here that keeps the caller-supplied initiation
                    ' date instead of the current time.
                    UpdateRepliesCollection(strXML, e, objRemoteStation, dteDateInitiated, intTransmissionID)

                Case EventTypes.xoRemoteAccessAuthorizationRequest
                    HandleRemoteAccessAuthorizationRequest(objRemoteStation, strXML, intTransmissionID)

                Case EventTypes.xoEngineStopRequest
                    HandleEngineStopRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.xoDeleteJobOperationsRequest
                    HandleDeleteJobOperationsRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.xoDeleteReceiveOperationsRequest
                    HandleDeleteReceiveRecordsRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.xoPathExistsRequest
                    HandlePathExistsRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.xoTransferOperationFolderRequest

                Case EventTypes.xoSQLokRequest
                    HandleSQLokRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.xoSQLAvailableInstancesRequest
                    HandleSQLAvailableInstancesRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.xoSQLDatabasesRequest
                    HandleSQLDatabasesRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.xoOutlookStorePathsRequest
                    HandleOutlookStorePathsRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.xoExchangeStorageGroupsRequest
                    HandleExchangeStorageGroupsRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.xoConnectedStationsRequest
                    ' The handler receives the local station's full list of remote stations along
                    ' with the asking station.
                    HandleConnectedStationsRequest(LocalStation.RemoteStations, objRemoteStation, intTransmissionID)

                Case EventTypes.xoIncomingTransferStatsRequest
                    HandleIncomingTransferStatsRequest(objRemoteStation, intTransmissionID)

                Case EventTypes.Message
                    EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                    Dim objMyMessage As MessageTranslator.Message
                    objMyMessage = MessageTranslator.GetMessage(strXML)

                    ' Plain messages are recorded as received, and their text is written to the
                    ' log as information; no reply is sent.
                    g_objLogger.Log("Message received from server - [" & objMyMessage.strMessage & "]", EventLogEntryType.Information)

                Case EventTypes.ErrorMessage

                    ' Error messages from the station whose StationID is 1 are parsed and logged
                    ' as errors. From any other station they are recorded as received and passed
                    ' verbatim to the server connection, without a transmission ID.
                    If objRemoteStation.StationID = 1 Then
                        Dim objErrMessage As MessageTranslator.ErrorMessage
                        objErrMessage = MessageTranslator.GetErrorMessage(strXML)

                        g_objLogger.Log("Error message received from server - [" & objErrMessage.strMessage & "]", EventLogEntryType.Error)
                    Else
                        EventTransmissions.CreateEventTransmission(objRemoteStation.IPAddress, strXML, e, EventTransmissions.TransmissionStatuses.Received)
                        TalroTixServer.SendMessage(strXML)
                    End If

                Case EventTypes.dbNonQueryRequest
                    ' Debug.Print runs only in builds with DEBUG defined, so these trace lines do
                    ' nothing in release builds.
                    Debug.Print("Execute Non Query Request")
                    HandleNonQueryRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.dbQueryRequest
                    Debug.Print("Execute Query Request")
                    HandleQueryRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.dbScalarRequest
                    Debug.Print("Execute Scalar Request")
                    HandleScalarRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.dbUpdateRequest
                    Debug.Print("Update Request")
                    HandleUpdateRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.dbUpdateGlobalSettingsRequest
                    Debug.Print("GS Update Request")
                    HandleUpdateGlobalSettingsRequest(strXML, objRemoteStation, intTransmissionID)

                    ' The event is raised only after the handler returns normally. If the handler
                    ' throws, the Catch below runs and subscribers are not notified.
                    RaiseEvent GlobalSettingsUpdated()

                Case EventTypes.rgRegistryUpdateRequest
                    Debug.Print("Registry Update Request")
                    HandleRegistryUpdateRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.rgRegistryValueRequest
                    Debug.Print("Registry Value Request")
                    HandleRegistryValueRequest(strXML, objRemoteStation, intTransmissionID)

                Case EventTypes.IONDownloadUpdateRequest
                    g_objLogger.Log("Attempting to download new update. [MS]", EventLogEntryType.Information)

                    Dim strMessage As String

                    ' This sends the same request as VersionUpdateRequest, preceded by an
                    ' information log entry.
                    strMessage = MessageTranslator.CreateVersionUpdateRequest(GetLatestVersionDownloaded)

                    TalroTixServer.SendMessage(strMessage, intTransmissionID, DateTime.Now)

                Case EventTypes.IONRestartRequest
                    HandleIONrestartRequest(strXML)

                Case Else

                    ' Unrecognized types are logged with the enum's numeric value and the sender's
                    ' IP address; nothing is sent back.
                    g_objLogger.Log("Invalid Request - " & e & " - [" & objRemoteStation.IPAddress & "]", Diagnostics.EventLogEntryType.Information)


            End Select

        Catch ex As Exception
            ' The exception is only logged with this label; nothing is retried, and no error reply
            ' goes to the sender.
            g_objLogger.Log(ex, "Decipher Message")

        End Try

    End Sub

End Class
End Namespace
