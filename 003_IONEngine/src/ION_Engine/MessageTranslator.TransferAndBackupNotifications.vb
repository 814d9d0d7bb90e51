' Converts transfer and backup events to and from XML message strings. Each Create function puts
' node names and text values into a NodeNameAndValueCollection and passes them, with an event
' type, to CreateXML. Each Get function takes the top node from GetTopNode and reads the same
' nodes back into a notification value, so a node renamed or moved on one side must change on the
' other. Times are written as Windows file-time integers and read back with FromFileTime, with
' CDate as the fallback for non-numeric text. Backup-record DataSets go through XmlSerializer into
' the DS node, and CheckDataSetColumnTypes vets their declared column types before the text is
' deserialized. Option Strict Off lets Object results from Deserialize and DataRow indexing be
' assigned to typed members without casts.
Option Strict Off
Option Explicit On

Imports System.Xml
Imports System.IO

Namespace ION_Engine
Partial Friend Class MessageTranslator

    ''' <summary>
    ''' Reads an error-stop message. The job ID, operation ID, end time, ERR and MON nodes must all
    ''' exist, because InnerText is taken from SelectSingleNode with no Nothing check. JOB is
    ''' optional and becomes an empty string. The operation-ID node fills intBackupRecordID.
    ''' </summary>
    Friend Shared Function GetTransferStoppedByErrorNotification(ByVal strMsg As String) As TransferStoppedByErrorNotification
        Dim xnRoot As XmlNode = MessageTranslator.GetTopNode(strMsg)
        Dim res As TransferStoppedByErrorNotification
        With res
            .intJobID = CInt(xnRoot.SelectSingleNode(m_strNOD_JOBID).InnerText)
            .intBackupRecordID = CInt(xnRoot.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)
            ' The Create functions write times as ToFileTime integers, and FromFileTime turns them
            ' back into a local DateTime. Non-numeric text is treated as a formatted date and
            ' parsed by CDate under the current culture.
            If IsNumeric(xnRoot.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
                .dteTime = DateTime.FromFileTime(CLng(xnRoot.SelectSingleNode(m_strNOD_END_TIME).InnerText))
            Else
                .dteTime = CDate(xnRoot.SelectSingleNode(m_strNOD_END_TIME).InnerText)
            End If
            .strError = xnRoot.SelectSingleNode("ERR").InnerText
            ' CBool accepts the "True"/"False" text that Boolean.ToString writes on the creating
            ' side. Here MON is required, unlike the other readers in this class.
            .blnMonitored = CBool(xnRoot.SelectSingleNode("MON").InnerText)
            If Not xnRoot.SelectSingleNode("JOB") Is Nothing Then
                .strJobName = xnRoot.SelectSingleNode("JOB").InnerText
            Else
                .strJobName = ""
            End If
        End With

        Return res
    End Function


#Region "Transfer Receive Initiation Accepted"

    ''' <summary>
    ''' Builds the reply accepting a transfer receive: the operation ID plus the start time as a
    ''' file-time string. Both nodes are required by
    ''' GetTransferReceiveInitiatedAcceptedNotification.
    ''' </summary>
    Friend Shared Function CreateTransferReceiveInitiationAcceptedNotification( _
     ByVal intOperationID As Integer, _
     ByVal dteStartTime As DateTime) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection

        nnvc.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        nnvc.Add(m_strNOD_START_TIME, dteStartTime.ToFileTime.ToString)

        Dim res As String = MessageTranslator.CreateXML( _
            MessageTranslator.EventTypes.TransferReceiveInitiatedAccepted, _
            nnvc)
        Return res
    End Function

    Friend Shared Function GetTransferReceiveInitiatedAcceptedNotification(ByVal strMsg As String) _
     As TransferReceiveInitiatedAcceptedNotification

        Dim xnRoot As XmlNode = MessageTranslator.GetTopNode(strMsg)
        Dim res As TransferReceiveInitiatedAcceptedNotification

        With res
            .intOperationID = CInt(xnRoot.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)

            If IsNumeric(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText) Then
                .dteStartTime = DateTime.FromFileTime(CLng(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText))
            Else
                .dteStartTime = CDate(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText)
            End If

        End With

        Return res

    End Function


