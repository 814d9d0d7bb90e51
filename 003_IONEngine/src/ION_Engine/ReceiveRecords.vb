' Holds one receive operation per row of the receive_records table: its remote station and backup
' record, timing, status, file and byte counters, and compression, encryption and output settings.
' Lookups by station and backup record, by status, or by not-yet-purged fill the inherited
' DataTable and make its first row CurrentRow. Every column property reads and writes that row.
' Two values live only in memory: the current file progress and a remote station name fetched
' through StoredStations. The display query and the bulk status update work on the table directly
' and leave CurrentRow alone.
Imports Dart.PowerTCP.Zip

Namespace ION_Engine
Public Class ReceiveRecords
	Inherits BaseObj

#Region "New & Declarations"
    ''' <summary>
    ''' Cache behind RemoteStationName, written only inside that getter.
    ''' </summary>
    Private m_strRemoteStationName As String = ""
    ''' <summary>
    ''' Has no column and is not in the field list, so it is never saved, and each new instance
    ''' starts at 0.
    ''' </summary>
    Private m_intCurrentFileProgress As Integer = 0
	Private Const m_strTABLE_NAME As String = "receive_records"
		Private Const m_strFLD_ID As String = "ro_id_pk"
		Private Const m_strFLD_REMOTE_STATION_ID As String = "ro_remote_station_id"
		Private Const m_strFLD_BACKUP_RECORD_ID As String = "ro_backup_record_id"
		Private Const m_strFLD_IP_ADDRESS As String = "ro_ip_address"
		Private Const m_strFLD_LOCATION As String = "ro_location"
		Private Const m_strFLD_START As String = "ro_start"
		Private Const m_strFLD_END As String = "ro_end"
		Private Const m_strFLD_STATUS As String = "ro_status"
		Private Const m_strFLD_PURGED As String = "ro_purged"
		Private Const m_strFLD_JOB_ID As String = "ro_job_id"
		Private Const m_strFLD_JOB_NAME As String = "ro_job_name"
		Private Const m_strFLD_MESSAGE As String = "ro_message"
		Private Const m_strFLD_TRANSFER_TYPE As String = "ro_transfer_type"
		Private Const m_strFLD_TOTAL_FILES As String = "ro_total_files"
		Private Const m_strFLD_TOTAL_BYTES As String = "ro_total_bytes"
		Private Const m_strFLD_FILES_PROCESSED As String = "ro_files_processed"
		Private Const m_strFLD_FILES_SKIPPED As String = "ro_files_skipped"
		Private Const m_strFLD_ERRORS As String = "ro_errors"
		Private Const m_strFLD_BYTES_PROCESSED As String = "ro_bytes_processed"
		Private Const m_strFLD_COMPRESSED_BYTES As String = "ro_compressed_bytes"
		Private Const m_strFLD_ENCRYPTION As String = "ro_encryption"
		Private Const m_strFLD_COMPRESSION As String = "ro_compression"
		Private Const m_strFLD_OUTPUT_TYPE As String = "ro_output_type"
        Private Const m_strFLD_PARENT_BACKUP_PATH As String = "ro_parent_backup_path"
		''' <summary>
		''' Every lookup selects exactly these columns, so the row properties below only work for
		''' columns named here.
		''' </summary>
		Private Const m_strFIELD_LIST As String = m_strFLD_ID & ", " & m_strFLD_REMOTE_STATION_ID & ", " & m_strFLD_BACKUP_RECORD_ID & ", " & _
			m_strFLD_IP_ADDRESS & ", " & m_strFLD_LOCATION & ", " & m_strFLD_START & ", " & m_strFLD_END & ", " & _
			m_strFLD_STATUS & ", " & m_strFLD_PURGED & ", " & m_strFLD_BYTES_PROCESSED & ", " & m_strFLD_COMPRESSED_BYTES & ", " & _
			m_strFLD_COMPRESSION & ", " & m_strFLD_ENCRYPTION & ", " & m_strFLD_ERRORS & ", " & m_strFLD_FILES_PROCESSED & ", " & _
            m_strFLD_FILES_SKIPPED & ", " & m_strFLD_JOB_ID & ", " & m_strFLD_JOB_NAME & ", " & m_strFLD_MESSAGE & ", " & _
            m_strFLD_OUTPUT_TYPE & ", " & m_strFLD_TOTAL_BYTES & ", " & m_strFLD_TOTAL_FILES & ", " & m_strFLD_TRANSFER_TYPE & ", " & _
            m_strFLD_PARENT_BACKUP_PATH
        ''' <summary>
        ''' RemoteStationName compares this with RemoteStationID to decide whether the cached name
        ''' can be returned. It starts at 0.
        ''' </summary>
        Private m_intLoadedID As Integer

        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub
		Friend Sub New()
			MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, Nothing)
        End Sub
#End Region

#Region "Property Definitions"
        ''' <summary>
        ''' The explicit numbers are what ro_status holds and what the display translation and the
        ''' bulk update compare against. 0 is not a defined status.
        ''' </summary>
        Public Enum ReceiveRecordStatuses As Integer
            InProgress = 1
            Incomplete = 2
            Complete = 3
            StoppedByUser = 4
            StoppedByError = 5
        End Enum

        Friend Property CurrentFileProgress() As Integer
            Get
                Return m_intCurrentFileProgress
            End Get
            Set(ByVal Value As Integer)
                m_intCurrentFileProgress = Value
            End Set
        End Property
        Friend Property RemoteStationID() As Integer
            Get
                Return CurrentRow(m_strFLD_REMOTE_STATION_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_REMOTE_STATION_ID) = Value
            End Set
        End Property
        Friend ReadOnly Property RemoteStationName() As String
            Get
                ' The cached name is returned when the IDs match. Because m_intLoadedID starts at
                ' 0, a row whose station ID is 0 takes this branch on a fresh instance and returns
                ' the initial empty string.
                If m_intLoadedID = RemoteStationID Then
                    Return m_strRemoteStationName
                ElseIf RemoteStationID = 0 Then   ''brute force
                    m_strRemoteStationName = ""
                Else
                    ' Any other station ID is looked up through StoredStations whenever this
                    ' branch runs. A failed lookup yields an empty name instead of an error.
                    Dim objStored As New StoredStations
                    If objStored.SetByID(RemoteStationID) = BaseObj.ReturnValue.Success Then
                        m_strRemoteStationName = objStored.Name
                    Else
                        m_strRemoteStationName = ""
                    End If
                End If
                Return m_strRemoteStationName
            End Get
        End Property
        Friend Property BackupRecordID() As Integer
            Get
                Return CurrentRow(m_strFLD_BACKUP_RECORD_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_BACKUP_RECORD_ID) = Value
            End Set
        End Property
        Friend Property Location() As String
            Get
                Return CurrentRow(m_strFLD_LOCATION)
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_LOCATION) = Value
            End Set
        End Property
        Friend Property ParentBackupPath() As String
            Get
                ' An empty string and DBNull count as the same value: null reads as an empty
                ' string, and the setter writes an empty string back as null, so the column never
                ' holds an empty string from this property.
                If CurrentRow.IsNull(m_strFLD_PARENT_BACKUP_PATH) Then
                    Return ""
                Else
                    Return CurrentRow(m_strFLD_PARENT_BACKUP_PATH)
                End If
            End Get
            Set(ByVal Value As String)
                If Value = "" Then
                    CurrentRow(m_strFLD_PARENT_BACKUP_PATH) = DBNull.Value
                Else
                    CurrentRow(m_strFLD_PARENT_BACKUP_PATH) = Value
                End If
            End Set
        End Property
        Friend Property StartDate() As Date
            Get
                Return CurrentRow(m_strFLD_START)
            End Get
            Set(ByVal Value As Date)
                CurrentRow(m_strFLD_START) = Value
            End Set
        End Property
        Friend Property EndDate() As Date
            Get
                ' A null end time reads as 1 January 1900, the same year that SetToNotPurged
                ' treats as having no cut-off.
                If CurrentRow.IsNull(m_strFLD_END) Then
                    Return #1/1/1900#
                Else
                    Return CurrentRow(m_strFLD_END)
                End If
            End Get
            Set(ByVal Value As Date)
                CurrentRow(m_strFLD_END) = Value
            End Set
        End Property
        Friend Property PurgeDate() As Date
            Get
                ' Null means not purged. SetToNotPurged selects exactly these rows, and this
                ' getter reports them as 1 January 1900.
                If CurrentRow.IsNull(m_strFLD_PURGED) Then
                    Return #1/1/1900#
                Else
                    Return CurrentRow(m_strFLD_PURGED)
                End If
            End Get
            Set(ByVal Value As Date)
                CurrentRow(m_strFLD_PURGED) = Value
            End Set
        End Property
        Friend Property Status() As ReceiveRecordStatuses
            Get
                ' The stored number is converted straight to the enum, with no null check.
                Return CurrentRow(m_strFLD_STATUS)
            End Get
            Set(ByVal Value As ReceiveRecordStatuses)
                CurrentRow(m_strFLD_STATUS) = Value
            End Set
        End Property
        Friend Property JobID() As Integer
            Get
                Return CurrentRow(m_strFLD_JOB_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_JOB_ID) = Value
            End Set
        End Property
        Friend Property JobName() As String
            Get
                Return CurrentRow(m_strFLD_JOB_NAME)
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_JOB_NAME) = Value
            End Set
        End Property
        Friend Property Message() As String
            Get
                ' Same round trip as ParentBackupPath: null reads as an empty string, and an empty
                ' string is stored as DBNull.
                If CurrentRow.IsNull(m_strFLD_MESSAGE) Then
                    Return ""
                Else
                    Return CurrentRow(m_strFLD_MESSAGE)
                End If
            End Get
            Set(ByVal Value As String)
                If Value = "" Then
                    CurrentRow(m_strFLD_MESSAGE) = DBNull.Value
                Else
                    CurrentRow(m_strFLD_MESSAGE) = Value
                End If
            End Set
        End Property
        Friend Property TransferType() As MessageTranslator.TransferTypes
            Get
                Return CurrentRow(m_strFLD_TRANSFER_TYPE)
            End Get
            Set(ByVal Value As MessageTranslator.TransferTypes)
                CurrentRow(m_strFLD_TRANSFER_TYPE) = Value
            End Set
        End Property
        Friend Property TotalFiles() As Integer
            Get
                Return CurrentRow(m_strFLD_TOTAL_FILES)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_TOTAL_FILES) = Value
            End Set
        End Property
        Friend Property TotalBytes() As Long
            Get
                Return CurrentRow(m_strFLD_TOTAL_BYTES)
            End Get
            Set(ByVal Value As Long)
                CurrentRow(m_strFLD_TOTAL_BYTES) = Value
            End Set
        End Property
        Friend Property FilesProcessed() As Integer
            Get
                Return CurrentRow(m_strFLD_FILES_PROCESSED)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_FILES_PROCESSED) = Value
            End Set
        End Property
        Friend Property FilesSkipped() As Integer
            Get
                Return CurrentRow(m_strFLD_FILES_SKIPPED)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_FILES_SKIPPED) = Value
            End Set
        End Property
        Friend Property Errors() As Integer
            Get
                Return CurrentRow(m_strFLD_ERRORS)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_ERRORS) = Value
            End Set
        End Property
        Friend Property BytesProcessed() As Long
            Get
                Return CurrentRow(m_strFLD_BYTES_PROCESSED)
            End Get
            Set(ByVal Value As Long)
                CurrentRow(m_strFLD_BYTES_PROCESSED) = Value
            End Set
        End Property
        Friend Property CompressedBytes() As Long
            Get
                ' A null compressed size reads as 0. The other counters, such as BytesProcessed,
                ' expect a value in their column.
                If CurrentRow.IsNull(m_strFLD_COMPRESSED_BYTES) Then
                    Return 0
                Else
                    Return CurrentRow(m_strFLD_COMPRESSED_BYTES)
                End If
            End Get
            Set(ByVal Value As Long)
                CurrentRow(m_strFLD_COMPRESSED_BYTES) = Value
            End Set
        End Property
        Friend Property Encryption() As Encryption
            Get
                ' Encryption, Compression and OutputType are kept in the row as numbers and cast
                ' back to their enum types on read.
                Return CType(CurrentRow(m_strFLD_ENCRYPTION), Encryption)
            End Get
            Set(ByVal Value As Encryption)
                CurrentRow(m_strFLD_ENCRYPTION) = Value
            End Set
        End Property
        Friend Property Compression() As CompressionLevel
            Get
                Return CType(CurrentRow(m_strFLD_COMPRESSION), CompressionLevel)
            End Get
            Set(ByVal Value As CompressionLevel)
                CurrentRow(m_strFLD_COMPRESSION) = Value
            End Set
        End Property
        Friend Property OutputType() As MessageTranslator.OutputFileTypes
            Get
                Return CType(CurrentRow(m_strFLD_OUTPUT_TYPE), MessageTranslator.OutputFileTypes)
            End Get
            Set(ByVal Value As MessageTranslator.OutputFileTypes)
                CurrentRow(m_strFLD_OUTPUT_TYPE) = Value
            End Set
        End Property

#End Region

#Region "Method Definitions"

        ''ordering method with generic params, feel free to modify.
        ''use this one if you want to allow a user to have multiple Station Operations,
        ''ie, don't delete any
        Friend Overloads Function SetToNotPurged(ByVal dteLineDate As Date) As BaseObj.ReturnValue
            Dim ds As DataSet
            Dim strSQL As String = ""

            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            strSQL &= " WHERE " & m_strFLD_PURGED & " is null"
            ' Any date in the year 1900 means no cut-off, so the parameterless overload returns
            ' the first unpurged row whatever its start time. With any other date, only operations
            ' that started before it qualify.
            If dteLineDate.Year <> 1900 Then
                ' The date is turned into month-first text with the invariant culture and wrapped in #
                ' as a Jet date literal.
                strSQL &= " AND " & m_strFLD_START & " < " & ToJetDateLiteral(dteLineDate)
            End If
            ds = ExecuteQuery(strSQL)
            DataTable = ds.Tables(0)
            ' Only the first unpurged row becomes current. The rest stay in DataTable.Rows, and no
            ' ORDER BY decides which row comes first.
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return BaseObj.ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return BaseObj.ReturnValue.Failed
            End If
        End Function
        Friend Overloads Function SetToNotPurged() As BaseObj.ReturnValue
            Return SetToNotPurged(#1/1/1900#)
        End Function

        Friend Function SetBy(ByVal intRemoteStationID As Integer, ByVal intBackupRecordID As Integer) As BaseObj.ReturnValue
            Dim ds As DataSet
            Dim strSQL As String = ""

            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            ' Station 2 and record 15 give WHERE ro_remote_station_id = 2 AND ro_backup_record_id
            ' = 15.
            strSQL &= " WHERE " & m_strFLD_REMOTE_STATION_ID & " = " & intRemoteStationID
            strSQL &= " AND " & m_strFLD_BACKUP_RECORD_ID & " = " & intBackupRecordID
            ds = ExecuteQuery(strSQL)
            DataTable = ds.Tables(0)
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return BaseObj.ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return BaseObj.ReturnValue.Failed
            End If
        End Function
        Friend Function SetByStatus(ByVal enmStatus As ReceiveRecordStatuses) As BaseObj.ReturnValue
            Dim ds As DataSet
            Dim strSQL As String = ""

            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            ' The enum is appended as its number, so StoppedByError becomes = 5. When several rows
            ' share that status, only the first is current.
            strSQL &= " WHERE " & m_strFLD_STATUS & " = " & enmStatus
            ds = ExecuteQuery(strSQL)
            DataTable = ds.Tables(0)
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return BaseObj.ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return BaseObj.ReturnValue.Failed
            End If
        End Function

        Friend Function GetAllReceiveOperationsForDisplay() As DataView
            Dim rowCurrent As DataRow
            Dim strSQL As String = ""
            Dim ds As DataSet
            Dim dt As DataTable
            Dim dv As DataView

            ' Columns that contain spaces get bracketed display aliases. ro_status keeps its own
            ' name because the loop below reads it by that name and then removes it.
            strSQL = "SELECT " & m_strFLD_ID & " AS ID, rs_name AS [Remote Station Name], " & m_strFLD_LOCATION & " AS Location, "
            strSQL &= m_strFLD_START & " AS [Start Time], " & m_strFLD_END & " AS [End Time], " & m_strFLD_PURGED & " as [Purge Date], " & m_strFLD_MESSAGE & " as Message, "
            strSQL &= m_strFLD_STATUS & ", " & m_strFLD_BACKUP_RECORD_ID & " AS [Backup Record ID]"
            strSQL &= "FROM remote_stations "
            ' The RIGHT JOIN keeps every receive record even when no remote station matches, and
            ' such rows have a null Remote Station Name.
            strSQL &= "RIGHT JOIN receive_records ON remote_stations.rs_id_pk = receive_records.ro_remote_station_id "
            ' Newest start time first.
            strSQL &= "ORDER BY " & m_strFLD_START & " DESC"

            ds = ExecuteQuery(strSQL)
            dt = ds.Tables(0)
            ' The text Status column is added after the query and moved to ordinal 2, which places
            ' it third, after ID and Remote Station Name.
            dt.Columns.Add("Status")
            dt.Columns("Status").SetOrdinal(2)

            For Each rowCurrent In dt.Rows
                ' CInt fails on a null status, so every row must have one. Numbers outside the
                ' enum fall to Case Else and display as Unknown Status.
                Select Case CInt(rowCurrent(m_strFLD_STATUS))
                    Case ReceiveRecordStatuses.Complete
                        ' Complete.ToString gives the enum name, Complete, which matches the text
                        ' form used by the other branches.
                        rowCurrent("Status") = ReceiveRecordStatuses.Complete.ToString
                    Case ReceiveRecordStatuses.Incomplete
                        rowCurrent("Status") = "Incomplete"
                    Case ReceiveRecordStatuses.InProgress
                        rowCurrent("Status") = "In Progress"
                    Case ReceiveRecordStatuses.StoppedByUser
                        rowCurrent("Status") = "Stopped By User"
                    Case ReceiveRecordStatuses.StoppedByError
                        rowCurrent("Status") = "Stopped By Error"
                    Case Else
                        rowCurrent("Status") = "Unknown Status"
                End Select
            Next

            ' The numeric status column is dropped once translated, so the view shows only the
            ' text form.
            dt.Columns.Remove(m_strFLD_STATUS)
            dv = New DataView(dt)
            Return dv
        End Function
        ''' <summary>
        ''' Rewrites every row still marked InProgress (1) to the given status in one statement, so
        ''' StoppedByError turns them into 5. Returns ExecuteNonQuery's result. Because it works on
        ''' the table directly, a row already loaded into CurrentRow keeps its old status until it
        ''' is loaded again.
        ''' </summary>
        Friend Function UpdateAllInProgressOperationStatuses(ByVal enmUpdateStatusTo As ReceiveRecordStatuses) As Integer
            Dim strSQL As String = ""

            strSQL = "UPDATE " & m_strTABLE_NAME
            strSQL &= " SET " & m_strFLD_STATUS & " = " & enmUpdateStatusTo
            strSQL &= " WHERE " & m_strFLD_STATUS & " = " & ReceiveRecordStatuses.InProgress

            Return ExecuteNonQuery(strSQL)
        End Function

#End Region

	End Class
End Namespace
