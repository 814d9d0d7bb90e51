Option Explicit On

Imports System.Net
Imports System.Net.Sockets
Imports System.Xml
Imports System.IO
Imports System.Threading
Imports System.Timers


Namespace ION_Engine

Public Class RemoteStation
    Inherits TcpClient

#Region "Private Constant variables"

    Private Const m_strTEMP_PASSWORD As String = "<encryption-password>"
    Private Const m_strHEADER_SIZE As String = "L"
    Private Const m_strHEADER_STATION_ID As String = "S"
    Private Const m_strHEADER_TRANSMISSION_ID As String = "T"
    Private Const m_strHEADER_FLAGS As String = "F"
    Private Const m_strHEADER_DATE_INITIATED As String = "D"

#End Region

#Region "Structures"

    'Internal message reply structure
    Friend Class MessageReply
        Friend Property TransmissionID() As Integer
        Public Property Message() As String
        Public Property MessageType() As MessageTranslator.EventTypes
        Public Property RemoteStation() As RemoteStation
        Public Property DateReceived() As DateTime
    End Class

    Friend Class MessageReplyCollection
        Inherits Specialized.NameObjectCollectionBase

        Friend Sub New()
            BaseClear()
        End Sub

        Friend Sub Add(ByVal stcReply As MessageReply)
            BaseAdd(CInt(stcReply.MessageType).ToString & "-" & stcReply.TransmissionID, stcReply)
        End Sub
        Default Public ReadOnly Property Item(ByVal intIndex As Integer) As MessageReply
            Get
                Try
                    Return CType(BaseGet(intIndex), MessageReply)
                Catch ex As Exception
                    Return Nothing
                End Try
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal enmMessageType As MessageTranslator.EventTypes) As MessageReply
            Get
                Return Item(enmMessageType, 0)
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal enmMessageType As MessageTranslator.EventTypes, ByVal intTransmissionID As Integer) As MessageReply
            Get
                Return CType(BaseGet(CInt(enmMessageType).ToString & "-" & intTransmissionID.ToString), MessageReply)
            End Get
        End Property
        Friend Sub Remove(ByVal intIndex As Integer)
            BaseRemoveAt(intIndex)
        End Sub
        Friend Sub Remove(ByVal enmMessageType As MessageTranslator.EventTypes)
            Remove(enmMessageType, 0)
        End Sub
        Friend Sub Remove(ByVal enmMessageType As MessageTranslator.EventTypes, ByVal intTransmissionID As Integer)
            BaseRemove((CInt(enmMessageType).ToString & "-" & intTransmissionID.ToString).ToString)
        End Sub

        Friend Function Contains(ByVal enmMessageType As MessageTranslator.EventTypes) As Boolean
            Try
                Return Contains(enmMessageType, 0)
            Catch ex As Exception
                Return False
            End Try
        End Function
        Friend Function Contains(ByVal enmMessageType As MessageTranslator.EventTypes, ByVal intTransmissionID As Integer) As Boolean
            Try
                Dim stcMessageReply As MessageReply = Item(enmMessageType, intTransmissionID)
                If stcMessageReply Is Nothing Then Return False
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function

    End Class

    Public Enum EncryptionLevels As Integer
        Encrypt64Bit = 1
        Encrypt128Bit = 2
        Encrypt192Bit = 3
        Encrypt256Bit = 4
    End Enum

    'Structure declarations
    Private Structure HeaderInfo
        Friend Size As Long
        Friend StationID As Integer
        Friend TransmissionID As Integer
        Friend DateInitiated As Date
    End Structure

    Private Structure SendState
        Dim intLength As Integer
        Dim objErrCode As Net.Sockets.SocketError
        Dim bytData() As Byte
        Dim intStartIndex As Integer
        Dim intSendLength As Integer
        Dim lngTotalSent As Long
        Dim objStopWatch As Stopwatch
    End Structure

#End Region

#Region "Sending/Receiving Variables"

    Private m_strCANNOT_SEND_WITHOUT_CONNECTION As String = "Cannot send data while not connected"
    Private m_strFILE_NOT_FOUND As String = "File Not Found"
    Private m_intMaxSendingKBs As Integer = 0
    Private m_blnProcessing As Boolean = False
    Private m_dteConnectTime As DateTime
    Private m_dteDisconnectTime As DateTime
    Private m_objLocalParent As LocalStation
    Private m_strIPAddress As String
    Private m_strLocalIPAddress As String
    Private m_intPort As Integer
    Private m_intLocalPort As Integer
    Private m_intStationID As Integer
    Private m_blnIsSending As Boolean = False
    Private m_intTotalBytesReceived As Long = 0
    Private m_intTotalBytesSent As Long = 0
    Private m_blnThrottling As Boolean = False
    Private m_strStationName As String = ""

    Private m_lngStatsBytesSent As Long = 0
    Private m_lngStatsBytesReceived As Long = 0
    Private WithEvents m_tmrStats As New Timers.Timer

    Private m_lngOutgoingMessageBytesSent As Long = 0
    Private m_stpReceiveProcessingTime As New Stopwatch

    Dim m_bytBuffer() As Byte
    Private m_bytIncomingMessage() As Byte
    Dim m_colBufferColl As New Collection
    Private m_lngSizeIncoming As Long = -1
    Private m_lngDataSentSoFar As Long = -1
    Private m_lngSizeOutgoing As Long = -1
    Private m_bytDelimiter As Byte = 0 'standard header delimiter, and we use it elsewhere.

    Private m_lngCurrentReceiveSpeed As Long
    Private m_lngCurrentSendSpeed As Long
#End Region

