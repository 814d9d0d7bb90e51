' Maps rows of the job_commands table onto typed properties over the base object's current row.
' Each row holds a command, its arguments, working path, timeout and a pre or post type. A
' constructor that takes a job ID runs SetByJobID at once, which loads every row for that job into
' DataTable and points CurrentRow at the first. The properties then read and write that row only.
' The blank constructors leave loading to the caller, and a failed lookup leaves CurrentRow as
' Nothing, so a SetBy call must succeed before any property is used.
Namespace ION_Engine
    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Represents a command(s) to be executed before and/or after a backup
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public Class JobCommands : Inherits BaseObj

#Region " Publicly Exposed: Constants "

        ''' <summary>
        ''' The numbers are what the Type property writes to jc_type, so renumbering them changes
        ''' how existing rows read back.
        ''' </summary>
        Public Enum JobCommandTypes
            Pre = 1
            Post = 2
        End Enum

#End Region

#Region " Private Member Variables "

        'table name
        Private Const m_strTABLE_NAME As String = "job_commands"

        'field names
        Private Const m_strFLD_ID As String = "jc_id_pk"
        Private Const m_strFLD_JOB_ID As String = "jc_job_id_fk"
        Private Const m_strFLD_TYPE As String = "jc_type"
        Private Const m_strFLD_COMMAND As String = "jc_command"
        Private Const m_strFLD_ARGUMENTS As String = "jc_arguments"
        Private Const m_strFLD_WORKING_PATH As String = "jc_working_path"
        Private Const m_strFLD_TIMEOUT As String = "jc_timeout"

        'create field list
        Private Const m_strFIELD_LIST As String = m_strFLD_ID & ", " & _
                                                  m_strFLD_JOB_ID & ", " & _
                                                  m_strFLD_TYPE & ", " & _
                                                  m_strFLD_COMMAND & ", " & _
                                                  m_strFLD_ARGUMENTS & ", " & _
                                                  m_strFLD_WORKING_PATH & ", " & _
                                                  m_strFLD_TIMEOUT

#End Region

#Region " Constructors "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Class constructor
        ''' </summary>
        ''' <param name="intJobID">The ID of the job.</param>
        ''' -----------------------------------------------------------------------------
        Friend Sub New(ByVal intJobID As Integer)

            ' The base receives the table name, the column list and the key column; this overload
            ' passes no RemoteStation, unlike the one below.
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID)
            ' The lookup's ReturnValue is dropped here; if the job has no commands, CurrentRow
            ' stays Nothing and the properties below cannot be read.
            SetByJobID(intJobID)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Class constructor
        ''' </summary>
        ''' <param name="intJobID">The ID of the job.</param>
        ''' -----------------------------------------------------------------------------
        Friend Sub New(ByVal intJobID As Integer, ByVal rmsIONengine As RemoteStation)

            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
            SetByJobID(intJobID)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Blank class constructor
        ''' </summary>
        ''' <remarks>
        ''' Be sure to populate the Job ID if this constructor is called.
        ''' </remarks>
        ''' -----------------------------------------------------------------------------
        Friend Sub New(ByVal rmsIONengine As RemoteStation)

            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)

        End Sub

        ''' <summary>
        ''' Leaves the object unloaded; SetByJobID must succeed before any property is read.
        ''' </summary>
        Friend Sub New()

            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID)

        End Sub

#End Region

#Region " Publicly Exposed: Properties "

        Friend Property JobID() As Integer
            Get
                ' Reads the current row directly, so CurrentRow must have been set by a successful
                ' SetByJobID.
                Return CurrentRow(m_strFLD_JOB_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_JOB_ID) = Value
            End Set
        End Property

        Friend Property Type() As JobCommandTypes
            Get
                ' The stored number is converted back to JobCommandTypes, so a stored 2 reads as
                ' Post.
                Return CurrentRow(m_strFLD_TYPE)
            End Get
            Set(ByVal Value As JobCommandTypes)
                CurrentRow(m_strFLD_TYPE) = Value
            End Set
        End Property

        Friend Property Command() As String
            Get
                ' ToString turns a DBNull command into an empty string instead of failing the
                ' conversion.
                Return CurrentRow(m_strFLD_COMMAND).ToString
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_COMMAND) = Value
            End Set
        End Property

        Friend Property Arguments() As String
            Get
                ' A null column reads as an empty string, the same way WorkingPath does below.
                If CurrentRow.IsNull(m_strFLD_ARGUMENTS) Then
                    Return ""
                Else
                    Return CurrentRow(m_strFLD_ARGUMENTS).ToString
                End If
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_ARGUMENTS) = Value
            End Set
        End Property

        Friend Property WorkingPath() As String
            Get
                If CurrentRow.IsNull(m_strFLD_WORKING_PATH) Then
                    Return ""
                Else
                    Return CurrentRow(m_strFLD_WORKING_PATH).ToString
                End If
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_WORKING_PATH) = Value
            End Set
        End Property

        Friend Property Timeout() As Integer
            Get
                ' A null timeout reads as -1, so to a caller a stored -1 looks the same as a
                ' missing value.
                If CurrentRow.IsNull(m_strFLD_TIMEOUT) Then
                    Return -1
                Else
                    Return CurrentRow(m_strFLD_TIMEOUT)
                End If
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_TIMEOUT) = Value
            End Set
        End Property

#End Region

#Region " Publicly Exposed: Functions "

        ''' <summary>
        ''' Loads all command rows of the job into DataTable and makes the first one current.
        ''' Example: job 7 with a pre and a post command gives two rows in DataTable, but only the
        ''' row returned first is reachable through the properties. Returns Failed and clears
        ''' CurrentRow when the job has none.
        ''' </summary>
        Friend Overloads Function SetByJobID(ByVal intJobID As Integer) As ReturnValue

            Dim strSQL As String = ""
            Dim dstSQL As DataSet

            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            ' The job ID is an Integer, so concatenating it adds only digits, e.g. "WHERE
            ' jc_job_id_fk = 7".
            strSQL += " WHERE " & m_strFLD_JOB_ID & " = " & intJobID

            dstSQL = ExecuteQuery(strSQL)
            ' Replaces any table loaded earlier, so a second call discards the rows from the
            ' first.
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
