Option Explicit On 

Imports Dart.PowerTCP.Zip

Namespace ION_Engine
''' <summary>
''' Wraps one row of the backup_records table, where each row records one run of a job. A Set method
''' first loads rows into the base class's DataTable and makes one of them CurrentRow. The
''' properties then read and write columns of that row. Every property assumes CurrentRow is not
''' Nothing, so a Set method must succeed before any of them is used.
''' </summary>
Public Class BackupRecords

    Inherits BaseObj
#Region "Support"
    ''' <summary>
    ''' Stored as integers in bp_status, and the queries below compare against these numbers. If a
    ''' value is added, the display text in GetAllJobOperationsForDisplay and GetPrettyDataView
    ''' needs a matching case, or the new status shows as "Unknown Status" in the first and stays
    ''' empty in the second.
    ''' </summary>
    Enum JobRunStatuses
        InProgress = 1
        Completed = 2
        CompletedWithErrors = 3
        Incomplete = 4
        StoppedByUser = 5
        StoppedByError = 6
    End Enum

#End Region
#Region "Constants"
    ''' <summary>
    ''' The queries below also spell out backup_records and several column names as literals, so
    ''' renaming the table or a column means changing those strings as well as these constants.
    ''' </summary>
    Private Const m_strTABLE_NAME As String = "backup_records"
    Private Const m_strFLD_ID As String = "bp_id_pk"
    Private Const m_strFLD_JOB_ID As String = "bp_job_id_fk"
    Private Const m_strFLD_START As String = "bp_start"
    Private Const m_strFLD_END As String = "bp_end"
    Private Const m_strFLD_STATUS As String = "bp_status"
    Private Const m_strFLD_STARTED_BY As String = "bp_started_by"
    Private Const m_strFLD_DESTINATION As String = "bp_destination"
    Private Const m_strFLD_PURGE_DATE As String = "bp_purge_date"
    Private Const m_strFLD_MESSAGE As String = "bp_message"
    Private Const m_strFLD_TOTAL_FILES As String = "bp_total_files"
    Private Const m_strFLD_TOTAL_BYTES As String = "bp_total_bytes"
    Private Const m_strFLD_ACTUAL_BYTES As String = "bp_actual_bytes"

    Private Const m_strFLD_JOB_NAME As String = "bp_job_name"
    Private Const m_strFLD_JOB_TYPE As String = "bp_job_type"
    Private Const m_strFLD_BACKUP_TYPE As String = "bp_backup_type"

    Private Const m_strFLD_FILES_PROCESSED As String = "bp_files_processed"
    Private Const m_strFLD_FILES_SKIPPED As String = "bp_files_skipped"
    Private Const m_strFLD_ERRORS As String = "bp_errors"
    Private Const m_strFLD_BYTES_PROCESSED As String = "bp_bytes_processed"
    Private Const m_strFLD_COMPRESSED_BYTES As String = "bp_compressed_bytes"
    Private Const m_strFLD_PARENT_JOB_ID As String = "bp_parent_job_id"
    Private Const m_strFLD_PARENT_JOB_NAME As String = "bp_parent_job_name"
    Private Const m_strFLD_PARENT_BACKUP_PATH As String = "bp_parent_backup_path"
    Private Const m_strFLD_VERIFIED_FILES As String = "bp_verified_files"
    Private Const m_strFLD_VERIFICATION_FAILURES As String = "bp_verification_failures"
    Private Const m_strFLD_VERIFIED_BYTES As String = "bp_verified_bytes"
    Private Const m_strFLD_EXCHANGE_PROCESSED As String = "bp_exchange_processed"
    Private Const m_strFLD_SQL_PROCESSED As String = "bp_sql_processed"
    Private Const m_strFLD_DESTINATION_STATION_ID As String = "bp_destination_station_id"
    Private Const m_strFLD_ENCRYPTION As String = "bp_encryption"
    Private Const m_strFLD_COMPRESSION As String = "bp_compression"
    Private Const m_strFLD_OUTPUT_TYPE As String = "bp_output_type"
    Private Const m_strFLD_PASSWORD As String = "bp_password"
    ''' <summary>
    ''' Column list used by every full-row SELECT and handed to the base class. Its order differs
    ''' from the declaration order above, and code here reads columns by name only. A new column has
    ''' to be declared and also appended here, or it never loads.
    ''' </summary>
    Private Const m_strFIELD_LIST As String = m_strFLD_ID & ", " & _
                                              m_strFLD_JOB_ID & ", " & _
                                              m_strFLD_START & ", " & _
                                              m_strFLD_END & ", " & _
                                              m_strFLD_STATUS & ", " & _
                                              m_strFLD_STARTED_BY & ", " & _
                                              m_strFLD_DESTINATION & ", " & _
                                              m_strFLD_PURGE_DATE & ", " & _
                                              m_strFLD_MESSAGE & ", " & _
                                              m_strFLD_TOTAL_FILES & ", " & _
                                              m_strFLD_TOTAL_BYTES & ", " & _
                                              m_strFLD_BACKUP_TYPE & ", " & _
                                              m_strFLD_BYTES_PROCESSED & ", " & _
                                              m_strFLD_COMPRESSED_BYTES & ", " & _
                                              m_strFLD_COMPRESSION & ", " & _
                                              m_strFLD_DESTINATION_STATION_ID & ", " & _
                                              m_strFLD_ENCRYPTION & ", " & _
                                              m_strFLD_ERRORS & ", " & _
                                              m_strFLD_EXCHANGE_PROCESSED & ", " & _
                                              m_strFLD_FILES_PROCESSED & ", " & _
                                              m_strFLD_FILES_SKIPPED & ", " & _
                                              m_strFLD_JOB_NAME & ", " & _
                                              m_strFLD_JOB_TYPE & ", " & _
                                              m_strFLD_OUTPUT_TYPE & ", " & _
                                              m_strFLD_PARENT_BACKUP_PATH & ", " & _
                                              m_strFLD_PARENT_JOB_ID & ", " & _
                                              m_strFLD_PARENT_JOB_NAME & ", " & _
                                              m_strFLD_SQL_PROCESSED & ", " & _
                                              m_strFLD_VERIFICATION_FAILURES & ", " & _
                                              m_strFLD_VERIFIED_FILES & ", " & _
                                              m_strFLD_VERIFIED_BYTES & ", " & _
                                              m_strFLD_PASSWORD & ", " & _
                                               m_strFLD_ACTUAL_BYTES


#End Region
#Region "Constructors"
    ''' <summary>
    ''' Loads the newest run of the job at once through SetByJobID; if the job has no runs,
    ''' CurrentRow is left Nothing.
    ''' </summary>
    Friend Sub New(ByVal intJobID As Integer, ByVal rmsIONengine As RemoteStation)
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
        SetByJobID(intJobID)
    End Sub
    ''' <summary>
    ''' Same as the constructor above, except that no RemoteStation is passed to the base class.
    ''' </summary>
    Friend Sub New(ByVal intJobID As Integer)
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID)
        SetByJobID(intJobID)
    End Sub
    ''' <summary>
    ''' Creates an empty record bound to the given station; a Set method must be called before any
    ''' property is read.
    ''' </summary>
    Friend Sub New(ByVal rmsIONengine As RemoteStation)
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID, rmsIONengine)
    End Sub
    Friend Sub New()
        MyBase.New(m_strTABLE_NAME, m_strFIELD_LIST, m_strFLD_ID)
    End Sub
