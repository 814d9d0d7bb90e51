' Two record classes over the exchange tables. TransferExchangeRecords holds one job's rows of
' exchange_records, each identified by server and storage group, and
' TransferExchangeRecordVersions holds backup versions from exchange_record_versions. Each class
' loads rows through the base class query helper into DataTable and points CurrentRow at the row
' its properties read and write; an empty result leaves CurrentRow as Nothing. Status values on
' both use TransferFileRecordVersions.FileRecordStatuses. Two shared methods change statuses for a
' whole job: SetAllToLimbo marks every record of the job Limbo, and SetAllLimboToRemoved turns the
' records still in Limbo into Removed.
Imports Microsoft.Win32
Imports System.ServiceProcess


Namespace ION_Engine

    ''' <summary>
    ''' Each instance holds the exchange records of one job, loaded by SetByJobID and then narrowed
    ''' to a single row by status or by server and storage group.
    ''' </summary>
    Public Class TransferExchangeRecords
        Inherits BaseObj

        Private Const m_strTABLE_NAME As String = "exchange_records"
        Private Const m_strFLD_ID As String = "er_id_pk"
        Private Const m_strFLD_JOB_ID As String = "er_job_id_fk"
        Private Const m_strFLD_SERVER_NAME As String = "er_server_name"
        Private Const m_strFLD_STORAGE_GROUP As String = "er_storage_group"
        Private Const m_strFLD_CREATE_DATE As String = "er_create_date"
        Private Const m_strFLD_LAST_BACKUP As String = "er_last_backup"
        Private Const m_strFLD_STATUS As String = "er_status"
        Private Const m_strFIELD_LIST As String = "er_id_pk, er_job_id_fk, er_server_name, er_status, er_create_date, er_storage_group, er_last_backup"

        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub

        ''' <summary>
        ''' Loads the job's records at construction. The ReturnValue of SetByJobID is dropped, so
        ''' for a job with no records the new object has CurrentRow set to Nothing.
        ''' </summary>
        Friend Sub New(ByVal intJobID As Integer, ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)

            SetByJobID(intJobID)

        End Sub

        Friend Sub New()
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, Nothing)
        End Sub