#End Region

#Region "Transfer Receive Initiated Denied"

    ''' <summary>
    ''' Same layout as the accepted reply plus an RSN node carrying the reason text. Only the event
    ''' type distinguishes the two messages.
    ''' </summary>
    Friend Shared Function CreateTransferReceiveInitiationDeniedNotification( _
        ByVal intOperationID As Integer, _
     ByVal dteStartTime As DateTime, _
     ByVal strReason As String) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection

        nnvc.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        nnvc.Add(m_strNOD_START_TIME, dteStartTime.ToFileTime.ToString)
        nnvc.Add("RSN", strReason)

        Dim res As String = MessageTranslator.CreateXML( _
            MessageTranslator.EventTypes.TransferReceiveInitiatedDenied, _
            nnvc)
        Return res
    End Function

    Friend Shared Function GetTransferReceiveInitiatedDeniedNotification(ByVal strMsg As String) _
     As TransferReceiveInitiatedDeniedNotification

        Dim xnRoot As XmlNode = MessageTranslator.GetTopNode(strMsg)
        Dim res As TransferReceiveInitiatedDeniedNotification

        With res
            .intOperationID = CInt(xnRoot.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)

            If IsNumeric(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText) Then
                .dteStartTime = DateTime.FromFileTime(CLng(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText))
            Else
                .dteStartTime = CDate(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText)
            End If

            ' RSN is required here. A message built by the accepted variant has no RSN node, so
            ' reading it with this function would throw a NullReferenceException.
            .strReason = xnRoot.SelectSingleNode("RSN").InnerText
        End With

        Return res

    End Function


#End Region

#Region "Transfer Receive Completed"

    ''' <summary>
    ''' Carries the job name, operation ID, the two index strings, the end time and the monitored
    ''' flag. No job ID is included, unlike the send and backup completion messages.
    ''' </summary>
    Friend Shared Function CreateTransferReceiveCompletedNotification( _
     ByVal strJobName As String, _
     ByVal intOperationID As Integer, _
     ByVal strSettingsIndexXML As String, _
     ByVal strFileIndexXML As String, _
     ByVal dteEndTime As DateTime, _
     ByVal blnMonitored As Boolean) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection
        nnvc.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        nnvc.Add("SI", strSettingsIndexXML)
        nnvc.Add("FI", strFileIndexXML)
        ' The end time goes under the start-time node name.
        ' GetTransferReceiveCompletedNotification reads it from that same node, so both sides must
        ' be changed together.
        nnvc.Add(m_strNOD_START_TIME, dteEndTime.ToFileTime.ToString)
        nnvc.Add("JOB", strJobName)
        nnvc.Add("MON", blnMonitored.ToString)

        Dim res As String = MessageTranslator.CreateXML( _
            MessageTranslator.EventTypes.TransferReceiveCompletedNotification, _
            nnvc)
        Return res
    End Function

    Friend Shared Function GetTransferReceiveCompletedNotification(ByVal strMsg As String) _
     As TransferReceiveCompletedNotification

        Dim xnRoot As XmlNode = MessageTranslator.GetTopNode(strMsg)
        Dim res As TransferReceiveCompletedNotification

        With res
            .intOperationID = CInt(xnRoot.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)

            ' Takes dteEndTime from the start-time node, matching where
            ' CreateTransferReceiveCompletedNotification writes it.
            If IsNumeric(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText) Then
                .dteEndTime = DateTime.FromFileTime(CLng(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText))
            Else
                .dteEndTime = CDate(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText)
            End If

            .strSettingsIndexXML = xnRoot.SelectSingleNode("SI").InnerText
            .strFileIndexXML = xnRoot.SelectSingleNode("FI").InnerText
            ' MON and JOB are tolerated when missing: a missing MON gives False and a missing JOB
            ' gives an empty name. SI and FI must be present.
            If xnRoot.SelectSingleNode("MON") Is Nothing Then
                .blnMonitored = False
            Else
                .blnMonitored = CBool(xnRoot.SelectSingleNode("MON").InnerText)
            End If
            If Not xnRoot.SelectSingleNode("JOB") Is Nothing Then
                .strJobName = xnRoot.SelectSingleNode("JOB").InnerText
            Else
                .strJobName = ""
            End If
        End With

        Return res

    End Function