#Region "Constructors"

    Friend Sub New(ByVal objLocalStation As LocalStation, ByVal objSocket As Socket, ByVal intSendBufferSize As Integer, ByVal intReceiveBufferSize As Integer)
        MyClass.New(objLocalStation, CType(objSocket.RemoteEndPoint, IPEndPoint).Address.ToString, CType(objSocket.RemoteEndPoint, IPEndPoint).Port, intSendBufferSize, intReceiveBufferSize)
        Dim objOldSocket As Socket = Client
        Client = objSocket
        If objOldSocket IsNot Nothing Then objOldSocket.Close()
        SendBufferSize = intSendBufferSize
        ReceiveBufferSize = intReceiveBufferSize
        LingerState = New LingerOption(False, 0)

        LocalPort = CType(Client.LocalEndPoint, IPEndPoint).Port
        LocalIPAddress = CType(Client.LocalEndPoint, IPEndPoint).Address.ToString
        If Connected Then TimeConnected = Now
    End Sub

    Friend Sub New(ByVal objLocalStation As LocalStation, ByVal strIPAddress As String, ByVal intPort As Integer, ByVal intSendBufferSize As Integer, ByVal intReceiveBufferSize As Integer)
        LocalParent = objLocalStation
        IPAddress = strIPAddress
        Port = intPort
        SendBufferSize = intSendBufferSize
        ReceiveBufferSize = intReceiveBufferSize
        ReDim m_bytBuffer(ReceiveBufferSize)
        LingerState = New LingerOption(False, 0)    'Specifies how long the socked should linger once it is closed (this is 0 so it closes immediately)

        m_tmrStats.Interval = 1000
        m_tmrStats.Start()
    End Sub

    Friend Sub New(ByVal objLocalStation As LocalStation, ByVal strIPAddress As String, ByVal intPort As Integer, ByVal intSendBufferSize As Integer, ByVal intReceiveBufferSize As Integer, ByVal intKBsSendLimit As Integer)
        MyClass.New(objLocalStation, strIPAddress, intPort, intSendBufferSize, intReceiveBufferSize)

        MaxSendingKBs = intKBsSendLimit

    End Sub

#End Region

#Region "Public properties"

    Friend Property BandwidthThrottleActive() As Boolean
        Get
            Return m_blnThrottling
        End Get
        Set(ByVal Value As Boolean)
            m_blnThrottling = Value
        End Set
    End Property

    Friend Property MaxSendingKBs() As Integer
        Get
            Return m_intMaxSendingKBs
        End Get
        Set(ByVal Value As Integer)
            m_intMaxSendingKBs = Value
        End Set
    End Property

    Public Overloads ReadOnly Property Connected() As Boolean
        Get
            Try
                Return MyBase.Connected
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

#End Region

#Region "Private properties"

    Friend Property StationID() As Integer
        Get
            Return m_intStationID
        End Get
        Private Set(ByVal Value As Integer)
            m_intStationID = Value
        End Set
    End Property

    Friend Property IsProcessing() As Boolean
        Get
            Return m_blnProcessing
        End Get
        Private Set(ByVal Value As Boolean)
            m_blnProcessing = Value
        End Set
    End Property

    Friend Property IncomingMessageDelimeter() As Byte
        Get
            Return m_bytDelimiter
        End Get
        Private Set(ByVal Value As Byte)
            m_bytDelimiter = Value
        End Set
    End Property

    Public ReadOnly Property IncomingMessageString() As String
        Get
            Return Encoder.GetString(m_bytIncomingMessage)
        End Get
    End Property

    Friend Property IncomingMessage() As Byte()
        Get
            Return m_bytIncomingMessage
        End Get
        Private Set(ByVal Value As Byte())
            m_bytIncomingMessage = Value
        End Set
    End Property

    Friend Property SizeOfIncomingMessage() As Long
        Get
            Return m_lngSizeIncoming
        End Get
        Private Set(ByVal Value As Long)
            m_lngSizeIncoming = Value
        End Set
    End Property

    Friend Property SizeOfOutgoingMessage() As Long
        Get
            Return m_lngSizeOutgoing
        End Get
        Private Set(ByVal Value As Long)
            m_lngSizeOutgoing = Value
        End Set
    End Property

    Friend Property OutgoingMessageBytesSent() As Long
        Get
            Return m_lngOutgoingMessageBytesSent
        End Get
        Private Set(ByVal Value As Long)
            m_lngOutgoingMessageBytesSent = Value
        End Set
    End Property

    Private Property LocalParent() As LocalStation
        Get
            Return m_objLocalParent
        End Get
        Set(ByVal Value As LocalStation)
            m_objLocalParent = Value
        End Set
    End Property

    Friend Property IPAddress() As String
        Get
            Return m_strIPAddress
        End Get
        Private Set(ByVal Value As String)
            m_strIPAddress = Value
        End Set
    End Property

    Friend Property LocalIPAddress() As String
        Get
            Return m_strLocalIPAddress
        End Get
        Private Set(ByVal Value As String)
            m_strLocalIPAddress = Value
        End Set
    End Property

    Friend Property Name() As String
        Get
            Return m_strStationName
        End Get
        Private Set(ByVal value As String)
            m_strStationName = value
        End Set
    End Property

    Friend Property LocalPort() As Integer
        Get
            Return m_intLocalPort
        End Get
        Private Set(ByVal Value As Integer)
            m_intLocalPort = Value
        End Set
    End Property

    Friend Property Port() As Integer
        Get
            Return m_intPort
        End Get
        Private Set(ByVal Value As Integer)
            m_intPort = Value
        End Set
    End Property

    Friend Property IsSending() As Boolean
        Get
            Return m_blnIsSending
        End Get
        Set(ByVal value As Boolean)
            m_blnIsSending = value
        End Set
    End Property

    Friend Property TimeConnected() As DateTime
        Get
            Return m_dteConnectTime
        End Get
        Private Set(ByVal Value As DateTime)
            m_dteConnectTime = Value
        End Set
    End Property

    Friend Property TimeDisconnected() As DateTime
        Get
            Return m_dteDisconnectTime
        End Get
        Private Set(ByVal Value As DateTime)
            m_dteDisconnectTime = Value
        End Set
    End Property

    Friend Property TotalBytesSent() As Long
        Get
            Return m_intTotalBytesSent
        End Get
        Private Set(ByVal Value As Long)
            m_intTotalBytesSent = Value
        End Set
    End Property

    Friend Property TotalBytesReceived() As Long
        Get
            Return m_intTotalBytesReceived
        End Get
        Private Set(ByVal Value As Long)
            m_intTotalBytesReceived = Value
        End Set
    End Property

    Friend Property CurrentReceiveSpeed() As Long
        Get
            Return m_lngCurrentReceiveSpeed
        End Get
        Private Set(ByVal Value As Long)
            m_lngCurrentReceiveSpeed = Value
        End Set
    End Property

    Friend Property CurrentSendSpeed() As Long
        Get
            Return m_lngCurrentSendSpeed
        End Get
        Private Set(ByVal Value As Long)
            m_lngCurrentSendSpeed = Value
        End Set
    End Property

