Imports System.Data
Imports System.Threading
Imports Microsoft.Win32
Imports Mono.Data.Sqlite

Namespace ION_Engine

    ''' <summary>
    ''' The data-access base of every record class (Job, JobFiles, GlobalSettings, ...). It holds the rows of
    ''' one table in DataTable, with a current row, and runs SQL on the station database.
    ''' Built without a RemoteStation it works on the database file ION25_1.udb in the working folder;
    ''' built with one, each call travels to that station's engine as a db request message and waits for the
    ''' engine's reply (ION_Engine.HandleQueryRequest and its siblings answer them).
    ''' </summary>
    ''' <remarks>The given SQL is Jet/Access dialect; the connection hands every statement to the Jet SQL
    ''' stand-in (stubs/JetSql) before SQLite runs it.</remarks>
    Public Class BaseObj

        Private Const m_strDATABASE_FILE_NAME As String = "ION25_1.udb"
        Private Const m_strSCHEMA_FILE_NAME As String = "ION25_1.schema.sql"
        Private Const m_strDATASET_NAME As String = "TalroTix"
        Private Const m_strREG_WORKING_PATH_KEY As String = "SOFTWARE\EXAMPLE VENDOR\ION"
        Private Const m_strREG_WORKING_PATH_VALUE As String = "WorkingPath"
        Private Const m_strGLOBAL_SETTINGS_TABLE As String = "global_settings"
        Private Const m_intDEFAULT_REPLY_TIMEOUT As Integer = 7

        ''' <summary>
        ''' The numbers of the XML sibling Index.ReturnValue: a function that ends without a Return reads
        ''' as Failed.
        ''' </summary>
        Public Enum ReturnValue
            Success = 1
            Failed = 0
        End Enum

        Private m_strTableName As String
        Private m_strFieldList As String
        Private m_strIDField As String
        Private m_rmsIONengine As RemoteStation
        Private m_blnOption As Boolean
        Private m_dt As DataTable
        Private m_rowCurrent As DataRow
        Private m_intCurrentRowPosition As Integer = -1
        Private m_strLastQuery As String = ""
        Private m_strLoadedQuery As String = ""

        ''' <summary>
        ''' Set only when this object works on another database file than the station's (GlobalSettings
        ''' for a migration); empty means the station database.
        ''' </summary>
        Protected m_strConnectionString As String = ""

        Private Shared m_objSchemaLock As New Object
        Private Shared m_intNextTransmissionID As Integer = 900000000
        Private Shared m_colMessageReplies As RemoteStation.MessageReplyCollection
        Private Shared m_intReplyTimeout As Integer = m_intDEFAULT_REPLY_TIMEOUT

#Region "Constructors"

        Friend Sub New(ByVal strTableName As String, ByVal strFieldList As String, ByVal strIDField As String)
            Me.New(strTableName, strFieldList, strIDField, Nothing)
        End Sub

        Friend Sub New(ByVal strTableName As String, ByVal strFieldList As String, ByVal strIDField As String, ByVal rmsIONengine As RemoteStation)
            m_strTableName = strTableName
            m_strFieldList = strFieldList
            m_strIDField = strIDField
            m_rmsIONengine = rmsIONengine
        End Sub

        ''' <summary>
        ''' Only GlobalSettings uses this form, always with False.
        ''' </summary>
        Friend Sub New(ByVal strTableName As String, ByVal strFieldList As String, ByVal strIDField As String, ByVal rmsIONengine As RemoteStation, ByVal blnOption As Boolean)
            Me.New(strTableName, strFieldList, strIDField, rmsIONengine)
            m_blnOption = blnOption
        End Sub

#End Region

