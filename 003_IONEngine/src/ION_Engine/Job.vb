Imports System.Data.OleDb
Imports ION_Engine


Namespace ION_Engine

''' <summary>
''' Maps rows of the jobs table onto typed properties and lazily loaded child collections for one
''' job at a time. Each loader method builds SQL text, runs it through the inherited ExecuteQuery,
''' stores the result in DataTable and makes the first row CurrentRow, or sets CurrentRow to Nothing
''' and returns Failed when no row matches. The property getters and setters read and write columns
''' of CurrentRow, so a loader must succeed (or Add must be called) before any property is touched.
''' Getters for most nullable columns substitute a fixed default for DBNull. The child collection
''' properties are cached per job ID and rebuilt when the ID changes. Save stamps the timestamps,
''' lets the base class persist the row, and reloads a newly added job by its name.
''' </summary>
Public Class Job
    Inherits BaseObj

    ' Declare Member variables
    Private m_objDestinationStation As StoredStations
    ''' <summary>
    ''' Cached child collections for the current job; each getter below rebuilds its cache when the
    ''' cached JobID no longer matches ID.
    ''' </summary>
    Private m_objBackupRecords As BackupRecords
    Private m_objJobFiles As JobFiles
    Private m_objJobCommands As JobCommands
    Private m_objJobExcludeRules As JobExcludeRules
    Private m_objJobDatabaseServers As JobDatabaseServers
    Private m_objJobExchangeServers As JobExchangeServers
    Private m_objPrograms As JobPrograms
    ''' <summary>
    ''' Cached owning job, rebuilt in ParentJob whenever its ID differs from ParentJobID.
    ''' </summary>
    Private m_objParentJob As BackupJob

    ''' <summary>
    ''' Table name used by every query in this class and handed to the base constructor.
    ''' </summary>
    Protected Const m_strTABLE_NAME As String = "jobs"

    ''' <summary>
    ''' Primary key column; SetByID filters on it and it is handed to the base class as the key
    ''' field.
    ''' </summary>
    Protected Const m_strFLD_ID As String = "jo_id_pk"
    Protected Const m_strFLD_NAME As String = "jo_name"
    Protected Const m_strFLD_DESCRIPTION As String = "jo_description"
    Protected Const m_strFLD_CREATED As String = "jo_created"
    Protected Const m_strFLD_LAST_UPDATED As String = "jo_last_updated"
    Protected Const m_strFLD_COMPRESSION As String = "jo_compression"
    Protected Const m_strFLD_ENCRYPTION As String = "jo_encryption"
    Protected Const m_strFLD_STATUS As String = "jo_status"
    Protected Const m_strFLD_TYPE As String = "jo_type"
    Protected Const m_strFLD_MONITORED As String = "jo_monitored"
    Protected Const m_strFLD_OPTIONS As String = "jo_options"
    Protected Const m_strFLD_SKIP_ION_FILES As String = "jo_skip_ion_files"
    Protected Const m_strFLD_POWER_OPTION As String = "jo_power_option"
    Protected Const m_strFLD_NAMING_CONVENTION As String = "jo_naming_convention"
    Protected Const m_strFLD_PROCESS_PRIORITY As String = "jo_process_priority"
    Protected Const m_strFLD_RUN_NOW As String = "jo_run_now"
    Protected Const m_strFLD_SCHEDULED As String = "jo_scheduled"
    Protected Const m_strFLD_SCHEDULE_TYPE As String = "jo_schedule_type"
    Protected Const m_strFLD_SCHEDULE_INTERVAL As String = "jo_schedule_interval"
    Protected Const m_strFLD_SCHEDULE_TIME As String = "jo_schedule_time"
    Protected Const m_strFLD_MONDAY As String = "jo_monday"
    Protected Const m_strFLD_TUESDAY As String = "jo_tuesday"
    Protected Const m_strFLD_WEDNESDAY As String = "jo_wednesday"
    Protected Const m_strFLD_THURSDAY As String = "jo_thursday"
    Protected Const m_strFLD_FRIDAY As String = "jo_friday"
    Protected Const m_strFLD_SATURDAY As String = "jo_saturday"
    Protected Const m_strFLD_SUNDAY As String = "jo_sunday"
    Protected Const m_strFLD_LAST_RAN As String = "jo_last_ran"
    ''' <summary>
    ''' Holds the ID of the owning job; ParentJobID, ParentJob, DoesJobHaveChildJob, DeleteChildJobs
    ''' and SetByParentJobID all read or filter on it.
    ''' </summary>
    Protected Const m_strFLD_OWNING_JOB As String = "jo_owning_job"
    Protected Const m_strFLD_VERIFICATION As String = "jo_verification"
    Protected Const m_strFLD_PURGE_RULE As String = "jo_purge_rule"
    Protected Const m_strFLD_PURGE_VALUE As String = "jo_purge_value"

    ' These are used for the backup ability for the jobs
    Protected Const m_strFLD_OPERATION_TYPE As String = "jo_backup_type"
    ''' <summary>
    ''' Backup-only columns; they share the row with the transfer-only columns, so which set is
    ''' meaningful depends on jo_type.
    ''' </summary>
    Protected Const m_strFLD_DESTINATION_PATH As String = "jo_destination_path"
    Protected Const m_strFLD_OUTPUT_FILE_TYPE As String = "jo_output_file_type"
    Protected Const m_strFLD_PROCESS_TYPE As String = "jo_process_type"
    Protected Const m_strFLD_PASSWORD As String = "jo_password"

    ' These are used for the file transfer ability for the jobs
    Protected Const m_strFLD_DESTINATION_STATION_ID As String = "jo_destination_station_id"
    ''' <summary>
    ''' Transfer-only columns; DestinationStationID and OffSiteConnectType read them.
    ''' </summary>
    Protected Const m_strFLD_CONNECT_TYPE As String = "jo_connect_type"

    ' All fields - This contains most of the fields names used in adiministering jobs. All of which are 
    '   updated through the client programs.
    '   Below follows the other fields names and the fields that contain time values. 
    '   These time fields are not updated through the client and so are not in this list. Anytime you change 
    '   this list, all front end list procedures will need to be inspected and possibly modified (like in drilldown2
    '   procedure - strQuery modification).
    Private Const m_strFIELD_LIST_MAIN As String = m_strFLD_ID & ", " & _
                                            m_strFLD_NAME & ", " & _
                                            m_strFLD_DESCRIPTION & ", " & _
                                            m_strFLD_COMPRESSION & ", " & _
                                            m_strFLD_CREATED & ", " & _
                                            m_strFLD_LAST_UPDATED & ", " & _
                                            m_strFLD_TYPE & ", " & _
                                            m_strFLD_STATUS & ", " & _
                                            m_strFLD_ENCRYPTION & ", " & _
                                            m_strFLD_OWNING_JOB & ", " & _
                                            m_strFLD_VERIFICATION & ", " & _
                                            m_strFLD_SCHEDULED & ", " & _
                                            m_strFLD_SCHEDULE_TYPE & ", " & _
                                            m_strFLD_SCHEDULE_INTERVAL & ", " & _
                                            m_strFLD_SCHEDULE_TIME & ", " & _
                                            m_strFLD_MONDAY & ", " & _
                                            m_strFLD_TUESDAY & ", " & _
                                            m_strFLD_WEDNESDAY & ", " & _
                                            m_strFLD_THURSDAY & ", " & _
                                            m_strFLD_FRIDAY & ", " & _
                                            m_strFLD_SATURDAY & ", " & _
                                            m_strFLD_SUNDAY & ", " & _
                                            m_strFLD_LAST_RAN & ", " & _
                                            m_strFLD_PURGE_RULE & ", " & _
                                            m_strFLD_PURGE_VALUE & ", " & _
                                            m_strFLD_OPERATION_TYPE & ", " & _
                                            m_strFLD_MONITORED & ", " & _
                                            m_strFLD_OPTIONS & ", " & _
                                            m_strFLD_SKIP_ION_FILES & ", " & _
                                            m_strFLD_POWER_OPTION & ", " & _
                                            m_strFLD_NAMING_CONVENTION & ", " & _
                                            m_strFLD_PROCESS_PRIORITY & ", " & _
                                            m_strFLD_RUN_NOW
    ' Backup Job type specific fields
    Private Const m_strFIELD_LIST_BACKUP As String = ", " & m_strFLD_DESTINATION_PATH & ", " & _
                                            m_strFLD_OUTPUT_FILE_TYPE & ", " & _
                                            m_strFLD_PROCESS_TYPE & ", " & _
                                            m_strFLD_PASSWORD
    ' Transfer Job type specific fields
    Private Const m_strFIELD_LIST_TRANSFER As String = ", " & m_strFLD_DESTINATION_STATION_ID & ", " & _
                                            m_strFLD_CONNECT_TYPE


    ''' <summary>
    ''' Complete select list. The backup and transfer lists each start with ", ", so plain
    ''' concatenation yields one valid comma-separated list, and every row loaded through it carries
    ''' both backup and transfer columns whatever the job type.
    ''' </summary>
    Protected Const m_strFIELD_LIST_ALL As String = m_strFIELD_LIST_MAIN & _
                                            m_strFIELD_LIST_BACKUP & _
                                            m_strFIELD_LIST_TRANSFER

    ''' <summary>
    ''' Stored in jo_schedule_type. SetByStatusAndScheduled leaves out AutoOwner jobs, and the
    ''' ScheduleType getter returns 0, which is no member here, when the column is null.
    ''' </summary>
    Public Enum ScheduleTypes
        Hourly = 1
        Daily = 2
        Monthly = 3
        AutoOwner = 4
    End Enum

    ''' <summary>
    ''' Stored in jo_status; the Status getter reads a null column as Inactive.
    ''' </summary>
    Public Enum JobStatuses
        Active = 1
        Inactive = 0
    End Enum

    ' A user defined job is a one that was manually defined by a user using the Backup Manager. This is the
    '   only type of job that we will currently support transferring to a remote station.
    Public Enum JobTypes
        ''' <summary>
        ''' Stored in jo_type; AreThereAnyFullBackups and GetBackupJobCount count only Backup rows,
        ''' and DeleteAll filters on these values.
        ''' </summary>
        Backup = 1
        Transfer = 2
    End Enum

    ''' <summary>
    ''' Stored in jo_backup_type, the same column TransferType reads, so the meaning of a stored 1
    ''' depends on whether the job is a Backup or a Transfer.
    ''' </summary>
    Public Enum BackupTypes
        Full = 1
        Differential = 2
        Incremental = 3
    End Enum

    ''' <summary>
    ''' Stored in jo_process_type and read by ProcessType.
    ''' </summary>
    Public Enum ProcessTypes
        Overwrite = 1
        Update = 2
    End Enum

    ''' <summary>
    ''' Stored in jo_purge_rule; a null column reads as None, and PurgeValue holds the number that
    ''' goes with the rule.
    ''' </summary>
    Public Enum PurgeRules
        None = 0
        ByDate = 1
        ByCount = 2
        OwnerUpdated = 3
    End Enum

    ''' <summary>
    ''' Stored in jo_verification; the VerificationMode getter has no null default.
    ''' </summary>
    Public Enum VerificationModes
        Off = 0
        AllFiles = 1
    End Enum

    ''' <summary>
    ''' Only None is numbered explicitly, so the others follow implicitly: Logoff is 1, Restart 2,
    ''' Shutdown 3, Hibernate 4, Suspend 5 and Lock 6.
    ''' </summary>
    Friend Enum PowerOptions
        None = 0
        Logoff
        Restart
        Shutdown
        Hibernate
        Suspend
        Lock
    End Enum

    ''' <summary>
    ''' Starts at 1, so a stored 0 matches no member; a null column reads as Monitored.
    ''' </summary>
    Friend Enum MonitorFlags
        Monitored = 1
        NotMonitored = 2
    End Enum

    Friend Enum DestinationTypes
        Local = 1
        CD_DVD = 2
    End Enum

    ''' <summary>
    ''' Values are 1, 2 and 5, so a stored 3 or 4 converts to an unnamed enum value; a null column
    ''' reads as ExternalIPOnly.
    ''' </summary>
    Friend Enum OffSiteConnectTypes
        ExternalIPOnly = 1
        InternalIPOnly = 2
        AlternateIP = 5
    End Enum


    ''' <summary>
    ''' Passes the table name, full select list, key column and the given station to the base
    ''' constructor, so queries and child collections work against that station.
    ''' </summary>
    Friend Sub New(ByVal rmsIONengine As RemoteStation)
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST_ALL, m_strFLD_ID, rmsIONengine) ' Call the base constructor
    End Sub

    ''' <summary>
    ''' Same table, field list and key as the other constructor, but no station is passed to the
    ''' base class.
    ''' </summary>
    Friend Sub New()
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST_ALL, m_strFLD_ID)
    End Sub

    ''' <summary>
    ''' Returns Nothing while ID is 0, meaning no row is loaded or the row has not been saved yet.
    ''' The cache is rebuilt when it is missing, empty, or belongs to another job. For example,
    ''' after SetByID(5) and then SetByID(7), the cached JobID of 5 differs from 7 and a new
    ''' JobFiles(7, ...) is built. An empty collection is queried again on every access.
    ''' </summary>
    Public ReadOnly Property Files() As JobFiles
            Get
                If ID = 0 Then
                    Return Nothing
                End If

                If m_objJobFiles Is Nothing OrElse m_objJobFiles.Count = 0 OrElse m_objJobFiles.JobID <> ID Then
                    m_objJobFiles = New JobFiles(ID, IONengine)
                End If
                Return m_objJobFiles
            End Get
    End Property

    ''' <summary>
    ''' Same caching rule as Files: Nothing for ID 0, rebuilt when missing, empty or for another
    ''' job.
    ''' </summary>
    Public ReadOnly Property DatabaseServers() As JobDatabaseServers
        Get
            If ID = 0 Then
                Return Nothing
            End If

            If m_objJobDatabaseServers Is Nothing OrElse m_objJobDatabaseServers.Count = 0 OrElse m_objJobDatabaseServers.JobID <> ID Then
                m_objJobDatabaseServers = New JobDatabaseServers(ID, IONengine)
            End If
            Return m_objJobDatabaseServers
        End Get
    End Property

    ''' <summary>
    ''' Same caching rule as Files, applied to the exchange server collection.
    ''' </summary>
    Public ReadOnly Property ExchangeServers() As JobExchangeServers
        Get
            If ID = 0 Then
                Return Nothing
            End If

            If m_objJobExchangeServers Is Nothing OrElse m_objJobExchangeServers.Count = 0 OrElse m_objJobExchangeServers.JobID <> ID Then
                m_objJobExchangeServers = New JobExchangeServers(ID, IONengine)
            End If
            Return m_objJobExchangeServers
        End Get
    End Property

    ''' <summary>
    ''' Same caching rule as Files, applied to the program collection.
    ''' </summary>
    Public ReadOnly Property Programs() As JobPrograms
        Get
            If ID = 0 Then
                Return Nothing
            End If

            If m_objPrograms Is Nothing OrElse m_objPrograms.Count = 0 OrElse m_objPrograms.JobID <> ID Then
                m_objPrograms = New JobPrograms(ID, IONengine)
            End If
            Return m_objPrograms
        End Get
    End Property

    ''' <summary>
    ''' Same caching rule as Files, applied to the command collection.
    ''' </summary>
    Public ReadOnly Property Commands() As JobCommands
        Get
            If ID = 0 Then
                Return Nothing
            End If

            If m_objJobCommands Is Nothing OrElse m_objJobCommands.Count = 0 OrElse m_objJobCommands.JobID <> ID Then
                m_objJobCommands = New JobCommands(ID, IONengine)
            End If
            Return m_objJobCommands
        End Get
    End Property

    ''' <summary>
    ''' Same caching rule as Files, applied to the exclude rule collection.
    ''' </summary>
    Public ReadOnly Property ExcludeRules() As JobExcludeRules
        Get
            If ID = 0 Then
                Return Nothing
            End If

            If m_objJobExcludeRules Is Nothing OrElse m_objJobExcludeRules.Count = 0 OrElse m_objJobExcludeRules.JobID <> ID Then
                m_objJobExcludeRules = New JobExcludeRules(ID, IONengine)
            End If
            Return m_objJobExcludeRules
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other child properties, there is no Count check here, so an empty record set
    ''' stays cached until ID changes.
    ''' </summary>
    Public ReadOnly Property BackupRecord() As BackupRecords
        Get
            If ID = 0 Then
                Return Nothing
            End If

            If m_objBackupRecords Is Nothing OrElse m_objBackupRecords.JobID <> ID Then
                m_objBackupRecords = New BackupRecords(ID, IONengine)
            End If
            Return m_objBackupRecords
        End Get
    End Property

    ''' <summary>
    ''' A null column reads as an empty string. The setter only changes CurrentRow; nothing reaches
    ''' the database until Save.
    ''' </summary>
    Friend Property Name() As String
        Get
            If IsDBNull(CurrentRow(m_strFLD_NAME)) = True Then
                Return ""
            Else
                Return CStr(CurrentRow(m_strFLD_NAME))
            End If
        End Get

        Set(ByVal Value As String)
            CurrentRow(m_strFLD_NAME) = Value
        End Set
    End Property

    Friend Property Description() As String
        Get
            If IsDBNull(CurrentRow(m_strFLD_DESCRIPTION)) = True Then
                Return ""
            Else
                Return CStr(CurrentRow(m_strFLD_DESCRIPTION))
            End If
        End Get

        Set(ByVal Value As String)
            CurrentRow(m_strFLD_DESCRIPTION) = Value
        End Set
    End Property

    ''' <summary>
    ''' No null check: a DBNull column makes CInt throw, so the column must be filled before it is
    ''' read. The integer converts implicitly to the zip library's CompressionLevel.
    ''' </summary>
    Friend Property Compression() As Dart.PowerTCP.Zip.CompressionLevel
        Get
            Return CInt(CurrentRow(m_strFLD_COMPRESSION))
        End Get
        Set(ByVal Value As Dart.PowerTCP.Zip.CompressionLevel)
            CurrentRow(m_strFLD_COMPRESSION) = Value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as Compression: the column must be non-null, because CInt of DBNull throws.
    ''' </summary>
    Friend Property Encryption() As Dart.PowerTCP.Zip.Encryption
        Get
            Return CInt(CurrentRow(m_strFLD_ENCRYPTION))
        End Get
        Set(ByVal Value As Dart.PowerTCP.Zip.Encryption)
            CurrentRow(m_strFLD_ENCRYPTION) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as 1900-01-01, and Save overwrites the column with the current time on
    ''' every save.
    ''' </summary>
    Friend Property LastUpdated() As DateTime
        Get
            If IsDBNull(CurrentRow(m_strFLD_LAST_UPDATED)) = True Then
                Return New DateTime(1900, 1, 1)
            Else
                Return CDate(CurrentRow(m_strFLD_LAST_UPDATED))
            End If
        End Get
        Set(ByVal Value As DateTime)
            CurrentRow(m_strFLD_LAST_UPDATED) = Value
        End Set
    End Property

    ''' <summary>
    ''' Null reads as 1900-01-01; Save fills this only for rows still in the Added state.
    ''' </summary>
    Friend Property CreateDate() As DateTime
        Get
            If IsDBNull(CurrentRow(m_strFLD_CREATED)) = True Then
                Return New DateTime(1900, 1, 1)
            Else
                Return CDate(CurrentRow(m_strFLD_CREATED))
            End If
        End Get
        Set(ByVal Value As DateTime)
            CurrentRow(m_strFLD_CREATED) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as False. SetByStatusAndScheduled compares this column with its Boolean
    ''' argument.
    ''' </summary>
    Friend Property Scheduled() As Boolean
        Get
            If IsDBNull(CurrentRow(m_strFLD_SCHEDULED)) = True Then
                Return False
            Else
                Return CBool(CurrentRow(m_strFLD_SCHEDULED))
            End If
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow(m_strFLD_SCHEDULED) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as False. A stored 1 makes SetByStatusAndScheduled return the job
    ''' regardless of status or schedule.
    ''' </summary>
    Friend Property RunNow() As Boolean
        Get
            If IsDBNull(CurrentRow(m_strFLD_RUN_NOW)) = True Then
                Return False
            Else
                Return CBool(CurrentRow(m_strFLD_RUN_NOW))
            End If
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow(m_strFLD_RUN_NOW) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as 0, which matches no ScheduleTypes member, so callers comparing
    ''' against members see no match.
    ''' </summary>
    Friend Property ScheduleType() As ScheduleTypes
        Get
            If IsDBNull(CurrentRow(m_strFLD_SCHEDULE_TYPE)) = True Then
                Return 0
            Else
                Return CInt(CurrentRow(m_strFLD_SCHEDULE_TYPE))
            End If
        End Get
        Set(ByVal Value As ScheduleTypes)
            CurrentRow(m_strFLD_SCHEDULE_TYPE) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column falls back to ExternalIPOnly; otherwise the stored integer converts to the
    ''' enum, even when it is not a named member.
    ''' </summary>
    Friend Property OffSiteConnectType() As OffSiteConnectTypes
        Get
            If IsDBNull(CurrentRow(m_strFLD_CONNECT_TYPE)) = True Then
                Return OffSiteConnectTypes.ExternalIPOnly
            Else
                Return CInt(CurrentRow(m_strFLD_CONNECT_TYPE))
            End If
        End Get
        Set(ByVal Value As OffSiteConnectTypes)
            CurrentRow(m_strFLD_CONNECT_TYPE) = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as the integer value of the ThreadPriority enum; a null column reads as Normal.
    ''' </summary>
    Friend Property ProcessPriority() As System.Threading.ThreadPriority
        Get
            If IsDBNull(CurrentRow(m_strFLD_PROCESS_PRIORITY)) = True Then
                Return Threading.ThreadPriority.Normal
            Else
                Return CInt(CurrentRow(m_strFLD_PROCESS_PRIORITY))
            End If
        End Get
        Set(ByVal Value As System.Threading.ThreadPriority)
            CurrentRow(m_strFLD_PROCESS_PRIORITY) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as the 1900-01-01 sentinel, with no time part.
    ''' </summary>
    Friend Property ScheduleTime() As DateTime
        Get
            If IsDBNull(CurrentRow(m_strFLD_SCHEDULE_TIME)) = True Then
                Return New DateTime(1900, 1, 1)
            Else
                Return CDate(CurrentRow(m_strFLD_SCHEDULE_TIME))
            End If
        End Get
        Set(ByVal Value As DateTime)
            CurrentRow(m_strFLD_SCHEDULE_TIME) = Value
        End Set
    End Property

    ''' <summary>
    ''' No null check: CDec of DBNull throws, so the column must be filled before it is read.
    ''' </summary>
    Friend Property ScheduleInterval() As Decimal
        Get
            Return CDec(CurrentRow(m_strFLD_SCHEDULE_INTERVAL))
        End Get
        Set(ByVal Value As Decimal)
            CurrentRow(m_strFLD_SCHEDULE_INTERVAL) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as 1900-01-01, so a job that has never run compares as older than any
    ''' real run time.
    ''' </summary>
    Friend Property LastRan() As DateTime
        Get
            If IsDBNull(CurrentRow(m_strFLD_LAST_RAN)) = True Then
                Return New DateTime(1900, 1, 1)
            Else
                Return CDate(CurrentRow(m_strFLD_LAST_RAN))
            End If
        End Get
        Set(ByVal Value As DateTime)
            CurrentRow(m_strFLD_LAST_RAN) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null day column reads as True, so a job whose day columns were never set counts as enabled
    ''' on every day; the six properties below follow the same rule.
    ''' </summary>
    Friend Property Monday() As Boolean
        Get
            If IsDBNull(CurrentRow(m_strFLD_MONDAY)) = True Then
                Return True
            Else
                Return CBool(CurrentRow(m_strFLD_MONDAY))
            End If
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow(m_strFLD_MONDAY) = Value
        End Set
    End Property

    Friend Property Tuesday() As Boolean
        Get
            If IsDBNull(CurrentRow(m_strFLD_TUESDAY)) = True Then
                Return True
            Else
                Return CBool(CurrentRow(m_strFLD_TUESDAY))
            End If
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow(m_strFLD_TUESDAY) = Value
        End Set
    End Property

    Friend Property Wednesday() As Boolean
        Get
            If IsDBNull(CurrentRow(m_strFLD_WEDNESDAY)) = True Then
                Return True
            Else
                Return CBool(CurrentRow(m_strFLD_WEDNESDAY))
            End If
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow(m_strFLD_WEDNESDAY) = Value
        End Set
    End Property

    Friend Property Thursday() As Boolean
        Get
            If IsDBNull(CurrentRow(m_strFLD_THURSDAY)) = True Then
                Return True
            Else
                Return CBool(CurrentRow(m_strFLD_THURSDAY))
            End If
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow(m_strFLD_THURSDAY) = Value
        End Set
    End Property

    Friend Property Friday() As Boolean
        Get
            If IsDBNull(CurrentRow(m_strFLD_FRIDAY)) = True Then
                Return True
            Else
                Return CBool(CurrentRow(m_strFLD_FRIDAY))
            End If
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow(m_strFLD_FRIDAY) = Value
        End Set
    End Property

    Friend Property Saturday() As Boolean
        Get
            If IsDBNull(CurrentRow(m_strFLD_SATURDAY)) = True Then
                Return True
            Else
                Return CBool(CurrentRow(m_strFLD_SATURDAY))
            End If
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow(m_strFLD_SATURDAY) = Value
        End Set
    End Property

    ''' <summary>
    ''' Same default as the other days: a null column reads as True.
    ''' </summary>
    Friend Property Sunday() As Boolean
        Get
            If IsDBNull(CurrentRow(m_strFLD_SUNDAY)) = True Then
                Return True
            Else
                Return CBool(CurrentRow(m_strFLD_SUNDAY))
            End If
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow(m_strFLD_SUNDAY) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as Inactive, the 0 member.
    ''' </summary>
    Friend Property Status() As JobStatuses
        Get
            If IsDBNull(CurrentRow(m_strFLD_STATUS)) = True Then
                Return JobStatuses.Inactive
            Else
                Return CInt(CurrentRow(m_strFLD_STATUS))
            End If
        End Get
        Set(ByVal Value As JobStatuses)
            CurrentRow(m_strFLD_STATUS) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as None; stored values follow the implicit numbering of PowerOptions.
    ''' </summary>
    Friend Property PowerOption() As PowerOptions
        Get
            If IsDBNull(CurrentRow(m_strFLD_POWER_OPTION)) = True Then
                Return PowerOptions.None
            Else
                Return CInt(CurrentRow(m_strFLD_POWER_OPTION))
            End If
        End Get
        Set(ByVal Value As PowerOptions)
            CurrentRow(m_strFLD_POWER_OPTION) = Value
        End Set
    End Property

    ''' <summary>
    ''' No null check: CInt of DBNull throws. The stored type selects whether the backup or the
    ''' transfer columns apply.
    ''' </summary>
    Friend Property Type() As JobTypes
        Get
            Return CInt(CurrentRow(m_strFLD_TYPE))
        End Get
        Set(ByVal Value As JobTypes)
            CurrentRow(m_strFLD_TYPE) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column gives 0. The value is converted through ToString before CInt, so a stored
    ''' numeric value of any type becomes an Integer.
    ''' </summary>
    Friend Property ParentJobID() As Integer
        Get
            If IsDBNull(CurrentRow(m_strFLD_OWNING_JOB)) = True Then
                Return 0
            Else
                Return CInt(CurrentRow(m_strFLD_OWNING_JOB).ToString)
            End If
        End Get
        Set(ByVal Value As Integer)
            CurrentRow(m_strFLD_OWNING_JOB) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing only when the column is null; a stored 0 still builds BackupJob(0, ...). For
    ''' example, with jo_owning_job = 12, the first call builds BackupJob(12, ...) and later calls
    ''' reuse it until the column changes to another ID.
    ''' </summary>
    Public ReadOnly Property ParentJob() As BackupJob
        Get
            If IsDBNull(CurrentRow(m_strFLD_OWNING_JOB)) = True Then
                Return Nothing ' There is no Owning Job, so the return value is nothing
            End If

            If m_objParentJob Is Nothing OrElse m_objParentJob.ID <> ParentJobID Then
                m_objParentJob = New BackupJob(ParentJobID, IONengine)
            End If

            Return m_objParentJob
        End Get
    End Property

    ''' <summary>
    ''' No null check: CInt of DBNull throws.
    ''' </summary>
    Friend Property VerificationMode() As VerificationModes
        Get
            Return CInt(CurrentRow(m_strFLD_VERIFICATION))
        End Get
        Set(ByVal Value As VerificationModes)
            CurrentRow(m_strFLD_VERIFICATION) = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses DataRow.IsNull, which for this purpose matches the IsDBNull checks used elsewhere; a
    ''' null column reads as None.
    ''' </summary>
    Friend Property PurgeRule() As PurgeRules
        Get
            If CurrentRow.IsNull(m_strFLD_PURGE_RULE) = True Then
                Return PurgeRules.None
            Else
                Return CInt(CurrentRow(m_strFLD_PURGE_RULE))
            End If
        End Get
        Set(ByVal Value As PurgeRules)
            CurrentRow(m_strFLD_PURGE_RULE) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as 0; how the number is used depends on PurgeRule.
    ''' </summary>
    Friend Property PurgeValue() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_PURGE_VALUE) = True Then
                Return 0
            Else
                Return CInt(CurrentRow(m_strFLD_PURGE_VALUE))
            End If
        End Get
        Set(ByVal Value As Integer)
            CurrentRow(m_strFLD_PURGE_VALUE) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column defaults to Monitored, and a stored 0 converts to an unnamed MonitorFlags
    ''' value.
    ''' </summary>
    Friend Property Monitored() As MonitorFlags
        Get
            If CurrentRow.IsNull(m_strFLD_MONITORED) = True Then
                Return MonitorFlags.Monitored ' Default to monitored
            Else
                Return CInt(CurrentRow(m_strFLD_MONITORED))
            End If
        End Get
        Set(ByVal Value As MonitorFlags)
            CurrentRow(m_strFLD_MONITORED) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as an empty string; any other value is returned as its string form.
    ''' </summary>
    Friend Property NamingConvention() As String
        ' This can contain a string of characters that will make up the name of the output file
        Get
            If IsDBNull(CurrentRow(m_strFLD_NAMING_CONVENTION)) = True Then
                Return ""
            Else
                Return CStr(CurrentRow(m_strFLD_NAMING_CONVENTION).ToString)
            End If
        End Get
        Set(ByVal Value As String)
            CurrentRow(m_strFLD_NAMING_CONVENTION) = Value
        End Set
    End Property

    ''' <summary>
    ''' A free-form text column returned and stored unchanged; a null column reads as an empty
    ''' string.
    ''' </summary>
    Friend Property Options() As String
        Get
            If IsDBNull(CurrentRow(m_strFLD_OPTIONS)) = True Then
                Return ""
            Else
                Return CStr(CurrentRow(m_strFLD_OPTIONS))
            End If
        End Get
        Set(ByVal Value As String)
            CurrentRow(m_strFLD_OPTIONS) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as False.
    ''' </summary>
    Friend Property SkipIONFiles() As Boolean
        Get
            If IsDBNull(CurrentRow(m_strFLD_SKIP_ION_FILES)) = True Then
                Return False
            Else
                Return CBool(CurrentRow(m_strFLD_SKIP_ION_FILES))
            End If
        End Get
        Set(ByVal Value As Boolean)
            CurrentRow(m_strFLD_SKIP_ION_FILES) = Value
        End Set
    End Property

    ''' <summary>
    ''' No null check: CStr of DBNull throws, so the column must hold a value before this is read.
    ''' </summary>
    Friend Property Destination() As String
        ' This can represent either the path of the output file of a backup job, or
        '   the path of the external backup source (CD/DVD).
        Get
            Return CStr(CurrentRow(m_strFLD_DESTINATION_PATH))
        End Get
        Set(ByVal Value As String)
            CurrentRow(m_strFLD_DESTINATION_PATH) = Value
        End Set
    End Property

    ''' <summary>
    ''' The column holds hex text produced by the setter below. The getter sets the same key, RC2
    ''' algorithm and hex encoding, then decrypts. If the key, algorithm or encoding ever differ
    ''' between getter and setter, decryption fails.
    ''' </summary>
    Friend Property Password() As String
        Get
            If CurrentRow.IsNull(m_strFLD_PASSWORD) = True Then
                Return ""
            Else
                'Decrypt the stored string and place that value back in the field

                ' Set properties
                Crypto2.Key = "CRYPTO_KEY_PLACEHOLDER"
                Crypto2.EncryptionAlgorithm = Crypto2.Algorithm.RC2
                Crypto2.Encoding = Crypto2.EncodingType.HEX
                ' Set content
                Crypto2.Content = CurrentRow(m_strFLD_PASSWORD).ToString

                ' When decryption fails, the stored text is returned unchanged, so a column that
                ' holds plain text is still readable.
                If Crypto2.DecryptString() = True Then
                    Return Crypto2.Content
                Else
                    Return CurrentRow(m_strFLD_PASSWORD).ToString
                End If
            End If

        End Get
        Set(ByVal Value As String)
            'Encrypt the value and place that value into the storage location
            Crypto2.Key = "CRYPTO_KEY_PLACEHOLDER"
            Crypto2.EncryptionAlgorithm = Crypto2.Algorithm.RC2
            Crypto2.Encoding = Crypto2.EncodingType.HEX

            ' On success the encrypted hex text replaces the column. On failure the column is left
            ' untouched and an exception carrying the crypto error message is thrown.
            If Crypto2.EncryptString(Value) = True Then
                CurrentRow(m_strFLD_PASSWORD) = Crypto2.Content
            Else
                Throw New Exception(Crypto2.CryptoException.Message)
            End If
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as SameAsOriginal.
    ''' </summary>
    Friend Property OutputFileType() As MessageTranslator.OutputFileTypes
        Get
            If CurrentRow.IsNull(m_strFLD_OUTPUT_FILE_TYPE) = True Then
                Return MessageTranslator.OutputFileTypes.SameAsOriginal
            Else
                Return CInt(CurrentRow(m_strFLD_OUTPUT_FILE_TYPE))
            End If
        End Get
        Set(ByVal Value As MessageTranslator.OutputFileTypes)
            CurrentRow(m_strFLD_OUTPUT_FILE_TYPE) = Value
        End Set
    End Property

    ''' <summary>
    ''' No null check: CInt of DBNull throws.
    ''' </summary>
    Friend Property ProcessType() As ProcessTypes
        ' Backup Job only
        Get
            Return CInt(CurrentRow(m_strFLD_PROCESS_TYPE))
        End Get
        Set(ByVal Value As ProcessTypes)
            CurrentRow(m_strFLD_PROCESS_TYPE) = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same jo_backup_type column as TransferType. For a backup job, a stored
    ''' 1 is Full, and that is the value AreThereAnyFullBackups matches.
    ''' </summary>
    Friend Property BackupType() As BackupTypes
        ' Backup Job only
        Get
            Return CInt(CurrentRow(m_strFLD_OPERATION_TYPE)) ' This field doesn't contain the operation type (For Backups, this field will only store Backup types (Full, Incremental, etc..))
        End Get
        Set(ByVal Value As BackupTypes)
            CurrentRow(m_strFLD_OPERATION_TYPE) = Value
        End Set
    End Property

    ''' <summary>
    ''' A null column reads as 0.
    ''' </summary>
    Friend Property DestinationStationID() As Integer
        ' Transfer Job only
        ' Stores the ID of the Destination Station for a Transfer Job
        Get
            If IsDBNull(CurrentRow(m_strFLD_DESTINATION_STATION_ID)) = True Then
                Return 0
            Else
                Return CInt(CurrentRow(m_strFLD_DESTINATION_STATION_ID))
            End If
        End Get
        Set(ByVal Value As Integer)
            CurrentRow(m_strFLD_DESTINATION_STATION_ID) = Value
        End Set
    End Property

    ''' <summary>
    ''' The StoredStations object is created once and then repositioned through SetByID whenever it
    ''' is empty or points at another station. There is no ID guard here, so a DestinationStationID
    ''' of 0 still calls SetByID(0).
    ''' </summary>
    Public ReadOnly Property RemoteStation() As StoredStations
        ' This returns a StoredStations() object based on the Station ID that is stored in the 
        '   Database (DestinationStationID).
        Get
            If m_objDestinationStation Is Nothing Then
                m_objDestinationStation = New StoredStations(IONengine)
            End If

            If m_objDestinationStation.Count = 0 OrElse m_objDestinationStation.ID <> DestinationStationID Then
                m_objDestinationStation.SetByID(DestinationStationID)
            End If

            Return m_objDestinationStation
        End Get
    End Property

    ''' <summary>
    ''' A null column reads as 0. Any stored integer converts to the enum without range checks.
    ''' </summary>
    Friend Property TransferType() As MessageTranslator.TransferTypes
        ' Storage location uses the same field as the BackupType.  But there is never a situation
        '   in which we are backuping up AND uploading the source to a remote station at the same
        '   time.
        Get
            If CurrentRow.IsNull(m_strFLD_OPERATION_TYPE) = True Then
                Return 0
            Else
                Return CInt(CurrentRow(m_strFLD_OPERATION_TYPE))
            End If
        End Get
        Set(ByVal Value As MessageTranslator.TransferTypes)
            CurrentRow(m_strFLD_OPERATION_TYPE) = Value
        End Set
    End Property

    ''' <summary>
    ''' Delegates directly to the base Add.
    ''' </summary>
    Friend Overloads Overrides Sub Add()
        MyBase.Add()
    End Sub

    ''' <summary>
    ''' Builds a new BackupRecords on every call instead of reusing the BackupRecord cache, and
    ''' positions it with SetToMostRecentSuccessfulRun for the current ID.
    ''' </summary>
    Friend Function GetMostRecentSuccessfulBackupRecord() As BackupRecords
        GetMostRecentSuccessfulBackupRecord = New BackupRecords(IONengine)
        GetMostRecentSuccessfulBackupRecord.SetToMostRecentSuccessfulRun(ID)
    End Function

    ''' <summary>
    ''' Shared, so it needs no loaded row; it counts backup jobs whose jo_backup_type is Full. Enum
    ''' values concatenate as numbers, so with intExcludeThisID = 42 the text is "SELECT
    ''' COUNT(jo_id_pk) FROM jobs WHERE jo_type = 1 AND jo_backup_type = 1 AND jo_id_pk &lt;&gt;
    ''' 42". Passing 0 skips the exclusion.
    ''' </summary>
    Friend Shared Function AreThereAnyFullBackups(ByVal rmsIONengine As RemoteStation, Optional ByVal intExcludeThisID As Integer = 0) As Boolean
        Dim strSQL As String
        Dim strResult As String
        Dim objBaseObj As BaseObj

        strSQL = "SELECT COUNT(" & Job.m_strFLD_ID & ") FROM " & Job.m_strTABLE_NAME
        strSQL &= " WHERE " & Job.m_strFLD_TYPE & " = " & Job.JobTypes.Backup
        strSQL &= " AND " & m_strFLD_OPERATION_TYPE & " = " & Job.BackupTypes.Full

        ' Here we are checking for all Full jobs other than this one if we have just added or edited a full backup job.
        If intExcludeThisID <> 0 Then strSQL &= " AND " & Job.m_strFLD_ID & " <> " & intExcludeThisID

        ' A BaseObj with empty table, field list and key serves only to run the scalar query
        ' against the given station.
        objBaseObj = New BaseObj("", "", "", rmsIONengine)
        strResult = objBaseObj.ExecuteScalar(strSQL)

        ' A non-numeric result, such as an empty string, counts as no full backups.
        If IsNumeric(strResult) = True Then
            If CInt(strResult) > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns a Boolean, not a number: True when at least one row has jo_type = 1, and False for
    ''' zero or for a non-numeric result.
    ''' </summary>
    Friend Shared Function GetBackupJobCount(ByVal rmsIONengine As RemoteStation) As Boolean
        Dim strSQL As String
        Dim strResult As String
        Dim objBaseObj As BaseObj

        strSQL = "SELECT COUNT(" & Job.m_strFLD_ID & ") FROM " & Job.m_strTABLE_NAME
        strSQL &= " WHERE " & Job.m_strFLD_TYPE & " = " & Job.JobTypes.Backup

        objBaseObj = New BaseObj("", "", "", rmsIONengine)
        strResult = objBaseObj.ExecuteScalar(strSQL)

        If IsNumeric(strResult) = True Then
            If CInt(strResult) > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Skips the query and returns Success when the requested ID is already loaded and nonzero. For
    ''' example, with job 5 loaded, SetByID(5) reuses DataTable and CurrentRow, while SetByID(0)
    ''' always queries.
    ''' </summary>
    Friend Overloads Overrides Function SetByID(ByVal intID As Integer) As ReturnValue
        Dim strSQL As String = "SELECT " & m_strFIELD_LIST_ALL & " FROM " & m_strTABLE_NAME

        strSQL &= " WHERE " & m_strFLD_ID & " = " & intID

        ' We only need to refill the objects datatable if the new ID passed to this
        '   procedure is different than the present one or if the new ID is 0 (and it was
        '   not before).
        If Me.ID <> intID Or intID = 0 Then        ' This Or statement was added to fix a bug that we ran into; To properly configure a brand new
            Dim dsData As DataSet = ExecuteQuery(strSQL)            '   remote station object, first you must call MyRemoteStation.Configuration.SetToFirstRecord()
            DataTable = dsData.Tables(0)                            '   That seems to cause all other remote station objects to point to the object that
        Else
            Return ReturnValue.Success
        End If                                                      '   was just configured, even if they are other objects set to other records.  
        ' Only the first row becomes current; when no row has the ID, CurrentRow is cleared and
        ' Failed is returned, leaving later property reads to fail.
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

    ''' <summary>
    ''' Loads every job ordered by name and keeps all of them in DataTable; only the first,
    ''' alphabetically, becomes CurrentRow.
    ''' </summary>
    Friend Overloads Overrides Function SetToAll() As ReturnValue
        Dim strSQL As String = "SELECT " & m_strFIELD_LIST_ALL & " FROM " & m_strTABLE_NAME

        strSQL &= " ORDER BY " & m_strFLD_NAME

        Dim dsData As DataSet = ExecuteQuery(strSQL)
        DataTable = dsData.Tables(0)
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

    ''' <summary>
    ''' Same as SetToAll but filtered on jo_type; the enum concatenates as its number, for example
    ''' "WHERE jo_type = 2 ORDER BY jo_name" for Transfer.
    ''' </summary>
    Friend Function SetToAllByType(ByVal enmType As JobTypes) As ReturnValue
        Dim strSQL As String = "SELECT " & m_strFIELD_LIST_ALL & " FROM " & m_strTABLE_NAME
        strSQL &= " WHERE " & m_strFLD_TYPE & " = " & enmType

        strSQL &= " ORDER BY " & m_strFLD_NAME

        Dim dsData As DataSet = ExecuteQuery(strSQL)
        DataTable = dsData.Tables(0)
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

    ''' <summary>
    ''' Uses SELECT * instead of the field list, so columns outside m_strFIELD_LIST_ALL are also
    ''' loaded, in table order and without sorting.
    ''' </summary>
    Friend Overloads Overrides Function SetToAllRaw() As ReturnValue
        Dim strSQL As String = "SELECT * FROM " & m_strTABLE_NAME

        Dim dsData As DataSet = ExecuteQuery(strSQL)
        DataTable = dsData.Tables(0)
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

    ''' <summary>
    ''' Uses the base FieldList rather than the constant list. For (Active, True) the filter reads
    ''' "WHERE jo_run_now = 1 OR (jo_scheduled = True AND jo_status = 1 AND jo_schedule_type
    ''' &lt;&gt; 4)". Run-now jobs are therefore returned even when inactive, and rows with a null
    ''' schedule type fail the &lt;&gt; test under SQL null rules.
    ''' </summary>
    Friend Function SetByStatusAndScheduled(ByVal enmStatus As Job.JobStatuses, ByVal blnScheduled As Boolean) As ReturnValue
        Dim strSQL As String = ""

        strSQL = "SELECT " & Me.FieldList & " FROM " & m_strTABLE_NAME

        strSQL &= " WHERE " & Job.m_strFLD_RUN_NOW & " = 1 OR"
        strSQL &= " (" & m_strFLD_SCHEDULED & " = " & blnScheduled

        strSQL &= " AND " & Job.m_strFLD_STATUS & " = " & enmStatus
        strSQL &= " AND " & Job.m_strFLD_SCHEDULE_TYPE & " <> " & Job.ScheduleTypes.AutoOwner & ")"

        Dim dsData As DataSet = ExecuteQuery(strSQL)
        DataTable = dsData.Tables(0)
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

    ''' <summary>
    ''' Does not read CurrentRow; it checks any job ID passed in, returning True when one or more
    ''' rows name it as owning job and False for zero or a non-numeric count.
    ''' </summary>
    Friend Function DoesJobHaveChildJob(ByVal intJobID As Integer) As Boolean
        Dim strSQL As String = ""
        Dim strResult As String

        strSQL = "SELECT COUNT(" & Me.m_strFLD_ID & ") FROM " & m_strTABLE_NAME
        strSQL &= " WHERE " & Me.m_strFLD_OWNING_JOB & " = " & intJobID.ToString

        strResult = ExecuteScalar(strSQL)
        If IsNumeric(strResult) = False Then
            Return False
        End If

        If CInt(strResult) >= 1 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Deletes straight in the database, so rows already held in DataTable are not updated; it
    ''' returns Success once ExecuteNonQuery returns.
    ''' </summary>
    Friend Function DeleteChildJobs(ByVal intParentJobID As Integer) As ReturnValue
        Dim strSQL As String = "DELETE FROM " & m_strTABLE_NAME

        strSQL &= " WHERE " & m_strFLD_OWNING_JOB & " = " & intParentJobID.ToString

        ExecuteNonQuery(strSQL)
        Return ReturnValue.Success
    End Function

    ''' <summary>
    ''' Passing 0, which is no JobTypes member, leaves out the WHERE clause and deletes every job in
    ''' the table.
    ''' </summary>
    Friend Function DeleteAll(ByVal enmType As JobTypes) As ReturnValue
        Dim strSQL As String = "DELETE FROM " & m_strTABLE_NAME

        If enmType <> 0 Then
            strSQL &= " WHERE " & m_strFLD_TYPE & " = " & enmType
        End If

        ExecuteNonQuery(strSQL)
        Return ReturnValue.Success
    End Function

    ''' <summary>
    ''' Doubling each quote keeps the name inside one SQL string literal; for example, a job named
    ''' Bob's files becomes 'Bob''s files'. When several jobs share a name, the first row returned
    ''' becomes current.
    ''' </summary>
    Friend Function SetByName(ByVal strName As String) As ReturnValue
        Dim strSQL As String = ""

        ' This little bit of code should automatically escape out any single quotes that are fed into the parameter
        '   strName
        If strName.Contains("'") Then
            strName = strName.Replace("'", "''")
        End If

        strSQL = "SELECT " & m_strFIELD_LIST_ALL & " FROM " & m_strTABLE_NAME

        strSQL &= " WHERE " & m_strFLD_NAME & " = '" & strName & "'"

        Dim dsData As DataSet = ExecuteQuery(strSQL)
        DataTable = dsData.Tables(0)
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

    ''' <summary>
    ''' Uses the base FieldList; all child rows stay in DataTable and the first becomes current.
    ''' </summary>
    Friend Function SetByParentJobID(ByVal intParentJobID As Integer) As ReturnValue
        Dim strSQL As String = ""

        strSQL = "SELECT " & Me.FieldList & " FROM " & m_strTABLE_NAME

        strSQL &= " WHERE " & m_strFLD_OWNING_JOB & " = " & intParentJobID

        Dim dsData As DataSet = ExecuteQuery(strSQL)
        DataTable = dsData.Tables(0)
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        Else
            CurrentRow = Nothing
            Return ReturnValue.Failed
        End If
    End Function

    ''' <summary>
    ''' CurrentRow must be set, because its RowState is read here. LastUpdated is stamped on every
    ''' save, CreateDate only while the row is in the Added state.
    ''' </summary>
    Friend Overloads Overrides Function Save() As ReturnValue
        Dim blnNew As Boolean = False
        Me.LastUpdated = Date.Now
        If Me.CurrentRow.RowState = DataRowState.Added Then
            Me.CreateDate = Date.Now
            blnNew = True
        End If

        Save = MyBase.Save()

        ' After a new row is saved, it is reloaded by name so that DataTable and CurrentRow
        ' reflect the stored row, key column included. This relies on the name matching the saved
        ' job; a duplicate name can land on a different row.
        If blnNew = True Then
            Me.SetByName(Name)
        End If
    End Function

    ''' <summary>
    ''' Like GetMostRecentSuccessfulBackupRecord, it builds a fresh BackupRecords on every call,
    ''' here positioned with SetToMostRecentRun for the current ID.
    ''' </summary>
    Friend Function GetMostRecentBackupRecord() As BackupRecords
        GetMostRecentBackupRecord = New BackupRecords(IONengine)
        GetMostRecentBackupRecord.SetToMostRecentRun(ID)
    End Function

End Class
End Namespace
