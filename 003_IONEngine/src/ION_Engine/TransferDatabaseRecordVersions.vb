' Loads and edits rows of the database_record_versions table, where each row is one backup version
' of a database record with its date, source and destination sizes, status, message and
' destination. Rows come in through the base class query helper, by backup record ID or by
' database ID plus status, or from an XML file. They are held in DataTable, and CurrentRow points
' at the row that the properties read and write. Both Set queries sort by backup date descending,
' so CurrentRow starts on the newest matching version. ServerName and Database work only after a
' load that joined database_records.
Imports Microsoft.Win32
Imports System.ServiceProcess


Namespace ION_Engine

    Public Class TransferDatabaseRecordVersions
        Inherits BaseObj

        ''' <summary>
        ''' These column names are used by the property accessors, and m_strFIELD_LIST is the column
        ''' set handed to the base class; it matches the plain SELECT lists below.
        ''' </summary>
        Private Const m_strTABLE_NAME As String = "database_record_versions"
        Private Const m_strFLD_ID As String = "dv_id_pk"
        Private Const m_strFLD_DATABASE_ID As String = "dv_database_id_fk"
        Private Const m_strFLD_BACKUP_DATE As String = "dv_backup_date"
        Private Const m_strFLD_SOURCE_SIZE As String = "dv_source_file_size"
        Private Const m_strFLD_DESTINATION_SIZE As String = "dv_dest_file_size"
        Private Const m_strFLD_MESSAGE As String = "dv_message"
        Private Const m_strFLD_STATUS As String = "dv_status"
        Private Const m_strFLD_BACKUP_ID As String = "dv_backup_id_fk"
        Private Const m_strFLD_DESTINATION As String = "dv_destination"
        Private Const m_strFIELD_LIST As String = "dv_id_pk, dv_database_id_fk, dv_backup_date, dv_status, dv_source_file_size, dv_message, dv_backup_id_fk, dv_destination, dv_dest_file_size"

        ''' <summary>
        ''' Both constructors give the base class the table, column list and key column; the
        ''' parameterless one passes Nothing for the station.
        ''' </summary>
        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub

        Friend Sub New()
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, Nothing)
        End Sub