#Region "Properties"

        Friend Property JobID() As Integer
            Get
                ' Relies on implicit conversion of the column value to Integer, so a NULL job ID
                ' throws on read.
                Return CurrentRow.Item(m_strFLD_JOB_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow.Item(m_strFLD_JOB_ID) = Value
            End Set
        End Property

        Friend Property ServerName() As String
            Get
                Return CStr(CurrentRow.Item(m_strFLD_SERVER_NAME))
            End Get
            Set(ByVal Value As String)
                CurrentRow.Item(m_strFLD_SERVER_NAME) = Value
            End Set
        End Property

        Friend Property StorageGroup() As String
            Get
                Return CStr(CurrentRow.Item(m_strFLD_STORAGE_GROUP))
            End Get
            Set(ByVal Value As String)
                CurrentRow.Item(m_strFLD_STORAGE_GROUP) = Value
            End Set
        End Property

        Friend Property CreateDate() As Date
            Get
                ' A NULL date reads as the literal 1/1/1900 rather than throwing, so the value can
                ' still be compared with real dates. The setter has no reverse mapping, so writing
                ' that literal stores it as a real date, not NULL.
                If IsDBNull(CurrentRow.Item(m_strFLD_CREATE_DATE)) Then
                    Return #1/1/1900#
                Else
                    Return CurrentRow.Item(m_strFLD_CREATE_DATE)
                End If
            End Get
            Set(ByVal Value As Date)
                CurrentRow.Item(m_strFLD_CREATE_DATE) = Value
            End Set
        End Property

        Friend Property LastBackup() As Date
            Get
                ' Follows the same NULL-to-1/1/1900 rule as CreateDate.
                If IsDBNull(CurrentRow.Item(m_strFLD_LAST_BACKUP)) Then
                    Return #1/1/1900#
                Else
                    Return CurrentRow.Item(m_strFLD_LAST_BACKUP)
                End If
            End Get
            Set(ByVal Value As Date)
                CurrentRow.Item(m_strFLD_LAST_BACKUP) = Value
            End Set
        End Property

        Friend Property Status() As TransferFileRecordVersions.FileRecordStatuses
            Get
                ' The stored integer is cast back to FileRecordStatuses, and the setter stores the
                ' enum's numeric value.
                Return CInt(CurrentRow.Item(m_strFLD_STATUS))
            End Get
            Set(ByVal Value As TransferFileRecordVersions.FileRecordStatuses)
                CurrentRow.Item(m_strFLD_STATUS) = Value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Reads the XML file into a new DataSet and adopts its first table without setting
        ''' CurrentRow. It returns Success unless ReadXml throws.
        ''' </summary>
        Friend Function SetFromFile(ByVal strPath As String) As ReturnValue
            Dim dsExchangeRecord As New DataSet
            dsExchangeRecord.ReadXml(strPath)
            Me.DataTable = dsExchangeRecord.Tables(0)
            Return ReturnValue.Success
        End Function

        ''' <summary>
        ''' Moves the job's records that are still Limbo to Removed and returns the count reported
        ''' by ExecuteNonQuery. Records in any other status, including ones moved out of Limbo after
        ''' SetAllToLimbo, are left as they are.
        ''' </summary>
        Friend Shared Function SetAllLimboToRemoved(ByVal intJobID As Integer, ByVal dteRemoveDate As Date) As Integer
            Dim strSQL As String = ""

            strSQL = "UPDATE exchange_records"
            strSQL += " SET er_status = " & CInt(TransferFileRecordVersions.FileRecordStatuses.Removed)
            strSQL += " WHERE er_job_id_fk = " & intJobID.ToString
            strSQL += " AND er_status = " & CInt(TransferFileRecordVersions.FileRecordStatuses.Limbo)

            ' A shared method has no instance to query through, so a BaseObj with an empty table,
            ' field list and key and no station is built just to run the statement.
            Dim bsoExchangeRecord As New BaseObj("", "", "", Nothing)
            Dim intRowsEffected As Integer = bsoExchangeRecord.ExecuteNonQuery(strSQL)


            Return intRowsEffected
        End Function

        ''' <summary>
        ''' Sets every record of the job to Limbo, whatever its current status, and returns the
        ''' count reported by ExecuteNonQuery. This is the step whose leftovers SetAllLimboToRemoved
        ''' later marks Removed.
        ''' </summary>
        Friend Shared Function SetAllToLimbo(ByVal intJobID As Integer) As Integer

            Dim strSQL As String = ""

            ' For job 7, the built statement is UPDATE exchange_records SET er_status = (Limbo's
            ' integer) WHERE er_job_id_fk = 7.
            strSQL = "UPDATE exchange_records"
            strSQL += " SET er_status = " & CInt(TransferFileRecordVersions.FileRecordStatuses.Limbo)
            strSQL += " WHERE er_job_id_fk = " & intJobID.ToString

            Dim bsoExchangeRecord As New BaseObj("", "", "", Nothing)
            Dim intRowsEffected As Integer = bsoExchangeRecord.ExecuteNonQuery(strSQL)

            Return intRowsEffected
        End Function

        ' Must be called AFTER class is instantiated.
        Friend Function SetByJobID(ByVal intJobID As Integer) As ReturnValue
            Dim dsExchangeRecord As DataSet
            Dim strSQL As String = ""

            ' Rows are ordered by server name, so CurrentRow becomes the record of the
            ' alphabetically first server. SetByServerAndStorageGroup scans this same loaded
            ' table.
            strSQL = "SELECT er_id_pk, er_job_id_fk, er_server_name, er_status, er_create_date, er_storage_group, er_last_backup FROM exchange_records"
            strSQL += " WHERE er_job_id_fk = " & intJobID
            strSQL += " ORDER BY er_server_name"

            dsExchangeRecord = MyBase.ExecuteQuery(strSQL)
            Me.DataTable = dsExchangeRecord.Tables(0)
            ' If there are no rows, CurrentRow becomes Nothing and the result is Failed, while
            ' DataTable still holds the empty table.
            If Me.DataTable.Rows.Count > 0 Then
                CurrentRow = Me.DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If
        End Function

        ''' <summary>
        ''' Unlike SetByJobID, this select has no ORDER BY, so the database decides which matching
        ''' row becomes CurrentRow.
        ''' </summary>
        Friend Function SetByJobIDAndStatus(ByVal intJobID As Integer, ByVal enmStatus As TransferFileRecordVersions.FileRecordStatuses) As ReturnValue
            Dim dsExchangeRecord As DataSet
            Dim strSQL As String = ""

            strSQL = "SELECT er_id_pk, er_job_id_fk, er_server_name, er_status, er_create_date, er_storage_group, er_last_backup FROM exchange_records"
            strSQL += " WHERE er_job_id_fk = " & intJobID
            strSQL += " AND er_status = " & CInt(enmStatus)

            dsExchangeRecord = MyBase.ExecuteQuery(strSQL)
            Me.DataTable = dsExchangeRecord.Tables(0)
            If Me.DataTable.Rows.Count > 0 Then
                CurrentRow = Me.DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If
        End Function

        ''' <summary>
        ''' The job's record of the server and storage group, matched without regard to case as the
        ''' columns compare; the job's records stay loaded, and on a miss CurrentRow is Nothing.
        ''' </summary>
        Friend Function SetByServerAndStorageGroup(ByVal strServer As String, ByVal strStorageGroup As String, ByVal intJobID As Integer) As ReturnValue
            ' Loads all the job's records first. Its ReturnValue is not checked, because an empty
            ' table just means the loop finds nothing and the method falls through to Failed.
            SetByJobID(intJobID)
            For Each rowRecord As DataRow In Me.DataTable.Rows
                ' Both columns must match. For example, a row with SRV01 and First Storage Group
                ' matches the arguments srv01 and first storage group. If several rows match, the
                ' first one in server-name order wins.
                If String.Equals(rowRecord.Item(m_strFLD_SERVER_NAME).ToString, strServer, StringComparison.OrdinalIgnoreCase) AndAlso _
                   String.Equals(rowRecord.Item(m_strFLD_STORAGE_GROUP).ToString, strStorageGroup, StringComparison.OrdinalIgnoreCase) Then
                    CurrentRow = rowRecord
                    Return ReturnValue.Success
                End If
            Next
            CurrentRow = Nothing
            Return ReturnValue.Failed
        End Function

    End Class

    ''' <summary>
    ''' Holds backup versions of exchange records. Each row links to its exchange record through
    ''' xv_exchange_id_fk and to its backup through xv_backup_id_fk.
    ''' </summary>
    Public Class TransferExchangeRecordVersions
        Inherits BaseObj

        Private Const m_strTABLE_NAME As String = "exchange_record_versions"
        Private Const m_strFLD_ID As String = "xv_id_pk"
        Private Const m_strFLD_EXCHANGE_ID As String = "xv_exchange_id_fk"
        Private Const m_strFLD_BACKUP_DATE As String = "xv_backup_date"
        Private Const m_strFLD_SIZE As String = "xv_file_size"
        Private Const m_strFLD_MESSAGE As String = "xv_message"
        Private Const m_strFLD_STATUS As String = "xv_status"
        Private Const m_strFLD_BACKUP_ID As String = "xv_backup_id_fk"
        Private Const m_strFLD_DESTINATION As String = "xv_destination"
        ''' <summary>
        ''' This is the column list given to the base class. It has a single file size column, where
        ''' database versions keep a source and a destination size.
        ''' </summary>
        Private Const m_strFIELD_LIST As String = "xv_id_pk, xv_exchange_id_fk, xv_backup_date, xv_status, xv_file_size, xv_message, xv_backup_id_fk, xv_destination"

        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub

        Friend Sub New()
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, Nothing)
        End Sub

