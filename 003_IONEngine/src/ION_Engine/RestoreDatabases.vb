' Wraps the restore_databases table so callers read and write one restore's per-database rows
' through typed properties over the CurrentRow inherited from BaseObj. SetByRestoreRecordID must
' run first. It loads every row for a restore record into DataTable and points CurrentRow at the
' first one, and each property accessor then reads or writes that row. A failed load sets
' CurrentRow to Nothing, so any property access after it throws. Stored status integers are read
' as RestoreDatabaseStatuses.
Namespace ION_Engine
Public Class RestoreDatabases
    Inherits BaseObj

#Region " Class Member Declarations "
    ''' <summary>
    ''' These column names must match m_strFIELD_LIST and the hand-written SELECT in
    ''' SetByRestoreRecordID. The constructors pass the table name, column list and key column to
    ''' BaseObj.
    ''' </summary>
    Private Const m_strTABLE_NAME As String = "restore_databases"
    Private Const m_strFLD_ID As String = "rd_id_pk"
    Private Const m_strFLD_RESTORE_ID As String = "rd_restore_id_fk"
    Private Const m_strFLD_SOURCE_SERVER As String = "rd_source_server"
    Private Const m_strFLD_SOURCE_DATABASE As String = "rd_source_database"
    Private Const m_strFLD_DESTINATION_SERVER As String = "rd_destination_server"
    Private Const m_strFLD_DESTINATION_DATABASE As String = "rd_destination_database"
    Private Const m_strFLD_BACKUP_FILE As String = "rd_backup_file"
    Private Const m_strFLD_START As String = "rd_start"
    Private Const m_strFLD_END As String = "rd_end"
    Private Const m_strFLD_MESSAGE As String = "rd_message"
    Private Const m_strFLD_STATUS As String = "rd_status"
    ''' <summary>
    ''' Passed to BaseObj as the column list. Keep it in step with the field constants and with the
    ''' SELECT in SetByRestoreRecordID, which repeats the same columns in the same order.
    ''' </summary>
    Private Const m_strFIELD_LIST As String = "rd_id_pk, rd_restore_id_fk, " & _
                                              "rd_source_server, rd_source_database, " & _
                                              "rd_destination_server, rd_destination_database, " & _
                                              "rd_start, rd_end, rd_message, rd_status, " & _
                                              "rd_backup_file"
#End Region


#Region " Class Property Declarations "

    Friend Property SourceServer() As String
        'sql server instance name
        Get
            ' A null source server reads as an empty string rather than DBNull, so callers can
            ' compare against "" directly.
            If CurrentRow.IsNull(m_strFLD_SOURCE_SERVER) Then
                Return ""
            End If
            Return CurrentRow.Item(m_strFLD_SOURCE_SERVER)
        End Get
        Set(ByVal value As String)
            CurrentRow.Item(m_strFLD_SOURCE_SERVER) = value
        End Set
    End Property

    Friend Property SourceDatabase() As String
        Get
            If CurrentRow.IsNull(m_strFLD_SOURCE_DATABASE) Then
                Return ""
            End If
            Return CurrentRow.Item(m_strFLD_SOURCE_DATABASE)
        End Get
        Set(ByVal value As String)
            CurrentRow.Item(m_strFLD_SOURCE_DATABASE) = value
        End Set
    End Property

    Friend Property DestinationServer() As String
        'physical server name
        Get
            ' There is no null check here, so a null destination server makes the implicit
            ' DBNull-to-String conversion throw. The column must hold a value before it is read.
            Return CurrentRow.Item(m_strFLD_DESTINATION_SERVER)
        End Get
        Set(ByVal value As String)
            CurrentRow.Item(m_strFLD_DESTINATION_SERVER) = value
        End Set
    End Property

    Friend Property DestinationDatabase() As String
        Get
            If CurrentRow.IsNull(m_strFLD_DESTINATION_DATABASE) Then
                Return ""
            End If
            Return CurrentRow.Item(m_strFLD_DESTINATION_DATABASE)
        End Get
        Set(ByVal value As String)
            CurrentRow.Item(m_strFLD_DESTINATION_DATABASE) = value
        End Set
    End Property

    Friend Property BackupFile() As String
        Get
            ' This is also read without a null check, so a null backup file throws on the
            ' conversion to String.
            Return CurrentRow.Item(m_strFLD_BACKUP_FILE)
        End Get
        Set(ByVal value As String)
            CurrentRow.Item(m_strFLD_BACKUP_FILE) = value
        End Set
    End Property

    Friend Property RestoreID() As Integer
        Get
            Return CurrentRow.Item(m_strFLD_RESTORE_ID)
        End Get
        Set(ByVal value As Integer)
            CurrentRow.Item(m_strFLD_RESTORE_ID) = value
        End Set
    End Property

    Friend Property StartDate() As DateTime
        Get
            Return CurrentRow.Item(m_strFLD_START)
        End Get
        Set(ByVal Value As DateTime)
            CurrentRow.Item(m_strFLD_START) = Value
        End Set
    End Property

    Friend Property EndDate() As DateTime
        Get
            ' An unfinished restore with a null end time reads as the fixed sentinel literal below
            ' instead of throwing. Callers compare against that value to tell whether the database
            ' restore has ended.
            If CurrentRow.IsNull(m_strFLD_END) Then
                Return #1/1/1900#
            End If
            Return CurrentRow.Item(m_strFLD_END)
        End Get
        Set(ByVal Value As DateTime)
            CurrentRow.Item(m_strFLD_END) = Value
        End Set
    End Property

    Friend Property Message() As String
        Get
            If CurrentRow.IsNull(m_strFLD_MESSAGE) Then
                Return ""
            End If
            Return CurrentRow.Item(m_strFLD_MESSAGE).ToString
        End Get
        Set(ByVal value As String)
            CurrentRow.Item(m_strFLD_MESSAGE) = value
        End Set
    End Property

    Friend Property Status() As RestoreDatabaseStatuses
        Get
            ' The stored integer converts straight to the enum. Values other than 1 to 3 are not
            ' rejected and come back as unnamed enum values.
            Return CurrentRow.Item(m_strFLD_STATUS)
        End Get
        Set(ByVal value As RestoreDatabaseStatuses)
            CurrentRow.Item(m_strFLD_STATUS) = value
        End Set
    End Property

    ''' <summary>
    ''' These are persisted as the integers 1, 2 and 3 in rd_status, so existing members must keep
    ''' their numbers.
    ''' </summary>
    Public Enum RestoreDatabaseStatuses As Integer
        SuccessfullyRestored = 1
        Skipped = 2
        Errored = 3
    End Enum
#End Region


#Region " Class Method Declarations "

    ''' <summary>
    ''' Binds the table name, column list and key column to BaseObj, together with the given
    ''' RemoteStation.
    ''' </summary>
    Friend Sub New(ByVal rmsIONengine As RemoteStation)
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
    End Sub

    ''' <summary>
    ''' Passes Nothing for the RemoteStation.
    ''' </summary>
    Friend Sub New()
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, Nothing)
    End Sub

    Friend Function SetByRestoreRecordID(ByVal intID As Integer) As ReturnValue
        'Accepts restore record's ID and returns the most recent restore database record for that ID.
        Dim dtsRestoreDatabasess As DataSet
        Dim strSQL As String = ""

        strSQL = "SELECT rd_id_pk, rd_restore_id_fk, " & _
        "rd_source_server, rd_source_database, " & _
        "rd_destination_server, rd_destination_database, " & _
        "rd_start, rd_end, rd_message, rd_status, " & _
        "rd_backup_file FROM restore_databases"

        ' The integer ID is concatenated straight into the WHERE clause; for example, 42 gives
        ' WHERE rd_restore_id_fk = 42.
        strSQL &= " WHERE rd_restore_id_fk = " & intID

        dtsRestoreDatabasess = Me.ExecuteQuery(strSQL)
        Me.DataTable = dtsRestoreDatabasess.Tables(0)

        ' DataTable keeps every matching row, but only the first becomes CurrentRow. The query has
        ' no ORDER BY, so which row comes first is left to the database.
        If DataTable.Rows.Count > 0 Then
            Me.CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            ' Clearing CurrentRow when nothing matches stops a row from an earlier load from being
            ' read as if it belonged to intID.
            Me.CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

#End Region

End Class
End Namespace
