' Converts backup and transfer notifications to and from XML message strings. Each Create function
' gathers named nodes in a NodeNameAndValueCollection and passes them to CreateXML with an event
' type. DS holds the backup-record DataSet serialized to XML text, MON holds the monitored flag,
' and EXM/EXF hold exception text. Each Get function reverses this: GetTopNode parses the string,
' the DS text is deserialized back into a DataSet, and the bp_* columns of its first row are
' copied into a notification object. The shared Encoder turns serialized bytes into DS text on the
' create side and turns DS text back into bytes on the read side, so both sides depend on the same
' encoding.
Imports System.Xml
Imports System.IO
Imports Dart.PowerTCP
Namespace ION_Engine
Partial Friend Class MessageTranslator

#Region " BackupStoppedByError "

    ''' <summary>
    ''' Rebuilds an error notification from a message string. Record fields come from the DS dataset
    ''' when it is present, Monitored comes from the optional MON node, and the error text comes
    ''' from EXM and EXF, which are read whether or not DS is empty.
    ''' </summary>
    Friend Shared Function GetBackupStoppedByErrorNotification2(ByVal strMsg As String) As BackupStoppedByErrorNotification2
        Dim topNode As XmlNode

        Dim blnReportedError As Boolean
        Dim blnDSExists As Boolean
        Dim retVal As BackupStoppedByErrorNotification2

        Dim byteBackupRecord() As Byte
        Dim msBR As MemoryStream
        Dim xsBR As System.Xml.Serialization.XmlSerializer

        Dim dsBR As DataSet
        Dim drBR As DataRow

        'Determine if the backup record dataset exists.
        'The messages that originate from the backup or monitor will always have a dataset.
        'The message originating from incoming connection will not have a dataset.

        topNode = GetTopNode(strMsg)
        ' The object is created before any parsing. When DS is empty, every record field keeps the
        ' type's default and only Monitored and the two error strings are filled in.
        retVal = New BackupStoppedByErrorNotification2

        ' The DS node must exist, or SelectSingleNode returns Nothing and InnerText throws
        ' NullReferenceException. Empty text means there is no record, which matches the creators
        ' writing "" when the dataset is Nothing or has no tables.
        blnDSExists = (topNode.SelectSingleNode("DS").InnerText <> "")

        If blnDSExists = True Then
            dsBR = New DataSet
            dsBR.RemotingFormat = SerializationFormat.Xml
            xsBR = New System.Xml.Serialization.XmlSerializer(dsBR.GetType())

            ' Reverses the creator's Encoder.GetString step. If the bytes were produced with a
            ' different encoding, the XmlSerializer below cannot read them.
            byteBackupRecord = Encoder.GetBytes(topNode.SelectSingleNode("DS").InnerText)
            msBR = New IO.MemoryStream(byteBackupRecord)

            ' XmlSerializer rebuilds the DataSet, including the schema it wrote, so the bp_*
            ' column names and types below come from the sender's table.
            dsBR = CType(xsBR.Deserialize(msBR), DataSet)
        Else
            dsBR = Nothing
        End If

        If dsBR IsNot Nothing Then
        ' Only the first row of the first table is read. The dataset needs at least one table with
        ' at least one row, otherwise indexing throws.
        drBR = dsBR.Tables(0).Rows(0)

        'Assign properties from incoming dataset
        retVal.BackupRecordID = CType(drBR("bp_id_pk"), Integer)
        retVal.BackupType = CType(drBR("bp_backup_type"), Integer)
        ' Columns that may be null are checked with IsNull and mapped to 0 or "". Every other
        ' column is cast directly, so a DBNull value in one of those throws InvalidCastException.
        If drBR.IsNull("bp_compressed_bytes") Then
            retVal.BytesCompressed = 0
        Else
            retVal.BytesCompressed = CType(drBR("bp_compressed_bytes"), Long)
        End If
        retVal.BytesProcessed = CType(drBR("bp_bytes_processed"), Long)
        ' The stored number is cast straight to the Dart PowerTCP Zip enumeration without a range
        ' check, so an undefined number becomes an unnamed enum value rather than an error.
        retVal.Compression = CType(drBR("bp_compression"), Zip.CompressionLevel)
        ' This parser casts bp_destination without a null check, so the column must hold a value
        ' here.
        retVal.Destination = CType(drBR("bp_destination"), String)
        If drBR.IsNull("bp_destination_station_id") Then
            retVal.DestinationStationID = 0
        Else
            retVal.DestinationStationID = CType(drBR("bp_destination_station_id"), Integer)
        End If
        retVal.Encryption = CType(drBR("bp_encryption"), Zip.Encryption)
        retVal.EndTime = CType(drBR("bp_end"), DateTime)
        retVal.Errors = CType(drBR("bp_errors"), Integer)
        If drBR.IsNull("bp_exchange_processed") Then
            retVal.ExchangeProcessed = 0
        Else
            retVal.ExchangeProcessed = CType(drBR("bp_exchange_processed"), Integer)
        End If
        retVal.FilesProcessed = CType(drBR("bp_files_processed"), Integer)
        retVal.FilesSkipped = CType(drBR("bp_files_skipped"), Integer)
        retVal.JobID = CType(drBR("bp_job_id_fk"), Integer)
        retVal.JobName = CType(drBR("bp_job_name"), String)
        retVal.JobType = CType(drBR("bp_job_type"), Integer)
        If drBR.IsNull("bp_message") Then
            retVal.Message = ""
        Else
            retVal.Message = CType(drBR("bp_message"), String)
        End If
        retVal.OutputType = CType(drBR("bp_output_type"), MessageTranslator.OutputFileTypes)
        ' The three parent fields are read only when bp_parent_backup_path is not null. In that
        ' case bp_parent_job_id and bp_parent_job_name must also be non-null. Otherwise all three
        ' keep their defaults.
        If drBR.IsNull("bp_parent_backup_path") = False Then
            retVal.ParentBackupPath = CType(drBR("bp_parent_backup_path"), String)
            retVal.ParentJobID = CType(drBR("bp_parent_job_id"), Integer)
            retVal.ParentJobName = CType(drBR("bp_parent_job_name"), String)
        End If
        If drBR.IsNull("bp_sql_processed") Then
            retVal.SQLProcessed = 0
        Else
            retVal.SQLProcessed = CType(drBR("bp_sql_processed"), Integer)
        End If
        retVal.StartedBy = CType(drBR("bp_started_by"), String)
        retVal.StartTime = CType(drBR("bp_start"), DateTime)
        retVal.Status = CType(drBR("bp_status"), Integer)
        retVal.TotalBytes = CType(drBR("bp_total_bytes"), Long)
        retVal.TotalFiles = CType(drBR("bp_total_files"), Integer)
        retVal.VerificationFailures = CType(drBR("bp_verification_failures"), Integer)
        retVal.VerifiedFiles = CType(drBR("bp_verified_files"), Integer)
        ' The bp_verified_bytes column is read only when the verified file count is positive. For
        ' example, VerifiedFiles 0 gives VerifiedBytes 0 without touching the column, so it may be
        ' null then. VerifiedFiles 4 requires the column to hold a number.
        If retVal.VerifiedFiles > 0 Then
            retVal.VerifiedBytes = CType(drBR("bp_verified_bytes"), Long)
        Else
            retVal.VerifiedBytes = 0
        End If
        drBR = Nothing
        End If

        'The MON node was introduced with version 1.6.  Prior versions default to monitored = false
        If topNode.SelectSingleNode("MON") Is Nothing Then
            retVal.Monitored = False
        Else
            ' The Create functions write Boolean.ToString, which is "True" or "False", and CType
            ' converts that back. Other non-numeric text throws InvalidCastException.
            retVal.Monitored = CType(topNode.SelectSingleNode("MON").InnerText, Boolean)
        End If

        'When the messages that originate from the BC or Monitor
        'The ERR may be "" or a string depending on if the backup was successful
        retVal.ErrorMessage = topNode.SelectSingleNode("EXM").InnerText
        retVal.FullError = topNode.SelectSingleNode("EXF").InnerText

        Return retVal

    End Function

#End Region

#Region " Transfer Stopped By User Notification "

    ''' <summary>
    ''' Builds a message carrying only DS (plus DSQ when empty) and MON. It has no EXM or EXF nodes,
    ''' so it must be read with GetTransferStoppedByUserNotification2 and not with an error parser,
    ''' which would fail on the missing nodes.
    ''' </summary>
    Friend Shared Function CreateTransferStoppedByUserNotification2(ByVal dsBR As DataSet, ByVal blnMonitored As Boolean) As String
        Dim xmlDoc As New XmlDocument
        Dim xsBR As System.Xml.Serialization.XmlSerializer
        Dim msBR As System.IO.Stream
        Dim convBR As System.Int32
        Dim byteBR() As Byte
        Dim strBR As String
        Dim nnv As New NodeNameAndValueCollection

        ' A dataset that is Nothing or has zero tables produces an empty DS and an empty DSQ. DSQ
        ' is written only in this branch, and none of the parsers here read it.
        If dsBR Is Nothing OrElse dsBR.Tables.Count = 0 Then
            nnv.Add("DS", "")
            nnv.Add("DSQ", "")
        Else
            xsBR = New System.Xml.Serialization.XmlSerializer(dsBR.GetType())
            dsBR.RemotingFormat = SerializationFormat.Xml

            msBR = New System.IO.MemoryStream
            ' Serializes the whole dataset, all tables and rows, although the parsers read only
            ' the first row of the first table.
            xsBR.Serialize(msBR, dsBR)

            ' Convert.ToInt32 throws OverflowException if the serialized stream is longer than
            ' Int32.MaxValue bytes, so that is the size limit for a dataset sent this way.
            convBR = System.Convert.ToInt32(msBR.Length)
            ReDim byteBR(convBR)
            ' Serialize leaves the stream position at the end. Without rewinding, Read would copy
            ' nothing and DS would hold only the zeroed buffer.
            msBR.Position = 0
            msBR.Read(byteBR, 0, convBR)
            msBR.Close()
            ' Decoding the bytes with Encoder lets the dataset travel as the inner text of the DS
            ' node. The parsers re-encode it with the same Encoder before deserializing.
            strBR = Encoder.GetString(byteBR)

            nnv.Add("DS", strBR)

        End If

        ' Writes "True" or "False", which the parsers convert back with CType.
        nnv.Add("MON", blnMonitored.ToString)

        ' Assigning to the function name sets the return value, and the function ends on the next
        ' line.
        CreateTransferStoppedByUserNotification2 = CreateXML(EventTypes.TransferStoppedByUserNotification2, nnv)

    End Function

