' Stand-in for the vendor's central server ("TalroTix" / "UniversePoint" / main server in the code):
' station 1, reached by the engine at gs_server_ip:gs_server_port. The real server can't be had.
' This small program speaks the engine's own wire protocol through the engine's own classes
' (LocalStation, RemoteStation, MessageTranslator) and listens on 127.0.0.1 only. It
'   - confirms every transmission that carries an ID (TransmissionConfirmation, 400);
'   - refuses registration, customer ID validation and every licence request (registration,
'     server authentication, licence list, apply licence): it never registers or licenses anyone,
'     so the list of a customer's stations it sends is always empty;
'   - answers version checks from an updates folder of its own: the newest "[version].zip" placed
'     there is offered, and sent whole (VersionUpdateRequest) or in chunks (VersionUpdateRequest2);
'   - answers a listener test by trying to connect back to the station on the port it names, and an
'     IP update with its confirmation;
'   - asks the connected stations for their database, their log or a restart that applies a
'     downloaded update (typed on its console: db, log, update), and keeps the database and log
'     uploads in an uploads folder of its own;
'   - acknowledges everything else.
' Start: mono CentralServer.exe [port] [updates folder] [uploads folder]   (default 9091,
' CentralServerUpdates and CentralServerUploads beside the program).

Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports ION_Engine
Imports SelreLin