#Region "Properties"

        Friend Property DataTable() As DataTable
            Get
                Return m_dt
            End Get
            Set(ByVal Value As DataTable)
                m_dt = Value
                m_strLoadedQuery = m_strLastQuery
                m_intCurrentRowPosition = -1
                m_rowCurrent = Nothing
            End Set
        End Property

        Friend Property CurrentRow() As DataRow
            Get
                Return m_rowCurrent
            End Get
            Set(ByVal Value As DataRow)
                m_rowCurrent = Value
                If Value Is Nothing OrElse m_dt Is Nothing Then
                    m_intCurrentRowPosition = -1
                Else
                    m_intCurrentRowPosition = m_dt.Rows.IndexOf(Value)
                End If
            End Set
        End Property

        Friend Property CurrentRowPosition() As Integer
            Get
                Return m_intCurrentRowPosition
            End Get
            Set(ByVal Value As Integer)
                m_intCurrentRowPosition = Value
                m_rowCurrent = m_dt.Rows(Value)
            End Set
        End Property

        Friend ReadOnly Property Count() As Integer
            Get
                If m_dt Is Nothing Then Return 0
                Return m_dt.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The key field of the current row; 0 when there is none.
        ''' </summary>
        Friend Property ID() As Integer
            Get
                If m_rowCurrent Is Nothing OrElse m_strIDField = "" Then Return 0
                If m_rowCurrent.RowState = DataRowState.Deleted OrElse m_rowCurrent.RowState = DataRowState.Detached Then Return 0
                If Not m_rowCurrent.Table.Columns.Contains(m_strIDField) Then Return 0
                If IsDBNull(m_rowCurrent(m_strIDField)) Then Return 0
                Return CInt(m_rowCurrent(m_strIDField))
            End Get
            Set(ByVal Value As Integer)
                m_rowCurrent(m_strIDField) = Value
            End Set
        End Property

        Friend ReadOnly Property FieldList() As String
            Get
                Return m_strFieldList
            End Get
        End Property

        Friend ReadOnly Property IONengine() As RemoteStation
            Get
                Return m_rmsIONengine
            End Get
        End Property

        Friend Property ConnectionString() As String
            Get
                If m_strConnectionString = "" Then Return GetDatabaseConnectionString(GetDatabasePath())
                Return m_strConnectionString
            End Get
            Set(ByVal Value As String)
                m_strConnectionString = Value
            End Set
        End Property

        ''' <summary>
        ''' The replies a program receives from engines (db replies among them) are filed here by the
        ''' program's message handler; a BaseObj built with a RemoteStation waits here for its reply.
        ''' </summary>
        Friend Shared Property MessageReplies() As RemoteStation.MessageReplyCollection
            Get
                Return m_colMessageReplies
            End Get
            Set(ByVal Value As RemoteStation.MessageReplyCollection)
                m_colMessageReplies = Value
            End Set
        End Property

        ''' <summary>
        ''' Seconds a BaseObj built with a RemoteStation waits for the engine's reply.
        ''' </summary>
        Friend Shared Property ReplyTimeout() As Integer
            Get
                Return m_intReplyTimeout
            End Get
            Set(ByVal Value As Integer)
                m_intReplyTimeout = Value
            End Set
        End Property

#End Region

#Region "Shared paths"

        ''' <summary>
        ''' The working folder, with a trailing separator: the registry's WorkingPath, else the folder of
        ''' the program.
        ''' </summary>
        Friend Shared Function GetCurrentDirectory() As String
            Dim strPath As String = ""

            Try
                Dim objReg As RegistryKey = Registry.LocalMachine.OpenSubKey(m_strREG_WORKING_PATH_KEY, False)
                If objReg IsNot Nothing Then
                    Dim objWorkingDir As Object = objReg.GetValue(m_strREG_WORKING_PATH_VALUE)
                    If objWorkingDir IsNot Nothing Then strPath = objWorkingDir.ToString
                    objReg.Close()
                End If
            Catch ex As Exception
                strPath = ""
            End Try

            If strPath = "" Then
                strPath = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
            End If

            If Not strPath.EndsWith(IO.Path.DirectorySeparatorChar) Then strPath &= IO.Path.DirectorySeparatorChar
            Return strPath
        End Function

        Friend Shared Function GetDatabasePath() As String
            Return GetCurrentDirectory() & m_strDATABASE_FILE_NAME
        End Function

        Friend Shared Function GetDatabaseConnectionString(ByVal strPath As String) As String
            Return "Data Source=" & strPath & ";Version=3;"
        End Function

