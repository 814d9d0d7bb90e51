' Wraps the single row of the global_settings table as typed properties used by the engine, the
' service and the registry-file setup path. GetSettings loads the row into the inherited DataTable
' and adds an empty row when the table has none, so every property can read and write Rows(0)
' directly. Getters turn DBNull into a per-property default. Setters write into the cached row,
' and those for the service port, the receive settings and e-mail notification raise one of three
' change flags. Save hands the row to BaseObj.Save and then raises SettingsUpdated with those
' flags, which are cleared again on each load. Shared helpers read the current display job column
' on their own, because the cached field list leaves it out.
Namespace ION_Engine

    ''' <summary>
    ''' Every property reads and writes Rows(0) of the inherited DataTable, so each constructor
    ''' calls GetSettings before it returns. Edits stay in that cached row until Save is called, and
    ''' Refresh replaces the row from the table.
    ''' </summary>
    Public Class GlobalSettings
        Inherits BaseObj

#Region "Fields"
        Private m_dt As DataTable
        ''' <summary>
        ''' Set only by the ServicePort setter when the port changes. Each constructor and every
        ''' GetSettings load clear it, and Save reports it through SettingsUpdated.
        ''' </summary>
        Private m_blnServicePortUpdated As Boolean
        ''' <summary>
        ''' Set by the ReceiveState, ReceivePath and AllocatedSpace setters when the new value
        ''' differs from what the matching getter returns. Every load clears it.
        ''' </summary>
        Private m_blnReceiveSettingsUpdated As Boolean
        ''' <summary>
        ''' Set by the setters for the e-mail auto and job notification types, subject, addresses,
        ''' time and inactivity value. Like the other two flags, it survives Save and is cleared
        ''' only by a load.
        ''' </summary>
        Private m_blnEmailNotificationSettingsUpdated As Boolean

        ''' <summary>
        ''' Both the instance load in GetSettings and the shared display-job readers query this
        ''' table by this name, with no WHERE clause.
        ''' </summary>
        Private Const m_strTABLE_NAME As String = "global_settings"
        Private Const m_strFLD_FUN_ID As String = "gs_fun_id"
        Private Const m_strFLD_CLIENT_PORT As String = "gs_client_port"
        Private Const m_strFLD_STATION_ID As String = "gs_station_id"
        Private Const m_strFLD_LICENSE_ID As String = "gs_license_id"
        Private Const m_strFLD_LICENSE_TYPE As String = "gs_license_type"
        Private Const m_strFLD_CAN_BACKUP As String = "gs_can_backup"
        Private Const m_strFLD_CAN_SEND As String = "gs_can_send"
        Private Const m_strFLD_CAN_RECEIVE As String = "gs_can_receive"
        Private Const m_strFLD_ALLOW_EXCHANGE As String = "gs_allow_exchange"
        Private Const m_strFLD_ALLOW_SQL_SERVER As String = "gs_allow_sql_server"
        Private Const m_strFLD_MONITORED As String = "gs_monitored"
        Private Const m_strFLD_SERVER_IP As String = "gs_server_ip"
        Private Const m_strFLD_SERVER_PORT As String = "gs_server_port"
        Private Const m_strFLD_LAST_SERVER_COMMUNICATION As String = "gs_last_server_communication"
        Private Const m_strFLD_LICENSE_EXPIRES As String = "gs_license_expires"
        Private Const m_strFLD_EXPIRATION_DATE As String = "gs_expiration_date"
        Private Const m_strFLD_REGISTRATION_STATE As String = "gs_registration_state"
        Private Const m_strFLD_LICENSE_STATE As String = "gs_license_state"
        Private Const m_strFLD_TIMEOUT As String = "gs_timeout"
        Private Const m_strFLD_DISCONNECT_PERIOD As String = "gs_disconnect_period"
        Private Const m_strFLD_RECEIVE_PATH As String = "gs_receive_path"
        Private Const m_strFLD_USER_STATION_NAME As String = "gs_user_station_name"
        Private Const m_strFLD_RECEIVE_STATE As String = "gs_receive_state"
        Private Const m_strFLD_VERSION_DOWNLOADED As String = "gs_version_downloaded"
        Private Const m_strFLD_SEND_BUFFER As String = "gs_send_buffer"
        Private Const m_strFLD_RECEIVE_BUFFER As String = "gs_receive_buffer"
        Private Const m_strFLD_CHUNK_SIZE As String = "gs_chunk_size"
        Private Const m_strFLD_ALLOCATED_SPACE As String = "gs_allocated_space"
        Private Const m_strFLD_NAMING_CONVENTION As String = "gs_naming_convention"
        Private Const m_strFLD_PURGE_RULE As String = "gs_purge_rule"
        Private Const m_strFLD_PURGE_VALUE As String = "gs_purge_value"
        ''' <summary>
        ''' This column is absent from m_strFIELD_LIST, so the cached DataTable holds it only after
        ''' the select-all load. Otherwise it is reached only through the shared display-job
        ''' functions at the end of the class.
        ''' </summary>
        Private Const m_strFLD_CURRENT_DISPLAY_JOB As String = "gs_current_display_job"
        Private Const m_strFLD_REMOTE_ACCESS_PROMPT As String = "gs_remote_access_prompt"
        Private Const m_strFLD_REMOTE_ACCESS_PROMPT_TIMEOUT As String = "gs_remote_access_prompt_timeout"
        Private Const m_strFLD_REMOTE_ACCESS_PROMPT_TIMEOUT_ACTION As String = "gs_remote_access_prompt_timeout_action"
        Private Const m_strFLD_THROTTLE_SCHEDULED As String = "gs_throttle_scheduled"
        Private Const m_strFLD_THROTTLE_VALUE As String = "gs_throttle_value"
        Private Const m_strFLD_THROTTLE_START As String = "gs_throttle_start"
        Private Const m_strFLD_THROTTLE_END As String = "gs_throttle_end"
        Private Const m_strFLD_THROTTLE_DAYS As String = "gs_throttle_days"
        Private Const m_strFLD_FILE_COPY_BUFFER As String = "gs_file_copy_buffer"
        Private Const m_strFLD_EMAIL_JOB_NOTIFICATION_TYPE As String = "gs_email_job_notification_type"
        Private Const m_strFLD_EMAIL_AUTO_NOTIFICATION_TYPE As String = "gs_email_auto_notification_type"
        Private Const m_strFLD_EMAIL_NOTIFICATION_SUBJECT As String = "gs_email_notification_subject"
        Private Const m_strFLD_EMAIL_NOTIFICATION_ADDRESSES As String = "gs_email_notification_addresses"
        Private Const m_strFLD_EMAIL_NOTIFICATION_TIME As String = "gs_email_notification_time"
        Private Const m_strFLD_EMAIL_INACTIVITY_VALUE As String = "gs_email_inactivity_value"
        Private Const m_strFLD_START_IN_SYSTEM_TRAY As String = "gs_start_in_system_tray"
        Private Const m_strFLD_SHOW_IN_TRAY As String = "gs_show_in_tray"
        Private Const m_strFLD_SHOW_HIDDEN_FILES As String = "gs_show_hidden_files"
        Private Const m_strFLD_SHOW_REMOTE As String = "gs_show_remote"
        Private Const m_strFLD_AUTO_UPDATE As String = "gs_auto_update"
        ''' <summary>
        ''' The UniqueID property reads and writes this column.
        ''' </summary>
        Private Const m_strFLD_OPTIONS As String = "gs_options"
        Private Const m_strFLD_ENGINE_STATUS As String = "gs_engine_status"

        ''' <summary>
        ''' Concatenated at compile time into one comma-separated column list, used both for the
        ''' SELECT in GetSettings and for the BaseObj constructors. Its order does not matter to the
        ''' properties, which look columns up by name. Every column named here must exist in the
        ''' table, or the normal load's query cannot run.
        ''' </summary>
        Private Const m_strFIELD_LIST As String = m_strFLD_FUN_ID & ", " & _
                                            m_strFLD_CLIENT_PORT & ", " & _
                                            m_strFLD_STATION_ID & ", " & _
                                            m_strFLD_LICENSE_ID & ", " & _
                                            m_strFLD_CAN_BACKUP & ", " & _
                                            m_strFLD_CAN_RECEIVE & ", " & _
                                            m_strFLD_CAN_SEND & ", " & _
                                            m_strFLD_MONITORED & ", " & _
                                            m_strFLD_SERVER_IP & ", " & _
                                            m_strFLD_SERVER_PORT & ", " & _
                                            m_strFLD_LAST_SERVER_COMMUNICATION & ", " & _
                                            m_strFLD_LICENSE_EXPIRES & ", " & _
                                            m_strFLD_EXPIRATION_DATE & ", " & _
                                            m_strFLD_REGISTRATION_STATE & ", " & _
                                            m_strFLD_LICENSE_STATE & ", " & _
                                            m_strFLD_TIMEOUT & ", " & _
                                            m_strFLD_DISCONNECT_PERIOD & ", " & _
                                            m_strFLD_RECEIVE_PATH & ", " & _
                                            m_strFLD_USER_STATION_NAME & ", " & _
                                            m_strFLD_LICENSE_TYPE & ", " & _
                                            m_strFLD_RECEIVE_STATE & ", " & _
                                            m_strFLD_VERSION_DOWNLOADED & ", " & _
                                            m_strFLD_SEND_BUFFER & ", " & _
                                            m_strFLD_RECEIVE_BUFFER & ", " & _
                                            m_strFLD_CHUNK_SIZE & ", " & _
                                            m_strFLD_ALLOCATED_SPACE & ", " & _
                                            m_strFLD_NAMING_CONVENTION & ", " & _
                                            m_strFLD_PURGE_RULE & ", " & _
                                            m_strFLD_PURGE_VALUE & ", " & _
                                            m_strFLD_ALLOW_EXCHANGE & ", " & _
                                            m_strFLD_ALLOW_SQL_SERVER & ", " & _
                                            m_strFLD_REMOTE_ACCESS_PROMPT & ", " & _
                                            m_strFLD_REMOTE_ACCESS_PROMPT_TIMEOUT & ", " & _
                                            m_strFLD_REMOTE_ACCESS_PROMPT_TIMEOUT_ACTION & ", " & _
                                            m_strFLD_THROTTLE_SCHEDULED & ", " & _
                                            m_strFLD_THROTTLE_VALUE & ", " & _
                                            m_strFLD_THROTTLE_START & ", " & _
                                            m_strFLD_THROTTLE_END & ", " & _
                                            m_strFLD_THROTTLE_DAYS & ", " & _
                                            m_strFLD_FILE_COPY_BUFFER & ", " & _
                                            m_strFLD_EMAIL_AUTO_NOTIFICATION_TYPE & ", " & _
                                            m_strFLD_EMAIL_INACTIVITY_VALUE & ", " & _
                                            m_strFLD_EMAIL_NOTIFICATION_ADDRESSES & ", " & _
                                            m_strFLD_EMAIL_NOTIFICATION_SUBJECT & ", " & _
                                            m_strFLD_EMAIL_JOB_NOTIFICATION_TYPE & ", " & _
                                            m_strFLD_EMAIL_NOTIFICATION_TIME & ", " & _
                                            m_strFLD_START_IN_SYSTEM_TRAY & ", " & _
                                            m_strFLD_SHOW_IN_TRAY & ", " & _
                                            m_strFLD_SHOW_HIDDEN_FILES & ", " & _
                                            m_strFLD_SHOW_REMOTE & ", " & _
                                            m_strFLD_AUTO_UPDATE & ", " & _
                                            m_strFLD_OPTIONS & ", " & _
                                            m_strFLD_ENGINE_STATUS
        ' because of the size of this table, select * is unreasonable, yet we can't reuse fieldlist names into select * either.
