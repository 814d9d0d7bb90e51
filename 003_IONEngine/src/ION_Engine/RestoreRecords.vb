' Wraps restore_records, whose rows hold a backup link, source, destination, start and end times,
' status and message. The constructors bind BaseObj to the table, and the ID overload also loads
' that record through SetByID. SetByStatus loads rows with a given status into DataTable and
' CurrentRow for the typed properties. UpdateAllInProgressStatuses rewrites InProgress rows in a
' single UPDATE. GetAllRestoreRecordsForDisplay reads a separate display query into a local table
' and leaves DataTable and CurrentRow untouched.
Namespace ION_Engine
Public Class RestoreRecords
    Inherits BaseObj

#Region " Class Member Declarations "
    Private Const m_strTABLE_NAME As String = "restore_records"
    Private Const m_strFLD_ID As String = "re_id_pk"
    Private Const m_strFLD_BACKUP_ID As String = "re_backup_id_fk"
    Private Const m_strFLD_SOURCE As String = "re_source"
    Private Const m_strFLD_DESTINATION As String = "re_destination"
    Private Const m_strFLD_START As String = "re_start"
    Private Const m_strFLD_END As String = "re_end"
    Private Const m_strFLD_STATUS As String = "re_status"
    Private Const m_strFLD_MESSAGE As String = "re_message"
    ''' <summary>
    ''' Passed to BaseObj. Keep it in the same columns as the SELECT in SetByStatus.
    ''' </summary>
    Private Const m_strFIELD_LIST As String = "re_id_pk, re_backup_id_fk, " & _
                                              "re_source, re_destination, " & _
                                              "re_start, re_end, " & _
                                              "re_status, re_message"
#End Region


#Region " Class Property Declarations "

    Friend Property BackupRecordID() As Integer
        'the backup for this file
        Get
            ' A missing backup link reads as 0 instead of throwing.
            If CurrentRow.IsNull(m_strFLD_BACKUP_ID) Then
                Return 0
            End If
            Return CurrentRow.Item(m_strFLD_BACKUP_ID)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_BACKUP_ID) = Value
        End Set
    End Property

    Friend Property Source() As String
        Get
            ' ToString turns a null source into an empty string rather than throwing, because
            ' DBNull.ToString returns an empty string; Destination reads the same way.
            Return CurrentRow.Item(m_strFLD_SOURCE).ToString
        End Get
        Set(ByVal value As String)
            CurrentRow.Item(m_strFLD_SOURCE) = value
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

    Friend Property Destination() As String
        Get
            Return CurrentRow.Item(m_strFLD_DESTINATION).ToString
        End Get
        Set(ByVal value As String)
            CurrentRow.Item(m_strFLD_DESTINATION) = value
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
            ' A job whose end time is still null reads as DateTime.MinValue.
            If CurrentRow.IsNull(m_strFLD_END) Then
                Return DateTime.MinValue
            End If
            Return CurrentRow.Item(m_strFLD_END)
        End Get
        Set(ByVal Value As DateTime)
            CurrentRow.Item(m_strFLD_END) = Value
        End Set
    End Property

    Friend Property Status() As RestoreRecordStatuses
        Get
            ' The stored integer converts to the enum without validation.
            Return CurrentRow.Item(m_strFLD_STATUS)
        End Get
        Set(ByVal Value As RestoreRecordStatuses)
            CurrentRow.Item(m_strFLD_STATUS) = Value
        End Set
    End Property

    ''' <summary>
    ''' These are persisted as the integers 1 to 5 in re_status. GetAllRestoreRecordsForDisplay maps
    ''' each one to text, so a new member needs a case there too.
    ''' </summary>
    Public Enum RestoreRecordStatuses As Integer
        Completed = 1
        InProgress = 2
        Incomplete = 3
        StoppedByUser = 4
        StoppedByError = 5
    End Enum

#End Region


#Region " Class Method Declarations, Client Callable "

    'Constructors
    Friend Sub New()
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, Nothing)
    End Sub

    Friend Sub New(ByVal rmsIONengine As RemoteStation)
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
    End Sub

    ''' <summary>
    ''' Loads the record right after binding. The ReturnValue from SetByID is discarded, so the
    ''' constructor does not report whether the ID was found.
    ''' </summary>
    Friend Sub New(ByVal intID As Integer, ByVal rmsIONengine As RemoteStation)
        MyClass.New(rmsIONengine)
        Me.SetByID(intID)
    End Sub

    Friend Function UpdateAllInProgressStatuses(ByVal enmUpdateStatusTo As RestoreRecordStatuses) As Integer
        'this is used when the engine is started.
        'So, say this engine previously died and there's restore operations marked as in progress in restore records, we dont want to allow a job to start until this has been changed
        Dim strSQL As String = ""

        strSQL = "UPDATE restore_records"
        ' Enums concatenate as their numbers; for example, StoppedByError gives SET re_status = 5
        ' WHERE re_status = 2. Passing InProgress leaves every row as it was.
        strSQL &= " SET re_status = " & enmUpdateStatusTo
        strSQL &= " WHERE re_status = " & RestoreRecordStatuses.InProgress

        ' Returns ExecuteNonQuery's result as an Integer.
        Return Me.ExecuteNonQuery(strSQL)
    End Function

    Friend Overloads Function SetByStatus(ByVal enmStatus As RestoreRecordStatuses) As ReturnValue
        Dim dtsRestoreRecords As DataSet
        Dim strSQL As String = ""

        strSQL = "SELECT re_id_pk, re_backup_id_fk, " & _
        "re_source, re_destination, re_start, re_end, re_status, re_message FROM restore_records"

        ' Uses the same numeric concatenation; for example, InProgress filters on re_status = 2.
        strSQL &= " WHERE re_status = " & enmStatus

        dtsRestoreRecords = Me.ExecuteQuery(strSQL)
        Me.DataTable = dtsRestoreRecords.Tables(0)

        ' Every row with the status stays in DataTable, and CurrentRow is the first. When none
        ' match, CurrentRow is Nothing and property reads throw.
        If DataTable.Rows.Count > 0 Then
            Me.CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            Me.CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

    Friend Function GetAllRestoreRecordsForDisplay() As DataView
        'prepare a dataview with all restored objects, by ID, by restore job,
        '+ retore type, start time, and status
        Dim dtsSource As DataSet
        Dim dtaLocal As DataTable
        Dim dtwLocal As DataView
        Dim strSQL As String = ""
        Dim drwCurrent As DataRow

        ' The display query already uses display column names. re_status is only needed to build
        ' the text and is dropped before returning.
        strSQL = "SELECT ID, [Job Name], [Source], Destination, [Start Time], [End Time], re_status" 'the status is used to create the Status column's value
        strSQL &= " FROM qry_restore_operations_display"
        ' Newest start time first.
        strSQL &= " ORDER BY [Start Time] DESC"

        dtsSource = Me.ExecuteQuery(strSQL)
        dtaLocal = dtsSource.Tables(0)

        dtaLocal.Columns.Add("Status")
        ' SetOrdinal(2) moves the new column to third place, giving ID, Job Name, Status, Source,
        ' Destination, Start Time, End Time, re_status.
        dtaLocal.Columns("Status").SetOrdinal(2)

        For Each drwCurrent In dtaLocal.Rows
            ' CInt on a null re_status throws. Any integer outside the enum falls through to
            ' Unknown Status.
            Select Case CInt(drwCurrent(m_strFLD_STATUS))
                Case RestoreRecords.RestoreRecordStatuses.Completed
                    drwCurrent.Item("Status") = "Completed"
                Case RestoreRecords.RestoreRecordStatuses.Incomplete
                    drwCurrent.Item("Status") = "Incomplete"
                Case RestoreRecords.RestoreRecordStatuses.InProgress
                    drwCurrent.Item("Status") = "In Progress"
                Case RestoreRecords.RestoreRecordStatuses.StoppedByUser
                    drwCurrent.Item("Status") = "Stopped by User"
                Case RestoreRecords.RestoreRecordStatuses.StoppedByError
                    drwCurrent.Item("Status") = "Stopped By Error"
                Case Else
                    drwCurrent.Item("Status") = "Unknown Status"
            End Select
        Next
        ' Removing re_status after the loop leaves only the text status for display.
        dtaLocal.Columns.Remove(m_strFLD_STATUS)
        dtwLocal = New DataView(dtaLocal)
        Return dtwLocal
    End Function

#End Region

End Class
End Namespace
