' Maps server_databases, the databases recorded under a database server, onto typed properties
' over BaseObj's CurrentRow. SetByDatabaseServerID loads every database for one server, and
' SetByDatabaseName selects by name and server. Each loader leaves CurrentRow on the first match,
' or on Nothing when there is none. The server-ID constructor runs the first loader straight away.
Namespace ION_Engine
Public Class ServerDatabases
    Inherits BaseObj

#Region " Class Member Declarations "
    Private Const m_strTABLE_NAME As String = "server_databases"
    Private Const m_strFLD_ID As String = "sd_id_pk"
    Private Const m_strFLD_DB_SERVER_ID As String = "sd_db_server_id_fk"
    Private Const m_strFLD_NAME As String = "sd_name"
    Private Const m_strFLD_STATUS As String = "sd_status"
    Private Const m_strFIELD_LIST As String = "sd_id_pk, sd_db_server_id_fk, " & _
                                              "sd_name, sd_status"
#End Region


#Region " Class Property Declarations "

    Friend Property DatabaseServerID() As Integer
        Get
            ' Read without null checks, so a null server ID or name throws on conversion.
            Return CurrentRow.Item(m_strFLD_DB_SERVER_ID)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_DB_SERVER_ID) = Value
        End Set
    End Property

    Friend Property Name() As String
        Get
            Return CurrentRow.Item(m_strFLD_NAME)
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item(m_strFLD_NAME) = Value
        End Set
    End Property

    Friend Property Status() As ServerDatabaseStatus
        Get
            ' The integer converts to the enum without validation.
            Return CurrentRow.Item(m_strFLD_STATUS)
        End Get
        Set(ByVal value As ServerDatabaseStatus)
            CurrentRow.Item(m_strFLD_STATUS) = value
        End Set
    End Property

    ''' <summary>
    ''' There are no explicit values, so Active is 0 and Inactive is 1. Stored sd_status integers
    ''' are read against that numbering, and reordering the members would change it.
    ''' </summary>
    Public Enum ServerDatabaseStatus As Integer
        Active
        Inactive
    End Enum
#End Region


#Region " Class Method Declarations "

    Friend Sub New(ByVal rmsIONengine As RemoteStation)
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
    End Sub

    Friend Sub New(ByVal intDatabaseServerID As Integer, _
    ByVal rmsIONengine As RemoteStation)
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)

        ' The ReturnValue is discarded, so a server with no databases still constructs, leaving
        ' CurrentRow as Nothing.
        SetByDatabaseServerID(intDatabaseServerID)
    End Sub

    Friend Function SetByDatabaseServerID(ByVal intDBServerID As Integer) As ReturnValue
        'get all of the databases for a given database server
        Dim dtsServerDatabases As DataSet
        Dim strSQL As String = ""

        strSQL = "SELECT sd_id_pk, sd_db_server_id_fk," & _
        " sd_name, sd_status FROM server_databases"
        ' The integer is concatenated into the filter; for example, 3 gives WHERE
        ' sd_db_server_id_fk = 3.
        strSQL &= " WHERE sd_db_server_id_fk = " & intDBServerID

        dtsServerDatabases = Me.ExecuteQuery(strSQL)
        Me.DataTable = dtsServerDatabases.Tables(0)

        ' All databases for the server stay in DataTable, with CurrentRow on the first.
        If DataTable.Rows.Count > 0 Then
            Me.CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            Me.CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

    Friend Function SetByDatabaseName(ByVal strDatabaseName As String, ByVal intDBServerID As Integer) As ReturnValue
        Dim dtsServerDatabases As DataSet
        Dim strSQL As String = ""

        ' Doubling each single quote keeps the name inside the SQL string literal; for example,
        ' sales'db becomes WHERE sd_name = 'sales''db'.
        If strDatabaseName.Contains("'") Then
            strDatabaseName = strDatabaseName.Replace("'", "''")
        End If

        strSQL = "SELECT sd_id_pk, sd_db_server_id_fk," & _
                 " sd_name, sd_status FROM server_databases"
        strSQL &= " WHERE sd_name = '" & strDatabaseName & "'"
        ' The name and the server ID must both match for a row to load.
        strSQL &= " AND sd_db_server_id_fk = " & intDBServerID.ToString

        dtsServerDatabases = Me.ExecuteQuery(strSQL)
        Me.DataTable = dtsServerDatabases.Tables(0)

        If DataTable.Rows.Count > 0 Then
            Me.CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            ' With no match, CurrentRow is Nothing, so property reads afterwards throw.
            Me.CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

#End Region

End Class
End Namespace
