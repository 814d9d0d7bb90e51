' Converts restore, single-file restore, delete and take-control events to and from XML message
' strings. Each Create function puts element-name/value pairs in a NodeNameAndValueCollection and
' passes them with an EventTypes value to CreateXML. Each Get function parses a string with
' GetTopNode and reads the same short element names back into a typed result. The two delete
' requests build their XML by hand because they carry a repeating list of IDs. A Create and its
' Get must use the same element names and number formats; changing one side without the other
' breaks decoding.
Namespace ION_Engine
Partial Friend Class MessageTranslator

#Region "Restore Operations"

    ''' <summary>
    ''' Decodes the message that reports a restore has started. The element names used here must
    ''' match the ones the sender writes. Any missing element makes SelectSingleNode return Nothing,
    ''' so reading InnerText throws NullReferenceException. A non-numeric ID, OperationID or JobType
    ''' makes CInt throw InvalidCastException.
    ''' </summary>
    Friend Shared Function GetRestoreStartedNotification(ByVal strMsg As String) As rsRestoreStartedNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsRestoreStartedNotification

        ' The destination is copied as raw text with no conversion, so an empty element gives an
        ' empty string.
        objResponse.Destination = objTopNode.SelectSingleNode("DES").InnerText
        objResponse.RestoreID = CInt(objTopNode.SelectSingleNode("ID").InnerText)

        ' The start time can arrive in two forms. A numeric value is treated as a Windows file
        ' time, the format the Create functions in this file write with ToFileTime. Any other text
        ' is parsed as a date string.
        If IsNumeric(objTopNode.SelectSingleNode("STT").InnerText) Then
            ' Date.FromFileTime returns local time, so a value written with ToFileTime on a
            ' machine in the same time zone comes back as the same local date and time.
            objResponse.StartTime = Date.FromFileTime(CLng(objTopNode.SelectSingleNode("STT").InnerText))
        Else
            ' CType from String to Date parses with the current culture, so a text date written
            ' under a different culture may be misread or may throw InvalidCastException.
            objResponse.StartTime = CType(objTopNode.SelectSingleNode("STT").InnerText, Date)
        End If

        ' This element name comes from the shared constant m_strNOD_OPERATION_ID rather than a
        ' literal, so it stays in step with other code that uses the same constant.
        objResponse.OperationID = CInt(objTopNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)
        objResponse.JobType = CInt(objTopNode.SelectSingleNode("JT").InnerText)

        Return objResponse
    End Function

    ''' <summary>
    ''' Builds a stop request that carries only the restore ID under "ID". GetRestoreStopRequest
    ''' reads it back from that element.
    ''' </summary>
    Friend Shared Function CreateRestoreStopRequest(ByVal intReceiveID As Integer) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("ID", intReceiveID.ToString)

        Dim strXML As String = CreateXML(EventTypes.rsStopRequest, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Reads the "ID" element written by CreateRestoreStopRequest. A missing element throws, and
    ''' non-numeric text makes CInt throw.
    ''' </summary>
    Friend Shared Function GetRestoreStopRequest(ByVal strMsg As String) As rsRestoreStopRequest
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objRequest As rsRestoreStopRequest

        objRequest.RestoreID = CInt(objTopNode.SelectSingleNode("ID").InnerText)

        Return objRequest
    End Function

    ''' <summary>
    ''' Encodes the final restore totals together with a derived percent-complete value.
    ''' GetRestoreCompletedNotification reads the same element names back. The end time is written
    ''' as a file-time number so the decoder takes its numeric branch.
    ''' </summary>
    Friend Shared Function CreateRestoreCompletedNotification(ByVal intReceiveID As Integer, ByVal dteEndTime As Date, ByVal intTotalFilesProcessed As Integer, ByVal intTotalFilesSkipped As Integer, ByVal intTotalErrors As Integer, ByVal lngTotalProcessedBytes As Long, ByVal lngTotalBytesToProcess As Long, ByVal intFilesLeftToProcess As Integer) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection
        Dim intPercentCompleted As Integer

        objList.Add("ID", intReceiveID.ToString)
        ' ToFileTime treats the Date as local time and writes its UTC file time as a 64-bit
        ' integer, which avoids any culture-dependent date format.
        objList.Add("DTT", dteEndTime.ToFileTime.ToString)
        objList.Add("TFP", intTotalFilesProcessed.ToString)
        objList.Add("TFS", intTotalFilesSkipped.ToString)
        objList.Add("TE", intTotalErrors.ToString)
        objList.Add("TPB", lngTotalProcessedBytes.ToString)
        objList.Add("TBP", lngTotalBytesToProcess.ToString)
        objList.Add("FL", intFilesLeftToProcess.ToString)

        intPercentCompleted = 0
        ' The percentage is forced to 0 when either byte total is zero, which also keeps the
        ' division below from running with a zero divisor. Because Or evaluates both sides, the
        ' test holds whenever either value is zero.
        If lngTotalBytesToProcess = 0 Or lngTotalProcessedBytes = 0 Then
            intPercentCompleted = 0
        Else
            ' Long divided by Long with / gives a Double, and CInt then rounds half to even. For
            ' example, 250 of 1000 bytes gives 25, 2 of 3 gives 66.67 and rounds to 67, and 1 of 8
            ' gives 12.5 and rounds to 12.
            intPercentCompleted = CInt((lngTotalProcessedBytes / lngTotalBytesToProcess) * 100)
        End If

        ' The decoders look elements up by name, so the order of the Add calls does not matter to
        ' them.
        objList.Add("PC", intPercentCompleted.ToString)

        Dim strXML As String = CreateXML(EventTypes.rsCompletedNotification, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Decodes the completion totals written by CreateRestoreCompletedNotification. The end time
    ''' uses the same numeric-or-text rule as the start time above.
    ''' </summary>
    Friend Shared Function GetRestoreCompletedNotification(ByVal strMsg As String) As rsRestoreCompletedNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsRestoreCompletedNotification

        objResponse.RestoreID = CInt(objTopNode.SelectSingleNode("ID").InnerText)

        If IsNumeric(objTopNode.SelectSingleNode("DTT").InnerText) Then
            objResponse.EndTime = Date.FromFileTime(CLng(objTopNode.SelectSingleNode("DTT").InnerText))
        Else
            objResponse.EndTime = CType(objTopNode.SelectSingleNode("DTT").InnerText, Date)
        End If

        ' Counts go through CInt, so text outside the Integer range or text that is not numeric
        ' throws instead of being truncated.
        objResponse.intTotalFilesProcessed = CInt(objTopNode.SelectSingleNode("TFP").InnerText)
        objResponse.intTotalFilesSkipped = CInt(objTopNode.SelectSingleNode("TFS").InnerText)
        objResponse.intTotalErrors = CInt(objTopNode.SelectSingleNode("TE").InnerText)
        objResponse.intFilesLeftToProcess = CInt(objTopNode.SelectSingleNode("FL").InnerText)
        ' Byte totals go through CLng, matching the Long values the encoder wrote, so totals above
        ' the Integer range still decode.
        objResponse.lngBytesProcessed = CLng(objTopNode.SelectSingleNode("TPB").InnerText)
        objResponse.lngTotalBytesToProcess = CLng(objTopNode.SelectSingleNode("TBP").InnerText)
        ' The percentage is taken from the PC element as sent; it is not recomputed from TPB and
        ' TBP.
        objResponse.intPercentCompleted = CInt(objTopNode.SelectSingleNode("PC").InnerText)

        Return objResponse
    End Function

    ''' <summary>
    ''' Announces a single file before it is processed, giving its path under "FTP" and its size in
    ''' bytes under "FSI".
    ''' </summary>
    Friend Shared Function CreateRestoreFilePreProcessNotification(ByVal intRestoreID As Integer, ByVal strFileToProcess As String, ByVal lngFileSize As Long) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("ID", intRestoreID.ToString)
        objList.Add("FTP", strFileToProcess)
        objList.Add("FSI", lngFileSize.ToString)

        Dim strXML As String = CreateXML(EventTypes.rsFilePreProcessNotification, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Reads back the path as raw text and the size as a Long. A missing element or a non-numeric
    ''' size throws.
    ''' </summary>
    Friend Shared Function GetRestoreFilePreProcessNotification(ByVal strMsg As String) As rsRestorePreProcessNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsRestorePreProcessNotification

        objResponse.RestoreID = CInt(objTopNode.SelectSingleNode("ID").InnerText)
        objResponse.strFileToProcess = objTopNode.SelectSingleNode("FTP").InnerText
        objResponse.lngFileSize = CLng(objTopNode.SelectSingleNode("FSI").InnerText)

        Return objResponse
    End Function


    ''' <summary>
    ''' Carries the same totals and PC calculation as the completed notification but has no end-time
    ''' element. It is sent under its own event type, rsFileProcessedNotification.
    ''' </summary>
    Friend Shared Function CreateRestoreFileProcessedNotification(ByVal intRestoreID As Integer, ByVal intTotalFilesProcessed As Integer, ByVal intTotalFilesSkipped As Integer, ByVal intTotalErrors As Integer, ByVal lngTotalProcessedBytes As Long, ByVal lngTotalBytesToProcess As Long, ByVal intFilesLeftToProcess As Integer) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection
        Dim intPercentCompleted As Integer

        objList.Add("ID", intRestoreID.ToString)
        objList.Add("TFP", intTotalFilesProcessed.ToString)
        objList.Add("TFS", intTotalFilesSkipped.ToString)
        objList.Add("TE", intTotalErrors.ToString)
        objList.Add("TPB", lngTotalProcessedBytes.ToString)
        objList.Add("TBP", lngTotalBytesToProcess.ToString)
        objList.Add("FL", intFilesLeftToProcess.ToString)

        intPercentCompleted = 0
        ' Same zero guard and half-to-even rounding as the completed notification. For example, 0
        ' processed bytes of 5000 gives 0, and 4999 of 5000 gives 99.98, which rounds to 100.
        If lngTotalBytesToProcess = 0 Or lngTotalProcessedBytes = 0 Then
            intPercentCompleted = 0
        Else
            intPercentCompleted = CInt((lngTotalProcessedBytes / lngTotalBytesToProcess) * 100)
        End If

        objList.Add("PC", intPercentCompleted.ToString)

        ' The event type is what tells the receiver which Get function applies; the payload layout
        ' alone would match the stopped-by-user message as well.
        Dim strXML As String = CreateXML(EventTypes.rsFileProcessedNotification, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Mirrors the completed decoder minus the end time, reading every count with CInt and every
    ''' byte total with CLng.
    ''' </summary>
    Friend Shared Function GetRestoreFileProcessedNotification(ByVal strMsg As String) As rsRestoreFileProcessedNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsRestoreFileProcessedNotification

        objResponse.RestoreID = CInt(objTopNode.SelectSingleNode("ID").InnerText)
        objResponse.intTotalFilesProcessed = CInt(objTopNode.SelectSingleNode("TFP").InnerText)
        objResponse.intTotalFilesSkipped = CInt(objTopNode.SelectSingleNode("TFS").InnerText)
        objResponse.intTotalErrors = CInt(objTopNode.SelectSingleNode("TE").InnerText)
        objResponse.intFilesLeftToProcess = CInt(objTopNode.SelectSingleNode("FL").InnerText)
        objResponse.lngBytesProcessed = CLng(objTopNode.SelectSingleNode("TPB").InnerText)
        objResponse.lngTotalBytesToProcess = CLng(objTopNode.SelectSingleNode("TBP").InnerText)
        objResponse.intPercentCompleted = CInt(objTopNode.SelectSingleNode("PC").InnerText)

        Return objResponse
    End Function


    ''' <summary>
    ''' Reports the file count and total byte size of a restore under "NOF" and "TB".
    ''' </summary>
    Friend Shared Function CreateRestoreInitialDatePostedNotification(ByVal intRestoreID As Integer, ByVal intNumberOfFiles As Integer, ByVal lngTotalBytes As Long) As String

        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("ID", intRestoreID.ToString)
        objList.Add("NOF", intNumberOfFiles.ToString)
        objList.Add("TB", lngTotalBytes.ToString)

        Dim strXML As String = CreateXML(EventTypes.rsInitialDataPostedNotification, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Maps NOF to intTotalFiles and TB to lngTotalBytes. A missing element or non-numeric text
    ''' throws.
    ''' </summary>
    Friend Shared Function GetRestoreInitialDatePostedNotification(ByVal strMsg As String) As rsRestoreInitialDataPostedNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsRestoreInitialDataPostedNotification

        objResponse.RestoreID = CInt(objTopNode.SelectSingleNode("ID").InnerText)
        objResponse.intTotalFiles = CInt(objTopNode.SelectSingleNode("NOF").InnerText)
        objResponse.lngTotalBytes = CLng(objTopNode.SelectSingleNode("TB").InnerText)

        Return objResponse
    End Function

    ''' <summary>
    ''' Same totals and PC calculation as the completed notification, with the error text added
    ''' under the shared message element name.
    ''' </summary>
    Friend Shared Function CreateRestoreStoppedByErrorNotification(ByVal intRestoreID As Integer, ByVal strErrorMessage As String, ByVal intTotalFilesProcessed As Integer, ByVal intTotalFilesSkipped As Integer, ByVal intTotalErrors As Integer, ByVal lngTotalProcessedBytes As Long, ByVal lngTotalBytesToProcess As Long, ByVal intFilesLeftToProcess As Integer) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection
        Dim intPercentCompleted As Integer

        objList.Add("ID", intRestoreID.ToString)
        ' m_strNOD_MESSAGE is also used by the delete replies, so the error text is stored under
        ' the same element name those messages use.
        objList.Add(m_strNOD_MESSAGE, strErrorMessage)
        objList.Add("TFP", intTotalFilesProcessed.ToString)
        objList.Add("TFS", intTotalFilesSkipped.ToString)
        objList.Add("TE", intTotalErrors.ToString)
        objList.Add("TPB", lngTotalProcessedBytes.ToString)
        objList.Add("TBP", lngTotalBytesToProcess.ToString)
        objList.Add("FL", intFilesLeftToProcess.ToString)

        intPercentCompleted = 0
        ' Zero guard as before. For example, 300 processed of 1200 bytes gives 25 percent.
        If lngTotalBytesToProcess = 0 Or lngTotalProcessedBytes = 0 Then
            intPercentCompleted = 0
        Else
            intPercentCompleted = CInt((lngTotalProcessedBytes / lngTotalBytesToProcess) * 100)
        End If

        objList.Add("PC", intPercentCompleted.ToString)

        Dim strXML As String = CreateXML(EventTypes.rsStoppedByErrorNotification, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Reads the error text as raw string and the totals with CInt and CLng. Any missing element
    ''' throws.
    ''' </summary>
    Friend Shared Function GetRestoreStoppedByErrorNotification(ByVal strMsg As String) As rsRestoreStoppedByErrorNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsRestoreStoppedByErrorNotification

        objResponse.RestoreID = CInt(objTopNode.SelectSingleNode("ID").InnerText)
        ' The message element name must match the one used in
        ' CreateRestoreStoppedByErrorNotification.
        objResponse.strErrorMessage = objTopNode.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        objResponse.intTotalFilesProcessed = CInt(objTopNode.SelectSingleNode("TFP").InnerText)
        objResponse.intTotalFilesSkipped = CInt(objTopNode.SelectSingleNode("TFS").InnerText)
        objResponse.intTotalErrors = CInt(objTopNode.SelectSingleNode("TE").InnerText)
        objResponse.intFilesLeftToProcess = CInt(objTopNode.SelectSingleNode("FL").InnerText)
        objResponse.lngBytesProcessed = CLng(objTopNode.SelectSingleNode("TPB").InnerText)
        objResponse.lngTotalBytesToProcess = CLng(objTopNode.SelectSingleNode("TBP").InnerText)
        objResponse.intPercentCompleted = CInt(objTopNode.SelectSingleNode("PC").InnerText)

        Return objResponse
    End Function


    ''' <summary>
    ''' Same payload and PC calculation as the file-processed notification, sent under
    ''' rsStoppedByUserNotification so the receiver can tell a user stop apart.
    ''' </summary>
    Friend Shared Function CreateRestoreStoppedByUserNotification(ByVal intRestoreID As Integer, ByVal intTotalFilesProcessed As Integer, ByVal intTotalFilesSkipped As Integer, ByVal intTotalErrors As Integer, ByVal lngTotalProcessedBytes As Long, ByVal lngTotalBytesToProcess As Long, ByVal intFilesLeftToProcess As Integer) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection
        Dim intPercentCompleted As Integer

        objList.Add("ID", intRestoreID.ToString)
        objList.Add("TFP", intTotalFilesProcessed.ToString)
        objList.Add("TFS", intTotalFilesSkipped.ToString)
        objList.Add("TE", intTotalErrors.ToString)
        objList.Add("TPB", lngTotalProcessedBytes.ToString)
        objList.Add("TBP", lngTotalBytesToProcess.ToString)
        objList.Add("FL", intFilesLeftToProcess.ToString)

        intPercentCompleted = 0
        ' Zero guard as before. For example, 1 of 3 bytes gives 33.33, which rounds to 33.
        If lngTotalBytesToProcess = 0 Or lngTotalProcessedBytes = 0 Then
            intPercentCompleted = 0
        Else
            intPercentCompleted = CInt((lngTotalProcessedBytes / lngTotalBytesToProcess) * 100)
        End If

        objList.Add("PC", intPercentCompleted.ToString)

        Dim strXML As String = CreateXML(EventTypes.rsStoppedByUserNotification, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Field-for-field mirror of the stopped-by-user encoder.
    ''' </summary>
    Friend Shared Function GetRestoreStoppedByUserNotification(ByVal strMsg As String) As rsRestoreStoppedByUserNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsRestoreStoppedByUserNotification

        objResponse.RestoreID = CInt(objTopNode.SelectSingleNode("ID").InnerText)
        objResponse.intTotalFilesProcessed = CInt(objTopNode.SelectSingleNode("TFP").InnerText)
        objResponse.intTotalFilesSkipped = CInt(objTopNode.SelectSingleNode("TFS").InnerText)
        objResponse.intTotalErrors = CInt(objTopNode.SelectSingleNode("TE").InnerText)
        objResponse.intFilesLeftToProcess = CInt(objTopNode.SelectSingleNode("FL").InnerText)
        objResponse.lngBytesProcessed = CLng(objTopNode.SelectSingleNode("TPB").InnerText)
        objResponse.lngTotalBytesToProcess = CLng(objTopNode.SelectSingleNode("TBP").InnerText)
        objResponse.intPercentCompleted = CInt(objTopNode.SelectSingleNode("PC").InnerText)

        Return objResponse
    End Function

    ''' <summary>
    ''' Reports copy progress for one file. The caller supplies the progress value, the estimated
    ''' seconds remaining and the transfer rate; nothing is computed here.
    ''' </summary>
    Friend Shared Function CreateRestoreFileCopyProgressNotification(ByVal intRestoreID As Integer, ByVal strFilePath As String, ByVal intProgress As Integer, ByVal lngEstimatedSecondsRemaining As Long, ByVal lngTransferRate As Long) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("ID", intRestoreID.ToString)
        objList.Add("FP", strFilePath)
        objList.Add("PR", intProgress.ToString)
        objList.Add("ES", lngEstimatedSecondsRemaining.ToString)
        objList.Add("TR", lngTransferRate.ToString)

        Dim strXML As String = CreateXML(EventTypes.rsFileCopyProgressNotification, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Reads the copy-progress fields back. Progress goes through CInt; the estimate and the rate
    ''' go through CLng.
    ''' </summary>
    Friend Shared Function GetRestoreFileCopyProgressNotification(ByVal strMsg As String) As rsRestoreFileCopyProgressNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsRestoreFileCopyProgressNotification

        objResponse.RestoreID = CInt(objTopNode.SelectSingleNode("ID").InnerText)
        objResponse.strFilePath = objTopNode.SelectSingleNode("FP").InnerText
        objResponse.intProgress = CInt(objTopNode.SelectSingleNode("PR").InnerText)
        objResponse.lngEstimatedSecondsRemaining = CLng(objTopNode.SelectSingleNode("ES").InnerText)
        objResponse.lngTransferRate = CLng(objTopNode.SelectSingleNode("TR").InnerText)

        Return objResponse
    End Function

    ''' <summary>
    ''' Reports a file fetched for processing, with its size in bytes under "SI" and a running count
    ''' under "FR".
    ''' </summary>
    Friend Shared Function CreateRestoreFileRetrievedForProcessingNotification(ByVal intRestoreID As Integer, ByVal strFilePath As String, ByVal lngSize As Long, ByVal intFilesRetrievedSoFar As Integer) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("ID", intRestoreID.ToString)
        objList.Add("FP", strFilePath)
        objList.Add("SI", lngSize.ToString)
        objList.Add("FR", intFilesRetrievedSoFar.ToString)

        Dim strXML As String = CreateXML(EventTypes.rsFileRetrievedForProcessingNotification, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Returns rsRestoreFileRetrievedForProgressingNotification, whose name differs from the event;
    ''' the element names FP, SI and FR must match the encoder above.
    ''' </summary>
    Friend Shared Function GetRestoreFileRetrievedForProcessingNotification(ByVal strMsg As String) As rsRestoreFileRetrievedForProgressingNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsRestoreFileRetrievedForProgressingNotification

        objResponse.RestoreID = CInt(objTopNode.SelectSingleNode("ID").InnerText)
        objResponse.strFilePath = objTopNode.SelectSingleNode("FP").InnerText
        objResponse.lngSize = CLng(objTopNode.SelectSingleNode("SI").InnerText)
        objResponse.intFilesRetrievedSoFar = CInt(objTopNode.SelectSingleNode("FR").InnerText)

        Return objResponse
    End Function

#End Region


#Region "Single File Restore Operations"
    ''' <summary>
    ''' Single-file restore messages are keyed by a version ID under "VID" and a target location
    ''' under "LOC", not by the restore ID that the messages above use.
    ''' </summary>
    Friend Shared Function CreateSingleFileRestoreStartedNotification(ByVal intVersionID As Integer, ByVal strRestoreLocation As String) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("VID", intVersionID.ToString)
        objList.Add("LOC", strRestoreLocation)

        Dim strXML As String = CreateXML(EventTypes.rsSingleFileRestoreStarted, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Reads LOC as raw text and VID with CInt. A missing element throws.
    ''' </summary>
    Friend Shared Function GetSingleFileRestoreStartedNotification(ByVal strMsg As String) As rsSingleFileRestoreStartedNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsSingleFileRestoreStartedNotification

        objResponse.strRestoreLocation = objTopNode.SelectSingleNode("LOC").InnerText
        objResponse.intVersionID = CInt(objTopNode.SelectSingleNode("VID").InnerText)

        Return objResponse
    End Function

    ''' <summary>
    ''' Same payload as the started message; only the event type tells a completed restore apart.
    ''' </summary>
    Friend Shared Function CreateSingleFileRestoreCompletedNotification(ByVal intVersionID As Integer, ByVal strRestoreLocation As String) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("VID", intVersionID.ToString)
        objList.Add("LOC", strRestoreLocation)

        Dim strXML As String = CreateXML(EventTypes.rsSingleFileRestoreCompleted, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Mirror of CreateSingleFileRestoreCompletedNotification.
    ''' </summary>
    Friend Shared Function GetSingleFileRestoreCompletedNotification(ByVal strMsg As String) As rsSingleFileRestoreCompletedNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsSingleFileRestoreCompletedNotification

        objResponse.strRestoreLocation = objTopNode.SelectSingleNode("LOC").InnerText
        objResponse.intVersionID = CInt(objTopNode.SelectSingleNode("VID").InnerText)

        Return objResponse
    End Function

    ''' <summary>
    ''' Same VID and LOC payload, sent under the stopped-by-user event type.
    ''' </summary>
    Friend Shared Function CreateSingleFileRestoreStoppedByUserNotification(ByVal intVersionID As Integer, ByVal strRestoreLocation As String) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("VID", intVersionID.ToString)
        objList.Add("LOC", strRestoreLocation)

        Dim strXML As String = CreateXML(EventTypes.rsSingleFileRestoreStoppedByUser, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Mirror of CreateSingleFileRestoreStoppedByUserNotification.
    ''' </summary>
    Friend Shared Function GetSingleFileRestoreStoppedByUserNotification(ByVal strMsg As String) As rsSingleFileRestoreStoppedByUserNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsSingleFileRestoreStoppedByUserNotification

        objResponse.strRestoreLocation = objTopNode.SelectSingleNode("LOC").InnerText
        objResponse.intVersionID = CInt(objTopNode.SelectSingleNode("VID").InnerText)

        Return objResponse
    End Function

    ''' <summary>
    ''' Adds the error text under its own "ERR" element instead of the shared message constant the
    ''' multi-file error message uses.
    ''' </summary>
    Friend Shared Function CreateSingleFileRestoreStoppedByErrorNotification(ByVal intVersionID As Integer, ByVal strRestoreLocation As String, ByVal strError As String) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("VID", intVersionID.ToString)
        objList.Add("LOC", strRestoreLocation)
        objList.Add("ERR", strError)

        Dim strXML As String = CreateXML(EventTypes.rsSingleFileRestoreStoppedByError, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Reads ERR back as raw text alongside LOC and VID.
    ''' </summary>
    Friend Shared Function GetSingleFileRestoreStoppedByErrorNotification(ByVal strMsg As String) As rsSingleFileRestoreStoppedByErrorNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsSingleFileRestoreStoppedByErrorNotification

        objResponse.strRestoreLocation = objTopNode.SelectSingleNode("LOC").InnerText
        objResponse.intVersionID = CInt(objTopNode.SelectSingleNode("VID").InnerText)
        objResponse.strError = objTopNode.SelectSingleNode("ERR").InnerText

        Return objResponse
    End Function

    ''' <summary>
    ''' The caller passes the percentage in directly, unlike the multi-file notifications, which
    ''' derive it from byte totals.
    ''' </summary>
    Friend Shared Function CreateSingleFileRestoreProgressNotification(ByVal intVersionID As Integer, ByVal strRestoreLocation As String, ByVal intPercentCompleted As Integer) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("VID", intVersionID.ToString)
        objList.Add("LOC", strRestoreLocation)
        objList.Add("PC", intPercentCompleted.ToString)

        Dim strXML As String = CreateXML(EventTypes.rsSingleFileRestoreProgress, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Reads PC with CInt, so a value outside the Integer range or a non-numeric value throws.
    ''' </summary>
    Friend Shared Function GetSingleFileRestoreProgressNotification(ByVal strMsg As String) As rsSingleFileRestoreProgressNotification
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As rsSingleFileRestoreProgressNotification

        objResponse.strRestoreLocation = objTopNode.SelectSingleNode("LOC").InnerText
        objResponse.intVersionID = CInt(objTopNode.SelectSingleNode("VID").InnerText)
        objResponse.intPercentCompleted = CInt(objTopNode.SelectSingleNode("PC").InnerText)

        Return objResponse
    End Function

#End Region

#Region "Delete Backup Operations"
    ''' <summary>
    ''' Builds the XML by hand because the payload is a variable-length list that a flat name/value
    ''' collection cannot hold. The layout is a root named by m_strNOD_UP, with the event type in
    ''' its "T" attribute and an "OPS" child holding one "O" element per ID. An empty array gives an
    ''' empty OPS element.
    ''' </summary>
    Friend Shared Function CreateDeleteJobOperationsRequest(ByVal intBackupRecordIDs() As Integer) As String
        Dim objDoc As New Xml.XmlDocument()
        Dim objOperations As Xml.XmlNode
        Dim objOperationsNode As Xml.XmlNode
        Dim objID As Xml.XmlNode
        ' create the root node
        objOperations = objDoc.CreateElement(m_strNOD_UP)

        ' create the backup list node
        objOperationsNode = objDoc.CreateElement("OPS")

        ' create the type attribute
        Dim objAttribute As Xml.XmlAttribute = objDoc.CreateAttribute("T")
        ' The event type is written as an attribute of the root instead of through CreateXML, so
        ' GetTopNode-based readers must cope with this layout.
        objAttribute.Value = CType(EventTypes.xoDeleteJobOperationsRequest, String)
        ' append the type attribute to the root node
        objOperations.Attributes.Append(objAttribute)

        ' loop through the backup IDs
        For Each intID As Integer In intBackupRecordIDs

            ' create old style node - we don't want to sent the entire backup record 
            ' when we only need the backup record ID to delete the record from the catalog
            objID = objDoc.CreateElement("O")

            ' create the ID attribute
            objAttribute = objDoc.CreateAttribute("ID")
            ' Each ID goes in an attribute, not in element text, which is why the decoder reads
            ' Attributes rather than InnerText.
            objAttribute.Value = intID.ToString()

            ' add the id attribute to the id node
            objID.Attributes.Append(objAttribute)

            ' append the ID node to the backup list node
            objOperationsNode.AppendChild(objID)

        Next intID

        ' add the backup list node to the root node
        objOperations.AppendChild(objOperationsNode)

        ' Appending the root to the empty document makes it the document element, so OuterXml
        ' returns the whole message.
        objDoc.AppendChild(objOperations)

        ' get the xml
        Dim strXML As String = objDoc.OuterXml.ToString

        ' IDs keep the order of the input array.
        Return strXML
    End Function

    ''' <summary>
    ''' Returns the IDs in document order. The array is sized from the number of OPS child nodes
    ''' before the loop, so every child node must carry an ID attribute, or GetNamedItem returns
    ''' Nothing and .Value throws.
    ''' </summary>
    Friend Shared Function GetDeleteJobOperationsRequest(ByVal strMsg As String) As Integer()
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        ' Declaring the upper bound as Count - 1 gives exactly Count slots; for an empty OPS list
        ' the bound is -1, which gives a zero-length array.
        Dim objReturnArray(objTopNode.SelectSingleNode("OPS").ChildNodes.Count - 1) As Integer

        Dim intIndex As Integer = 0
        For Each objNode As Xml.XmlNode In objTopNode.SelectSingleNode("OPS").ChildNodes
            ' CInt throws if an ID attribute is not numeric.
            objReturnArray(intIndex) = CInt(objNode.Attributes.GetNamedItem("ID").Value)
            intIndex += 1
        Next objNode

        Return objReturnArray
    End Function

    ''' <summary>
    ''' Replies with the number of records deleted and a text message. The message goes under the
    ''' shared message element name.
    ''' </summary>
    Friend Shared Function CreateDeleteJobOperationsReply(ByVal intRecordsDeleted As Integer, ByVal strMsg As String) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("RD", intRecordsDeleted.ToString)
        objList.Add(m_strNOD_MESSAGE, strMsg)

        Dim strXML As String = CreateXML(EventTypes.xoDeleteJobOperationsReply, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Reads RD with CInt and the message as raw text.
    ''' </summary>
    Friend Shared Function GetDeleteJobOperationsReply(ByVal strMsg As String) As xoDeleteJobOperationsReply
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As xoDeleteJobOperationsReply

        objResponse.intRecordsDeleted = CInt(objTopNode.SelectSingleNode("RD").InnerText)
        objResponse.strMsg = objTopNode.SelectSingleNode(m_strNOD_MESSAGE).InnerText

        Return objResponse
    End Function
#End Region
#Region "Delete Receive Operations"
    ''' <summary>
    ''' Same hand-built layout as the delete-job request, under the receive-operations event type,
    ''' so the two differ only in the root's T attribute.
    ''' </summary>
    Friend Shared Function CreateDeleteReceiveOperationsRequest(ByVal intReceiveRecordIDs() As Integer) As String
        Dim objDoc As New Xml.XmlDocument()
        Dim objOperations As Xml.XmlNode
        Dim objOperationsNode As Xml.XmlNode
        Dim objID As Xml.XmlNode
        ' create the root node
        objOperations = objDoc.CreateElement(m_strNOD_UP)

        ' create the receive list node
        objOperationsNode = objDoc.CreateElement("OPS")

        ' create the type attribute
        Dim objAttribute As Xml.XmlAttribute = objDoc.CreateAttribute("T")
        ' The T attribute is the only thing that separates this request from a delete-job request
        ' with the same IDs.
        objAttribute.Value = CType(EventTypes.xoDeleteReceiveOperationsRequest, String)
        ' append the type attribute to the root node
        objOperations.Attributes.Append(objAttribute)

        ' loop through the receive IDs
        For Each intID As Integer In intReceiveRecordIDs

            ' create old style node - we don't want to sent the entire receive record 
            ' when we only need the receive record ID to delete the record from the catalog
            objID = objDoc.CreateElement("O")

            ' create the ID attribute
            objAttribute = objDoc.CreateAttribute("ID")
            objAttribute.Value = intID.ToString()

            ' add the id attribute to the id node
            objID.Attributes.Append(objAttribute)

            ' append the ID node to the receive list node
            objOperationsNode.AppendChild(objID)

        Next intID

        ' add the receive list node to the root node
        objOperations.AppendChild(objOperationsNode)

        ' The root becomes the document element here; OuterXml then serializes the full request.
        objDoc.AppendChild(objOperations)

        ' get the xml
        Dim strXML As String = objDoc.OuterXml.ToString

        Return strXML
    End Function

    ''' <summary>
    ''' Same decoding as GetDeleteJobOperationsRequest. Zero children give an empty array, and a
    ''' child without an ID attribute throws.
    ''' </summary>
    Friend Shared Function GetDeleteReceiveOperationsRequest(ByVal strMsg As String) As Integer()
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        ' Upper bound Count - 1 gives one slot per child node, for example 3 children give indexes
        ' 0 to 2.
        Dim objReturnArray(objTopNode.SelectSingleNode("OPS").ChildNodes.Count - 1) As Integer

        Dim intIndex As Integer = 0
        For Each objNode As Xml.XmlNode In objTopNode.SelectSingleNode("OPS").ChildNodes
            objReturnArray(intIndex) = CInt(objNode.Attributes.GetNamedItem("ID").Value)
            intIndex += 1
        Next objNode

        Return objReturnArray
    End Function

    ''' <summary>
    ''' Same payload as the delete-job reply, under the receive reply event type.
    ''' </summary>
    Friend Shared Function CreateDeleteReceiveOperationsReply(ByVal intRecordsDeleted As Integer, ByVal strMsg As String) As String
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        objList.Add("RD", intRecordsDeleted.ToString)
        objList.Add(m_strNOD_MESSAGE, strMsg)

        Dim strXML As String = CreateXML(EventTypes.xoDeleteReceiveOperationsReply, objList)
        Return strXML
    End Function

    ''' <summary>
    ''' Decodes into the xoDeleteJobOperationsReply type that the delete-job reply also uses,
    ''' because both replies carry the same RD and message elements.
    ''' </summary>
    Friend Shared Function GetDeleteReceiveOperationsReply(ByVal strMsg As String) As xoDeleteJobOperationsReply
        Dim objTopNode As Xml.XmlNode = GetTopNode(strMsg)
        Dim objResponse As xoDeleteJobOperationsReply

        objResponse.intRecordsDeleted = CInt(objTopNode.SelectSingleNode("RD").InnerText)
        objResponse.strMsg = objTopNode.SelectSingleNode(m_strNOD_MESSAGE).InnerText

        Return objResponse
    End Function
#End Region

    ' creates a "TakeControl" request message
    Friend Shared Function CreateTakeControlRequest() As String
        ' The name/value list stays empty, so the message carries nothing but the take-control
        ' event type that CreateXML is given.
        Dim objDoc As New Xml.XmlDocument
        Dim objList As New NodeNameAndValueCollection

        Dim strXML As String = CreateXML(EventTypes.xoTakeControlRequest, objList)
        Return strXML
    End Function


End Class
End Namespace