Public Class CentralServerStation

    Private Const m_intCHUNK_SIZE As Integer = 65536
    Private Const m_strREFUSED As String = "Refused by the stand-in for the central server."

    Private WithEvents m_locStation As LocalStation
    Private ReadOnly m_intPort As Integer
    Private ReadOnly m_strUpdatesFolder As String
    Private ReadOnly m_strUploadsFolder As String

    ''' <summary>
    ''' Every message received, as it came, in order.
    ''' </summary>
    Public ReadOnly Received As New ConcurrentQueue(Of String)

    Public Sub New(ByVal intPort As Integer, ByVal strUpdatesFolder As String, Optional ByVal strUploadsFolder As String = Nothing)
        m_intPort = intPort
        m_strUpdatesFolder = strUpdatesFolder
        m_strUploadsFolder = If(strUploadsFolder, Path.Combine(Path.GetDirectoryName(Path.GetFullPath(strUpdatesFolder)), "CentralServerUploads"))
    End Sub

    Public ReadOnly Property UploadsFolder() As String
        Get
            Return m_strUploadsFolder
        End Get
    End Property

    ''' <summary>
    ''' Sends a message to every station connected to the server.
    ''' </summary>
    Public Sub SendToStations(ByVal strMessage As String)
        For intPos As Integer = m_locStation.RemoteStations.Count - 1 To 0 Step -1
            Dim objStation As RemoteStation = m_locStation.RemoteStations.Item(intPos)
            If objStation IsNot Nothing AndAlso objStation.Connected Then objStation.SendMessage(strMessage)
        Next
    End Sub

    Public ReadOnly Property Port() As Integer
        Get
            Return m_intPort
        End Get
    End Property

    Public Sub Start()
        If Not Directory.Exists(m_strUpdatesFolder) Then Directory.CreateDirectory(m_strUpdatesFolder)
        m_locStation = New LocalStation(IPAddress.Loopback, m_intPort, 1, 131072, 262144, Nothing)
        m_locStation.Listen(m_intPort)
    End Sub

    Public Sub [Stop]()
        If m_locStation Is Nothing Then Exit Sub
        m_locStation.StopListening()
        'a station that disconnects meanwhile leaves the list
        For intPos As Integer = m_locStation.RemoteStations.Count - 1 To 0 Step -1
            Dim objStation As RemoteStation = m_locStation.RemoteStations.Item(intPos)
            If objStation IsNot Nothing AndAlso objStation.Connected Then objStation.Disconnect()
        Next
    End Sub

    Private Sub m_locStation_ReceiveComplete(ByVal objStation As RemoteStation, ByVal bytMessage() As Byte, ByVal lngMessageSize As Long, ByVal intTransmissionID As Integer, ByVal lngProcessingTime As Long, ByVal dteDateInitiated As Date) Handles m_locStation.ReceiveComplete
        Try
            Dim strXML As String = Encoder.GetString(bytMessage)
            Dim enmType As MessageTranslator.EventTypes = MessageTranslator.DetermineMessageType(strXML)
            Console.WriteLine(Date.Now.ToString("HH:mm:ss") & " station " & objStation.StationID & " [" & objStation.IPAddress & "]: " & enmType.ToString & " (" & CInt(enmType) & "), transmission " & intTransmissionID)
            Received.Enqueue(strXML)

            If intTransmissionID <> 0 Then
                objStation.SendMessage(MessageTranslator.CreateTransmissionConfirmation(intTransmissionID), intTransmissionID, Date.Now)
            End If

            Select Case enmType
                Case MessageTranslator.EventTypes.RegistrationRequest
                    Reply(objStation, MessageTranslator.CreateRegisterStationReply(False, 0, m_strREFUSED), intTransmissionID)

                Case MessageTranslator.EventTypes.ValidateFunIDRequest
                    ' The refusal carries no customer ID, as the engine saves the one a reply carries.
                    Reply(objStation, MessageTranslator.CreateValidateFunIDReply("", False, m_strREFUSED), intTransmissionID)

                Case MessageTranslator.EventTypes.ServerAuthenticationRequest
                    Dim stcRequest As MessageTranslator.ServerAuthenticateRequest = MessageTranslator.GetServerAuthenticationRequest(strXML)
                    Reply(objStation, MessageTranslator.CreateServerAuthenticationReply(False, False, False, False, False, False, False, False, 0, 0, "", False, Date.Today, m_strREFUSED, stcRequest.UniqueID), intTransmissionID)

                Case MessageTranslator.EventTypes.LicenseInfoRequest
                    Dim stcRequest As MessageTranslator.LicenseInfoRequest = MessageTranslator.GetLicenseInfoRequest(strXML)
                    Reply(objStation, MessageTranslator.CreateLicenseInfoReply(stcRequest.strFunID, New MessageTranslator.LicenseInfo() {}), intTransmissionID)

                Case MessageTranslator.EventTypes.ApplyLicenseRequest
                    Reply(objStation, MessageTranslator.CreateApplyLicenseReply(False, m_strREFUSED), intTransmissionID)

                Case MessageTranslator.EventTypes.VersionAvailableRequest
                    Dim strVersion As String = GetNewerVersion(MessageTranslator.GetVersionAvailableRequest(strXML).strLastestVersionDownloaded)
                    Reply(objStation, MessageTranslator.CreateVersionAvailableReply(strVersion <> "", strVersion), intTransmissionID)

                Case MessageTranslator.EventTypes.VersionUpdateRequest
                    Dim strVersion As String = GetNewerVersion(MessageTranslator.GetVersionUpdateRequest(strXML).strLastestVersionDownloaded)
                    If strVersion = "" Then
                        Reply(objStation, MessageTranslator.CreateVersionUpdateReply(False, "", ""), intTransmissionID)
                    Else
                        Reply(objStation, MessageTranslator.CreateVersionUpdateReply(True, strVersion, GetUpdatePath(strVersion)), intTransmissionID)
                    End If

                Case MessageTranslator.EventTypes.VersionUpdateRequest2
                    Dim strVersion As String = GetNewerVersion(MessageTranslator.GetVersionUpdateRequest(strXML).strLastestVersionDownloaded)
                    If strVersion = "" Then
                        Reply(objStation, MessageTranslator.CreateVersionUpdateReply(False, "", ""), intTransmissionID)
                    Else
                        SendUpdateInChunks(objStation, strVersion)
                    End If

                Case MessageTranslator.EventTypes.ListenerTestRequest
                    Dim stcRequest As MessageTranslator.ListenerTestRequest = MessageTranslator.GetListenerTestRequest(strXML)
                    Dim strError As String = TryConnectBack(objStation.IPAddress, stcRequest.intPort)
                    objStation.SendMessage(MessageTranslator.CreateListenerTestReply(strError = "", strError))

                Case MessageTranslator.EventTypes.RemoteStationsRequest
                    Reply(objStation, MessageTranslator.CreateRemoteStationsReply(New MessageTranslator.RemoteStationsInfo() {}), intTransmissionID)

                Case MessageTranslator.EventTypes.StationIPupdateNotification
                    Reply(objStation, MessageTranslator.CreateStationIPupdateConfirmation(), intTransmissionID)

                Case MessageTranslator.EventTypes.StationDBReply
                    SaveUpload(objStation, ".udb", Encoder.GetBytes(GetNode(strXML, "DB")))

                Case MessageTranslator.EventTypes.EventLogTransfer
                    SaveUpload(objStation, ".log", New Aced.Compression.AcedInflator().Decompress(Encoder.GetBytes(GetNode(strXML, "LOG")), 0, 0, 0))

                Case Else
                    'acknowledged by the confirmation above
            End Select
        Catch ex As Exception
            Console.WriteLine("Error handling a message: " & ex.ToString)
        End Try
    End Sub

    Private Sub Reply(ByVal objStation As RemoteStation, ByVal strMessage As String, ByVal intTransmissionID As Integer)
        objStation.SendMessage(strMessage, intTransmissionID, Date.Now)
    End Sub

    Private Shared Function GetNode(ByVal strXML As String, ByVal strName As String) As String
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.LoadXml(strXML)
        Return xmlDoc.DocumentElement.SelectSingleNode(strName).InnerText
    End Function

    ''' <summary>
    ''' A database or log a station uploaded: "[station ID] [date and time].udb/.log" in the uploads folder.
    ''' </summary>
    Private Sub SaveUpload(ByVal objStation As RemoteStation, ByVal strExtension As String, ByVal bytFile() As Byte)
        Directory.CreateDirectory(m_strUploadsFolder)
        Dim strPath As String = Path.Combine(m_strUploadsFolder, objStation.StationID & " " & Date.Now.ToString("yyyyMMdd-HHmmss") & strExtension)
        File.WriteAllBytes(strPath, bytFile)
        Console.WriteLine("Upload saved: " & strPath)
    End Sub

    Private Function GetUpdatePath(ByVal strVersion As String) As String
        Return Path.Combine(m_strUpdatesFolder, "[" & strVersion & "].zip")
    End Function

    ''' <summary>
    ''' The highest version named by a "[version].zip" in the updates folder when it is above the
    ''' version the station already has, else "".
    ''' </summary>
    Private Function GetNewerVersion(ByVal strStationVersion As String) As String
        Dim objStationVersion As Version = Nothing
        If Not Version.TryParse(strStationVersion, objStationVersion) Then objStationVersion = New Version(0, 0)

        Dim objBest As Version = Nothing
        For Each strFile As String In Directory.GetFiles(m_strUpdatesFolder, "*.zip")
            Dim strName As String = Path.GetFileNameWithoutExtension(strFile)
            Dim objVersion As Version = Nothing
            If strName.StartsWith("[") AndAlso strName.EndsWith("]") AndAlso Version.TryParse(strName.Substring(1, strName.Length - 2), objVersion) AndAlso objVersion > objStationVersion Then
                If objBest Is Nothing OrElse objVersion > objBest Then objBest = objVersion
            End If
        Next
        If objBest Is Nothing Then Return ""
        Return objBest.ToString
    End Function

    Private Sub SendUpdateInChunks(ByVal objStation As RemoteStation, ByVal strVersion As String)
        Dim bytFile() As Byte = File.ReadAllBytes(GetUpdatePath(strVersion))
        Dim intTotalChunks As Integer = Math.Max(1, CInt(Math.Ceiling(bytFile.Length / m_intCHUNK_SIZE)))

        For intChunk As Integer = 1 To intTotalChunks
            Dim intStart As Integer = (intChunk - 1) * m_intCHUNK_SIZE
            Dim bytChunk(Math.Min(m_intCHUNK_SIZE, bytFile.Length - intStart) - 1) As Byte
            Array.Copy(bytFile, intStart, bytChunk, 0, bytChunk.Length)
            objStation.SendMessage(MessageTranslator.CreateVersionFileChunk(strVersion, bytChunk, intChunk, intTotalChunks, bytFile.Length))
        Next
    End Sub

    ''' <summary>
    ''' "" when a connection to the station's address on the port succeeds, else the reason.
    ''' </summary>
    Private Function TryConnectBack(ByVal strIPAddress As String, ByVal intPort As Integer) As String
        Try
            Using objClient As New TcpClient
                Dim iarConnect As IAsyncResult = objClient.BeginConnect(strIPAddress, intPort, Nothing, Nothing)
                If Not iarConnect.AsyncWaitHandle.WaitOne(5000) Then Return "No answer on port " & intPort
                objClient.EndConnect(iarConnect)
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

