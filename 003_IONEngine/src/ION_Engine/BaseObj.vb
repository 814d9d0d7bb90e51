Imports System.Data
Imports System.Data.Common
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
        ''' Success is 0 and Failed is 1; callers only compare with the names.
        ''' </summary>
        Public Enum ReturnValue
            Success = 0
            Failed = 1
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

        Friend Function ExecuteQuery(ByVal strSQL As String) As DataSet
            Throw New NotImplementedException()
        End Function

        Friend Function ExecuteNonQuery(ByVal strSQL As String) As Integer
            Throw New NotImplementedException()
        End Function

        Friend Function ExecuteScalar(ByVal strSQL As String) As String
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Writes the added, changed and deleted rows of every table of dstChanges to the table of the
        ''' same name. Returns the last auto-number given to an added row, else the rows affected.
        ''' </summary>
        Friend Function Update(ByVal dstChanges As DataSet) As Integer
            Throw New NotImplementedException()
        End Function

#End Region

#Region "Record methods"

        Friend Overridable Sub Add()
            Throw New NotImplementedException()
        End Sub

        Friend Overridable Function Save() As ReturnValue
            Throw New NotImplementedException()
        End Function

        Friend Overridable Function Delete() As ReturnValue
            Throw New NotImplementedException()
        End Function

        Friend Overridable Function SetByID(ByVal intID As Integer) As ReturnValue
            Throw New NotImplementedException()
        End Function

        Friend Overridable Function SetToAll() As ReturnValue
            Throw New NotImplementedException()
        End Function

        Friend Overridable Function SetToAllRaw() As ReturnValue
            Throw New NotImplementedException()
        End Function

        Friend Sub Refresh()
            Throw New NotImplementedException()
        End Sub

#End Region

    End Class

End Namespace
