' Converts between typed values and XML message strings for remote restore, backup file transfer,
' event log transfer, engine control requests, listener tests and remote station lists. Most
' Create functions fill a NodeNameAndValueCollection with short node names and pass it, with an
' event type, to CreateXML. The matching Get function finds the top node with GetTopNode and reads
' the same node names back into a structure, so both sides of each pair must keep their node names
' in step. File chunk and event log payloads are compressed with the Aced deflator and carried as
' text through Encoder; the Get side reverses this with Encoder.GetBytes and the Aced inflator.
' The remote stations reply builds its XML by hand with one attributed element per station instead
' of using CreateXML.
Imports System.Xml
Imports System.IO

Namespace ION_Engine
Partial Friend Class MessageTranslator

#Region " IP Option User Restore "

    ''' <summary>
    ''' Builds an rsRemoteRestoreFileChunkReceived message for one chunk of a file being restored.
    ''' The chunk is compressed at the maximum Aced level, the time and ratio are logged, and the
    ''' compressed bytes go into the message with the chunk position and file name.
    ''' GetRemoteRestoreFileChunk is the reader for this layout.
    ''' </summary>
    Friend Shared Function CreateRemoteRestoreFileChunk(ByVal intReceiveRecordID As Integer, ByVal intFileIndexID As Integer, ByVal bytChunks() As Byte, ByVal intCurrentChunk As Integer, ByVal intTotalChunks As Integer, ByVal strFileName As String) As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        ' Instantiate Compressor
        Dim AD As New Aced.Compression.AcedDeflator
        ' The stopwatch is stopped straight after the Compress call, so the logged time covers
        ' compression only and leaves out the ratio and logging work.
        Dim objStopWatch As Stopwatch = Stopwatch.StartNew
        ' The original length is taken before bytChunks is replaced by the compressed array,
        ' because the ratio needs the size before compression.
        Dim intOriginalLength As Integer = bytChunks.Length

        ' Compress the chunks
        bytChunks = AD.Compress(bytChunks, 0, bytChunks.Length, Aced.Compression.AcedCompressionLevel.Maximum, 0, 0)
        objStopWatch.Stop()

        ' Calculate the ratio and write to log
        Dim decRatio As Decimal
        ' Example: 1000 bytes compressed to 250 gives 0.25. VB's / operator returns a Double, so
        ' an empty chunk gives 0/0 = NaN. Converting NaN to Decimal throws, and the Catch then
        ' logs a ratio of 0.
        Try
            decRatio = (bytChunks.Length / intOriginalLength)
        Catch ex As Exception
            decRatio = 0
        End Try
        g_objLogger.Log("Compression of file chunk took " & CStr(objStopWatch.ElapsedMilliseconds) & " milliseconds for a compression ratio of " & decRatio.ToString, EventLogEntryType.Information)


        ' Add the nodes
        colNAV.Add("RID", CStr(intReceiveRecordID))
        colNAV.Add(m_strNOD_FUN_ID, CStr(intFileIndexID))
        colNAV.Add("CUR", intCurrentChunk.ToString)
        ' Encoder turns the compressed bytes into text so they can sit in an XML node. The reader
        ' calls Encoder.GetBytes on that text before inflating, so the round trip depends on
        ' GetBytes returning exactly the bytes that GetString was given.
        colNAV.Add("CHU", Encoder.GetString(bytChunks))
        colNAV.Add("TOT", intTotalChunks.ToString)
        colNAV.Add(m_strNOD_FILE_NAME, strFileName)
        CreateRemoteRestoreFileChunk = MessageTranslator.CreateXML(EventTypes.rsRemoteRestoreFileChunkReceived, colNAV)

    End Function

    ''' <summary>
    ''' Reads each node written by CreateRemoteRestoreFileChunk. If a node is missing,
    ''' SelectSingleNode returns Nothing and reading InnerText throws. If CUR, TOT or an ID holds
    ''' non-numeric text, CInt throws.
    ''' </summary>
    Friend Shared Function GetRemoteRestoreFileChunk(ByVal strMsg As String) As rsRemoteRestoreFileChunk

        Dim objNode As XmlNode = GetTopNode(strMsg)

        ' RID holds the receive record ID passed to the Create side; here it is stored as the
        ' restore ID.
        GetRemoteRestoreFileChunk.intRestoreID = CInt(objNode.SelectSingleNode("RID").InnerText)
        GetRemoteRestoreFileChunk.intFileVersionID = CInt(objNode.SelectSingleNode(m_strNOD_FUN_ID).InnerText)

        ' Inflator
        Dim AI As New Aced.Compression.AcedInflator

        Dim bytTemp() As Byte
        bytTemp = Encoder.GetBytes(objNode.SelectSingleNode("CHU").InnerText)
        ' The steps run in the reverse order of the send side: first the text is decoded back to
        ' bytes, then those bytes are inflated to restore the original chunk content.
        GetRemoteRestoreFileChunk.bytChunks = AI.Decompress(bytTemp, 0, 0, 0)

        GetRemoteRestoreFileChunk.intCurrentChunk = CInt(objNode.SelectSingleNode("CUR").InnerText)
        GetRemoteRestoreFileChunk.intTotalChunks = CInt(objNode.SelectSingleNode("TOT").InnerText)
        GetRemoteRestoreFileChunk.strName = objNode.SelectSingleNode(m_strNOD_FILE_NAME).InnerText

    End Function

    ''' <summary>
    ''' Same compression, timing and logging as CreateRemoteRestoreFileChunk. The identifiers and
    ''' destination go under BID, FVI and RES instead. The event type is
    ''' rsRemoteRestoreFileChunkReceived2, which lets a receiver tell the two layouts apart.
    ''' </summary>
    Friend Shared Function CreateRemoteRestoreFileChunk2(ByVal intBackupRecordID As Integer, ByVal intFileVersionID As Integer, ByVal bytChunks() As Byte, ByVal intCurrentChunk As Integer, ByVal intTotalChunks As Integer, ByVal strRestoreLocation As String) As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        ' Instantiate Compressor
        Dim AD As New Aced.Compression.AcedDeflator
        Dim objStopWatch As Stopwatch = Stopwatch.StartNew
        Dim intOriginalLength As Integer = bytChunks.Length

        ' Compress the chunks
        bytChunks = AD.Compress(bytChunks, 0, bytChunks.Length, Aced.Compression.AcedCompressionLevel.Maximum, 0, 0)
        objStopWatch.Stop()

        ' Calculate the ratio and write to log
        Dim decRatio As Decimal
        Try
            ' An empty chunk ends here with ratio 0, for the same NaN-to-Decimal reason as in
            ' CreateRemoteRestoreFileChunk.
            decRatio = (bytChunks.Length / intOriginalLength)
        Catch ex As Exception
            decRatio = 0
        End Try
        g_objLogger.Log("Compression of file chunk took " & CStr(objStopWatch.ElapsedMilliseconds) & " milliseconds for a compression ratio of " & decRatio.ToString, EventLogEntryType.Information)


        ' Add the nodes
        colNAV.Add("BID", CStr(intBackupRecordID))
        colNAV.Add("FVI", CStr(intFileVersionID))
        colNAV.Add("CUR", intCurrentChunk.ToString)
        colNAV.Add("CHU", Encoder.GetString(bytChunks))
        colNAV.Add("TOT", intTotalChunks.ToString)
        colNAV.Add("RES", strRestoreLocation)
        CreateRemoteRestoreFileChunk2 = MessageTranslator.CreateXML(EventTypes.rsRemoteRestoreFileChunkReceived2, colNAV)

    End Function

    ''' <summary>
    ''' Mirrors CreateRemoteRestoreFileChunk2. It reads BID, FVI, CUR, TOT and RES as written there
    ''' and inflates CHU after decoding it with Encoder.
    ''' </summary>
    Friend Shared Function GetRemoteRestoreFileChunk2(ByVal strMsg As String) As rsRemoteRestoreFileChunk2

        Dim objNode As XmlNode = GetTopNode(strMsg)

        GetRemoteRestoreFileChunk2.intBackupRecordID = CInt(objNode.SelectSingleNode("BID").InnerText)
        GetRemoteRestoreFileChunk2.intFileVersionID = CInt(objNode.SelectSingleNode("FVI").InnerText)

        ' Inflator
        Dim AI As New Aced.Compression.AcedInflator

        Dim bytTemp() As Byte
        bytTemp = Encoder.GetBytes(objNode.SelectSingleNode("CHU").InnerText)
        GetRemoteRestoreFileChunk2.bytChunks = AI.Decompress(bytTemp, 0, 0, 0)

        GetRemoteRestoreFileChunk2.intCurrentChunk = CInt(objNode.SelectSingleNode("CUR").InnerText)
        GetRemoteRestoreFileChunk2.intTotalChunks = CInt(objNode.SelectSingleNode("TOT").InnerText)
        ' RES holds the restore location text exactly as the sender gave it; nothing here checks
        ' or normalises it.
        GetRemoteRestoreFileChunk2.strRestoreLocation = objNode.SelectSingleNode("RES").InnerText

    End Function

    ''' <summary>
    ''' The completion message carries only the restore ID under RID; GetRemoteRestoreCompletion
    ''' reads back that single node.
    ''' </summary>
    Friend Shared Function CreateRemoteRestoreCompletion(ByVal intRestoreID As Integer) As String

        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        colNAV.Add("RID", intRestoreID.ToString)
        CreateRemoteRestoreCompletion = MessageTranslator.CreateXML(EventTypes.rsRemoteRestoreCompletion, colNAV)

    End Function

    Friend Shared Function GetRemoteRestoreCompletion(ByVal strMsg As String) As rsRemoteRestoreCompletion

        Dim objNode As XmlNode = GetTopNode(strMsg)

        GetRemoteRestoreCompletion.intRestoreID = CInt(objNode.SelectSingleNode("RID").InnerText)

    End Function

    Friend Shared Function CreateRemoteRestoreStoppedByUserNotification(ByVal intRestoreID As Integer, ByVal dteEndTime As DateTime) As String

        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        colNAV.Add("RID", intRestoreID.ToString)
        ' ToFileTime converts the local DateTime to a UTC Windows file time (a count of
        ' 100-nanosecond intervals). The value is sent as its Int64 decimal text.
        colNAV.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        CreateRemoteRestoreStoppedByUserNotification = MessageTranslator.CreateXML(EventTypes.rsRemoteRestoreStoppedByUser, colNAV)

    End Function

    Friend Shared Function GetRemoteRestoreStoppedByUserNotification(ByVal strMsg As String) As rsRemoteRestoreStoppedByUserNotification

        Dim objNode As XmlNode = GetTopNode(strMsg)
        GetRemoteRestoreStoppedByUserNotification.intRestoreID = CInt(objNode.SelectSingleNode("RID").InnerText)

        ' Two forms of the end time are accepted. Numeric text is treated as a file time and
        ' converted back to local time with FromFileTime. Any other text is parsed as a date
        ' string with CDate, which follows the current culture.
        If IsNumeric(objNode.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            GetRemoteRestoreStoppedByUserNotification.dteEndTime = DateTime.FromFileTime(CLng(objNode.SelectSingleNode(m_strNOD_END_TIME).InnerText))
        Else
            GetRemoteRestoreStoppedByUserNotification.dteEndTime = CDate(objNode.SelectSingleNode(m_strNOD_END_TIME).InnerText)
        End If

    End Function

    ''' <summary>
    ''' ex.ToString puts the exception type, message and stack trace into ERR. ex must not be
    ''' Nothing, or the call throws before any message is built.
    ''' </summary>
    Friend Shared Function CreateRemoteRestoreStoppedByErrorNotification(ByVal intRestoreID As Integer, ByVal dteEndTime As DateTime, ByVal ex As Exception) As String

        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        colNAV.Add("RID", intRestoreID.ToString)
        colNAV.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        colNAV.Add("ERR", ex.ToString)
        CreateRemoteRestoreStoppedByErrorNotification = MessageTranslator.CreateXML(EventTypes.rsRemoteRestoreStoppedByError, colNAV)

    End Function

    Friend Shared Function GetRemoteRestoreStoppedByErrorNotification(ByVal strMsg As String) As rsRemoteRestoreStoppedByErrorNotification

        Dim objNode As XmlNode = GetTopNode(strMsg)
        GetRemoteRestoreStoppedByErrorNotification.intRestoreID = CInt(objNode.SelectSingleNode("RID").InnerText)
        ' Applies the same numeric-or-date rule as GetRemoteRestoreStoppedByUserNotification, but
        ' stores the result in dteTime.
        If IsNumeric(objNode.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            GetRemoteRestoreStoppedByErrorNotification.dteTime = DateTime.FromFileTime(CLng(objNode.SelectSingleNode(m_strNOD_END_TIME).InnerText))
        Else
            GetRemoteRestoreStoppedByErrorNotification.dteTime = CDate(objNode.SelectSingleNode(m_strNOD_END_TIME).InnerText)
        End If
        ' ERR is returned as raw text; the exception object itself is not rebuilt on this side.
        GetRemoteRestoreStoppedByErrorNotification.strError = objNode.SelectSingleNode("ERR").InnerText

    End Function

#End Region

#Region " Backup Transfer "

    ' Transfer File Failed message
    Friend Shared Function CreateTransferFileFailed(ByVal intOperationID As Integer, ByVal intFileIndexID As Integer, ByVal strFileName As String, ByVal lngFileSize As Int64, ByVal strReason As String) As String

        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        ' The operation ID is written under the operation ID node. GetTransferFileFailed reads
        ' that same node back into intBackupRecordID.
        colNAV.Add(m_strNOD_OPERATION_ID, CStr(intOperationID))
        colNAV.Add(m_strNOD_FUN_ID, CStr(intFileIndexID))
        colNAV.Add(m_strNOD_FILE_NAME, strFileName)
        ' The file size is written as Int64 text and read back with CLng, so sizes beyond the
        ' Int32 range survive the round trip.
        colNAV.Add("FS", lngFileSize.ToString)
        colNAV.Add("RE", strReason)
        CreateTransferFileFailed = MessageTranslator.CreateXML(EventTypes.TransferFileFailed, colNAV)

    End Function

    ' Get Transfer File Failed Message
    Friend Shared Function GetTransferFileFailed(ByVal strMsg As String) As TransferFileFailed

        ' Reads back the five nodes written by CreateTransferFileFailed. RE comes back as free
        ' text, exactly as the sender passed it.
        Dim objNode As XmlNode = GetTopNode(strMsg)

        GetTransferFileFailed.intBackupRecordID = CInt(objNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)
        GetTransferFileFailed.intFileVersionID = CInt(objNode.SelectSingleNode(m_strNOD_FUN_ID).InnerText)
        GetTransferFileFailed.strName = objNode.SelectSingleNode(m_strNOD_FILE_NAME).InnerText
        GetTransferFileFailed.lngSize = CLng(objNode.SelectSingleNode("FS").InnerText)
        GetTransferFileFailed.strReason = objNode.SelectSingleNode("RE").InnerText

    End Function

    ' Transfer File chunk message
    Friend Shared Function CreateTransferFileChunk(ByVal intBackupRecordID As Integer, ByVal intFileVersionID As Integer, ByVal bytChunks() As Byte, ByVal intCurrentChunk As Integer, ByVal intTotalChunks As Integer, ByVal strFilePath As String, ByVal blnIsZipped As Boolean, Optional ByRef intCompressedByteLength As Integer = 0) As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        ' Instantiate Compressor
        Dim AD As New Aced.Compression.AcedDeflator
        ' The timing is measured here but not logged in this function.
        Dim objStopWatch As Stopwatch = Stopwatch.StartNew
        Dim intOriginalLength As Integer = bytChunks.Length

        ' Compress the chunks
        bytChunks = AD.Compress(bytChunks, 0, bytChunks.Length, Aced.Compression.AcedCompressionLevel.Maximum, 0, 0)
        objStopWatch.Stop()

        ' Calculate the ratio
        Dim decRatio As Decimal
        Try
            ' The compressed length is assigned inside the Try before the division. If the ratio
            ' conversion fails, for example on an empty chunk, the caller still gets the length.
            intCompressedByteLength = bytChunks.Length
            decRatio = (intCompressedByteLength / intOriginalLength)
        Catch ex As Exception
            decRatio = 0
        End Try

        ' Add the nodes
        colNAV.Add(m_strNOD_OPERATION_ID, CStr(intBackupRecordID))
        colNAV.Add(m_strNOD_FUN_ID, CStr(intFileVersionID))
        colNAV.Add("CUR", intCurrentChunk.ToString)
        colNAV.Add("CHU", Encoder.GetString(bytChunks))
        colNAV.Add("TOT", intTotalChunks.ToString)
        ' Boolean.ToString writes "True" or "False", which CBool on the reading side accepts.
        colNAV.Add("ZIP", blnIsZipped.ToString)
        colNAV.Add(m_strNOD_FILE_NAME, strFilePath)
        CreateTransferFileChunk = MessageTranslator.CreateXML(EventTypes.TransferFileChunk, colNAV)

    End Function

    ' Get Transfer file chunk message
    Friend Shared Function GetTransferFileChunk(ByVal strMsg As String) As TransferFileChunk

        ' Reads back the nodes written by CreateTransferFileChunk. CHU is decoded with Encoder and
        ' then inflated, the reverse of the order on the send side.
        Dim objNode As XmlNode = GetTopNode(strMsg)
        GetTransferFileChunk.intBackupRecordID = CInt(objNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)
        GetTransferFileChunk.intFileVersionID = CInt(objNode.SelectSingleNode(m_strNOD_FUN_ID).InnerText)

        ' Inflator
        Dim AI As New Aced.Compression.AcedInflator

        Dim bytTemp() As Byte
        bytTemp = Encoder.GetBytes(objNode.SelectSingleNode("CHU").InnerText)
        GetTransferFileChunk.bytChunks = AI.Decompress(bytTemp, 0, 0, 0)

        ' ZIP reports whether the sender marked the chunk as zipped. The Aced compression of the
        ' message itself has already been undone above, whatever this flag says.
        GetTransferFileChunk.blnIsZipped = CBool(objNode.SelectSingleNode("ZIP").InnerText)
        GetTransferFileChunk.intCurrentChunk = CInt(objNode.SelectSingleNode("CUR").InnerText)
        GetTransferFileChunk.intTotalChunks = CInt(objNode.SelectSingleNode("TOT").InnerText)
        GetTransferFileChunk.strFilePath = objNode.SelectSingleNode(m_strNOD_FILE_NAME).InnerText

    End Function

    ' Create the Event Log Transfer File
    Friend Shared Function CreateEventLogTransfer() As String

        ' This overload carries no nodes, so only the EventLogTransfer event type reaches the
        ' receiver. The overload below is the one that attaches a LOG payload.
        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        ' Add the nodes
        CreateEventLogTransfer = MessageTranslator.CreateXML(EventTypes.EventLogTransfer, colNAV)

    End Function

    ' Create the Event Log Transfer File
    Friend Shared Function CreateEventLogTransfer(ByVal strErrorLogPath As String) As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection
        ' The whole log file is read into memory in one call. If the path is missing or
        ' unreadable, ReadAllBytes throws and no message is produced.
        Dim bytTemp() As Byte = System.IO.File.ReadAllBytes(strErrorLogPath)
        Dim AD As New Aced.Compression.AcedDeflator

        ' Compress the chunks
        bytTemp = AD.Compress(bytTemp, 0, bytTemp.Length, Aced.Compression.AcedCompressionLevel.Maximum, 0, 0)

        ' Add the nodes
        colNAV.Add("LOG", Encoder.GetString(bytTemp))

        ' Add the nodes
        CreateEventLogTransfer = MessageTranslator.CreateXML(EventTypes.EventLogTransfer, colNAV)

    End Function

    ' Get the Event Log Transfer File
    Friend Shared Function GetEventLogTransfer(ByVal strMsg As String, ByVal strFunID As String, ByVal intStationID As Integer) As EventLogTransfer

        ' Unpacks the LOG payload, writes it to a file on the desktop and returns the station ID
        ' and the written path instead of the log content.
        Dim objNode As XmlNode = GetTopNode(strMsg)
        ' The file name joins the FUN ID, the station ID and the current short date and time. "/"
        ' and ":" are replaced because Windows file names cannot contain them. The rest of the
        ' format follows the current culture, and the time has minute precision only.
        Dim strName As String = strFunID & " - " & intStationID.ToString & " - " & Now.ToShortDateString.Replace("/", "-") & " " & Now.ToShortTimeString.Replace(":", "_") & ".XML"
        ' The target folder is the desktop of the account that runs this code.
        Dim strPath As String = My.Computer.FileSystem.SpecialDirectories.Desktop

        ' Inflator
        Dim AI As New Aced.Compression.AcedInflator

        Dim bytTemp() As Byte
        bytTemp = Encoder.GetBytes(objNode.SelectSingleNode("LOG").InnerText)
        ' The payload is decoded and inflated in the reverse order of CreateEventLogTransfer,
        ' which compressed the file bytes before encoding them.
        bytTemp = AI.Decompress(bytTemp, 0, 0, 0)

        ' Format the log path
        If Not strPath.EndsWith(Path.DirectorySeparatorChar) Then
            strPath += Path.DirectorySeparatorChar
        End If
        ' The write that follows passes append = False. Two transfers from the same station within
        ' the same minute get the same name, and the later one replaces the earlier file.
        strPath += strName

        ' Write the decompressed bytes
        My.Computer.FileSystem.WriteAllBytes(strPath, bytTemp, False)

        ' The station ID is copied from the caller's argument; it is not read from the message.
        GetEventLogTransfer.intStationID = intStationID
        GetEventLogTransfer.strPath = strPath

    End Function

#End Region

#Region " IOClosed Message "

    ''' <summary>
    ''' The numeric value of the close reason is used as the event type through CType, so the
    ''' message type is taken straight from the IOClosedByReasons member. The M node repeats the
    ''' same number.
    ''' </summary>
    Friend Shared Function CreateIONClosedByMessage(ByVal enmCloseMessage As IOClosedByReasons) As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection
        colNAV.Add("M", CStr(enmCloseMessage))
        CreateIONClosedByMessage = MessageTranslator.CreateXML(CType(enmCloseMessage, MessageTranslator.EventTypes), colNAV)

    End Function

#End Region

#Region " Create IONSuspend Request "

    ' Create the message for a user initiated sleep from the tray
    Friend Shared Function CreateIONSuspendRequest() As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        ' The suspend request has no payload; the IONSuspendRequest event type alone carries its
        ' meaning.
        Dim colNAV As New NodeNameAndValueCollection

        ' Add the nodes
        CreateIONSuspendRequest = MessageTranslator.CreateXML(EventTypes.IONSuspendRequest, colNAV)

    End Function

#End Region

#Region " Create IONHibernate Request "

    ' Create the message for a user initiated hibernate from the tray
    Friend Shared Function CreateIONHibernateRequest() As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        ' The hibernate request likewise has no payload and differs from the suspend request only
        ' in its event type.
        Dim colNAV As New NodeNameAndValueCollection

        ' Add the nodes
        CreateIONHibernateRequest = MessageTranslator.CreateXML(EventTypes.IONHibernateRequest, colNAV)

    End Function

#End Region

#Region " Create IONClientRestart Request "

    ' Create the message for a user initiated sleep-mode process restart
    Friend Shared Function CreateIONClientRestartRequest() As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        ' Empty collection: the receiver acts on the IONClientRestartRequest event type alone.
        Dim colNAV As New NodeNameAndValueCollection

        ' Add the nodes
        CreateIONClientRestartRequest = MessageTranslator.CreateXML(EventTypes.IONClientRestartRequest, colNAV)

    End Function

#End Region

#Region " CreateDownloadUpdateRequest "

    ' Create the message for a download update request
    Friend Shared Function CreateDownloadUpdateRequest() As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        ' Empty collection: only the IONDownloadUpdateRequest event type is sent.
        Dim colNAV As New NodeNameAndValueCollection

        ' Add the nodes
        CreateDownloadUpdateRequest = MessageTranslator.CreateXML(EventTypes.IONDownloadUpdateRequest, colNAV)

    End Function

#End Region

#Region " Create IONRestart Request "

    ' Create the message for a user initiated restart from the tray
    Friend Shared Function CreateIONRestartRequest(ByVal enmRestartOption As IONrestartOptions, ByVal blnDoNotRestartIfRunningBackup As Boolean, ByVal blnUpdateIfPossible As Boolean) As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        ' The restart option travels as its integer value under RO. GetIONRestartRequest casts it
        ' back with CType, which accepts any integer, including one that matches no defined
        ' IONrestartOptions member.
        Dim colNAV As New NodeNameAndValueCollection

        ' Add the nodes
        colNAV.Add("RO", CInt(enmRestartOption).ToString)
        ' CStr on a Boolean gives "True" or "False", and CBool on the reading side turns this back
        ' into the same value.
        colNAV.Add("BP", CStr(blnDoNotRestartIfRunningBackup))
        colNAV.Add(m_strNOD_UP, CStr(blnUpdateIfPossible))
        CreateIONRestartRequest = MessageTranslator.CreateXML(EventTypes.IONRestartRequest, colNAV)

    End Function

    ' Creates an IONRestartRequest from the message
    Friend Shared Function GetIONRestartRequest(ByVal strMsg As String) As IONRestartRequest

        ' Reads RO, BP and the update node. Each of them must be present, or reading InnerText
        ' throws.
        Dim objNode As XmlNode = GetTopNode(strMsg)

        ' Get the child nodes
        GetIONRestartRequest.enmOption = CType(CInt(objNode.SelectSingleNode("RO").InnerText), IONrestartOptions)
        GetIONRestartRequest.blnDoNotRestartIfRunningBackup = CBool(objNode.SelectSingleNode("BP").InnerText)
        GetIONRestartRequest.blnUpdateIfPossible = CBool(objNode.SelectSingleNode(m_strNOD_UP).InnerText)

    End Function

#End Region

#Region " Create Listener Test Request "

    ''' <summary>
    ''' Only the port goes into the message, under P.
    ''' </summary>
    Friend Shared Function CreateListenerTestRequest(ByVal intStationID As Integer, ByVal intPort As Integer) As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        ' Add the nodes
        colNAV.Add("P", CStr(intPort))
        CreateListenerTestRequest = MessageTranslator.CreateXML(EventTypes.ListenerTestRequest, colNAV)

    End Function

    Friend Shared Function GetListenerTestRequest(ByVal strMsg As String) As ListenerTestRequest

        Dim objNode As XmlNode = GetTopNode(strMsg)
        ' P must hold integer text, or CInt throws.
        GetListenerTestRequest.intPort = CInt(objNode.SelectSingleNode("P").InnerText)

    End Function

#End Region

#Region " Create Listener Test Reply "

    Friend Shared Function CreateListenerTestReply(ByVal blnSuccess As Boolean, ByVal strMsg As String) As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        ' Add the nodes
        colNAV.Add("SUC", blnSuccess.ToString)
        ' The reply text travels under the shared message node name.
        colNAV.Add(m_strNOD_MESSAGE, strMsg)
        CreateListenerTestReply = MessageTranslator.CreateXML(EventTypes.ListenerTestReply, colNAV)

    End Function

    Friend Shared Function GetListenerTestReply(ByVal strMsg As String) As ListenerTestReply

        Dim objNode As XmlNode = GetTopNode(strMsg)
        ' A reply without a SUC node counts as a failure instead of throwing. The message node,
        ' however, is still required.
        If objNode.SelectSingleNode("SUC") Is Nothing Then
            GetListenerTestReply.blnSuccess = False
        Else
            GetListenerTestReply.blnSuccess = CBool(objNode.SelectSingleNode("SUC").InnerText)
        End If
        GetListenerTestReply.strMsg = objNode.SelectSingleNode(m_strNOD_MESSAGE).InnerText

    End Function

#End Region

#Region " Create Remote Stations Request "

    ' Create Remote Stations Configuration request
    Friend Shared Function CreateRemoteStationRequest(ByVal strFunID As String) As String

        ' Create XML document
        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        ' Add the nodes
        colNAV.Add(m_strNOD_FUN_ID, strFunID)
        ' The FUN ID string is written as given; GetRemoteStationRequest returns it unchanged.
        CreateRemoteStationRequest = MessageTranslator.CreateXML(EventTypes.RemoteStationsRequest, colNAV)

    End Function

    ' Get Remote Stations Configuration request
    Friend Shared Function GetRemoteStationRequest(ByVal strMsg As String) As RemoteStationRequest

        Dim objNode As XmlNode = GetTopNode(strMsg)

        ' Get the child nodes
        GetRemoteStationRequest.strFunID = objNode.SelectSingleNode(m_strNOD_FUN_ID).InnerText

    End Function

#End Region

#Region " Create Remote Stations Reply "

    ''' <summary>
    ''' Builds the reply XML by hand. The root element is named by m_strNOD_UP and has a T attribute
    ''' holding the RemoteStationsReply event type number. Under it is an SS element with one S
    ''' element per station, each carrying its fields as attributes. The result is the root's
    ''' OuterXml.
    ''' </summary>
    Friend Shared Function CreateRemoteStationsReply(ByVal stcStationInfo() As RemoteStationsInfo) As String

        Dim xmlDoc As New XmlDocument
        Dim objNode As XmlNode, objChildNode As XmlNode
        Dim objAttrib As XmlAttribute

        ' Add the lookup
        objChildNode = xmlDoc.CreateElement(m_strNOD_UP)

        ' Add the type
        objAttrib = xmlDoc.CreateAttribute("T")
        ' T carries the event type as its numeric text, the value a receiver uses to identify this
        ' reply.
        objAttrib.Value = CStr(MessageTranslator.EventTypes.RemoteStationsReply)
        objChildNode.Attributes.Append(objAttrib)

        ' Add the Remote Stations node
        objNode = xmlDoc.CreateElement("SS")
        ' When the input is Nothing, SS is left empty. GetRemoteStationsReply then returns a
        ' zero-length array instead of failing.
        If Not (stcStationInfo Is Nothing) Then

            Dim objStationNode As XmlNode
            Dim objStationAttrib As XmlAttribute
            Dim stcStation As RemoteStationsInfo

            ' The attribute names written below must match the ones GetRemoteStationsReply looks
            ' up. Renaming one on only one side makes GetNamedItem return Nothing and the read
            ' throw.
            For Each stcStation In stcStationInfo

                ' Station Node
                objStationNode = xmlDoc.CreateElement("S")

                ' Station ID
                objStationAttrib = xmlDoc.CreateAttribute(m_strNOD_STATION_ID)
                objStationAttrib.Value = stcStation.StationID.ToString
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station UserGivenName
                objStationAttrib = xmlDoc.CreateAttribute("N")
                objStationAttrib.Value = stcStation.UserGivenName
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station IP
                objStationAttrib = xmlDoc.CreateAttribute("IP")
                objStationAttrib.Value = stcStation.IPAddress
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station Port
                objStationAttrib = xmlDoc.CreateAttribute("PO")
                objStationAttrib.Value = stcStation.Port.ToString
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station Allocated Space
                objStationAttrib = xmlDoc.CreateAttribute("AS")
                ' AllocatedSpace is written with ToString and read back with CInt, so a value
                ' outside the Int32 range cannot be parsed on receipt. FreeSpace below has the
                ' same limit.
                objStationAttrib.Value = stcStation.AllocatedSpace.ToString
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station Free Space
                objStationAttrib = xmlDoc.CreateAttribute("FS")
                objStationAttrib.Value = stcStation.FreeSpace.ToString
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station CanReceive
                objStationAttrib = xmlDoc.CreateAttribute("CR")
                objStationAttrib.Value = stcStation.CanReceive.ToString
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station ReceiveEnabled
                objStationAttrib = xmlDoc.CreateAttribute("RE")
                objStationAttrib.Value = stcStation.ReceiveEnabled.ToString
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station ReceivePath
                objStationAttrib = xmlDoc.CreateAttribute("RP")
                objStationAttrib.Value = stcStation.ReceivePath
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station NamingConvention
                objStationAttrib = xmlDoc.CreateAttribute("NC")
                objStationAttrib.Value = stcStation.NamingConvention
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station PurgeRule
                objStationAttrib = xmlDoc.CreateAttribute("PR")
                objStationAttrib.Value = stcStation.PurgeRule.ToString
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station PurgeValue
                objStationAttrib = xmlDoc.CreateAttribute("PV")
                objStationAttrib.Value = stcStation.PurgeValue.ToString
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station licence type
                objStationAttrib = xmlDoc.CreateAttribute("LT")
                objStationAttrib.Value = stcStation.LicenseType
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station Monitored
                objStationAttrib = xmlDoc.CreateAttribute("MO")
                objStationAttrib.Value = stcStation.Monitored.ToString
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station Local IP
                objStationAttrib = xmlDoc.CreateAttribute("LIP")
                objStationAttrib.Value = stcStation.LocalIP
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station Company Name
                objStationAttrib = xmlDoc.CreateAttribute("COM")
                objStationAttrib.Value = stcStation.CompanyName
                objStationNode.Attributes.Append(objStationAttrib)

                ' Station Company FunID
                objStationAttrib = xmlDoc.CreateAttribute("FUN")
                objStationAttrib.Value = stcStation.CompanyFunID
                objStationNode.Attributes.Append(objStationAttrib)

                ' Add the child node
                objNode.AppendChild(objStationNode)

            Next

        End If

        ' Add the Remote Stations node
        objChildNode.AppendChild(objNode)

        ' Return the message
        CreateRemoteStationsReply = objChildNode.OuterXml

    End Function

    Friend Shared Function GetRemoteStationsReply(ByVal strMsg As String) As RemoteStationsReply

        Dim objNode As XmlNode = GetTopNode(strMsg)

        ' Get the child nodes
        Dim objChildNode As XmlNode
        ' The array is sized from the number of SS children. For example, three S elements give an
        ' upper bound of 2, so there are three entries. An empty SS gives a bound of -1, which is
        ' a zero-length array.
        Dim stcRemoteStations(objNode.SelectSingleNode("SS").ChildNodes.Count - 1) As RemoteStationsInfo
        Dim intIndex As Integer = 0
        ' Every child of SS is treated as a station element. A child that lacks any expected
        ' attribute makes GetNamedItem return Nothing, and reading .Value throws.
        For Each objChildNode In objNode.SelectSingleNode("SS").ChildNodes
            stcRemoteStations(intIndex).IPAddress = objChildNode.Attributes.GetNamedItem("IP").Value
            stcRemoteStations(intIndex).StationID = CInt(objChildNode.Attributes.GetNamedItem(m_strNOD_STATION_ID).Value)
            stcRemoteStations(intIndex).Port = CInt(objChildNode.Attributes.GetNamedItem("PO").Value)
            stcRemoteStations(intIndex).UserGivenName = objChildNode.Attributes.GetNamedItem("N").Value
            stcRemoteStations(intIndex).AllocatedSpace = CInt(objChildNode.Attributes.GetNamedItem("AS").Value)
            stcRemoteStations(intIndex).FreeSpace = CInt(objChildNode.Attributes.GetNamedItem("FS").Value)
            stcRemoteStations(intIndex).CanReceive = CBool(objChildNode.Attributes.GetNamedItem("CR").Value)
            stcRemoteStations(intIndex).ReceiveEnabled = CBool(objChildNode.Attributes.GetNamedItem("RE").Value)
            stcRemoteStations(intIndex).ReceivePath = objChildNode.Attributes.GetNamedItem("RP").Value
            stcRemoteStations(intIndex).NamingConvention = objChildNode.Attributes.GetNamedItem("NC").Value
            stcRemoteStations(intIndex).PurgeRule = CInt(objChildNode.Attributes.GetNamedItem("PR").Value)
            stcRemoteStations(intIndex).PurgeValue = CInt(objChildNode.Attributes.GetNamedItem("PV").Value)
            stcRemoteStations(intIndex).LicenseType = objChildNode.Attributes.GetNamedItem("LT").Value
            stcRemoteStations(intIndex).Monitored = CBool(objChildNode.Attributes.GetNamedItem("MO").Value)
            stcRemoteStations(intIndex).LocalIP = objChildNode.Attributes.GetNamedItem("LIP").Value
            stcRemoteStations(intIndex).CompanyFunID = objChildNode.Attributes.GetNamedItem("FUN").Value
            stcRemoteStations(intIndex).CompanyName = objChildNode.Attributes.GetNamedItem("COM").Value
            ' intIndex moves forward once per child, so the array keeps the stations in document
            ' order.
            intIndex += 1
        Next objChildNode

        GetRemoteStationsReply.structRemoteStations = stcRemoteStations

    End Function

#End Region

#Region " Create StationDB Request "

    Friend Shared Function CreateStationDBRequest() As String

        Dim xmlDoc As New XmlDocument
        Dim colNAV As New NodeNameAndValueCollection

        ' The StationDB request carries no nodes; the event type alone identifies it.
        CreateStationDBRequest = MessageTranslator.CreateXML(EventTypes.StationDBRequest, colNAV)

    End Function

    Friend Shared Function GetStationDBRequest(ByVal strMsg As String) As StationDBRequest

        ' The top node is located, but no field is read from it, because CreateStationDBRequest
        ' writes none.
        Dim objNode As XmlNode = GetTopNode(strMsg)

        GetStationDBRequest.strFunID = ""

    End Function

#End Region

End Class
End Namespace
