' Records one row per backed-up item in a DataTable-backed index, holding source, backup and
' destination paths, sizes, timing, status, verification state, type and a message. A row comes
' either from the Index base built from a path, or from an existing DataRow that the second
' constructor makes current through SetToDataRow. The properties read and write columns of the
' current row, SetBySourcePath positions it by source path, and GetDataView returns a renamed copy
' for display. The three enums supply the integer codes for the Status, VerificationStatus and
' Type columns, and BackupFilesIndexCollection keeps several such indexes in order.
Namespace ION_Engine
Public Class BackupFilesIndex
    Inherits Index

    Private Const m_strINDEX_FILE_EXT As String = ".xml"
    Private m_strTABLE_NAME As String = "Files"
    Private m_strFLD_SOURCE_PATH As String = "SourcePath"
    Private m_strFLD_SOURCE_SIZE As String = "SourceSize"
    Private m_strFLD_DESTINATION_PATH As String = "DestinationPath"
    Private m_strFLD_DESTINATION_SIZE As String = "DestinationSize"
    Private m_strFLD_LAST_MODIFIED As String = "LastModifedDate"
    Private m_strFLD_PROCESS_TIME As String = "ProcessingTime"
    ''' <summary>
    ''' Each field must equal the literal column name in GetDataSchema, including the
    ''' LastModifedDate spelling, or the property lookups fail.
    ''' </summary>
    Private m_strFLD_BACKUP_PATH As String = "BackupPath"
    Private m_strFLD_VERIFICATION_STATUS As String = "VerificationStatus"


    'Indexes are accessed through this constructor.
    Friend Sub New(ByVal strPath As String, Optional ByVal blnRecreate As Boolean = True)
        MyBase.New(strPath, blnRecreate)

        ' Row 0 becomes current only when the loaded table has rows.
        If Me.Rows.Count > 0 Then Me.CurrentRowPosition = 0

    End Sub

    ''' <summary>
    ''' Wraps a given row without loading from a path: the base receives an empty path and no
    ''' recreation, then SetToDataRow makes the row current.
    ''' </summary>
    Friend Sub New(ByVal dr As DataRow)
        MyBase.New("", False)
        SetToDataRow(dr)

        If Me.Rows.Count > 0 Then Me.CurrentRowPosition = 0

    End Sub