#Region "Properties"

        ''' <summary>
        ''' The Integer properties rely on implicit conversion of the column value, so a NULL in the
        ''' column makes the getter throw instead of returning 0.
        ''' </summary>
        Friend Property DatabaseID() As Integer
            Get
                Return CurrentRow.Item(m_strFLD_DATABASE_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow.Item(m_strFLD_DATABASE_ID) = Value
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

        Friend Property BackupDate() As Date
            Get
                Return CDate(CurrentRow.Item(m_strFLD_BACKUP_DATE))
            End Get
            Set(ByVal Value As Date)
                CurrentRow.Item(m_strFLD_BACKUP_DATE) = Value
            End Set
        End Property

        Friend Property SourceSize() As Long
            Get
                Return CLng(CurrentRow.Item(m_strFLD_SOURCE_SIZE))
            End Get
            Set(ByVal Value As Long)
                CurrentRow.Item(m_strFLD_SOURCE_SIZE) = Value
            End Set
        End Property

        Friend Property DestinationSize() As Long
            Get
                Return CLng(CurrentRow.Item(m_strFLD_DESTINATION_SIZE))
            End Get
            Set(ByVal Value As Long)
                CurrentRow.Item(m_strFLD_DESTINATION_SIZE) = Value
            End Set
        End Property

        Friend Property Destination() As String
            Get
                ' A NULL destination reads as an empty string, but the setter writes the value as
                ' given, so an empty string is stored as text rather than NULL.
                If CurrentRow.IsNull(m_strFLD_DESTINATION) Then
                    Return ""
                Else
                    Return CurrentRow.Item(m_strFLD_DESTINATION).ToString
                End If
            End Get
            Set(ByVal Value As String)
                CurrentRow.Item(m_strFLD_DESTINATION) = Value
            End Set
        End Property

        Friend ReadOnly Property ServerName() As String
            Get
                ' The dr_ columns are present only when the table came from SetByBackupRecordID
                ' with blnGetRecordInfo True, or from an XML file that carried them.
                If Not (Me.DataTable.Columns.Contains("dr_server_name")) Then
                    Throw New Exception("Server name does not exist in this select")
                End If
                Return ((CurrentRow.Item("dr_server_name")).ToString)
            End Get
        End Property

        Friend ReadOnly Property Database() As String
            Get
                If Not (Me.DataTable.Columns.Contains("dr_database")) Then
                    Throw New Exception("Database name does not exist in this select")
                End If
                Return ((CurrentRow.Item("dr_database")).ToString)
            End Get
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
                CurrentRow.Item(m_strFLD_MESSAGE) = Value
            End Set
        End Property

        Friend Property Status() As TransferFileRecordVersions.FileRecordStatuses
            Get
                ' The stored integer is cast back to FileRecordStatuses as it stands; the setter
                ' stores the enum's numeric value.
                Return CInt(CurrentRow.Item(m_strFLD_STATUS))
            End Get
            Set(ByVal Value As TransferFileRecordVersions.FileRecordStatuses)
                CurrentRow.Item(m_strFLD_STATUS) = Value
            End Set
        End Property
#End Region

        ''' <summary>
        ''' Reads the XML file into a new DataSet and adopts its first table. CurrentRow is not set
        ''' here, and the result is Success whenever ReadXml does not throw.
        ''' </summary>
        Friend Function SetFromFile(ByVal strPath As String) As ReturnValue
            Dim dsDBRecord As New DataSet
            dsDBRecord.ReadXml(strPath)
            Me.DataTable = dsDBRecord.Tables(0)
            Return ReturnValue.Success
        End Function

        Friend Function SetByBackupRecordID(ByVal intBackupRecordID As Integer, ByVal blnGetRecordInfo As Boolean) As ReturnValue
            Dim dsDBRecordVersion As DataSet
            Dim strSQL As String = ""

            ' Without record info, the select returns only this table's columns. With it, an inner
            ' join on dr_id_pk = dv_database_id_fk adds dr_server_name and dr_database, and drops
            ' versions that have no matching database_records row.
            If blnGetRecordInfo = False Then
                strSQL = "SELECT dv_id_pk, dv_database_id_fk, dv_backup_date, dv_status, dv_source_file_size, dv_message, dv_backup_id_fk, dv_destination, dv_dest_file_size FROM database_record_versions"
                strSQL += " WHERE dv_backup_id_fk = " + CStr(intBackupRecordID)
                strSQL += " ORDER BY dv_backup_date DESC"
            Else
                strSQL = "SELECT dv_id_pk, dv_database_id_fk, dv_backup_date, dv_status, dv_source_file_size, dv_message, dv_backup_id_fk, dv_destination, dv_dest_file_size,dr_server_name, dr_database FROM database_record_versions"
                strSQL += " INNER JOIN database_records ON database_records.dr_id_pk = database_record_versions.dv_database_id_fk"
                strSQL += " WHERE dv_backup_id_fk = " + CStr(intBackupRecordID)
                strSQL += " ORDER BY dv_backup_date DESC"
            End If


            dsDBRecordVersion = MyBase.ExecuteQuery(strSQL)
            Me.DataTable = dsDBRecordVersion.Tables(0)
            ' Because rows are sorted newest first, two versions backed up at 10:00 and 14:00
            ' leave CurrentRow on the 14:00 one. An empty result sets CurrentRow to Nothing, so
            ' property reads fail until a later load finds rows.
            If Me.DataTable.Rows.Count > 0 Then
                CurrentRow = Me.DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If
        End Function

        ''' <summary>
        ''' Returns the joined rows, carrying dr_database and dr_last_backup, for the caller to use
        ''' directly. Unlike the Set methods, it leaves DataTable and CurrentRow unchanged.
        ''' </summary>
        Friend Function GetVersionAndFileInfo(ByVal intBackupRecordID As Integer) As DataTable
            Dim dsDBRecordVersion As DataSet
            Dim strSQL As String = ""

            strSQL = "SELECT dv_id_pk, dv_database_id_fk, dv_backup_date, dv_status, dv_source_file_size, dv_message, dv_backup_id_fk, dv_destination, dv_dest_file_size, dr_database, dr_last_backup FROM database_record_versions"
            strSQL += " INNER JOIN database_records ON database_records.dr_id_pk = database_record_versions.dv_database_id_fk "
            strSQL += " WHERE dv_backup_id_fk = " + CStr(intBackupRecordID)
            strSQL += " ORDER BY dv_backup_date DESC"

            dsDBRecordVersion = MyBase.ExecuteQuery(strSQL)
            GetVersionAndFileInfo = dsDBRecordVersion.Tables(0)
        End Function

        ''' <summary>
        ''' Picks the newest version of one database record that is in the given status. The status
        ''' goes into the SQL as its integer value.
        ''' </summary>
        Friend Function SetByDatabaseIdAndStatus(ByVal intDBid As Integer, ByVal enmStatus As TransferFileRecordVersions.FileRecordStatuses) As ReturnValue

            Dim dsDBRecordVersion As DataSet
            Dim strSQL As String = ""

            strSQL = "SELECT dv_id_pk, dv_database_id_fk, dv_backup_date, dv_status, dv_source_file_size, dv_message, dv_backup_id_fk, dv_destination, dv_dest_file_size FROM database_record_versions"
            strSQL += " WHERE dv_database_id_fk = " + CStr(intDBid)
            strSQL += " AND dv_status = " & CInt(enmStatus)
            strSQL += " ORDER BY dv_backup_date DESC"

            dsDBRecordVersion = MyBase.ExecuteQuery(strSQL)
            Me.DataTable = dsDBRecordVersion.Tables(0)
            If Me.DataTable.Rows.Count > 0 Then
                CurrentRow = Me.DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If

        End Function

    End Class

End Namespace