End Class

Public Module CentralServerProgram

    Public Sub Main(ByVal args() As String)
        Dim intPort As Integer = 9091
        If args.Length > 0 Then intPort = CInt(args(0))
        Dim strUpdates As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CentralServerUpdates")
        If args.Length > 1 Then strUpdates = args(1)
        Dim strUploads As String = Nothing
        If args.Length > 2 Then strUploads = args(2)

        Dim objServer As New CentralServerStation(intPort, strUpdates, strUploads)
        objServer.Start()
        Console.WriteLine("Central server stand-in listening on 127.0.0.1:" & intPort & ", updates from " & strUpdates & " (Ctrl+C ends it; db, log or update asks the stations)")

        Dim thdConsole As New Thread(Sub()
                                         Dim strLine As String = Console.ReadLine()
                                         Do Until strLine Is Nothing
                                             Select Case strLine.Trim.ToLower
                                                 Case "db" : objServer.SendToStations(MessageTranslator.CreateStationDBRequest())
                                                 Case "log" : objServer.SendToStations(MessageTranslator.CreateEventLogTransfer())
                                                 Case "update" : objServer.SendToStations(MessageTranslator.CreateIONRestartRequest(MessageTranslator.IONrestartOptions.Restart, False, True))
                                             End Select
                                             strLine = Console.ReadLine()
                                         Loop
                                     End Sub)
        thdConsole.IsBackground = True
        thdConsole.Start()

        Dim evtEnd As New ManualResetEvent(False)
        AddHandler Console.CancelKeyPress, Sub(sender, e)
                                               e.Cancel = True
                                               evtEnd.Set()
                                           End Sub
        evtEnd.WaitOne()
        objServer.Stop()
    End Sub

End Module
