' Two data-access classes, each a BaseObj subclass, expose rows of a database table as typed
' properties. StoredStations covers the remote_stations table and TransferDatabaseRecords covers
' database_records. Each load method builds a SELECT, runs it through ExecuteQuery, keeps the
' whole result as DataTable and points CurrentRow at the first row, or at Nothing when there are
' no rows. Every property reads or writes CurrentRow, so a row must be loaded or present before
' any property is used. Nullable columns are mapped to defaults on read. The two shared updates in
' TransferDatabaseRecords set all of a job's rows to Limbo, then set to Removed any row still in
' Limbo.
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports System.Data
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.DirectoryServices
Imports Dart.PowerTCP.Zip
Imports Microsoft.VisualBasic.DateAndTime

Namespace ION_Engine
    Public Class StoredStations
        Inherits BaseObj

        ''' <summary>
        ''' Table name handed to BaseObj; SetByName writes the table name literally in its own SQL,
        ''' so a rename must be made in both places.
        ''' </summary>
        Private Const m_strTABLE_NAME As String = "remote_stations"

        Private Const m_strFLD_ID As String = "rs_id_pk"
        Private Const m_strFLD_NAME As String = "rs_name"
        Private Const m_strFLD_IP_ADDRESS As String = "rs_ip_address"
        Private Const m_strFLD_LOCAL_IP As String = "rs_local_ip"
        Private Const m_strFLD_PORT As String = "rs_port"
        Private Const m_strFLD_ALLOCATED_SPACE As String = "rs_allocated_space"
        Private Const m_strFLD_FREE_SPACE As String = "rs_free_space"
        Private Const m_strFLD_CREATE_DATE As String = "rs_create_date"
        Private Const m_strFLD_LAST_UPDATED As String = "rs_last_updated"
        Private Const m_strFLD_ALTERNATE_IP_ADDRESS As String = "rs_alternate_ip_address"
        Private Const m_strFLD_STATUS As String = "rs_status"
        Private Const m_strFLD_LICENSE_TYPE As String = "rs_license_type"
        Private Const m_strFLD_CAN_RECEIVE As String = "rs_can_receive"
        Private Const m_strFLD_MONITORED As String = "rs_monitored"
        Private Const m_strFLD_RECEIVE_ENABLED As String = "rs_receive_enabled"
        Private Const m_strFLD_RECEIVE_PATH As String = "rs_receive_path"
        Private Const m_strFLD_RECEIVE_NAMING_CONVENTION As String = "rs_naming_convention"
        Private Const m_strFLD_RECEIVE_PURGE_RULE As String = "rs_purge_rule"
        Private Const m_strFLD_RECEIVE_PURGE_VALUE As String = "rs_purge_value"
        Private Const m_strFLD_ALLOW_REMOTE_ACCESS As String = "rs_allow_remote_access"
        Private Const m_strFLD_COMPANY_NAME As String = "rs_company_name"
        Private Const m_strFLD_COMPANY_FUN_ID As String = "rs_company_fun_id"

        ''' <summary>
        ''' Column list handed to BaseObj for its queries; each property reads its column from
        ''' CurrentRow by name, so a column dropped from this list makes that property fail on
        ''' loaded rows. SetByName repeats this list word for word and must be kept in step.
        ''' </summary>
        Private Const m_strFIELD_LIST As String = "rs_id_pk, rs_name, rs_ip_address, rs_port, rs_create_date, " & _
                                                "rs_last_updated, rs_status, rs_allocated_space, rs_alternate_ip_address, " & _
                                                "rs_free_space, rs_license_type, rs_can_receive, rs_receive_enabled, rs_naming_convention, " & _
                                                "rs_receive_path, rs_purge_rule, rs_purge_value, rs_monitored, rs_local_ip, " & _
                                                "rs_allow_remote_access, rs_company_name, rs_company_fun_id"

        ''' <summary>
        ''' Integer codes stored in rs_status; GetPrettyDataView turns exactly these three into
        ''' display text.
        ''' </summary>
        Enum RemoteStationStatuses
            Unknown = 0
            Online = 1
            Offline = 2
        End Enum

        Friend Sub New()
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID)
        End Sub

        ''' <summary>
        ''' Passes the RemoteStation through to BaseObj along with the table, column list and key
        ''' names.
        ''' </summary>
        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub

        ''' <summary>
        ''' Builds the object and then loads a row by primary key through BaseObj.SetByID; the
        ''' ReturnValue of that call is not inspected here.
        ''' </summary>
        Friend Sub New(ByVal intID As Integer, ByVal rmsIONengine As RemoteStation)
            Me.New(rmsIONengine)
            SetByID(intID)
        End Sub

        ''' <summary>
        ''' A DBNull name is read back as an empty string, so callers can compare names without a
        ''' null test.
        ''' </summary>
        Friend Property Name() As String
            Get
                If IsDBNull(CurrentRow(m_strFLD_NAME)) Then
                    Return ""
                Else
                    Return CurrentRow(m_strFLD_NAME)
                End If
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_NAME) = Value
            End Set
        End Property

        Friend Property ExternalIP() As String
            Get
                Return CurrentRow(m_strFLD_IP_ADDRESS)
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_IP_ADDRESS) = Value
            End Set
        End Property

        ''' <summary>
        ''' DBNull reads as "", as in the other optional string columns below.
        ''' </summary>
        Friend Property LocalIP() As String
            Get
                If CurrentRow.IsNull(m_strFLD_LOCAL_IP) Then
                    Return ("")
                Else
                    Return CurrentRow(m_strFLD_LOCAL_IP)
                End If
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_LOCAL_IP) = Value
            End Set
        End Property


        Friend Property CompanyFunID() As String
            Get
                If CurrentRow.IsNull(m_strFLD_COMPANY_FUN_ID) Then
                    Return ("")
                Else
                    Return CurrentRow(m_strFLD_COMPANY_FUN_ID)
                End If
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_COMPANY_FUN_ID) = Value
            End Set
        End Property

        Friend Property CompanyName() As String
            Get
                If CurrentRow.IsNull(m_strFLD_COMPANY_NAME) Then
                    Return ("")
                Else
                    Return CurrentRow(m_strFLD_COMPANY_NAME)
                End If
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_COMPANY_NAME) = Value
            End Set
        End Property

        Friend Property AlternateIPAddress() As String
            Get
                If CurrentRow.IsNull(m_strFLD_ALTERNATE_IP_ADDRESS) Then
                    Return ("")
                Else
                    Return CurrentRow(m_strFLD_ALTERNATE_IP_ADDRESS)
                End If

            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_ALTERNATE_IP_ADDRESS) = Value
            End Set
        End Property


        ''' <summary>
        ''' The column value is converted to Integer on return.
        ''' </summary>
        Friend Property Port() As Integer
            Get
                Return CurrentRow(m_strFLD_PORT)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_PORT) = Value
            End Set
        End Property

        ''' <summary>
        ''' A NULL column reads as False, so access stays off until it is set explicitly.
        ''' </summary>
        Friend Property AllowRemoteAccess() As Boolean
            Get
                If CurrentRow.IsNull(m_strFLD_ALLOW_REMOTE_ACCESS) Then Return (False)
                Return CurrentRow(m_strFLD_ALLOW_REMOTE_ACCESS)
            End Get
            Set(ByVal Value As Boolean)
                CurrentRow(m_strFLD_ALLOW_REMOTE_ACCESS) = Value
            End Set
        End Property

        ''' <summary>
        ''' The setter is private; only Save assigns the create date, and only for a new row.
        ''' </summary>
        Friend Property CreateDate() As Date
            Get
                Return CurrentRow(m_strFLD_CREATE_DATE)
            End Get
            Private Set(ByVal Value As Date)
                CurrentRow(m_strFLD_CREATE_DATE) = Value
            End Set
        End Property

        ''' <summary>
        ''' The setter is private; Save stamps this value on every save.
        ''' </summary>
        Friend Property LastUpdated() As Date
            Get
                Return CurrentRow(m_strFLD_LAST_UPDATED)
            End Get
            Private Set(ByVal Value As Date)
                CurrentRow(m_strFLD_LAST_UPDATED) = Value
            End Set
        End Property

        ''' <summary>
        ''' Casts the stored integer to the enum; CType does not validate the value, so a code
        ''' outside 0–2 comes back as an unnamed enum value.
        ''' </summary>
        Friend Property Status() As RemoteStationStatuses
            Get
                Return CType(CurrentRow(m_strFLD_STATUS), StoredStations.RemoteStationStatuses)
            End Get
            Set(ByVal Value As RemoteStationStatuses)
                CurrentRow(m_strFLD_STATUS) = Value
            End Set
        End Property

        Friend Property AllocatedSpace() As Integer
            Get
                Return CurrentRow(m_strFLD_ALLOCATED_SPACE)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_ALLOCATED_SPACE) = Value
            End Set
        End Property

        Friend Property FreeSpace() As Integer

            Get
                Return CurrentRow(m_strFLD_FREE_SPACE)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_FREE_SPACE) = Value
            End Set
        End Property

        ''' <summary>
        ''' A NULL purge rule reads as Job.PurgeRules.None, and PurgeValue below reads as 0 in the
        ''' same case.
        ''' </summary>
        Friend Property PurgeRule() As Job.PurgeRules
            Get
                If CurrentRow.IsNull(m_strFLD_RECEIVE_PURGE_RULE) Then Return Job.PurgeRules.None

                Return CType(CurrentRow(m_strFLD_RECEIVE_PURGE_RULE), Job.PurgeRules)
            End Get
            Set(ByVal Value As Job.PurgeRules)
                CurrentRow(m_strFLD_RECEIVE_PURGE_RULE) = Value
            End Set
        End Property

        Friend Property PurgeValue() As Integer
            Get

                If CurrentRow.IsNull(m_strFLD_RECEIVE_PURGE_VALUE) Then Return (0)

                Return CurrentRow(m_strFLD_RECEIVE_PURGE_VALUE)
            End Get
            Set(ByVal Value As Integer)
                CurrentRow(m_strFLD_RECEIVE_PURGE_VALUE) = Value
            End Set
        End Property

        Friend Property ReceivePath() As String
            Get
                If CurrentRow.IsNull(m_strFLD_RECEIVE_PATH) Then Return ("")

                Return CurrentRow(m_strFLD_RECEIVE_PATH)
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_RECEIVE_PATH) = Value
            End Set
        End Property

        Friend Property ReceiveNamingConvention() As String
            Get
                If CurrentRow.IsNull(m_strFLD_RECEIVE_NAMING_CONVENTION) Then Return ("")

                Return CurrentRow(m_strFLD_RECEIVE_NAMING_CONVENTION)
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_RECEIVE_NAMING_CONVENTION) = Value
            End Set
        End Property

        Friend Property LicenseType() As String
            Get
                If CurrentRow.IsNull(m_strFLD_LICENSE_TYPE) Then Return ("")

                Return CurrentRow(m_strFLD_LICENSE_TYPE)
            End Get
            Set(ByVal Value As String)
                CurrentRow(m_strFLD_LICENSE_TYPE) = Value
            End Set
        End Property

        ''' <summary>
        ''' ReceiveEnabled, CanReceive and Monitored are separate columns, and each reads as False
        ''' when NULL.
        ''' </summary>
        Friend Property ReceiveEnabled() As Boolean
            Get
                If CurrentRow.IsNull(m_strFLD_RECEIVE_ENABLED) Then Return (False)

                Return CurrentRow(m_strFLD_RECEIVE_ENABLED)
            End Get
            Set(ByVal Value As Boolean)
                CurrentRow(m_strFLD_RECEIVE_ENABLED) = Value
            End Set
        End Property

        Friend Property CanReceive() As Boolean
            Get
                If CurrentRow.IsNull(m_strFLD_CAN_RECEIVE) Then Return (False)

                Return CurrentRow(m_strFLD_CAN_RECEIVE)
            End Get
            Set(ByVal Value As Boolean)
                CurrentRow(m_strFLD_CAN_RECEIVE) = Value
            End Set
        End Property

        Friend Property Monitored() As Boolean
            Get
                If CurrentRow.IsNull(m_strFLD_MONITORED) Then Return (False)

                Return CurrentRow(m_strFLD_MONITORED)
            End Get
            Set(ByVal Value As Boolean)
                CurrentRow(m_strFLD_MONITORED) = Value
            End Set
        End Property

        ''' <summary>
        ''' Looks up a station by exact name and replaces the loaded table with the result. Success
        ''' means CurrentRow is the first match; Failed leaves CurrentRow as Nothing.
        ''' </summary>
        Public Overridable Function SetByName(ByVal strStationName As String) As ReturnValue
            Dim dsInfo As DataSet
            Dim strSQL As String

            strSQL = "SELECT rs_id_pk, rs_name, rs_ip_address, rs_port, rs_create_date, " & _
                                                "rs_last_updated, rs_status, rs_allocated_space, rs_alternate_ip_address, " & _
                                                "rs_free_space, rs_license_type, rs_can_receive, rs_receive_enabled, rs_naming_convention, " & _
                                                "rs_receive_path, rs_purge_rule, rs_purge_value, rs_monitored, rs_local_ip, " & _
                                                "rs_allow_remote_access, rs_company_name, rs_company_fun_id " & _
                                                "FROM remote_stations"

            ' Doubling each apostrophe keeps the name inside the SQL string literal. For example,
            ' Dock's Box becomes 'Dock''s Box'.
            strSQL = strSQL & " WHERE rs_name = '" & Replace(strStationName, "'", "''") & "'"

            dsInfo = ExecuteQuery(strSQL)
            ' If more than one row has the same name, the whole set is kept but only row 0 becomes
            ' current.
            DataTable = dsInfo.Tables(0)

            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)

                Return (ReturnValue.Success)
            Else
                ' Clearing the row keeps an earlier lookup from being read as this one's result;
                ' property access after a Failed return has no row to read.
                CurrentRow = Nothing

                Return (ReturnValue.Failed)
            End If
        End Function

        ''' <summary>
        ''' Stamps the audit dates on the row before BaseObj writes it, so the stamps are part of
        ''' the same save.
        ''' </summary>
        Friend Overrides Function Save() As BaseObj.ReturnValue
            LastUpdated = Now

            ' A RowState of Added marks a row not yet written, so the create date is set once on
            ' insert and later saves keep it.
            If CurrentRow.RowState = DataRowState.Added Then CreateDate = Now

            Return MyBase.Save()
        End Function

        ''' <summary>
        ''' Returns a view for display. Key columns get readable headers, and a text Status column
        ''' is added next to the numeric code.
        ''' </summary>
        Friend Function GetPrettyDataView() As DataView
            Dim dtRemoteStation As DataTable
            Dim dvRemoteStations As DataView

            ' Working on a copy matters because the properties look up columns by their rs_ names;
            ' renaming the columns of DataTable itself would break them.
            dtRemoteStation = DataTable.Copy

            dtRemoteStation = MakeDataTableColumnsReadable(dtRemoteStation)

            For Each drStation As DataRow In dtRemoteStation.Rows
                ' StatusValue is rs_status after the rename. For example, a stored 2 becomes "2",
                ' then 2 after CInt, and Status is set to "Offline". A code outside 0–2 matches no
                ' case and leaves Status as DBNull.
                Select Case CInt(drStation("StatusValue").ToString)

                    Case RemoteStationStatuses.Online
                        drStation("Status") = "Online"
                    Case RemoteStationStatuses.Offline
                        drStation("Status") = "Offline"
                    Case RemoteStationStatuses.Unknown
                        drStation("Status") = "Unknown"
                End Select

            Next

            dvRemoteStations = New DataView(dtRemoteStation)

            Return dvRemoteStations
        End Function

        ''' <summary>
        ''' Renames seven columns in place on the table it is given and returns that same table;
        ''' every other column keeps its rs_ name.
        ''' </summary>
        Private Function MakeDataTableColumnsReadable(ByVal dt As DataTable) As DataTable

            dt.Columns(m_strFLD_ID).ColumnName = "ID"
            dt.Columns(m_strFLD_IP_ADDRESS).ColumnName = "IP Address"
            dt.Columns(m_strFLD_NAME).ColumnName = "Name"
            dt.Columns(m_strFLD_PORT).ColumnName = "Port"
            dt.Columns(m_strFLD_CREATE_DATE).ColumnName = "Create Date"
            dt.Columns(m_strFLD_LAST_UPDATED).ColumnName = "Last Updated"
            dt.Columns(m_strFLD_STATUS).ColumnName = "StatusValue"
            ' The new column starts as DBNull in every row until the loop in GetPrettyDataView
            ' fills it.
            dt.Columns.Add("Status", GetType(String))

            Return dt
        End Function
    End Class

    ''' <summary>
    ''' Typed access to database_records rows, each tied to a job through dr_job_id_fk and holding a
    ''' server, database, credentials, authentication type and a status shared with file records.
    ''' </summary>
    Public Class TransferDatabaseRecords
        Inherits BaseObj

        Private Const m_strTABLE_NAME As String = "database_records"

        Private Const m_strFLD_ID As String = "dr_id_pk"
        Private Const m_strFLD_JOB_ID As String = "dr_job_id_fk"
        Private Const m_strFLD_SERVER_NAME As String = "dr_server_name"
        Private Const m_strFLD_DATABASE As String = "dr_database"
        Private Const m_strFLD_CREATE_DATE As String = "dr_create_date"
        Private Const m_strFLD_LAST_BACKUP As String = "dr_last_backup"
        Private Const m_strFLD_USER_NAME As String = "dr_user_name"
        Private Const m_strFLD_PASSWORD As String = "dr_password"
        Private Const m_strFLD_AUTHENTICATION As String = "dr_authentication"
        Private Const m_strFLD_STATUS As String = "dr_status"

        ''' <summary>
        ''' Column list handed to BaseObj; the SELECTs below repeat it literally and must match it.
        ''' </summary>
        Private Const m_strFIELD_LIST As String = "dr_id_pk, dr_job_id_fk, dr_server_name, dr_status, " & _
                                                    "dr_create_date, dr_database, dr_last_backup, " & _
                                                    "dr_user_name, dr_password, dr_authentication"

        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        End Sub

        Friend Sub New()
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID)
        End Sub

        ''' <summary>
        ''' Foreign key to the owning job; every query in this class filters on it.
        ''' </summary>
        Friend Property JobID() As Integer
            Get
                Return CurrentRow(m_strFLD_JOB_ID)
            End Get
            Set(ByVal value As Integer)
                CurrentRow(m_strFLD_JOB_ID) = value
            End Set
        End Property

        Friend Property ServerName() As String
            Get
                Return CurrentRow(m_strFLD_SERVER_NAME)
            End Get
            Set(ByVal value As String)
                CurrentRow(m_strFLD_SERVER_NAME) = value
            End Set
        End Property

        Friend Property Database() As String
            Get
                Return CurrentRow(m_strFLD_DATABASE)
            End Get
            Set(ByVal value As String)
                CurrentRow(m_strFLD_DATABASE) = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike StoredStations, nothing here stamps the create date on save, so a caller adding a
        ''' row must set it.
        ''' </summary>
        Friend Property CreateDate() As DateTime
            Get
                Return CType(CurrentRow(m_strFLD_CREATE_DATE), DateTime)
            End Get
            Set(ByVal value As DateTime)
                CurrentRow(m_strFLD_CREATE_DATE) = value
            End Set
        End Property

        Friend Property Authentication() As JobDatabaseServers.ServerAuthenticationTypes
            Get
                Return CType(CurrentRow(m_strFLD_AUTHENTICATION), JobDatabaseServers.ServerAuthenticationTypes)
            End Get
            Set(ByVal value As JobDatabaseServers.ServerAuthenticationTypes)
                CurrentRow(m_strFLD_AUTHENTICATION) = value
            End Set
        End Property

        ''' <summary>
        ''' A NULL last backup reads as 1 January 1900, which sorts before any real backup date and
        ''' so reads as never backed up.
        ''' </summary>
        Friend Property LastBackup() As DateTime
            Get
                If IsDBNull(CurrentRow(m_strFLD_LAST_BACKUP)) Then Return (#1/1/1900#)

                Return CType(CurrentRow(m_strFLD_LAST_BACKUP), DateTime)
            End Get
            Set(ByVal value As DateTime)
                CurrentRow(m_strFLD_LAST_BACKUP) = value
            End Set
        End Property

        ''' <summary>
        ''' An empty string is stored as DBNull and DBNull reads back as "", so setting "" and
        ''' reading it again gives "".
        ''' </summary>
        Friend Property UserName() As String
            Get
                If IsDBNull(CurrentRow(m_strFLD_USER_NAME)) Then Return ("")

                Return CType(CurrentRow(m_strFLD_USER_NAME), String)
            End Get
            Set(ByVal value As String)
                If value = "" Then
                    CurrentRow(m_strFLD_USER_NAME) = DBNull.Value
                Else
                    CurrentRow(m_strFLD_USER_NAME) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same empty-to-DBNull mapping as UserName.
        ''' </summary>
        Friend Property Password() As String
            Get
                If IsDBNull(CurrentRow(m_strFLD_PASSWORD)) Then Return ("")

                Return CType(CurrentRow(m_strFLD_PASSWORD), String)
            End Get
            Set(ByVal value As String)
                If value = "" Then
                    CurrentRow(m_strFLD_PASSWORD) = DBNull.Value
                Else
                    CurrentRow(m_strFLD_PASSWORD) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Uses the FileRecordStatuses enum of TransferFileRecordVersions, including the Limbo and
        ''' Removed values used by the shared updates below.
        ''' </summary>
        Friend Property Status() As TransferFileRecordVersions.FileRecordStatuses
            Get
                Return CType(CurrentRow(m_strFLD_STATUS), TransferFileRecordVersions.FileRecordStatuses)
            End Get
            Set(ByVal value As TransferFileRecordVersions.FileRecordStatuses)
                CurrentRow(m_strFLD_STATUS) = value
            End Set
        End Property

        ''' <summary>
        ''' Replaces DataTable with the first table read from an XML file at strPath. CurrentRow is
        ''' not moved, and the result is Success whenever ReadXml returns without throwing.
        ''' </summary>
        Friend Function SetFromFile(ByVal strPath As String) As ReturnValue
            Dim ds As New DataSet

            ds.ReadXml(strPath)
            DataTable = ds.Tables(0)

            Return (ReturnValue.Success)
        End Function

        ''' <summary>
        ''' Second step of the status sweep. Rows of the job still in Limbo become Removed; rows
        ''' moved out of Limbo after SetAllToLimbo are left as they are. Returns the number of rows
        ''' changed.
        ''' </summary>
        Friend Shared Function SetAllLimboToRemoved(ByVal intJobID As Integer, ByVal dteRemoveDate As Date) As Integer
            Dim intAffectedRows As Integer
            Dim strSQL As String = ""
            Dim oBase As BaseObj

            strSQL = "UPDATE database_records"
            ' CInt writes the enum's numeric code into the SQL, matching how dr_status is stored.
            strSQL = strSQL & " SET dr_status = " & CInt(TransferFileRecordVersions.FileRecordStatuses.Removed)
            strSQL = strSQL & " WHERE dr_job_id_fk = " & intJobID.ToString
            strSQL = strSQL & " AND dr_status = " & CInt(TransferFileRecordVersions.FileRecordStatuses.Limbo)

            ' A BaseObj built with empty names serves only to reach ExecuteNonQuery for this
            ' statement.
            oBase = New BaseObj("", "", "")

            intAffectedRows = oBase.ExecuteNonQuery(strSQL)

            Return (intAffectedRows)
        End Function

        ''' <summary>
        ''' First step of the status sweep. Every row of the job is set to Limbo whatever its
        ''' status, including rows already Removed. Returns the number of rows changed.
        ''' </summary>
        Friend Shared Function SetAllToLimbo(ByVal intJobID As Integer) As Integer
            Dim intAffectedRows As Integer
            Dim strSQL As String = ""
            Dim oBase As BaseObj

            strSQL = "UPDATE database_records"
            strSQL = strSQL & " SET dr_status = " & CInt(TransferFileRecordVersions.FileRecordStatuses.Limbo)
            strSQL = strSQL & " WHERE dr_job_id_fk = " & intJobID.ToString

            oBase = New BaseObj("", "", "")

            intAffectedRows = oBase.ExecuteNonQuery(strSQL)

            Return (intAffectedRows)
        End Function

        ''' <summary>
        ''' Loads all rows of a job, sorted by server name, so CurrentRow is the alphabetically
        ''' first server and the full set stays in DataTable.
        ''' </summary>
        Friend Overloads Function SetByJobID(ByVal intJobID As Integer) As ReturnValue
            Dim strSQL As String = ""
            Dim ds As DataSet

            strSQL = "SELECT dr_id_pk, dr_job_id_fk, dr_server_name, dr_status, " & _
                        "dr_create_date, dr_database, dr_last_backup, " & _
                        "dr_user_name, dr_password, dr_authentication " & _
                        "FROM database_records"

            strSQL = strSQL & " WHERE dr_job_id_fk = " & intJobID
            strSQL = strSQL & " ORDER BY dr_server_name"

            ds = ExecuteQuery(strSQL)
            DataTable = ds.Tables(0)

            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)

                Return (ReturnValue.Success)
            Else
                CurrentRow = Nothing

                Return (ReturnValue.Failed)
            End If
        End Function

        ''' <summary>
        ''' Loads a job's rows in one status. With no ORDER BY, which row becomes current depends on
        ''' the order the server returns.
        ''' </summary>
        Friend Overloads Function SetByJobIDAndStatus(ByVal intJobID As Integer, ByVal enmStatus As TransferFileRecordVersions.FileRecordStatuses) As ReturnValue
            Dim strSQL As String = ""
            Dim ds As DataSet

            strSQL = "SELECT dr_id_pk, dr_job_id_fk, dr_server_name, dr_status, " & _
                    "dr_create_date, dr_database, dr_last_backup, " & _
                    "dr_user_name, dr_password, dr_authentication " & _
                    "FROM database_records"

            strSQL = strSQL & " WHERE dr_job_id_fk = " & intJobID
            strSQL = strSQL & " AND dr_status = " & CInt(enmStatus)

            ds = ExecuteQuery(strSQL)
            DataTable = ds.Tables(0)

            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)

                Return (ReturnValue.Success)
            Else
                CurrentRow = Nothing

                Return (ReturnValue.Failed)
            End If
        End Function

        ''' <summary>
        ''' Finds one record by server, database and job; the same server and database pair can
        ''' appear under several jobs.
        ''' </summary>
        Friend Function SetByServerAndDatabase(ByVal strServer As String, ByVal strDatabase As String, ByVal intJobID As Integer) As BaseObj.ReturnValue
            Dim strSQL As String = ""
            Dim ds As DataSet

            ' Apostrophes are doubled so the values stay inside their quoted literals; for
            ' example, a database named Ops'Log is written as 'Ops''Log'.
            If strServer.Contains("'") Then strServer = strServer.Replace("'", "''")
            If strDatabase.Contains("'") Then strDatabase = strDatabase.Replace("'", "''")

            strSQL = "SELECT dr_id_pk, dr_job_id_fk, dr_server_name, dr_status, " & _
                    "dr_create_date, dr_database, dr_last_backup, " & _
                    "dr_user_name, dr_password, dr_authentication " & _
                    "FROM database_records"

            strSQL = strSQL & " WHERE dr_server_name = '" & strServer & "'"
            strSQL = strSQL & " AND dr_database = '" & strDatabase & "'"
            strSQL = strSQL & " AND dr_job_id_fk = " & intJobID.ToString

            ds = ExecuteQuery(strSQL)
            DataTable = ds.Tables(0)

            If DataTable.Rows.Count > 0 Then
                CurrentRow = DataTable.Rows(0)

                Return (ReturnValue.Success)
            Else
                CurrentRow = Nothing

                Return (ReturnValue.Failed)
            End If
        End Function
    End Class
End Namespace