#End Region

#Region "Transfer Send Initiated Notification"

    ''' <summary>
    ''' Send-side start notice made of the job ID, operation ID, file-time start and monitored flag.
    ''' </summary>
    Friend Shared Function CreateTransferSendInitiatedNotification(ByVal intJobID As Integer, _
     ByVal intOperationID As Integer, _
     ByVal dteStartTime As DateTime, _
     ByVal blnMonitored As Boolean) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection

        nnvc.Add(m_strNOD_JOBID, intJobID.ToString)
        nnvc.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        nnvc.Add(m_strNOD_START_TIME, dteStartTime.ToFileTime.ToString)
        nnvc.Add("MON", blnMonitored.ToString)

        Dim res As String = MessageTranslator.CreateXML( _
            MessageTranslator.EventTypes.TransferSendInitiatedNotification, _
            nnvc)
        Return res
    End Function

    Friend Shared Function GetTransferSendInitiatedNotification(ByVal strMsg As String) _
     As TransferSendInitiatedNotification

        Dim xnRoot As XmlNode = MessageTranslator.GetTopNode(strMsg)
        Dim res As TransferSendInitiatedNotification
        With res
            .intJobID = CInt(xnRoot.SelectSingleNode(m_strNOD_JOBID).InnerText)
            .intOperationID = CInt(xnRoot.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)
            If IsNumeric(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText) Then
                .dteStartTime = DateTime.FromFileTime(CLng(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText))
            Else
                .dteStartTime = CDate(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText)
            End If
            ' Unlike GetTransferStoppedByErrorNotification, a missing MON node is accepted here
            ' and read as False.
            If xnRoot.SelectSingleNode("MON") Is Nothing Then
                .blnMonitored = False
            Else
                .blnMonitored = CBool(xnRoot.SelectSingleNode("MON").InnerText)
            End If

        End With
        Return res

    End Function


#End Region

#Region "Transfer Send Completed Notification"

    Friend Shared Function CreateTransferSendCompletedNotification( _
     ByVal intJobID As Integer, _
     ByVal strJobName As String, _
     ByVal intOperationID As Integer, _
     ByVal strSettingsIndexXML As String, _
     ByVal strFileIndexXML As String, _
     ByVal dteEndTime As DateTime, _
     ByVal blnMonitored As Boolean) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection
        nnvc.Add(m_strNOD_JOBID, intJobID.ToString)
        nnvc.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        ' Send completion puts its end time under the end-time node, unlike the receive-completed
        ' message. Its reader therefore looks at the end-time node.
        nnvc.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        nnvc.Add("SI", strSettingsIndexXML)
        nnvc.Add("FI", strFileIndexXML)
        nnvc.Add("JOB", strJobName)
        nnvc.Add("MON", blnMonitored.ToString)

        Dim res As String = MessageTranslator.CreateXML( _
            MessageTranslator.EventTypes.TransferSendCompleteNotification, _
         nnvc)
        Return res
    End Function

    Friend Shared Function GetTransferSendCompletedNotification(ByVal strMsg As String) _
     As TransferSendCompletedNotification

        Dim xnRoot As XmlNode = MessageTranslator.GetTopNode(strMsg)
        Dim res As TransferSendCompletedNotification
        With res
            .intJobID = CInt(xnRoot.SelectSingleNode(m_strNOD_JOBID).InnerText)
            .intOperationID = CInt(xnRoot.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)

            If IsNumeric(xnRoot.SelectSingleNode(m_strNOD_END_TIME).InnerText) Then
                .dteEndTime = DateTime.FromFileTime(CLng(xnRoot.SelectSingleNode(m_strNOD_END_TIME).InnerText))
            Else
                .dteEndTime = CDate(xnRoot.SelectSingleNode(m_strNOD_END_TIME).InnerText)
            End If

            .strSettingsIndexXML = xnRoot.SelectSingleNode("SI").InnerText
            .strFileIndexXML = xnRoot.SelectSingleNode("FI").InnerText

            If xnRoot.SelectSingleNode("MON") Is Nothing Then
                .blnMonitored = False
            Else
                .blnMonitored = CBool(xnRoot.SelectSingleNode("MON").InnerText)
            End If

            If Not xnRoot.SelectSingleNode("JOB") Is Nothing Then
                .strJobName = xnRoot.SelectSingleNode("JOB").InnerText
            Else
                .strJobName = ""
            End If

        End With
        Return res
    End Function


#End Region

#Region "BackupInitiatedNotifcation"

    ''' <summary>
    ''' Backup start notice. Unlike the send start notice, it carries the job name and has no
    ''' monitored flag.
    ''' </summary>
    Friend Shared Function CreateBackupInitiatedNotifcation(ByVal intJobID As Integer, _
     ByVal strJobName As String, _
     ByVal intOperationID As Integer, _
     ByVal dteStartTime As DateTime) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection

        nnvc.Add(m_strNOD_JOBID, intJobID.ToString)
        nnvc.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        nnvc.Add(m_strNOD_START_TIME, dteStartTime.ToFileTime.ToString)
        nnvc.Add("JOB", strJobName)

        Dim res As String = MessageTranslator.CreateXML( _
            MessageTranslator.EventTypes.BackupInitiatedNotification, _
            nnvc)

        Return res
    End Function

    Friend Shared Function GetBackupInitiatedNotification(ByVal strMsg As String) As BackupInitiatedNotification

        Dim xnRoot As XmlNode = MessageTranslator.GetTopNode(strMsg)
        Dim res As BackupInitiatedNotification

        With res
            .intJobID = CInt(xnRoot.SelectSingleNode(m_strNOD_JOBID).InnerText)
            .intOperationID = CInt(xnRoot.SelectSingleNode(m_strNOD_OPERATION_ID).InnerText)

            If IsNumeric(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText) Then
                .dteStartTime = DateTime.FromFileTime(CLng(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText))
            Else
                .dteStartTime = CDate(xnRoot.SelectSingleNode(m_strNOD_START_TIME).InnerText)
            End If

            ' JOB may be absent in incoming messages; the name then defaults to an empty string.
            If Not xnRoot.SelectSingleNode("JOB") Is Nothing Then
                .strJobName = xnRoot.SelectSingleNode("JOB").InnerText
            Else
                .strJobName = ""
            End If

        End With
        Return res

    End Function


#End Region

#Region "BackupInitiatedReply"

    ''' <summary>
    ''' Reply carrying a function identifier and message text, each under its own node, with the
    ''' BackupInitiatedReply event type.
    ''' </summary>
    Friend Shared Function CreateBackupInitiatedReply(ByVal strFunID As String, _
     ByVal strMsg As String) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection

        nnvc.Add(m_strNOD_FUN_ID, strFunID)
        nnvc.Add(m_strNOD_MESSAGE, strMsg)

        Dim res As String = MessageTranslator.CreateXML(MessageTranslator.EventTypes.BackupInitiatedReply, nnvc)
        Return res
    End Function

#End Region

#Region "Backup Completed Reply"

    ''' <summary>
    ''' Wraps strMsg under the message node with the BackupCompletedReply event type.
    ''' </summary>
    Friend Shared Function CreateBackupCompletedReply(ByVal strMsg As String, _
     ByVal intTransmissionID As Integer) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection

        nnvc.Add(m_strNOD_MESSAGE, strMsg)
        Dim res As String = MessageTranslator.CreateXML(MessageTranslator.EventTypes.BackupCompletedReply, nnvc)
        Return res
    End Function