#End Region
#Region "Properties"
    ''' <summary>
    ''' Has no null guard, so the column must hold a value; the same holds for StartTime, StartedBy,
    ''' Destination, Status, JobType, BackupType and JobName, because converting DBNull to these
    ''' types throws.
    ''' </summary>
    Friend Property JobID() As Integer
        Get
            Return CurrentRow.Item(m_strFLD_JOB_ID)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_JOB_ID) = Value
        End Set
    End Property
#Region "Start Time"
    Friend Property StartTime() As Date
        Get
            Return CurrentRow.Item(m_strFLD_START)
        End Get
        Set(ByVal Value As Date)
            CurrentRow.Item(m_strFLD_START) = Value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' A null end (for example, a run still in progress) comes back as the fixed date 12/31/1899
    ''' rather than an error, so callers compare against that date instead of checking for null.
    ''' </summary>
    Friend Property EndTime() As Date
        Get
            If CurrentRow.IsNull(m_strFLD_END) Then
                Return CDate(#12/31/1899#)
            End If
            Return CurrentRow.Item(m_strFLD_END)
        End Get
        Set(ByVal Value As Date)
            CurrentRow.Item(m_strFLD_END) = Value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same 12/31/1899 value as EndTime when the run has no purge date; SetToNotPurged
    ''' finds these rows with a null test in SQL instead.
    ''' </summary>
    Friend Property PurgeDate() As Date
        Get
            If CurrentRow.IsNull(m_strFLD_PURGE_DATE) Then
                Return CDate(#12/31/1899#)
            End If
            Return CurrentRow.Item(m_strFLD_PURGE_DATE)
        End Get
        Set(ByVal Value As Date)
            CurrentRow.Item(m_strFLD_PURGE_DATE) = Value
        End Set
    End Property
    ''' <summary>
    ''' Every count and byte getter from here on returns 0 for a null column, so totals can be
    ''' summed without null checks.
    ''' </summary>
    Friend Property TotalFiles() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_TOTAL_FILES) Then
                Return 0
            End If
            Return CurrentRow.Item(m_strFLD_TOTAL_FILES)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_TOTAL_FILES) = Value
        End Set
    End Property
    Friend Property TotalBytes() As Long
        Get
            If CurrentRow.IsNull(m_strFLD_TOTAL_BYTES) Then
                Return 0
            End If
            Return CurrentRow.Item(m_strFLD_TOTAL_BYTES)
        End Get
        Set(ByVal Value As Long)
            CurrentRow.Item(m_strFLD_TOTAL_BYTES) = Value
        End Set
    End Property
   

        ''' <summary>
        ''' Same null-to-0 rule; a record that never had this column written reads as 0 bytes.
        ''' </summary>
        Friend Property ActualBytes() As Long
        Get
            If CurrentRow.IsNull(m_strFLD_ACTUAL_BYTES) Then
                Return 0
            End If
            Return CurrentRow.Item(m_strFLD_ACTUAL_BYTES)
        End Get
        Set(ByVal Value As Long)
            CurrentRow.Item(m_strFLD_ACTUAL_BYTES) = Value
        End Set
    End Property
    Friend Property StartedBy() As String
        Get
            Return CurrentRow.Item(m_strFLD_STARTED_BY)
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item(m_strFLD_STARTED_BY) = Value
        End Set
    End Property
    Friend Property Destination() As String
        Get
            Return CurrentRow.Item(m_strFLD_DESTINATION)
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item(m_strFLD_DESTINATION) = Value
        End Set
    End Property
    ''' <summary>
    ''' A null message reads as an empty string, and ToString turns any stored value into text.
    ''' </summary>
    Friend Property Message() As String
        Get
            If CurrentRow.IsNull(m_strFLD_MESSAGE) Then
                Return ""
            End If
            Return CurrentRow.Item(m_strFLD_MESSAGE).ToString
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item(m_strFLD_MESSAGE) = Value
        End Set
    End Property
    ''' <summary>
    ''' The stored integer converts straight into the enum, so a number outside JobRunStatuses comes
    ''' back as an unnamed enum value rather than an error.
    ''' </summary>
    Friend Property Status() As JobRunStatuses
        Get
            Return CurrentRow.Item(m_strFLD_STATUS)
        End Get
        Set(ByVal Value As JobRunStatuses)
            CurrentRow.Item(m_strFLD_STATUS) = Value
        End Set
    End Property
    ''' <summary>
    ''' Stored as the integer value of Job.JobTypes; null is not handled.
    ''' </summary>
    Friend Property JobType() As Job.JobTypes
        Get
            Return CurrentRow.Item(m_strFLD_JOB_TYPE)
        End Get
        Set(ByVal Value As Job.JobTypes)
            CurrentRow.Item(m_strFLD_JOB_TYPE) = Value
        End Set
    End Property
    Friend Property BackupType() As Job.BackupTypes
        Get
            Return CurrentRow.Item(m_strFLD_BACKUP_TYPE)
        End Get
        Set(ByVal Value As Job.BackupTypes)
            CurrentRow.Item(m_strFLD_BACKUP_TYPE) = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the same bp_backup_type column as BackupType, so setting one changes what
    ''' the other returns; the stored integer is read under whichever enum the caller uses.
    ''' </summary>
    Friend Property TransferType() As MessageTranslator.TransferTypes
        Get
            Return CurrentRow.Item(m_strFLD_BACKUP_TYPE)
        End Get
        Set(ByVal Value As MessageTranslator.TransferTypes)
            CurrentRow.Item(m_strFLD_BACKUP_TYPE) = Value
        End Set
    End Property
    ''' <summary>
    ''' Null-to-0 getter; ExchangeProcessed, SQLProcessed, VerifiedFiles and the other counters
    ''' below follow the same pattern.
    ''' </summary>
    Friend Property FilesProcessed() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_FILES_PROCESSED) Then
                Return 0
            End If
            Return CurrentRow.Item(m_strFLD_FILES_PROCESSED)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_FILES_PROCESSED) = Value
        End Set
    End Property
    Friend Property FilesSkipped() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_FILES_SKIPPED) Then
                Return 0
            End If
            Return CurrentRow.Item(m_strFLD_FILES_SKIPPED)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_FILES_SKIPPED) = Value
        End Set
    End Property
    Friend Property Errors() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_ERRORS) Then
                Return 0
            End If
            Return CurrentRow.Item(m_strFLD_ERRORS)
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_ERRORS) = Value
        End Set
    End Property
    Friend Property BytesProcessed() As Long
        Get
            If CurrentRow.IsNull(m_strFLD_BYTES_PROCESSED) Then
                Return 0
            End If
            Return CurrentRow.Item(m_strFLD_BYTES_PROCESSED)
        End Get
        Set(ByVal Value As Long)
            CurrentRow.Item(m_strFLD_BYTES_PROCESSED) = Value
        End Set
    End Property
    Friend Property CompressedProcessed() As Long
        Get
            If CurrentRow.IsNull(m_strFLD_COMPRESSED_BYTES) Then
                Return 0
            End If
            Return CurrentRow.Item(m_strFLD_COMPRESSED_BYTES)
        End Get
        Set(ByVal Value As Long)
            CurrentRow.Item(m_strFLD_COMPRESSED_BYTES) = Value
        End Set
    End Property
    ''' <summary>
    ''' Uses If/Else where the getters above use an early return; the effect is the same, with null
    ''' giving 0.
    ''' </summary>
    Friend Property VerifiedFiles() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_VERIFIED_FILES) Then
                Return 0
            Else
                Return CurrentRow.Item(m_strFLD_VERIFIED_FILES)
            End If
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_VERIFIED_FILES) = Value
        End Set
    End Property
    Friend Property VerificationFailures() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_VERIFICATION_FAILURES) Then
                Return 0
            Else
                Return CurrentRow.Item(m_strFLD_VERIFICATION_FAILURES)
            End If
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_VERIFICATION_FAILURES) = Value
        End Set
    End Property
    Friend Property VerifiedBytes() As Long
        Get
            If CurrentRow.IsNull(m_strFLD_VERIFIED_BYTES) Then
                Return 0
            Else
                Return CurrentRow.Item(m_strFLD_VERIFIED_BYTES)
            End If
        End Get
        Set(ByVal Value As Long)
            CurrentRow.Item(m_strFLD_VERIFIED_BYTES) = Value
        End Set
    End Property
    Friend Property ExchangeProcessed() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_EXCHANGE_PROCESSED) Then
                Return 0
            Else
                Return CurrentRow.Item(m_strFLD_EXCHANGE_PROCESSED)
            End If
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_EXCHANGE_PROCESSED) = Value
        End Set
    End Property
    Friend Property SQLProcessed() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_SQL_PROCESSED) Then
                Return 0
            Else
                Return CurrentRow.Item(m_strFLD_SQL_PROCESSED)
            End If
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_SQL_PROCESSED) = Value
        End Set
    End Property
    ''' <summary>
    ''' A null station comes back as 0, so callers cannot tell a stored 0 from a missing value.
    ''' </summary>
    Friend Property DestinationStationID() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_DESTINATION_STATION_ID) Then
                Return 0
            Else
                Return CurrentRow.Item(m_strFLD_DESTINATION_STATION_ID)
            End If
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_DESTINATION_STATION_ID) = Value
        End Set
    End Property
    ''' <summary>
    ''' A null column comes back as the enum value 0 of the Zip library's Encryption type.
    ''' </summary>
    Friend Property Encryption() As Dart.PowerTCP.Zip.Encryption
        Get
            If CurrentRow.IsNull(m_strFLD_ENCRYPTION) Then
                Return CType(0, Dart.PowerTCP.Zip.Encryption)
            Else
                Return CurrentRow.Item(m_strFLD_ENCRYPTION)
            End If
        End Get
        Set(ByVal Value As Dart.PowerTCP.Zip.Encryption)
            CurrentRow.Item(m_strFLD_ENCRYPTION) = Value
        End Set
    End Property
    ''' <summary>
    ''' The column holds text encrypted by the setter below. A null column reads as an empty string,
    ''' without touching Crypto2.
    ''' </summary>
    Friend Property Password() As String
        Get
            If IsDBNull(CurrentRow.Item(m_strFLD_PASSWORD)) Then
                Return ""
            End If
            ' The key is built from the job name and id. For example, JobName "Nightly" with JobID
            ' 12 gives "Nightly@@@12". Changing either value after a password was stored changes
            ' the key, so the stored text no longer decrypts with it.
            Crypto2.Key = JobName & "@@@" & JobID
            Crypto2.EncryptionAlgorithm = Crypto2.Algorithm.RC2
            Crypto2.Encoding = Crypto2.EncodingType.HEX
            Crypto2.Content = CurrentRow.Item(m_strFLD_PASSWORD).ToString
            ' If decryption fails, for instance because the key changed or the column holds plain
            ' text, the raw stored value is returned instead of raising an error.
            If Crypto2.DecryptString = True Then
                Return Crypto2.Content
            Else
                Return CurrentRow.Item(m_strFLD_PASSWORD).ToString
            End If
        End Get
        Set(ByVal Value As String)
            ' Builds the same key as the getter, so JobName and JobID must already be set on the
            ' row before Password is assigned. A null JobName throws here, and a later change to
            ' either value leaves the stored text unreadable by the getter.
            Crypto2.Key = JobName & "@@@" & JobID
            Crypto2.EncryptionAlgorithm = Crypto2.Algorithm.RC2
            Crypto2.Encoding = Crypto2.EncodingType.HEX
            ' On success Crypto2.Content holds the HEX-encoded result, which is what goes into the
            ' column; on failure the row is left unchanged and the crypto error message is
            ' rethrown.
            If Crypto2.EncryptString(Value) Then
                CurrentRow.Item(m_strFLD_PASSWORD) = Crypto2.Content
            Else
                Throw New Exception(Crypto2.CryptoException.Message)
            End If
        End Set
    End Property
    ''' <summary>
    ''' A null column comes back as the CompressionLevel with value 1 rather than a null.
    ''' </summary>
    Friend Property Compression() As Dart.PowerTCP.Zip.CompressionLevel
        Get
            If CurrentRow.IsNull(m_strFLD_COMPRESSION) Then
                Return CType(1, CompressionLevel)
            Else
                Return CurrentRow.Item(m_strFLD_COMPRESSION)
            End If
        End Get
        Set(ByVal Value As CompressionLevel)
            CurrentRow.Item(m_strFLD_COMPRESSION) = Value
        End Set
    End Property
    ''' <summary>
    ''' A null column means the output keeps the original file type.
    ''' </summary>
    Friend Property OutputType() As MessageTranslator.OutputFileTypes
        Get
            If CurrentRow.IsNull(m_strFLD_OUTPUT_TYPE) Then
                Return CType(MessageTranslator.OutputFileTypes.SameAsOriginal, MessageTranslator.OutputFileTypes)
            Else
                Return CurrentRow.Item(m_strFLD_OUTPUT_TYPE)
            End If
        End Get
        Set(ByVal Value As MessageTranslator.OutputFileTypes)
            CurrentRow.Item(m_strFLD_OUTPUT_TYPE) = Value
        End Set
    End Property
    Friend Property ParentJobID() As Integer
        Get
            If CurrentRow.IsNull(m_strFLD_PARENT_JOB_ID) Then
                Return 0
            Else
                Return CurrentRow.Item(m_strFLD_PARENT_JOB_ID)
            End If
        End Get
        Set(ByVal Value As Integer)
            CurrentRow.Item(m_strFLD_PARENT_JOB_ID) = Value
        End Set
    End Property
    ''' <summary>
    ''' Part of the Password key, so it needs a value before Password is read or written.
    ''' </summary>
    Friend Property JobName() As String
        Get
            Return CurrentRow.Item(m_strFLD_JOB_NAME)
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item(m_strFLD_JOB_NAME) = Value
        End Set
    End Property
    Friend Property ParentJobName() As String
        Get
            If CurrentRow.IsNull(m_strFLD_PARENT_JOB_NAME) Then
                Return ""
            Else
                Return CurrentRow.Item(m_strFLD_PARENT_JOB_NAME)
            End If
        End Get
        Set(ByVal Value As String)
            CurrentRow.Item(m_strFLD_PARENT_JOB_NAME) = Value
        End Set
    End Property
    ''' <summary>
    ''' Empty and null are treated as the same value in both directions: the getter maps null to "",
    ''' and the setter stores "" as DBNull.
    ''' </summary>
    Friend Property ParentBackupPath() As String
        Get
            If CurrentRow.IsNull(m_strFLD_PARENT_BACKUP_PATH) Then
                Return ""
            Else
                Return CurrentRow.Item(m_strFLD_PARENT_BACKUP_PATH)
            End If
        End Get
        Set(ByVal Value As String)
            ' Writing DBNull here keeps an empty path stored as null, which is what the getter's
            ' IsNull test expects.
            If Value = "" Then
                CurrentRow.Item(m_strFLD_PARENT_BACKUP_PATH) = System.DBNull.Value
            Else
                CurrentRow.Item(m_strFLD_PARENT_BACKUP_PATH) = Value
            End If
        End Set
    End Property
#End Region
#Region "Methods"
#Region "Set"
    ''' <summary>
    ''' Loads only the latest run of the job whose status is Completed. Runs with the status
    ''' CompletedWithErrors or any other status are skipped.
    ''' </summary>
    Friend Function SetToMostRecentSuccessfulRun(ByVal intJobID As Integer) As ReturnValue
        Dim dstDataSet As DataSet
        Dim strQuery As String = ""

        ' The ORDER BY on bp_start DESC together with TOP 1 picks the newest matching row; without
        ' the ordering, TOP 1 could return any matching run.
        strQuery = "SELECT TOP 1 " & m_strFIELD_LIST & " FROM backup_records"
        strQuery &= " WHERE bp_job_id_fk = " & intJobID
        strQuery &= " AND bp_status = " & JobRunStatuses.Completed
        strQuery &= " ORDER BY bp_start DESC"
        dstDataSet = ExecuteQuery(strQuery)
        DataTable = dstDataSet.Tables(0)
        ' All the Set methods follow this pattern: they replace the base DataTable with the query
        ' result and point CurrentRow at its first row.
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        End If
        ' Clearing CurrentRow on Failed means any property read afterwards throws, so callers must
        ' check the ReturnValue first.
        CurrentRow = Nothing
        Return ReturnValue.Failed
    End Function


    ''' <summary>
    ''' Loads every run of the job, newest first, and makes the newest current. The other runs stay
    ''' in DataTable, where the base class can reach them.
    ''' </summary>
    Friend Function SetByJobID(ByVal intJobID As Integer) As ReturnValue
        Dim dstDataSet As DataSet
        Dim strQuery As String = ""

        ' Unlike SetToMostRecentRun, there is no TOP 1, so the whole history of the job is
        ' fetched.
        strQuery = "SELECT " & m_strFIELD_LIST & " FROM backup_records"
        strQuery &= " WHERE bp_job_id_fk = " & intJobID
        strQuery &= " ORDER BY bp_start DESC"
        dstDataSet = ExecuteQuery(strQuery)
        DataTable = dstDataSet.Tables(0)
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        End If
        CurrentRow = Nothing
        Return ReturnValue.Failed
    End Function

    ''' <summary>
    ''' Loads the job's runs that have no purge date and started before the cutoff date. The query
    ''' has no ORDER BY, so the database decides which row comes first and becomes current.
    ''' </summary>
    Friend Function SetToNotPurged(ByVal dteLineDate As Date, ByVal intJobID As Integer) As ReturnValue

        Dim dstDataSet As DataSet
        Dim strQuery As String = ""

        strQuery = "SELECT " & m_strFIELD_LIST & " FROM backup_records"
        strQuery &= " WHERE bp_job_id_fk = " & intJobID
        strQuery &= " AND bp_purge_date is null"
        ' The cutoff is exclusive, and the date is written into the SQL text by ToJetDateLiteral.
        strQuery &= " AND bp_start < " & ToJetDateLiteral(dteLineDate)
        dstDataSet = ExecuteQuery(strQuery)
        DataTable = dstDataSet.Tables(0)
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        End If
        CurrentRow = Nothing
        Return ReturnValue.Failed
    End Function
    ''' <summary>
    ''' Uses tomorrow as the cutoff, so every unpurged run that started up to now, including
    ''' today's, is matched.
    ''' </summary>
    Friend Function SetToNotPurged(ByVal intJobID As Integer) As ReturnValue
        Return SetToNotPurged(Date.Now.AddDays(1), intJobID)
    End Function

    ''' <summary>
    ''' Loads the newest run of the job whatever its status, including runs still in progress or
    ''' stopped.
    ''' </summary>
    Friend Function SetToMostRecentRun(ByVal intJobID As Integer) As ReturnValue
        Dim dstDataSet As DataSet
        Dim strQuery As String = ""

        strQuery = "SELECT TOP 1 " & m_strFIELD_LIST & " FROM backup_records"
        strQuery &= " WHERE bp_job_id_fk = " & intJobID
        strQuery &= " ORDER BY bp_start DESC"
        dstDataSet = ExecuteQuery(strQuery)
        DataTable = dstDataSet.Tables(0)
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        End If
        CurrentRow = Nothing
        Return ReturnValue.Failed
    End Function
    ''' <summary>
    ''' Builds a read-only listing of all runs of all jobs, newest first, with friendly column
    ''' names. The numeric status is replaced by a text Status column. Unlike the Set methods, it
    ''' uses a local table and leaves DataTable and CurrentRow as they were.
    ''' </summary>
    Friend Function GetAllJobOperationsForDisplay() As DataView
        Dim dstDataSet As DataSet, dtblTable As DataTable, dvwView As DataView
        Dim strQuery As String = ""

        strQuery = "SELECT " & m_strFLD_ID & " as [ID], " & _
                               m_strFLD_JOB_ID & " as [Job ID], " & _
                               m_strFLD_JOB_NAME & " as [Job Name]"
        strQuery &= ", " & m_strFLD_START & " as [Start Time], " & _
                               m_strFLD_END & " as [End Time], " & _
                               m_strFLD_DESTINATION & " as [Location],"
        strQuery &= m_strFLD_PURGE_DATE & " as [Date Purged], " & m_strFLD_STATUS
        strQuery &= " FROM backup_records"

        strQuery &= " ORDER BY bp_start DESC"
        dstDataSet = ExecuteQuery(strQuery)
        dtblTable = dstDataSet.Tables(0)
        ' The new Status column holds text; the numeric bp_status column is still needed for the
        ' loop below and is removed afterwards.
        dtblTable.Columns.Add("Status")
        ' Ordinal 2 puts Status third, after ID and Job ID and ahead of Job Name.
        dtblTable.Columns("Status").SetOrdinal(2)
        For Each drwDataRow As DataRow In dtblTable.Rows
            ' A null bp_status cannot convert to Integer and throws. For example, 3 gives
            ' "Completed with Errors", 2 gives "Completed" through the enum name, and 9 falls to
            ' Case Else.
            Select Case CType(drwDataRow.Item(m_strFLD_STATUS), Integer)
                Case BackupRecords.JobRunStatuses.Completed
                    drwDataRow.Item("Status") = BackupRecords.JobRunStatuses.Completed.ToString()
                Case BackupRecords.JobRunStatuses.CompletedWithErrors
                    drwDataRow.Item("Status") = "Completed with Errors"
                Case BackupRecords.JobRunStatuses.Incomplete
                    drwDataRow.Item("Status") = BackupRecords.JobRunStatuses.Incomplete.ToString()
                Case BackupRecords.JobRunStatuses.InProgress
                    drwDataRow.Item("Status") = "In Progress"
                Case BackupRecords.JobRunStatuses.StoppedByError
                    drwDataRow.Item("Status") = "Stopped By Error"
                Case BackupRecords.JobRunStatuses.StoppedByUser
                    drwDataRow.Item("Status") = "Stopped By User"
                Case Else
                    drwDataRow.Item("Status") = "Unknown Status"
            End Select
        Next
        ' The raw status is dropped only after every row has its text, so the view shows only the
        ' readable Status column.
        dtblTable.Columns.Remove(m_strFLD_STATUS)
        dvwView = New DataView(dtblTable)
        Return dvwView
    End Function
    ''' <summary>
    ''' Matches runs of any job with the given status, in no set order, and makes the first one
    ''' current.
    ''' </summary>
    Friend Function SetByStatus(ByVal enmStatus As JobRunStatuses) As ReturnValue
        Dim dstDataSet As DataSet
        Dim strQuery As String = ""

        strQuery = "SELECT " & m_strFIELD_LIST & " FROM backup_records"
        strQuery &= " WHERE bp_status = " & enmStatus
        dstDataSet = ExecuteQuery(strQuery)
        DataTable = dstDataSet.Tables(0)
        If DataTable.Rows.Count > 0 Then
            CurrentRow = DataTable.Rows(0)
            Return ReturnValue.Success
        End If
        CurrentRow = Nothing
        Return ReturnValue.Failed
    End Function
    ''' <summary>
    ''' Moves every run that is still marked InProgress to the given status in one UPDATE and
    ''' returns the number of rows changed. For example, two runs left in progress give 2.
    ''' CurrentRow and DataTable are not touched, so a record already loaded keeps its old status.
    ''' </summary>
    Friend Function UpdateAllInProgressOperationStatuses(ByVal enmUpdateStatusTo As JobRunStatuses) As Integer
        Dim intAffectedRows As Integer
        Dim strQuery As String = ""
        strQuery = "UPDATE backup_records"
        strQuery &= " SET bp_status = " & enmUpdateStatusTo
        strQuery &= " WHERE bp_status = " & JobRunStatuses.InProgress

        intAffectedRows = ExecuteNonQuery(strQuery)
        Return intAffectedRows
    End Function
    ''' <summary>
    ''' Loads records from an XML file into a new DataSet and uses its first table as DataTable.
    ''' Rows are not re-read from the database.
    ''' </summary>
    Friend Function SetFromFile(ByVal strPath As String) As ReturnValue
        Dim dstDataSet As DataSet
        dstDataSet = New DataSet
        dstDataSet.ReadXml(strPath)
        DataTable = dstDataSet.Tables(0)
        ' Only when the table has rows is the base class's position set to 0; an empty table
        ' leaves the position as it was.
        If DataTable Is Nothing = False Then
            If DataTable.Rows.Count > 0 Then
                CurrentRowPosition = 0
            End If
        End If
        ' Returns Success even when the file gives no rows, so callers cannot use the return value
        ' to detect an empty file.
        Return ReturnValue.Success
    End Function
#End Region
#Region "Get"
    ''' <summary>
    ''' Produces a display view of the rows already loaded, with readable column names and a text
    ''' Status filled from the numeric status.
    ''' </summary>
    Friend Function GetPrettyDataView() As DataView
        Dim dvwView As DataView
        ' Works on a copy, because MakeDataTableColumnsReadable renames columns in place; renaming
        ' the bound DataTable itself would break the properties, which look columns up by their
        ' database names.
        Dim dtblTable As DataTable = DataTable.Copy()
        dtblTable = MakeDataTableColumnsReadable(dtblTable)

        For Each drwDataRow As DataRow In dtblTable.Rows
            ' Goes through ToString before converting, so a null status becomes an empty string,
            ' which fails to convert; every loaded row must carry a status. There is no Case Else,
            ' so a number outside the enum leaves Status empty.
            Select Case CType(drwDataRow.Item("StatusValue").ToString(), Integer)
                Case BackupRecords.JobRunStatuses.Completed
                    drwDataRow.Item("Status") = "Completed"
                Case BackupRecords.JobRunStatuses.CompletedWithErrors
                    drwDataRow.Item("Status") = "Completed with Errors"
                Case BackupRecords.JobRunStatuses.Incomplete
                    drwDataRow.Item("Status") = "Incomplete"
                Case BackupRecords.JobRunStatuses.InProgress
                    drwDataRow.Item("Status") = "In Progress"
                Case BackupRecords.JobRunStatuses.StoppedByError
                    drwDataRow.Item("Status") = "Stopped by Error"
                Case BackupRecords.JobRunStatuses.StoppedByUser
                    drwDataRow.Item("Status") = "Stopped by User"
            End Select
        Next
        dvwView = New DataView(dtblTable)
        Return dvwView
    End Function
#End Region
    ''' <summary>
    ''' Changes the passed table in place and returns that same table. Calling it twice on one table
    ''' fails, because the old column names are gone after the first call.
    ''' </summary>
    Private Function MakeDataTableColumnsReadable(ByVal dt As DataTable) As DataTable
        dt.Columns(m_strFLD_ID).ColumnName() = "ID"
        dt.Columns(m_strFLD_JOB_ID).ColumnName() = "Job ID"
        dt.Columns(m_strFLD_DESTINATION).ColumnName() = "Location"
        dt.Columns(m_strFLD_START).ColumnName() = "Start Time"
        dt.Columns(m_strFLD_END).ColumnName() = "End Time"
        dt.Columns(m_strFLD_PURGE_DATE).ColumnName() = "Purge Date"
        dt.Columns(m_strFLD_STARTED_BY).ColumnName() = "Started By"
        dt.Columns(m_strFLD_MESSAGE).ColumnName() = "Message"
        dt.Columns(m_strFLD_STATUS).ColumnName() = "StatusValue"
        ' Added empty; GetPrettyDataView fills it row by row from StatusValue.
        dt.Columns.Add("Status", GetType(String))
        Return dt
    End Function
#End Region
End Class
End Namespace
