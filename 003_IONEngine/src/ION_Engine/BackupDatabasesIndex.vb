' Keeps one backup record per server and database in a DataTable-backed index, with sizes,
' destination, timing, status and message. The constructor passes the path and recreate flag to
' the Index base, then selects the first row if any rows exist. Every property reads or writes a
' column of whichever row is current, so callers position a row first, for example with
' SetByServerNameAndDatabase, and then use the properties. GetDataSchema defines the columns those
' properties address, and GetDataView returns a renamed copy for display.
Namespace ION_Engine
Public Class BackupDatabasesIndex
    Inherits Index

    Private Const m_strINDEX_FILE_EXT As String = ".xml"
    Private m_strTABLE_NAME As String = "Databases"
    ''' <summary>
    ''' Each column-name field must match, character for character, the literal column name added in
    ''' GetDataSchema, including the LastModifedDate spelling; if they differ, the row Item lookups
    ''' fail.
    ''' </summary>
    Private m_strFLD_SERVER_NAME As String = "ServerName"
    Private m_strFLD_DATABASE As String = "Database"
    Private m_strFLD_DATABASE_SIZE As String = "DatabaseSize"
    Private m_strFLD_DESTINATION_PATH As String = "DestinationPath"
    Private m_strFLD_DESTINATION_SIZE As String = "DestinationSize"
    Private m_strFLD_LAST_MODIFIED As String = "LastModifedDate"
    Private m_strFLD_PROCESS_TIME As String = "ProcessingTime"

    'Indexes are accessed through this constructor.
    Friend Sub New(ByVal strPath As String, Optional ByVal blnRecreate As Boolean = True)
        MyBase.New(strPath, blnRecreate)

        ' Selecting row 0 lets the properties work straight after construction; when the table is
        ' empty, no row is selected here.
        If Me.Rows.Count > 0 Then Me.CurrentRowPosition = 0

    End Sub

#Region " DB properties "

    Friend Property ID() As Integer
        Get
            ' Cells are read as text and converted back, so any stored value whose text parses as
            ' an integer works; a DBNull cell becomes an empty string and CInt throws.
            ID = CInt(Me.CurrentRow.Item(m_strFLD_ID).ToString)
        End Get
        Set(ByVal Value As Integer)
            Me.CurrentRow.Item(m_strFLD_ID) = Value
        End Set
    End Property

    Friend Property ServerName() As String
        Get
            ServerName = Me.CurrentRow.Item(m_strFLD_SERVER_NAME).ToString()
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item(m_strFLD_SERVER_NAME) = Value
        End Set
    End Property

    Friend Property Database() As String
        Get
            Database = Me.CurrentRow.Item(m_strFLD_DATABASE).ToString
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item(m_strFLD_DATABASE) = Value
        End Set
    End Property

    Friend Property DestinationPath() As String
        Get
            DestinationPath = Me.CurrentRow.Item(m_strFLD_DESTINATION_PATH).ToString
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item(m_strFLD_DESTINATION_PATH) = Value
        End Set
    End Property

    Friend Property DestinationSize() As Long
        Get
            ' A newly created DataRow holds DBNull in this column until it is assigned, even
            ' though the schema rejects nulls on insert; that case reads as 0 instead of throwing.
            If IsDBNull(Me.CurrentRow.Item(m_strFLD_DESTINATION_SIZE)) Then Return 0
            DestinationSize = CLng(Me.CurrentRow.Item(m_strFLD_DESTINATION_SIZE).ToString)
        End Get
        Set(ByVal Value As Long)
            Me.CurrentRow.Item(m_strFLD_DESTINATION_SIZE) = Value
        End Set
    End Property
    Friend Property DatabaseSize() As Long
        Get
            If IsDBNull(Me.CurrentRow.Item(m_strFLD_DATABASE_SIZE)) Then Return 0
            DatabaseSize = CLng(Me.CurrentRow.Item(m_strFLD_DATABASE_SIZE).ToString)
        End Get
        Set(ByVal Value As Long)
            Me.CurrentRow.Item(m_strFLD_DATABASE_SIZE) = Value
        End Set
    End Property
    Friend Property StartTime() As Date
        Get
            ' CDate parses the cell text using the current culture; a DBNull cell gives an empty
            ' string, which CDate cannot convert.
            StartTime = CDate(Me.CurrentRow.Item(m_strFLD_START).ToString)
        End Get
        Set(ByVal Value As Date)
            Me.CurrentRow.Item(m_strFLD_START) = Value
        End Set
    End Property

    Friend Property ProcessingTime() As Long
        Get
            ProcessingTime = CLng(Me.CurrentRow.Item(m_strFLD_PROCESS_TIME).ToString)
        End Get
        Set(ByVal Value As Long)
            Me.CurrentRow.Item(m_strFLD_PROCESS_TIME) = Value
        End Set
    End Property

    Friend Property LastModifedDate() As Date
        Get
            LastModifedDate = CDate(Me.CurrentRow.Item(m_strFLD_LAST_MODIFIED).ToString)
        End Get
        Set(ByVal Value As Date)
            Me.CurrentRow.Item(m_strFLD_LAST_MODIFIED) = Value
        End Set
    End Property

    Friend Property Status() As BackupFilesIndex.FileIndexStatuses
        Get
            ' Status is stored as an Int32 using BackupFilesIndex.FileIndexStatuses numbering,
            ' where 1 is Pending and 2 is BackedUp; the Exchange index gives the same integers
            ' other meanings.
            Status = CInt(Me.CurrentRow.Item(m_strFLD_STATUS).ToString)
        End Get
        Set(ByVal Value As BackupFilesIndex.FileIndexStatuses)
            Me.CurrentRow.Item(m_strFLD_STATUS) = Value
        End Set
    End Property
    Friend Property Message() As String
        Get
            ' Message is the only nullable column in this schema; DBNull is returned as an empty
            ' string, so callers never see Nothing.
            If IsDBNull(Me.CurrentRow.Item(m_strFLD_MESSAGE)) Then Return ""
            Message = Me.CurrentRow.Item(m_strFLD_MESSAGE).ToString
        End Get
        Set(ByVal Value As String)
            Me.CurrentRow.Item(m_strFLD_MESSAGE) = Value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' Every column except Message rejects DBNull. ID is unique and auto-incremented, so rows added
    ''' to the table get an ID without callers assigning one.
    ''' </summary>
    Protected Overrides Function GetDataSchema() As System.Data.DataTable

        Dim dt As New System.Data.DataTable("Databases")
        Dim dcNew As DataColumn
        'ID
        dcNew = dt.Columns.Add("ID", System.Type.GetType("System.Int32"))
        dcNew.AllowDBNull = False
        dcNew.Unique = True
        dcNew.AutoIncrement = True

        'ServerName
        dcNew = dt.Columns.Add("ServerName", System.Type.GetType("System.String"))
        dcNew.AllowDBNull = False
        dcNew.Unique = False

        'Database
        dcNew = dt.Columns.Add("Database", System.Type.GetType("System.String"))
        dcNew.AllowDBNull = False

        'DatabaseSize
        dcNew = dt.Columns.Add("DatabaseSize", System.Type.GetType("System.Int64"))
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

        'ProcessingTime
        dcNew = dt.Columns.Add("ProcessingTime", System.Type.GetType("System.Int64"))
        dcNew.AllowDBNull = False

        'LastModifedDate 
        dcNew = dt.Columns.Add("LastModifedDate", System.Type.GetType("System.DateTime"))
        dcNew.AllowDBNull = False

        'Status
        dcNew = dt.Columns.Add("Status", System.Type.GetType("System.Int32"))
        dcNew.AllowDBNull = False

        'Message
        dcNew = dt.Columns.Add("Message", System.Type.GetType("System.String"))
        dcNew.AllowDBNull = True
        Return dt

    End Function

    Friend Function SetByServerNameAndDatabase(ByVal strServerName As String, ByVal strDatabase As String) As ReturnValue
        ' Single quotes are doubled so they stay literal inside the Select filter. For example,
        ' server SRV'1 and database Sales produce ServerName = 'SRV''1' AND Database = 'Sales'.
        Dim drColl() As DataRow = DataTable.Select(m_strFLD_SERVER_NAME & " = '" & Replace(strServerName, "'", "''") & "' AND " & m_strFLD_DATABASE & " = '" & Replace(strDatabase, "'", "''") & "'")

        ' When nothing matches, the current row is left as it was and Failed is returned; when
        ' several rows match, the first one Select returns becomes current.
        If drColl.Length < 1 Then Return ReturnValue.Failed

        Me.CurrentRow = drColl(0)
        Return ReturnValue.Success
    End Function


    Friend Function GetDataView() As DataView

        ' Renaming columns on a copy leaves the index's own column names intact, which the
        ' properties depend on; edits made through the returned view do not reach the index.
        Dim dtCopy As DataTable = DataTable.Copy
        dtCopy.Columns(m_strFLD_DESTINATION_PATH).ColumnName = "Destination Path"
        dtCopy.Columns(m_strFLD_DESTINATION_SIZE).ColumnName = "Destination Size"
        dtCopy.Columns(m_strFLD_LAST_MODIFIED).ColumnName = "Last Modified Date"
        dtCopy.Columns(m_strFLD_PROCESS_TIME).ColumnName = "Processing Time"
        dtCopy.Columns(m_strFLD_SERVER_NAME).ColumnName = "Server Name"
        dtCopy.Columns(m_strFLD_DATABASE).ColumnName = "Database"
        Dim dvResults As New DataView(dtCopy)
        Return dvResults

    End Function

End Class
End Namespace
