' Maps rows of job_database_servers onto properties over the base object's current row. Each row
' ties a database server to a job with its login details, authentication mode, type, verify flag
' and status. Rows are loaded either by job ID alone or by server name within a job. Both lookups
' fill DataTable and make its first row current, or set CurrentRow to Nothing when nothing
' matches. The Databases property then builds a ServerDatabases collection for the current ID and
' keeps it in m_objJobDatabaseServers until that ID changes or the collection is empty.
Namespace ION_Engine
    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Represents a database server in the job details.
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public Class JobDatabaseServers : Inherits BaseObj

#Region " Publicly Exposed: Constants "

        ''' <summary>
        ''' These numbers are written to jd_status through the Status property.
        ''' </summary>
        Public Enum JobExchangeServerStatuses
            Active = 0
            Inactive = 1
        End Enum

        ''' <summary>
        ''' These values are stored in jd_authentication; 0 and 1 are the only codes named here.
        ''' </summary>
        Friend Enum ServerAuthenticationTypes
            Windows = 0
            SQLServer = 1
        End Enum

#End Region

#Region " Private Member Variables "

        ''' <summary>
        ''' The cached collection handed out by Databases; it is rebuilt instead of reused whenever
        ''' it no longer matches the current ID.
        ''' </summary>
        Private m_objJobDatabaseServers As ServerDatabases

        'table name
        Private Const m_strTABLE_NAME As String = "job_database_servers"

        'field names
        Private Const m_strFLD_ID As String = "jd_id_pk"
        Private Const m_strFLD_JOB_ID As String = "jd_job_id_fk"
        Private Const m_strFLD_SERVER_NAME As String = "jd_server_name"
        Private Const m_strFLD_USER_NAME As String = "jd_username"
        Private Const m_strFLD_PASSWORD As String = "jd_password"
        Private Const m_strFLD_AUTHENTICATION As String = "jd_authentication"
        Private Const m_strFLD_TYPE As String = "jd_type"
        Private Const m_strFLD_VERIFY As String = "jd_verify"
        Private Const m_strFLD_CHECKSUM As String = "jd_checksum"
        Private Const m_strFLD_APPEND As String = "jd_append"
        Private Const m_strFLD_STATUS As String = "jd_status"


        'create field list
        Private Const m_strFIELD_LIST As String = m_strFLD_ID & ", " & _
                                                  m_strFLD_JOB_ID & ", " & _
                                                  m_strFLD_APPEND & ", " & _
                                                  m_strFLD_AUTHENTICATION & ", " & _
                                                  m_strFLD_CHECKSUM & ", " & _
                                                  m_strFLD_PASSWORD & ", " & _
                                                  m_strFLD_SERVER_NAME & ", " & _
                                                  m_strFLD_STATUS & ", " & _
                                                  m_strFLD_TYPE & ", " & _
                                                  m_strFLD_USER_NAME & ", " & _
                                                  m_strFLD_VERIFY

#End Region