#End Region

#Region "Enums"
        ''' <summary>
        ''' The numeric values of these enums are what the properties store in the settings row and
        ''' cast back on reading, so renumbering a member changes the meaning of rows already saved.
        ''' Off is declared last but has value 0, and EngineStatus returns it for a null column.
        ''' </summary>
        Friend Enum EngineStatuses
            Starting = 1
            Running = 2
            ShuttingDown = 3
            Off = 0
        End Enum

        ''' <summary>
        ''' PurgeRule returns None when the column is null, and PurgeValue then reads as 0.
        ''' </summary>
        Friend Enum PurgeRules
            None = 0
            ByDate = 1
            ByCount = 2
        End Enum

        ''' <summary>
        ''' A null receive state reads as Inactive. This default also decides whether setting
        ''' ReceiveState raises the receive flag.
        ''' </summary>
        Friend Enum ReceiveStates
            Active = 1
            Inactive = 0
        End Enum

        ''' <summary>
        ''' A null registration column reads as Unregistered. Stored values are cast without a range
        ''' check, so anything outside 0 to 3 comes back as an undefined member.
        ''' </summary>
        Friend Enum RegistrationStates
            Unregistered = 0
            Registered = 1
            DisconnectHold = 2
            DisconnectPending = 3
        End Enum

        ''' <summary>
        ''' No member has the value 0, 5 or 6. LicenseType returns the undefined value 0 for a null
        ''' column, so a Select Case over this enum needs an Else branch to handle it.
        ''' </summary>
        Friend Enum LicenseTypes
            Evaluation = 1
            RegisteredWorkstation = 2
            Reseller = 3
            RegisteredServer = 4
            DataCenter = 7
        End Enum

        ''' <summary>
        ''' A null license state reads as Unlicensed.
        ''' </summary>
        Friend Enum LicenseStates
            Unlicensed = 0
            Licensed = 1
            Expired = 2
            Inactive = 3
        End Enum
        ''' <summary>
        ''' DenyAccess (0) is returned when the timeout action column is null, so an unset row
        ''' denies on timeout.
        ''' </summary>
        Friend Enum RemoteAccessTimeoutOptions
            AllowAccess = 1
            DenyAccess = 0
        End Enum
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Instantiates a GlobalSettings for the RemoteStation or CommandSender
        ''' </summary>
        ''' <param name="rmsIONengine">The power that is the RemoteStation</param>
        ''' <remarks></remarks>
        Friend Sub New(ByVal rmsIONengine As RemoteStation)
            ' Used when a RemoteStation is at hand. The station is passed to BaseObj, and the load
            ' below then runs with the fixed field list.
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, "", rmsIONengine, False)
            ' The flags are cleared here and cleared again at the end of GetSettings, so a new
            ' instance always starts with no changes reported.
            m_blnServicePortUpdated = False
            m_blnReceiveSettingsUpdated = False
            m_blnEmailNotificationSettingsUpdated = False
            ' If the table is empty, the load adds an unsaved blank row so the properties have a
            ' row to work on.
            Me.GetSettings()
        End Sub

        ''' <summary>
        ''' Instantiate a GlobalSettings for the IONService
        ''' (non-IONEngine constructor)
        ''' </summary>
        ''' <remarks></remarks>
        Friend Sub New()
            ' Identical to the station constructor, except that Nothing is passed where that one
            ' passes a RemoteStation.
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, "", Nothing, False)
            m_blnServicePortUpdated = False
            m_blnReceiveSettingsUpdated = False
            m_blnEmailNotificationSettingsUpdated = False
            Me.GetSettings()
        End Sub

        ''' <summary>
        ''' Constructor intended to be used only for creating the unlicensed registry file.
        ''' </summary>
        ''' <param name="strPathToDatabase"></param>
        ''' <remarks></remarks>
        Friend Sub New(ByVal strPathToDatabase As String)
            MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, "", Nothing, False)
            m_blnServicePortUpdated = False
            m_blnReceiveSettingsUpdated = False
            m_blnEmailNotificationSettingsUpdated = False
            ' Must run before GetSettings. GetSettings copies a non-empty connection string onto
            ' its helper, which is how this load reaches the database at strPathToDatabase rather
            ' than the connection the helper would otherwise use.
            Me.ConnectionString = BaseObj.GetDatabaseConnectionString(strPathToDatabase)
            ' Loads with SELECT *, so the row takes whatever columns this database has. A property
            ' whose column is missing then throws when it is used, instead of the whole query
            ' failing on a column in the fixed list.
            Me.GetSettings(True)
        End Sub
