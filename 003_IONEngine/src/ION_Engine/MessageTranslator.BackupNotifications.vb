' Converts backup and restore progress events between typed records and the string messages built
' by CreateXML and parsed through GetTopNode. Each Create method collects node names and string
' values in a NodeNameAndValueCollection and passes them to CreateXML with its EventTypes value.
' The matching Get method finds the top node of such a message and reads each child by the same
' name, so a writer and its reader must agree on every node name. Times travel as Windows
' file-time integers, and readers also accept date text when the value is not numeric. Nodes a
' reader checks for Nothing fall back to empty or default values; any other missing node makes
' InnerText throw.
Imports Dart.PowerTCP.Zip
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

Namespace ION_Engine
Partial Friend Class MessageTranslator

    ''' <summary>
    ''' Rebuilds a completed-backup record from a DataSet carried as XML text inside the DS node.
    ''' Every field comes from one data row by column name, and the MON node is read last.
    ''' </summary>
    Friend Shared Function GetBackupCompletedNotification2(ByVal strMsg As String) As BackupCompletedNotification2

        Dim recBackup As BackupCompletedNotification2

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim dstSet As DataSet

        ' The record is created before the DS check so that the empty-payload branch has something
        ' to return.
        recBackup = New BackupCompletedNotification2

        ' An empty DS ends the method early and returns the record with all fields at their
        ' defaults, so MON is not read in that case. A missing DS node throws instead, because
        ' InnerText is read without a Nothing check.
        If ndeTOP.SelectSingleNode("DS").InnerText <> "" Then
            dstSet = New DataSet
            dstSet.RemotingFormat = SerializationFormat.Xml
            Dim xs As XmlSerializer = New XmlSerializer(dstSet.GetType)
            ' The DS text is turned into bytes with the class's Encoder and wrapped in a
            ' MemoryStream for Deserialize. The text must be a DataSet serialized as XML, or
            ' Deserialize throws InvalidOperationException.
            Dim byt() As Byte = Encoder.GetBytes(ndeTOP.SelectSingleNode("DS").InnerText)
            Dim ms As MemoryStream = New MemoryStream(byt)
            dstSet = CType(xs.Deserialize(ms), DataSet)
        Else
            dstSet = Nothing
            Return recBackup
        End If

        ' Only the first row of the first table is read, and any further rows are ignored. A
        ' DataSet with no tables or no rows throws here.
        Dim drwData As DataRow = dstSet.Tables(0).Rows(0)

        ' A column read with a plain CType must hold a value. A DBNull in any of them raises
        ' InvalidCastException, so only the columns tested with IsNull may be empty.
        recBackup.BackupRecordID = CType(drwData("bp_id_pk"), Integer)
        recBackup.BackupType = CType(drwData.Item("bp_backup_type"), Integer)

        ' Nullable counters become 0 instead of failing. The destination station, exchange and SQL
        ' counts follow the same pattern, and Message becomes an empty string.
        If drwData.IsNull("bp_compressed_bytes") Then
            recBackup.BytesCompressed = 0
        Else
            recBackup.BytesCompressed = CType(drwData("bp_compressed_bytes"), Long)
        End If

        recBackup.BytesProcessed = CType(drwData("bp_bytes_processed"), Long)
        recBackup.Compression = CType(drwData("bp_compression"), CompressionLevel)
        recBackup.Destination = CType(drwData("bp_destination"), String)

        If drwData.IsNull("bp_destination_station_id") Then
            recBackup.DestinationStationID = 0
        Else
            recBackup.DestinationStationID = CType(drwData("bp_destination_station_id"), Integer)
        End If

        recBackup.Encryption = CType(drwData("bp_encryption"), Encryption)
        recBackup.EndTime = CType(drwData("bp_end"), DateTime)
        recBackup.Errors = CType(drwData("bp_errors"), Integer)

        If drwData.IsNull("bp_exchange_processed") Then
            recBackup.ExchangeProcessed = 0
        Else
            recBackup.ExchangeProcessed = CType(drwData("bp_exchange_processed"), Integer)
        End If

        recBackup.FilesProcessed = CType(drwData("bp_files_processed"), Integer)
        recBackup.FilesSkipped = CType(drwData("bp_files_skipped"), Integer)
        recBackup.JobID = CType(drwData("bp_job_id_fk"), Integer)
        recBackup.JobName = CType(drwData("bp_job_name"), String)
        recBackup.JobType = CType(drwData("bp_job_type"), Integer)

        If drwData.IsNull("bp_message") Then
            recBackup.Message = ""
        Else
            recBackup.Message = CType(drwData("bp_message"), String)
        End If

        recBackup.OutputType = CType(drwData("bp_output_type"), OutputFileTypes)

        ' The parent path decides whether the three parent fields are read at all. When the path
        ' is present, parent job ID and parent job name must also be non-null. When it is null,
        ' all three keep the defaults they got from New.
        If Not drwData.IsNull("bp_parent_backup_path") Then
            recBackup.ParentBackupPath = CType(drwData("bp_parent_backup_path"), String)
            recBackup.ParentJobID = CType(drwData("bp_parent_job_id"), Integer)
            recBackup.ParentJobName = CType(drwData("bp_parent_job_name"), String)
        End If

        If drwData.IsNull("bp_sql_processed") Then
            recBackup.SQLProcessed = 0
        Else
            recBackup.SQLProcessed = CType(drwData("bp_sql_processed"), Integer)
        End If

        recBackup.StartedBy = CType(drwData("bp_started_by"), String)
        recBackup.StartTime = CType(drwData("bp_start"), DateTime)
        recBackup.Status = CType(drwData("bp_status"), Integer)
        recBackup.TotalBytes = CType(drwData("bp_total_bytes"), Long)
        recBackup.TotalFiles = CType(drwData("bp_total_files"), Integer)
        recBackup.VerificationFailures = CType(drwData("bp_verification_failures"), Integer)
        recBackup.VerifiedFiles = CType(drwData("bp_verified_files"), Integer)

        ' VerifiedBytes is read only when at least one file was verified, so its column may be
        ' null when VerifiedFiles is 0. For example, with VerifiedFiles = 3 the column is read and
        ' must hold a number, while with 0 the column is never touched and VerifiedBytes is 0.
        If recBackup.VerifiedFiles > 0 Then
            recBackup.VerifiedBytes = CType(drwData("bp_verified_bytes"), Long)
        Else
            recBackup.VerifiedBytes = 0
        End If

        drwData = Nothing

        ' When MON is present, CType to Boolean accepts the "True" or "False" text that the Create
        ' methods write. It also accepts numeric text, where "0" gives False and any other number
        ' gives True.
        If ndeTOP.SelectSingleNode("MON") Is Nothing Then
            'We could receive messages from older versions... (CR 171)
            recBackup.Monitored = False
        Else
            recBackup.Monitored = CType(ndeTOP.SelectSingleNode("MON").InnerText, Boolean)
        End If

        Return recBackup

    End Function

    ''' <summary>
    ''' Reads a stopped-by-user backup message. Job ID, operation ID and end time are required and
    ''' throw when absent; MON and JOB fall back to False and an empty name.
    ''' </summary>
    Friend Shared Function GetBackupStoppedByUserNotification(ByVal strMsg As String) As BackupStoppedByUserNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupStoppedByUserNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intOperationID = CType(ndeTOP.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText, Integer)

        ' A numeric end time is treated as a file time and converted by FromFileTime, which
        ' returns local time. For example, "10000000" is one second past the file-time epoch,
        ' counted in 100-nanosecond ticks. Any other text is converted with CType as a date in the
        ' current culture, and text that is not a date throws InvalidCastException.
        If IsNumeric(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            recNotification.dteEndTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, Long))
        Else
            recNotification.dteEndTime = CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, DateTime)
        End If

        If ndeTOP.SelectSingleNode("MON") Is Nothing Then
            'We could receive messages from older versions... (CR 171)
            recNotification.blnMonitored = False
        Else
            recNotification.blnMonitored = CType(ndeTOP.SelectSingleNode("MON").InnerText, Boolean)
        End If

        ' JOB holds the job name here and in the stopped-by-error message. The process-error
        ' message uses JN instead, and the restore messages use m_strNOD_NAME, so the node name
        ' must match the event being read.
        If Not ndeTOP.SelectSingleNode("JOB") Is Nothing Then
            recNotification.strJobName = ndeTOP.SelectSingleNode("JOB").InnerText
        Else
            recNotification.strJobName = ""
        End If

        Return recNotification

    End Function

    ''' <summary>
    ''' Used to tell ION about any problem while performing backups.
    ''' </summary>
    ''' <param name="intJobID">JobID</param>
    ''' <param name="intOperationID">OpereationID</param>
    ''' <param name="strError">Error message</param>
    ''' <param name="dteErrorTime">Time when error happened</param>
    ''' <param name="blnMonitored">Was it a monitored backup?</param>
    ''' <param name="strFileName">Name of file being processed</param>
    ''' <param name="strJobName">Name of the job.</param>
    ''' <returns>Notification XML</returns>
    Friend Shared Function CreateBackupProcessErrorNotifcation(ByVal intJobID As Integer, ByVal intOperationID As Integer, ByVal dteErrorTime As Date, _
                    ByVal blnMonitored As Boolean, ByVal strError As String, ByVal strFileName As String, ByVal strJobName As String) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String

        ' Every value goes in as a string. IDs go through ToString, the flag through CType to
        ' String (giving "True" or "False"), and the time through ToFileTime so that readers take
        ' the numeric branch. ToFileTime throws ArgumentOutOfRangeException for a date before the
        ' file-time epoch, such as an unset Date.
        cnvValues.Add(m_strNOD_JOBID, intJobID.ToString)
        cnvValues.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        cnvValues.Add("MON", CType(blnMonitored, String))
        cnvValues.Add("TIM", dteErrorTime.ToFileTime.ToString)
        ' GetBackupProcessErrorNotification reads ERR, TIM and MON without a Nothing check, so
        ' these three names must stay exactly as written here. FN and JN are the only nodes that
        ' reader treats as optional.
        cnvValues.Add("ERR", strError)
        cnvValues.Add("FN", strFileName)
        cnvValues.Add("JN", strJobName)

        strReturn = CreateXML(EventTypes.BackupProcessErrorNotification, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' Reads the message built by CreateBackupProcessErrorNotifcation. Unlike the stopped-by-user
    ''' reader, it requires MON, so a missing MON node throws. FN and JN default to empty strings.
    ''' </summary>
    Friend Shared Function GetBackupProcessErrorNotification(ByVal strMsg As String) As BackupProcessErrorNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupProcessErrorNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intOperationID = CType(ndeTOP.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText, Integer)

        ' TIM uses the same numeric-or-date fallback as the end time in the stopped-by-user
        ' reader.
        If IsNumeric(ndeTOP.SelectSingleNode("TIM").InnerText) Then
            recNotification.dteTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode("TIM").InnerText, Long))
        Else
            recNotification.dteTime = CType(ndeTOP.SelectSingleNode("TIM").InnerText, DateTime)
        End If

        recNotification.strError = ndeTOP.SelectSingleNode("ERR").InnerText
        recNotification.blnMonitored = CType(ndeTOP.SelectSingleNode("MON").InnerText, Boolean)

        If Not ndeTOP.SelectSingleNode("FN") Is Nothing Then
            recNotification.strFileName = ndeTOP.SelectSingleNode("FN").InnerText
        Else
            recNotification.strFileName = ""
        End If

        If Not ndeTOP.SelectSingleNode("JN") Is Nothing Then
            recNotification.strJobName = ndeTOP.SelectSingleNode("JN").InnerText
        Else
            recNotification.strJobName = ""
        End If

        Return recNotification

    End Function

    ''' <summary>
    ''' Call this to tell ION when a backup was stopped by error.
    ''' </summary>
    ''' <param name="intJobID">Job ID</param>
    ''' <param name="strJobName">Job name</param>
    ''' <param name="intOperationID">Operation ID</param>
    ''' <param name="dteErrorTime">Time the error happened.</param>
    ''' <param name="blnMonitored">Was the job monitored?</param>
    ''' <param name="ex">The Exception</param>
    ''' <param name="strSettingsIndexXML">Settings index</param>
    ''' <param name="strFileIndexXML">File index</param>
    ''' <returns>Notification XML.</returns>
    Friend Shared Function CreateBackupStoppedByErrorNotifcation(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intOperationID As Integer, ByVal dteErrorTime As Date, _
                    ByVal blnMonitored As Boolean, ByVal ex As Exception, _
                    ByVal strSettingsIndexXML As String, ByVal strFileIndexXML As String) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String
        Dim strException As String

        ' Unlike the process-error message, the job name here goes in JOB, which is the node
        ' GetBackupStoppedByErrorNotification reads.
        cnvValues.Add(m_strNOD_JOBID, intJobID.ToString)
        cnvValues.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        cnvValues.Add("MON", CType(blnMonitored, String))
        cnvValues.Add("TIM", dteErrorTime.ToFileTime.ToString)
        cnvValues.Add("JOB", strJobName)

        'Build the error...
        strException = "Message=" + ex.Message + "||Full=" + ex.ToString
        ' ERR packs the exception into one string: "Message=", the message, "||Full=" and then
        ' ex.ToString, which adds the exception type and stack trace. For a message of "Disk
        ' full", the value starts "Message=Disk full||Full=". ex must not be Nothing, because its
        ' members are read without a check.
        cnvValues.Add("ERR", strException)
        ' The settings-index and file-index XML travel as the plain text of the SI and FI nodes.
        ' The reader treats both as optional and returns them unchanged.
        cnvValues.Add("SI", strSettingsIndexXML)
        cnvValues.Add("FI", strFileIndexXML)

        strReturn = CreateXML(EventTypes.BackupStoppedByErrorNotification, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' Reads the stopped-by-error message. The IDs, TIM, ERR and MON are required; JOB, SI and FI
    ''' default to empty strings when absent. ERR comes back as the combined "Message=...||Full=..."
    ''' text and is not split.
    ''' </summary>
    Friend Shared Function GetBackupStoppedByErrorNotification(ByVal strMsg As String) As BackupStoppedByErrorNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupStoppedByErrorNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intOperationID = CType(ndeTOP.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText, Integer)

        If IsNumeric(ndeTOP.SelectSingleNode("TIM").InnerText) Then
            recNotification.dteTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode("TIM").InnerText, Long))
        Else
            recNotification.dteTime = CType(ndeTOP.SelectSingleNode("TIM").InnerText, DateTime)
        End If

        recNotification.strError = ndeTOP.SelectSingleNode("ERR").InnerText

        If Not ndeTOP.SelectSingleNode("JOB") Is Nothing Then
            recNotification.strJobName = ndeTOP.SelectSingleNode("JOB").InnerText
        Else
            recNotification.strJobName = ""
        End If

        recNotification.blnMonitored = CType(ndeTOP.SelectSingleNode("MON").InnerText, Boolean)

        If Not ndeTOP.SelectSingleNode("SI") Is Nothing Then
            recNotification.strSettingsIndexXML = ndeTOP.SelectSingleNode("SI").InnerText
        Else
            recNotification.strSettingsIndexXML = ""
        End If

        If Not ndeTOP.SelectSingleNode("FI") Is Nothing Then
            recNotification.strFileIndexXML = ndeTOP.SelectSingleNode("FI").InnerText
        Else
            recNotification.strFileIndexXML = ""
        End If

        Return recNotification

    End Function

    ''' <summary>
    ''' A restore-start message carries the restore ID in RID and the start time in STI. The job
    ''' name goes under m_strNOD_NAME, the file count in FC and the total size in FS. The transfer
    ''' variant further down uses the same layout with a different event type.
    ''' </summary>
    Friend Shared Function CreateBackupRestoreInitiatedNotification(ByVal intJobID As Integer, ByVal intRestoreID As Integer, ByVal dteStartTime As Date, _
                                                                    ByVal strJobName As String, ByVal intFileCount As Integer, ByVal lngFileSize As Long) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String

        cnvValues.Add(m_strNOD_JOBID, intJobID.ToString)
        cnvValues.Add("RID", intRestoreID.ToString)
        cnvValues.Add("STI", dteStartTime.ToFileTime.ToString)
        cnvValues.Add(m_strNOD_NAME, strJobName)
        cnvValues.Add("FC", intFileCount.ToString)
        ' The size is written from a Long, so values beyond the Integer range survive the trip,
        ' and the reader converts FS back to Long.
        cnvValues.Add("FS", lngFileSize.ToString)

        strReturn = CreateXML(EventTypes.BackupRestoreInitiated, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' Every node is required here, including the job name, so a message that lacks RID, STI, the
    ''' name, FC or FS throws. FC text must fit in an Integer and FS text in a Long, or CType throws
    ''' OverflowException.
    ''' </summary>
    Friend Shared Function GetBackupRestoreInitiatedNotification(ByVal strMsg As String) As BackupRestoreInitiatedNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupRestoreInitiatedNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intRestoreID = CType(ndeTOP.SelectSingleNode("RID").InnerText, Integer)
        If IsNumeric(ndeTOP.SelectSingleNode("STI").InnerText) Then
            recNotification.dteStartTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode("STI").InnerText, Long))
        Else
            recNotification.dteStartTime = CType(ndeTOP.SelectSingleNode("STI").InnerText, DateTime)
        End If
        recNotification.strJobName = ndeTOP.SelectSingleNode(m_strNOD_NAME).InnerText
        recNotification.intFileCount = CType(ndeTOP.SelectSingleNode("FC").InnerText, Integer)
        recNotification.lngFileSize = CType(ndeTOP.SelectSingleNode("FS").InnerText, Long)

        Return recNotification

    End Function

    ''' <summary>
    ''' The restore-completed, stopped-by-user and stopped-by-error builders share one layout: job
    ''' ID, RID, end time and job name. Only the event type differs, plus an ERR node for errors.
    ''' The end time goes through ToFileTime and has the same date limits.
    ''' </summary>
    Friend Shared Function CreateBackupRestoreCompletedNotification(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intRestoreID As Integer, ByVal dteEndTime As Date) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String

        cnvValues.Add(m_strNOD_JOBID, intJobID.ToString)
        cnvValues.Add("RID", intRestoreID.ToString)
        cnvValues.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        cnvValues.Add(m_strNOD_NAME, strJobName)

        strReturn = CreateXML(EventTypes.BackupRestoreCompleted, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' The job name is optional on read even though the builder always writes it. The end time uses
    ''' the same numeric-or-date fallback as the other readers.
    ''' </summary>
    Friend Shared Function GetBackupRestoreCompletedNotification(ByVal strMsg As String) As BackupRestoreCompletedNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupRestoreCompletedNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intRestoreID = CType(ndeTOP.SelectSingleNode("RID").InnerText, Integer)

        If IsNumeric(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            recNotification.dteEndTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, Long))
        Else
            recNotification.dteEndTime = CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, DateTime)
        End If

        If Not ndeTOP.SelectSingleNode(m_strNOD_NAME) Is Nothing Then
            recNotification.strJobName = ndeTOP.SelectSingleNode(m_strNOD_NAME).InnerText
        Else
            recNotification.strJobName = ""
        End If

        Return recNotification

    End Function

    ''' <summary>
    ''' This message has the same nodes as the completed message, so only the EventTypes value
    ''' passed to CreateXML tells the two apart.
    ''' </summary>
    Friend Shared Function CreateBackupRestoreStoppedByUserNotification(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intRestoreID As Integer, ByVal dteEndTime As Date) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String

        cnvValues.Add(m_strNOD_JOBID, intJobID.ToString)
        cnvValues.Add("RID", intRestoreID.ToString)
        cnvValues.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        cnvValues.Add(m_strNOD_NAME, strJobName)

        strReturn = CreateXML(EventTypes.BackupRestoreStoppedByUser, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' Returns the completed-notification record type, so nothing in the result shows whether the
    ''' restore finished or was stopped by the user. The fields are read with the same rules as in
    ''' GetBackupRestoreCompletedNotification.
    ''' </summary>
    Friend Shared Function GetBackupRestoreStoppedByUserNotification(ByVal strMsg As String) As BackupRestoreCompletedNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupRestoreCompletedNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intRestoreID = CType(ndeTOP.SelectSingleNode("RID").InnerText, Integer)

        If IsNumeric(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            recNotification.dteEndTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, Long))
        Else
            recNotification.dteEndTime = CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, DateTime)
        End If

        If Not ndeTOP.SelectSingleNode(m_strNOD_NAME) Is Nothing Then
            recNotification.strJobName = ndeTOP.SelectSingleNode(m_strNOD_NAME).InnerText
        Else
            recNotification.strJobName = ""
        End If

        Return recNotification

    End Function

    ''' <summary>
    ''' The error text is written as given, unlike the backup stopped-by-error builder, which
    ''' composes ERR from an exception.
    ''' </summary>
    Friend Shared Function CreateBackupRestoreStoppedByErrorNotification(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intRestoreID As Integer, ByVal dteEndTime As Date, ByVal strError As String) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String

        cnvValues.Add(m_strNOD_JOBID, intJobID.ToString)
        cnvValues.Add("RID", intRestoreID.ToString)
        cnvValues.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        cnvValues.Add(m_strNOD_NAME, strJobName)
        cnvValues.Add("ERR", strError)

        strReturn = CreateXML(EventTypes.BackupRestoreStoppedByError, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' ERR is read without a check and must be present, while the job name is optional. The end
    ''' time uses the same numeric-or-date fallback.
    ''' </summary>
    Friend Shared Function GetBackupRestoreStoppedByErrorNotification(ByVal strMsg As String) As BackupRestoreStoppedByErrorNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupRestoreStoppedByErrorNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intRestoreID = CType(ndeTOP.SelectSingleNode("RID").InnerText, Integer)

        If IsNumeric(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            recNotification.dteEndTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, Long))
        Else
            recNotification.dteEndTime = CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, DateTime)
        End If

        If Not ndeTOP.SelectSingleNode(m_strNOD_NAME) Is Nothing Then
            recNotification.strJobName = ndeTOP.SelectSingleNode(m_strNOD_NAME).InnerText
        Else
            recNotification.strJobName = ""
        End If
        recNotification.strError = ndeTOP.SelectSingleNode("ERR").InnerText

        Return recNotification

    End Function

    ''' <summary>
    ''' Same layout as CreateBackupRestoreInitiatedNotification; only the EventTypes value marks
    ''' this as a transfer restore.
    ''' </summary>
    Friend Shared Function CreateTransferRestoreInitiatedNotification(ByVal intJobID As Integer, ByVal intRestoreID As Integer, ByVal dteStartTime As Date, _
                                                                       ByVal strJobName As String, ByVal intFileCount As Integer, ByVal lngFileSize As Long) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String

        cnvValues.Add(m_strNOD_JOBID, intJobID.ToString)
        cnvValues.Add("RID", intRestoreID.ToString)
        cnvValues.Add("STI", dteStartTime.ToFileTime.ToString)
        cnvValues.Add(m_strNOD_NAME, strJobName)
        cnvValues.Add("FC", intFileCount.ToString)
        cnvValues.Add("FS", lngFileSize.ToString)

        strReturn = CreateXML(EventTypes.TransferRestoreInitiated, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' Reuses the backup-restore record type and field rules, so all six nodes are required, just
    ''' as in GetBackupRestoreInitiatedNotification.
    ''' </summary>
    Friend Shared Function GetTransferRestoreInitiatedNotification(ByVal strMsg As String) As BackupRestoreInitiatedNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupRestoreInitiatedNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intRestoreID = CType(ndeTOP.SelectSingleNode("RID").InnerText, Integer)
        If IsNumeric(ndeTOP.SelectSingleNode("STI").InnerText) Then
            recNotification.dteStartTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode("STI").InnerText, Long))
        Else
            recNotification.dteStartTime = CType(ndeTOP.SelectSingleNode("STI").InnerText, DateTime)
        End If
        recNotification.strJobName = ndeTOP.SelectSingleNode(m_strNOD_NAME).InnerText
        recNotification.intFileCount = CType(ndeTOP.SelectSingleNode("FC").InnerText, Integer)
        recNotification.lngFileSize = CType(ndeTOP.SelectSingleNode("FS").InnerText, Long)

        Return recNotification

    End Function

    ''' <summary>
    ''' Same layout as the backup-restore completed builder, with the transfer event type.
    ''' </summary>
    Friend Shared Function CreateTransferRestoreCompletedNotification(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intRestoreID As Integer, ByVal dteEndTime As Date) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String

        cnvValues.Add(m_strNOD_JOBID, intJobID.ToString)
        cnvValues.Add("RID", intRestoreID.ToString)
        cnvValues.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        cnvValues.Add(m_strNOD_NAME, strJobName)

        strReturn = CreateXML(EventTypes.TransferRestoreCompleted, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' Returns the backup-restore completed record. A missing name becomes an empty string, while
    ''' the job ID, RID and end time are required.
    ''' </summary>
    Friend Shared Function GetTransferRestoreCompletedNotification(ByVal strMsg As String) As BackupRestoreCompletedNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupRestoreCompletedNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intRestoreID = CType(ndeTOP.SelectSingleNode("RID").InnerText, Integer)

        If IsNumeric(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            recNotification.dteEndTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, Long))
        Else
            recNotification.dteEndTime = CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, DateTime)
        End If

        If Not ndeTOP.SelectSingleNode(m_strNOD_NAME) Is Nothing Then
            recNotification.strJobName = ndeTOP.SelectSingleNode(m_strNOD_NAME).InnerText
        Else
            recNotification.strJobName = ""
        End If

        Return recNotification

    End Function

    ''' <summary>
    ''' Same nodes as the transfer-completed message, so the event type alone separates a user stop
    ''' from completion.
    ''' </summary>
    Friend Shared Function CreateTransferRestoreStoppedByUserNotification(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intRestoreID As Integer, ByVal dteEndTime As Date) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String

        cnvValues.Add(m_strNOD_JOBID, intJobID.ToString)
        cnvValues.Add("RID", intRestoreID.ToString)
        cnvValues.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        cnvValues.Add(m_strNOD_NAME, strJobName)

        strReturn = CreateXML(EventTypes.TransferRestoreStoppedByUser, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' Shares the completed record type with GetTransferRestoreCompletedNotification, so the
    ''' returned value does not show which of the two events it came from.
    ''' </summary>
    Friend Shared Function GetTransferRestoreStoppedByUserNotification(ByVal strMsg As String) As BackupRestoreCompletedNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupRestoreCompletedNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intRestoreID = CType(ndeTOP.SelectSingleNode("RID").InnerText, Integer)

        If IsNumeric(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            recNotification.dteEndTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, Long))
        Else
            recNotification.dteEndTime = CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, DateTime)
        End If

        If Not ndeTOP.SelectSingleNode(m_strNOD_NAME) Is Nothing Then
            recNotification.strJobName = ndeTOP.SelectSingleNode(m_strNOD_NAME).InnerText
        Else
            recNotification.strJobName = ""
        End If

        Return recNotification

    End Function

    ''' <summary>
    ''' Writes the caller's error text unchanged in ERR, next to the usual job ID, RID, end time and
    ''' name.
    ''' </summary>
    Friend Shared Function CreateTransferRestoreStoppedByErrorNotification(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intRestoreID As Integer, ByVal dteEndTime As Date, ByVal strError As String) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String

        cnvValues.Add(m_strNOD_JOBID, intJobID.ToString)
        cnvValues.Add("RID", intRestoreID.ToString)
        cnvValues.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        cnvValues.Add(m_strNOD_NAME, strJobName)
        cnvValues.Add("ERR", strError)

        strReturn = CreateXML(EventTypes.TransferRestoreStoppedByError, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' As in the backup-restore error reader, ERR is required and the job name is optional. The end
    ''' time is converted with the same fallback.
    ''' </summary>
    Friend Shared Function GetTransferRestoreStoppedByErrorNotification(ByVal strMsg As String) As BackupRestoreStoppedByErrorNotification

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recNotification As BackupRestoreStoppedByErrorNotification

        recNotification.intJobID = CType(ndeTOP.SelectSingleNode(m_strNOD_JOBID).InnerText, Integer)
        recNotification.intRestoreID = CType(ndeTOP.SelectSingleNode("RID").InnerText, Integer)

        If IsNumeric(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
            recNotification.dteEndTime = DateTime.FromFileTime(CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, Long))
        Else
            recNotification.dteEndTime = CType(ndeTOP.SelectSingleNode(m_strNOD_END_TIME).InnerText, DateTime)
        End If

        If Not ndeTOP.SelectSingleNode(m_strNOD_NAME) Is Nothing Then
            recNotification.strJobName = ndeTOP.SelectSingleNode(m_strNOD_NAME).InnerText
        Else
            recNotification.strJobName = ""
        End If
        recNotification.strError = ndeTOP.SelectSingleNode("ERR").InnerText

        Return recNotification

    End Function

    ''' <summary>
    ''' The request carries only the caller's function ID, under the m_strNOD_FUN_ID node.
    ''' </summary>
    Friend Shared Function CreateAllJobsRequest(ByVal strFunID As String) As String

        Dim docXML As XmlDocument = New XmlDocument
        Dim cnvValues As NodeNameAndValueCollection = New NodeNameAndValueCollection
        Dim strReturn As String

        cnvValues.Add(m_strNOD_FUN_ID, strFunID)

        strReturn = CreateXML(EventTypes.AllJobsRequest, cnvValues)

        Return strReturn

    End Function

    ''' <summary>
    ''' The function ID node is required, and its text is copied as-is, even when it is an empty
    ''' string.
    ''' </summary>
    Friend Shared Function GetAllJobsRequest(ByVal strMsg As String) As AllJobsRequest

        Dim ndeTOP As XmlNode = GetTopNode(strMsg)
        Dim recRequest As AllJobsRequest

        recRequest.strFunID = ndeTOP.SelectSingleNode(m_strNOD_FUN_ID).InnerText

        Return recRequest

    End Function

End Class
End Namespace
