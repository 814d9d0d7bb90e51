' Maps rows of the event_transmissions table onto a BaseObj, where each typed property reads or
' writes one column of the shared CurrentRow. CreateEventTransmission adds, fills and saves a
' record in one step. The finders later locate records by status, optionally limited to those
' created before a cutoff, and SetBy must succeed before any property is read. Confirmed rows are
' purged in bulk with a single DELETE.
Option Strict On

Imports System.Data
Imports System.Data.SqlClient

Namespace ION_Engine
    Public Class EventTransmissions
        Inherits BaseObj

        ''' <summary>
        ''' Stored in et_status as its integer value, so these numbers must match the values already
        ''' in the table and the ones the queries below build into their WHERE clauses.
        ''' </summary>
        Public Enum TransmissionStatuses
            ConfirmPending = 1
            Confirmed = 2
            Received = 3
        End Enum

        Private Const m_strTABLE_NAME As String = "event_transmissions"
        Private Const m_strFLD_ID As String = "et_id_pk"
        Private Const m_strFLD_IP_ADDRESS As String = "et_ip_address"
        Private Const m_strFLD_MESSAGE_TYPE As String = "et_message_type"
        Private Const m_strFLD_STATUS As String = "et_status"
        Private Const m_strFLD_CREATE_DATE As String = "et_create_date"
        Private Const m_strFLD_CONFIRM_DATE As String = "et_confirm_date"
        Private Const m_strFLD_MESSAGE As String = "et_msg"
        Private Const m_strFLD_ATTEMPTS As String = "et_attempts"

        ''' <summary>
        ''' Column list handed to BaseObj with the table and key names; SetByStatus and
        ''' SetByStatusAndDateSent spell out the same columns in their own SELECT text, so a column
        ''' change needs all three edited.
        ''' </summary>
        Private Const m_strFIELD_LIST As String = "et_id_pk" & _
                                                 ", et_ip_address" & _
                                                 ", et_message_type" & _
                                                 ", et_create_date" & _
                                                 ", et_confirm_date" & _
                                                 ", et_msg" & _
                                                 ", et_status" & _
                                                 ", et_attempts"

        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub

        Friend Sub New()
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, Nothing)
        End Sub

        Friend Property IpAddress() As String
            Get
                Return CStr(CurrentRow(m_strFLD_IP_ADDRESS))
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_IP_ADDRESS) = Value
            End Set
        End Property

        Friend Property MessageType() As Integer
            Get
                Return CInt(CurrentRow(m_strFLD_MESSAGE_TYPE))
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_MESSAGE_TYPE) = Value
            End Set
        End Property

        Friend Property Status() As TransmissionStatuses
            Get
                ' Reads the stored integer and casts it; CType does not check the value, so a
                ' number outside 1 to 3 comes back as an unnamed TransmissionStatuses value
                ' instead of failing.
                Return CType(CInt(CurrentRow(m_strFLD_STATUS)), TransmissionStatuses)
            End Get
            Set(ByVal Value As TransmissionStatuses)
                CurrentRow(m_strFLD_STATUS) = Value
            End Set
        End Property

        Friend Property CreateDate() As Date
            Get
                Return CDate(CurrentRow(m_strFLD_CREATE_DATE))
            End Get
            Set(ByVal Value As Date)
                CurrentRow(m_strFLD_CREATE_DATE) = Value
            End Set
        End Property

        Friend Property ConfrimDate() As Date
            Get
                ' CreateEventTransmission never sets this column, so on a freshly created row it
                ' may be DBNull, and CDate would then throw; read it only after a confirm date has
                ' been stored.
                Return CDate(CurrentRow(m_strFLD_CONFIRM_DATE))
            End Get
            Set(ByVal Value As Date)
                CurrentRow(m_strFLD_CONFIRM_DATE) = Value
            End Set
        End Property

        Friend Property Message() As String
            Get
                Return CStr(CurrentRow(m_strFLD_MESSAGE))
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_MESSAGE) = Value
            End Set
        End Property

        Friend Property Attempts() As Short
            Get
                Return CShort(CurrentRow(m_strFLD_ATTEMPTS))
            End Get
            Set(ByVal Value As Short)
                CurrentRow(m_strFLD_ATTEMPTS) = Value
            End Set
        End Property

        Friend Shared Function CreateEventTransmission(ByVal strIPAddress As String, _
                                                       ByVal strMsg As String, _
                                                       ByVal enmMessageType As MessageTranslator.EventTypes, _
                                                       ByVal enmStatus As TransmissionStatuses) As EventTransmissions
            ' Built with the parameterless constructor, so BaseObj receives Nothing for the
            ' RemoteStation. Add must come before the setters because each of them writes into
            ' CurrentRow, and Save runs only after every column is filled.
            Dim objEventTransmission As New EventTransmissions
            With objEventTransmission
                .Add()
                ' A new record counts as its first attempt and is stamped with the local time from
                ' Now, which SetByStatusAndDateSent later compares against its cutoff.
                .Attempts = 1
                .CreateDate = Now
                .IpAddress = strIPAddress
                .Message = strMsg
                .MessageType = CInt(enmMessageType)
                .Status = enmStatus
                .Save()
            End With
            modGlobals.g_objLogger.Log("Event transmission created.  IP = [" & strIPAddress & "] - MessageType = [" & enmMessageType.ToString & "]", EventLogEntryType.Information)
            Return objEventTransmission
        End Function

        Friend Shared Function DeleteAllConfirmed(ByVal rmsIONengine As RemoteStation) As Integer
            Dim strSQL As String = "DELETE FROM event_transmissions"
            strSQL &= " WHERE et_status = " & CInt(TransmissionStatuses.Confirmed)

            ' A bare BaseObj with no table, field list or key is made only to run the raw
            ' statement through ExecuteNonQuery; the count it returns is logged and handed back.
            Dim objTemp As New BaseObj("", "", "", rmsIONengine)
            Dim intCount As Integer = objTemp.ExecuteNonQuery(strSQL)
            modGlobals.g_objLogger.Log("Confirmed event transmission removed. [" & intCount.ToString & "]", EventLogEntryType.Information)
            Return intCount
        End Function

        Friend Overridable Function SetByStatus(ByVal enmStatus As TransmissionStatuses) As BaseObj.ReturnValue
            Dim strSQL As String
            strSQL = "SELECT et_id_pk, et_ip_address, et_message_type, et_create_date, et_confirm_date, et_msg, et_status, et_attempts FROM event_transmissions"
            strSQL = strSQL & " WHERE et_status = " & CInt(enmStatus)

            ' Every matching row is loaded into DataTable, not just one; CurrentRow points at the
            ' first, and on Failed it is Nothing, so property getters must not be used until a
            ' call returns Success.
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

        Friend Overridable Function SetByStatusAndDateSent(ByVal enmStatus As TransmissionStatuses, _
                                                           ByVal dteDateSentCutOff As Date) As BaseObj.ReturnValue
            Dim strSQL As String
            strSQL = "SELECT et_id_pk, et_ip_address, et_message_type, et_create_date, et_confirm_date, et_msg, et_status, et_attempts FROM event_transmissions"
            strSQL = strSQL & " WHERE et_status = " & CInt(enmStatus)
            ' The comparison is strict: with a cutoff at 10:00, a row created at exactly 10:00 is
            ' left out and one from 09:59 is returned.
            strSQL = strSQL & " AND et_create_date < " & ToJetDateLiteral(dteDateSentCutOff)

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
