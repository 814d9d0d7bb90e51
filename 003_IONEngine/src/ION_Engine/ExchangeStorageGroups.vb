' Gives typed access to the exchange_storage_groups table, which links each storage group name to
' an Exchange server through a foreign key. Rows are looked up either by server alone or by name
' plus server. Both queries load all matches into DataTable and leave CurrentRow on the first, and
' the ExchangeServerID and Name properties then read or write that row. The second constructor
' runs the server lookup as soon as the object is built.
Option Strict On

Imports System.Data
Imports System.Data.SqlClient

Namespace ION_Engine
    Public Class ExchangeStorageGroups
        Inherits BaseObj

        Private Const m_strTABLE_NAME As String = "exchange_storage_groups"
        Private Const m_strFLD_ID As String = "sg_id_pk"
        Private Const m_strFLD_EXCHANGE_SERVER_ID As String = "sg_exchange_server_id_fk"
        Private Const m_strFLD_STORAGE_GROUP As String = "sg_storage_group"

        Private Const m_strFIELD_LIST As String = "sg_id_pk" & _
                                                  ", sg_exchange_server_id_fk" & _
                                                  ", sg_storage_group"

        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub

        Friend Sub New(ByVal intExchangeServerID As Integer, _
                       ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)

            ' The lookup result is discarded here; when the server has no storage groups,
            ' CurrentRow is Nothing and the properties will fail until another SetBy call
            ' succeeds.
            SetByExchangeServerID(intExchangeServerID)
        End Sub

        Friend Property ExchangeServerID() As Integer
            Get
                Return CInt(CurrentRow(m_strFLD_EXCHANGE_SERVER_ID))
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_EXCHANGE_SERVER_ID) = Value
            End Set
        End Property

        Friend Property Name() As String
            Get
                Return CStr(CurrentRow(m_strFLD_STORAGE_GROUP))
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_STORAGE_GROUP) = Value
            End Set
        End Property

        Friend Function SetByExchangeServerID(ByVal intExchangeServerID As Integer) As BaseObj.ReturnValue
            Dim strSQL As String = ""
            strSQL = "SELECT sg_id_pk" & _
                                               ", sg_exchange_server_id_fk" & _
                                               ", sg_storage_group" & _
                        " FROM exchange_storage_groups"
            ' Several groups can share one server; all of them land in DataTable while CurrentRow
            ' shows only the first, so callers wanting every group must walk DataTable.Rows.
            strSQL = strSQL & " WHERE sg_exchange_server_id_fk = " & intExchangeServerID

            Dim dsData As DataSet = ExecuteQuery(strSQL)
            DataTable = dsData.Tables(0)

            If (DataTable.Rows.Count > 0) Then
                CurrentRow = DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If

        End Function

        Friend Function SetByStorageGroupName(ByVal strStorageGroup As String, _
                                              ByVal intExchangeServerID As Integer) As BaseObj.ReturnValue
            Dim strSQL As String = ""
            ' Single quotes are doubled so the name stays inside the quoted SQL literal below,
            ' e.g. First's becomes 'First''s'. A Nothing name throws at Contains.
            If strStorageGroup.Contains("'") Then
                strStorageGroup = strStorageGroup.Replace("'", "''")
            End If

            strSQL = "SELECT sg_id_pk" & _
                                               ", sg_exchange_server_id_fk" & _
                                               ", sg_storage_group" & _
                        " FROM exchange_storage_groups"
            strSQL = strSQL & " WHERE sg_storage_group = '" & strStorageGroup & "'"
            ' Name and server together narrow the match, so the same group name on another server
            ' is not returned.
            strSQL = strSQL & " AND sg_exchange_server_id_fk = " & intExchangeServerID.ToString

            Dim dsData As DataSet = ExecuteQuery(strSQL)
            DataTable = dsData.Tables(0)

            If (DataTable.Rows.Count > 0) Then
                CurrentRow = DataTable.Rows(0)
                Return ReturnValue.Success
            Else
                CurrentRow = Nothing
                Return ReturnValue.Failed
            End If

        End Function

    End Class
End Namespace
