' Maps rows of the program_files table, each pairing a path with a program ID and an inclusion
' status, onto the inherited CurrentRow and DataTable. A lookup builds a SELECT, runs it through
' ExecuteQuery, keeps the whole result in DataTable and points CurrentRow at the first row. The
' properties therefore only work after a lookup has returned Success. IsPathPresent only counts
' matching rows and leaves DataTable and CurrentRow untouched.
Namespace ION_Engine
Public Class ProgramFiles
	    Inherits BaseObj
#Region "New & Declarations"
	    Private Const m_strTABLE_NAME As String = "program_files"
	    Private Const m_strFLD_ID As String = "pf_id_pk"
	    Private Const m_strFLD_PROGRAM_ID As String = "pf_program_id_fk"
	    Private Const m_strFLD_PATH As String = "pf_path"
	    Private Const m_strFLD_STATUS As String = "pf_status"
	    ''' <summary>
	    ''' The base constructor and every SELECT here use this list, so a table column is only
	    ''' readable through a property if it is also named here.
	    ''' </summary>
	    Private Const m_strFIELD_LIST As String = m_strFLD_ID & ", " & m_strFLD_PROGRAM_ID & ", " & _
            m_strFLD_PATH & ", " & m_strFLD_STATUS

        Friend Sub New(ByVal rmsIONengine As RemoteStation)
		    MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub
        ''' <summary>
        ''' Loads the program's first row at once. The lookup's result is dropped, so when the
        ''' program has no rows CurrentRow is left Nothing and the properties cannot be read.
        ''' </summary>
        Friend Sub New(ByVal intProgramID As Integer, ByVal rmsIONengine As RemoteStation)
		    MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
            SetByProgramID(intProgramID)
		End Sub
#End Region

#Region "Property Definitions"

        'constants to display status state
        Public Enum ProgramFileStatuses As Integer
            ''' <summary>
            ''' Values follow declaration order: Limbo is 0, Included is 1 and Excluded is 2, and
            ''' these numbers are what Status stores in pf_status.
            ''' </summary>
            Limbo
            Included
            Excluded
        End Enum

        Friend Property ProgramID() As Integer
            Get
                Return CurrentRow(m_strFLD_PROGRAM_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_PROGRAM_ID) = Value
            End Set
        End Property
        Friend Property Path() As String
            Get
                Return CurrentRow(m_strFLD_PATH)
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_PATH) = Value
            End Set
        End Property
        Friend Property Status() As ProgramFileStatuses
            Get
                ' A null pf_status reads as Limbo, so a row that was never given a status behaves
                ' like one holding 0.
                If CurrentRow.IsNull(m_strFLD_STATUS) Then
                    Return ProgramFileStatuses.Limbo
                Else
                    Return CType(CurrentRow(m_strFLD_STATUS), ProgramFileStatuses)
                End If
            End Get
            Set(ByVal Value As ProgramFileStatuses)
                CurrentRow(m_strFLD_STATUS) = Value
            End Set
        End Property
#End Region

#Region "Method Definitions"

	    ''ordering method with generic params, feel free to modify.
	    Friend Function SetByProgramID(ByVal intProgramID As Integer) As BaseObj.ReturnValue
		    Dim ds As DataSet
            Dim strSQL As String = ""

            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            ' The integer is appended as decimal text, so 42 gives WHERE pf_program_id_fk = 42.
            ' Several rows can match, and only the first becomes CurrentRow.
            strSQL &= " WHERE " & m_strFLD_PROGRAM_ID & " = " & intProgramID
            ds = ExecuteQuery(strSQL)
            DataTable = ds.Tables(0)
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return BaseObj.ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return BaseObj.ReturnValue.Failed
            End If
        End Function

        ''ordering method with generic params, feel free to modify.
        Friend Function SetBySourcePath(ByVal strSourcePath As String, ByVal intProgramID As Integer) As BaseObj.ReturnValue
            Dim ds As DataSet
            Dim strSQL As String = ""
            'deal with quotes in text
            If strSourcePath.Contains("'") Then strSourcePath = strSourcePath.Replace("'", "''")
            strSQL = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            strSQL &= " WHERE " & m_strFLD_PATH & " = '" & strSourcePath & "'"
            strSQL &= " AND " & m_strFLD_PROGRAM_ID & " = " & intProgramID.ToString
            ds = ExecuteQuery(strSQL)
            DataTable = ds.Tables(0)
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return BaseObj.ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return BaseObj.ReturnValue.Failed
            End If

        End Function

        Friend Function IsPathPresent(ByVal strFullOrPartialPath As String, ByVal intProgramID As Integer) As Boolean
            Dim strTempPath As String
            Dim strSQL As String = ""
            'deal with quotes in text
            If strFullOrPartialPath.Contains("'") Then strFullOrPartialPath = strFullOrPartialPath.Replace("'", "''")
            ' In a Jet LIKE pattern, [ opens a character set and # matches a digit, so each is
            ' wrapped in brackets to match literally. The [ replacement runs first so the brackets
            ' added around # are not escaped again.
            strFullOrPartialPath = strFullOrPartialPath.Replace("[", "[[]").Replace("#", "[#]")
            strSQL = "SELECT COUNT(" & m_strFLD_ID & ") FROM " & m_strTABLE_NAME
            ' The * on both sides makes this a substring test: a stored C:\data\a.txt matches an
            ' argument of data\a.
            strSQL &= " WHERE " & m_strFLD_PATH & " LIKE '*" & strFullOrPartialPath & "*'"
            strSQL &= " AND " & m_strFLD_PROGRAM_ID & " = " & intProgramID.ToString
            strTempPath = ExecuteScalar(strSQL)
            ' A scalar that is not numeric counts as no match, and any count above zero counts as
            ' present.
            If IsNumeric(strTempPath) Then
                If CType(strTempPath, Integer) > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        End Function
#End Region

End Class
End Namespace