#End Region

#Region "Queries"

        ''' <summary>
        ''' A date as a Jet date literal, month first whatever the culture, as Jet reads it:
        ''' #03/02/2025 09:00:00# is 2 March.
        ''' </summary>
        Friend Shared Function ToJetDateLiteral(ByVal dteValue As Date) As String
            Return "#" & dteValue.ToString("MM/dd/yyyy HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
        End Function

        ''' <summary>
        ''' Runs a SELECT and returns its rows as the table of a DataSet named TalroTix; DataTable is left as
        ''' it is. Built with a RemoteStation, Nothing when the engine does not answer in time.
        ''' </summary>
        Friend Function ExecuteQuery(ByVal strSQL As String) As DataSet
            m_strLastQuery = strSQL

            If m_rmsIONengine IsNot Nothing Then
                Dim strReply As String = SendAndWaitForReply(MessageTranslator.CreateExecuteQueryMessage(strSQL), MessageTranslator.EventTypes.dbQueryReply)
                If strReply Is Nothing Then Return Nothing
                Dim stcReply As MessageTranslator.dbQueryReply = MessageTranslator.GetQueryReply(strReply)
                If Not stcReply.blnSuccess Then Throw New Exception(stcReply.strMessage)
                Return stcReply.ds
            End If

            Using cnnJet As JetSql.JetConnection = OpenConnection()
                Using cmdQuery As SqliteCommand = CreateCommand(cnnJet, strSQL)
                    Using adpQuery As New SqliteDataAdapter(cmdQuery)
                        Dim dstResult As New DataSet(m_strDATASET_NAME)
                        adpQuery.Fill(dstResult, GetResultTableName())
                        Return dstResult
                    End Using
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Runs an INSERT, UPDATE or DELETE and returns the rows it affected.
        ''' </summary>
        Friend Function ExecuteNonQuery(ByVal strSQL As String) As Integer
            If m_rmsIONengine IsNot Nothing Then
                Dim strReply As String = SendAndWaitForReply(MessageTranslator.CreateExecuteNonQueryMessage(strSQL), MessageTranslator.EventTypes.dbNonQueryReply)
                If strReply Is Nothing Then Return 0
                Dim stcReply As MessageTranslator.dbNonQueryReply = MessageTranslator.GetNonQueryReply(strReply)
                If Not stcReply.blnSuccess Then Throw New Exception(stcReply.strMessage)
                Return stcReply.intRecordsAffected
            End If

            Using cnnJet As JetSql.JetConnection = OpenConnection()
                Using cmdNonQuery As SqliteCommand = CreateCommand(cnnJet, strSQL)
                    Return cmdNonQuery.ExecuteNonQuery()
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Runs a query and returns the first column of its first row as text; "" when there is none.
        ''' </summary>
        Friend Function ExecuteScalar(ByVal strSQL As String) As String
            If m_rmsIONengine IsNot Nothing Then
                Dim strReply As String = SendAndWaitForReply(MessageTranslator.CreateExecuteScalarMessage(strSQL), MessageTranslator.EventTypes.dbScalarReply)
                If strReply Is Nothing Then Return ""
                Dim stcReply As MessageTranslator.dbScalarReply = MessageTranslator.GetScalarReply(strReply)
                If Not stcReply.blnSuccess Then Throw New Exception(stcReply.strMessage)
                Return stcReply.strResult
            End If

            Using cnnJet As JetSql.JetConnection = OpenConnection()
                Using cmdScalar As SqliteCommand = CreateCommand(cnnJet, strSQL)
                    Dim objResult As Object = cmdScalar.ExecuteScalar()
                    If objResult Is Nothing OrElse IsDBNull(objResult) Then Return ""
                    Return CStr(objResult)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' Writes the added, changed and deleted rows of every table of dstChanges to the database table of
        ''' the same name, in one transaction. Returns the last auto-number given to an added row, else the
        ''' rows affected.
        ''' </summary>
        Friend Function Update(ByVal dstChanges As DataSet) As Integer
            Dim intResult As Integer = 0
            If dstChanges Is Nothing Then Return 0

            Using cnnJet As JetSql.JetConnection = OpenConnection()
                Using trnUpdate As SqliteTransaction = cnnJet.Connection.BeginTransaction()
                    For Each dtChanges As DataTable In dstChanges.Tables
                        intResult = WriteChanges(cnnJet.Connection, dtChanges, dtChanges.TableName)
                    Next
                    trnUpdate.Commit()
                End Using
            End Using

            Return intResult
        End Function

#End Region

#Region "Record methods"

        ''' <summary>
        ''' Appends a new row and makes it current; Save writes it.
        ''' </summary>
        Friend Overridable Sub Add()
            If m_dt Is Nothing Then
                Dim strFields As String = m_strFieldList
                If strFields = "" Then strFields = "*"
                Dim dstEmpty As DataSet = ExecuteQuery("SELECT " & strFields & " FROM " & m_strTableName & " WHERE 1 = 0")
                m_dt = dstEmpty.Tables(0)
            End If

            Dim rowNew As DataRow = m_dt.NewRow()
            m_dt.Rows.Add(rowNew)
            CurrentRow = rowNew
        End Sub

        ''' <summary>
        ''' Writes the added, changed and deleted rows of DataTable to the table. An added row gets its new
        ''' auto-number, so ID reads it afterwards.
        ''' </summary>
        Friend Overridable Function Save() As ReturnValue
            If m_dt Is Nothing Then Return ReturnValue.Failed

            Dim dtChanges As DataTable = m_dt.GetChanges()
            If dtChanges Is Nothing Then Return ReturnValue.Success

            If m_rmsIONengine IsNot Nothing Then
                ' The changes travel as a DataSet whose table carries this object's table name.
                Dim dstChanges As New DataSet(m_strDATASET_NAME)
                dtChanges.TableName = m_strTableName
                dstChanges.Tables.Add(dtChanges)

                Dim strRequest As String
                Dim enmReplyType As MessageTranslator.EventTypes
                If m_strTableName = m_strGLOBAL_SETTINGS_TABLE Then
                    strRequest = MessageTranslator.CreateUpdateGlobalSettingsRequest(dstChanges)
                    enmReplyType = MessageTranslator.EventTypes.dbUpdateGlobalSettingsReply
                Else
                    strRequest = MessageTranslator.CreateUpdateRequest(dstChanges)
                    enmReplyType = MessageTranslator.EventTypes.dbUpdateReply
                End If

                Dim strReply As String = SendAndWaitForReply(strRequest, enmReplyType)
                If strReply Is Nothing Then Return ReturnValue.Failed
                Dim stcReply As MessageTranslator.dbUpdateReply = MessageTranslator.GetUpdateReply(strReply)
                If Not stcReply.blnSuccess Then Throw New Exception(stcReply.strMessage)

                ' The engine answers with the last auto-number; the rows added in one transaction were
                ' numbered one after another.
                Dim arrAdded As DataRow() = GetAddedRowsWithoutID()
                If arrAdded.Length > 0 AndAlso stcReply.intLastAutoNumberValue > 0 Then
                    For intIndex As Integer = 0 To arrAdded.Length - 1
                        SetRowID(arrAdded(intIndex), m_strIDField, stcReply.intLastAutoNumberValue - arrAdded.Length + 1 + intIndex)
                    Next
                End If
            Else
                Using cnnJet As JetSql.JetConnection = OpenConnection()
                    Using trnSave As SqliteTransaction = cnnJet.Connection.BeginTransaction()
                        WriteChanges(cnnJet.Connection, m_dt, m_strTableName)
                        trnSave.Commit()
                    End Using
                End Using
            End If

            m_dt.AcceptChanges()
            Return ReturnValue.Success
        End Function

        ''' <summary>
        ''' Deletes the current row from the database at once. The row stays in DataTable, readable, so a
        ''' caller can still use its values and the positions of the other rows do not move.
        ''' </summary>
        Friend Overridable Function Delete() As ReturnValue
            If m_rowCurrent Is Nothing Then Return ReturnValue.Failed

            If m_rowCurrent.RowState = DataRowState.Added Then
                m_dt.Rows.Remove(m_rowCurrent)
                CurrentRow = Nothing
                Return ReturnValue.Success
            End If

            Dim dtDelete As DataTable = m_dt.Clone()
            dtDelete.TableName = m_strTableName
            dtDelete.ImportRow(m_rowCurrent)
            dtDelete.AcceptChanges()
            dtDelete.Rows(0).Delete()

            If m_rmsIONengine IsNot Nothing Then
                Dim dstDelete As New DataSet(m_strDATASET_NAME)
                dstDelete.Tables.Add(dtDelete)
                Dim strReply As String = SendAndWaitForReply(MessageTranslator.CreateUpdateRequest(dstDelete), MessageTranslator.EventTypes.dbUpdateReply)
                If strReply Is Nothing Then Return ReturnValue.Failed
                Dim stcReply As MessageTranslator.dbUpdateReply = MessageTranslator.GetUpdateReply(strReply)
                If Not stcReply.blnSuccess Then Throw New Exception(stcReply.strMessage)
            Else
                Using cnnJet As JetSql.JetConnection = OpenConnection()
                    WriteChanges(cnnJet.Connection, dtDelete, m_strTableName)
                End Using
            End If

            Return ReturnValue.Success
        End Function

        Friend Overridable Function SetByID(ByVal intID As Integer) As ReturnValue
            Dim strSQL As String = "SELECT " & m_strFieldList & " FROM " & m_strTableName
            strSQL &= " WHERE " & m_strIDField & " = " & intID.ToString(Globalization.CultureInfo.InvariantCulture)
            Return LoadRows(strSQL)
        End Function

        Friend Overridable Function SetToAll() As ReturnValue
            Dim strSQL As String = "SELECT " & m_strFieldList & " FROM " & m_strTableName
            If m_strIDField <> "" Then strSQL &= " ORDER BY " & m_strIDField
            Return LoadRows(strSQL)
        End Function

        Friend Overridable Function SetToAllRaw() As ReturnValue
            Return LoadRows("SELECT * FROM " & m_strTableName)
        End Function

        ''' <summary>
        ''' Loads again the rows of the last query whose result became DataTable, keeping the current position
        ''' where it still exists.
        ''' </summary>
        Friend Sub Refresh()
            If m_strLoadedQuery = "" Then Return

            Dim intPosition As Integer = m_intCurrentRowPosition
            Dim dstData As DataSet = ExecuteQuery(m_strLoadedQuery)
            If dstData Is Nothing Then Return
            DataTable = dstData.Tables(0)

            If m_dt.Rows.Count = 0 Then
                CurrentRow = Nothing
            ElseIf intPosition >= 0 AndAlso intPosition < m_dt.Rows.Count Then
                CurrentRowPosition = intPosition
            Else
                CurrentRowPosition = 0
            End If
        End Sub

#End Region

#Region "Helpers"

        Private Function LoadRows(ByVal strSQL As String) As ReturnValue
            Dim dstData As DataSet = ExecuteQuery(strSQL)
            If dstData Is Nothing Then
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If

            DataTable = dstData.Tables(0)
            If m_dt.Rows.Count > 0 Then
                CurrentRow = m_dt.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If
        End Function

        Private Function GetResultTableName() As String
            If m_strTableName <> "" Then Return m_strTableName
            Return "Table"
        End Function

        ''' <summary>
        ''' The connection to this object's database. The station database is made from the shipped schema
        ''' when its file is missing.
        ''' </summary>
        Private Function OpenConnection() As JetSql.JetConnection
            Dim strConnectionString As String = m_strConnectionString
            If strConnectionString = "" Then
                Dim strPath As String = GetDatabasePath()
                CreateDatabaseIfMissing(strPath)
                strConnectionString = GetDatabaseConnectionString(strPath)
            End If

            Dim cnnJet As New JetSql.JetConnection(strConnectionString)
            cnnJet.Open()
            Return cnnJet
        End Function

        Private Shared Function CreateCommand(ByVal cnnJet As JetSql.JetConnection, ByVal strSQL As String) As SqliteCommand
            Dim cmdNew As SqliteCommand = cnnJet.CreateCommand(strSQL)
            Dim intTimeout As Integer = EssentialSettings.GetDBcommandTimeout()
            If intTimeout > 0 Then cmdNew.CommandTimeout = intTimeout
            Return cmdNew
        End Function

        ''' <summary>
        ''' Makes the database file from the schema file shipped beside the program, with its one
        ''' global_settings row. The file is built under another name and then moved in place, so no
        ''' half-made database is left behind.
        ''' </summary>
        Private Shared Sub CreateDatabaseIfMissing(ByVal strPath As String)
            If IO.File.Exists(strPath) Then Return

            SyncLock m_objSchemaLock
                If IO.File.Exists(strPath) Then Return

                Dim strSchemaPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(BaseObj).Assembly.Location), m_strSCHEMA_FILE_NAME)
                Dim strSchema As String = IO.File.ReadAllText(strSchemaPath)
                Dim strNewPath As String = strPath & ".new"
                If IO.File.Exists(strNewPath) Then IO.File.Delete(strNewPath)

                Using cnnNew As New SqliteConnection(GetDatabaseConnectionString(strNewPath))
                    cnnNew.Open()
                    Using cmdSchema As SqliteCommand = cnnNew.CreateCommand()
                        cmdSchema.CommandText = strSchema
                        cmdSchema.ExecuteNonQuery()
                    End Using
                End Using

                IO.File.Move(strNewPath, strPath)
            End SyncLock
        End Sub

        ''' <summary>
        ''' Writes the changed rows of dtChanges to strTable with parameterised statements. Rows are found by
        ''' the table's primary key, or by all their original values where the table has none
        ''' (global_settings). Added rows get their new auto-number. Returns the last auto-number given,
        ''' else the rows affected.
        ''' </summary>
        Private Shared Function WriteChanges(ByVal cnnSqlite As SqliteConnection, ByVal dtChanges As DataTable, ByVal strTable As String) As Integer
            Dim colTableColumns As New List(Of String)
            Dim colKeyColumns As New List(Of String)
            Dim strAutoNumberColumn As String = ""
            Dim intRowsAffected As Integer = 0
            Dim lngLastAutoNumber As Long = 0

            Using cmdInfo As SqliteCommand = cnnSqlite.CreateCommand()
                cmdInfo.CommandText = "PRAGMA table_info(" & QuoteName(strTable) & ")"
                Using rdrInfo As SqliteDataReader = cmdInfo.ExecuteReader()
                    While rdrInfo.Read()
                        Dim strColumn As String = CStr(rdrInfo("name"))
                        colTableColumns.Add(strColumn)
                        If CInt(rdrInfo("pk")) > 0 Then
                            colKeyColumns.Add(strColumn)
                            If CStr(rdrInfo("type")).ToUpperInvariant() = "INTEGER" Then strAutoNumberColumn = strColumn
                        End If
                    End While
                End Using
            End Using
            If colTableColumns.Count = 0 Then Throw New Exception("Table " & strTable & " does not exist")
            If colKeyColumns.Count <> 1 Then strAutoNumberColumn = ""

            ' Only the columns that both the rows and the table have are written.
            Dim colColumns As New List(Of String)
            For Each colData As DataColumn In dtChanges.Columns
                If ContainsName(colTableColumns, colData.ColumnName) Then colColumns.Add(colData.ColumnName)
            Next
            Dim colWhereColumns As New List(Of String)
            For Each strKey As String In colKeyColumns
                If ContainsName(colColumns, strKey) Then colWhereColumns.Add(strKey)
            Next
            If colWhereColumns.Count = 0 Then colWhereColumns = colColumns

            For Each rowChange As DataRow In dtChanges.Select("", "", DataViewRowState.Added Or DataViewRowState.ModifiedCurrent Or DataViewRowState.Deleted)
                Using cmdWrite As SqliteCommand = cnnSqlite.CreateCommand()
                    Select Case rowChange.RowState
                        Case DataRowState.Added
                            Dim colNames As New List(Of String)
                            Dim colValues As New List(Of String)
                            For Each strColumn As String In colColumns
                                If IsDBNull(rowChange(strColumn)) Then Continue For
                                If String.Equals(strColumn, strAutoNumberColumn, StringComparison.OrdinalIgnoreCase) AndAlso CLng(rowChange(strColumn)) = 0 Then Continue For
                                colNames.Add(QuoteName(strColumn))
                                colValues.Add("@v" & colNames.Count)
                                cmdWrite.Parameters.AddWithValue("@v" & colNames.Count, rowChange(strColumn))
                            Next
                            If colNames.Count = 0 Then
                                cmdWrite.CommandText = "INSERT INTO " & QuoteName(strTable) & " DEFAULT VALUES"
                            Else
                                cmdWrite.CommandText = "INSERT INTO " & QuoteName(strTable) & " (" & String.Join(", ", colNames) & ") VALUES (" & String.Join(", ", colValues) & ")"
                            End If
                            intRowsAffected += cmdWrite.ExecuteNonQuery()

                            If strAutoNumberColumn <> "" Then
                                Using cmdLastID As SqliteCommand = cnnSqlite.CreateCommand()
                                    cmdLastID.CommandText = "SELECT last_insert_rowid()"
                                    lngLastAutoNumber = CLng(cmdLastID.ExecuteScalar())
                                End Using
                                If dtChanges.Columns.Contains(strAutoNumberColumn) AndAlso (IsDBNull(rowChange(strAutoNumberColumn)) OrElse CLng(rowChange(strAutoNumberColumn)) = 0) Then
                                    SetRowID(rowChange, strAutoNumberColumn, lngLastAutoNumber)
                                End If
                            End If

                        Case DataRowState.Modified
                            Dim colSets As New List(Of String)
                            For Each strColumn As String In colColumns
                                If ContainsName(colKeyColumns, strColumn) Then Continue For
                                colSets.Add(QuoteName(strColumn) & " = @v" & (colSets.Count + 1))
                                cmdWrite.Parameters.AddWithValue("@v" & colSets.Count, rowChange(strColumn))
                            Next
                            If colSets.Count = 0 Then Continue For
                            cmdWrite.CommandText = "UPDATE " & QuoteName(strTable) & " SET " & String.Join(", ", colSets) & AddWhereClause(cmdWrite, rowChange, colWhereColumns)
                            intRowsAffected += cmdWrite.ExecuteNonQuery()

                        Case DataRowState.Deleted
                            cmdWrite.CommandText = "DELETE FROM " & QuoteName(strTable) & AddWhereClause(cmdWrite, rowChange, colWhereColumns)
                            intRowsAffected += cmdWrite.ExecuteNonQuery()
                    End Select
                End Using
            Next

            If lngLastAutoNumber > 0 Then Return CInt(lngLastAutoNumber)
            Return intRowsAffected
        End Function

        ''' <summary>
        ''' " WHERE" with the original values of the given columns as the parameters @k1, @k2, ...
        ''' </summary>
        Private Shared Function AddWhereClause(ByVal cmdWrite As SqliteCommand, ByVal rowChange As DataRow, ByVal colWhereColumns As List(Of String)) As String
            Dim colConditions As New List(Of String)
            For Each strColumn As String In colWhereColumns
                colConditions.Add(QuoteName(strColumn) & " IS @k" & (colConditions.Count + 1))
                cmdWrite.Parameters.AddWithValue("@k" & colConditions.Count, rowChange(strColumn, DataRowVersion.Original))
            Next
            Return " WHERE " & String.Join(" AND ", colConditions)
        End Function

        Private Shared Function ContainsName(ByVal colNames As List(Of String), ByVal strName As String) As Boolean
            For Each strEntry As String In colNames
                If String.Equals(strEntry, strName, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Private Shared Function QuoteName(ByVal strName As String) As String
            Return "[" & strName & "]"
        End Function

        Private Shared Sub SetRowID(ByVal rowTarget As DataRow, ByVal strColumn As String, ByVal lngID As Long)
            Dim colID As DataColumn = rowTarget.Table.Columns(strColumn)
            Dim blnReadOnly As Boolean = colID.ReadOnly
            colID.ReadOnly = False
            rowTarget(colID) = lngID
            colID.ReadOnly = blnReadOnly
        End Sub

        ''' <summary>
        ''' The added rows of DataTable whose key field has no value yet, in table order.
        ''' </summary>
        Private Function GetAddedRowsWithoutID() As DataRow()
            Dim colAdded As New List(Of DataRow)
            If m_strIDField = "" OrElse Not m_dt.Columns.Contains(m_strIDField) Then Return colAdded.ToArray()
            For Each rowData As DataRow In m_dt.Rows
                If rowData.RowState = DataRowState.Added AndAlso (IsDBNull(rowData(m_strIDField)) OrElse CLng(rowData(m_strIDField)) = 0) Then colAdded.Add(rowData)
            Next
            Return colAdded.ToArray()
        End Function

        ''' <summary>
        ''' Sends a db request to the engine this object was built with and waits for the reply of the given
        ''' type with the same transmission ID. Nothing when no reply comes within ReplyTimeout seconds.
        ''' </summary>
        Private Function SendAndWaitForReply(ByVal strRequest As String, ByVal enmReplyType As MessageTranslator.EventTypes) As String
            If m_colMessageReplies Is Nothing Then
                Throw New InvalidOperationException("No reply collection has been handed to BaseObj.MessageReplies")
            End If

            Dim intTransmissionID As Integer = Interlocked.Increment(m_intNextTransmissionID)
            m_rmsIONengine.SendMessage(strRequest, intTransmissionID, Date.Now)

            Dim dteStart As Date = Date.Now
            Do Until m_colMessageReplies.Contains(enmReplyType, intTransmissionID)
                ' On a thread with a message loop (the client's window) the reply is handed over through it.
                ' Mono stops reporting the loop once a modal dialog has closed, so open forms count too.
                If Application.MessageLoop OrElse Application.OpenForms.Count > 0 Then Application.DoEvents()
                Thread.Sleep(10)
                If Date.Now.Subtract(dteStart).TotalSeconds > m_intReplyTimeout Then Return Nothing
            Loop

            Dim objReply As RemoteStation.MessageReply = m_colMessageReplies(enmReplyType, intTransmissionID)
            m_colMessageReplies.Remove(enmReplyType, intTransmissionID)
            Return objReply.Message
        End Function

#End Region

    End Class

End Namespace