#Region "Properties"

        ''' <summary>
        ''' Relies on implicit conversion to Integer, so a NULL exchange ID throws on read.
        ''' </summary>
        Friend Property ExchangeID() As Integer
            Get
                Return CurrentRow.Item(m_strFLD_EXCHANGE_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow.Item(m_strFLD_EXCHANGE_ID) = Value
            End Set
        End Property

        Friend Property BackupID() As Integer
            Get
                Return CurrentRow.Item(m_strFLD_BACKUP_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow.Item(m_strFLD_BACKUP_ID) = Value
            End Set
        End Property

        ''' <summary>
        ''' Unlike CreateDate and LastBackup on exchange records, a NULL backup date here is not
        ''' mapped to a sentinel, so CDate throws.
        ''' </summary>
        Friend Property BackupDate() As Date
            Get
                Return CDate(CurrentRow.Item(m_strFLD_BACKUP_DATE))
            End Get
            Set(ByVal Value As Date)
                CurrentRow.Item(m_strFLD_BACKUP_DATE) = Value
            End Set
        End Property

        Friend Property FileSize() As Long
            Get
                Return CLng(CurrentRow.Item(m_strFLD_SIZE))
            End Get
            Set(ByVal Value As Long)
                CurrentRow.Item(m_strFLD_SIZE) = Value
            End Set
        End Property

        Friend Property Destination() As String
            Get
                If CurrentRow.IsNull(m_strFLD_DESTINATION) Then
                    Return ""
                Else
                    Return CurrentRow.Item(m_strFLD_DESTINATION).ToString
                End If
            End Get
            Set(ByVal Value As String)
                ' An empty string is stored as NULL, so the value round-trips through the getter's
                ' NULL-to-empty mapping. Because VB's string equality treats Nothing as equal to
                ' an empty string, a Nothing value is stored as NULL too.
                If Value = "" Then
                    CurrentRow.Item(m_strFLD_DESTINATION) = DBNull.Value
                Else
                    CurrentRow.Item(m_strFLD_DESTINATION) = Value
                End If
            End Set
        End Property

        Friend Property Message() As String
            Get
                If CurrentRow.IsNull(m_strFLD_MESSAGE) Then
                    Return ""
                Else
                    Return CurrentRow.Item(m_strFLD_MESSAGE).ToString
                End If
            End Get
            Set(ByVal Value As String)
                ' Unlike Destination, Message stores an empty string as text, though a NULL still
                ' reads back as an empty string.
                CurrentRow.Item(m_strFLD_MESSAGE) = Value
            End Set
        End Property

        Friend Property Status() As TransferFileRecordVersions.FileRecordStatuses
            Get
                Return CInt(CurrentRow.Item(m_strFLD_STATUS))
            End Get
            Set(ByVal Value As TransferFileRecordVersions.FileRecordStatuses)
                CurrentRow.Item(m_strFLD_STATUS) = Value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Works the same way as the exchange record version: the file's first table is adopted,
        ''' CurrentRow is left untouched, and the result is Success unless ReadXml throws.
        ''' </summary>
        Friend Function SetFromFile(ByVal strPath As String) As ReturnValue
            Dim dsExchangeRecord As New DataSet
            dsExchangeRecord.ReadXml(strPath)
            Me.DataTable = dsExchangeRecord.Tables(0)
            Return ReturnValue.Success
        End Function

        ''' <summary>
        ''' Loads every version for one backup record, newest first, with CurrentRow on the newest.
        ''' An empty result gives Failed and a CurrentRow of Nothing.
        ''' </summary>
        Friend Function SetByBackupRecordID(ByVal intBackupRecordID As Integer) As ReturnValue
            Dim dsExchangeRecordVersion As DataSet
            Dim strSQL As String = ""

            strSQL = "SELECT xv_id_pk, xv_exchange_id_fk, xv_backup_date, xv_status, xv_file_size, xv_message, xv_backup_id_fk, xv_destination FROM exchange_record_versions"
            strSQL += " WHERE xv_backup_id_fk = " + CStr(intBackupRecordID)
            strSQL += " ORDER BY xv_backup_date DESC"

            dsExchangeRecordVersion = MyBase.ExecuteQuery(strSQL)
            Me.DataTable = dsExchangeRecordVersion.Tables(0)
            If Me.DataTable.Rows.Count > 0 Then
                CurrentRow = Me.DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If
        End Function

        ''' <summary>
        ''' The joined rows add er_storage_group and er_last_backup from the parent exchange record.
        ''' The table goes back to the caller, and DataTable and CurrentRow keep whatever they held.
        ''' </summary>
        Friend Function GetVersionAndFileInfo(ByVal intBackupRecordID As Integer) As DataTable
            Dim dsExchangeRecordVersion As DataSet
            Dim strSQL As String = ""

            strSQL = "SELECT xv_id_pk, xv_exchange_id_fk, xv_backup_date, xv_status, xv_file_size, xv_message, xv_backup_id_fk, xv_destination, er_storage_group, er_last_backup FROM exchange_record_versions"
            ' This is an inner join, so versions whose exchange record has no matching row are
            ' left out of the result.
            strSQL += " INNER JOIN exchange_records ON exchange_records.er_id_pk = exchange_record_versions.xv_exchange_id_fk "
            strSQL += " WHERE xv_backup_id_fk = " + CStr(intBackupRecordID)
            strSQL += " ORDER BY xv_backup_date DESC"

            dsExchangeRecordVersion = MyBase.ExecuteQuery(strSQL)
            Return dsExchangeRecordVersion.Tables(0)
        End Function

    End Class

End Namespace
