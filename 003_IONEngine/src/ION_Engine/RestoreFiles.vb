' Maps the restore_files table onto typed properties over BaseObj's CurrentRow.
' SetByRestoreRecordID loads every file row for a restore record into DataTable and selects the
' first. The properties then read and write that row, and GetPrettyDataView turns the whole loaded
' table into a display copy with friendly column names and a text Status. The loader has to run
' before either one, since both work on the table it fills.
Imports System.Data.SqlClient

Namespace ION_Engine
Public Class RestoreFiles
    Inherits BaseObj

#Region " Class Member Declarations "
    Private Const m_strTABLE_NAME As String = "restore_files"
    Private Const m_strFLD_ID As String = "rf_id_pk"
    Private Const m_strFLD_RESTORE_ID As String = "rf_restore_id_fk"
    Private Const m_strFLD_SOURCE As String = "rf_source"
    Private Const m_strFLD_DESTINATION As String = "rf_destination"
    Private Const m_strFLD_START As String = "rf_start"
    Private Const m_strFLD_END As String = "rf_end"
    Private Const m_strFLD_MESSAGE As String = "rf_message"
    Private Const m_strFLD_STATUS As String = "rf_status"
    ''' <summary>
    ''' Passed to BaseObj. Keep it matching the SELECT in SetByRestoreRecordID and the column
    ''' renames in GetPrettyDataView, which expect each of these columns to exist.
    ''' </summary>
    Private Const m_strFIELD_LIST As String = "rf_id_pk, " & _
                                              "rf_restore_id_fk, " & _
                                              "rf_source, " & _
                                              "rf_destination, " & _
                                              "rf_start, " & _
                                              "rf_end, " & _
                                              "rf_message, " & _
                                              "rf_status"
#End Region


#Region " Class Property Declarations "

    Friend Property Source() As String
        Get
            ' Read without a null check, so a null source throws on the implicit conversion to
            ' String; Destination behaves the same way.
            Return CurrentRow.Item(m_strFLD_SOURCE)
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item(m_strFLD_SOURCE) = Value
        End Set
    End Property

    Friend Property Destination() As String
        Get
            Return CurrentRow.Item(m_strFLD_DESTINATION)
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item(m_strFLD_DESTINATION) = Value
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
            ' A null end time reads as the sentinel literal below, marking a file restore that has
            ' not finished.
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
            ' Messages are truncated to 255 characters before storing; a 300-character message
            ' keeps characters 0 to 254. Passing Nothing throws on Length.
            If value.Length > 255 Then
                value = value.Substring(0, 255)
            End If
            CurrentRow.Item(m_strFLD_MESSAGE) = value
        End Set
    End Property

    Friend Property Status() As RestoreFileStatuses
        Get
            ' The integer converts to the enum without validation, so unnamed values pass through.
            Return CurrentRow.Item(m_strFLD_STATUS)
        End Get
        Set(ByVal value As RestoreFileStatuses)
            CurrentRow.Item(m_strFLD_STATUS) = value
        End Set
    End Property


    ''' <summary>
    ''' Only two statuses exist here, so any rf_status other than 1 or 2 gets no text in
    ''' GetPrettyDataView.
    ''' </summary>
    Public Enum RestoreFileStatuses As Integer
        SuccessfullyRestored = 1
        Skipped = 2
    End Enum
#End Region


#Region " Class Method Declarations "

    Friend Sub New(ByVal rmsIONengine As RemoteStation)
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
    End Sub

    Friend Sub New()
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, Nothing)
    End Sub

    Friend Function GetPrettyDataView() As DataView
        'this was added to make the fields pretty so we dont have to change the grid
        Dim dtaThis As DataTable = DataTable.Copy
        Dim drwThis As DataRow
        Dim dvwThis As DataView

        dtaThis.Columns(m_strFLD_DESTINATION).ColumnName = "Restored to"
        dtaThis.Columns(m_strFLD_END).ColumnName = "End Time"
        dtaThis.Columns(m_strFLD_START).ColumnName = "Start Time"
        dtaThis.Columns(m_strFLD_MESSAGE).ColumnName = "Message"
        dtaThis.Columns(m_strFLD_SOURCE).ColumnName = "Restored from"
        dtaThis.Columns(m_strFLD_RESTORE_ID).ColumnName = "Restore ID"
        dtaThis.Columns(m_strFLD_ID).ColumnName = "ID"

        'Add a new column that holds the "pretty" status
        dtaThis.Columns(m_strFLD_STATUS).ColumnName = "StatusValue"
        dtaThis.Columns.Add("Status")

        For Each drwThis In dtaThis.Rows
            ' A null StatusValue throws on the enum conversion. Any value outside the two cases
            ' leaves Status as DBNull.
            Select Case CType(drwThis("StatusValue"), RestoreFileStatuses)
                Case RestoreFileStatuses.SuccessfullyRestored
                    drwThis("Status") = "Successfully Restored"
                Case RestoreFileStatuses.Skipped
                    drwThis("Status") = "Skipped"
            End Select
        Next

        ' The view is built over the copy, so edits made through it do not reach DataTable or
        ' CurrentRow.
        dvwThis = New DataView(dtaThis)
        Return dvwThis
    End Function

    Friend Function SetByRestoreRecordID(ByVal intID As Integer) As ReturnValue
        'Accepts restore record's ID and returns the most recent restore file record for that ID.
        Dim dtsRestoreFiles As DataSet
        Dim strSQL As String = ""

        strSQL = "SELECT rf_id_pk, rf_restore_id_fk, " & _
        "rf_source, rf_destination, rf_start, rf_end, rf_message, " & _
        "rf_status FROM restore_files"

        ' Concatenates the integer ID into the filter; for example, 7 gives WHERE rf_restore_id_fk
        ' = 7.
        strSQL &= " WHERE rf_restore_id_fk = " & intID

        dtsRestoreFiles = Me.ExecuteQuery(strSQL)
        ' All matching file rows stay in DataTable for GetPrettyDataView. CurrentRow is only the
        ' first, in whatever order the database returns them.
        Me.DataTable = dtsRestoreFiles.Tables(0)

        If DataTable.Rows.Count > 0 Then
            Me.CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            ' Set to Nothing when nothing matches, so reading a property afterwards throws rather
            ' than showing an earlier row.
            Me.CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function
#End Region

End Class

End Namespace
