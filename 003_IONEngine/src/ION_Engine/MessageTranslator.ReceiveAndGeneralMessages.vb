Imports System.Xml

Namespace ION_Engine
Partial Friend Class MessageTranslator

#Region "Name/Value constants"

#End Region


    'receive transfer initiated (space last item)
    Friend Shared Function GetReceiveTransferInitiatedNotification(ByVal strMsg As String) As rcTransferInitiatedNotification
        ' Parses a transfer-initiated message into the structure field by field. Each child node
        ' must exist, because SelectSingleNode returns Nothing for a missing name and reading
        ' InnerText then throws. Each numeric field relies on VB's implicit conversion of the
        ' text, which throws InvalidCastException for text that is not a number.
        Dim ReturnValue As rcTransferInitiatedNotification
        Dim xnl As XmlNode
        Dim bytData As Byte()
        Dim ds As DataSet
        Dim memstream As System.IO.MemoryStream
        Dim RSerializer As System.Xml.Serialization.XmlSerializer
        ' GetTopNode turns the raw message text into the node whose children are looked up by the
        ' short names below.
        xnl = GetTopNode(strMsg)
        ReturnValue.intFileCount = xnl.SelectSingleNode("FC").InnerText
        ReturnValue.lngTotalBytes = xnl.SelectSingleNode("TB").InnerText
        ReturnValue.strJobName = xnl.SelectSingleNode("JN").InnerText
        ReturnValue.strStationName = xnl.SelectSingleNode("ST").InnerText
        ReturnValue.strIPAddress = xnl.SelectSingleNode("IP").InnerText
        ReturnValue.intSendingStationID = xnl.SelectSingleNode(m_strNOD_STATION_ID).InnerText
        ReturnValue.intReceiveID = xnl.SelectSingleNode("ID").InnerText
        ' The start time is accepted in two forms. Numeric text is taken as a Windows file time
        ' (100-nanosecond ticks, as produced by ToFileTime) and converted to local time by
        ' FromFileTime. Any other text is parsed as a date by CDate under the current culture. For
        ' example, text of 0 is numeric and goes through FromFileTime, while text containing
        ' slashes goes to CDate.
        If IsNumeric(xnl.SelectSingleNode(m_strNOD_START_TIME).InnerText) Then
            ReturnValue.dteStartTime = DateTime.FromFileTime(xnl.SelectSingleNode(m_strNOD_START_TIME).InnerText)
        Else
            ReturnValue.dteStartTime = CDate(xnl.SelectSingleNode(m_strNOD_START_TIME).InnerText)
        End If
        ReturnValue.strLocation = xnl.SelectSingleNode("LOC").InnerText
        ' An empty DS node means no table data was sent, and the field is left Nothing; otherwise
        ' the text is the XmlSerializer form of a DataSet.
        If xnl.SelectSingleNode("DS").InnerText <> "" Then
            ds = New DataSet()
            ds.RemotingFormat = SerializationFormat.Xml
            RSerializer = New System.Xml.Serialization.XmlSerializer(ds.GetType)
            ' The text is turned back into bytes with the same Encoder that the writing side uses
            ' for GetString, so both sides must share that encoding for the XML to deserialize.
            bytData = Encoder.GetBytes(xnl.SelectSingleNode("DS").InnerText)
            memstream = New System.IO.MemoryStream(bytData)

            ' Deserialize returns Object, which is assigned to the DataSet variable by implicit
            ' cast; malformed XML surfaces as an InvalidOperationException out of this method.
            ds = RSerializer.Deserialize(memstream)
            ReturnValue.ds = ds
        Else
            ReturnValue.ds = Nothing
        End If

        Return ReturnValue
    End Function

    'receive transfer stopped (space last item)
    Friend Shared Function CreateReceiveTransferStoppedNotification(ByVal intReceiveID As Integer, ByVal intFilesReceived As Integer, ByVal dteEndTime As DateTime, ByVal ds As DataSet) As String
        ' Builds a receive-stopped message holding the receive ID, the files received and the end
        ' time as text, plus the optional DataSet serialized to XML text under ST.
        ' GetReceiveTransferStoppedNotification reads the same names back.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        Dim xsSerializer As System.Xml.Serialization.XmlSerializer
        Dim sbyWriter As IO.Stream
        Dim intSize As Integer
        Dim bytWriter As Byte()
        Dim strData As String

        ndd = New NodeNameAndValueCollection
        ndd.Add("ID", intReceiveID.ToString)
        ndd.Add("FR", intFilesReceived.ToString)
        ' The end time travels as a file-time number; the reader sees numeric text and converts it
        ' back with FromFileTime, giving local time again.
        ndd.Add("ET", dteEndTime.ToFileTime.ToString)


        ' A missing DataSet and one with no tables are sent the same way, as an empty ST, so the
        ' reader turns both into Nothing.
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then
            ndd.Add("ST", "")
        Else
            xsSerializer = New System.Xml.Serialization.XmlSerializer(ds.GetType)
            ds.RemotingFormat = SerializationFormat.Xml
            sbyWriter = New System.IO.MemoryStream()
            xsSerializer.Serialize(sbyWriter, ds)
            ' The whole serialized stream is copied into a byte array of exactly its length;
            ' Convert.ToInt32 throws OverflowException if the stream is longer than Int32.MaxValue
            ' bytes.
            intSize = Convert.ToInt32(sbyWriter.Length)
            bytWriter = New Byte(intSize - 1) {}
            ' Serialize leaves the position at the end of the stream, so it is rewound first;
            ' otherwise Read would copy nothing.
            sbyWriter.Position = 0
            sbyWriter.Read(bytWriter, 0, intSize)
            sbyWriter.Close()
            ' The serialized bytes become message text through Encoder, matching the
            ' Encoder.GetBytes call on the reading side.
            strData = Encoder.GetString(bytWriter)
            ndd.Add("ST", strData)
        End If

        ' CreateXML receives the event type and the name/value collection and returns the finished
        ' message text.
        ReturnValue = CreateXML(EventTypes.rcReceiveStopped, ndd)

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Reverse of CreateReceiveTransferStoppedNotification: reads ID, FR and ET, then rebuilds the
    ''' DataSet from ST when that node is not empty.
    ''' </summary>
    Friend Shared Function GetReceiveTransferStoppedNotification(ByVal strMsg As String) As rcTransferStoppedNotification
        Dim ReturnValue As rcTransferStoppedNotification
        Dim xnl As XmlNode
        Dim bytData As Byte()
        Dim ds As DataSet
        Dim memstream As System.IO.MemoryStream
        Dim RSerializer As System.Xml.Serialization.XmlSerializer
        xnl = GetTopNode(strMsg)
        ReturnValue.intReceiveID = xnl.SelectSingleNode("ID").InnerText
        ReturnValue.intFilesReceived = xnl.SelectSingleNode("FR").InnerText

        ' As with the start time of the initiated notification, numeric text is read as a file
        ' time and any other text is parsed as a date by CDate.
        If IsNumeric(xnl.SelectSingleNode("ET").InnerText) Then
            ReturnValue.dteEndTime = DateTime.FromFileTime(xnl.SelectSingleNode("ET").InnerText)
        Else
            ReturnValue.dteEndTime = CDate(xnl.SelectSingleNode("ET").InnerText)
        End If

        ' An empty ST is how the writer signals a null or table-less DataSet, and it maps back to
        ' Nothing here.
        If xnl.SelectSingleNode("ST").InnerText <> "" Then
            ds = New DataSet()
            ds.RemotingFormat = SerializationFormat.Xml
            RSerializer = New System.Xml.Serialization.XmlSerializer(ds.GetType)
            bytData = Encoder.GetBytes(xnl.SelectSingleNode("ST").InnerText)
            memstream = New System.IO.MemoryStream(bytData)
            ds = RSerializer.Deserialize(memstream)
            ReturnValue.ds = ds
        Else
            ReturnValue.ds = Nothing
        End If

        Return ReturnValue
    End Function

    'receive transfer chunk (space last item)
    Friend Shared Function CreateReceiveTransferChunkNotification(ByVal intReceiveID As Integer, ByVal strFilePath As String, ByVal intCurrentChunk As Integer, ByVal intTotalChunks As Integer, ByVal lngChunkSize As Long, ByVal lngEstimatedSecondsRemaining As Long, ByVal lngTransferRate As Long) As String
        ' Builds a per-chunk progress message; every number is sent as its ToString text and the
        ' file path is sent as given.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("ID", intReceiveID.ToString)
        ndd.Add("FP", strFilePath)
        ndd.Add("CC", intCurrentChunk.ToString)
        ndd.Add("TC", intTotalChunks.ToString)
        ndd.Add("CS", lngChunkSize.ToString)
        ndd.Add("SR", lngEstimatedSecondsRemaining.ToString)
        ndd.Add("TR", lngTransferRate.ToString)
        ' The node names here must match those read by GetReceiveTransferChunkNotification. CS is
        ' reused with another meaning in the authentication reply, which is a separate event type.
        ReturnValue = CreateXML(EventTypes.rcReceivedFileChunk, ndd)
        Return ReturnValue
    End Function
    ''' <summary>
    ''' Each value is read by name rather than by position, so the order of the writer's Add calls
    ''' does not matter, but every name must be present.
    ''' </summary>
    Friend Shared Function GetReceiveTransferChunkNotification(ByVal strMsg As String) As rcTransferChunkReceivedNotification
        Dim ReturnValue As rcTransferChunkReceivedNotification
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)

        ReturnValue.intReceiveID = xnl.SelectSingleNode("ID").InnerText
        ReturnValue.strFilePath = xnl.SelectSingleNode("FP").InnerText 'strFilePath
        ReturnValue.intCurrentChunk = xnl.SelectSingleNode("CC").InnerText 'intCurrentChunk
        ReturnValue.intTotalChunks = xnl.SelectSingleNode("TC").InnerText 'intTotalChunks
        ReturnValue.lngSizeOfChunk = xnl.SelectSingleNode("CS").InnerText 'lngSizeOfChunk
        ReturnValue.lngEstimatedSecondsRemaining = xnl.SelectSingleNode("SR").InnerText 'lngEstimatedSecondsRemaining
        ReturnValue.lngTransferRate = xnl.SelectSingleNode("TR").InnerText 'lngTransferRate
        Return ReturnValue
    End Function
    'receive Transfer File processed
    Friend Shared Function CreateReceiveTransferFileNotification(ByVal intReceiveID As Integer, ByVal strFileName As String, ByVal intTotalFilesProcessed As Integer, ByVal intTotalFilesSkipped As Integer, ByVal intTotalErrors As Integer, ByVal intFilesLeftToProcess As Integer, ByVal lngBytesProcessed As Long, ByVal lngTotalBytesToProcess As Long, ByVal intPercentCompleted As Integer) As String
        ' Builds a per-file progress message with running totals for processed, skipped and failed
        ' files, remaining files, bytes and percentage. The values are passed through as given, so
        ' nothing here requires, for example, that BP stays within TB.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("ID", intReceiveID.ToString)
        ndd.Add("FN", strFileName)
        ndd.Add("TP", intTotalFilesProcessed.ToString)
        ndd.Add("TS", intTotalFilesSkipped.ToString)
        ndd.Add("TE", intTotalErrors.ToString)
        ndd.Add("FL", intFilesLeftToProcess.ToString)
        ndd.Add("BP", lngBytesProcessed.ToString)
        ndd.Add("TB", lngTotalBytesToProcess.ToString)
        ndd.Add("PC", intPercentCompleted.ToString)
        ReturnValue = CreateXML(EventTypes.rcReceivedFile, ndd)
        Return ReturnValue
    End Function

    'receive Transfer File stats
    Friend Shared Function GetReceiveTransferFileNotification(ByVal strMsg As String) As rcTransferFileReceivedNotification
        ' Reads the per-file progress fields back by the names the writer used. TS and TE are read
        ' in the reverse of the order they were added, which has no effect because lookup is by
        ' name.
        Dim ReturnValue As rcTransferFileReceivedNotification
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ReturnValue.intReceiveID = xnl.SelectSingleNode("ID").InnerText 'ID
        ReturnValue.strFileName = xnl.SelectSingleNode("FN").InnerText 'strFileName
        ReturnValue.intTotalFilesProcessed = xnl.SelectSingleNode("TP").InnerText 'intTotalFilesProcessed
        ReturnValue.intTotalErrors = xnl.SelectSingleNode("TE").InnerText 'intTotalErrors
        ReturnValue.intTotalFilesSkipped = xnl.SelectSingleNode("TS").InnerText 'intTotalFilesSkipped
        ReturnValue.intFilesLeftToProcess = xnl.SelectSingleNode("FL").InnerText 'intFilesLeftToProcess
        ReturnValue.lngBytesProcessed = xnl.SelectSingleNode("BP").InnerText 'lngBytesProcessed
        ReturnValue.lngTotalBytesToProcess = xnl.SelectSingleNode("TB").InnerText 'lngTotalBytesToProcess
        ReturnValue.intPercentCompleted = xnl.SelectSingleNode("PC").InnerText 'intPercentComplete
        Return ReturnValue
    End Function

    'Suggestion notification
    Friend Shared Function CreateSuggestionNotification(ByVal strSuggestion As String) As String
        ' Wraps a single free-text suggestion under SUG.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("SUG", strSuggestion)
        ReturnValue = CreateXML(EventTypes.SuggestionNotification, ndd)
        Return ReturnValue
    End Function

    'Suggestion notification

    Friend Shared Function GetSuggestionNotification(ByVal strMsg As String) As SuggestionNotification
        ' Returns the SUG text unchanged, including an empty string when the sender passed one.
        Dim ReturnValue As SuggestionNotification
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ReturnValue.strSuggestion = xnl.SelectSingleNode("SUG").InnerText 'strSuggestion
        Return ReturnValue
    End Function

    'Transmission confirmation
    Friend Shared Function CreateTransmissionConfirmation(ByVal intTransmissionID As Integer) As String
        ' Sends only the transmission ID, under TID, as its ToString text.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("TID", intTransmissionID.ToString)
        ReturnValue = CreateXML(EventTypes.TransmissionConfirmation, ndd)
        Return ReturnValue
    End Function

    'Transmission confirmation 
    Friend Shared Function GetTransmissionConfirmation(ByVal strMsg As String) As TransmissionConfirmation
        Dim ReturnValue As TransmissionConfirmation
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ' TID is converted back to the field type implicitly; non-numeric text throws here.
        ReturnValue.TransmissionID = xnl.SelectSingleNode("TID").InnerText 'intTransmission
        Return ReturnValue
    End Function

    'error message
    Friend Shared Function CreateErrorMessage(ByVal ex As Exception) As String
        ' Sends the full text of the exception under the message node name shared with the plain
        ' message functions. Exception.ToString includes the type name, the message, any inner
        ' exception and the stack trace.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add(m_strNOD_MESSAGE, ex.ToString)
        ReturnValue = CreateXML(EventTypes.ErrorMessage, ndd)
        Return ReturnValue
    End Function

    'error message
    Structure ErrorMessage
        ''' <summary>
        ''' Holds the exception text exactly as it appeared in the message node.
        ''' </summary>
        Dim strMessage As String
    End Structure
    Friend Shared Function GetErrorMessage(ByVal strMsg As String) As ErrorMessage
        Dim ReturnValue As ErrorMessage
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ' Uses the same m_strNOD_MESSAGE name as CreateErrorMessage, so the event type, not the
        ' node name, is what tells an error apart from a plain message.
        ReturnValue.strMessage = xnl.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        Return ReturnValue
    End Function


    'message
    Friend Shared Function CreateMessage(ByVal strMsg As String) As String
        ' Builds its XML directly instead of through CreateXML. The result is a root element named
        ' by m_strNOD_UP, carrying a T attribute with the Message event type, and one child
        ' holding the text.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim mainNode, messageNode As XmlNode
        mainNode = xmlDoc.CreateElement(m_strNOD_UP)
        messageNode = xmlDoc.CreateElement(m_strNOD_MESSAGE)
        ' Setting InnerText escapes characters such as < and &, so any text can be carried without
        ' breaking the document.
        messageNode.InnerText = strMsg
        Dim ty As XmlAttribute = xmlDoc.CreateAttribute("T")
        ' The attribute value is a String, so the enum goes through VB's implicit conversion,
        ' which yields its underlying number as text.
        ty.Value = EventTypes.Message
        mainNode.Attributes.Append(ty)
        mainNode.AppendChild(messageNode)
        xmlDoc.AppendChild(mainNode)
        ' OuterXml gives the document as text, with no XML declaration since none was appended.
        ReturnValue = xmlDoc.OuterXml.ToString
        Return ReturnValue
    End Function

    'message
    Structure Message
        ''' <summary>
        ''' Has no counterpart in the message; GetMessage always sets it to an empty string.
        ''' </summary>
        Dim FunID As String
        Dim strMessage As String
    End Structure
    Friend Shared Function GetMessage(ByVal strMsg As String) As Message
        Dim ReturnValue As Message
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ' FunID is set to an empty string rather than left Nothing, so callers can compare it
        ' without a null check.
        ReturnValue.FunID = ""
        ReturnValue.strMessage = xnl.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        Return ReturnValue
    End Function

    'server authentic request 
    Friend Shared Function CreateServerAuthenticationRequest(ByVal strUniqueID As String) As String
        ' Carries the caller's unique ID under the node name in m_strNOD_UNIQUE_ID; the
        ' authentication reply also carries a unique ID under the same name.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add(m_strNOD_UNIQUE_ID, strUniqueID)
        ReturnValue = CreateXML(EventTypes.ServerAuthenticationRequest, ndd)
        Return ReturnValue
    End Function

    'server authentic request 
    Friend Shared Function GetServerAuthenticationRequest(ByVal strMsg As String) As ServerAuthenticateRequest
        Dim ReturnValue As ServerAuthenticateRequest
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ' The same constant names the node on both the writing and the reading side.
        ReturnValue.UniqueID = xnl.SelectSingleNode(m_strNOD_UNIQUE_ID).InnerText
        Return ReturnValue
    End Function

    'server authentic reply 
    Friend Shared Function CreateServerAuthenticationReply(ByVal blnSuccess As Boolean, ByVal blnRegistered As Boolean, ByVal blnCanBackup As Boolean, ByVal blnCanSend As Boolean, ByVal blnCanReceive As Boolean, ByVal blnMonitored As Boolean, ByVal blnAllowExchange As Boolean, ByVal blnAllowSQLServer As Boolean, ByVal intLicenseID As Integer, ByVal intLicenseType As Integer, ByVal strLicenseVersion As String, ByVal blnExpires As Boolean, ByVal dteExpirationDate As DateTime, ByVal strMessage As String, ByVal strUniqueID As String) As String
        ' Builds the authentication reply from permission flags, license details, an expiration
        ' date, a message and a unique ID. Booleans and integers are handed to Add directly. The
        ' reader converts each one back implicitly, so flags must arrive as text VB accepts as
        ' Boolean, such as True or False.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("SUC", blnSuccess)
        ndd.Add("IR", blnRegistered)
        ndd.Add("CB", blnCanBackup)
        ndd.Add("CS", blnCanSend)
        ndd.Add("CR", blnCanReceive)
        ndd.Add("AE", blnAllowExchange)
        ndd.Add("AS", blnAllowSQLServer)
        ndd.Add("M", blnMonitored)
        ndd.Add(m_strNOD_LICENSE_ID, intLicenseID)
        ndd.Add("LT", intLicenseType)
        ndd.Add("LV", strLicenseVersion)
        ndd.Add("EX", blnExpires)
        ' The expiration date is written with the fixed pattern M/d/yyyy in the culture named by
        ' the tag constant. The reader's ParseExact uses the same pattern and culture, so it gets
        ' the same day back whatever either machine's regional settings are. The time of day is
        ' dropped.
        ndd.Add("EXD", dteExpirationDate.ToString("M/d/yyyy", System.Globalization.CultureInfo.GetCultureInfoByIetfLanguageTag(m_str4646_LANGUAGE_TAG_ENLGISH)))
        ndd.Add(m_strNOD_MESSAGE, strMessage)
        ndd.Add(m_strNOD_UNIQUE_ID, strUniqueID)

        ReturnValue = CreateXML(EventTypes.ServerAuthenticationReply, ndd)
        Return ReturnValue
    End Function

    'server authentic reply 
    Friend Shared Function GetServerAuthenticationReply(ByVal strMsg As String) As ServerAuthenticateReply
        Dim ReturnValue As ServerAuthenticateReply
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ' Each flag's text is converted to Boolean implicitly; text that is neither a recognized
        ' Boolean word nor a number throws InvalidCastException.
        ReturnValue.blnSuccess = xnl.SelectSingleNode("SUC").InnerText
        ReturnValue.blnRegistered = xnl.SelectSingleNode("IR").InnerText
        ReturnValue.blnAllowBackup = xnl.SelectSingleNode("CB").InnerText
        ReturnValue.blnAllowSend = xnl.SelectSingleNode("CS").InnerText
        ReturnValue.blnAllowRecieve = xnl.SelectSingleNode("CR").InnerText
        ReturnValue.blnAllowExchange = xnl.SelectSingleNode("AE").InnerText
        ReturnValue.blnAllowSQLServer = xnl.SelectSingleNode("AS").InnerText
        ReturnValue.blnMonitored = xnl.SelectSingleNode("M").InnerText
        ReturnValue.intLicenseID = xnl.SelectSingleNode(m_strNOD_LICENSE_ID).InnerText
        ReturnValue.intLicenseType = xnl.SelectSingleNode("LT").InnerText
        ReturnValue.strLicenseVersion = xnl.SelectSingleNode("LV").InnerText
        ReturnValue.blnExpires = xnl.SelectSingleNode("EX").InnerText
        ' ParseExact must use the same pattern and culture as the writer; a value written in any
        ' other form throws FormatException here.
        ReturnValue.dteExpirationDate = DateTime.ParseExact(xnl.SelectSingleNode("EXD").InnerText, "M/d/yyyy", System.Globalization.CultureInfo.GetCultureInfoByIetfLanguageTag(m_str4646_LANGUAGE_TAG_ENLGISH))
        ReturnValue.strMessage = xnl.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        ReturnValue.strUniqueID = xnl.SelectSingleNode(m_strNOD_UNIQUE_ID).InnerText
        Return ReturnValue
    End Function

    'update download progress
    Friend Shared Function CreateUpdateDownloadProgress(ByVal strVersion As String, ByVal lngSize As Long, ByVal intPercentComplete As Integer) As String
        ' Reports update download progress as the version text plus the size and percentage as
        ' ToString text.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("VE", strVersion)
        ndd.Add("SI", lngSize.ToString)
        ndd.Add("PC", intPercentComplete.ToString)
        ReturnValue = CreateXML(EventTypes.UpdateDownloadProgress, ndd)
        Return ReturnValue
    End Function

    'update download progress

    Friend Shared Function GetUpdateDownloadProgress(ByVal strMsg As String) As UpdateDownloadProgress
        Dim ReturnValue As UpdateDownloadProgress
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ReturnValue.strVersion = xnl.SelectSingleNode("VE").InnerText
        ' SI and PC are converted back to numbers implicitly and throw on non-numeric text.
        ReturnValue.lngSize = xnl.SelectSingleNode("SI").InnerText
        ReturnValue.intPercentComplete = xnl.SelectSingleNode("PC").InnerText
        Return ReturnValue
    End Function

    'version file chunk
    Friend Shared Function CreateVersionFileChunk(ByVal strVersion As String, ByVal bytChunks As Byte(), ByVal intCurrentChunk As Integer, ByVal intTotalChunks As Integer, ByVal lngTotalSize As Long) As String
        ' Compresses the chunk with the Aced deflator, then carries the compressed bytes as text
        ' under CHU, together with the version, the chunk position and the total size.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        Dim d As Aced.Compression.AcedDeflator = New Aced.Compression.AcedDeflator
        Dim byteCount As Integer = bytChunks.Length
        ' Only the local ByVal parameter is reassigned to the compressed result; the caller's
        ' variable still refers to its own array.
        bytChunks = d.Compress(bytChunks, 0, bytChunks.Length, 4, 0, 0)
        ndd.Add("VE", strVersion)
        ndd.Add("CUR", intCurrentChunk.ToString)
        ndd.Add("TOT", intTotalChunks.ToString)
        ' The compressed bytes are turned into text with Encoder so they fit in an XML node;
        ' GetVersionFileChunk reverses this with Encoder.GetBytes before inflating.
        ndd.Add("CHU", Encoder.GetString(bytChunks))
        ndd.Add("TS", lngTotalSize.ToString)
        ReturnValue = CreateXML(EventTypes.UpdateFileChunk, ndd)
        Return ReturnValue
    End Function

    'version file chunk
    Friend Shared Function GetVersionFileChunk(ByVal strMsg As String) As VersionFileChunk
        ' Reverse of CreateVersionFileChunk: the text becomes bytes, the bytes are inflated to the
        ' chunk, and then the position and size fields are read.
        Dim ReturnValue As VersionFileChunk
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ReturnValue.strVersion = xnl.SelectSingleNode("VE").InnerText
        Dim bytCompressedChunk As Byte() = Encoder.GetBytes(xnl.SelectSingleNode("CHU").InnerText)
        Dim i As Aced.Compression.AcedInflator = New Aced.Compression.AcedInflator
        ' The inflated bytes are what the caller receives as the chunk; CUR, TOT and TS are read
        ' back exactly as they were sent.
        ReturnValue.bytChunks = i.Decompress(bytCompressedChunk, 0, 0, 0)
        ReturnValue.intCurrentChunk = xnl.SelectSingleNode("CUR").InnerText
        ReturnValue.intTotalChunks = xnl.SelectSingleNode("TOT").InnerText
        ReturnValue.lngTotalSize = xnl.SelectSingleNode("TS").InnerText
        Return ReturnValue
    End Function

    'version update request  
    Friend Shared Function CreateVersionUpdateRequest(ByVal strLastestVersionDownloaded As String) As String
        ' Sends, under LVD, the latest version the caller has already downloaded.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("LVD", strLastestVersionDownloaded)
        ReturnValue = CreateXML(EventTypes.VersionUpdateRequest, ndd)
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same payload as CreateVersionUpdateRequest but tagged with VersionUpdateRequest2, so only
    ''' the event type separates the two. GetVersionUpdateRequest can read either, since the node
    ''' name is the same.
    ''' </summary>
    Friend Shared Function CreateVersionUpdateRequest2(ByVal strLastestVersionDownloaded As String) As String
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("LVD", strLastestVersionDownloaded)
        ReturnValue = CreateXML(EventTypes.VersionUpdateRequest2, ndd)
        Return ReturnValue
    End Function

    'version update request 
    Friend Shared Function GetVersionUpdateRequest(ByVal strMsg As String) As VersionUpdateRequest
        Dim ReturnValue As VersionUpdateRequest
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ReturnValue.strLastestVersionDownloaded = xnl.SelectSingleNode("LVD").InnerText
        Return ReturnValue
    End Function

    'version update request Reply
    Friend Shared Function CreateVersionUpdateReply(ByVal blnUpdateAvailable As Boolean, ByVal strVersion As String, ByVal strFilePath As String) As String
        ' An empty version or file path is sent as N/A, so neither node is ever empty.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("UA", blnUpdateAvailable)
        If strVersion = "" Then
            ndd.Add("V", "N/A")
        Else
            ndd.Add("V", strVersion)
        End If
        If strFilePath = "" Then
            ndd.Add("F", "N/A")
        Else
            Dim bytFile As Byte()
            ' The whole update file is read into memory and placed in the message as text; if the
            ' file is missing, ReadAllBytes throws and no message is built.
            bytFile = IO.File.ReadAllBytes(strFilePath)
            ndd.Add("F", Encoder.GetString(bytFile))
        End If

        ReturnValue = CreateXML(EventTypes.VersionUpdateReply, ndd)
        Return ReturnValue
    End Function

    'version update request Reply
    Friend Shared Function GetVersionUpdateReply(ByVal strMsg As String) As VersionUpdateReply
        Dim ReturnValue As VersionUpdateReply
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ' UA gates the rest of the parse. V and F are read only when UA converts to True;
        ' otherwise the version is empty and the update bytes are Nothing, so the N/A placeholders
        ' are not returned in that case.
        ReturnValue.blnUpdateAvailable = xnl.SelectSingleNode("UA").InnerText
        If ReturnValue.blnUpdateAvailable Then
            ReturnValue.strVersion = xnl.SelectSingleNode("V").InnerText
            ' F is turned back into bytes with the same Encoder that turned the file into text.
            ReturnValue.bytUpdate = Encoder.GetBytes(xnl.SelectSingleNode("F").InnerText)
        Else
            ReturnValue.strVersion = ""
            ReturnValue.bytUpdate = Nothing
        End If
        Return ReturnValue
    End Function

    'version available request
    Friend Shared Function CreateVersionAvailableRequest(ByVal strLastestVersionDownloaded As String) As String
        ' Same shape as the update request, under the VersionAvailableRequest event type.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("LVD", strLastestVersionDownloaded)
        ReturnValue = CreateXML(EventTypes.VersionAvailableRequest, ndd)
        Return ReturnValue
    End Function

    'version available request
    Friend Shared Function GetVersionAvailableRequest(ByVal strMsg As String) As VersionAvailableRequest
        Dim ReturnValue As VersionAvailableRequest
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ReturnValue.strLastestVersionDownloaded = xnl.SelectSingleNode("LVD").InnerText
        Return ReturnValue
    End Function

    'version available reply
    Friend Shared Function CreateVersionAvailableReply(ByVal blnUpdateAvailable As Boolean, ByVal strVersion As String) As String
        ' Like the update reply but without file content; an empty version becomes N/A.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("UA", blnUpdateAvailable)
        If strVersion = "" Then
            ndd.Add("V", "N/A")
        Else
            ndd.Add("V", strVersion)
        End If
        ReturnValue = CreateXML(EventTypes.VersionAvailableReply, ndd)
        Return ReturnValue
    End Function

    'version available reply
    Friend Shared Function GetVersionAvailableReply(ByVal strMsg As String) As VersionAvailableReply
        Dim ReturnValue As VersionAvailableReply
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ' As in GetVersionUpdateReply, V is read only when UA is True.
        ReturnValue.blnUpdateAvailable = xnl.SelectSingleNode("UA").InnerText
        If ReturnValue.blnUpdateAvailable Then
            ReturnValue.strVersion = xnl.SelectSingleNode("V").InnerText
        Else
            ReturnValue.strVersion = ""
        End If
        Return ReturnValue
    End Function

    'version downloaded request
    Friend Shared Function CreateVersionDownloadedRequest() As String
        ' Carries no fields; the event type alone is the request.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ReturnValue = CreateXML(EventTypes.VersionDownloadedRequest, ndd)
        Return ReturnValue
    End Function

    'version downloaded Reply
    Friend Shared Function CreateVersionDownloadedReply(ByVal blnUpdateDownloaded As Boolean, ByVal strVersion As String) As String
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ' This flag is sent with ToString, which gives True or False; GetVersionDownloadedReply
        ' converts that back implicitly.
        ndd.Add("UD", blnUpdateDownloaded.ToString)
        If strVersion = "" Then
            ndd.Add("V", "N/A")
        Else
            ndd.Add("V", strVersion)
        End If
        ReturnValue = CreateXML(EventTypes.VersionDownloadedReply, ndd)
        Return ReturnValue
    End Function

    'version downloaded reply
    Friend Shared Function GetVersionDownloadedReply(ByVal strMsg As String) As VersionDownloadedReply
        Dim ReturnValue As VersionDownloadedReply
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)
        ' V is read only when the flag is True; otherwise the version is returned empty.
        ReturnValue.blnUpdateDownloaded = xnl.SelectSingleNode("UD").InnerText
        If ReturnValue.blnUpdateDownloaded Then
            ReturnValue.strVersion = xnl.SelectSingleNode("V").InnerText
        Else
            ReturnValue.strVersion = ""
        End If
        Return ReturnValue
    End Function

    'test message request
    Friend Shared Function CreateTestMessageRequest(ByVal intBytes As Integer, ByVal intBufferSize As Integer) As String
        ' Builds a test request carrying the requested byte count and buffer size, plus a
        ' zero-filled payload with two marker values set.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        ndd.Add("BY", intBytes.ToString)
        ndd.Add("BS", intBufferSize.ToString)

        Dim bytMessage() As Byte
        ' ReDim with upper bound intBytes makes intBytes + 1 elements, all zero; for example,
        ' intBytes = 100 gives 101 bytes.
        ReDim bytMessage(intBytes)
        ' Setting index 60 needs at least 61 elements. With intBytes = 40, index 35 is set, index
        ' 60 throws, and the empty Catch lets the payload go out with only the first marker. With
        ' intBytes below 35, neither marker is set.
        Try
            bytMessage(35) = 12
            bytMessage(60) = 88

        Catch ex As Exception

        End Try
        ' The payload is turned into text by Encoder and sent under TM, so its length sets the
        ' size of the test message.
        ndd.Add("TM", Encoder.GetString(bytMessage))
        ReturnValue = CreateXML(EventTypes.TestMessageRequest, ndd)
        Return ReturnValue
    End Function

    'test message request
    Friend Shared Function GetTestMessageRequest(ByVal strMsg As String) As TestMessageRequest
        Dim ReturnValue As TestMessageRequest
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)

        ' Only BS and BY are read; the TM payload travels in the message but is not returned.
        ReturnValue.intBufferSize = xnl.SelectSingleNode("BS").InnerText
        ReturnValue.intBytes = xnl.SelectSingleNode("BY").InnerText

        Return ReturnValue
    End Function

    'test message Reply
    Friend Shared Function CreateTestMessageReply(ByVal intBytes As Integer, ByVal intBufferSize As Integer) As String
        ' The reply sends only a TM payload sized from intBytes, with the same array bounds and
        ' marker behavior as the request; BY and BS are not included.
        Dim ReturnValue As String
        Dim xmlDoc As New XmlDocument
        Dim ndd As NodeNameAndValueCollection
        ndd = New NodeNameAndValueCollection
        Dim MyString As String = ""
        Dim a As Integer
        a = 1
        Dim bytMessage() As Byte
        ReDim bytMessage(intBytes)
        Try
            bytMessage(35) = 34
            bytMessage(60) = 60

        Catch ex As Exception

        End Try
        ' TM is the only field of the reply, and GetTestMessageReply returns it as text.
        ndd.Add("TM", Encoder.GetString(bytMessage))

        ReturnValue = CreateXML(EventTypes.TestMessageReply, ndd)
        Return ReturnValue
    End Function

    'test message Reply
    Friend Shared Function GetTestMessageReply(ByVal strMsg As String) As TestMessageReply
        Dim ReturnValue As TestMessageReply
        Dim xnl As XmlNode
        xnl = GetTopNode(strMsg)

        ' The payload is returned as text; it is not turned back into bytes through Encoder.
        ReturnValue.strMessage = xnl.SelectSingleNode("TM").InnerText

        Return ReturnValue
    End Function
End Class
End Namespace
