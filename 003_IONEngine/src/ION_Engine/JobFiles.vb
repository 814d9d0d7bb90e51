' Maps rows of job_files onto properties over the base object's current row; each row is a path
' attached to a job with a status and an include-subfolders flag. Rows are loaded by job ID or by
' exact path within a job. Both fill DataTable and make the first row current, or clear CurrentRow
' when nothing matches. IsPathPresent answers a substring question with a COUNT query and leaves
' DataTable alone. GetDataView hands out a renamed copy of whatever DataTable holds at the time.
Namespace ION_Engine
    Public Class JobFiles : Inherits BaseObj

#Region " Publicly Exposed: Constants "

        ''' <summary>
        ''' These values are stored in jf_status: 0 for Limbo, 1 for Included and 2 for Excluded.
        ''' </summary>
        Public Enum JobFileStatus
            Limbo = 0
            Included = 1
            Excluded = 2
        End Enum

#End Region

#Region " Private Member Variables "

        'table name
        Private Const m_strTABLE_NAME As String = "job_files"

        'field names
        Private Const m_strFLD_ID As String = "jf_id_pk"
        Private Const m_strFLD_JOB_ID As String = "jf_job_id_fk"
        Private Const m_strFLD_PATH As String = "jf_path"
        Private Const m_strFLD_INCLUDE_SUBFOLDERS As String = "jf_include_subfolders"
        Private Const m_strFLD_STATUS As String = "jf_status"

        'create field list
        Private Const m_strFIELD_LIST As String = m_strFLD_ID & ", " & _
                                                  m_strFLD_JOB_ID & ", " & _
                                                  m_strFLD_PATH & ", " & _
                                                  m_strFLD_STATUS & ", " & _
                                                  m_strFLD_INCLUDE_SUBFOLDERS

#End Region

#Region " Constructors "

        Friend Sub New(ByVal rmsIONengine As RemoteStation)

            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)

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

        ''' <summary>
        ''' An unloaded instance with no RemoteStation; the properties and GetDataView need a prior
        ''' SetBy call.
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

        Friend Property Path() As String
            Get
                ' There is no null guard, so every row is expected to have a path.
                Return CurrentRow(m_strFLD_PATH)
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_PATH) = Value
            End Set
        End Property

        Friend Property IncludeSubFolders() As Boolean
            Get
                ' A null flag reads as False, the same as a stored False.
                If IsDBNull(CurrentRow(m_strFLD_INCLUDE_SUBFOLDERS)) Then
                    Return False
                Else
                    Return CurrentRow(m_strFLD_INCLUDE_SUBFOLDERS)
                End If
            End Get
            Set(ByVal Value As Boolean)
                CurrentRow(m_strFLD_INCLUDE_SUBFOLDERS) = Value
            End Set
        End Property

        Friend Property Status() As JobFileStatus
            Get
                Return CurrentRow(m_strFLD_STATUS)
            End Get
            Set(ByVal Value As JobFileStatus)
                CurrentRow(m_strFLD_STATUS) = Value
            End Set
        End Property

#End Region

#Region " Publicly Exposed: Functions "

        ''' -----------------------------------------------------------------------------
        ''' <param name="intJobID">The ID of the job.</param>
        ''' <returns>Success or Failed</returns>
        ''' -----------------------------------------------------------------------------
        Friend Overloads Function SetByJobID(ByVal intJobID As Integer) As ReturnValue

            Dim strSQL As String = ""
            Dim dstSQL As DataSet

            ' Every file row of the job is read; only the first becomes CurrentRow, while
            ' GetDataView later exposes all of them.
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
        ''' Finds a path within one job by exact equality, unlike IsPathPresent, which matches
        ''' anywhere in the path.
        ''' </summary>
        Friend Overloads Function SetBySourcePath(ByVal strSourcePath As String, ByVal intJobID As Integer) As ReturnValue

            Dim strSQL As String = ""
            Dim dstSQL As DataSet

            ' Single quotes are doubled so the path stays one SQL literal, e.g. C:\Bob's becomes
            ' C:\Bob''s.
            If strSourcePath.Contains("'") Then strSourcePath = strSourcePath.Replace("'", "''")

            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            strSQL += " WHERE " & m_strFLD_PATH & " = '" & strSourcePath & "'"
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

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Checks if the specified string is present
        ''' </summary>
        ''' <param name="strFullOrPartialPath">All or part of the path as a string</param>
        ''' <param name="intJobID">The job's ID</param>
        ''' <returns>Boolean</returns>
        ''' -----------------------------------------------------------------------------
        Friend Function IsPathPresent(ByVal strFullOrPartialPath As String, ByVal intJobID As Integer) As Boolean

            Dim strSQL As String = ""
            Dim strResult As String

            ' Quotes are doubled before the LIKE escapes, and the bracket replace runs before the
            ' hash replace so the [ added around # is not escaped again. Example: a[1]#'x becomes
            ' a[1]#''x, then a[[]1]#''x, then a[[]1][#]''x.
            If strFullOrPartialPath.Contains("'") Then strFullOrPartialPath = strFullOrPartialPath.Replace("'", "''")
            ' Brackets and hashes are wrapped in brackets so LIKE matches them literally.
            strFullOrPartialPath = strFullOrPartialPath.Replace("[", "[[]").Replace("#", "[#]")

            strSQL = "SELECT COUNT(" & m_strFLD_ID & ") FROM " & m_strTABLE_NAME
            ' The * on each side lets the value match anywhere in the stored path, so a partial
            ' folder name counts as present.
            strSQL += " WHERE " & m_strFLD_PATH & " LIKE '*" & strFullOrPartialPath & "*'"
            strSQL += " AND " & m_strFLD_JOB_ID & " = " & intJobID.ToString

            ' Only the count is fetched; DataTable and CurrentRow keep whatever they held before.
            strResult = ExecuteScalar(strSQL)

            ' A non-numeric result, such as an empty value, means not present; any count above
            ' zero returns True.
            If IsNumeric(strResult) Then

                If CInt(strResult) > 0 Then

                    Return True

                Else

                    Return False

                End If

            Else

                Return False

            End If

        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Creates a DataView object
        ''' </summary>
        ''' <returns>A DataView object</returns>
        ''' -----------------------------------------------------------------------------
        Friend Function GetDataView() As DataView

            ' Works on a copy so the renames below do not change the table whose original column
            ' names the properties and SetBy methods rely on.
            Dim dtbCopy As DataTable = DataTable.Copy

            ' Each renamed column must exist, so DataTable must hold a result that a SetBy call
            ' loaded with the full field list.
            dtbCopy.Columns(m_strFLD_ID).ColumnName = "ID"
            dtbCopy.Columns(m_strFLD_JOB_ID).ColumnName = "Job ID"
            dtbCopy.Columns(m_strFLD_PATH).ColumnName = "Path"
            dtbCopy.Columns(m_strFLD_STATUS).ColumnName = "Status"
            dtbCopy.Columns(m_strFLD_INCLUDE_SUBFOLDERS).ColumnName = "Include_Subfolders"

            ' The view reflects the copy at the time of the call; later loads into DataTable do
            ' not update it.
            Return dtbCopy.DefaultView

        End Function

#End Region

    End Class

End Namespace
