' Wraps rows of the receive_jobs table, where a station ID together with a job ID picks out a job,
' and exposes each column as a property over the inherited CurrentRow. Each lookup runs a SELECT
' through ExecuteQuery, stores the result in DataTable and makes the first row current. When
' nothing matches, CurrentRow becomes Nothing, so properties should only be read after a Success.
' The column-name constants are Protected, so derived classes can reach them to query the same
' table.
Namespace ION_Engine
Public Class ReceiveJob
		Inherits BaseObj
#Region "Declarations"
		Protected Const m_strTABLE_NAME As String = "receive_jobs"
		Protected Const m_strFLD_STATION_ID As String = "rj_station_id_ck"
		Protected Const m_strFLD_JOB_ID As String = "rj_job_id_ck"
		Protected Const m_strFLD_JOB_NAME As String = "rj_job_name"
		Protected Const m_strFLD_PURGE_RULE As String = "rj_purge_rule"
		Protected Const m_strFLD_PURGE_VALUE As String = "rj_purge_value"
		Protected Const m_strFLD_CREATE_DATE As String = "rj_create_date"
		Protected Const m_strFLD_LAST_UPDATED As String = "rj_last_updated"
		Private Const m_strFIELD_LIST As String = m_strFLD_STATION_ID & ", " & m_strFLD_CREATE_DATE & ", " & m_strFLD_JOB_ID & ", " & _
			m_strFLD_JOB_NAME & ", " & m_strFLD_LAST_UPDATED & ", " & m_strFLD_PURGE_RULE & ", " & m_strFLD_PURGE_VALUE
#End Region

        Friend Sub New()
            ' Unlike ProgramFiles and ReceiveRecords, this passes an empty key-field name, and the
            ' RemoteStation is always Nothing.
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, "", Nothing)
        End Sub

#Region "Property Definitions"

        Friend Property JobID() As Integer
            Get
                Return CurrentRow(m_strFLD_JOB_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_JOB_ID) = Value
            End Set
        End Property
        Friend Property StationID() As Integer
            Get
                Return CurrentRow(m_strFLD_STATION_ID)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_STATION_ID) = Value
            End Set
        End Property
		Friend Property JobName() As String
			Get
				Return CurrentRow(m_strFLD_JOB_NAME)
			End Get
			Set(ByVal Value As String)
				CurrentRow(m_strFLD_JOB_NAME) = Value
			End Set
        End Property
        Friend Property LastUpdated() As Date
            Get
                ' A null last-updated value reads as 1 January 1900 instead of failing on DBNull.
                ' CreateDate has no such check and expects its column to be filled.
                If IsDBNull(CurrentRow(m_strFLD_LAST_UPDATED)) Then
                    Return #1/1/1900#
                Else
                    Return CurrentRow(m_strFLD_LAST_UPDATED)
                End If
            End Get
            Set(ByVal Value As Date)
                CurrentRow(m_strFLD_LAST_UPDATED) = Value
            End Set
        End Property
        Friend Property CreateDate() As Date
            Get
                Return CurrentRow(m_strFLD_CREATE_DATE)
            End Get
            Set(ByVal Value As Date)
                CurrentRow(m_strFLD_CREATE_DATE) = Value
            End Set
        End Property
        Friend Property PurgeRule() As Integer
            Get
                Return CurrentRow(m_strFLD_PURGE_RULE)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_PURGE_RULE) = Value
            End Set
        End Property
        Friend Property PurgeValue() As Integer
            Get
                Return CurrentRow(m_strFLD_PURGE_VALUE)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_PURGE_VALUE) = Value
            End Set
        End Property
#End Region

#Region "Method Definitions"

        ''ordering method with generic params, feel free to modify.
        Friend Function SetByID(ByVal intStationID As Integer, ByVal intJobID As Integer) As BaseObj.ReturnValue
            Dim ds As DataSet
            Dim strSQL As String = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            ' Both parts of the key are filtered: station 3 and job 7 give WHERE rj_station_id_ck
            ' = 3 AND rj_job_id_ck = 7, and the first matching row becomes current.
            strSQL &= " WHERE " & m_strFLD_STATION_ID & " = " & intStationID
            strSQL &= " AND " & m_strFLD_JOB_ID & " = " & intJobID
            ds = ExecuteQuery(strSQL)
            DataTable = ds.Tables(0)
            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)
                Return BaseObj.ReturnValue.Success
            Else
                ' Clearing CurrentRow on a miss stops the properties from returning a row left
                ' over from an earlier lookup.
                CurrentRow = Nothing
                Return BaseObj.ReturnValue.Failed
            End If
        End Function
        ''ordering method with generic params, feel free to modify.
        Friend Function SetByStationID(ByVal intStationID As Integer) As BaseObj.ReturnValue
            Dim ds As DataSet
            Dim strSQL As String = "SELECT " & m_strFIELD_LIST & " FROM " & m_strTABLE_NAME
            ' Only the station is filtered and there is no ORDER BY. When a station has several
            ' jobs, the current one is whichever the database returns first, and the others stay
            ' in DataTable.
            strSQL &= " WHERE " & m_strFLD_STATION_ID & " = " & intStationID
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

#End Region

	End Class
End Namespace
