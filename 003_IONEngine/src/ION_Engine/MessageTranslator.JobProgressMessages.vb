' Builds and parses the XML messages that report job progress, job stops, SQL and Exchange backup
' events, and the start of an incoming transfer. Each Create method puts short element names and
' text values into a NodeNameAndValueCollection, then passes it with an EventTypes value to
' CreateXML and returns the resulting string. Each matching Get method takes such a string, gets a
' node from GetTopNode, reads the same element names back with SelectSingleNode, and converts the
' text into the fields of the value it returns. A Create/Get pair round-trips only while both use
' the same element names and conversions, so renaming or retyping an element in one method needs
' the same change in its partner.
Imports System.Windows.Forms
Imports System.Xml
Imports System.IO
Imports System.IO.Path

Namespace ION_Engine
Partial Friend Class MessageTranslator



    '----------------------------------------------------------------------------------------
    ' Name:     GetAllJobStatsReply
    ' Purpose:  Parse the AllJobStats reply message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetAllJobStatsReply(ByVal strMsg As String) As jbAllJobStatsReply
        ' SelectSingleNode returns Nothing for a missing element, and reading InnerText on Nothing
        ' throws NullReferenceException, so the reply must carry all seventeen elements read below
        ' or parsing fails part way.
        Dim objNode As XmlNode
        Dim udtReply As jbAllJobStatsReply

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtReply.JobName = objNode.SelectSingleNode("JN").InnerText
        ' CInt throws InvalidCastException on text that is not numeric and OverflowException
        ' outside the Integer range; fractional text is rounded half to even, so "2.5" gives 2 and
        ' "3.5" gives 4.
        udtReply.intTotalFilesProcessed = CInt(objNode.SelectSingleNode("TFP").InnerText)
        udtReply.intTotalFilesSkipped = CInt(objNode.SelectSingleNode("TFS").InnerText)
        udtReply.intTotalErrors = CInt(objNode.SelectSingleNode("TE").InnerText)
        udtReply.intFilesLeftToProcess = CInt(objNode.SelectSingleNode("FL").InnerText)
        ' TPB holds the bytes processed so far and TBP the total to process; both use CLng, so
        ' byte counts above the Integer limit of about 2.1 billion still convert.
        udtReply.lngBytesProcessed = CLng(objNode.SelectSingleNode("TPB").InnerText)
        udtReply.lngTotalBytesToProcess = CLng(objNode.SelectSingleNode("TBP").InnerText)
        ' PC is taken as sent and is not recomputed from TPB and TBP, so any mismatch between the
        ' three comes from the sender.
        udtReply.intPercentCompleted = CInt(objNode.SelectSingleNode("PC").InnerText)
        ' The estimate is under EST in this reply, while the file copy progress message uses ES
        ' and the SQL backup progress message uses ETA, so each parser must use its own message's
        ' name.
        udtReply.lngEstimatedSecondsRemaining = CLng(objNode.SelectSingleNode("EST").InnerText)
        udtReply.lngTransferRate = CLng(objNode.SelectSingleNode("TR").InnerText)
        udtReply.lngCurrentTransferRate = CLng(objNode.SelectSingleNode("CTR").InnerText)
        udtReply.intFilesVerified = CInt(objNode.SelectSingleNode("VS").InnerText)
        udtReply.intFileVerificationFailures = CInt(objNode.SelectSingleNode("VF").InnerText)
        udtReply.lngBytesVerified = CLng(objNode.SelectSingleNode("BV").InnerText)
        ' CDec parses with the current culture, so the decimal separator in the CR text has to
        ' match the reading side's culture for a value such as 1.75 to convert.
        udtReply.decCompressionRatio = CDec(objNode.SelectSingleNode("CR").InnerText)
        udtReply.intDatabasesProcessed = CInt(objNode.SelectSingleNode("DP").InnerText)
        ' DP and EXS are the last elements read; like the rest they are required, and a missing
        ' one throws before the reply is returned.
        udtReply.intExchangeServersProcessed = CInt(objNode.SelectSingleNode("EXS").InnerText)

        Return udtReply

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateJobInitialDatePostedNotification
    ' Purpose:  Create the Job Initial Data Posted notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateJobInitialDatePostedNotification(ByVal strJobName As String, ByVal intNumberOfFiles As Integer, ByVal lngTotalBytes As Long) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String

        ' Add the values
        objColumns.Add("JN", strJobName)
        ' Integer and Long ToString give plain digits, the form the CInt and CLng calls in
        ' GetJobInitialDatePostedNotification read back.
        objColumns.Add("NOF", intNumberOfFiles.ToString)
        objColumns.Add("TB", lngTotalBytes.ToString)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbInitialDataPostedNotification, objColumns)

        ' The string returned here is what GetJobInitialDatePostedNotification parses, with NOF
        ' going to intTotalFiles and TB to lngTotalBytes.
        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetJobInitialDatePostedNotification
    ' Purpose:  Parse the Job Initial Data Posted notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetJobInitialDatePostedNotification(ByVal strMsg As String) As jbJobInitialDataPostedNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbJobInitialDataPostedNotification

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        ' NOF is stored in intTotalFiles; the element name comes from the creator's
        ' number-of-files argument.
        udtNotification.intTotalFiles = CInt(objNode.SelectSingleNode("NOF").InnerText)
        ' TB is read with CLng so totals larger than the Integer range survive the round trip.
        udtNotification.lngTotalBytes = CLng(objNode.SelectSingleNode("TB").InnerText)

        Return udtNotification

    End Function


    '----------------------------------------------------------------------------------------
    ' Name:     CreateJobStoppedByErrorNotification
    ' Purpose:  Create the Job Stopped By Error notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateJobStoppedByErrorNotification(ByVal strJobName As String, ByVal strErrorMessage As String, ByVal intTotalFilesProcessed As Integer, ByVal intTotalFilesSkipped As Integer, ByVal intTotalErrors As Integer, ByVal lngTotalProcessedBytes As Long, ByVal lngTotalBytesToProcess As Long, ByVal intFilesLeftToProcess As Integer) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String
        Dim intPercentCompleted As Integer

        ' Add the values
        objColumns.Add("JN", strJobName)
        ' The element name for the error text comes from the shared m_strNOD_MESSAGE field, and
        ' GetJobStoppedByErrorNotification reads the same field, so both sides follow any change
        ' to it.
        objColumns.Add(m_strNOD_MESSAGE, strErrorMessage)
        objColumns.Add("TFP", intTotalFilesProcessed.ToString)
        objColumns.Add("TFS", intTotalFilesSkipped.ToString)
        objColumns.Add("TE", intTotalErrors.ToString)
        objColumns.Add("TPB", lngTotalProcessedBytes.ToString)
        objColumns.Add("TBP", lngTotalBytesToProcess.ToString)
        objColumns.Add("FL", intFilesLeftToProcess.ToString)

        ' Calculate the percentage completed
        intPercentCompleted = 0
        ' The zero test prevents a division by zero: with Long operands the / operator yields a
        ' Double, a zero total would give Infinity or NaN, and CInt of either throws
        ' OverflowException. Or evaluates both tests, which is harmless here.
        If lngTotalBytesToProcess = 0 Or lngTotalProcessedBytes = 0 Then
            intPercentCompleted = 0
        Else
            ' Example: 125 of 1000 bytes gives 12.5, which CInt rounds half to even to 12, and 2
            ' of 3 bytes gives 66.67, rounded to 67. There is no clamp, so 1200 of 1000 bytes
            ' gives 120.
            intPercentCompleted = CInt((lngTotalProcessedBytes / lngTotalBytesToProcess) * 100)
        End If
        ' The percentage is derived here from the byte counts rather than passed in, so a caller
        ' cannot send a PC that disagrees with TPB and TBP.
        objColumns.Add("PC", intPercentCompleted.ToString)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbStoppedByErrorNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetJobStoppedByErrorNotification
    ' Purpose:  Parse the Job Stopped by Error notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetJobStoppedByErrorNotification(ByVal strMsg As String) As jbJobStoppedByErrorNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbJobStoppedByErrorNotification

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        ' The error text is read from the element named by m_strNOD_MESSAGE, matching the name the
        ' creator wrote.
        udtNotification.strErrorMessage = objNode.SelectSingleNode(m_strNOD_MESSAGE).InnerText
        udtNotification.intTotalFilesProcessed = CInt(objNode.SelectSingleNode("TFP").InnerText)
        udtNotification.intTotalFilesSkipped = CInt(objNode.SelectSingleNode("TFS").InnerText)
        udtNotification.intTotalErrors = CInt(objNode.SelectSingleNode("TE").InnerText)
        udtNotification.intFilesLeftToProcess = CInt(objNode.SelectSingleNode("FL").InnerText)
        udtNotification.lngBytesProcessed = CLng(objNode.SelectSingleNode("TPB").InnerText)
        udtNotification.lngTotalBytesToProcess = CLng(objNode.SelectSingleNode("TBP").InnerText)
        ' PC is read as computed by the creator, for example 12 for 125 of 1000 bytes, and is not
        ' checked against the byte counts.
        udtNotification.intPercentCompleted = CInt(objNode.SelectSingleNode("PC").InnerText)

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateJobStoppedByUserNotification
    ' Purpose:  Create the Job Stopped By User notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateJobStoppedByUserNotification(ByVal strJobName As String, ByVal intTotalFilesProcessed As Integer, ByVal intTotalFilesSkipped As Integer, ByVal intTotalErrors As Integer, ByVal lngTotalProcessedBytes As Long, ByVal lngTotalBytesToProcess As Long, ByVal intFilesLeftToProcess As Integer) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String
        Dim intPercentCompleted As Integer

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("TFP", intTotalFilesProcessed.ToString)
        objColumns.Add("TFS", intTotalFilesSkipped.ToString)
        objColumns.Add("TE", intTotalErrors.ToString)
        objColumns.Add("TPB", lngTotalProcessedBytes.ToString)
        objColumns.Add("TBP", lngTotalBytesToProcess.ToString)
        objColumns.Add("FL", intFilesLeftToProcess.ToString)

        ' Calculate the percentage completed
        intPercentCompleted = 0
        ' Same percentage rule as the error notification: a zero total or zero processed bytes
        ' gives 0, which also keeps the division below away from a zero divisor.
        If lngTotalBytesToProcess = 0 Or lngTotalProcessedBytes = 0 Then
            intPercentCompleted = 0
        Else
            ' Example: 750 of 1000 bytes gives 0.75 * 100 = 75; 1 of 3 bytes gives 33.33, rounded
            ' to 33.
            intPercentCompleted = CInt((lngTotalProcessedBytes / lngTotalBytesToProcess) * 100)
        End If
        ' The user-stop message carries the same counters as the error-stop message but no error
        ' text element.
        objColumns.Add("PC", intPercentCompleted.ToString)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbStoppedByUserNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetJobStoppedByUserNotification
    ' Purpose:  Parse the Job Stopped by User notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetJobStoppedByUserNotification(ByVal strMsg As String) As jbJobStoppedByUserNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbJobStoppedByUserNotification

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        ' All seven numeric elements and JN must be present, since a missing one makes InnerText
        ' throw on Nothing.
        udtNotification.intTotalFilesProcessed = CInt(objNode.SelectSingleNode("TFP").InnerText)
        udtNotification.intTotalFilesSkipped = CInt(objNode.SelectSingleNode("TFS").InnerText)
        udtNotification.intTotalErrors = CInt(objNode.SelectSingleNode("TE").InnerText)
        udtNotification.intFilesLeftToProcess = CInt(objNode.SelectSingleNode("FL").InnerText)
        udtNotification.lngBytesProcessed = CLng(objNode.SelectSingleNode("TPB").InnerText)
        udtNotification.lngTotalBytesToProcess = CLng(objNode.SelectSingleNode("TBP").InnerText)
        ' PC arrives already rounded to a whole number by the creator's CInt.
        udtNotification.intPercentCompleted = CInt(objNode.SelectSingleNode("PC").InnerText)

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateJobFileCopyProgressNotification
    ' Purpose:  Create the Job File Copy Progress notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateJobFileCopyProgressNotification(ByVal strJobName As String, ByVal strFilePath As String, ByVal intProgress As Integer, ByVal lngEstimatedSecondsRemaining As Long, ByVal lngTransferRate As Long, ByVal lngCurrentTransferRate As Long) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("FP", strFilePath)
        ' The progress value is sent as given; no range check is made here, so a caller passing
        ' 150 sends 150.
        objColumns.Add("PR", intProgress.ToString)
        ' The estimate goes under ES here, not the EST used by the all-job-stats reply, and the
        ' parser below reads ES.
        objColumns.Add("ES", lngEstimatedSecondsRemaining.ToString)
        objColumns.Add("TR", lngTransferRate.ToString)
        ' TR and CTR carry the overall and current transfer rates as given by the caller; neither
        ' is computed here.
        objColumns.Add("CTR", lngCurrentTransferRate.ToString)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbFileCopyProgressNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetJobFileCopyProgressNotification
    ' Purpose:  Parse the Job File Copy Progress notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetJobFileCopyProgressNotification(ByVal strMsg As String) As jbJobFileCopyProgressNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbJobFileCopyProgressNotification

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        udtNotification.strFilePath = objNode.SelectSingleNode("FP").InnerText
        ' PR is read with CInt, so it must fit the Integer range even though no percentage limit
        ' is applied.
        udtNotification.intProgress = CInt(objNode.SelectSingleNode("PR").InnerText)
        ' ES must match the name the creator wrote; reading EST here would return Nothing and
        ' throw.
        udtNotification.lngEstimatedSecondsRemaining = CLng(objNode.SelectSingleNode("ES").InnerText)
        udtNotification.lngTransferRate = CLng(objNode.SelectSingleNode("TR").InnerText)
        udtNotification.lngCurrentTransferRate = CLng(objNode.SelectSingleNode("CTR").InnerText)

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateJobFileRetrievedForProcessingNotification
    ' Purpose:  Create the Job File Retrieved For Processing notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateJobFileRetrievedForProcessingNotification(ByVal strJobName As String, ByVal strFilePath As String, ByVal lngSize As Long, ByVal intFilesRetrievedSoFar As Integer) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("FP", strFilePath)
        ' SI holds the file size and FR the count of files retrieved so far, both supplied by the
        ' caller.
        objColumns.Add("SI", lngSize.ToString)
        objColumns.Add("FR", intFilesRetrievedSoFar.ToString)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbFileRetrievedForProcessingNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetJobFileRetrievedForProcessingNotification
    ' Purpose:  Parse the Job File Retrieved For Processing notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetJobFileRetrievedForProcessingNotification(ByVal strMsg As String) As jbJobFileRetrievedForProgressingNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbJobFileRetrievedForProgressingNotification

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        udtNotification.strFilePath = objNode.SelectSingleNode("FP").InnerText
        ' The size is read with CLng so files larger than the Integer range convert.
        udtNotification.lngSize = CLng(objNode.SelectSingleNode("SI").InnerText)
        udtNotification.intFilesRetrievedSoFar = CInt(objNode.SelectSingleNode("FR").InnerText)

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateSQLBackupStartedNotification
    ' Purpose:  Create the SQL Backup Started Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateSQLBackupStartedNotification(ByVal strJobName As String, ByVal strServer As String, ByVal strDatabase As String) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("SE", strServer)
        ' The database name uses the shared m_strNOD_DATABASE element name, which every SQL backup
        ' parser in this class reads back.
        objColumns.Add(m_strNOD_DATABASE, strDatabase)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbSQLBackupStartNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetSQLBackupStartedNotification
    ' Purpose:  Parse the SQL Backup Started Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetSQLBackupStartedNotification(ByVal strMsg As String) As jbSQLBackupStartedNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbSQLBackupStartedNotification

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        udtNotification.strServer = objNode.SelectSingleNode("SE").InnerText
        ' Database is read through the same m_strNOD_DATABASE field the creator used, so the two
        ' stay in step.
        udtNotification.strDatabase = objNode.SelectSingleNode(m_strNOD_DATABASE).InnerText

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateSQLBackupProgressNotification
    ' Purpose:  Create the SQL Backup Progress Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateSQLBackupProgressNotification(ByVal strJobName As String, ByVal strServer As String, ByVal strDatabase As String, ByVal intPercentComplete As Integer, ByVal lngEstimatedTimeRemaining As Long, ByVal lngTransferRate As Long) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("SE", strServer)
        objColumns.Add(m_strNOD_DATABASE, strDatabase)
        ' Unlike the job stop messages, PC is passed in by the caller here and sent without
        ' recalculation.
        objColumns.Add("PC", intPercentComplete.ToString)
        ' The time estimate goes under ETA; the parser stores it into
        ' lngEstimatedSecondsRemaining.
        objColumns.Add("ETA", lngEstimatedTimeRemaining.ToString)
        objColumns.Add("TR", lngTransferRate.ToString)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbSQLBackupProgressNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetSQLBackupProgressNotification
    ' Purpose:  Parse the SQL Backup Progress Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetSQLBackupProgressNotification(ByVal strMsg As String) As jbSQLBackupProgressNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbSQLBackupProgressNotification

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        udtNotification.strServer = objNode.SelectSingleNode("SE").InnerText
        udtNotification.strDatabase = objNode.SelectSingleNode(m_strNOD_DATABASE).InnerText
        udtNotification.intPercentComplete = CInt(objNode.SelectSingleNode("PC").InnerText)
        ' ETA is read as a Long; it must be whole digits because CLng on fractional text rounds
        ' half to even.
        udtNotification.lngEstimatedSecondsRemaining = CLng(objNode.SelectSingleNode("ETA").InnerText)
        udtNotification.lngTransferRate = CLng(objNode.SelectSingleNode("TR").InnerText)

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateSQLBackupCompletedNotification
    ' Purpose:  Create the SQL Backup Completed Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateSQLBackupCompletedNotification(ByVal strJobName As String, ByVal strServer As String, ByVal strDatabase As String, ByVal intTotalFilesProcessed As Integer, ByVal intTotalFilesSkipped As Integer, ByVal intTotalErrors As Integer, ByVal lngTotalProcessedBytes As Long, ByVal lngTotalBytesToProcess As Long, ByVal intFilesLeftToProcess As Integer, ByVal lngEstimatedSecondsRemaining As Long, ByVal lngTransferRate As Long, ByVal intFilesVerified As Integer, ByVal intFileVerificationsFailed As Integer, ByVal lngBytesVerified As Long, ByVal blnVerifyOn As Boolean, ByVal decCompressionRatio As Decimal, ByVal dteStartTime As Date, ByVal lngSize As Long) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String
        Dim intPercentCompleted As Integer

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("SE", strServer)
        objColumns.Add(m_strNOD_DATABASE, strDatabase)
        ' ToFileTime treats the Date as local time, converts it to UTC, and gives the count of
        ' 100-nanosecond intervals since 1601 as a Long; a date before 1601 UTC makes it throw
        ' ArgumentOutOfRangeException.
        objColumns.Add("STR", dteStartTime.ToFileTime.ToString)
        objColumns.Add("SI", lngSize.ToString)
        objColumns.Add("TFP", intTotalFilesProcessed.ToString)
        objColumns.Add("TFS", intTotalFilesSkipped.ToString)
        objColumns.Add("TE", intTotalErrors.ToString)
        objColumns.Add("TPB", lngTotalProcessedBytes.ToString)
        objColumns.Add("TBP", lngTotalBytesToProcess.ToString)
        objColumns.Add("FL", intFilesLeftToProcess.ToString)
        objColumns.Add("EST", lngEstimatedSecondsRemaining.ToString)
        objColumns.Add("TR", lngTransferRate.ToString)
        objColumns.Add("VS", intFilesVerified.ToString)
        objColumns.Add("VF", intFileVerificationsFailed.ToString)
        objColumns.Add("BV", lngBytesVerified.ToString)
        ' Decimal ToString uses the current culture, so the separator written here depends on the
        ' sending machine's settings.
        objColumns.Add("CR", decCompressionRatio.ToString)

        ' Calculate the percentage completed
        intPercentCompleted = 0
        ' A zero total or zero processed bytes gives 0 and keeps the divisions below from dividing
        ' by zero.
        If lngTotalBytesToProcess = 0 Or lngTotalProcessedBytes = 0 Then
            intPercentCompleted = 0
        Else
            If blnVerifyOn Then
                ' With verification on, every byte is counted twice, once copied and once
                ' verified, so the denominator doubles. Example: total 1000, processed 1000,
                ' verified 500 gives 1500 / 2000 = 75; when all 1000 are also verified it reaches
                ' 100.
                intPercentCompleted = CInt(((lngTotalProcessedBytes + lngBytesVerified) / (lngTotalBytesToProcess * 2)) * 100)
            Else
                ' Without verification only copied bytes count: 400 of 1000 gives 40.
                intPercentCompleted = CInt((lngTotalProcessedBytes / lngTotalBytesToProcess) * 100)
            End If
        End If
        ' PC is written after all the counters; its value depends on blnVerifyOn, which is itself
        ' not sent.
        objColumns.Add("PC", intPercentCompleted.ToString)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbSQLBackupCompleteNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetSQLBackupCompletedNotification
    ' Purpose:  Parse the SQL Backup Completed Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetSQLBackupCompletedNotification(ByVal strMsg As String) As jbSQLBackupCompleteNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbSQLBackupCompleteNotification

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        udtNotification.strServer = objNode.SelectSingleNode("SE").InnerText
        udtNotification.strDatabase = objNode.SelectSingleNode(m_strNOD_DATABASE).InnerText
        ' Numeric STR text is the file time the Create methods write, and FromFileTime turns it
        ' back into local time, so the round trip yields the same local clock time. Any other text
        ' is parsed by CDate as a date string using the current culture, and text CDate cannot
        ' read throws InvalidCastException.
        If IsNumeric(objNode.SelectSingleNode("STR").InnerText) Then
            udtNotification.dteStart = DateTime.FromFileTime(CLng(objNode.SelectSingleNode("STR").InnerText))
        Else
            udtNotification.dteStart = CDate(objNode.SelectSingleNode("STR").InnerText)
        End If
        ' Only JN, SE, the database, STR and SI are read; the counters, rates and PC the creator
        ' writes are not copied into this notification.
        udtNotification.lngSize = CLng(objNode.SelectSingleNode("SI").InnerText)

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateSQLBackupAbortedNotification
    ' Purpose:  Create the SQL Backup Aborted Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateSQLBackupAbortedNotification(ByVal strJobName As String, ByVal strServer As String, ByVal strDatabase As String, ByVal dteStartTime As Date, ByVal lngProcessingTime As Long) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("SE", strServer)
        objColumns.Add(m_strNOD_DATABASE, strDatabase)
        ' The start time is written as a file time, the numeric form the parser below tests for
        ' with IsNumeric.
        objColumns.Add("STR", dteStartTime.ToFileTime.ToString)
        ' The value the caller passes as processing time travels in the SI element.
        objColumns.Add("SI", lngProcessingTime.ToString)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbSQLBackupAbortedNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetSQLBackupAbortedNotification
    ' Purpose:  Parse the SQL Backup Aborted Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetSQLBackupAbortedNotification(ByVal strMsg As String) As jbSQLBackupAbortedNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbSQLBackupAbortedNotification

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        udtNotification.strServer = objNode.SelectSingleNode("SE").InnerText
        udtNotification.strDatabase = objNode.SelectSingleNode(m_strNOD_DATABASE).InnerText
        ' Same start time rule as the completed notification: digits go through FromFileTime,
        ' other text through CDate.
        If IsNumeric(objNode.SelectSingleNode("STR").InnerText) Then
            udtNotification.dteStart = DateTime.FromFileTime(CLng(objNode.SelectSingleNode("STR").InnerText))
        Else
            udtNotification.dteStart = CDate(objNode.SelectSingleNode("STR").InnerText)
        End If
        ' SI is read with CLng into lngSize; in this message it holds the value the creator
        ' received as processing time.
        udtNotification.lngSize = CLng(objNode.SelectSingleNode("SI").InnerText)

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateSQLBackupStoppedByErrorNotification
    ' Purpose:  Create the SQL Backup Stopped By Error Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateSQLBackupStoppedByErrorNotification(ByVal strJobName As String, ByVal strServer As String, ByVal strDatabase As String, ByVal dteStartTime As Date, ByVal strError As String) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("SE", strServer)
        objColumns.Add(m_strNOD_DATABASE, strDatabase)
        ' STR is written as a file time so GetSQLBackupStoppedByErrorNotification takes its
        ' FromFileTime branch.
        objColumns.Add("STR", dteStartTime.ToFileTime.ToString)
        ' The error text goes under ERR, not under the m_strNOD_MESSAGE name used by the job error
        ' notification.
        objColumns.Add("ERR", strError)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbSQLBackupErrorNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetSQLBackupStoppedByErrorNotification
    ' Purpose:  Parse the SQL Backup Stopped By Error Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetSQLBackupStoppedByErrorNotification(ByVal strMsg As String) As jbSQLBackupStoppedByErrorNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbSQLBackupStoppedByErrorNotification

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        udtNotification.strServer = objNode.SelectSingleNode("SE").InnerText
        udtNotification.strDatabase = objNode.SelectSingleNode(m_strNOD_DATABASE).InnerText
        ' Digits are read as a file time and converted to local time; other text falls back to
        ' CDate.
        If IsNumeric(objNode.SelectSingleNode("STR").InnerText) Then
            udtNotification.dteStart = DateTime.FromFileTime(CLng(objNode.SelectSingleNode("STR").InnerText))
        Else
            udtNotification.dteStart = CDate(objNode.SelectSingleNode("STR").InnerText)
        End If
        ' ERR must be present; a missing element makes InnerText throw on Nothing.
        udtNotification.strError = objNode.SelectSingleNode("ERR").InnerText

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateExchangeBackupStoppedByErrorNotification
    ' Purpose:  Create the Exchange Backup Stopped By Error Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateExchangeBackupStoppedByErrorNotification(ByVal strJobName As String, ByVal strServer As String, ByVal arlStorageGroups As ArrayList, ByVal dteStartTime As Date, ByVal strError As String) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String
        Dim intLoop As Integer

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("SE", strServer)
        ' Each storage group becomes SG0, SG1, and so on in list order, using the item's ToString.
        ' An empty list adds no SG elements; a Nothing list throws on Count, and a Nothing item
        ' throws on ToString.
        For intLoop = 0 To arlStorageGroups.Count - 1
            objColumns.Add("SG" & intLoop.ToString, arlStorageGroups.Item(intLoop).ToString)
        Next intLoop
        ' STR and ERR follow the storage groups and are read by name, so their position after the
        ' SG elements does not affect parsing.
        objColumns.Add("STR", dteStartTime.ToFileTime.ToString)
        objColumns.Add("ERR", strError)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbExchangeBackupErrorNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetExchangeBackupStoppedByErrorNotification
    ' Purpose:  Parse the Exchange Backup Stopped By Error Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetExchangeBackupStoppedByErrorNotification(ByVal strMsg As String) As jbExchangeBackupStoppedByErrorNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbExchangeBackupStoppedByErrorNotification
        Dim arlStorageGroups As ArrayList
        Dim intLoop As Integer

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        udtNotification.strServer = objNode.SelectSingleNode("SE").InnerText

        ' Get all the storage groups
        arlStorageGroups = New ArrayList
        intLoop = 0
        ' Groups are read from SG0 upward and the loop stops at the first missing index; three
        ' groups written as SG0 to SG2 give three items, and the loop ends when SG3 is not found.
        ' The resulting list keeps the sender's order and holds strings even if the sender's items
        ' were other types.
        Do While objNode.SelectSingleNode("SG" & intLoop.ToString) IsNot Nothing
            arlStorageGroups.Add(objNode.SelectSingleNode("SG" & intLoop.ToString).InnerText)
            intLoop += 1
        Loop
        ' When no SG elements exist the loop never runs and an empty ArrayList, not Nothing, is
        ' stored.
        udtNotification.arlStorageGroups = arlStorageGroups

        ' Start time uses the same rule as the SQL messages: file time digits or a CDate string.
        If IsNumeric(objNode.SelectSingleNode("STR").InnerText) Then
            udtNotification.dteStart = DateTime.FromFileTime(CLng(objNode.SelectSingleNode("STR").InnerText))
        Else
            udtNotification.dteStart = CDate(objNode.SelectSingleNode("STR").InnerText)
        End If
        ' ERR is read last and, like STR, must be present.
        udtNotification.strError = objNode.SelectSingleNode("ERR").InnerText

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateExchangeBackupStartedNotification
    ' Purpose:  Create the Exchange Backup Started Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateExchangeBackupStartedNotification(ByVal strJobName As String, ByVal strServer As String, ByVal arlStorageGroups As ArrayList) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String
        Dim intLoop As Integer

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("SE", strServer)
        For intLoop = 0 To arlStorageGroups.Count - 1
            ' Groups are numbered from SG0 without gaps, which is what the parser's
            ' stop-at-first-missing loop needs.
            objColumns.Add("SG" & intLoop.ToString, arlStorageGroups.Item(intLoop).ToString)
        Next intLoop

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbExchangeBackupStartNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetExchangeBackupStartedNotification
    ' Purpose:  Parse the Exchange Backup Started Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetExchangeBackupStartedNotification(ByVal strMsg As String) As jbExchangeBackupStartedNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbExchangeBackupStartedNotification
        Dim arlStorageGroups As ArrayList
        Dim intLoop As Integer

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        udtNotification.strServer = objNode.SelectSingleNode("SE").InnerText

        ' Get all the storage groups
        arlStorageGroups = New ArrayList
        intLoop = 0
        ' Each SG element is looked up twice per pass, once for the loop test and once to read its
        ' text.
        Do While objNode.SelectSingleNode("SG" & intLoop.ToString) IsNot Nothing
            arlStorageGroups.Add(objNode.SelectSingleNode("SG" & intLoop.ToString).InnerText)
            intLoop += 1
        Loop
        ' An empty ArrayList is stored when the message carries no SG elements.
        udtNotification.arlStorageGroups = arlStorageGroups

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateExchangeBackupCompletedNotification
    ' Purpose:  Create the Exchange Backup Completed Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateExchangeBackupCompletedNotification(ByVal strJobName As String, ByVal strServer As String, ByVal arlStorageGroups As ArrayList, ByVal dteStartTime As Date, ByVal lngProcessingTime As Long) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String
        Dim intLoop As Integer

        ' Add the values
        objColumns.Add("JN", strJobName)
        objColumns.Add("SE", strServer)
        For intLoop = 0 To arlStorageGroups.Count - 1
            objColumns.Add("SG" & intLoop.ToString, arlStorageGroups.Item(intLoop).ToString)
        Next intLoop
        ' This message uses ST for the start time, not the STR of the other backup messages, and
        ' PT for the processing time.
        objColumns.Add("ST", dteStartTime.ToFileTime.ToString)
        objColumns.Add("PT", lngProcessingTime.ToString)

        ' Create the XML message
        strMsg = CreateXML(EventTypes.jbExchangeBackupCompleteNotification, objColumns)

        Return strMsg

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     GetExchangeBackupCompletedNotification
    ' Purpose:  Parse the Exchange Backup Completed Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function GetExchangeBackupCompletedNotification(ByVal strMsg As String) As jbExchangeBackupCompleteNotification
        Dim objNode As XmlNode
        Dim udtNotification As jbExchangeBackupCompleteNotification
        Dim arlStorageGroups As ArrayList
        Dim intLoop As Integer

        ' Parse the XML
        objNode = GetTopNode(strMsg)

        ' Add the values
        udtNotification.JobName = objNode.SelectSingleNode("JN").InnerText
        udtNotification.strServer = objNode.SelectSingleNode("SE").InnerText

        ' Get all the storage groups
        arlStorageGroups = New ArrayList
        intLoop = 0
        Do While objNode.SelectSingleNode("SG" & intLoop.ToString) IsNot Nothing
            arlStorageGroups.Add(objNode.SelectSingleNode("SG" & intLoop.ToString).InnerText)
            intLoop += 1
        Loop
        udtNotification.arlStorageGroups = arlStorageGroups

        ' ST, not STR, is tested here, matching the creator; numeric text is a file time, other
        ' text is parsed by CDate.
        If IsNumeric(objNode.SelectSingleNode("ST").InnerText) Then
            udtNotification.dteStart = DateTime.FromFileTime(CLng(objNode.SelectSingleNode("ST").InnerText))
        Else
            udtNotification.dteStart = CDate(objNode.SelectSingleNode("ST").InnerText)
        End If
        ' PT is written from a Long and read with CDbl into a Double; whole numbers convert
        ' exactly up to 2^53, and CDbl uses the current culture.
        udtNotification.dblProcessingTime = CDbl(objNode.SelectSingleNode("PT").InnerText)

        Return udtNotification

    End Function

    '----------------------------------------------------------------------------------------
    ' Name:     CreateReceiveTransferInitiatedNotification
    ' Purpose:  Create the Receive Transfer Initiated Notification message.
    '----------------------------------------------------------------------------------------
    Friend Shared Function CreateReceiveTransferInitiatedNotification(ByVal intReceiveID As Integer, ByVal strJobName As String, ByVal intFileCount As Integer, ByVal lngTotalBytes As Long, ByVal intSendingStationID As Integer, _
                                                                      ByVal strStationName As String, ByVal strIPAddress As String, ByVal dteStartTime As Date, ByVal strLocation As String, _
                                                                      ByVal ds As DataSet) As String
        Dim objDoc As New XmlDocument
        Dim objColumns As New NodeNameAndValueCollection
        Dim strMsg As String

        ' Add the values
        objColumns.Add("ID", intReceiveID.ToString)
        objColumns.Add("JN", strJobName)
        objColumns.Add("FC", intFileCount.ToString)
        objColumns.Add("TB", lngTotalBytes.ToString)
        ' In this message ST holds the station name, while the start time goes under the name in
        ' m_strNOD_START_TIME, unlike the Exchange completed message where ST is a file time.
        objColumns.Add("ST", strStationName)
        objColumns.Add("IP", strIPAddress)
        objColumns.Add(m_strNOD_STATION_ID, intSendingStationID.ToString)
        ' The start time is written as a file time, local time converted to UTC ticks since 1601.
        objColumns.Add(m_strNOD_START_TIME, dteStartTime.ToFileTime.ToString)
        objColumns.Add("LOC", strLocation)

        ' When there is no DataSet or it has no tables, DS is still added with an empty string, so
        ' the DS element is present either way.
        If ds Is Nothing OrElse ds.Tables.Count = 0 Then
            objColumns.Add("DS", "")
        Else
            ' Serialize the dataset
            Dim objXMLSerial As New Xml.Serialization.XmlSerializer(ds.GetType)
            Dim objMemory As Stream
            Dim intLength As Integer
            Dim bytBuffer() As Byte
            Dim strXML As String

            ' RemotingFormat is set on the caller's DataSet object, so the change stays on it
            ' after this method returns.
            ds.RemotingFormat = SerializationFormat.Xml
            objMemory = New MemoryStream
            ' Serialize writes the DataSet as XML into the memory stream and leaves the position
            ' at the end of what it wrote.
            objXMLSerial.Serialize(objMemory, ds)
            ' Convert.ToInt32 throws OverflowException if the serialized data exceeds
            ' Int32.MaxValue bytes.
            intLength = Convert.ToInt32(objMemory.Length)
            ' ReDim takes an upper bound, so intLength - 1 gives exactly intLength bytes; a
            ' 4096-byte stream gives indices 0 to 4095.
            ReDim bytBuffer(intLength - 1)
            ' The stream must be rewound before reading; at the end position Read returns no bytes
            ' and the buffer would stay all zeros.
            objMemory.Position = 0
            ' The whole stream is read into the buffer in one call, starting at index 0.
            objMemory.Read(bytBuffer, 0, intLength)
            ' The stream is closed once its bytes have been copied; the buffer stays valid
            ' afterwards.
            objMemory.Close()

            ' Convert it to a string
            strXML = Encoder.GetString(bytBuffer)

            ' Add the string to the columns collection
            objColumns.Add("DS", strXML)
        End If

        ' This message uses the rcReceiveInitiated event type, while every other Create method in
        ' this class uses a jb-prefixed one.
        strMsg = CreateXML(EventTypes.rcReceiveInitiated, objColumns)

        ' The returned string carries the serialized DataSet as text inside the DS element
        ' alongside the transfer details.
        Return strMsg

    End Function

End Class
End Namespace
