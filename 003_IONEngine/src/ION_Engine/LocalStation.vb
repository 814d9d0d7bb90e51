' Accepts incoming TCP connections and wraps each accepted socket in a RemoteStation that is kept
' in a shared collection, then relays connection, transfer and error notifications to subscribers.
' Listen starts the listener, raises ListeningEvent (which this class also handles to record the
' port) and arms an asynchronous accept. ListenCallback completes each accept, raises
' ConnectionRequest, starts receiving on the new station and re-arms the accept, so one pending
' accept exists until the listener is stopped. The Friend Invoke* methods either marshal onto the
' thread of the supplied ISynchronizeInvoke or raise directly, and the Raise* methods they reach
' also keep the station collection and the receiving flag up to date.
Imports System.ComponentModel
Imports System.Net.Sockets
Imports System.Threading
Imports System.Net

Namespace ION_Engine
Public Class LocalStation
    Inherits TcpListener
#Region "Declarations"
    Const m_strTEMP_PASSWORD As String = "<password>"
    ''' <summary>
    ''' Applied as NoDelay to every RemoteStation built by either CreateRemoteStation overload.
    ''' </summary>
    Const m_blnNO_DELAY_SWITCH As Boolean = True
    Private m_intListeningPort As Integer 'this is set only upon Receiving a ListeningEvent for START and 0 upon Stopped
    ''' <summary>
    ''' Set True by RaiseSendInitiated, RaiseReceiveInitiated and RaiseReceiveProgress, and False by
    ''' RaiseReceiveComplete and RaiseErrorEvent.
    ''' </summary>
    Private m_blnIsReceiving As Boolean
    ''' <summary>
    ''' Stations are added or removed in RaiseConnected, RaiseConnRequest and RaiseErrorEvent, and
    ''' DisconnectFromAllStations may replace the whole instance, so a reference obtained earlier
    ''' from RemoteStations can go stale.
    ''' </summary>
    Private m_colRemoteStations As New RemoteStationCollection
    ''' <summary>
    ''' When Nothing, every event is raised on whatever thread called the Invoke* method.
    ''' </summary>
    Private m_objSyncObject As ISynchronizeInvoke
    Private m_strLastReceivedDataMessage As String
    Private m_blnReplyReceived As Boolean = False
    Private m_intBufferSize As Integer = 102400 '100K, size of the buffer we will read from the socket
    Private m_intStationID As Integer
    Private m_objLocalComputer As LocalComputer
#End Region
#Region "Constructor"
    ''' <param name="ipaLocalAddress">IPAddress reference obtained from  MyBase.GetHostEntry(MyBase.GetHostName())</param>
    ''' <param name="intPort">The listening port of this computer's server</param>
    Friend Sub New(ByVal ipaLocalAddress As IPAddress, ByVal intPort As Integer, ByVal intMyStationID As Integer, ByVal intSendBufferSize As Integer, ByVal intReceiveBufferSize As Integer, ByVal objSyncObject As ISynchronizeInvoke)
        ' The base constructor only records the endpoint; nothing listens until Listen calls
        ' Start.
        MyBase.New(ipaLocalAddress, intPort)
        m_objLocalComputer = New LocalComputer
        StationID = intMyStationID
        ' These socket sizes are copied to every accepted RemoteStation in ListenCallback and by
        ' the parameterless UpdateRemoteStationsBufferSizes.
        Me.Server.SendBufferSize = intSendBufferSize
        Me.Server.ReceiveBufferSize = intReceiveBufferSize
        m_objSyncObject = objSyncObject
    End Sub
#End Region
#Region "Properties"
    ''' <remarks>This port value is set to zero (default) while NOT listening and is set to 
    ''' the listening port while Listening</remarks>
    Friend Property ListeningPort() As Integer
        Private Set(ByVal value As Integer)
            m_intListeningPort = value
        End Set
        Get
            Return m_intListeningPort
        End Get
    End Property

    Public ReadOnly Property LocalComputer() As LocalComputer
        Get
            Return m_objLocalComputer
        End Get
    End Property

    ''' <summary>
    ''' True from Start until Stop; any exception while reading the socket state is reported as not
    ''' listening instead of being thrown.
    ''' </summary>
    Public ReadOnly Property IsListening() As Boolean
        Get
            Try
                Return Server.IsBound
            Catch
                Return False
            End Try
        End Get
    End Property

    Friend Property StationID() As Integer
        Get
            Return m_intStationID
        End Get
        Set(ByVal intValue As Integer)
            m_intStationID = intValue
        End Set
    End Property

    Public ReadOnly Property RemoteStations() As RemoteStationCollection
        Get
            Return m_colRemoteStations
        End Get
    End Property
#End Region
#Region "Events passed up"
    ''' <summary>
    ''' Raised synchronously by Listen and StopListening and consumed by
    ''' LocalStation_ListeningEvent, which keeps ListeningPort current.
    ''' </summary>
    Public Event ListeningEvent(ByVal intPort As Integer, ByVal blnIsListening As Boolean)
    Public Event ErrorEvent(ByVal objRemoteStation As RemoteStation, ByVal ex As Exception)

    Public Event ConnectionRequest(ByVal objRemoteStation As RemoteStation)
    Public Event ConnectedEvent(ByVal objRemoteStation As RemoteStation)

    Public Event SendInitiated(ByVal objRemoteStation As RemoteStation, ByVal lngTotalBytesSending As Long, ByVal intTransmissionID As Integer)
    Public Event SendProgress(ByVal objRemoteStation As RemoteStation, ByVal intBytesSentThisTime As Integer, ByVal lngBytesSentCumulative As Long, ByVal lngBytesTotalExpected As Long)
    Public Event SendCompleted(ByVal objRemoteStation As RemoteStation, ByVal intBytesSentThisTime As Integer, ByVal lngCumulativeBytesSent As Long, ByVal lngProcessingTime As Long)

    Public Event ReceiveInitiated(ByVal objRemoteStation As RemoteStation, ByVal lngExpectedBytes As Long, ByVal intTransmissionID As Integer)
    Public Event ReceiveProgress(ByVal objRemoteStation As RemoteStation, ByVal intBytesReceivedThisTime As Integer, ByVal lngCumulativeBytesReceived As Long, ByVal lngBytesTotalExpected As Long)
    Public Event ReceiveComplete(ByVal objRemoteStation As RemoteStation, ByVal bytMessage() As Byte, ByVal lngMessageSize As Long, ByVal intTransmissionID As Integer, ByVal lngProcessingTime As Long, ByVal dteDateInitiated As Date)

    Public Event TransferSpeedUpdate(ByVal objRemoteStation As RemoteStation, ByVal lngKiloBytesSentPerSecond As Long, ByVal lngKiloBytesReceivedPerSecond As Long)

    Private Sub RaiseSendInitiated(ByVal objRemoteStation As RemoteStation, ByVal lngTotalBytesSending As Long, ByVal intTransmissionID As Integer)
        m_blnIsReceiving = True
        RaiseEvent SendInitiated(objRemoteStation, lngTotalBytesSending, intTransmissionID)
    End Sub
    Private Sub RaiseSendProgress(ByVal objRemoteStation As RemoteStation, ByVal intBytesSentThisTime As Integer, ByVal lngBytesSentCumulative As Long, ByVal lngBytesTotalExpected As Long)
        RaiseEvent SendProgress(objRemoteStation, intBytesSentThisTime, lngBytesSentCumulative, lngBytesTotalExpected)
    End Sub
    Private Sub RaiseSendCompleted(ByVal objRemoteStation As RemoteStation, ByVal intBytesSentThisTime As Integer, ByVal lngCumulativeBytesSent As Long, ByVal lngProcessingTime As Long)
        RaiseEvent SendCompleted(objRemoteStation, intBytesSentThisTime, lngCumulativeBytesSent, lngProcessingTime)
    End Sub

    Private Sub RaiseConnected(ByVal objRemoteStation As RemoteStation)
        ' The station's own Connected state decides the update: a connected station is added,
        ' otherwise it is removed by IPAddress and Port. The collection changes before subscribers
        ' run, so handlers already see the new membership.
        If objRemoteStation.Connected Then RemoteStations.Add(objRemoteStation) Else RemoteStations.Remove(objRemoteStation.IPAddress, objRemoteStation.Port)
        RaiseEvent ConnectedEvent(objRemoteStation)
    End Sub
    Private Sub RaiseConnRequest(ByVal objRemoteStation As RemoteStation)
        ' Same collection update as RaiseConnected, so a request for a station that is already
        ' closed removes it rather than adding it.
        If objRemoteStation.Connected Then RemoteStations.Add(objRemoteStation) Else RemoteStations.Remove(objRemoteStation.IPAddress, objRemoteStation.Port)
        RaiseEvent ConnectionRequest(objRemoteStation)
    End Sub
    ''' <summary>
    ''' A station is closed and dropped only if it is no longer connected. A Nothing station marks a
    ''' listener-level error and skips cleanup entirely.
    ''' </summary>
    Private Sub RaiseErrorEvent(ByVal ex As Exception, ByVal objRemoteStation As RemoteStation)
        Try
            If objRemoteStation IsNot Nothing Then
                If Not objRemoteStation.Connected Then
                    objRemoteStation.Close()
                    RemoteStations.Remove(objRemoteStation.IPAddress, objRemoteStation.Port)
                End If
            End If
        Catch ex1 As Exception
            ' A failure while closing or removing is logged, and the Finally still clears the flag
            ' and raises ErrorEvent.
            g_objLogger.Log(ex1, Logger.EventCategory.Communication, CType(0, Logger.EventID), "")
        Finally
            m_blnIsReceiving = False
            RaiseEvent ErrorEvent(objRemoteStation, ex)
        End Try
    End Sub

    Private Sub RaiseReceiveInitiated(ByVal objRemoteStation As RemoteStation, ByVal lngExpectedBytes As Long, ByVal intTransmissionID As Integer)
        m_blnIsReceiving = True
        RaiseEvent ReceiveInitiated(objRemoteStation, lngExpectedBytes, intTransmissionID)
    End Sub
    Private Sub RaiseReceiveProgress(ByVal objRemoteStation As RemoteStation, ByVal intBytesReceivedThisTime As Integer, ByVal lngCumulativeBytesReceived As Long, ByVal lngBytesTotalExpected As Long)
        m_blnIsReceiving = True
        RaiseEvent ReceiveProgress(objRemoteStation, intBytesReceivedThisTime, lngCumulativeBytesReceived, lngBytesTotalExpected)
    End Sub
    ''' <summary>
    ''' The Integer size is widened to the Long parameter of ReceiveComplete.
    ''' </summary>
    Private Sub RaiseReceiveComplete(ByVal objRemoteStation As RemoteStation, ByRef bytMessage As Byte(), ByVal intSizeThisTime As Integer, ByVal intTranmissionID As Integer, ByVal lngProcessingTime As Long, ByVal dteDateInitiated As Date)
        m_blnIsReceiving = False
        RaiseEvent ReceiveComplete(objRemoteStation, bytMessage, intSizeThisTime, intTranmissionID, lngProcessingTime, dteDateInitiated)
    End Sub

    Private Sub RaiseListening(ByVal intPort As Integer, ByVal blnIsListening As Boolean)
        RaiseEvent ListeningEvent(intPort, blnIsListening)
    End Sub

    Private Sub RaiseTransferSpeedUpdate(ByVal objRemoteStation As RemoteStation, ByVal lngKiloBytesSentPerSecond As Long, ByVal lngKiloBytesReceivedPerSecond As Long)
        RaiseEvent TransferSpeedUpdate(objRemoteStation, lngKiloBytesSentPerSecond, lngKiloBytesReceivedPerSecond)
    End Sub