#End Region

#Region " Backup Completed Notification "

    ''' <summary>
    ''' Reads the user-stopped transfer message. It returns the completed-notification type because
    ''' the message carries no exception nodes. The DS and MON handling is the same as in the error
    ''' parsers, with the same null and row requirements.
    ''' </summary>
    Friend Shared Function GetTransferStoppedByUserNotification2(ByVal strMsg As String) As BackupCompletedNotification2
        Dim topNode As XmlNode
        Dim blnReportedError As Boolean
        Dim blnDSExists As Boolean
        Dim BCRecord As BackupCompletedNotification2

        Dim byteBackupRecord() As Byte
        Dim msBR As MemoryStream
        Dim xsBR As System.Xml.Serialization.XmlSerializer

        Dim dsBR As DataSet
        Dim drBR As DataRow

        'Determine if the backup record dataset exists.
        'The messages that originate from the backup or monitor will always have a dataset.
        'The message originating from incoming connection will not have a dataset.

        topNode = GetTopNode(strMsg)
        BCRecord = New BackupCompletedNotification2

        ' An absent DS node throws here, just as in the error parser. An empty DS leaves every
        ' record field at its default.
        blnDSExists = (topNode.SelectSingleNode("DS").InnerText <> "")

        If blnDSExists = True Then
            dsBR = New DataSet
            dsBR.RemotingFormat = SerializationFormat.Xml
            xsBR = New System.Xml.Serialization.XmlSerializer(dsBR.GetType())

            byteBackupRecord = Encoder.GetBytes(topNode.SelectSingleNode("DS").InnerText)
            msBR = New IO.MemoryStream(byteBackupRecord)

            dsBR = CType(xsBR.Deserialize(msBR), DataSet)
        Else
            dsBR = Nothing
        End If

        If dsBR IsNot Nothing Then
        drBR = dsBR.Tables(0).Rows(0)

        'Assign properties from incoming dataset
        BCRecord.BackupRecordID = CType(drBR("bp_id_pk"), Integer)
        BCRecord.BackupType = CType(drBR("bp_backup_type"), Integer)
        If drBR.IsNull("bp_compressed_bytes") Then
            BCRecord.BytesCompressed = 0
        Else
            BCRecord.BytesCompressed = CType(drBR("bp_compressed_bytes"), Long)
        End If
        BCRecord.BytesProcessed = CType(drBR("bp_bytes_processed"), Long)
        BCRecord.Compression = CType(drBR("bp_compression"), Zip.CompressionLevel)
        BCRecord.Destination = CType(drBR("bp_destination"), String)
        If drBR.IsNull("bp_destination_station_id") Then
            BCRecord.DestinationStationID = 0
        Else
            BCRecord.DestinationStationID = CType(drBR("bp_destination_station_id"), Integer)
        End If
        BCRecord.Encryption = CType(drBR("bp_encryption"), Zip.Encryption)
        BCRecord.EndTime = CType(drBR("bp_end"), DateTime)
        BCRecord.Errors = CType(drBR("bp_errors"), Integer)
        If drBR.IsNull("bp_exchange_processed") Then
            BCRecord.ExchangeProcessed = 0
        Else
            BCRecord.ExchangeProcessed = CType(drBR("bp_exchange_processed"), Integer)
        End If
        BCRecord.FilesProcessed = CType(drBR("bp_files_processed"), Integer)
        BCRecord.FilesSkipped = CType(drBR("bp_files_skipped"), Integer)
        BCRecord.JobID = CType(drBR("bp_job_id_fk"), Integer)
        BCRecord.JobName = CType(drBR("bp_job_name"), String)
        BCRecord.JobType = CType(drBR("bp_job_type"), Integer)
        If drBR.IsNull("bp_message") Then
            BCRecord.Message = ""
        Else
            BCRecord.Message = CType(drBR("bp_message"), String)
        End If
        BCRecord.OutputType = CType(drBR("bp_output_type"), MessageTranslator.OutputFileTypes)
        ' As in the other parsers, bp_parent_job_id and bp_parent_job_name must be non-null
        ' whenever the parent path is set.
        If drBR.IsNull("bp_parent_backup_path") = False Then
            BCRecord.ParentBackupPath = CType(drBR("bp_parent_backup_path"), String)
            BCRecord.ParentJobID = CType(drBR("bp_parent_job_id"), Integer)
            BCRecord.ParentJobName = CType(drBR("bp_parent_job_name"), String)
        End If
        If drBR.IsNull("bp_sql_processed") Then
            BCRecord.SQLProcessed = 0
        Else
            BCRecord.SQLProcessed = CType(drBR("bp_sql_processed"), Integer)
        End If
        BCRecord.StartedBy = CType(drBR("bp_started_by"), String)
        BCRecord.StartTime = CType(drBR("bp_start"), DateTime)
        BCRecord.Status = CType(drBR("bp_status"), Integer)
        BCRecord.TotalBytes = CType(drBR("bp_total_bytes"), Long)
        BCRecord.TotalFiles = CType(drBR("bp_total_files"), Integer)
        BCRecord.VerificationFailures = CType(drBR("bp_verification_failures"), Integer)
        BCRecord.VerifiedFiles = CType(drBR("bp_verified_files"), Integer)
        ' The bp_verified_bytes column is consulted only for a positive verified count, so a
        ' record with no verified files may leave it null.
        If BCRecord.VerifiedFiles > 0 Then
            BCRecord.VerifiedBytes = CType(drBR("bp_verified_bytes"), Long)
        Else
            BCRecord.VerifiedBytes = 0
        End If
        drBR = Nothing
        End If

        'The MON node was introduced with version 1.6.  Prior versions default to monitored = false
        If topNode.SelectSingleNode("MON") Is Nothing Then
            BCRecord.Monitored = False
        Else
            BCRecord.Monitored = CType(topNode.SelectSingleNode("MON").InnerText, Boolean)
        End If

        'Return a (strongly typed) structure with all of the event information
        GetTransferStoppedByUserNotification2 = BCRecord

    End Function

#End Region


#Region " Transfer Stopped By Error "

    ''' <summary>
    ''' Builds the error message: the same DS and MON nodes as the user-stopped creator, plus EXM
    ''' and EXF taken from the exception. The ex argument must not be Nothing, because its Message
    ''' and ToString are read unconditionally.
    ''' </summary>
    Friend Shared Function CreateTransferStoppedByErrorNotification2(ByVal dsBR As DataSet, _
        ByVal ex As Exception, ByVal blnMonitored As Boolean) As String

        Dim xmlDoc As New XmlDocument
        Dim xsBR As System.Xml.Serialization.XmlSerializer
        Dim msBR As System.IO.Stream
        Dim convBR As System.Int32
        Dim byteBR() As Byte
        Dim strBR As String
        Dim nnv As New NodeNameAndValueCollection

        If dsBR Is Nothing OrElse dsBR.Tables.Count = 0 Then
            nnv.Add("DS", "")
            nnv.Add("DSQ", "")
        Else
            xsBR = New System.Xml.Serialization.XmlSerializer(dsBR.GetType())
            dsBR.RemotingFormat = SerializationFormat.Xml

            msBR = New System.IO.MemoryStream
            xsBR.Serialize(msBR, dsBR)

            convBR = System.Convert.ToInt32(msBR.Length)
            ReDim byteBR(convBR)
            msBR.Position = 0
            msBR.Read(byteBR, 0, convBR)
            msBR.Close()
            strBR = Encoder.GetString(byteBR)

            nnv.Add("DS", strBR)

        End If

        nnv.Add("MON", blnMonitored.ToString)
        ' EXM gets only the short message. EXF gets Exception.ToString, which also includes the
        ' exception type and stack trace, and the parser returns it as FullError.
        nnv.Add("EXM", ex.Message)
        nnv.Add("EXF", ex.ToString)

        Return CreateXML(EventTypes.TransferStoppedByErrorNotification2, nnv)

    End Function

