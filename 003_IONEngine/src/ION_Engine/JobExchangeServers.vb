' Maps rows of job_exchange_servers onto properties over the base object's current row; each row
' links a job to an Exchange server name and a status. SetByJobID loads all such rows for a job,
' and SetByServerName narrows the match to one name within a job. Each fills DataTable and makes
' the first row current, or clears CurrentRow. StorageGroups builds an ExchangeStorageGroups
' collection for the current ID and keeps it in m_objStorageGroups until that ID changes or the
' collection is empty.
Namespace ION_Engine
    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Represents an Exchange server in the job details
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public Class JobExchangeServers : Inherits BaseObj

#Region " Publicly Exposed: Constants "

        ''' <summary>
        ''' These status numbers are stored in je_status: 0 for Active and 1 for Inactive.
        ''' </summary>
        Public Enum JobDatabaseServerStatus
            Active = 0
            Inactive = 1
        End Enum

#End Region

#Region " Private Member Variables "

        ''' <summary>
        ''' The cache behind StorageGroups, tied to the ID that was current when it was built.
        ''' </summary>
        Private m_objStorageGroups As ExchangeStorageGroups

        'table name
        Private Const m_strTABLE_NAME As String = "job_exchange_servers"

        'field names
        Private Const m_strFLD_ID As String = "je_id_pk"
        Private Const m_strFLD_JOB_ID As String = "je_job_id_fk"
        Private Const m_strFLD_SERVER_NAME As String = "je_exchange_server_name"
        Private Const m_strFLD_STATUS As String = "je_status"

        'create field list
        Private Const m_strFIELD_LIST As String = m_strFLD_ID & ", " & _
                                                  m_strFLD_JOB_ID & ", " & _
                                                  m_strFLD_SERVER_NAME & ", " & _
                                                  m_strFLD_STATUS

#End Region

#Region " Constructors "

        Friend Sub New(ByVal rmsIONengine As RemoteStation)

            ' No row is loaded here; a SetBy call must succeed before the properties are used.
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
            SetByJobID(intJobID)

        End Sub

#End Region

#Region " Publicly Exposed: Properties "

        ''' <summary>
        ''' Returns Nothing when ID is 0. A fresh collection is built when the cache is missing,
        ''' empty, or has an ExchangeServerID that differs from ID. Example: a cache built for ID 3
        ''' is replaced once ID reads 4, and an empty cache is loaded again on each access.
        ''' </summary>
        Friend ReadOnly Property StorageGroups() As ExchangeStorageGroups
            Get

                'Make sure we have an ID for the server
                If ID = 0 Then Return Nothing

                'instantiate storage groups object if necessary
                If m_objStorageGroups Is Nothing _
                OrElse m_objStorageGroups.Count = 0 _
                OrElse m_objStorageGroups.ExchangeServerID <> ID Then

                    m_objStorageGroups = New ExchangeStorageGroups(ID, IONengine)

                End If

                Return m_objStorageGroups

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
                ' There is no null handling here, so a non-null server name is expected on every
                ' row.
                Return CurrentRow(m_strFLD_SERVER_NAME)
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_SERVER_NAME) = Value
            End Set
        End Property

        Friend Property Status() As JobDatabaseServerStatus
            Get
                Return CurrentRow(m_strFLD_STATUS)
            End Get
            Set(ByVal Value As JobDatabaseServerStatus)
                CurrentRow(m_strFLD_STATUS) = Value
            End Set
        End Property

#End Region

#Region " Publicly Exposed: Functions "

        ''' <summary>
        ''' Every Exchange row of the job goes into DataTable, and only the first becomes current.
        ''' Returns Failed with CurrentRow set to Nothing when the job has none.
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
        ''' Restricts the match to one server name within one job. Single quotes are doubled first,
        ''' so Mail'01 in job 2 is sent as "je_exchange_server_name = 'Mail''01' AND je_job_id_fk =
        ''' 2".
        ''' </summary>
        Friend Overloads Function SetByServerName(ByVal strServerName As String, ByVal intJobID As Integer) As ReturnValue

            Dim strSQL As String = ""
            Dim dstSQL As DataSet

            If strServerName.Contains("'") Then strServerName = strServerName.Replace("'", "''")

            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            strSQL += " WHERE " & m_strFLD_SERVER_NAME & " = '" & strServerName & "'"
            strSQL += " AND " & m_strFLD_JOB_ID & " = " & intJobID.ToString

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

#End Region

    End Class

End Namespace