#Region " Constructors "

        Friend Sub New(ByVal rmsIONengine As RemoteStation)

            ' No row is loaded here; a SetBy call must succeed before any property is read.
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Class constructor.
        ''' </summary>
        ''' <param name="intJobID">The ID of the job.</param>
        ''' -----------------------------------------------------------------------------
        Friend Sub New(ByVal intJobID As Integer, ByVal rmsIONengine As RemoteStation)

            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
            ' A job without database servers leaves CurrentRow as Nothing; the ReturnValue is not
            ' passed on.
            SetByJobID(intJobID)

        End Sub

#End Region

#Region " Publicly Exposed: Properties "

        ''' <summary>
        ''' Returns Nothing while ID is 0. Otherwise a new collection is built when there is none,
        ''' when the cached one is empty, or when its DatabaseServerID differs from ID. Example: a
        ''' cache built while ID was 12 is replaced by ServerDatabases(15, IONengine) once ID reads
        ''' 15. An empty collection is queried again on every access.
        ''' </summary>
        Friend ReadOnly Property Databases() As ServerDatabases
            Get

                'Make sure we have an ID for the server
                If ID = 0 Then Return Nothing

                'instantiate databases object if necessary
                If m_objJobDatabaseServers Is Nothing _
                OrElse m_objJobDatabaseServers.Count = 0 _
                OrElse m_objJobDatabaseServers.DatabaseServerID <> ID Then

                    ' The collection is given this object's IONengine, so both work through the
                    ' same RemoteStation.
                    m_objJobDatabaseServers = New ServerDatabases(ID, IONengine)

                End If

                Return m_objJobDatabaseServers

            End Get
        End Property

        Friend Property JobID() As Integer
            Get
                Return CurrentRow(m_strFLD_JOB_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_JOB_ID) = Value
            End Set
        End Property

        Friend Property ServerName() As String
            Get
                ' This column has no null guard, so the server name is expected to be filled on
                ' every row.
                Return CurrentRow(m_strFLD_SERVER_NAME)
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_SERVER_NAME) = Value
            End Set
        End Property

        Friend Property UserName() As String
            Get
                ' A null user name reads as an empty string, and Password below does the same.
                If IsDBNull(CurrentRow(m_strFLD_USER_NAME)) Then
                    Return ""
                Else
                    Return CurrentRow(m_strFLD_USER_NAME).ToString
                End If
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_USER_NAME) = Value
            End Set
        End Property

        Friend Property Password() As String
            Get
                If IsDBNull(CurrentRow(m_strFLD_PASSWORD)) Then
                    Return ""
                Else
                    Return CurrentRow(m_strFLD_PASSWORD).ToString
                End If
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_PASSWORD) = Value
            End Set
        End Property

        Friend Property AuthenticationType() As ServerAuthenticationTypes
            Get
                ' The stored number is cast to ServerAuthenticationTypes, so a stored 1 reads as
                ' SQLServer.
                Return CurrentRow(m_strFLD_AUTHENTICATION)
            End Get
            Set(ByVal Value As ServerAuthenticationTypes)
                CurrentRow(m_strFLD_AUTHENTICATION) = Value
            End Set
        End Property

        Friend Property Type() As Short
            Get
                ' Type and Verify both read 0 when the column is null, so a null cannot be told
                ' apart from a stored 0.
                If IsDBNull(CurrentRow(m_strFLD_TYPE)) Then
                    Return 0
                Else
                    Return CurrentRow(m_strFLD_TYPE)
                End If
            End Get
            Set(ByVal Value As Short)
                ' The Short value is written as is; the null default of 0 applies only when
                ' reading.
                CurrentRow(m_strFLD_TYPE) = Value
            End Set
        End Property

        Friend Property Verify() As Short
            Get
                If IsDBNull(CurrentRow(m_strFLD_VERIFY)) Then
                    Return 0
                Else
                    Return CurrentRow(m_strFLD_VERIFY)
                End If
            End Get
            Set(ByVal Value As Short)
                CurrentRow(m_strFLD_VERIFY) = Value
            End Set
        End Property

        Friend Property Status() As JobExchangeServerStatuses
            Get
                ' A stored 0 reads as Active and 1 as Inactive.
                Return CurrentRow(m_strFLD_STATUS)
            End Get
            Set(ByVal Value As JobExchangeServerStatuses)
                CurrentRow(m_strFLD_STATUS) = Value
            End Set
        End Property

#End Region

#Region " Publicly Exposed: Functions "

        ''' <summary>
        ''' Loads every server row of the job into DataTable and makes the first one current; the
        ''' other rows are reachable only through DataTable itself. Returns Failed with CurrentRow
        ''' cleared when the job has no rows.
        ''' </summary>
        Friend Overloads Function SetByJobID(ByVal intJobID As Integer) As ReturnValue

            Dim strSQL As String = ""
            Dim dstSQL As DataSet

            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            strSQL += " WHERE " & m_strFLD_JOB_ID & " = " & intJobID

            dstSQL = ExecuteQuery(strSQL)
            DataTable = dstSQL.Tables(0)

            If DataTable.Rows.Count > 0 Then

                CurrentRow = DataTable.Rows(0)

                Return ReturnValue.Success

            Else

                CurrentRow = Nothing

                Return ReturnValue.Failed

            End If

        End Function

        ''' <summary>
        ''' Matches on both server name and job, so the same name under another job is not found.
        ''' Example: srv1 in job 5 builds "WHERE jd_server_name = 'srv1' AND jd_job_id_fk = 5".
        ''' </summary>
        Friend Overloads Function SetByServerName(ByVal strServerName As String, ByVal intJobID As Integer) As ReturnValue

            Dim strSQL As String = ""
            Dim dstSQL As DataSet

            ' Each single quote is doubled so the name stays one SQL string literal, e.g. O'Brien
            ' is sent as O''Brien.
            If strServerName.Contains("'") Then strServerName = strServerName.Replace("'", "''")

            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            strSQL += " WHERE " & m_strFLD_SERVER_NAME & " = '" & strServerName & "'"
            strSQL += " AND " & m_strFLD_JOB_ID & " = " & intJobID.ToString

            dstSQL = ExecuteQuery(strSQL)
            ' DataTable is replaced, which discards rows from any earlier lookup; CurrentRow then
            ' points into the new table or becomes Nothing.
            DataTable = dstSQL.Tables(0)

            If DataTable.Rows.Count > 0 Then

                CurrentRow = DataTable.Rows(0)

                Return ReturnValue.Success

            Else

                CurrentRow = Nothing

                Return ReturnValue.Failed

            End If

        End Function

#End Region

    End Class

End Namespace
