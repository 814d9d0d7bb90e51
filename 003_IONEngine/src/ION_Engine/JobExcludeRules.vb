' Maps rows of job_exclude_rules onto properties over the base object's current row; each row
' pairs a match rule with a text value for a job. A constructor that takes a job ID, or a direct
' call to SetByJobID, fills DataTable with all rules of that job and makes the first one current.
' When the job has no rules, CurrentRow becomes Nothing and the properties cannot be read.
Namespace ION_Engine
    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Represents the table that holds the exclude rules for a job.
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public Class JobExcludeRules : Inherits BaseObj

#Region " Publicly Exposed: Constants "

        ''' <summary>
        ''' The Rule setter writes these codes to jx_rule, so stored rows depend on the numbers
        ''' staying fixed; a stored 3 reads back as Contains.
        ''' </summary>
        Public Enum JobFilterRules
            Equals = 0
            StartsWith = 1
            EndsWith = 2
            Contains = 3
            DoesntContain = 4
        End Enum

#End Region

#Region " Private Member Variables "

        'table name
        Private Const m_strTABLE_NAME As String = "job_exclude_rules"

        'field names
        Private Const m_strFLD_ID As String = "jx_id_pk"
        Private Const m_strFLD_JOB_ID As String = "jx_job_id_fk"
        Private Const m_strFLD_RULE As String = "jx_rule"
        Private Const m_strFLD_VALUE As String = "jx_value"

        'create field list
        Private Const m_strFIELD_LIST As String = m_strFLD_ID & ", " & _
                                                  m_strFLD_JOB_ID & ", " & _
                                                  m_strFLD_RULE & ", " & _
                                                  m_strFLD_VALUE

#End Region

#Region " Constructors "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Class constructor
        ''' </summary>
        ''' <param name="intJobID">The ID of the job.</param>
        ''' -----------------------------------------------------------------------------
        Friend Sub New(ByVal intJobID As Integer, ByVal rmsIONengine As RemoteStation)

            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
            ' A job with no exclude rules leaves CurrentRow as Nothing, and the lookup result is
            ' discarded.
            SetByJobID(intJobID)

        End Sub

        Friend Sub New(ByVal rmsIONengine As RemoteStation)

            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)

        End Sub

        ''' <summary>
        ''' Calls the base without a RemoteStation and loads nothing.
        ''' </summary>
        Friend Sub New()

            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID)

        End Sub

#End Region

#Region " Publicly Exposed: Properties "

        Friend Property JobID() As Integer
            Get
                Return CurrentRow(m_strFLD_JOB_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_JOB_ID) = Value
            End Set
        End Property

        Friend Property Rule() As JobFilterRules
            Get
                Return CurrentRow(m_strFLD_RULE)
            End Get
            Set(ByVal Value As JobFilterRules)
                CurrentRow(m_strFLD_RULE) = Value
            End Set
        End Property

        Friend Property Value() As String
            Get
                ' ToString makes a null value read as an empty string.
                Return CurrentRow(m_strFLD_VALUE).ToString
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_VALUE) = Value
            End Set
        End Property

#End Region

#Region " Publicly Exposed: Functions "

        ''' <summary>
        ''' Loads all rules of the job and points CurrentRow at the first; the later rules stay only
        ''' in DataTable. Example: job 9 with an EndsWith rule and a Contains rule returns Success,
        ''' and whichever row comes back first is the one the properties show.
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

#End Region

    End Class

End Namespace