#End Region

    ''' <summary>
    ''' Reads the message produced by CreateTransferStoppedByErrorNotification2. It matches
    ''' GetBackupStoppedByErrorNotification2 step for step except that a null bp_destination is
    ''' accepted here.
    ''' </summary>
    Friend Shared Function GetTransferStoppedByErrorNotification2(ByVal strMsg As String) As BackupStoppedByErrorNotification2
        Dim topNode As XmlNode

        Dim blnReportedError As Boolean
        Dim blnDSExists As Boolean
        Dim retVal As BackupStoppedByErrorNotification2

        Dim byteBackupRecord() As Byte
        Dim msBR As MemoryStream
        Dim xsBR As System.Xml.Serialization.XmlSerializer

        Dim dsBR As DataSet
        Dim drBR As DataRow

        'Determine if the backup record dataset exists.
        'The messages that originate from the backup or monitor will always have a dataset.
        'The message originating from incoming connection will not have a dataset.

        topNode = GetTopNode(strMsg)
        retVal = New BackupStoppedByErrorNotification2

        ' The DS node is always written by the creator, but it is empty when the sender had no
        ' dataset. Record fields then stay at their defaults while EXM and EXF are still read.
        blnDSExists = (topNode.SelectSingleNode("DS").InnerText <> "")

        If blnDSExists = True Then
            dsBR = New DataSet
            dsBR.RemotingFormat = SerializationFormat.Xml
            xsBR = New System.Xml.Serialization.XmlSerializer(dsBR.GetType())

            byteBackupRecord = Encoder.GetBytes(topNode.SelectSingleNode("DS").InnerText)
            msBR = New IO.MemoryStream(byteBackupRecord)

            dsBR = CType(xsBR.Deserialize(msBR), DataSet)
        Else
            dsBR = Nothing
        End If

        If dsBR IsNot Nothing Then
        drBR = dsBR.Tables(0).Rows(0)

        'Assign properties from incoming dataset
        retVal.BackupRecordID = CType(drBR("bp_id_pk"), Integer)
        retVal.BackupType = CType(drBR("bp_backup_type"), Integer)
        If drBR.IsNull("bp_compressed_bytes") Then
            retVal.BytesCompressed = 0
        Else
            retVal.BytesCompressed = CType(drBR("bp_compressed_bytes"), Long)
        End If
        retVal.BytesProcessed = CType(drBR("bp_bytes_processed"), Long)
        retVal.Compression = CType(drBR("bp_compression"), Zip.CompressionLevel)
        ' A null destination becomes "" here. The other parsers cast the column directly and
        ' require a value.
        If drBR.IsNull("bp_destination") Then
            retVal.Destination = ""
        Else
            retVal.Destination = CType(drBR("bp_destination"), String)
        End If
        If drBR.IsNull("bp_destination_station_id") Then
            retVal.DestinationStationID = 0
        Else
            retVal.DestinationStationID = CType(drBR("bp_destination_station_id"), Integer)
        End If
        retVal.Encryption = CType(drBR("bp_encryption"), Zip.Encryption)
        retVal.EndTime = CType(drBR("bp_end"), DateTime)
        retVal.Errors = CType(drBR("bp_errors"), Integer)
        If drBR.IsNull("bp_exchange_processed") Then
            retVal.ExchangeProcessed = 0
        Else
            retVal.ExchangeProcessed = CType(drBR("bp_exchange_processed"), Integer)
        End If
        retVal.FilesProcessed = CType(drBR("bp_files_processed"), Integer)
        retVal.FilesSkipped = CType(drBR("bp_files_skipped"), Integer)
        retVal.JobID = CType(drBR("bp_job_id_fk"), Integer)
        retVal.JobName = CType(drBR("bp_job_name"), String)
        retVal.JobType = CType(drBR("bp_job_type"), Integer)
        If drBR.IsNull("bp_message") Then
            retVal.Message = ""
        Else
            retVal.Message = CType(drBR("bp_message"), String)
        End If
        retVal.OutputType = CType(drBR("bp_output_type"), MessageTranslator.OutputFileTypes)
        If drBR.IsNull("bp_parent_backup_path") = False Then
            retVal.ParentBackupPath = CType(drBR("bp_parent_backup_path"), String)
            retVal.ParentJobID = CType(drBR("bp_parent_job_id"), Integer)
            retVal.ParentJobName = CType(drBR("bp_parent_job_name"), String)
        End If
        If drBR.IsNull("bp_sql_processed") Then
            retVal.SQLProcessed = 0
        Else
            retVal.SQLProcessed = CType(drBR("bp_sql_processed"), Integer)
        End If
        retVal.StartedBy = CType(drBR("bp_started_by"), String)
        retVal.StartTime = CType(drBR("bp_start"), DateTime)
        retVal.Status = CType(drBR("bp_status"), Integer)
        retVal.TotalBytes = CType(drBR("bp_total_bytes"), Long)
        retVal.TotalFiles = CType(drBR("bp_total_files"), Integer)
        retVal.VerificationFailures = CType(drBR("bp_verification_failures"), Integer)
        retVal.VerifiedFiles = CType(drBR("bp_verified_files"), Integer)
        If retVal.VerifiedFiles > 0 Then
            retVal.VerifiedBytes = CType(drBR("bp_verified_bytes"), Long)
        Else
            retVal.VerifiedBytes = 0
        End If
        drBR = Nothing
        End If

        'The MON node was introduced with version 1.6.  Prior versions default to monitored = false
        If topNode.SelectSingleNode("MON") Is Nothing Then
            retVal.Monitored = False
        Else
            retVal.Monitored = CType(topNode.SelectSingleNode("MON").InnerText, Boolean)
        End If

        'When the messages that originate from the BC or Monitor
        'The ERR may be "" or a string depending on if the backup was successful
        retVal.ErrorMessage = topNode.SelectSingleNode("EXM").InnerText
        retVal.FullError = topNode.SelectSingleNode("EXF").InnerText

        Return retVal

    End Function

#Region " Transfer Send Completed Notification "

    ''' <summary>
    ''' Uses the same DS, DSQ and MON layout as the user-stopped creator. The two messages differ
    ''' only in the event type passed to CreateXML.
    ''' </summary>
    Friend Shared Function CreateTransferSendCompletedNotification2(ByVal dsBR As DataSet, _
        ByVal blnMonitored As Boolean) As String

        Dim xmlDoc As New XmlDocument
        Dim xsBR As System.Xml.Serialization.XmlSerializer
        Dim msBR As System.IO.Stream
        Dim convBR As System.Int32
        Dim byteBR() As Byte
        Dim strBR As String
        Dim nnv As New NodeNameAndValueCollection

        If dsBR Is Nothing OrElse dsBR.Tables.Count = 0 Then
            nnv.Add("DS", "")
            nnv.Add("DSQ", "")
        Else
            xsBR = New System.Xml.Serialization.XmlSerializer(dsBR.GetType())
            dsBR.RemotingFormat = SerializationFormat.Xml

            msBR = New System.IO.MemoryStream
            xsBR.Serialize(msBR, dsBR)

            convBR = System.Convert.ToInt32(msBR.Length)
            ReDim byteBR(convBR)
            msBR.Position = 0
            msBR.Read(byteBR, 0, convBR)
            msBR.Close()
            strBR = Encoder.GetString(byteBR)

            nnv.Add("DS", strBR)

        End If

        nnv.Add("MON", blnMonitored.ToString)

        ' The payload is identical to the user-stopped message, so this event type is the only
        ' thing that tells the two messages apart.
        CreateTransferSendCompletedNotification2 = CreateXML(EventTypes.TransferSendCompleteNotification2, nnv)

    End Function

#End Region


    ''' <summary>
    ''' Parses a message from CreateTransferSendCompletedNotification2. DS must be present and, when
    ''' not empty, carry at least one table with one row.
    ''' </summary>
    Friend Shared Function GetTransferSendCompletedNotification2(ByVal strMsg As String) As BackupCompletedNotification2
        Dim topNode As XmlNode
        Dim blnReportedError As Boolean
        Dim blnDSExists As Boolean
        Dim BCRecord As BackupCompletedNotification2

        Dim byteBackupRecord() As Byte
        Dim msBR As MemoryStream
        Dim xsBR As System.Xml.Serialization.XmlSerializer

        Dim dsBR As DataSet
        Dim drBR As DataRow

        'Determine if the backup record dataset exists.
        'The messages that originate from the backup or monitor will always have a dataset.
        'The message originating from incoming connection will not have a dataset.

        topNode = GetTopNode(strMsg)
        BCRecord = New BackupCompletedNotification2

        ' This is the same DS presence test as in the other parsers. An empty DS yields a record
        ' whose fields all keep their defaults, with only Monitored possibly set.
        blnDSExists = (topNode.SelectSingleNode("DS").InnerText <> "")

        If blnDSExists = True Then
            dsBR = New DataSet
            dsBR.RemotingFormat = SerializationFormat.Xml
            xsBR = New System.Xml.Serialization.XmlSerializer(dsBR.GetType())

            byteBackupRecord = Encoder.GetBytes(topNode.SelectSingleNode("DS").InnerText)
            msBR = New IO.MemoryStream(byteBackupRecord)

            dsBR = CType(xsBR.Deserialize(msBR), DataSet)
        Else
            dsBR = Nothing
        End If

        If dsBR IsNot Nothing Then
        drBR = dsBR.Tables(0).Rows(0)

        'Assign properties from incoming dataset
        BCRecord.BackupRecordID = CType(drBR("bp_id_pk"), Integer)
        BCRecord.BackupType = CType(drBR("bp_backup_type"), Integer)
        If drBR.IsNull("bp_compressed_bytes") Then
            BCRecord.BytesCompressed = 0
        Else
            BCRecord.BytesCompressed = CType(drBR("bp_compressed_bytes"), Long)
        End If
        BCRecord.BytesProcessed = CType(drBR("bp_bytes_processed"), Long)
        BCRecord.Compression = CType(drBR("bp_compression"), Zip.CompressionLevel)
        BCRecord.Destination = CType(drBR("bp_destination"), String)
        If drBR.IsNull("bp_destination_station_id") Then
            BCRecord.DestinationStationID = 0
        Else
            BCRecord.DestinationStationID = CType(drBR("bp_destination_station_id"), Integer)
        End If
        BCRecord.Encryption = CType(drBR("bp_encryption"), Zip.Encryption)
        BCRecord.EndTime = CType(drBR("bp_end"), DateTime)
        BCRecord.Errors = CType(drBR("bp_errors"), Integer)
        If drBR.IsNull("bp_exchange_processed") Then
            BCRecord.ExchangeProcessed = 0
        Else
            BCRecord.ExchangeProcessed = CType(drBR("bp_exchange_processed"), Integer)
        End If
        BCRecord.FilesProcessed = CType(drBR("bp_files_processed"), Integer)
        BCRecord.FilesSkipped = CType(drBR("bp_files_skipped"), Integer)
        BCRecord.JobID = CType(drBR("bp_job_id_fk"), Integer)
        BCRecord.JobName = CType(drBR("bp_job_name"), String)
        BCRecord.JobType = CType(drBR("bp_job_type"), Integer)
        If drBR.IsNull("bp_message") Then
            BCRecord.Message = ""
        Else
            BCRecord.Message = CType(drBR("bp_message"), String)
        End If
        BCRecord.OutputType = CType(drBR("bp_output_type"), MessageTranslator.OutputFileTypes)
        ' When the parent path is set, the parent id and name columns must also be non-null, or
        ' their casts throw.
        If drBR.IsNull("bp_parent_backup_path") = False Then
            BCRecord.ParentBackupPath = CType(drBR("bp_parent_backup_path"), String)
            BCRecord.ParentJobID = CType(drBR("bp_parent_job_id"), Integer)
            BCRecord.ParentJobName = CType(drBR("bp_parent_job_name"), String)
        End If
        If drBR.IsNull("bp_sql_processed") Then
            BCRecord.SQLProcessed = 0
        Else
            BCRecord.SQLProcessed = CType(drBR("bp_sql_processed"), Integer)
        End If
        BCRecord.StartedBy = CType(drBR("bp_started_by"), String)
        BCRecord.StartTime = CType(drBR("bp_start"), DateTime)
        BCRecord.Status = CType(drBR("bp_status"), Integer)
        BCRecord.TotalBytes = CType(drBR("bp_total_bytes"), Long)
        BCRecord.TotalFiles = CType(drBR("bp_total_files"), Integer)
        BCRecord.VerificationFailures = CType(drBR("bp_verification_failures"), Integer)
        BCRecord.VerifiedFiles = CType(drBR("bp_verified_files"), Integer)
        If BCRecord.VerifiedFiles > 0 Then
            BCRecord.VerifiedBytes = CType(drBR("bp_verified_bytes"), Long)
        Else
            BCRecord.VerifiedBytes = 0
        End If
        drBR = Nothing
        End If

        'The MON node was introduced with version 1.6.  Prior versions default to monitored = false
        If topNode.SelectSingleNode("MON") Is Nothing Then
            BCRecord.Monitored = False
        Else
            BCRecord.Monitored = CType(topNode.SelectSingleNode("MON").InnerText, Boolean)
        End If

        'Return a (strongly typed) structure with all of the event information
        GetTransferSendCompletedNotification2 = BCRecord

    End Function

    ''' <summary>
    ''' Builds a flat message with no dataset: job id, operation id, end time, MON and JOB. It is
    ''' read by GetBackupCompletedNotification, which treats SI and FI as optional because this
    ''' message does not write them.
    ''' </summary>
    Friend Shared Function CreateBackupStoppedByUserNotification(ByVal intJobID As Integer, _
        ByVal strJobName As String, ByVal intOperationID As Integer, _
        ByVal dteEndTime As DateTime, ByVal blnMonitored As Boolean) As String
        Dim xmlDoc As New XmlDocument
        Dim nnv As New NodeNameAndValueCollection

        nnv.Add(m_strNOD_JOBID, intJobID.ToString)
        nnv.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        ' ToFileTime converts the local time to a UTC count of 100-nanosecond ticks as a Long. Its
        ' decimal text is what GetBackupCompletedNotification detects with IsNumeric and passes to
        ' FromFileTime.
        nnv.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        nnv.Add("MON", blnMonitored.ToString)
        nnv.Add("JOB", strJobName)

        ' The job name is written to the JOB node, which lets the reader fill in the name itself.
        CreateBackupStoppedByUserNotification = CreateXML(EventTypes.BackupStoppedByUserNotification, nnv)

    End Function

    ''' <summary>
    ''' Reads the flat format: the required job id, operation id and end-time nodes, plus the
    ''' optional MON, SI, FI and JOB nodes, each of which defaults when absent.
    ''' </summary>
    Friend Shared Function GetBackupCompletedNotification(ByVal strMsg As String) As BackupCompletedNotification
        Dim topNode As XmlNode
        Dim retVal As BackupCompletedNotification

        topNode = GetTopNode(strMsg)
        With retVal
            ' The InnerText strings are assigned to the fields through Visual Basic's implicit
            ' conversion. Non-numeric text in these nodes throws InvalidCastException, and a
            ' missing node throws NullReferenceException.
            .intJobID = topNode.SelectSingleNode(m_strNOD_JOBID).InnerText
            .intOperationID = topNode.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText

            ' Numeric text is taken as a Windows file time and converted back to local time with
            ' FromFileTime. Any other text goes through implicit date conversion, which covers end
            ' times sent as a formatted date.
            If IsNumeric(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
                .dteEndTime = _
                    DateTime.FromFileTime(topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText)
            Else
                .dteEndTime = topNode.SelectSingleNode(m_strNOD_END_TIME).InnerText
            End If

            'The MON node was introduced with version 1.6.  Prior versions default to monitored = false
            If topNode.SelectSingleNode("MON") Is Nothing Then
                .blnMonitored = False
            Else
                ' The text is converted implicitly to Boolean, so "True" and "False" from
                ' Boolean.ToString round-trip. Other non-numeric text throws.
                .blnMonitored = topNode.SelectSingleNode("MON").InnerText
            End If

            ' SI and FI are optional. Absence gives "" rather than Nothing, so callers can test
            ' for an empty string.
            If Not topNode.SelectSingleNode("SI") Is Nothing Then
                .strSettingsIndexXML = topNode.SelectSingleNode("SI").InnerText
            Else
                .strSettingsIndexXML = ""
            End If

            If Not topNode.SelectSingleNode("FI") Is Nothing Then
                .strFileIndexXML = topNode.SelectSingleNode("FI").InnerText
            Else
                .strFileIndexXML = ""
            End If

            'The JOB node was introduced with version 1.7.  Previous versions will have the calling
            'function assign the jobName variable.
            If Not topNode.SelectSingleNode("JOB") Is Nothing Then
                .strJobName = topNode.SelectSingleNode("JOB").InnerText
            Else
                .strJobName = ""
            End If
        End With

        ' When the JOB node is absent, strJobName is returned as "".
        Return retVal
    End Function

End Class
End Namespace