#End Region
#Region "Functions to raise events on Invoking thread"
    ''' <summary>
    ''' Every Invoke* method follows this shape. When a sync object needs marshalling, Invoke runs
    ''' the Raise* method on its thread and blocks the caller until the handlers finish. Otherwise
    ''' the event is raised on the calling thread. The object array must list the arguments in the
    ''' delegate's parameter order.
    ''' </summary>
    Friend Sub InvokeSendInitiated(ByVal objRemoteStation As RemoteStation, ByVal lngTotalBytesSending As Long, ByVal intTransmissionID As Integer)
        Dim dlgt As New SendInitiatedDelegate(AddressOf RaiseSendInitiated)
        If m_objSyncObject IsNot Nothing Then
            If m_objSyncObject.InvokeRequired Then
                m_objSyncObject.Invoke(dlgt, New Object() {objRemoteStation, lngTotalBytesSending, intTransmissionID})
            Else
                RaiseSendInitiated(objRemoteStation, lngTotalBytesSending, intTransmissionID)
            End If
        Else
            RaiseSendInitiated(objRemoteStation, lngTotalBytesSending, intTransmissionID)
        End If
    End Sub

    Friend Sub InvokeSendProgress(ByVal objRemoteStation As RemoteStation, ByVal intBytesSentThisTime As Integer, ByVal lngBytesSentCumulative As Long, ByVal lngBytesTotalExpected As Long)
        Dim dlgt As New SendProgressDelegate(AddressOf RaiseSendProgress)
        If m_objSyncObject IsNot Nothing Then
            If m_objSyncObject.InvokeRequired Then
                m_objSyncObject.Invoke(dlgt, New Object() {objRemoteStation, intBytesSentThisTime, lngBytesSentCumulative, lngBytesTotalExpected})
            Else
                RaiseSendProgress(objRemoteStation, intBytesSentThisTime, lngBytesSentCumulative, lngBytesTotalExpected)
            End If
        Else
            RaiseSendProgress(objRemoteStation, intBytesSentThisTime, lngBytesSentCumulative, lngBytesTotalExpected)
        End If
    End Sub
    ''' <summary>
    ''' The cumulative count arrives as Integer and is widened to Long for the delegate and the
    ''' event.
    ''' </summary>
    Friend Sub InvokeSendCompleted(ByVal objRemoteStation As RemoteStation, ByVal intBytesSentThisTime As Integer, ByVal intCumulativeBytesSent As Integer, ByVal lngProcessingTime As Long)
        Dim dlgt As New SendCompletedDelegate(AddressOf RaiseSendCompleted)
        If m_objSyncObject IsNot Nothing Then
            If m_objSyncObject.InvokeRequired Then
                m_objSyncObject.Invoke(dlgt, New Object() {objRemoteStation, intBytesSentThisTime, intCumulativeBytesSent, lngProcessingTime})
            Else
                RaiseSendCompleted(objRemoteStation, intBytesSentThisTime, intCumulativeBytesSent, lngProcessingTime)
            End If
        Else
            RaiseSendCompleted(objRemoteStation, intBytesSentThisTime, intCumulativeBytesSent, lngProcessingTime)
        End If
    End Sub

    ''' <summary>
    ''' blnIsConnected is not forwarded; RaiseConnected reads objRemoteStation.Connected to choose
    ''' between adding and removing.
    ''' </summary>
    Friend Sub InvokeConnected(ByVal objRemoteStation As RemoteStation, ByVal blnIsConnected As Boolean)
        Dim dlgt As New ConnectedDelegate(AddressOf RaiseConnected)
        If (m_objSyncObject IsNot Nothing) AndAlso m_objSyncObject.InvokeRequired Then
            m_objSyncObject.Invoke(dlgt, New Object() {objRemoteStation})
        Else
            RaiseConnected(objRemoteStation)
        End If
    End Sub

    Friend Sub InvokeTransferSpeedUpdate(ByVal objRemoteStation As RemoteStation, ByVal lngKiloBytesSentPerSecond As Long, ByVal lngKiloBytesReceivedPerSecond As Long)
        Dim dlgt As New TransferSpeedUpdateDelegate(AddressOf RaiseTransferSpeedUpdate)
        If (m_objSyncObject IsNot Nothing) AndAlso m_objSyncObject.InvokeRequired Then
            Try
            Catch ex As Exception
                g_objLogger.Log(ex, "")
            End Try
        Else
            RaiseTransferSpeedUpdate(objRemoteStation, lngKiloBytesSentPerSecond, lngKiloBytesReceivedPerSecond)
        End If
    End Sub

    Friend Sub InvokeConnRequest(ByVal objRemoteStation As RemoteStation)
        Dim dlgt As New ConnRequestDelegate(AddressOf RaiseConnRequest)
        If (m_objSyncObject IsNot Nothing) AndAlso m_objSyncObject.InvokeRequired Then
            m_objSyncObject.Invoke(dlgt, New Object() {objRemoteStation})
        Else
            RaiseConnRequest(objRemoteStation)
        End If
    End Sub

    ''' <summary>
    ''' The station defaults to Nothing for errors from Listen, StopListening and ListenCallback.
    ''' Unlike most other Invoke* methods, an exception thrown by a marshalled Invoke is logged here
    ''' instead of reaching the caller.
    ''' </summary>
    Friend Sub InvokeErrorEvent(ByVal ex As Exception, Optional ByVal objRemoteStation As RemoteStation = Nothing)
        Dim dlgt As New ErrorEventDelegate(AddressOf RaiseErrorEvent)
        If (m_objSyncObject IsNot Nothing) AndAlso m_objSyncObject.InvokeRequired Then
            Try
                m_objSyncObject.Invoke(dlgt, New Object() {ex, objRemoteStation})
            Catch ex1 As Exception
                g_objLogger.Log(ex1, Logger.EventCategory.Communication, CType(0, Logger.EventID), "")
            End Try
        Else
            RaiseErrorEvent(ex, objRemoteStation)
        End If
    End Sub

    Friend Sub InvokeReceiveInitiated(ByVal objRemoteStation As RemoteStation, ByVal lngExpectedBytes As Long, ByVal intTransmissionID As Integer)
        Dim dlgt As New ReceiveInitiatedDelegate(AddressOf RaiseReceiveInitiated)
        If (m_objSyncObject IsNot Nothing) AndAlso m_objSyncObject.InvokeRequired Then
            m_objSyncObject.Invoke(dlgt, New Object() {objRemoteStation, lngExpectedBytes, intTransmissionID})
        Else
            RaiseReceiveInitiated(objRemoteStation, lngExpectedBytes, intTransmissionID)
        End If
    End Sub
    Friend Sub InvokeReceiveProgress(ByVal objRemoteStation As RemoteStation, ByVal intBytesReceivedThisTime As Integer, ByVal lngCumulativeBytesReceived As Long, ByVal lngBytesTotalExpected As Long)
        Dim dlgt As New ReceiveProgressDelegate(AddressOf RaiseReceiveProgress)
        If (m_objSyncObject IsNot Nothing) AndAlso m_objSyncObject.InvokeRequired Then
            m_objSyncObject.Invoke(dlgt, New Object() {objRemoteStation, intBytesReceivedThisTime, lngCumulativeBytesReceived, lngBytesTotalExpected})
        Else
            RaiseReceiveProgress(objRemoteStation, intBytesReceivedThisTime, lngCumulativeBytesReceived, lngBytesTotalExpected)
        End If
    End Sub
    ''' <summary>
    ''' The array is passed through unchanged; the size goes out as the event's message-size
    ''' argument.
    ''' </summary>
    Friend Sub InvokeReceiveComplete(ByVal objRS As RemoteStation, ByRef bytMessage() As Byte, ByVal intSizeThisTime As Integer, ByVal intTransmissionID As Integer, ByVal lngProcessingTime As Long, ByVal dteDateInitiated As Date)
        Dim dlgt As New ReceiveCompleteDelegate(AddressOf RaiseReceiveComplete)
        If (m_objSyncObject IsNot Nothing) AndAlso m_objSyncObject.InvokeRequired Then
            m_objSyncObject.Invoke(dlgt, New Object() {objRS, bytMessage, intSizeThisTime, intTransmissionID, lngProcessingTime, dteDateInitiated})
        Else
            RaiseReceiveComplete(objRS, bytMessage, intSizeThisTime, intTransmissionID, lngProcessingTime, dteDateInitiated)
        End If
    End Sub

    ''' <summary>
    ''' Listen and StopListening bypass this and call RaiseListening directly, so their event is
    ''' raised on their own thread.
    ''' </summary>
    Friend Sub InvokeListeningEvent(ByVal intPort As Integer, ByVal blnIsListening As Boolean)
        Dim dlgt As New ListeningDelegate(AddressOf RaiseListening)
        If (m_objSyncObject IsNot Nothing) AndAlso m_objSyncObject.InvokeRequired Then
            m_objSyncObject.Invoke(dlgt, New Object() {intPort, blnIsListening})
        Else
            RaiseListening(intPort, blnIsListening)
        End If
    End Sub
#End Region
#Region "LocalStation code"
    ''' <summary>
    ''' For example, Listen(5000) raises (5000, True) and ListeningPort becomes 5000, and
    ''' StopListening then raises False and it returns to 0. The stored value is whatever port the
    ''' caller reported, not one read back from the socket.
    ''' </summary>
    Private Sub LocalStation_ListeningEvent(ByVal intPort As Integer, ByVal blnIsListening As Boolean) Handles Me.ListeningEvent
        If blnIsListening Then Me.ListeningPort = intPort Else Me.ListeningPort = 0
    End Sub

    ''' <summary>
    ''' Completion callback for BeginAcceptTcpClient. It runs on a thread-pool thread, which is why
    ''' the events below go through the Invoke* methods. The order is end the accept, wrap the
    ''' socket, announce it, start receiving, then arm the next accept.
    ''' </summary>
    Private Sub ListenCallback(ByVal iarResult As IAsyncResult)
        Dim objTcpClient As TcpClient
        Dim objRemoteStation As RemoteStation
        Try
            ' After Stop the socket is unbound, so a callback that fires late ends the accept loop
            ' without re-arming it.
            If Not Me.Server.IsBound Then Exit Sub   'we stopped listening
            objTcpClient = MyBase.EndAcceptTcpClient(iarResult)
            ' The new station inherits the listener socket's current send and receive buffer
            ' sizes.
            objRemoteStation = CreateRemoteStation(objTcpClient.Client, Me.Server.SendBufferSize, Me.Server.ReceiveBufferSize)
            If Not (IsValidStation(objRemoteStation)) Then
                'A station tried to connect to us with an already existing connection
                'Under normal circumstances, this should never occur
                objRemoteStation.Client.Close()
            End If
            'do we want to receive and fire ConnectionRequest event?  If we don't receive on any connection
            'than we won't be able to read the remote station's ID
            InvokeConnRequest(objRemoteStation)
            ' Receiving starts only after ConnectionRequest has been raised, so subscribers learn
            ' of the station before any of its data events can arrive.
            objRemoteStation.Receive()
            'Recursion to handle more connection requests???
            BeginAcceptTcpClient(New AsyncCallback(AddressOf ListenCallback), Nothing)
        Catch ex As Exception
            ' Stopping the listener while an accept is pending disposes the socket; that case ends
            ' the loop quietly without raising an error.
            If TypeOf ex Is ObjectDisposedException Then Exit Sub
            ' Other failures are reported without a station. The accept is then re-armed if the
            ' listener is still bound, so one bad connection does not end listening.
            InvokeErrorEvent(ex)
            Try
                If Me.Server.IsBound Then BeginAcceptTcpClient(New AsyncCallback(AddressOf ListenCallback), Nothing)
            Catch ex1 As Exception
                g_objLogger.Log(ex1, "")
            End Try
        End Try

    End Sub

    Private Function IsValidStation(ByVal objRemoteStation As RemoteStation) As Boolean
        Return True
    End Function

    Private Function IsStringAnIPAddress(ByVal strValue As String) As Boolean
        Dim strSplit As String()
        Dim strTemp As String

        strSplit = strValue.Split(CChar("."))
        strTemp = strValue.Replace(".", "")
        Select Case False
            Case IsNumeric(strTemp)
                IsStringAnIPAddress = False
                Exit Function
            Case strSplit.Length = 4 '4 dotted values
                IsStringAnIPAddress = False
                Exit Function
        End Select
        IsStringAnIPAddress = True
    End Function

    Friend Shared Function GetLocalIPAddress() As String
        Dim objLocalComputer As System.Net.IPHostEntry
        Try
            objLocalComputer = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName())
            Dim i As Integer
            For i = 0 To objLocalComputer.AddressList.Length - 1
                If Not IPAddress.IsLoopback(objLocalComputer.AddressList(i)) Then
                    Dim strIP As String = objLocalComputer.AddressList.GetValue(i).ToString()
                    Return strIP
                End If
            Next
            Return ""
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Return ""
        End Try
    End Function

    Friend Sub DisconnectFromAllStations()
        Try
            ' Walking from the last index down keeps the indices of unvisited stations valid if a
            ' Disconnect removes its own station from the collection.
            For intIndex As Integer = (m_colRemoteStations.Count - 1) To 0 Step -1
                m_colRemoteStations.Item(intIndex).Disconnect()
            Next
        Catch ex As Exception
            ' On any failure, the remaining stations are left as they are and the collection is
            ' replaced with an empty one.
            g_objLogger.Log(ex, "Disconnecting from all stations before LocalStation disconnect")
            m_colRemoteStations = New RemoteStationCollection
        End Try
    End Sub

    ''' <summary>
    ''' This is a no-op when already bound. intPort is only reported through ListeningEvent, because
    ''' the bound port comes from the constructor. The event is raised before the accept is armed,
    ''' so ListeningPort is already set when the first connection arrives.
    ''' </summary>
    Friend Sub Listen(ByVal intPort As Integer)
        Try
            If Me.Server.IsBound Then Exit Sub
            Me.Start()
            RaiseListening(intPort, True)
            BeginAcceptTcpClient(New AsyncCallback(AddressOf ListenCallback), Nothing)
        Catch ex As Exception
            InvokeErrorEvent(ex)
        End Try
    End Sub

    Friend Sub StopListening()
        Try
            Dim intPort As Integer
            If (Me.Server IsNot Nothing) AndAlso Me.Server.IsBound Then
                ' The port is read from LocalEndpoint before Stop closes the socket. Stop makes
                ' any pending ListenCallback exit through its IsBound check or the
                ' ObjectDisposedException branch.
                intPort = CType(Me.LocalEndpoint, IPEndPoint).Port
                Me.Stop()
                RaiseListening(intPort, False)
            End If
        Catch ex As Exception
            InvokeErrorEvent(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Used for sockets accepted by ListenCallback.
    ''' </summary>
    Private Function CreateRemoteStation(ByVal objSocket As Socket, ByVal intSendBufferSize As Integer, ByVal intReceiveBufferSize As Integer) As RemoteStation
        Dim objRemoteStation As New RemoteStation(Me, objSocket, intSendBufferSize, intReceiveBufferSize)
        objRemoteStation.NoDelay = m_blnNO_DELAY_SWITCH
        Return objRemoteStation
    End Function
    ''' <summary>Only called upon Connect for the client purposes.
    ''' Client calls CreateRemoteStation for Connect and CreateRemoteStation(socket) for Accept (return of TCPListener)</summary>
    Friend Function CreateRemoteStation(ByVal strIPAddress As String, ByVal intPort As Integer, ByVal intSendBufferSize As Integer, ByVal intReceiveBufferSize As Integer) As RemoteStation
        Dim objRemoteStation As New RemoteStation(Me, strIPAddress, intPort, intSendBufferSize, intReceiveBufferSize)
        objRemoteStation.NoDelay = m_blnNO_DELAY_SWITCH
        Return objRemoteStation
    End Function

    ''' <summary>
    ''' Pushes the listener socket's current buffer sizes to every known station; the listener
    ''' socket itself is not changed.
    ''' </summary>
    Friend Sub UpdateRemoteStationsBufferSizes()
        For intIndex As Integer = 0 To Me.RemoteStations.Count - 1
            RemoteStations.Item(intIndex).ReceiveBufferSize = Server.ReceiveBufferSize
            RemoteStations.Item(intIndex).SendBufferSize = Server.SendBufferSize
        Next
    End Sub

    ''' <summary>
    ''' Applies the given sizes to every known station and leaves the listener socket's own sizes as
    ''' they were.
    ''' </summary>
    Friend Sub UpdateRemoteStationsBufferSizes(ByVal intSendBuffer As Integer, ByVal intReceiveBuffer As Integer)
        For intIndex As Integer = 0 To Me.RemoteStations.Count - 1
            RemoteStations.Item(intIndex).ReceiveBufferSize = intReceiveBuffer
            RemoteStations.Item(intIndex).SendBufferSize = intSendBuffer
        Next
    End Sub
#End Region
#Region "Delegates"
    ''' <summary>
    ''' Each signature matches its Raise* method so ISynchronizeInvoke.Invoke can call it with the
    ''' boxed arguments. ReceiveCompleteDelegate keeps the ByRef array to match
    ''' RaiseReceiveComplete.
    ''' </summary>
    Private Delegate Sub ConnRequestDelegate(ByVal objRemoteStation As RemoteStation)
    Private Delegate Sub ConnectedDelegate(ByVal objRemoteStation As RemoteStation)
    Private Delegate Sub ErrorEventDelegate(ByVal ex As Exception, ByVal objRemoteStation As RemoteStation)
    Private Delegate Sub ListeningDelegate(ByVal intPort As Integer, ByVal blnIsListening As Boolean)
    Private Delegate Sub ReceiveCompleteDelegate(ByVal objRemoteStation As RemoteStation, ByRef bytMessage As Byte(), ByVal intSize As Integer, ByVal intTranmissionID As Integer, ByVal lngProcessingTime As Long, ByVal dteDateInitiated As Date)
    Private Delegate Sub ReceiveInitiatedDelegate(ByVal objRemoteStation As RemoteStation, ByVal lngExpectedBytes As Long, ByVal intTransmissionID As Integer)
    Private Delegate Sub ReceiveProgressDelegate(ByVal objRemoteStation As RemoteStation, ByVal intBytesReceivedThisTime As Integer, ByVal lngCumulativeBytesReceived As Long, ByVal lngBytesTotalExpected As Long)
    Private Delegate Sub SendCompletedDelegate(ByVal objRemoteStation As RemoteStation, ByVal intBytesSentThisTime As Integer, ByVal lngCumulativeBytesSent As Long, ByVal lngProcessingTime As Long)
    Private Delegate Sub SendInitiatedDelegate(ByVal objRemoteStation As RemoteStation, ByVal lngTotalBytesSending As Long, ByVal intTransmissionID As Integer)
    Private Delegate Sub SendProgressDelegate(ByVal objRemoteStation As RemoteStation, ByVal intBytesSentThisTime As Integer, ByVal lngBytesSentCumulative As Long, ByVal lngBytesTotalExpected As Long)
    Private Delegate Sub TransferSpeedUpdateDelegate(ByVal objRemoteStation As RemoteStation, ByVal lngBytesSentPerSecond As Long, ByVal lngBytesReceivedPerSecond As Long)
#End Region
End Class
End Namespace