#End Region

#Region "BackupStoppedByUserReply"

    ''' <summary>
    ''' Same single message node as the completed reply, tagged with the BackupStoppedByUserReply
    ''' event type.
    ''' </summary>
    Friend Shared Function CreateBackupStoppedByUserReply(ByVal strMsg As String) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection

        nnvc.Add(m_strNOD_MESSAGE, strMsg)
        Dim res As String = MessageTranslator.CreateXML(MessageTranslator.EventTypes.BackupStoppedByUserReply, nnvc)
        Return res
    End Function

#End Region

#Region "Backup Completed Notification"

    ''' <summary>
    ''' Field-by-field completion notice. This contrasts with CreateBackupCompletedNotification2,
    ''' which ships the whole backup-record DataSet instead of individual fields.
    ''' </summary>
    Friend Shared Function CreateBackupCompletedNotification( _
     ByVal intJobID As Integer, _
     ByVal strJobName As String, _
     ByVal intOperationID As Integer, _
     ByVal strSettingsIndexXML As String, _
     ByVal strFileIndexXML As String, _
     ByVal dteEndTime As DateTime, _
     ByVal blnMonitored As Boolean) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection
        nnvc.Add(m_strNOD_JOBID, intJobID.ToString)
        nnvc.Add(m_strNOD_OPERATION_ID, intOperationID.ToString)
        nnvc.Add(m_strNOD_END_TIME, dteEndTime.ToFileTime.ToString)
        nnvc.Add("JOB", strJobName)
        nnvc.Add("SI", strSettingsIndexXML)
        nnvc.Add("FI", strFileIndexXML)
        nnvc.Add("MON", blnMonitored.ToString)

        Dim res As String = MessageTranslator.CreateXML( _
         MessageTranslator.EventTypes.BackupCompletedNotification, _
         nnvc)

        Return res
    End Function

    ''' <summary>
    ''' Serializes the backup-record DataSet into the DS node. A Nothing DataSet, or one with no
    ''' tables, yields an empty DS plus an empty DSQ node. GetBackupStoppedByUserNotification2
    ''' treats an empty DS as "no record".
    ''' </summary>
    Friend Shared Function CreateBackupCompletedNotification2(ByVal dsBR As DataSet, _
        ByVal blnMonitored As Boolean) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection

        If dsBR Is Nothing OrElse dsBR.Tables.Count = 0 Then
            nnvc.Add("DS", "")
            nnvc.Add("DSQ", "")
        Else
            Dim s As System.Xml.Serialization.XmlSerializer
            ' The serializer is built from the runtime type, so a DataSet subclass is written as
            ' that subclass.
            s = New System.Xml.Serialization.XmlSerializer(dsBR.GetType())

            dsBR.RemotingFormat = SerializationFormat.Xml
            Dim stream As Stream = New MemoryStream

            ' Serialize leaves the position at the end. Rewinding to 0 lets the following Read
            ' copy the whole buffer.
            s.Serialize(stream, dsBR)
            Dim length As Integer
            length = Convert.ToInt32(stream.Length())
            ' VB arrays are declared by upper bound, so length - 1 gives exactly length bytes. For
            ' example, a 2048-byte stream gives data(2047), which holds 2048 elements. An empty
            ' stream gives data(-1), an empty array.
            Dim data(length - 1) As Byte
            stream.Position = 0
            stream.Read(data, 0, length)
            stream.Close()

            ' Encoder turns the bytes into the DS text. The reader converts the text back with
            ' Encoder.GetBytes, so both sides depend on the same Encoder.
            Dim strDS As String = Encoder.GetString(data)
            nnvc.Add("DS", strDS)
        End If

        ' MON is added after the If in both branches, so it is present even when DS is empty.
        nnvc.Add("MON", blnMonitored.ToString)

        Dim res As String = MessageTranslator.CreateXML( _
         MessageTranslator.EventTypes.BackupCompletedNotification2, _
         nnvc)

        Return res
    End Function

    ''' <summary>
    ''' Uses the same DataSet packing as CreateBackupCompletedNotification2, tagged with the
    ''' BackupStoppedByUserNotification2 event type. GetBackupStoppedByUserNotification2 reads it.
    ''' </summary>
    Friend Shared Function CreateBackupStoppedByUserNotification2(ByVal dsBR As DataSet, _
     ByVal blnMonitored As Boolean) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection

        If dsBR Is Nothing OrElse dsBR.Tables.Count = 0 Then
            nnvc.Add("DS", "")
            nnvc.Add("DSQ", "")
        Else
            Dim s As System.Xml.Serialization.XmlSerializer
            s = New System.Xml.Serialization.XmlSerializer(dsBR.GetType())

            dsBR.RemotingFormat = SerializationFormat.Xml
            Dim stream As Stream = New MemoryStream

            s.Serialize(stream, dsBR)
            Dim length As Integer
            length = Convert.ToInt32(stream.Length())
            Dim data(length - 1) As Byte
            stream.Position = 0
            stream.Read(data, 0, length)
            stream.Close()

            Dim strDS As String = Encoder.GetString(data)
            nnvc.Add("DS", strDS)
        End If

        nnvc.Add("MON", blnMonitored.ToString)

        Dim res As String = MessageTranslator.CreateXML( _
         MessageTranslator.EventTypes.BackupStoppedByUserNotification2, _
         nnvc)

        Return res
    End Function

    ''' <summary>
    ''' Returns a BackupCompletedNotification2 value filled from the first row of the DS payload's
    ''' first table, then sets Monitored. An empty DS skips the row mapping entirely, leaving every
    ''' record member at its default.
    ''' </summary>
    Friend Shared Function GetBackupStoppedByUserNotification2(ByVal strMsg As String) _
     As BackupCompletedNotification2


        Dim xnRoot As XmlNode = MessageTranslator.GetTopNode(strMsg)
        Dim res As BackupCompletedNotification2
        Dim ds As DataSet
        ' The DS node itself must exist; only its text may be empty.
        If xnRoot.SelectSingleNode("DS").InnerText <> "" Then
            ds = New DataSet
            ds.RemotingFormat = SerializationFormat.Xml
            Dim s As System.Xml.Serialization.XmlSerializer
            s = New System.Xml.Serialization.XmlSerializer(ds.GetType())

            ' The type check runs before any bytes reach Deserialize. A declared column or
            ' instance type outside the allowed set raises InvalidOperationException, and nothing
            ' is deserialized.
            MessageTranslator.CheckDataSetColumnTypes(xnRoot.SelectSingleNode("DS").InnerText)
            Dim data() As Byte = Encoder.GetBytes(xnRoot.SelectSingleNode("DS").InnerText)
            Dim stream As Stream = New MemoryStream(data)
            ' Deserialize returns Object. With Option Strict Off, it is converted implicitly to
            ' DataSet.
            ds = s.Deserialize(stream)

        Else
            ds = Nothing
        End If
        If ds IsNot Nothing Then
        ' Requires at least one table with at least one row. Only Rows(0) of Tables(0) is mapped.
        Dim drBR As DataRow = ds.Tables(0).Rows(0)

        With res
            ' Each drBR(...) value is an Object converted implicitly to the member's type. Columns
            ' read without an IsNull check must not hold DBNull, or the conversion throws.
            .BackupRecordID = drBR("bp_id_pk")
            .BackupType = drBR("bp_backup_type")

            ' Nullable counters map DBNull to 0, and bp_message maps DBNull to an empty string, so
            ' those members never fail on a null column.
            If drBR.IsNull("bp_compressed_bytes") Then
                .BytesCompressed = 0
            Else
                .BytesCompressed = drBR("bp_compressed_bytes")
            End If

            .BytesProcessed = drBR("bp_bytes_processed")
            .Compression = drBR("bp_compression")
            .Destination = drBR("bp_destination")
            If drBR.IsNull("bp_destination_station_id") Then
                .DestinationStationID = 0
            Else
                .DestinationStationID = drBR("bp_destination_station_id")
            End If

            .Encryption = drBR("bp_encryption")
            .EndTime = drBR("bp_end")
            .Errors = drBR("bp_errors")
            If drBR.IsNull("bp_exchange_processed") Then
                .ExchangeProcessed = 0
            Else
                .ExchangeProcessed = drBR("bp_exchange_processed")
            End If
            .FilesProcessed = drBR("bp_files_processed")
            .FilesSkipped = drBR("bp_files_skipped")
            .JobID = drBR("bp_job_id_fk")
            .JobName = drBR("bp_job_name")
            .JobType = drBR("bp_job_type")
            If drBR.IsNull("bp_message") Then
                .Message = ""
            Else
                .Message = drBR("bp_message")
            End If

            .OutputType = drBR("bp_output_type")
            ' The three parent members are set together, and only when the parent path is
            ' non-null. Otherwise they keep their defaults. When the path is present, the parent
            ' job ID and name must also be non-null.
            If Not drBR.IsNull("bp_parent_backup_path") Then
                .ParentBackupPath = drBR("bp_parent_backup_path")
                .ParentJobID = drBR("bp_parent_job_id")
                .ParentJobName = drBR("bp_parent_job_name")
            End If

            If drBR.IsNull("bp_sql_processed") Then
                .SQLProcessed = 0
            Else
                .SQLProcessed = drBR("bp_sql_processed")
            End If
            .StartedBy = drBR("bp_started_by")
            .StartTime = drBR("bp_start")
            .Status = drBR("bp_status")

            .TotalBytes = drBR("bp_total_bytes")
            .TotalFiles = drBR("bp_total_files")
            .VerificationFailures = drBR("bp_verification_failures")
            .VerifiedFiles = drBR("bp_verified_files")
            ' Verified bytes are read only when at least one file was verified. For example,
            ' VerifiedFiles = 0 gives VerifiedBytes = 0 whatever the column holds.
            If .VerifiedFiles > 0 Then
                .VerifiedBytes = drBR("bp_verified_bytes")
            Else
                .VerifiedBytes = 0
            End If

        End With
        drBR = Nothing
        End If

        ' Monitored is set outside the DataSet branch, so it is filled even when DS was empty.
        If xnRoot.SelectSingleNode("MON") Is Nothing Then
            res.Monitored = False
        Else
            res.Monitored = CBool(xnRoot.SelectSingleNode("MON").InnerText)
        End If

        Return res

    End Function

