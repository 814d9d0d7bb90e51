' Keeps a table of received-file records in memory and persists it as XML at one file path. The
' abstract base loads the file into a DataTable in its constructor; when the file is missing,
' unreadable or empty and recreation is allowed, it writes an empty table built from the subclass
' schema instead. It also tracks one current row, which every typed property of
' ReceiveFileRecordIndex reads and writes. Callers must select a row (by position, source path or
' version ID) or create one before using those properties, and call Save to write the table back.
' The collection holds several such indexes keyed by their file path.
Option Explicit On 

Imports System.IO
Imports System.Xml
Imports System.Diagnostics

Namespace ION_Engine
''' <summary>
''' Base for XML-file indexes; subclasses supply only the column layout through GetDataSchema and
''' add typed accessors over CurrentRow.
''' </summary>
Public MustInherit Class Index

    ''' <summary>
    ''' Column names shared with subclasses; they are used as DataRow item keys, so each must match
    ''' a column in the loaded or generated table exactly.
    ''' </summary>
    Protected m_strFLD_ID As String = "ID"
    Protected m_strFLD_JOB_ID As String = "JobID"
    Protected m_strFLD_JOB_NAME As String = "JobName"
    Protected m_strFLD_TYPE As String = "Type"
    Protected m_strFLD_DESCRIPTION As String = "Description"
    Protected m_strFLD_COMPRESSION As String = "Compression"
    Protected m_strFLD_ENCRYPTION As String = "Encryption"
    Protected m_strFLD_PASSWORD As String = "Password"
    Protected m_strFLD_DESTINATION As String = "Destination"
    Protected m_strFLD_OUTPUT_FILE_TYPE As String = "OutputFileType"
    Protected m_strFLD_PARENT_JOB_ID As String = "ParentJobID"
    Protected m_strFLD_PARENT_JOB_NAME As String = "ParentJobName"
    Protected m_strFLD_START As String = "Start"
    Protected m_strFLD_END As String = "End"
    Protected m_strFLD_TOTAL_SIZE As String = "TotalSize"
    Protected m_strFLD_TOTAL_BYTES_PROCESSED As String = "TotalBytesProcessed"
    Protected m_strFLD_TOTAL_FILES As String = "TotalFiles"
    Protected m_strFLD_FILES_PROCESSED As String = "FilesProcessed"
    Protected m_strFLD_FILES_SKIPPED As String = "FilesSkipped"
    Protected m_strFLD_FILE_ERRORS As String = "FileErrors"
    Protected m_strFLD_STATUS As String = "Status"
    Protected m_strFLD_MESSAGE As String = "Message"

    ''' <summary>
    ''' Replaced wholesale by the constructor, either with a copy of the loaded table or with a
    ''' fresh schema-only table.
    ''' </summary>
    Private m_dt As New DataTable()
    Private m_intCurrentRow As Integer
    ''' <summary>
    ''' CurrentRow and CurrentRowPosition can disagree, because selecting by path or version ID sets
    ''' only the row.
    ''' </summary>
    Private m_rowCurrent As DataRow

    ''' <summary>
    ''' True while m_rowCurrent holds a detached row from CreateNewRow that AddNewRow has not yet
    ''' put into the table.
    ''' </summary>
    Public m_blnNewRow As Boolean

    Private m_strFilePath As String
    Private m_strTableName As String
    Private m_strIDField As String

    ''' <summary>
    ''' Values start at 1, so a zero read from a row matches none of them.
    ''' </summary>
    Friend Enum OperationStatuses
        Awaiting = 1
        InProgress = 2
        Completed = 3
        PartiallyCompleted = 4
        StoppedByError = 5
        StoppedByUser = 6
    End Enum

    ''' <summary>
    ''' Failed is 0 and Success is 1, so a function that exits without a Return yields Failed.
    ''' </summary>
    Public Enum ReturnValue As Long
        Success = 1
        Failed = 0
    End Enum

    ''' <summary>
    ''' An empty path loads nothing and leaves a column-less table. A read failure without
    ''' blnRecreate is only logged, and control then reaches the table copy below, which throws
    ''' because the DataSet has no tables.
    ''' </summary>
    Friend Sub New(ByVal strPath As String, ByVal blnRecreate As Boolean)

        FilePath = strPath

        If strPath <> "" Then
            If File.Exists(strPath) Then
                Dim ds As New DataSet()
                Try
                    ' ReadXml without an embedded schema infers columns as strings, which is why
                    ' several accessors convert through ToString.
                    ds.ReadXml(strPath)
                Catch exErr As Exception
                    ' The corrupt file is replaced, and control continues to the table count check
                    ' below, which sees the empty DataSet and rebuilds the file once more before
                    ' exiting.
                    If blnRecreate Then
                        g_objLogger.Log("XML File is corrupt and will be recreated - [" & exErr.Message & "]", EventLogEntryType.Warning)
                        File.Delete(strPath)
                        m_dt = GetDataSchema()
                        m_dt.WriteXml(strPath)
                    Else
                        g_objLogger.Log("File not valid - [" & exErr.Message & "]", EventLogEntryType.Warning)
                    End If
                End Try

                ' A file that parses but yields no tables is rebuilt when recreation is allowed;
                ' otherwise the copy below throws.
                If ds.Tables.Count = 0 Then
                    If blnRecreate Then
                        File.Delete(strPath)
                        m_dt = GetDataSchema()
                        m_dt.WriteXml(strPath)
                        Exit Sub
                    End If
                End If

                Try
                    ' Copy detaches the table from the DataSet, so the DataSet can be dropped
                    ' while the index keeps its rows.
                    DataTable = ds.Tables(0).Copy()
                    ds = Nothing

                Catch exErr As Exception
                    Throw New Exception("Cannot read Index because it has no records in it.  [" & exErr.Message & "] -- Path=[" & strPath & "]")

                End Try

            Else
                ' A missing file is created at once, so FilePath exists on disk after construction
                ' in this case.
                If blnRecreate Then
                    m_dt = GetDataSchema()
                    m_dt.WriteXml(strPath)
                Else
                    g_objLogger.Log("File does not exist", EventLogEntryType.Warning)
                End If
            End If

        End If

    End Sub

    Friend Property FilePath() As String
        Get
            Return m_strFilePath
        End Get
        Private Set(ByVal Value As String)
            m_strFilePath = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting the position also loads that row; a value outside 0 to Count - 1 makes
    ''' DataRowCollection throw.
    ''' </summary>
    Friend Property CurrentRowPosition() As Integer
        Get
            Return m_intCurrentRow
        End Get
        Set(ByVal Value As Integer)
            m_intCurrentRow = Value
            m_rowCurrent = DataTable.Rows(m_intCurrentRow)
        End Set
    End Property

    Friend Property CurrentRow() As DataRow
        Get
            Return m_rowCurrent
        End Get
        Set(ByVal Value As DataRow)
            ' This does not change CurrentRowPosition.
            m_rowCurrent = Value
        End Set
    End Property

    Public ReadOnly Property Rows() As DataRowCollection
        Get
            Return DataTable.Rows
        End Get
    End Property

    ''' <summary>
    ''' Counts rows in any state, including rows marked deleted but not yet accepted.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            If DataTable Is Nothing Then
                Return 0
            Else
                Return DataTable.Rows.Count
            End If
        End Get
    End Property

    Friend Property DataTable() As DataTable
        Get
            Return m_dt
        End Get
        Set(ByVal Value As DataTable)
            m_dt = Value
        End Set
    End Property

    ''' <summary>
    ''' NewRow gives a row with this table's columns but outside Rows; it is not saved until
    ''' AddNewRow adds it.
    ''' </summary>
    Public Overridable Sub CreateNewRow()

        m_rowCurrent = DataTable.NewRow

        m_blnNewRow = True

    End Sub

    ''' <summary>
    ''' After a successful add CurrentRow is Nothing, so typed accessors fail until a row is
    ''' selected again or Save restores one. Rows.Add throws if a non-nullable column is still null.
    ''' </summary>
    Public Overridable Function AddNewRow() As ReturnValue

        If m_blnNewRow Then
            DataTable.Rows.Add(m_rowCurrent)
            m_rowCurrent = Nothing
            m_blnNewRow = False
            Return ReturnValue.Success
        Else
            Return ReturnValue.Failed
        End If

    End Function

    Public Overridable Function GetByID(ByVal intID As Integer) As ReturnValue

        Dim strFilter As String
        Dim arrRows() As DataRow

        strFilter = m_strIDField & " = " & intID

        arrRows = DataTable.Select(strFilter)


    End Function

    Public Overridable Function Delete() As ReturnValue


        ' This deletes CurrentRow, the row last selected. The row is
        ' only marked deleted, so it stays in Rows and in Count.
        CurrentRow.Delete()

        Return ReturnValue.Success


    End Function

    ''' <summary>
    ''' Reads the file on disk, not the in-memory table, so changes made since the last Save are
    ''' absent. XmlResolver is Nothing, so no external resources are fetched while loading.
    ''' </summary>
    Friend Function GetXML() As String

        Dim m_xmlDoc As New XmlDocument

        m_xmlDoc.XmlResolver = Nothing
        m_xmlDoc.Load(FilePath)

        Return m_xmlDoc.InnerXml

    End Function

    ''' <summary>
    ''' Overwrites FilePath with the whole table, then restores a current row if AddNewRow or a
    ''' failed lookup left none.
    ''' </summary>
    Friend Sub Save()


        Try
            Dim Stopwatch = New Stopwatch()
            Stopwatch = Stopwatch.StartNew
            DataTable.WriteXml(FilePath)
            Stopwatch.Stop()


            If DataTable.Rows.Count > 0 AndAlso CurrentRow Is Nothing Then
                ' When no row is selected, CurrentRow is set to the row at CurrentRowPosition. A
                ' row chosen with SetBySourcePath or SetByVersionID stays selected.
                CurrentRow = DataTable.Rows(CurrentRowPosition)
            End If

        Catch exErr As SqlClient.SqlException
            Throw New Exception(exErr.ToString)

        Catch e As Exception
            Throw e

        End Try


    End Sub

    ''' <summary>
    ''' Clone copies only the columns, and ImportRow copies each matching row, so edits to the
    ''' returned table do not touch the index. The argument uses DataTable.Select filter syntax.
    ''' </summary>
    Friend Function ExecuteSelect(ByVal strSelect As String) As DataTable

        Dim dt As DataTable

        dt = DataTable.Clone

        For Each rowSelected As DataRow In DataTable.Select(strSelect)
            dt.ImportRow(rowSelected)
        Next

        Return dt


    End Function


    ''' <summary>
    ''' Called from the base constructor before the subclass constructor body runs, so an override
    ''' may rely only on constants.
    ''' </summary>
    Protected MustOverride Function GetDataSchema() As DataTable

End Class


''' <summary>
''' Record of received file versions; every property reads or writes CurrentRow and throws a
''' NullReferenceException when no row is selected.
''' </summary>
Public Class ReceiveFileRecordIndex
    Inherits Index

    Private Const m_strTABLE_NAME As String = "receive_file_record_versions"
    Private Const m_strFLD_BACKUP_DATE As String = "BackupDate"
    Private Const m_strFLD_LAST_MODIFIED_DATE As String = "LastModifiedDate"
    Private Const m_strFLD_SOURCE_PATH As String = "SourcePath"
    Private Const m_strFLD_SOURCE_SIZE As String = "SourceSize"
    Private Const m_strFLD_DESTINATION_SIZE As String = "DestinationSize"
    Private Const m_strFLD_RECEIVE_ID As String = "ReceiveID"
    Private Const m_strFLD_SOURCE_VERSION_ID As String = "SourceVersionID"
    Private Const m_strFLD_PROCESS_TIME As String = "ProcessingTime"
    Private Const m_strFLD_BACKUP_PATH As String = "BackupPath"
    Private Const m_strFLD_VERIFICATION_STATUS As String = "VerificationStatus"

    ''' <summary>
    ''' Recreation defaults to True. Position 0 is selected only when rows exist, so an empty index
    ''' starts with CurrentRow set to Nothing.
    ''' </summary>
    Friend Sub New(ByVal strPath As String, Optional ByVal blnRecreate As Boolean = True)

        MyBase.New(strPath, blnRecreate)

        If Rows.Count > 0 Then CurrentRowPosition = 0

    End Sub

    ''' <summary>
    ''' CType also converts the numeric text held in string columns inferred from XML, such as "12"
    ''' to 12.
    ''' </summary>
    Friend Property ReceiveRecordID() As Integer
        Get
            Return CType(CurrentRow.Item(m_strFLD_RECEIVE_ID), Integer)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_RECEIVE_ID) = Value
        End Set
    End Property

    Friend Property SourceVersionID() As Integer
        Get
            Return CType(CurrentRow.Item(m_strFLD_SOURCE_VERSION_ID), Integer)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_SOURCE_VERSION_ID) = Value
        End Set
    End Property

    Friend Property LastModified() As Date
        Get
            Return CType(CurrentRow.Item(m_strFLD_LAST_MODIFIED_DATE), Date)
        End Get
        Set(ByVal Value As Date)
            CurrentRow.Item(m_strFLD_LAST_MODIFIED_DATE) = Value
        End Set
    End Property

    Friend Property BackupDate() As Date
        Get
            Return CType(CurrentRow.Item(m_strFLD_BACKUP_DATE), Date)
        End Get
        Set(ByVal Value As Date)
            CurrentRow.Item(m_strFLD_BACKUP_DATE) = Value
        End Set
    End Property

    ''' <summary>
    ''' Shares its column with SourceSize, but this getter throws on DBNull, whereas SourceSize
    ''' returns 0.
    ''' </summary>
    Friend Property SourceFileSize() As Long
        Get
            Return CType(CurrentRow.Item(m_strFLD_SOURCE_SIZE), Long)
        End Get
        Set(ByVal Value As Long)
            CurrentRow.Item(m_strFLD_SOURCE_SIZE) = Value
        End Set
    End Property

    Friend Property DestinationFileSize() As Long
        Get
            Return CType(CurrentRow.Item(m_strFLD_DESTINATION_SIZE), Long)
        End Get
        Set(ByVal Value As Long)
            CurrentRow.Item(m_strFLD_DESTINATION_SIZE) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null Destination reads as an empty string, so callers need no DBNull check.
    ''' </summary>
    Friend Property Destination() As String
        Get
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

    ''' <summary>
    ''' DBNull.ToString is an empty string, so a null path reads as "".
    ''' </summary>
    Friend Property SourcePath() As String
        Get
            Return CurrentRow.Item(m_strFLD_SOURCE_PATH).ToString
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item(m_strFLD_SOURCE_PATH) = Value
        End Set
    End Property

    Friend Property BackupPath() As String
        Get
            Return CurrentRow.Item(m_strFLD_BACKUP_PATH).ToString
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item(m_strFLD_BACKUP_PATH) = Value
        End Set
    End Property

    ''' <summary>
    ''' Converts through text, so both an Int64 column and an inferred string column give the same
    ''' number; for example "2048" gives 2048.
    ''' </summary>
    Friend Property SourceSize() As Long
        Get
            If IsDBNull(CurrentRow.Item(m_strFLD_SOURCE_SIZE)) Then
                Return 0
            Else
                Return CLng(CurrentRow.Item(m_strFLD_SOURCE_SIZE).ToString)
            End If

        End Get
        Set(ByVal Value As Long)
            CurrentRow.Item(m_strFLD_SOURCE_SIZE) = Value
        End Set
    End Property

    Friend Property DestinationSize() As Long
        Get
            If IsDBNull(CurrentRow.Item(m_strFLD_DESTINATION_SIZE)) Then
                Return 0
            Else
                Return CLng(CurrentRow.Item(m_strFLD_DESTINATION_SIZE).ToString)
            End If

        End Get
        Set(ByVal Value As Long)
            CurrentRow.Item(m_strFLD_DESTINATION_SIZE) = Value
        End Set
    End Property

    ''' <summary>
    ''' Going through ToString lets both DateTime values and dates read back as text convert with
    ''' CDate.
    ''' </summary>
    Friend Property StartTime() As Date
        Get
            Return CDate(CurrentRow.Item(m_strFLD_START).ToString)
        End Get
        Set(ByVal Value As Date)
            CurrentRow.Item(m_strFLD_START) = Value
        End Set
    End Property

    ''' <summary>
    ''' End may be null in the schema; a null becomes an empty string, which CDate rejects, so read
    ''' this only after End has been set.
    ''' </summary>
    Friend Property EndTime() As Date
        Get
            Return CDate(CurrentRow.Item(m_strFLD_END).ToString)
        End Get
        Set(ByVal Value As Date)
            CurrentRow.Item(m_strFLD_END) = Value
        End Set
    End Property

    Friend Property ProcessingTime() As Long
        Get
            Return CLng(CurrentRow.Item(m_strFLD_PROCESS_TIME).ToString)
        End Get
        Set(ByVal Value As Long)
            CurrentRow.Item(m_strFLD_PROCESS_TIME) = Value
        End Set
    End Property

    ''' <summary>
    ''' The stored value is read as text and then converted to the enum, so numeric text such as "3"
    ''' maps to the member whose value is 3.
    ''' </summary>
    Friend Property Status() As BackupFilesIndex.FileIndexStatuses
        Get
            Return CType(CurrentRow.Item(m_strFLD_STATUS).ToString, BackupFilesIndex.FileIndexStatuses)
        End Get
        Set(ByVal Value As BackupFilesIndex.FileIndexStatuses)
            CurrentRow.Item(m_strFLD_STATUS) = Value
        End Set
    End Property

    ''' <summary>
    ''' A table without this column, or a row where it is null, reads as NotVerified. The setter
    ''' does no such check and needs the column to exist.
    ''' </summary>
    Friend Property VerificationStatus() As BackupFilesIndex.FileVerificationStatuses
        Get
            If DataTable.Columns.Contains(m_strFLD_VERIFICATION_STATUS) Then
                If CurrentRow.IsNull(m_strFLD_VERIFICATION_STATUS) Then
                    Return BackupFilesIndex.FileVerificationStatuses.NotVerified
                Else
                    Return CType(CurrentRow.Item(m_strFLD_VERIFICATION_STATUS).ToString, BackupFilesIndex.FileVerificationStatuses)
                End If
            Else
                Return BackupFilesIndex.FileVerificationStatuses.NotVerified
            End If

        End Get
        Set(ByVal Value As BackupFilesIndex.FileVerificationStatuses)
            CurrentRow.Item(m_strFLD_VERIFICATION_STATUS) = Value
        End Set
    End Property


    ''' <summary>
    ''' A null Type reads as File.
    ''' </summary>
    Friend Property Type() As BackupFilesIndex.FileTypes
        Get
            If CurrentRow.IsNull(m_strFLD_TYPE) Then
                Return BackupFilesIndex.FileTypes.File
            Else
                Return CType(CurrentRow.Item(m_strFLD_TYPE), BackupFilesIndex.FileTypes)
            End If
        End Get
        Set(ByVal Value As BackupFilesIndex.FileTypes)
            CurrentRow.Item(m_strFLD_TYPE) = Value
        End Set
    End Property

    ''' <summary>
    ''' Doubling single quotes keeps a path such as O'Brien inside the filter literal as 'O''Brien'.
    ''' If several rows match, the first is chosen; on Failed, CurrentRow is left unchanged.
    ''' </summary>
    Friend Function SetBySourcePath(ByVal strPath As String) As ReturnValue

        Dim strCriteria As String
        Dim arrRows() As DataRow

        strPath = strPath.Replace("'", "''")

        strCriteria = "SourcePath = '" & strPath & "'"

        arrRows = DataTable.Select(strCriteria)

        If arrRows.Length >= 1 Then

            CurrentRow = arrRows(0)
            Return ReturnValue.Success
        Else
            Return ReturnValue.Failed
        End If

    End Function

    ''' <summary>
    ''' Like SetBySourcePath, this picks the first match and leaves CurrentRow unchanged when
    ''' nothing matches; CurrentRowPosition is never updated.
    ''' </summary>
    Friend Function SetByVersionID(ByVal intID As Integer) As ReturnValue

        Dim strCriteria As String
        Dim arrRows() As DataRow

        strCriteria = "SourceVersionID = " & intID

        arrRows = DataTable.Select(strCriteria)

        If arrRows.Length >= 1 Then

            CurrentRow = arrRows(0)
            Return ReturnValue.Success
        Else
            Return ReturnValue.Failed
        End If

    End Function

    Private Function SetFromFile(ByVal strPath As String) As ReturnValue

        Dim dsJobs As New DataSet()

        dsJobs.ReadXml(strPath)

        DataTable = dsJobs.Tables(0)

        Return ReturnValue.Success

    End Function

    ''' <summary>
    ''' Some names are written as literals that equal the base field values, so the accessors built
    ''' on those fields find these columns.
    ''' </summary>
    Protected Overrides Function GetDataSchema() As System.Data.DataTable

        Dim dt As DataTable = New DataTable("ReceiveFileRecordIndex")
        Dim dc As DataColumn

        ' AutoIncrement fills ID in every new row, so callers never set it; with the default seed
        ' and step the values run 0, 1, 2, and so on.
        dc = dt.Columns.Add("ID", System.Type.GetType("System.Int64"))
        dc.AllowDBNull = False
        dc.Unique = True
        dc.AutoIncrement = True

        dc = dt.Columns.Add(m_strFLD_BACKUP_PATH, System.Type.GetType("System.String"))
        dc.AllowDBNull = False
        dc.Unique = False

        dc = dt.Columns.Add(m_strFLD_SOURCE_PATH, System.Type.GetType("System.String"))
        dc.AllowDBNull = False
        dc.Unique = False

        dc = dt.Columns.Add(m_strFLD_SOURCE_SIZE, System.Type.GetType("System.Int64"))
        ' Every column except End and Message rejects nulls and has no default, so each must be
        ' set on a new row before AddNewRow or Rows.Add throws.
        dc.AllowDBNull = False

        dc = dt.Columns.Add("Destination", System.Type.GetType("System.String"))
        dc.AllowDBNull = False

        dc = dt.Columns.Add(m_strFLD_DESTINATION_SIZE, System.Type.GetType("System.Int64"))
        dc.AllowDBNull = False

        dc = dt.Columns.Add("Start", System.Type.GetType("System.DateTime"))
        dc.AllowDBNull = False

        ' Nullable so a row can be added before processing finishes and End is known.
        dc = dt.Columns.Add("End", System.Type.GetType("System.DateTime"))
        dc.AllowDBNull = True

        dc = dt.Columns.Add(m_strFLD_PROCESS_TIME, System.Type.GetType("System.Int64"))
        dc.AllowDBNull = False

        dc = dt.Columns.Add(m_strFLD_LAST_MODIFIED_DATE, System.Type.GetType("System.DateTime"))
        dc.AllowDBNull = False

        dc = dt.Columns.Add(m_strFLD_VERIFICATION_STATUS, System.Type.GetType("System.Int32"))
        dc.AllowDBNull = False

        dc = dt.Columns.Add("Status", System.Type.GetType("System.Int32"))
        dc.AllowDBNull = False

        dc = dt.Columns.Add("Type", System.Type.GetType("System.Int32"))
        dc.AllowDBNull = False

        dc = dt.Columns.Add("Message", System.Type.GetType("System.String"))
        dc.AllowDBNull = True

        dc = dt.Columns.Add(m_strFLD_RECEIVE_ID, System.Type.GetType("System.Int32"))
        dc.AllowDBNull = False

        dc = dt.Columns.Add(m_strFLD_SOURCE_VERSION_ID, System.Type.GetType("System.Int64"))
        dc.AllowDBNull = False

        dc = dt.Columns.Add(m_strFLD_BACKUP_DATE, System.Type.GetType("System.DateTime"))
        dc.AllowDBNull = False

        Return dt


    End Function