#End Region

#Region "Custom Properties"
        ''' <summary>
        ''' A null column reads as an empty string, as in most string properties here, so callers
        ''' cannot tell a null from a stored empty value.
        ''' </summary>
        Friend Property FunID() As String
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_FUN_ID)) Then
                    Return ""
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_FUN_ID), String)
                End If
            End Get
            Set(ByVal Value As String)
                Me.DataTable.Rows(0).Item(m_strFLD_FUN_ID) = Value
            End Set
        End Property

        ''' <summary>
        ''' Backed by the gs_options column rather than a column of its own name.
        ''' </summary>
        Friend Property UniqueID() As String
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_OPTIONS)) Then
                    Return ""
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_OPTIONS), String)
                End If
            End Get
            Set(ByVal Value As String)
                Me.DataTable.Rows(0).Item(m_strFLD_OPTIONS) = Value
            End Set
        End Property

        Friend Property LastVersionDownloaded() As String
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_VERSION_DOWNLOADED)) Then
                    Return ""
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_VERSION_DOWNLOADED), String)
                End If
            End Get
            Set(ByVal Value As String)
                Me.DataTable.Rows(0).Item(m_strFLD_VERSION_DOWNLOADED) = Value
            End Set
        End Property

        ''' <summary>
        ''' This getter has no DBNull check. A null server IP makes the String conversion throw
        ''' InvalidCastException, so the column must hold a value before this is read.
        ''' </summary>
        Friend Property ServerIP() As String
            Get
                Return CType(Me.DataTable.Rows(0).Item(m_strFLD_SERVER_IP), String)
            End Get
            Set(ByVal Value As String)
                Me.DataTable.Rows(0).Item(m_strFLD_SERVER_IP) = Value
            End Set
        End Property

        Friend Property UserGivenStationName() As String
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_USER_STATION_NAME)) Then
                    Return ""
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_USER_STATION_NAME), String)
                End If
            End Get
            Set(ByVal Value As String)
                Me.DataTable.Rows(0).Item(m_strFLD_USER_STATION_NAME) = Value
            End Set
        End Property

        Friend Property ServerPort() As Integer
            Get
                ' Also unguarded: a null server port throws on the Integer conversion.
                Return CType(Me.DataTable.Rows(0).Item(m_strFLD_SERVER_PORT), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_SERVER_PORT) = Value
            End Set
        End Property

        Friend Property ServicePort() As Integer
            Get
                ' Unguarded like ServerPort. This is why the setter tests IsDBNull first and
                ' relies on OrElse to skip calling this getter when the column is null.
                Return CType(Me.DataTable.Rows(0).Item(m_strFLD_CLIENT_PORT), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' The comparison reads the current port first. On a row whose port column is still
                ' DBNull, any written value counts as a change. The flag is only ever set
                ' here and never cleared, so changing the port and then back again still reports
                ' it as updated.
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_CLIENT_PORT)) OrElse Value <> Me.ServicePort Then
                    ' Example: if the stored port is 5000, assigning 5000 leaves the flag as it
                    ' was, while assigning 5001 sets it.
                    m_blnServicePortUpdated = True
                End If
                Me.DataTable.Rows(0).Item(m_strFLD_CLIENT_PORT) = Value
            End Set
        End Property

        ''' <summary>
        ''' A null station ID reads as 0. The same holds for LicenseID below.
        ''' </summary>
        Friend Property StationID() As Integer
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_STATION_ID)) Then
                    Return 0
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_STATION_ID), Integer)
                End If
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_STATION_ID) = Value
            End Set
        End Property

        Friend Property LicenseID() As Integer
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_ID)) Then
                    Return 0
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_ID), Integer)
                End If
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_ID) = Value
            End Set
        End Property

        ''' <summary>
        ''' A null value reads as False, as it does for the CanBackup, CanSend, CanReceive,
        ''' Monitored and AllowSQLServer flags that follow.
        ''' </summary>
        Friend Property AllowExchange() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_ALLOW_EXCHANGE)) Then
                    Return False
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_ALLOW_EXCHANGE), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_ALLOW_EXCHANGE) = Value
            End Set
        End Property

        Friend Property AllowSQLServer() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_ALLOW_SQL_SERVER)) Then
                    Return False
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_ALLOW_SQL_SERVER), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_ALLOW_SQL_SERVER) = Value
            End Set
        End Property

        Friend Property CanBackup() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_CAN_BACKUP)) Then
                    Return False
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_CAN_BACKUP), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_CAN_BACKUP) = Value
            End Set
        End Property

        Friend Property CanSend() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_CAN_SEND)) Then
                    Return False
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_CAN_SEND), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_CAN_SEND) = Value
            End Set
        End Property

        Friend Property CanReceive() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_CAN_RECEIVE)) Then
                    Return False
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_CAN_RECEIVE), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_CAN_RECEIVE) = Value
            End Set
        End Property

        Friend Property Monitored() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_MONITORED)) Then
                    Return False
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_MONITORED), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_MONITORED) = Value
            End Set
        End Property

        ''' <summary>
        ''' 1 January 1900 stands in for a null date here and in ExpirationDate, ThrottleStart and
        ''' ThrottleEnd. A stored value of exactly that date therefore cannot be told apart from
        ''' null.
        ''' </summary>
        Friend Property LastCommunicationWithServer() As DateTime
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_LAST_SERVER_COMMUNICATION)) Then
                    Return #1/1/1900#
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_LAST_SERVER_COMMUNICATION), DateTime)
                End If
            End Get
            Set(ByVal Value As DateTime)
                Me.DataTable.Rows(0).Item(m_strFLD_LAST_SERVER_COMMUNICATION) = Value
            End Set
        End Property

        Friend Property LicenseExpires() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_EXPIRES)) Then
                    Return False
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_EXPIRES), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_EXPIRES) = Value
            End Set
        End Property

        Friend Property ExpirationDate() As DateTime
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_EXPIRATION_DATE)) Then
                    Return #1/1/1900#
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_EXPIRATION_DATE), DateTime)
                End If
            End Get
            Set(ByVal Value As DateTime)
                Me.DataTable.Rows(0).Item(m_strFLD_EXPIRATION_DATE) = Value
            End Set
        End Property

        ''' <summary>
        ''' The stored integer is cast straight to the enum with no range check.
        ''' </summary>
        Friend Property RegistrationState() As RegistrationStates
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_REGISTRATION_STATE)) Then
                    Return GlobalSettings.RegistrationStates.Unregistered
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_REGISTRATION_STATE), GlobalSettings.RegistrationStates)
                End If
            End Get
            Set(ByVal Value As RegistrationStates)
                Me.DataTable.Rows(0).Item(m_strFLD_REGISTRATION_STATE) = Value
            End Set
        End Property

        Friend Property LicenseState() As LicenseStates
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_STATE)) Then
                    Return GlobalSettings.LicenseStates.Unlicensed
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_STATE), GlobalSettings.LicenseStates)
                End If
            End Get
            Set(ByVal Value As LicenseStates)
                Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_STATE) = Value
            End Set
        End Property

        Friend Property ReceiveState() As ReceiveStates
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_RECEIVE_STATE)) Then
                    Return GlobalSettings.ReceiveStates.Inactive
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_RECEIVE_STATE), GlobalSettings.ReceiveStates)
                End If
            End Get
            Set(ByVal Value As ReceiveStates)
                ' Compares against the getter, which maps null to Inactive. On a row whose column
                ' is null, setting Inactive leaves the flag unset and setting Active raises it.
                ' Unlike ServicePort, a null column is not counted as a change on its own.
                If Value <> Me.ReceiveState Then
                    m_blnReceiveSettingsUpdated = True
                End If
                Me.DataTable.Rows(0).Item(m_strFLD_RECEIVE_STATE) = Value
            End Set
        End Property

        Friend Property LicenseType() As LicenseTypes
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_TYPE)) Then
                    ' 0 is not a member of LicenseTypes. It marks a missing license type, so code
                    ' that switches on this value must allow for it.
                    Return CType(0, LicenseTypes)
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_TYPE), LicenseTypes)
                End If
            End Get
            Set(ByVal Value As LicenseTypes)
                Me.DataTable.Rows(0).Item(m_strFLD_LICENSE_TYPE) = Value
            End Set
        End Property

        ''' <summary>
        ''' Timeout, DisconnectPeriod, SendBufferSize, ReceiveBufferSize, ChunkSize and
        ''' FileCopyBuffer have no DBNull fallback. Any null in these columns makes the Integer
        ''' conversion throw until a value has been assigned.
        ''' </summary>
        Friend Property Timeout() As Integer
            Get
                Return CType(Me.DataTable.Rows(0).Item(m_strFLD_TIMEOUT), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_TIMEOUT) = Value
            End Set
        End Property

        Friend Property DisconnectPeriod() As Integer
            Get
                Return CType(Me.DataTable.Rows(0).Item(m_strFLD_DISCONNECT_PERIOD), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_DISCONNECT_PERIOD) = Value
            End Set
        End Property

        Friend Property SendBufferSize() As Integer
            Get
                Return CType(Me.DataTable.Rows(0).Item(m_strFLD_SEND_BUFFER), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_SEND_BUFFER) = Value
            End Set
        End Property

        Friend Property ReceiveBufferSize() As Integer
            Get
                Return CType(Me.DataTable.Rows(0).Item(m_strFLD_RECEIVE_BUFFER), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_RECEIVE_BUFFER) = Value
            End Set
        End Property

        Friend Property ChunkSize() As Integer
            Get
                Return CType(Me.DataTable.Rows(0).Item(m_strFLD_CHUNK_SIZE), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_CHUNK_SIZE) = Value
            End Set
        End Property

        Friend Property FileCopyBuffer() As Integer
            Get
                Return CType(Me.DataTable.Rows(0).Item(m_strFLD_FILE_COPY_BUFFER), Integer)
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_FILE_COPY_BUFFER) = Value
            End Set
        End Property

        Friend Property ReceivePath() As String
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_RECEIVE_PATH)) Then
                    Return ""
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_RECEIVE_PATH), String)
                End If
            End Get
            Set(ByVal Value As String)
                ' VB string comparison treats Nothing and an empty string as equal. On a null
                ' path, which reads as an empty string, assigning Nothing or an empty string
                ' therefore raises no flag.
                If Value <> Me.ReceivePath Then
                    m_blnReceiveSettingsUpdated = True
                End If
                Me.DataTable.Rows(0).Item(m_strFLD_RECEIVE_PATH) = Value
            End Set
        End Property

        Friend Property ReceiveNamingConvention() As String
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_NAMING_CONVENTION)) Then
                    Return ""
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_NAMING_CONVENTION), String)
                End If
            End Get
            Set(ByVal Value As String)
                Me.DataTable.Rows(0).Item(m_strFLD_NAMING_CONVENTION) = Value
            End Set
        End Property

        Friend Property AllocatedSpace() As Integer
            Get
                ' Uses DataRow.IsNull rather than IsDBNull. For this column the result is the
                ' same.
                If Me.DataTable.Rows(0).IsNull(m_strFLD_ALLOCATED_SPACE) Then
                    Return 0
                Else
                    ' Returns the Object and relies on implicit narrowing to Integer, which
                    ' compiles only with Option Strict off. A stored value too large for Integer
                    ' throws OverflowException.
                    Return Me.DataTable.Rows(0).Item(m_strFLD_ALLOCATED_SPACE)
                End If
            End Get
            Set(ByVal value As Integer)
                ' A change in allocated space counts as a receive-settings change, so
                ' SettingsUpdated reports it together with the receive path and state.
                If value <> Me.AllocatedSpace Then
                    m_blnReceiveSettingsUpdated = True
                End If
                Me.DataTable.Rows(0).Item(m_strFLD_ALLOCATED_SPACE) = value
            End Set
        End Property

        Friend Property PurgeRule() As PurgeRules
            Get
                If Me.DataTable.Rows(0).IsNull(m_strFLD_PURGE_RULE) Then
                    Return GlobalSettings.PurgeRules.None
                Else
                    ' Converted implicitly from the stored value to PurgeRules, with no range
                    ' check, as in the other enum properties.
                    Return Me.DataTable.Rows(0).Item(m_strFLD_PURGE_RULE)
                End If
            End Get
            Set(ByVal Value As PurgeRules)
                Me.DataTable.Rows(0).Item(m_strFLD_PURGE_RULE) = Value
            End Set
        End Property

        Friend Property PurgeValue() As Integer
            Get
                If Me.DataTable.Rows(0).IsNull(m_strFLD_PURGE_VALUE) Then
                    Return 0
                Else
                    ' Returned through implicit conversion, like AllocatedSpace. A null column
                    ' reads as 0.
                    Return Me.DataTable.Rows(0).Item(m_strFLD_PURGE_VALUE)
                End If
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_PURGE_VALUE) = Value
            End Set
        End Property

        Friend Property RemoteAccessPrompt() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_REMOTE_ACCESS_PROMPT)) Then
                    Return False
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_REMOTE_ACCESS_PROMPT), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_REMOTE_ACCESS_PROMPT) = Value
            End Set
        End Property

        Friend Property RemoteAccessPromptTimeout() As Integer
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_REMOTE_ACCESS_PROMPT_TIMEOUT)) Then
                    ' A null column reads as 1, not 0, unlike most numeric settings in this class.
                    Return 1
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_REMOTE_ACCESS_PROMPT_TIMEOUT), Integer)
                End If
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_REMOTE_ACCESS_PROMPT_TIMEOUT) = Value
            End Set
        End Property

        Friend Property RemoteAccessPromptTimeoutAction() As RemoteAccessTimeoutOptions
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_REMOTE_ACCESS_PROMPT_TIMEOUT_ACTION)) Then
                    ' Denying access is the fallback when no timeout action has been stored.
                    Return RemoteAccessTimeoutOptions.DenyAccess
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_REMOTE_ACCESS_PROMPT_TIMEOUT_ACTION), RemoteAccessTimeoutOptions)
                End If
            End Get
            Set(ByVal Value As RemoteAccessTimeoutOptions)
                Me.DataTable.Rows(0).Item(m_strFLD_REMOTE_ACCESS_PROMPT_TIMEOUT_ACTION) = Value
            End Set
        End Property

        Friend Property ThrottleValue() As Integer
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_VALUE)) Then
                    ' A null throttle value reads as 0.
                    Return 0
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_VALUE), Integer)
                End If
            End Get
            Set(ByVal Value As Integer)
                Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_VALUE) = Value
            End Set
        End Property

        Friend Property ThrottleScheduled() As Boolean
            Get
                ' A null column reads as False, and ThrottleStart and ThrottleEnd then read as the
                ' 1900 sentinel unless they have been set.
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_SCHEDULED)) Then
                    Return False
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_SCHEDULED), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_SCHEDULED) = Value
            End Set
        End Property

        Friend Property ThrottleStart() As DateTime
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_START)) Then
                    Return #1/1/1900#
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_START), DateTime)
                End If
            End Get
            Set(ByVal Value As DateTime)
                Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_START) = Value
            End Set
        End Property

        Friend Property ThrottleEnd() As DateTime
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_END)) Then
                    Return #1/1/1900#
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_END), DateTime)
                End If
            End Get
            Set(ByVal Value As DateTime)
                Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_END) = Value
            End Set
        End Property

        Friend Property ThrottleDays() As String
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_DAYS)) Then
                    Return ""
                Else
                    ' Uses ToString instead of a cast, so the column's stored form is returned as
                    ' text whatever its database type.
                    Return Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_DAYS).ToString
                End If
            End Get
            Set(ByVal Value As String)
                Me.DataTable.Rows(0).Item(m_strFLD_THROTTLE_DAYS) = Value
            End Set
        End Property

        Friend Property EmailAutoNotificationType() As MessageTranslator.AutoNotificationTypes
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_AUTO_NOTIFICATION_TYPE)) Then
                    Return MessageTranslator.AutoNotificationTypes.Disabled
                Else
                    ' The stored value is returned through implicit conversion to the
                    ' MessageTranslator enum, with no range check.
                    Return Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_AUTO_NOTIFICATION_TYPE)
                End If
            End Get
            Set(ByVal Value As MessageTranslator.AutoNotificationTypes)
                ' Compares against the getter, which maps null to Disabled. Assigning Disabled to
                ' a null column raises no flag.
                If Value <> Me.EmailAutoNotificationType Then
                    m_blnEmailNotificationSettingsUpdated = True
                End If
                Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_AUTO_NOTIFICATION_TYPE) = Value
            End Set
        End Property

        Friend Property EmailNotificationSubject() As String
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_NOTIFICATION_SUBJECT)) Then
                    Return ""
                Else
                    Return Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_NOTIFICATION_SUBJECT).ToString
                End If
            End Get
            Set(ByVal value As String)
                ' Compares against the getter, which returns an empty string for null, so
                ' assigning an empty string to a null subject raises no flag.
                ' EmailNotificationAddresses below behaves the same way.
                If value <> Me.EmailNotificationSubject Then
                    m_blnEmailNotificationSettingsUpdated = True
                End If
                Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_NOTIFICATION_SUBJECT) = value
            End Set
        End Property

        Friend Property EmailNotificationAddresses() As String
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_NOTIFICATION_ADDRESSES)) Then
                    Return ""
                Else
                    Return Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_NOTIFICATION_ADDRESSES).ToString
                End If
            End Get
            Set(ByVal value As String)
                If value <> Me.EmailNotificationAddresses Then
                    m_blnEmailNotificationSettingsUpdated = True
                End If
                Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_NOTIFICATION_ADDRESSES) = value
            End Set
        End Property

        Friend Property EmailNotificationTime() As DateTime
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_NOTIFICATION_TIME)) Then
                    ' A null column reads as 1 January 1900 at 00:00:01, one second later than the
                    ' other date defaults in this class.
                    Return New System.DateTime(1900, 1, 1, 0, 0, 1)
                Else
                    ' Round-trips the stored value through its current-culture text form with
                    ' ToString and CDate. Fractions of a second are lost on the way.
                    Return CDate(Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_NOTIFICATION_TIME).ToString)
                End If
            End Get
            Set(ByVal value As DateTime)
                ' Because the getter drops fractions of a second, assigning back a stored value
                ' that has milliseconds still counts as a change. Assigning exactly 1900-01-01
                ' 00:00:01 to a null column does not.
                If value <> Me.EmailNotificationTime Then
                    m_blnEmailNotificationSettingsUpdated = True
                End If
                Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_NOTIFICATION_TIME) = value
            End Set
        End Property

        Friend Property EmailJobNotificationType() As MessageTranslator.EmailJobNotificationTypes
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_JOB_NOTIFICATION_TYPE)) Then
                    ' Off is the fallback for a null job notification type. The value is otherwise
                    ' returned through implicit conversion.
                    Return MessageTranslator.EmailJobNotificationTypes.Off
                Else
                    Return Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_JOB_NOTIFICATION_TYPE)
                End If
            End Get
            Set(ByVal Value As MessageTranslator.EmailJobNotificationTypes)
                If Value <> Me.EmailJobNotificationType Then
                    m_blnEmailNotificationSettingsUpdated = True
                End If
                Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_JOB_NOTIFICATION_TYPE) = Value
            End Set
        End Property

        Friend Property EmailInactivityNotificationValue() As Integer
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_INACTIVITY_VALUE)) Then
                    ' default of 1
                    Return 1
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_INACTIVITY_VALUE), Integer)
                End If
            End Get
            Set(ByVal value As Integer)
                ' With a null column the getter returns 1, so assigning 1 raises no flag and any
                ' other value does.
                If value <> Me.EmailInactivityNotificationValue Then
                    m_blnEmailNotificationSettingsUpdated = True
                End If
                Me.DataTable.Rows(0).Item(m_strFLD_EMAIL_INACTIVITY_VALUE) = value
            End Set
        End Property

        Friend Property StartInSystemTray() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_START_IN_SYSTEM_TRAY)) Then
                    ' A null column reads as True here and for ShowHiddenFiles and ShowIconInTray,
                    ' but as False for ShowRemoteDropDown.
                    Return True
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_START_IN_SYSTEM_TRAY), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_START_IN_SYSTEM_TRAY) = Value
            End Set
        End Property

        Friend Property ShowHiddenFiles() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_SHOW_HIDDEN_FILES)) Then
                    Return True
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_SHOW_HIDDEN_FILES), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_SHOW_HIDDEN_FILES) = Value
            End Set
        End Property

        Friend Property ShowIconInTray() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_SHOW_IN_TRAY)) Then
                    Return True
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_SHOW_IN_TRAY), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_SHOW_IN_TRAY) = Value
            End Set
        End Property

        Friend Property ShowRemoteDropDown() As Boolean
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_SHOW_REMOTE)) Then
                    Return False
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_SHOW_REMOTE), Boolean)
                End If
            End Get
            Set(ByVal Value As Boolean)
                Me.DataTable.Rows(0).Item(m_strFLD_SHOW_REMOTE) = Value
            End Set
        End Property

        Friend Property EngineStatus() As EngineStatuses
            Get
                If IsDBNull(Me.DataTable.Rows(0).Item(m_strFLD_ENGINE_STATUS)) Then
                    ' A null engine status reads as Off (0).
                    Return EngineStatuses.Off
                Else
                    Return CType(Me.DataTable.Rows(0).Item(m_strFLD_ENGINE_STATUS), EngineStatuses)
                End If
            End Get
            Set(ByVal Value As EngineStatuses)
                Me.DataTable.Rows(0).Item(m_strFLD_ENGINE_STATUS) = Value
            End Set
        End Property
#End Region

        ' ***************************************************************************************
        '// Purpose: Allow refreshing of values from the registry
        ' ***************************************************************************************
        Friend Sub Refresh()
            ' Reloads the whole row. This discards unsaved property changes and clears all three
            ' change flags, but has no effect on anything a previous Save already passed on.
            Me.GetSettings()
        End Sub

        ' ***************************************************************************************
        '// Purpose: Selects settings values from the database
        ' ***************************************************************************************
        Private Sub GetSettings(Optional ByVal blnAllVersionsCompatible As Boolean = False)
            Dim strFieldList As String
            ' True only from the registry-file constructor. Every other load, Refresh included,
            ' uses the fixed column list.
            If blnAllVersionsCompatible Then
                strFieldList = "*"
            Else
                strFieldList = m_strFIELD_LIST
            End If

            ' For the normal load this reads SELECT gs_fun_id, gs_client_port, ...
            ' gs_engine_status FROM global_settings. With no WHERE clause every row comes back,
            ' but the properties only ever use Rows(0).
            Dim strSQL As String = "SELECT " & strFieldList & " " & _
                                   "FROM " & m_strTABLE_NAME

            ' A separate BaseObj runs the query, and its first result table then becomes this
            ' instance's DataTable.
            Dim objGetGlobalSettings As BaseObj = New BaseObj(m_strTABLE_NAME, m_strFIELD_LIST, "", IONengine)
            ' Only a connection string already set on this instance is copied, as the path
            ' constructor sets one. Otherwise the helper keeps the connection it was built with.
            If Me.m_strConnectionString <> "" Then
                objGetGlobalSettings.ConnectionString = Me.m_strConnectionString
            End If
            Dim dsSource As DataSet = objGetGlobalSettings.ExecuteQuery(strSQL)
            ' If ExecuteQuery returns Nothing, the previous DataTable is kept, but the flags below
            ' are still cleared.
            If dsSource IsNot Nothing Then
                Me.DataTable = dsSource.Tables(0)
                ' An empty table gets one blank row, with every column DBNull, so Rows(0) exists
                ' for all properties. The getters then return their defaults, and the row exists
                ' only in memory until Save.
                If Me.DataTable.Rows.Count = 0 Then
                    Dim dr As DataRow = Me.DataTable.NewRow()
                    Me.DataTable.Rows.Add(dr)
                End If
            End If
            ' Clearing after the load means values read from the database never count as changes,
            ' whatever was assigned before a Refresh.
            m_blnReceiveSettingsUpdated = False
            m_blnServicePortUpdated = False
            m_blnEmailNotificationSettingsUpdated = False
        End Sub

        ''' <summary>
        ''' Carries the three change flags in this order: service port, receive settings, e-mail
        ''' notification settings.
        ''' </summary>
        Friend Delegate Sub SettingsUpdatedEventHandler(ByVal blnServicePortUpdated As Boolean, _
                                    ByVal blnReceiveSettingsUpdated As Boolean, _
                                    ByVal blnEmailNotificationSettingsUpdated As Boolean)

        ''' <summary>
        ''' Raised only by Save, on the calling thread, after BaseObj.Save has returned. Handlers
        ''' therefore run before Save returns to its caller.
        ''' </summary>
        Friend Event SettingsUpdated As SettingsUpdatedEventHandler

        Friend Overrides Function Save() As BaseObj.ReturnValue
            ' The assignment sets the function's return value, so Save returns exactly what
            ' BaseObj.Save returned.
            Save = MyBase.Save()
            ' Fires whatever BaseObj.Save returned. The flags are not cleared here, so a later
            ' Save without a Refresh or a new instance reports the same flags again.
            RaiseEvent SettingsUpdated(m_blnServicePortUpdated, m_blnReceiveSettingsUpdated, m_blnEmailNotificationSettingsUpdated)
        End Function

        Friend Shared Function GetCurrentDisplayJobRemote(ByVal rmsIONengine As RemoteStation) As String

            ' Reads only the current display job column, which the cached field list leaves out,
            ' so it never appears in the instance's DataTable.
            Dim strSQL As String = "SELECT " & m_strFLD_CURRENT_DISPLAY_JOB & " " & _
                                   "FROM " & m_strTABLE_NAME
            ' The helper is built with empty table and field names and with Nothing as its engine.
            ' The value ExecuteScalar yields is converted to String for the caller.
            Dim objGetGlobalSettings As BaseObj = New BaseObj("", "", "", Nothing)
            GetCurrentDisplayJobRemote = objGetGlobalSettings.ExecuteScalar(strSQL)
        End Function

        Friend Shared Function GetCurrentDisplayJobLocal(ByVal rmsIONengine As RemoteStation) As String

            Dim strSQL As String = "SELECT " & m_strFLD_CURRENT_DISPLAY_JOB & " " & _
                                   "FROM " & m_strTABLE_NAME
            ' I need to use local settings from the database to avoid a network connection just to get information about
            ' a table when I know that the table will be on the local machine
            Dim objGetGlobalSettings As BaseObj = New BaseObj(m_strTABLE_NAME, m_strFIELD_LIST, "", rmsIONengine)
            Return objGetGlobalSettings.ExecuteScalar(strSQL)

        End Function

        ''' <summary>
        ''' Runs the same SELECT as GetCurrentDisplayJobLocal, through a helper tied to the given
        ''' station, and returns the value it reads. It issues no write to the table.
        ''' </summary>
        Friend Shared Function SetCurrentDisplayJobLocal(ByVal rmsIONengine As RemoteStation) As String

            Dim strSQL As String = "SELECT " & m_strFLD_CURRENT_DISPLAY_JOB & " " & _
                                   "FROM " & m_strTABLE_NAME

            Dim objGetGlobalSettings As BaseObj = New BaseObj(m_strTABLE_NAME, m_strFIELD_LIST, "", rmsIONengine)
            Return objGetGlobalSettings.ExecuteScalar(strSQL)

        End Function

    End Class

End Namespace