#End Region

    ''' <summary>
    ''' Scans the serialized DataSet XML for every msdata:DataType and msdata:InstanceType
    ''' attribute. It throws unless each one names a listed primitive, string, time, Guid or array
    ''' type (with mscorlib or no assembly) or a System.Data.SqlTypes type (with System.Data or no
    ''' assembly). XML without such attributes passes silently.
    ''' </summary>
    Private Shared Sub CheckDataSetColumnTypes(ByVal strXml As String)
        Dim strValueTypes() As String = New String() { _
            "System.Boolean", "System.Char", "System.SByte", "System.Byte", _
            "System.Int16", "System.UInt16", "System.Int32", "System.UInt32", _
            "System.Int64", "System.UInt64", "System.Single", "System.Double", _
            "System.Decimal", "System.DateTime", "System.DateTimeOffset", _
            "System.TimeSpan", "System.String", "System.Guid", _
            "System.Byte[]", "System.Char[]"}

        Dim xmlDS As New XmlDocument
        ' With XmlResolver set to Nothing, LoadXml does not fetch external DTDs or entities
        ' referenced by the text.
        xmlDS.XmlResolver = Nothing
        xmlDS.LoadXml(strXml)
        Dim nsm As New XmlNamespaceManager(xmlDS.NameTable)
        ' Binds the msdata prefix to the namespace that DataSet schemas use for these attributes,
        ' so the XPath below can match them.
        nsm.AddNamespace("msdata", "urn:schemas-microsoft-com:xml-msdata")

        For Each xa As XmlNode In xmlDS.SelectNodes("//@msdata:DataType | //@msdata:InstanceType", nsm)
            ' Values are type names optionally followed by an assembly name. For example,
            ' "System.Int32, mscorlib" splits into System.Int32 and mscorlib and passes, while
            ' "System.Int32, OtherLib" is rejected. Only the first two comma parts are examined.
            Dim strParts() As String = xa.Value.Split(","c)
            Dim strTypeName As String = strParts(0).Trim()
            Dim strAssembly As String = If(strParts.Length > 1, strParts(1).Trim(), "")
            Dim blnAllowed As Boolean
            ' SqlTypes are accepted by case-sensitive namespace prefix rather than from the list,
            ' so any type in that namespace passes when the assembly is System.Data or omitted.
            If strTypeName.StartsWith("System.Data.SqlTypes.", StringComparison.Ordinal) Then
                blnAllowed = (strAssembly = "" OrElse strAssembly = "System.Data")
            Else
                ' Array.IndexOf compares exactly, so any difference in casing or spacing in the
                ' type name leads to rejection.
                blnAllowed = Array.IndexOf(strValueTypes, strTypeName) >= 0 _
                    AndAlso (strAssembly = "" OrElse strAssembly = "mscorlib")
            End If
            If Not blnAllowed Then
                Throw New InvalidOperationException("Unsupported column type in data set: " & strTypeName)
            End If
        Next
    End Sub

#Region "BackupStoppedByErrorNotification"

    ''' <summary>
    ''' Packs the DataSet the same way as CreateBackupCompletedNotification2, then appends the
    ''' monitored flag and the exception.
    ''' </summary>
    Friend Shared Function CreateBackupStoppedByErrorNotification2( _
        ByVal dsBR As DataSet, _
        ByVal ex As Exception, _
        ByVal blnMonitored As Boolean) As String

        Dim xmldoc As New XmlDocument
        Dim nnvc As New NodeNameAndValueCollection

        If dsBR Is Nothing OrElse dsBR.Tables.Count = 0 Then
            nnvc.Add("DS", "")
            nnvc.Add("DSQ", "")
        Else
            Dim s As System.Xml.Serialization.XmlSerializer
            s = New System.Xml.Serialization.XmlSerializer(dsBR.GetType())

            dsBR.RemotingFormat = SerializationFormat.Xml
            Dim stream As Stream = New MemoryStream

            s.Serialize(stream, dsBR)
            Dim length As Integer
            length = Convert.ToInt32(stream.Length())
            Dim data(length - 1) As Byte
            stream.Position = 0
            stream.Read(data, 0, length)
            stream.Close()

            Dim strDS As String = Encoder.GetString(data)
            nnvc.Add("DS", strDS)
        End If

        nnvc.Add("MON", blnMonitored.ToString)
        ' ex is dereferenced without a check, so it must not be Nothing. EXM holds only Message,
        ' while EXF holds ToString, which also includes the exception type, inner exceptions and
        ' the stack trace.
        nnvc.Add("EXM", ex.Message)
        nnvc.Add("EXF", ex.ToString)

        Dim res As String = MessageTranslator.CreateXML( _
         MessageTranslator.EventTypes.BackupStoppedByErrorNotification2, _
         nnvc)

        Return res
    End Function

#End Region

End Class
End Namespace