End Class

''' <summary>
''' Holds indexes keyed by FilePath. NameObjectCollectionBase compares keys case-insensitively by
''' default, and it accepts duplicate keys, returning the first entry on lookup.
''' </summary>
Public Class ReceiveFileRecordIndexCollection
    Inherits Collections.Specialized.NameObjectCollectionBase


    Friend Sub New()

        BaseClear()

    End Sub

    ''' <summary>
    ''' Adding a second index with the same FilePath makes a second entry rather than replacing the
    ''' first.
    ''' </summary>
    Friend Sub Add(ByVal objRI As ReceiveFileRecordIndex)

        BaseAdd(objRI.FilePath, objRI)

    End Sub

    ''' <summary>
    ''' An index outside the range returns Nothing instead of throwing.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal intIndex As Integer) As ReceiveFileRecordIndex
        Get
            Try
                Return CType(BaseGet(intIndex), ReceiveFileRecordIndex)
            Catch exErr As Exception
                Return Nothing
            End Try

        End Get
    End Property

    ''' <summary>
    ''' BaseGet returns Nothing for an unknown key, so a missing path yields Nothing rather than an
    ''' exception.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(ByVal strIndexPath As String) As ReceiveFileRecordIndex
        Get
            Try
                Return CType(BaseGet(strIndexPath), ReceiveFileRecordIndex)
            Catch exErr As Exception
                Throw exErr
            End Try

        End Get
    End Property

    Friend Overloads Sub Remove(ByVal intIndex As Integer)

        Try
            BaseRemoveAt(intIndex)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' BaseRemove removes every entry with this key; an unknown key is ignored.
    ''' </summary>
    Friend Overloads Sub Remove(ByVal strIndexPath As String)

        Try
            BaseRemove(strIndexPath)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the path maps to a non-Nothing index, so an entry added with a
    ''' Nothing value counts as absent.
    ''' </summary>
    Friend Function Contains(ByVal strIndexPath As String) As Boolean

        Dim objRFRI As ReceiveFileRecordIndex

        Try
            objRFRI = Me.Item(strIndexPath)
            If Not objRFRI Is Nothing Then
                Return True
            Else
                Return False
            End If

        Catch exErr As Exception
            Return False

        End Try

    End Function

End Class
End Namespace