#Region " DB properties "

    Friend Property ID() As Integer
        Get
            ' The ID cell is converted through its text; a DBNull cell gives an empty string and
            ' CInt throws.
            Return CInt(Me.CurrentRow.Item(m_strFLD_ID).ToString)
        End Get
        Set(ByVal Value As Integer)
            Me.CurrentRow.Item(m_strFLD_ID) = Value
        End Set
    End Property

    Friend Property SourcePath() As String
        Get
            Return Me.CurrentRow.Item(m_strFLD_SOURCE_PATH).ToString()
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item(m_strFLD_SOURCE_PATH) = Value
        End Set
    End Property
    Friend Property BackupPath() As String
        Get
            Return Me.CurrentRow.Item(m_strFLD_BACKUP_PATH).ToString()
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item(m_strFLD_BACKUP_PATH) = Value
        End Set
    End Property

    Friend Property DestinationPath() As String
        Get
            Return Me.CurrentRow.Item(m_strFLD_DESTINATION_PATH).ToString
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item(m_strFLD_DESTINATION_PATH) = Value
        End Set
    End Property

    Friend Property SourceSize() As Long
        Get
            ' A newly created row holds DBNull here until it is assigned; that reads as 0.
            If IsDBNull(Me.CurrentRow.Item(m_strFLD_SOURCE_SIZE)) Then Return 0
            Return CLng(Me.CurrentRow.Item(m_strFLD_SOURCE_SIZE).ToString)
        End Get
        Set(ByVal Value As Long)
            Me.CurrentRow.Item(m_strFLD_SOURCE_SIZE) = Value
        End Set
    End Property

    Friend Property DestinationSize() As Long
        Get
            If IsDBNull(Me.CurrentRow.Item(m_strFLD_DESTINATION_SIZE)) Then Return 0
            Return CLng(Me.CurrentRow.Item(m_strFLD_DESTINATION_SIZE).ToString)
        End Get
        Set(ByVal Value As Long)
            Me.CurrentRow.Item(m_strFLD_DESTINATION_SIZE) = Value
        End Set
    End Property

    Friend Property StartTime() As Date
        Get
            Return CDate(Me.CurrentRow.Item(m_strFLD_START).ToString)
        End Get
        Set(ByVal Value As Date)
            Me.CurrentRow.Item(m_strFLD_START) = Value
        End Set
    End Property

    Friend Property EndTime() As Date
        Get
            ' End is nullable in the schema; a row with no end time gives an empty string, which
            ' CDate cannot convert, so this value is readable only after it has been set.
            Return CDate(Me.CurrentRow.Item(m_strFLD_END).ToString)
        End Get
        Set(ByVal Value As Date)
            Me.CurrentRow.Item(m_strFLD_END) = Value
        End Set
    End Property

    Friend Property ProcessingTime() As Long
        Get
            Return CLng(Me.CurrentRow.Item(m_strFLD_PROCESS_TIME).ToString)
        End Get
        Set(ByVal Value As Long)
            Me.CurrentRow.Item(m_strFLD_PROCESS_TIME) = Value
        End Set
    End Property

    Friend Property LastModifedDate() As Date
        Get
            Return CDate(Me.CurrentRow.Item(m_strFLD_LAST_MODIFIED).ToString)
        End Get
        Set(ByVal Value As Date)
            Me.CurrentRow.Item(m_strFLD_LAST_MODIFIED) = Value
        End Set
    End Property

    Friend Property Status() As FileIndexStatuses
        Get
            ' The Int32 code maps onto FileIndexStatuses; for example, a stored 6 reads as
            ' NotChanged.
            Return CInt(Me.CurrentRow.Item(m_strFLD_STATUS).ToString)
        End Get
        Set(ByVal Value As FileIndexStatuses)
            Me.CurrentRow.Item(m_strFLD_STATUS) = Value
        End Set
    End Property

    Friend Property VerificationStatus() As FileVerificationStatuses
        Get
            ' A table without a VerificationStatus column, or a row holding DBNull in it, reads as
            ' NotVerified instead of throwing; the setter does no such check and needs the column
            ' to exist.
            If Me.DataTable.Columns.Contains(m_strFLD_VERIFICATION_STATUS) Then
                If Me.CurrentRow.IsNull(m_strFLD_VERIFICATION_STATUS) Then Return FileVerificationStatuses.NotVerified
                Return CInt(Me.CurrentRow.Item(m_strFLD_VERIFICATION_STATUS).ToString)
            End If
            Return FileVerificationStatuses.NotVerified
        End Get
        Set(ByVal Value As FileVerificationStatuses)
            Me.CurrentRow.Item(m_strFLD_VERIFICATION_STATUS) = Value
        End Set
    End Property

    Friend Property Message() As String
        Get
            If IsDBNull(Me.CurrentRow.Item(m_strFLD_MESSAGE)) Then Return ""
            Return Me.CurrentRow.Item(m_strFLD_MESSAGE).ToString
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item(m_strFLD_MESSAGE) = Value
        End Set
    End Property

    Friend Property Type() As FileTypes
        Get
            ' A DBNull Type reads as File (0); otherwise CInt converts the stored value directly
            ' rather than through its text.
            If Me.CurrentRow.IsNull(m_strFLD_TYPE) Then Return FileTypes.File
            Return CInt(Me.CurrentRow.Item(m_strFLD_TYPE))
        End Get
        Set(ByVal Value As FileTypes)
            Me.CurrentRow.Item(m_strFLD_TYPE) = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' ID here is Int64, unique and auto-incremented. End and Message are the only nullable
    ''' columns, so every other column must be filled before a row is added to the table.
    ''' </summary>
    Protected Overrides Function GetDataSchema() As System.Data.DataTable

        Dim dt As New System.Data.DataTable("Files")
        Dim dcNew As DataColumn
        'ID
        dcNew = dt.Columns.Add("ID", System.Type.GetType("System.Int64"))
        dcNew.AllowDBNull = False
        dcNew.Unique = True
        dcNew.AutoIncrement = True

        'Backup Path
        dcNew = dt.Columns.Add("BackupPath", System.Type.GetType("System.String"))
        dcNew.AllowDBNull = False
        dcNew.Unique = False

        'SourcePath
        dcNew = dt.Columns.Add("SourcePath", System.Type.GetType("System.String"))
        dcNew.AllowDBNull = False
        dcNew.Unique = False

        'SourceSize
        dcNew = dt.Columns.Add("SourceSize", System.Type.GetType("System.Int64"))
        dcNew.AllowDBNull = False

        'DestinationPath
        dcNew = dt.Columns.Add("DestinationPath", System.Type.GetType("System.String"))
        dcNew.AllowDBNull = False

        'DestinationSize
        dcNew = dt.Columns.Add("DestinationSize", System.Type.GetType("System.Int64"))
        dcNew.AllowDBNull = False

        'Start
        dcNew = dt.Columns.Add("Start", System.Type.GetType("System.DateTime"))
        dcNew.AllowDBNull = False

        'End
        dcNew = dt.Columns.Add("End", System.Type.GetType("System.DateTime"))
        dcNew.AllowDBNull = True

        'ProcessingTime
        dcNew = dt.Columns.Add("ProcessingTime", System.Type.GetType("System.Int64"))
        dcNew.AllowDBNull = False

        'LastModifedDate 
        dcNew = dt.Columns.Add("LastModifedDate", System.Type.GetType("System.DateTime"))
        dcNew.AllowDBNull = False

        'VerificationStatus
        dcNew = dt.Columns.Add("VerificationStatus", System.Type.GetType("System.Int32"))
        dcNew.AllowDBNull = False

        'Status
        dcNew = dt.Columns.Add("Status", System.Type.GetType("System.Int32"))
        dcNew.AllowDBNull = False

        'File/Directory
        dcNew = dt.Columns.Add("Type", System.Type.GetType("System.Int32"))
        dcNew.AllowDBNull = False

        'Message
        dcNew = dt.Columns.Add("Message", System.Type.GetType("System.String"))
        dcNew.AllowDBNull = True
        Return dt

    End Function

    Friend Function SetToDataRow(ByVal dr As DataRow) As ReturnValue

        ' Success is returned for any argument; the row is not checked for Nothing or against this
        ' schema, so later property reads depend on the row having these columns.
        CurrentRow = dr
        Return ReturnValue.Success

    End Function


    Friend Function SetBySourcePath(ByVal strPath As String) As ReturnValue
        ' Quotes are doubled for the Select filter: D:\Q'1\a.txt becomes SourcePath =
        ' 'D:\Q''1\a.txt'. String comparison follows the table's CaseSensitive setting, which is
        ' False by default.
        strPath = strPath.Replace("'", "''")
        Dim drColl() As DataRow = DataTable.Select(m_strFLD_SOURCE_PATH & " = '" & strPath & "'")

        ' When nothing matches, the current row is unchanged and Failed is returned; when there
        ' are duplicates, the first match becomes current.
        If drColl.Length < 1 Then Return ReturnValue.Failed

        Me.CurrentRow = drColl(0)
        Return ReturnValue.Success

    End Function

    Friend Function GetDataView() As DataView

        ' Renaming happens on a copy so the real column names, which the properties rely on, stay
        ' intact; edits made through the view stay in the copy.
        Dim dtCopy As DataTable = DataTable.Copy
        dtCopy.Columns(m_strFLD_DESTINATION_PATH).ColumnName = "Destination Path"
        dtCopy.Columns(m_strFLD_DESTINATION_SIZE).ColumnName = "Destination Size"
        dtCopy.Columns(m_strFLD_LAST_MODIFIED).ColumnName = "Last Modified Date"
        dtCopy.Columns(m_strFLD_PROCESS_TIME).ColumnName = "Processing Time"
        dtCopy.Columns(m_strFLD_SOURCE_PATH).ColumnName = "Source Path"
        dtCopy.Columns(m_strFLD_SOURCE_SIZE).ColumnName = "Source Size"
        Dim dvResults As New DataView(dtCopy)
        Return dvResults

    End Function
    ''' <summary>
    ''' These codes are stored as plain integers. The values 7 and 8 are unused and Deleted is 9, so
    ''' any check over a range of values must allow for that gap. Pending is 1 here, not 0 as in
    ''' ExchangeIndexStatuses.
    ''' </summary>
    Public Enum FileIndexStatuses As Integer

        Limbo = 0
        'Not processed

        Pending = 1
        'Indicates that the file is new and was not yet processed.

        BackedUp = 2
        'Indicates that the file was processed and is ok.

        SkippedWithPurpose = 3
        ' Should come from prev backups or filtered.

        SkippedDueToError = 4
        ' Error in copy or access denied.

        Removed = 5
        'Indicates that the file was treated as deleted and processed.

        NotChanged = 6
        ' Not changed since last
        Deleted = 9
        'Indicates that the file was marked as deleted but was not yet processed

    End Enum
    ''' <summary>
    ''' These are the codes for the VerificationStatus column; 0 is also what the getter returns
    ''' when the column or value is missing.
    ''' </summary>
    Friend Enum FileVerificationStatuses As Integer
        NotVerified = 0
        VerifiedSuccessfully = 1
        VerifyFailed = 2
    End Enum

    ''' <summary>
    ''' These are the codes for the Type column; a DBNull Type reads as File (0).
    ''' </summary>
    Friend Enum FileTypes As Integer
        File = 0
        ' regular file
        OutlookFile = 1
        ' attachemnt
    End Enum
End Class
''' <summary>
''' A typed list of BackupFilesIndex objects built on CollectionBase; entries keep insertion order,
''' and InsertAt shifts later entries up by one.
''' </summary>
Class BackupFilesIndexCollection
    Inherits CollectionBase
    Friend Sub Add(ByVal Param As BackupFilesIndex)
        List.Add(Param)
    End Sub
    Friend Sub InsertAt(ByVal intIndex As Integer, ByVal Param As BackupFilesIndex)
        List.Insert(intIndex, Param)
    End Sub
    Friend Sub Add(ByVal strIndexPath As String)
        ' Builds the index from the path with recreate set to True, which is also the path
        ' constructor's default.
        Dim recNew As New BackupFilesIndex(strIndexPath, True)
        List.Add(recNew)
    End Sub
    Friend Overridable Default ReadOnly Property Item(ByVal index As Integer) As BackupFilesIndex
        Get
            ' An out-of-range index raises ArgumentOutOfRangeException from the underlying list.
            ' The cast succeeds because the add methods here store only BackupFilesIndex objects.
            Return CType(List.Item(index), BackupFilesIndex)
        End Get
    End Property
End Class
End Namespace
