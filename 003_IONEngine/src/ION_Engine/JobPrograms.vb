' Maps rows of job_programs onto properties over the base object's current row; each row ties a
' job to a program code with close and restart flags and a status. SetByJobID and SetByProgramName
' fill DataTable and make the first matching row current, or clear CurrentRow. Files then builds a
' ProgramFiles collection for the current ID. It keeps that collection in m_objProgramFiles until
' the ID changes or the collection is empty.
Namespace ION_Engine
    ''' ----------------------------------------------------------------------------
    ''' <summary>
    ''' Represents a program in the job
    ''' </summary>
    ''' ----------------------------------------------------------------------------
    Public Class JobPrograms : Inherits BaseObj

#Region " Publicly Exposed: Constants "

        ''' <summary>
        ''' Program codes are stored in jp_program, and 1 is the only code named here.
        ''' </summary>
        Friend Enum Programs
            Outlook = 1
        End Enum

        ''' <summary>
        ''' These values are stored in jp_status: 0 for Active and 1 for Inactive.
        ''' </summary>
        Public Enum JobProgramStatuses
            Active = 0
            Inactive = 1
        End Enum

#End Region

#Region " Private Member Variables "

        ''' <summary>
        ''' The cache behind Files, bound to the ID that was current when it was built.
        ''' </summary>
        Private m_objProgramFiles As ProgramFiles = Nothing

        'table name
        Private Const m_strTABLE_NAME As String = "job_programs"

        'field names

        Private Const m_strFLD_ID As String = "jp_id_pk"
        Private Const m_strFLD_JOB_ID As String = "jp_job_id_fk"
        Private Const m_strFLD_PROGRAM As String = "jp_program"
        Private Const m_strFLD_CLOSE As String = "jp_close"
        Private Const m_strFLD_RESTART As String = "jp_restart"
        Private Const m_strFLD_STATUS As String = "jp_status"

        'create field list
        Private Const m_strFIELD_LIST As String = m_strFLD_ID & ", " & _
                                                  m_strFLD_JOB_ID & ", " & _
                                                  m_strFLD_PROGRAM & ", " & _
                                                  m_strFLD_CLOSE & ", " & _
                                                  m_strFLD_RESTART & ", " & _
                                                  m_strFLD_STATUS

#End Region

#Region " Constructors "

        Friend Sub New(ByVal rmsIONengine As RemoteStation)

            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)

        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Class constructor.
        ''' </summary>
        ''' <param name="intJobID">The ID of the job</param>
        ''' -----------------------------------------------------------------------------
        Friend Sub New(ByVal intJobID As Integer, ByVal rmsIONengine As RemoteStation)

            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
            ' A job without programs leaves CurrentRow as Nothing, and the result is not returned
            ' to the caller.
            SetByJobID(intJobID)

        End Sub

#End Region

#Region " Publicly Exposed: Properties "

        ''' <summary>
        ''' Returns Nothing while ID is 0. The cache is rebuilt when it is missing, empty, or has a
        ''' ProgramID that differs from ID. Example: a collection built for ID 2 is replaced by
        ''' ProgramFiles(5, IONengine) once ID reads 5.
        ''' </summary>
        Public ReadOnly Property Files() As ProgramFiles
            Get

                'Make sure we have an ID for the program
                If ID = 0 Then Return Nothing

                'instantiate files object if necessary
                If m_objProgramFiles Is Nothing _
                OrElse m_objProgramFiles.Count = 0 _
                OrElse m_objProgramFiles.ProgramID <> ID Then

                    m_objProgramFiles = New ProgramFiles(ID, IONengine)

                End If

                Return m_objProgramFiles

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

        Friend Property Program() As Programs
            Get
                ' The stored code converts to Programs, so a stored 1 reads as Outlook.
                Return CurrentRow(m_strFLD_PROGRAM)
            End Get
            Set(ByVal Value As Programs)
                CurrentRow(m_strFLD_PROGRAM) = Value
            End Set
        End Property

        Friend Property AttemptRestart() As Boolean
            Get
                ' The column's text form is converted to Boolean on return, so "True" gives True
                ' and "False" gives False.
                Return CurrentRow(m_strFLD_RESTART).ToString
            End Get
            Set(ByVal Value As Boolean)
                CurrentRow(m_strFLD_RESTART) = Value
            End Set
        End Property

        Friend Property AttemptClose() As Boolean
            Get
                ' Uses the same text-to-Boolean conversion as AttemptRestart.
                Return CurrentRow(m_strFLD_CLOSE).ToString
            End Get
            Set(ByVal Value As Boolean)
                CurrentRow(m_strFLD_CLOSE) = Value
            End Set
        End Property

        Friend Property Status() As JobProgramStatuses
            Get
                Return CurrentRow(m_strFLD_STATUS)
            End Get
            Set(ByVal Value As JobProgramStatuses)
                CurrentRow(m_strFLD_STATUS) = Value
            End Set
        End Property

#End Region

#Region " Publicly Exposed: Functions "

        ''' <summary>
        ''' Loads every program row of the job into DataTable with the first one current. Returns
        ''' Failed with CurrentRow set to Nothing when there are none.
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
        ''' Compares the program column with the given text within one job. Example: Outlook and job
        ''' 4 build "WHERE jp_program = 'Outlook' AND jp_job_id_fk = 4".
        ''' </summary>
        Friend Overloads Function SetByProgramName(ByVal strProgram As String, ByVal intJobID As Integer) As ReturnValue

            Dim strSQL As String = ""
            Dim dstSQL As DataSet

            ' Single quotes are doubled so the text stays one SQL literal.
            If strProgram.Contains("'") Then strProgram = strProgram.Replace("'", "''")

            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            strSQL += " WHERE " & m_strFLD_PROGRAM & " = '" & strProgram & "'"
            strSQL += " AND " & m_strFLD_JOB_ID & " = " & intJobID.ToString

            dstSQL = ExecuteQuery(strSQL)
            ' Replaces the previous DataTable, so rows from an earlier lookup are gone.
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