#End Region

#Region "Private methods"

    Private Sub Stats_Elapsed(ByVal sender As Object, ByVal e As Timers.ElapsedEventArgs) Handles m_tmrStats.Elapsed

        Dim blnTransferSpeedUpdateOcurred As Boolean = False

        'Set the current send/receive speeds
        If ((CurrentReceiveSpeed <> m_lngStatsBytesReceived) Or (m_lngStatsBytesSent <> CurrentSendSpeed)) Then
            blnTransferSpeedUpdateOcurred = True
        End If

        CurrentSendSpeed = m_lngStatsBytesSent
        CurrentReceiveSpeed = m_lngStatsBytesReceived

        m_lngStatsBytesReceived = 0
        m_lngStatsBytesSent = 0

        If (blnTransferSpeedUpdateOcurred) Then
            'Raise event 
            m_objLocalParent.InvokeTransferSpeedUpdate(Me, CurrentSendSpeed, CurrentReceiveSpeed)
        End If

    End Sub

    ''' <summary>
    ''' Determines whether the socket can send data
    ''' </summary>
    ''' <returns>True if the client is connected and bound, otherwise false</returns>
    ''' <remarks></remarks>
    Private Function IsReadyToSend() As Boolean
        ' Mono reports a socket that a listener accepted as not bound; its local end point shows it is.
        If Not Connected OrElse Client.LocalEndPoint Is Nothing Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Gets the XML string that is sent before each message containing information needed by the receiver
    ''' </summary>
    ''' <param name="intOriginalSize">Original Size of message</param>
    ''' <param name="intStationID">StationID</param>
    ''' <param name="intTransmissionID">Transmission ID</param>
    ''' <param name="dteDateInitiated">Date the transmission was initiated</param>
    ''' <returns>The XML header string</returns>
    ''' <remarks></remarks>
    Private Function GetPreMessageString(ByVal intOriginalSize As Integer, ByVal intStationID As Integer, ByVal intTransmissionID As Integer, ByVal dteDateInitiated As Date) As String
        Dim xmlDoc As New XmlDocument
        Dim xmlParentNode As XmlNode = xmlDoc.CreateElement(m_strHEADER_DATE_INITIATED)
        Dim xmlChildNode As XmlNode

        'Original size
        xmlChildNode = xmlDoc.CreateElement(m_strHEADER_SIZE)
        xmlChildNode.InnerText = intOriginalSize.ToString
        xmlParentNode.AppendChild(xmlChildNode)
        'StationID
        xmlChildNode = xmlDoc.CreateElement(m_strHEADER_STATION_ID)
        xmlChildNode.InnerText = intStationID.ToString
        xmlParentNode.AppendChild(xmlChildNode)
        'Message number
        xmlChildNode = xmlDoc.CreateElement(m_strHEADER_TRANSMISSION_ID)
        xmlChildNode.InnerText = intTransmissionID.ToString
        xmlParentNode.AppendChild(xmlChildNode)
        'Date initiated
        xmlChildNode = xmlDoc.CreateElement(m_strHEADER_DATE_INITIATED)
        xmlChildNode.InnerText = dteDateInitiated.ToShortDateString & " " & dteDateInitiated.ToShortTimeString
        xmlParentNode.AppendChild(xmlChildNode)

        'Add Parent node with its child nodes
        xmlDoc.AppendChild(xmlParentNode)

        Dim strPreMessage As String = xmlDoc.OuterXml.ToString
        Return strPreMessage
    End Function

    'The send callback
    Private Sub SendCallback(ByVal iarResult As IAsyncResult)
        Try

            'Pulling the state object out of the asyncresult object
            Dim state As SendState = CType(iarResult.AsyncState, SendState)
            Dim errCode As SocketError = state.objErrCode

            'Get the number of bytes sent for this single call to BeginSend
            Dim intBytesSent As Integer

            'Check to see if we're still connected
            If Client Is Nothing Then Exit Sub

            intBytesSent = Client.EndSend(iarResult)
            'Incrementing some variables about the status of the data transfer
            'OK, this keeps track of just the bytes sent for this message or file that we are sending
            OutgoingMessageBytesSent += intBytesSent
            'Increment the number of total bytes sent for this data
            state.lngTotalSent += intBytesSent
            'Keep track of the total bytes just for statistical purposes
            m_lngStatsBytesSent += intBytesSent

            'Is there more data to be sent for the packet?
            If state.intStartIndex + state.intSendLength < state.intLength Then
                'Adjust startIndex to account for already processed data
                state.intStartIndex += state.intSendLength

                'Check to see if this is the last of the data
                If state.intLength <= state.intStartIndex + state.intSendLength + 1 Then
                    'Set the datalenght equal to the remaining bytes to send
                    'because it is less than the current ReceiveBufferSize
                    state.intSendLength = state.intLength - 1 - (state.intStartIndex - 1)
                End If

                'Raise a progress event for the number of bytes sent to the current recipient
                LocalParent.InvokeSendProgress(Me, intBytesSent, state.lngTotalSent, state.intLength)

                If (BandwidthThrottleActive) Then
                    ApplyThrottle(OutgoingMessageBytesSent, state.objStopWatch.Elapsed.TotalSeconds, MaxSendingKBs)
                End If

                'Begin sending the next batch of data to the destination
                Client.BeginSend(state.bytData, state.intStartIndex, state.intSendLength, SocketFlags.None, state.objErrCode, AddressOf SendCallback, state)

            ElseIf state.intStartIndex + state.intSendLength = state.intLength Then
                'We are sending the last of the data for this iteration 
                'of the for each message or file to the current recipient (outstationid)

                'Raise a progress event to indicate the last of the bytes sent to the current recipient
                LocalParent.InvokeSendCompleted(Me, intBytesSent, CInt(state.lngTotalSent), state.objStopWatch.ElapsedMilliseconds)
                'Stop the stopwatch
                state.objStopWatch.Stop()

                'For the next recipient we reset these values

                If (BandwidthThrottleActive) Then
                    ApplyThrottle(OutgoingMessageBytesSent, state.objStopWatch.Elapsed.TotalSeconds, MaxSendingKBs)
                End If

                ResetSendModularVariables()
                IsSending = False
            Else
                'This should not happen
                Throw New Exception("I never thought this would happen to me")
            End If

        Catch ex As Exception
            LocalParent.InvokeErrorEvent(ex, Me)
            If Not Connected Then
                Disconnect()
            End If
        End Try
    End Sub

    Private Sub ApplyThrottle(ByVal lngBytesSent As Long, ByVal dblSecondsElapsed As Double, ByVal intKiloByteLimitPerSecond As Integer)
        Try
            If (dblSecondsElapsed = 0) Or (intKiloByteLimitPerSecond <= 0) Then
                Exit Sub
            End If

            Dim dblBytesSentInSeconds As Double = lngBytesSent / (intKiloByteLimitPerSecond * 1024)

            If (dblBytesSentInSeconds > dblSecondsElapsed) Then
                'Apply throttle
                Dim dblDeltaSeconds As Double = dblBytesSentInSeconds - dblSecondsElapsed

                If (dblDeltaSeconds < 0) Then
                    Exit Sub
                End If

                dblDeltaSeconds *= 1000

                Dim intMillisecondsToSleep As Integer = CInt(dblDeltaSeconds)

                Debug.Print("Applying throttle: " & CStr(intMillisecondsToSleep / 1000) & " seconds")
                Thread.Sleep(intMillisecondsToSleep)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "Error apply bandwidth throttle")
        End Try
    End Sub

    Private Sub DisconnectCallback(ByVal iarResult As IAsyncResult)
        Try
            If Not Connected Then
                m_tmrStats.Stop()
                LocalParent.InvokeConnected(Me, False)
                TimeDisconnected = Now
                Client.EndDisconnect(iarResult)
            End If
        Catch ex As Exception
            LocalParent.InvokeErrorEvent(ex, Me)
        End Try
    End Sub

    Private Sub ConnectCallback(ByVal iarResult As IAsyncResult)
        Try
            TimeConnected = Now
            Client.EndConnect(iarResult)
            If Connected Then
                'Raises an event if the connection is successful
                LocalIPAddress = CType(Client.LocalEndPoint, IPEndPoint).Address.ToString
                LocalPort = CType(Client.LocalEndPoint, IPEndPoint).Port
                IPAddress = CType(Client.RemoteEndPoint, IPEndPoint).Address.ToString
                Port = CType(Client.RemoteEndPoint, IPEndPoint).Port

                m_tmrStats.Start()
                LocalParent.InvokeConnected(Me, True)

                'Start receiving
                Receive()
            Else
                Debug.Print("Disconnected in ConnectCallback")
            End If
        Catch ex As Exception
            LocalParent.InvokeErrorEvent(ex, Me)
        End Try
    End Sub


    Private Function IsStringAnIPAddress(ByVal strValue As String) As Boolean
        Dim strOctet() As String = strValue.Split(New Char() {"."c})
        Dim strNumericTest As String = strValue.Replace(".", "")
        If Not IsNumeric(strNumericTest) Or strOctet.Length <> 4 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns the byte array with data that identifies the original size used to initiate a file transfer
    ''' </summary>
    ''' <param name="byt">The byte array to insert size data into</param>
    ''' <param name="strPreMessage">A string containing information to be sent before a block of data is sent</param>
    ''' <returns>The byte array with size data inserted at the begining of the array</returns>
    ''' <remarks>This might be better off being a string rather than byte array</remarks>
    Private Function PrependHeaderData(ByRef byt() As Byte, ByVal strPreMessage As String) As Byte()
        Dim bytMessage() As Byte = Encoder.GetBytes(strPreMessage)
        Dim bytDelimiter As Byte = FreeByte(bytMessage)
        bytMessage = EncloseByte(bytDelimiter, bytMessage)
        byt = AppendByte(bytMessage, byt)
        Return byt
    End Function

    Private Function GetDelimiter(ByRef bytReceived() As Byte) As Byte
        If bytReceived.Length = 0 Then Throw New Exception("Data received is null")
        Return bytReceived(0)
    End Function

    Private Function RemoveFirstByte(ByRef bytMessage() As Byte) As Byte()
        Dim intUpperBound As Integer = UBound(bytMessage) - 1
        Dim bytTemp(intUpperBound) As Byte

        'Copy everything after the first character (delimeter) into a separate byte array
        Array.Copy(bytMessage, 1, bytTemp, 0, intUpperBound + 1)
        Return bytTemp
    End Function

    Private Function RemoveHeaderInfo(ByRef bytMessage() As Byte, ByVal bytDelimiter As Byte) As Byte()
        'Remove Header Information
        Dim intDelimiterIndex As Integer = Array.IndexOf(bytMessage, bytDelimiter)
        Dim intSize As Integer = bytMessage.Length - intDelimiterIndex - 1
        Dim bytTemp(intSize - 1) As Byte
        Array.Copy(bytMessage, intDelimiterIndex + 1, bytTemp, 0, intSize)
        Return bytTemp
    End Function


    Private Function GetHeaderInfoFromMessage(ByRef bytMessage() As Byte, ByVal bytDelimiter As Byte) As HeaderInfo
        Dim bytHeader() As Byte
        Dim intDelimiterIndex As Integer = Array.IndexOf(bytMessage, bytDelimiter)
        bytHeader = Nothing

        Try
            ReDim bytHeader(intDelimiterIndex - 1)
        Catch ex As Exception
            Debug.Print("this")
        End Try

        Array.Copy(bytMessage, bytHeader, intDelimiterIndex)

        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing
        xmlDoc.LoadXml(Encoder.GetString(bytHeader))

        Dim stcHeaderInfo As HeaderInfo

        Try
            stcHeaderInfo.Size = CInt(xmlDoc.SelectSingleNode(m_strHEADER_DATE_INITIATED & "/" & m_strHEADER_SIZE).InnerText)
            If stcHeaderInfo.Size < 0 Then
                Throw New ArgumentOutOfRangeException("Size", "Message size cannot be negative")
            End If
        Catch ex As Exception
            Throw New Exception("Error occurred when retrieving Header Info {Size} - " & ex.Message)
        End Try

        Try
            stcHeaderInfo.StationID = CInt(xmlDoc.SelectSingleNode(m_strHEADER_DATE_INITIATED & "/" & m_strHEADER_STATION_ID).InnerText)
        Catch ex As Exception
            Throw New Exception("Error occurred when retrieving Header Info {Station ID} - " & ex.Message)
        End Try

        Try
            stcHeaderInfo.TransmissionID = CInt(xmlDoc.SelectSingleNode(m_strHEADER_DATE_INITIATED & "/" & m_strHEADER_TRANSMISSION_ID).InnerText)
        Catch ex As Exception
            Throw New Exception("Error occurred when retrieving Header Info {Transmission ID} - " & ex.Message)
        End Try

        Try
            stcHeaderInfo.DateInitiated = CDate(xmlDoc.SelectSingleNode(m_strHEADER_DATE_INITIATED & "/" & m_strHEADER_DATE_INITIATED).InnerText)
        Catch ex As Exception
            stcHeaderInfo.DateInitiated = Date.Now
        End Try

        Return stcHeaderInfo

    End Function

    Private Sub ReceiveCallback2(ByVal iarResult As IAsyncResult)
        Try
            Dim intSize As Integer
            Dim bytPreviouslyReceivedData() As Byte
            Dim intPreviouslyReceivedDataLength As Integer

            SyncLock m_bytBuffer
                If Not Connected Then
                    m_objLocalParent.InvokeConnected(Me, False)
                    Exit Sub
                End If

                bytPreviouslyReceivedData = CType(iarResult.AsyncState, Byte())
                intPreviouslyReceivedDataLength = 0

                If Not bytPreviouslyReceivedData Is Nothing Then
                    intPreviouslyReceivedDataLength = bytPreviouslyReceivedData.Length
                End If

                'get whatever data is availible
                intSize = Client.EndReceive(iarResult)

                TotalBytesReceived += intSize
                If intSize = 0 Then     'Remote connection is closed, if 0 is returned
                    Disconnect()
                    Exit Sub            'Notice we do not call waitformoredata here.
                End If

                'Notice that we are talking about our member m_bytBuffer here because this is waiting for more data to come in
                m_lngStatsBytesReceived += intSize

                ReDim Preserve m_bytBuffer(intSize - 1)
                ReDim Preserve bytPreviouslyReceivedData(intSize - 1 + intPreviouslyReceivedDataLength)

                'Copy the new data over the data from previous iterations
                Array.Copy(m_bytBuffer, 0, bytPreviouslyReceivedData, intPreviouslyReceivedDataLength, intSize)
            End SyncLock

            bytPreviouslyReceivedData = ProcessDataMessage(bytPreviouslyReceivedData, intSize)

            WaitForMoreData(bytPreviouslyReceivedData)

        Catch ex As Exception

            Dim strErrorInfo As String = IPAddress & ":" & Port

            If TypeOf ex Is IO.IOException Then
                'A connection with the remote end was closed, we cannot recieve any more data

            ElseIf TypeOf ex Is SocketException Then

                Dim sckEx As SocketException = CType(ex, SocketException)
                strErrorInfo &= " Socket error code: " & sckEx.SocketErrorCode

                If sckEx.SocketErrorCode = SocketError.ConnectionReset Then
                    LocalParent.InvokeConnected(Me, False)
                Else
                    LocalParent.InvokeErrorEvent(ex, Me)
                End If
            End If

            g_objLogger.Log(ex, Logger.EventCategory.Communication, Logger.EventID.ReceiveCallback2Error, strErrorInfo)

            'If for any reason we could not receive from the socket just disconnect
            Disconnect()

        End Try
    End Sub

    Private Function IsMessageASocketMessage(ByVal intSize As Integer, ByRef bytData() As Byte) As Boolean
        If Not (intSize = 3) Then
            Return False
        End If

        Dim bytArr(2) As Byte
        bytArr(0) = bytData(0)
        bytArr(1) = bytData(1)
        bytArr(2) = bytData(2)

        If Not bytArr(0).Equals(CByte(4)) Or Not bytArr(2).Equals(CByte(4)) Then
            Return False
        Else
            Return True
        End If
    End Function

    Private Function ProcessDataMessage(ByVal bytMessage() As Byte, ByVal intSize As Integer) As Byte()

        Try
            IsProcessing = True

            Dim bytExtra() As Byte = Nothing
            Dim lngSize As Long
            Dim lngReceivedSoFar As Long
            Dim stcHeaderInfo As HeaderInfo
            Static m_intTransmissionID As Integer
            Static m_dteDateInitiated As Date
            'Are we starting a new message?
            If m_bytDelimiter = 0 Then
                m_stpReceiveProcessingTime = Stopwatch.StartNew

                'get the delimiter for the new message.
                'in this mode, all messages must be prepended with the delimiter
                'In this case we remove it for processing 

                IncomingMessageDelimeter = GetDelimiter(bytMessage)

                If IncomingMessageDelimeter <> 1 Then
                    'the first byte MUST be the delimeter, terminate the connection
                    Disconnect()

                    Return Nothing
                End If


                bytMessage = RemoveFirstByte(bytMessage)

            End If

            'Check to see if we have the size of the message yet
            If SizeOfIncomingMessage = -1 Then
                'Do we have the header of the message yet?
                If Array.IndexOf(bytMessage, IncomingMessageDelimeter) = -1 Then
                    'No, we don't have the header, return the same byte array and let the next pass fix the problem.
                    Return bytMessage
                Else
                    'yes! Get the header information and set the appropriate module variables
                    stcHeaderInfo = GetHeaderInfoFromMessage(bytMessage, m_bytDelimiter)
                    StationID = stcHeaderInfo.StationID
                    SizeOfIncomingMessage = stcHeaderInfo.Size
                    m_intTransmissionID = stcHeaderInfo.TransmissionID
                    m_dteDateInitiated = stcHeaderInfo.DateInitiated
                    LocalParent.InvokeReceiveInitiated(Me, SizeOfIncomingMessage, m_intTransmissionID)
                End If
            End If

            'Check to see if this is the first data we're receiving
            If IncomingMessage Is Nothing Then
                'Remove Header Information
                IncomingMessage = RemoveHeaderInfo(bytMessage, IncomingMessageDelimeter)

                'Set this equal to the amout of data that is in the array
                lngReceivedSoFar = IncomingMessage.Length

                'Check to see if this is the full size of the data packet
                If lngReceivedSoFar > SizeOfIncomingMessage Then
                    'growth means that we've gotten parts of the next message
                    ReDim bytExtra(lngReceivedSoFar - SizeOfIncomingMessage - 1)
                    Array.Copy(IncomingMessage, SizeOfIncomingMessage, bytExtra, 0, bytExtra.Length)
                    Array.Resize(IncomingMessage, CInt(SizeOfIncomingMessage))
                    lngReceivedSoFar = SizeOfIncomingMessage
                End If
            Else
                'Set this equal to the amout of data that is in the array
                lngReceivedSoFar = IncomingMessage.Length
                'Check to see if this is the full size of the data packet
                If intSize + lngReceivedSoFar > SizeOfIncomingMessage Then
                    'growth means that we've gotten parts of the next message
                    ReDim bytExtra(intSize + lngReceivedSoFar - SizeOfIncomingMessage - 1)
                    Array.Copy(bytMessage, bytMessage.Length - bytExtra.Length, bytExtra, 0, bytExtra.Length)

                    'we need to remove the extra information from the original byte array
                    Array.Resize(bytMessage, bytMessage.Length - bytExtra.Length)
                End If

                'We've recieved this extra data in the past so re-dimension the incoming message array
                ReDim Preserve IncomingMessage(CInt(lngReceivedSoFar) + bytMessage.Length - 1)

                'This is where we copy the data from off of the buffer after we've read it with the .EndRecieve call. 
                'We are copying data from one byte array into another.
                'So in effect, copying bytes... to Bytes...
                bytMessage.CopyTo(IncomingMessage, lngReceivedSoFar)

                'Keep track of how much data we've received
                lngReceivedSoFar += bytMessage.Length
            End If

            'Check to see if we have received all the data for this message
            lngSize = SizeOfIncomingMessage

            If lngReceivedSoFar < lngSize Then

                'Raise event for current incoming message progress
                LocalParent.InvokeReceiveProgress(Me, intSize, lngReceivedSoFar, SizeOfIncomingMessage)

            ElseIf lngReceivedSoFar = lngSize Then

                'Raise event for current incoming message progress
                LocalParent.InvokeReceiveProgress(Me, intSize, lngReceivedSoFar, SizeOfIncomingMessage)

                'If we have specified encryption on the send just de-crypt it here
                DecryptMessage(IncomingMessage, SizeOfIncomingMessage)

                m_stpReceiveProcessingTime.Stop()

                'Raise the completed event with the data
                LocalParent.InvokeReceiveComplete(Me, IncomingMessage, intSize, m_intTransmissionID, m_stpReceiveProcessingTime.ElapsedMilliseconds, m_dteDateInitiated)

                'We use this method directly because we don't want to reconnect just because we got a message from
                'the socket.
                ResetReceiveModularVariables()

                m_intTransmissionID = 0

                If Not bytExtra Is Nothing Then
                    Return ProcessDataMessage(bytExtra, bytExtra.Length)
                End If
            ElseIf lngReceivedSoFar > lngSize Then
                Debug.Print("Gramma has too many cookies")
                'PANIC!
                'The total number of bytes received has exceeded what the other system said it would be sending.
                'This means that a critical transmission has gone awry and we should kill all the data we have 
                'collected so far for the message.
                Throw New Exception("Critical transmission error - Incoming message is larger than expected")
            End If

        Finally
            IsProcessing = False
        End Try

        Return Nothing


    End Function

    Private Sub DecryptMessage(ByRef bytData() As Byte, ByVal lngSize As Long)
        'Decrypt the entire message
        Dim objCrypto As New Crypto
        bytData = objCrypto.Decrypt(bytData, m_strTEMP_PASSWORD, Crypto.EncryptionLevels.Encrypt128Bit)
    End Sub

    Private Sub ResetReceiveModularVariables()
        IncomingMessage = Nothing
        IncomingMessageDelimeter = Nothing
        SizeOfIncomingMessage = -1 'not doing this was a serious bug. (Thank Goodness, I put in a trace statement to find it)
    End Sub

    Private Sub ResetSendModularVariables()
        OutgoingMessageBytesSent = 0
        SizeOfOutgoingMessage = -1 'not doing this was a serious bug. (Thank Goodness, I put in a trace statement to find it)
    End Sub

    Private Sub WaitForMoreData(ByVal bytExtra() As Byte)

        If Client.Connected Then
            ReDim m_bytBuffer(ReceiveBufferSize)
            SyncLock Client
                Try
                    'should not need to interlock this object to EndRecieve, it is always called in the same thread.
                    Client.BeginReceive(m_bytBuffer, 0, ReceiveBufferSize, SocketFlags.None, AddressOf ReceiveCallback2, CType(bytExtra, Byte()))
                Catch ex As Exception
                    g_objLogger.Log(ex, Logger.EventCategory.Communication, Logger.EventID.WaitForMoreDataError, "")
                    LocalParent.InvokeErrorEvent(ex, Me)
                    Disconnect()
                End Try
            End SyncLock
        End If
    End Sub

    'Get the first byte not found in the byte array.
    Private Function FreeByte(ByRef byt() As Byte) As Byte
        For intIndex As Integer = 1 To 254
            If Array.IndexOf(byt, CByte(intIndex)) = -1 Then
                Return CByte(intIndex)
            End If
        Next
        Return Nothing
    End Function
    'Start with and End with delimeter
    Private Function EncloseByte(ByVal byt As Byte, ByRef bytArr() As Byte) As Byte()
        Dim intOriginal As Integer = UBound(bytArr)
        Dim intNew As Integer = intOriginal + 2
        Dim bytRet(intNew) As Byte
        bytRet(0) = byt
        Array.Copy(bytArr, 0, bytRet, 1, bytArr.Length)
        bytRet(intNew) = byt
        Return bytRet
    End Function
    'join two byte arrays together
    Private Function AppendByte(ByRef first() As Byte, ByRef sec() As Byte) As Byte()
        Dim intTotalSize As Integer = UBound(first) + sec.Length
        Dim bytRet(intTotalSize) As Byte
        Array.Copy(first, 0, bytRet, 0, first.Length)
        Array.Copy(sec, 0, bytRet, UBound(first) + 1, sec.Length)
        Return bytRet
    End Function

#End Region

#Region "Public methods"

    Public Overloads Sub Connect()
        'Asyncronously connect to the remote client
        If Not IsStringAnIPAddress(IPAddress) Then
            'Try to resolve the name to an IP address
            Dns.BeginGetHostEntry(IPAddress, AddressOf GetHostCallback, Port)
        Else
            Client.BeginConnect(IPAddress, Port, AddressOf ConnectCallback, Nothing)
        End If
    End Sub

    Private Function Reconnect() As Boolean

        If Client IsNot Nothing Then Client.Close()
        Client = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, 1)

        Try
            Client.Connect(IPAddress, Port)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            Client.Close()
            Return False
        End Try

        m_tmrStats.Start()

        LocalParent.InvokeConnected(Me, Connected)
        Thread.Sleep(500)

        Receive()
        Return Connected
    End Function

    Private Sub SendMessage(ByRef bytValue() As Byte, ByVal intTransmissionID As Integer, ByVal strKeyWord As String, ByVal enmEncryptionLevel As EncryptionLevels, ByVal dteDateInitiated As Date)

        Try
            If Not Connected Then
                If Me.Reconnect Then
                    g_objLogger.Log("Successfully reconnected to " & IPAddress & "::" & Port.ToString, EventLogEntryType.Information)
                Else
                    g_objLogger.Log("Could not connect to " & IPAddress & "::" & Port.ToString, EventLogEntryType.Warning)
                    Return
                End If
            End If

            If Not IsReadyToSend() Then
                Throw New Exception(m_strCANNOT_SEND_WITHOUT_CONNECTION)
            End If

            'If we have specified encryption add it here, before the header is prepended obviously
            Dim objCrypto As New Crypto
            bytValue = objCrypto.Encrypt(bytValue, strKeyWord, CType(enmEncryptionLevel, Crypto.EncryptionLevels))

            ' get the header information
            Dim strPreMessage As String = GetPreMessageString(bytValue.Length, LocalParent.StationID, intTransmissionID, dteDateInitiated)

            'add the header to the data.
            bytValue = PrependHeaderData(bytValue, strPreMessage)

            'The remote station is ready to be sent to
            IsSending = True

            'Sets the size of the message on the sending end
            SizeOfOutgoingMessage = bytValue.Length

            'Update the total bytes sent statistic
            TotalBytesSent += SizeOfOutgoingMessage

            LocalParent.InvokeSendInitiated(Me, CInt(SizeOfOutgoingMessage), intTransmissionID)

            'Adding state information to send with the data to track & control the sends of data.
            'This is used in the send callback thats started with the BegingSend statement
            Dim state As New SendState
            state.bytData = bytValue
            state.intLength = bytValue.Length
            state.intStartIndex = 0

            'Determine if the message length is less than that of the buffer length
            If state.intLength - 1 > SendBufferSize Then
                'If the message length is greater than the buffer length then we send only a buffer's length
                state.intSendLength = SendBufferSize + 1
            Else
                'If the message length is less than the buffer lenght the send the whole message length
                state.intSendLength = state.intLength
            End If

            'If there is data to be sent then send it
            'This starts the send thread and calls the SendCallback 
            'when the send part of the thread has been completed. 
            state.objStopWatch = Stopwatch.StartNew
            SyncLock Client
                Client.BeginSend(bytValue, 0, state.intSendLength, SocketFlags.None, state.objErrCode, AddressOf SendCallback, state)
            End SyncLock

        Catch ex As SocketException
            g_objLogger.Log("Socket error! Code=" & ex.SocketErrorCode.ToString & vbCr & ex.ToString, EventLogEntryType.Error)
            LocalParent.InvokeErrorEvent(ex, Me)
        Catch ex As Exception
            g_objLogger.Log(ex, Logger.EventCategory.Communication, Logger.EventID.SendMessageError, "")
            LocalParent.InvokeErrorEvent(ex, Me)
        End Try
    End Sub

    Friend Sub SendMessage(ByRef strData As String, ByVal intTransmissionID As Integer, ByVal strKeyWord As String, ByVal enmEncryptionLevel As EncryptionLevels, ByVal dteDateInitiated As DateTime)
        Dim bytData() As Byte = Encoder.GetBytes(strData)
        SendMessage(bytData, intTransmissionID, strKeyWord, enmEncryptionLevel, dteDateInitiated)
    End Sub

    Friend Sub SendMessage(ByRef strData As String, ByVal intTransmissionID As Integer, ByVal dteDateInitiated As Date)
        SendMessage(strData, intTransmissionID, m_strTEMP_PASSWORD, EncryptionLevels.Encrypt128Bit, dteDateInitiated)
    End Sub

    Friend Sub SendMessage(ByRef strData As String, ByVal dteDateInitiated As Date)
        SendMessage(strData, 0, m_strTEMP_PASSWORD, EncryptionLevels.Encrypt128Bit, dteDateInitiated)
    End Sub

    Friend Sub SendMessage(ByRef strData As String)
        SendMessage(strData, 0, m_strTEMP_PASSWORD, EncryptionLevels.Encrypt128Bit, Date.Now)
    End Sub


    Friend Sub SendMessage(ByVal objData As Object)
        SendMessage(CStr(objData), 0, m_strTEMP_PASSWORD, EncryptionLevels.Encrypt128Bit, Date.Now)
    End Sub

    Friend Sub Disconnect()

        Try
            If Connected Then
                Client.BeginDisconnect(True, AddressOf DisconnectCallback, Nothing)
            End If
        Catch ex As PlatformNotSupportedException
            'called on Windows 2000 (attempt to disconnect, regardless)
            Try
                g_objLogger.Log("Platform does not support disconnect, attmepting to close connection", Logger.EventCategory.Communication, Logger.EventID.Windows2000Disconnect, EventLogEntryType.Information)
                Close()
            Catch ex2 As Exception
                If TypeOf ex2 Is InvalidOperationException Then
                    LocalParent.InvokeConnected(Me, False)
                    Exit Try
                ElseIf TypeOf ex2 Is SocketException Then
                    Dim sckEx As SocketException = CType(ex2, SocketException)
                    If sckEx.SocketErrorCode = SocketError.NotConnected Then
                        Exit Try
                    End If
                End If
                LocalParent.InvokeErrorEvent(ex2, Me)
            End Try
        Catch ex As Exception
            If TypeOf ex Is InvalidOperationException Then
                LocalParent.InvokeConnected(Me, False)
                Exit Sub
            ElseIf TypeOf ex Is SocketException Then
                Dim sckEx As SocketException = CType(ex, SocketException)
                If sckEx.SocketErrorCode = SocketError.NotConnected Then
                    Exit Sub
                End If
            End If
            LocalParent.InvokeErrorEvent(ex, Me)
        End Try
    End Sub

    Friend Sub Receive()
        Try
            'Resets the Total Bytes Send and Recieved Integers
            TotalBytesReceived = 0
            TotalBytesSent = 0
            WaitForMoreData(Nothing)
        Catch ex As Exception
            LocalParent.InvokeErrorEvent(ex, Me)
        End Try
    End Sub

    'Called as a call back when a requesting the network address of a recipient (outstation)
    Friend Sub GetHostCallback(ByVal iarResult As IAsyncResult)

        Try
            Dim intPort As Integer = CInt(iarResult.AsyncState)
            Dim iphnToIP As IPHostEntry
            Dim ipepStation As IPEndPoint

            Try
                iphnToIP = Dns.EndGetHostEntry(iarResult)
            Catch ex As Exception
                LocalParent.InvokeErrorEvent(ex, Me)
                Me.Connect(IPAddress, Port)
                Exit Sub
            End Try

            'if the hostname is not a valid, resolvable host name throw a hissy.
            If iphnToIP Is Nothing OrElse iphnToIP.AddressList.Length = 0 Then
                Dim strFailedHostName As String = ""
                If iphnToIP IsNot Nothing Then strFailedHostName = "(" & iphnToIP.HostName & ") "
                Throw New Exception("Hostname " & strFailedHostName & "could not be resolved.")
            End If


            'Now we know how many bytes we need for the address, we have enough to create
            ipepStation = New IPEndPoint(iphnToIP.AddressList(0), intPort)

            'At this point, the IP is resolved from the hostname, now we try and connect to it...
            'pass the Client object in as state so we can verify that it has not been changed (by reset) when the callback proc is called.
            Client.BeginConnect(iphnToIP.AddressList(0), intPort, AddressOf ConnectCallback, Client)

        Catch ex As Exception
            LocalParent.InvokeErrorEvent(ex, Me)
        End Try
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            m_tmrStats.Stop()
            m_tmrStats.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class

End Namespace
