' Runs one backup job from start to finish. It gathers the files to back up, or, for incremental
' and differential runs, merges them against an earlier file index. It copies or zips each file,
' backs up SQL Server databases through SQL-DMO and Exchange storage groups through ntbackup, can
' compare every copy byte by byte, and then writes the run record and purges old runs. StartJob,
' called directly or on the thread StartJobAsync creates, builds the BackupRecords row and the
' three index objects, then calls PerformBackup, which runs the stages in a fixed order. The class
' handles most of its own events: the Handles Me handlers update the counters in
' m_objBackupRecord, write to the current row of an index and send client and server messages. The
' record and indexes must therefore exist before any of those events fires.
Option Strict On
Imports System.IO
Imports System.Threading
Imports Dart.PowerTCP.Zip
Imports Microsoft.Win32

Namespace ION_Engine
Public Class BackupProcess
    Inherits JobProcess

    ''' <summary>
    ''' Most of these events are both raised and handled inside this class. Each Handles Me handler
    ''' below turns one event into counter changes on m_objBackupRecord, field writes on the current
    ''' row of an index, and a client or server message. Outside subscribers receive the same raise
    ''' as well.
    ''' </summary>
    Friend Event BackupCompleted(ByVal objJob As BackupJob, ByVal objBackupRecord As BackupRecords)
    Friend Event BackupPaused()
    Friend Event BackupResumed()
    Friend Event BackupStarted(ByVal objJob As BackupJob, ByVal objBackupRecord As BackupRecords)
    Friend Event BackupStoppedByError(ByVal objJob As BackupJob, ByRef objBackupRecord As BackupRecords, ByVal ex As Exception)
    Friend Event BackupStoppedByUser(ByVal objJob As BackupJob, ByVal objBackupRecord As BackupRecords)
    Friend Event BurnProgress(ByVal intPercent As Integer, ByVal intTime As Integer)
    Friend Event ByteComparisonComplete(ByVal lngProcessingMilliseconds As Long, ByVal strFile As String)
    Friend Event ByteComparisonProgress(ByVal intProgress As Integer, ByVal strFile As String, ByVal lngSize As Long)
    Friend Event ByteComparisonStart(ByVal lngTotalBytes As Long, ByVal strFile As String)
    Friend Event ExchangeBackupCompleted(ByVal strDestination As String, ByVal lngSizeInBytes As Long, ByVal dteStartTime As DateTime, ByVal dblProcessingTime As Double)
    Friend Event ExchangeBackupError(ByVal strDestination As String, ByVal lngSizeInBytes As Long, ByVal dteStartTime As DateTime, ByVal dblProcessingTime As Double, ByVal strError As String)
    Friend Event ExchangeBackupStarted()
    Friend Event FileCopyProgress(ByVal strFilePath As String, ByVal intPercentComplete As Integer, ByVal lngTotalBytes As Long, ByVal lngTransferRate As Long)
    Friend Event FileCompressionProgress(ByVal strFilePath As String, ByVal intPercentComplete As Integer, ByVal lngTotal As Long, ByVal lngTransferRate As Long)
    Friend Event FileDeleted(ByVal strFile As String, ByVal dteTime As Date, ByVal strReason As String, ByVal lngProcessMilliseconds As Long)
    Friend Event FilePreProcess(ByVal strSource As String, ByVal strDestination As String, ByVal SourceSize As Long, ByVal dteStart As Date)
    Friend Event FilePreVerify(ByVal strPath As String)
    Friend Event FileProcessed(ByVal strSource As String, ByVal strDestination As String, ByVal SourceSize As Long, ByVal DestinationSize As Long, ByVal dteStart As Date, ByVal dteEnd As Date, ByVal lngProcessMilliseconds As Long)
    Friend Event FileRetrievedForProcessing(ByVal strPath As String, ByVal lngBytes As Long, ByVal blnAddToFileIndex As Boolean, ByVal enmType As BackupFilesIndex.FileTypes)
    Friend Event FileSkipped(ByVal strSource As String, ByVal lngSourceSize As Long, ByVal strDestination As String, ByVal dteStart As Date, ByVal dteEnd As Date, ByVal strReason As String, ByVal enmStatus As BackupFilesIndex.FileIndexStatuses)
    Friend Event FileVerifiedFailed(ByVal strFile As String, ByVal lngSize As Long, ByVal strReason As String, ByVal blnIsError As Boolean)
    Friend Event FileVerifiedSuccess(ByVal strFile As String, ByVal lngSize As Long)
    Friend Event InitialDataPosted(ByVal intNumberOfFiles As Integer, ByVal intDatabases As Integer, ByVal intExchangeServers As Integer, ByVal lngTotalBytes As Long)
    Friend Event SQLBackupAborted(ByVal strServerName As String, ByVal strDatabaseName As String, ByVal strDestination As String, ByVal dteStartTime As DateTime, ByVal dblProcessingTime As Double, ByVal lngDatabaseSize As Long)
    Friend Event SQLBackupCompleted(ByVal strServerName As String, ByVal strDatabaseName As String, ByVal strDestination As String, ByVal lngDatabaseSize As Long, ByVal dteStartTime As DateTime, ByVal dblProcessingTime As Double)
    Friend Event SQLBackupProgress(ByVal strServerName As String, ByVal strDatabaseName As String, ByVal intPercentComplete As Integer, ByVal lngDatabaseSize As Long)
    Friend Event SQLBackupStarted(ByVal strServerName As String, ByVal strDatabaseName As String)
    Friend Event SQLBackupStoppedByError(ByVal strServerName As String, ByVal strDatabaseName As String, ByVal strDestination As String, ByVal dteStartTime As DateTime, ByVal dblProcessingTime As Double, ByVal lngDatabaseSize As Long, ByVal strError As String)
    Friend Event StateChanged(ByVal strState As String, ByVal blnAlwaysSendToClient As Boolean)


    Private WithEvents m_objCDCallback As CDCallback
    ''' <summary>
    ''' Set just before VerifyFiles starts. GetVerifyRate divides the verified bytes by the seconds
    ''' since this moment.
    ''' </summary>
    Private m_dteVerifyStart As DateTime
    ''' <summary>
    ''' Starts at 0 and is passed as the database size in the SQLBackupProgress events that the
    ''' SQL-DMO callbacks raise.
    ''' </summary>
    Private m_intDatabaseSize As Long
    ''' <summary>
    ''' Created anew for every connection in GetDatabaseSize and PerformSQLBackup2, so only the most
    ''' recent connection is held here.
    ''' </summary>
    Private WithEvents m_objSQLServer As SQLDMO.SQLServer2
    Private WithEvents m_objSQLBackup As SQLDMO.Backup2
    ''' <summary>
    ''' Cache behind the Job property. It is reloaded whenever its ID no longer matches JobID.
    ''' </summary>
    Private m_objJob As BackupJob
    ''' <summary>
    ''' Run record created by StartJob. Every statistics handler adds to it, so it must be set
    ''' before any file, SQL or Exchange event fires.
    ''' </summary>
    Private m_objBackupRecord As BackupRecords
    ''' <summary>
    ''' File index for this run. The handlers write to whatever row is current, so code that raises
    ''' FileProcessed or FileSkipped must first put CurrentRowPosition on that file's row.
    ''' </summary>
    Private m_objFileIndex As BackupFilesIndex
    Private m_objDatabaseIndex As BackupDatabasesIndex
    Private m_objExchangeIndex As BackupExchangeIndex
    Private m_intJobID As Integer
    ''' <summary>
    ''' One archive component serves every file zipped by CompressFile. StartJob creates it, and a
    ''' stop request aborts it while it is busy.
    ''' </summary>
    Private WithEvents m_objZipArchive As Archive
    Private WithEvents m_objFileMover As FileMover2
    ''' <summary>
    ''' Last compressor error. It is cleared at the start of each CompressFile, filled by the
    ''' Exception event or a failed Zip call, and checked once the archive is no longer busy.
    ''' </summary>
    Private m_exZip As Exception
    Private m_enmBurnMode As BurnModes
    ''' <summary>
    ''' Number of gathered files between two file-retrieved messages to the client. It comes from
    ''' the registry, or 10 when it cannot be read.
    ''' </summary>
    Private m_intRetrieveInterval As Integer

    Private Enum BurnModes
        Files
        Indexes
    End Enum

    Friend Sub New(ByVal rmsION As RemoteStation, ByVal rmsTalroTix As RemoteStation, ByVal intJobID As Integer)
        MyBase.New(rmsION, rmsTalroTix, intJobID)

        'Initialize/instantiate variables and objects
        m_intDatabaseSize = 0
        ' The copy helper gets its buffer size from the registry setting that the engine reads.
        ' Its StatusUpdate and Exception events are handled further down.
        m_objFileMover = New FileMover2(ION_Engine.GetFileCopyBufferFromRegistry(), True)

        ' The key is opened read-only. A missing key makes OpenSubKey return Nothing, so GetValue
        ' throws and the Catch uses 10 and logs the error. A missing value inside an existing key
        ' returns the default 10 without any error.
        Dim k As RegistryKey
        Try
            k = Registry.LocalMachine.OpenSubKey("SOFTWARE\TalroTix\ION", False)
            m_intRetrieveInterval = CInt(k.GetValue("RetrieveInterval", 10))
        Catch ex As Exception
            m_intRetrieveInterval = 10
            g_objLogger.Log("Error getting retrieve interval from registry - " & ex.Message, EventLogEntryType.Error)
        End Try
    End Sub

    Private Property CurrentBurnMode() As BurnModes
        Get
            Return m_enmBurnMode
        End Get
        Set(ByVal Value As BurnModes)
            m_enmBurnMode = Value
        End Set
    End Property

    Friend Overrides Sub StopJob()
        MyBase.StopJob()
    End Sub

    ''' <summary>
    ''' Lets the base class record the stop, then raises BackupStoppedByError with the current
    ''' record so it is saved as stopped by error and the client and server are told. Because this
    ''' raise happens here, PerformBackup reports only user stops after its stop checks.
    ''' </summary>
    Friend Overrides Sub StopJob(ByVal strError As String)
        MyBase.StopJob(strError)

        RaiseEvent BackupStoppedByError(Me.Job, Me.BackupRecord, New Exception(strError))
    End Sub

    ''' <summary>
    ''' Builds the job object on first use and reloads it through SetByID whenever the cached ID
    ''' differs from JobID, so every read returns the job this process was built for.
    ''' </summary>
    Friend Property Job() As BackupJob
        Get
            If m_objJob Is Nothing Then m_objJob = New BackupJob()
            If m_objJob.ID <> JobID Then m_objJob.SetByID(JobID)
            Return m_objJob
        End Get
        Private Set(ByVal Value As BackupJob)
            m_objJob = Value
        End Set
    End Property

    Friend ReadOnly Property BackupRecord() As BackupRecords
        Get
            Return m_objBackupRecord
        End Get
    End Property

    ''' <summary>
    ''' Bytes per second since the run started: BytesProcessed plus the extra bytes, divided by
    ''' whole elapsed seconds. The divisor has a floor of 1 so the first second does not divide by
    ''' zero. Example: 6,000,000 processed plus 2,000,000 in flight after 4 seconds gives 2,000,000.
    ''' </summary>
    Private Function GetTransferRate(ByVal lngAdditionalBytes As Long) As Long
        Dim lngSeconds As Long = DateDiff(DateInterval.Second, m_objBackupRecord.StartTime, Date.Now)
        If lngSeconds < 1 Then lngSeconds = 1
        Dim lngRate As Long = (m_objBackupRecord.BytesProcessed + lngAdditionalBytes) \ lngSeconds
        Return lngRate
    End Function

    ''' <summary>
    ''' Same calculation as GetTransferRate, but over VerifiedBytes and the seconds since
    ''' m_dteVerifyStart. Within the first second the divisor is 1, so the rate equals the bytes
    ''' counted.
    ''' </summary>
    Private Function GetVerifyRate(ByVal lngAdditionalBytes As Long) As Long
        Dim lngSeconds As Long = DateDiff(DateInterval.Second, m_dteVerifyStart, Date.Now)
        If lngSeconds < 1 Then lngSeconds = 1
        Dim lngRate As Long = (m_objBackupRecord.VerifiedBytes + lngAdditionalBytes) \ lngSeconds
        Return lngRate
    End Function

    ''' <summary>
    ''' Converts a percentage of one item into bytes for the time estimate, then sends a
    ''' file-progress message in which both rate slots carry the same value. Example: 40 percent of
    ''' 1,000,000 bytes adds 400,000 to the processed bytes used by EstimateProcessTimeRemaining.
    ''' Nothing is computed unless the client wants messages for this job.
    ''' </summary>
    Private Sub SendFileProgressToClient(ByVal intPercentComplete As Integer, ByVal lngTotalBytes As Long, ByVal strFilePath As String, ByVal lngVerifyRate As Long)
        If DoesIONclientWantMessageForThisJob() Then
            Dim lngBytes As Long = 0
            If intPercentComplete > 0 Then
                lngBytes = CLng(lngTotalBytes * (intPercentComplete * 0.01))
            End If
            EstimateProcessTimeRemaining(lngBytes, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)

            Dim strMessage As String = MessageTranslator.CreateJobFileCopyProgressNotification(Me.Job.Name, strFilePath, intPercentComplete, EstimatedSecondsRemaining, lngVerifyRate, lngVerifyRate)
            SendMessageToClientIfPossible(strMessage, False)
        End If
    End Sub

    ''' <summary>
    ''' Does the same work as the typed overload but takes a single Object: an ArrayList holding
    ''' percent, total bytes, path and rate, in that order. A list in a different order, or with
    ''' values of other types, fails in the casts below.
    ''' </summary>
    Private Sub SendFileProgressToClient(ByVal objParams As Object)
        If DoesIONclientWantMessageForThisJob() Then
            Dim objList As ArrayList = CType(objParams, ArrayList)
            Dim intPercentComplete As Integer = CInt(objList(0))
            Dim lngTotalBytes As Long = CLng(objList(1))
            Dim strFilePath As String = CStr(objList(2))
            Dim lngVerifyRate As Long = CLng(objList(3))

            Dim lngBytes As Long = 0
            If intPercentComplete > 0 Then
                lngBytes = CLng(lngTotalBytes * (intPercentComplete * 0.01))
            End If
            EstimateProcessTimeRemaining(lngBytes, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)

            Dim strMessage As String = MessageTranslator.CreateJobFileCopyProgressNotification(Me.Job.Name, strFilePath, intPercentComplete, EstimatedSecondsRemaining, lngVerifyRate, lngVerifyRate)
            SendMessageToClientIfPossible(strMessage, False)
        End If
    End Sub

    ''' <summary>
    ''' Sends the server notice and then the client notice, each in its own Try, so a server failure
    ''' cannot stop the client notice. IsFinished is set in Finally, so the process is marked
    ''' finished even if the client message fails.
    ''' </summary>
    Private Sub BackupOperation_BackupCompleted(ByVal objJob As BackupJob, ByVal objBackupRecord As BackupRecords) Handles Me.BackupCompleted
        Try
            'Send backup completed notice to ION Server if assigned
            SendBackupCompletedToTalroTixServer(objJob, objBackupRecord)
        Catch ex As Exception
            g_objLogger.Log(ex, "Error sending backup completed message to main server!")
        End Try

        Try
            'Send backup completed notice to ION Client if assigned
            Dim dteCompletionTime As DateTime = CDate(Format(m_objBackupRecord.EndTime, "M/d/yyyy hh:mm:ss tt"))
            ' The end time is formatted with a 12-hour clock and parsed back before going into the
            ' message, which drops fractions of a second.
            Dim strMessage As String = MessageTranslator.CreateJobCompletedNotification(Me.Job.Name, dteCompletionTime, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, ((m_objBackupRecord.TotalFiles - m_objBackupRecord.FilesProcessed) + m_objBackupRecord.FilesSkipped))
            SendMessageToClientIfPossible(strMessage, False)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        Finally
            IsFinished = True
        End Try
    End Sub

    ''' <summary>
    ''' The client notice runs in Finally, so it is sent even when the server notice throws.
    ''' </summary>
    Private Sub BackupOperation_BackupStarted(ByVal objJob As BackupJob, ByVal objBackupRecord As BackupRecords) Handles Me.BackupStarted
        Try
            SendBackupStartedToTalroTixServer(objJob, objBackupRecord)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        Finally
            Try
                'Send backup started notice to ION Client if assigned
                Dim strMessage As String = MessageTranslator.CreateJobStartedNotification(objJob.Name, m_objBackupRecord.StartTime, m_objBackupRecord.Destination, m_objBackupRecord.ID, objJob.Type, objJob.VerificationMode = Job.VerificationModes.AllFiles)
                SendMessageToClientIfPossible(strMessage, False)
            Catch ex As Exception
                g_objLogger.Log(ex, "")
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' The pause and resume handlers each log the change and send the client a pause or resume
    ''' request carrying the job name.
    ''' </summary>
    Private Sub BackupProcess_BackupPaused() Handles Me.BackupPaused
        Try
            g_objLogger.Log("Backup was paused [" & Me.Job.Name & "]", EventLogEntryType.Information)

            'Send backup paused notice to ION Client if assigned
            Dim strMessage As String = MessageTranslator.CreateJobPauseRequest(Me.Job.Name)
            SendMessageToClientIfPossible(strMessage, False)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    Private Sub BackupProcess_BackupResumed() Handles Me.BackupResumed
        Try
            g_objLogger.Log("Backup was resumed [" & Me.Job.Name & "]", EventLogEntryType.Information)

            'Send backup resumed notice to ION Client if assigned
            Dim strMessage As String = MessageTranslator.CreateJobResumeRequest(Me.Job.Name)
            SendMessageToClientIfPossible(strMessage, False)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the record as stopped by error, with the end time and the exception text, then tells
    ''' the server. The client message runs in Finally; when there is no record, or it has no rows,
    ''' every statistic is sent as zero. IsFinished is set last in every case.
    ''' </summary>
    Private Sub BackupOperation_BackupStoppedByError(ByVal objJob As BackupJob, ByRef objBackupRecord As BackupRecords, ByVal ex As Exception) Handles Me.BackupStoppedByError
        Try
            'Log job (and record) stoppage
            g_objLogger.Log("Backup Stopped by Error - " & ex.ToString, EventLogEntryType.Error)

            'Save record
            If objBackupRecord IsNot Nothing Then
                With objBackupRecord
                    .EndTime = Now()
                    .Message = ex.Message
                    .Status = BackupRecords.JobRunStatuses.StoppedByError
                    .Save()
                End With
            Else
                g_objLogger.Log("Cannot update job operation because the object is nothing", EventLogEntryType.Warning)
            End If

            'Send backup stopped by error notice to ION Server if assigned
            SendBackupStoppedByErrorToTalroTixServer(objJob, objBackupRecord, ex)
        Catch exx As Exception
            g_objLogger.Log(exx, "")
        Finally
            Try
                If m_objBackupRecord Is Nothing OrElse m_objBackupRecord.Count = 0 Then
                    'Hack for communications only
                    Dim strMessage As String = MessageTranslator.CreateJobStoppedByErrorNotification(Me.Job.Name, ex.Message, 0, 0, 0, 0, 0, 0)
                    SendMessageToClientIfPossible(strMessage, False)
                Else
                    Dim strMessage As String = MessageTranslator.CreateJobStoppedByErrorNotification(Me.Job.Name, ex.Message, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, ((m_objBackupRecord.TotalFiles - m_objBackupRecord.FilesProcessed) + m_objBackupRecord.FilesSkipped))
                    SendMessageToClientIfPossible(strMessage, False)
                End If
            Catch ex1 As Exception
                g_objLogger.Log(ex1, "")
            Finally
                IsFinished = True
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Saves the record as stopped by user. The server and client notices are sent in Finally even
    ''' if the save fails, and IsFinished is set whatever happens. The client message takes its
    ''' counters from m_objBackupRecord, not from the parameter.
    ''' </summary>
    Private Sub BackupOperation_BackupStoppedByUser(ByVal objJob As BackupJob, ByVal objBackupOperation As BackupRecords) Handles Me.BackupStoppedByUser
        Try
            'Save record
            With objBackupOperation
                .EndTime = Now()
                .Status = BackupRecords.JobRunStatuses.StoppedByUser
                .Save()
            End With
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        Finally
            Try
                'Send backup stopped by user notice to ION Server if assigned
                SendBackupStoppedByUserToTalroTixServer(objJob, objBackupOperation)

                Dim strMessage As String = MessageTranslator.CreateJobStoppedByUserNotification(Me.Job.Name, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, ((m_objBackupRecord.TotalFiles - m_objBackupRecord.FilesProcessed) + m_objBackupRecord.FilesSkipped))
                SendMessageToClientIfPossible(strMessage, False)
            Catch ex As Exception
                g_objLogger.Log(ex, "")
            Finally
                IsFinished = True
            End Try
        End Try
    End Sub

    Private Sub BackupOperation_FileDeleted(ByVal strFile As String, ByVal dteTime As Date, ByVal strReason As String, ByVal lngProcessMilliseconds As Long) Handles Me.FileDeleted
        Try

        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Applies a finished file to the run. The destination is made relative to the run folder, the
    ''' counters grow by the source and destination sizes, and the current row of m_objFileIndex
    ''' becomes BackedUp and NotVerified. The caller must already have put that row on the processed
    ''' file.
    ''' </summary>
    Private Sub BackupOperation_FileProcessed(ByVal strSource As String, ByVal strDestination As String, ByVal SourceSize As Long, ByVal DestinationSize As Long, ByVal dteStart As Date, ByVal dteEnd As Date, ByVal lngProcessMilliseconds As Long) Handles Me.FileProcessed
        Try
            Try
                ' Example: run folder D:\B\Run1\ and destination D:\B\Run1\C\docs\a.txt give
                ' C\docs\a.txt. If the run folder had no trailing separator, the result would
                ' start with \, which the next line removes.
                strDestination = strDestination.Replace(m_objBackupRecord.Destination, "")
                If strDestination.StartsWith("\") Then strDestination = strDestination.Substring(1)

                'Update job statistics
                With m_objBackupRecord
                    .BytesProcessed += SourceSize
                    .ActualBytes += DestinationSize
                    .FilesProcessed += 1
                End With
                ' Both copies and zips feed these base-class totals. A plain copy adds the source
                ' size and the copy size, which are normally equal.
                m_lngBytesSentToCompressor += SourceSize
                m_lngBytesSpitOutFromCompressor += DestinationSize

                'Update backup record
                With m_objFileIndex
                    ' The row keeps the source's write time so a later incremental or differential
                    ' run can compare against it. A source that has vanished gets the current time
                    ' instead.
                    If File.Exists(strSource) Then .LastModifedDate = File.GetLastWriteTime(strSource) Else .LastModifedDate = Now()
                    .BackupPath = m_objBackupRecord.Destination
                    .DestinationPath = strDestination.Replace(.BackupPath, "\")
                    .DestinationSize = DestinationSize
                    .StartTime = dteStart
                    .EndTime = dteEnd
                    .ProcessingTime = lngProcessMilliseconds
                    .VerificationStatus = BackupFilesIndex.FileVerificationStatuses.NotVerified
                    .Status = BackupFilesIndex.FileIndexStatuses.BackedUp
                End With

                'Send cumulative totals ot client if assigned
                If DoesIONclientWantMessageForThisJob() Then
                    EstimateProcessTimeRemaining(0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)
                    ' Files left = total minus every finished kind. Example: 100 total, 60
                    ' processed, 5 skipped, 2 databases and 1 Exchange run leave 32.
                    Dim intFilesRemaining As Integer = m_objBackupRecord.TotalFiles - (m_objBackupRecord.FilesProcessed + m_objBackupRecord.FilesSkipped + m_objBackupRecord.SQLProcessed + m_objBackupRecord.ExchangeProcessed)
                    Dim strMessage As String = MessageTranslator.CreateJobFileProcessedNotification(Me.Job.Name, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, intFilesRemaining, EstimatedSecondsRemaining, GetTransferRate(0), GetTransferRate(0), 0, 0, 0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles, CompressionRatio, m_objBackupRecord.SQLProcessed, m_objBackupRecord.ExchangeProcessed)
                    SendMessageToClientIfPossible(strMessage, False)
                End If
            Catch ex As Exception
                g_objLogger.Log(ex, "")
            End Try
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Applies a skipped item to the run. Every skip adds one to FilesSkipped and its size to
    ''' BytesProcessed, so byte progress still reaches the total. Only SkippedDueToError also counts
    ''' an error and sends a process-error notice to the server.
    ''' </summary>
    Private Sub BackupOperation_FileSkipped(ByVal strSource As String, ByVal lngSourceSize As Long, ByVal strDestination As String, ByVal dteStart As Date, ByVal dteEnd As Date, ByVal strReason As String, ByVal enmStatus As BackupFilesIndex.FileIndexStatuses) Handles Me.FileSkipped
        Try
            Try
                strDestination = strDestination.Replace(m_objBackupRecord.Destination, "")
                If strDestination.StartsWith("\") Then strDestination = strDestination.Substring(1)

                'Update job statistics
                With m_objBackupRecord
                    .FilesSkipped += 1
                    If enmStatus = BackupFilesIndex.FileIndexStatuses.SkippedDueToError Then .Errors += 1
                    .BytesProcessed += lngSourceSize
                End With

                'Send error notification to server if assigned
                If enmStatus = BackupFilesIndex.FileIndexStatuses.SkippedDueToError Then SendBackupProcessErrorToTalroTixServer(Me.Job, m_objBackupRecord.ID, strReason, strSource, Me.Job.Name)

                'Update backup record
                With m_objFileIndex
                    ' A NotChanged row already points at the earlier copy, so its write time,
                    ' backup path, destination path and size are left alone. Every other status
                    ' sets DestinationSize to 0 and points the row at this run.
                    If enmStatus <> BackupFilesIndex.FileIndexStatuses.NotChanged Then
                        If File.Exists(strSource) Then .LastModifedDate = File.GetLastWriteTime(strSource) Else .LastModifedDate = Now()
                        .BackupPath = m_objBackupRecord.Destination
                        .DestinationPath = strDestination.Replace(.BackupPath, "\")
                        .DestinationSize = 0
                    End If
                    .VerificationStatus = BackupFilesIndex.FileVerificationStatuses.NotVerified
                    .StartTime = dteStart
                    .EndTime = dteEnd
                    .ProcessingTime = 0
                    .Message = strReason
                    .Status = enmStatus
                End With

                If DoesIONclientWantMessageForThisJob() Then
                    EstimateProcessTimeRemaining(0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)
                    Dim intFilesRemaining As Integer = m_objBackupRecord.TotalFiles - (m_objBackupRecord.FilesProcessed + m_objBackupRecord.FilesSkipped + m_objBackupRecord.SQLProcessed + m_objBackupRecord.ExchangeProcessed)
                    Dim strMessage As String = MessageTranslator.CreateJobFileProcessedNotification(Me.Job.Name, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, intFilesRemaining, EstimatedSecondsRemaining, GetTransferRate(0), GetTransferRate(0), 0, 0, 0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles, CompressionRatio, m_objBackupRecord.SQLProcessed, m_objBackupRecord.ExchangeProcessed)
                    SendMessageToClientIfPossible(strMessage, False)
                End If
            Catch ex As Exception
                g_objLogger.Log(ex, "")
            End Try
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Forwards the base class's skip as FileSkipped, using the single time it supplies as both
    ''' start and end.
    ''' </summary>
    Private Sub BackupOperation_FileSkippedInBase(ByVal strSource As String, ByVal lngSourceSize As Long, ByVal strDestination As String, ByVal dteTime As Date, ByVal strReason As String, ByVal enmStatus As BackupFilesIndex.FileIndexStatuses) Handles MyBase.FileSkippedInBase
        Try
            RaiseEvent FileSkipped(strSource, lngSourceSize, strDestination, dteTime, dteTime, strReason, enmStatus)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' An aborted database counts as one skipped item and one error, and its size is added to
    ''' BytesProcessed so the byte total still adds up. The client update runs in Finally, so it
    ''' goes out even if updating the counters fails.
    ''' </summary>
    Private Sub BackupOperation_SQLBackupAborted(ByVal strServerName As String, ByVal strDatabaseName As String, ByVal strDestination As String, ByVal dteStartTime As DateTime, ByVal dblProcessingTime As Double, ByVal lngDatabaseSize As Long) Handles Me.SQLBackupAborted
        Try
            With m_objBackupRecord
                .FilesSkipped += 1
                .Errors += 1
                .BytesProcessed += lngDatabaseSize
            End With
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        Finally
            If DoesIONclientWantMessageForThisJob() Then
                EstimateProcessTimeRemaining(0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)
                Dim intFilesRemaining As Integer = m_objBackupRecord.TotalFiles - (m_objBackupRecord.FilesProcessed + m_objBackupRecord.FilesSkipped + m_objBackupRecord.SQLProcessed + m_objBackupRecord.ExchangeProcessed)
                Dim strMessage As String = MessageTranslator.CreateJobFileProcessedNotification(Me.Job.Name, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, intFilesRemaining, EstimatedSecondsRemaining, GetTransferRate(0), GetTransferRate(0), 0, 0, 0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles, CompressionRatio, m_objBackupRecord.SQLProcessed, m_objBackupRecord.ExchangeProcessed)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A finished database counts in SQLProcessed rather than FilesProcessed. The files-remaining
    ''' formula subtracts both, so each database is counted once.
    ''' </summary>
    Private Sub BackupOperation_SQLBackupCompleted(ByVal strServerName As String, ByVal strDatabaseName As String, ByVal strDestination As String, ByVal lngSize As Long, ByVal dteStartTime As DateTime, ByVal dblProcessingTime As Double) Handles Me.SQLBackupCompleted
        Try
            With m_objBackupRecord
                .SQLProcessed += 1
                .BytesProcessed += lngSize
            End With
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        Finally
            If DoesIONclientWantMessageForThisJob() Then
                EstimateProcessTimeRemaining(0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)
                Dim intFilesRemaining As Integer = m_objBackupRecord.TotalFiles - (m_objBackupRecord.FilesProcessed + m_objBackupRecord.FilesSkipped + m_objBackupRecord.SQLProcessed + m_objBackupRecord.ExchangeProcessed)
                Dim strMessage As String = MessageTranslator.CreateJobFileProcessedNotification(Me.Job.Name, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, intFilesRemaining, EstimatedSecondsRemaining, GetTransferRate(0), GetTransferRate(0), 0, 0, 0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles, CompressionRatio, m_objBackupRecord.SQLProcessed, m_objBackupRecord.ExchangeProcessed)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The server is told first. The counters and the client update run in Finally, so they apply
    ''' even when the server notice fails. The counting matches an aborted database: one skip, one
    ''' error, and its size added to BytesProcessed.
    ''' </summary>
    Private Sub BackupOperation_SQLBackupStoppedByError(ByVal strServerName As String, ByVal strDatabaseName As String, ByVal strDestination As String, ByVal dteStartTime As DateTime, ByVal dblProcessingTime As Double, ByVal lngDatabaseSize As Long, ByVal strError As String) Handles Me.SQLBackupStoppedByError

        Try
            'Send error notification to server if assigned
            SendBackupProcessErrorToTalroTixServer(Me.Job, m_objBackupRecord.ID, strError, "SQL Backup - Server=" & strServerName & _
                " Database=" & strDatabaseName, Me.Job.Name)

        Catch ex As Exception
            g_objLogger.Log(ex, "")
        Finally
            Try
                With m_objBackupRecord
                    .FilesSkipped += 1
                    .Errors += 1
                    .BytesProcessed += lngDatabaseSize
                End With

                If DoesIONclientWantMessageForThisJob() Then
                    EstimateProcessTimeRemaining(0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)
                    Dim intFilesRemaining As Integer = m_objBackupRecord.TotalFiles - (m_objBackupRecord.FilesProcessed + m_objBackupRecord.FilesSkipped + m_objBackupRecord.SQLProcessed + m_objBackupRecord.ExchangeProcessed)
                    Dim strMessage As String = MessageTranslator.CreateJobFileProcessedNotification(Me.Job.Name, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, intFilesRemaining, EstimatedSecondsRemaining, GetTransferRate(0), GetTransferRate(0), 0, 0, 0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles, CompressionRatio, m_objBackupRecord.SQLProcessed, m_objBackupRecord.ExchangeProcessed)
                    SendMessageToClientIfPossible(strMessage, False)
                End If
            Catch ex1 As Exception
                g_objLogger.Log(ex1, "")
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' One ntbackup run covers every storage group, so each Exchange index row gets the same
    ''' destination, size and time, is marked Success and is saved. The group names go to the client
    ''' in one message. ExchangeProcessed grows by one per run, not per group.
    ''' </summary>
    Private Sub BackupOperation_ExchangeBackupCompleted(ByVal strDestination As String, ByVal lngSize As Long, ByVal dteStartTime As DateTime, ByVal dblProcessingTime As Double) Handles Me.ExchangeBackupCompleted
        Try
            strDestination = strDestination.Replace(m_objBackupRecord.Destination, "")
            If strDestination.StartsWith("\") Then strDestination = strDestination.Substring(1)

            'Update job statistics
            m_objBackupRecord.ExchangeProcessed += 1

            'Get a list of storage groups processed
            Dim lstStorageGroups As New ArrayList
            For i As Integer = 0 To (m_objExchangeIndex.Count - 1)
                m_objExchangeIndex.CurrentRowPosition = i
                With m_objExchangeIndex
                    lstStorageGroups.Add(m_objExchangeIndex.StorageGroup)
                    If File.Exists(strDestination) Then .LastModifedDate = File.GetLastWriteTime(strDestination) Else .LastModifedDate = Now()
                    .DestinationPath = strDestination
                    .DestinationSize = lngSize
                    .ProcessingTime = CLng(dblProcessingTime)
                    .Status = BackupExchangeIndex.ExchangeIndexStatuses.Success
                    .Save()
                End With
            Next

            If DoesIONclientWantMessageForThisJob() Then
                Dim intFilesRemaining As Integer = m_objBackupRecord.TotalFiles - (m_objBackupRecord.FilesProcessed + m_objBackupRecord.FilesSkipped + m_objBackupRecord.SQLProcessed + m_objBackupRecord.ExchangeProcessed)
                Dim strMessage As String = MessageTranslator.CreateExchangeBackupCompletedNotification(Me.Job.Name, m_objExchangeIndex.ServerName, lstStorageGroups, dteStartTime, CLng(dblProcessingTime))
                SendMessageToClientIfPossible(strMessage, False)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Rows are marked SkippedDueToError and the index is saved, also when the run never reached
    ''' ntbackup (a station without the Exchange permission).
    ''' </summary>
    Private Sub BackupOperation_ExchangeBackupError(ByVal strDestination As String, ByVal lngSizeInBytes As Long, ByVal dteStartTime As DateTime, ByVal dblProcessingTime As Double, ByVal strError As String) Handles Me.ExchangeBackupError
        ' Rows are updated in the loop and the index is saved once after it. Each row's
        ' DestinationSize is read from the relative path, and the client receives the error text
        ' together with the storage-group list.
        Try
            strDestination = strDestination.Replace(m_objBackupRecord.Destination, "")
            If strDestination.StartsWith("\") Then strDestination = strDestination.Substring(1)

            'Get a list of storage groups processed
            Dim lstStorageGroups As New ArrayList
            For i As Integer = 0 To (m_objExchangeIndex.Count - 1)
                m_objExchangeIndex.CurrentRowPosition = i
                With m_objExchangeIndex
                    lstStorageGroups.Add(m_objExchangeIndex.StorageGroup)
                    If File.Exists(strDestination) Then .LastModifedDate = File.GetLastWriteTime(strDestination) Else .LastModifedDate = Now()
                    .DestinationPath = strDestination
                    .DestinationSize = GetFileSize(strDestination)
                    .ProcessingTime = CLng(dblProcessingTime)
                    .Status = BackupExchangeIndex.ExchangeIndexStatuses.SkippedDueToError
                    .Message = strError
                End With
            Next
            m_objExchangeIndex.Save()

            If DoesIONclientWantMessageForThisJob() Then
                Dim intFilesRemaining As Integer = m_objBackupRecord.TotalFiles - (m_objBackupRecord.FilesProcessed + m_objBackupRecord.FilesSkipped + m_objBackupRecord.SQLProcessed + m_objBackupRecord.ExchangeProcessed)
                Dim strMessage As String = MessageTranslator.CreateExchangeBackupStoppedByErrorNotification(Me.Job.Name, m_objExchangeIndex.ServerName, lstStorageGroups, dteStartTime, strError)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' When a stop is requested while the archive is busy, the archive is aborted and reset at once
    ''' instead of waiting for CompressFile's next 400 ms check.
    ''' </summary>
    Private Sub BackupOperation_StopRequestValueChanged(ByVal blnValue As Boolean) Handles MyBase.StopRequestValueChanged
        Try
            If blnValue Then
                If m_objZipArchive IsNot Nothing Then
                    If m_objZipArchive.Busy Then
                        g_objLogger.Log("Abort zip process requested", Logger.EventCategory.Backup, Logger.EventID.AbortZip, EventLogEntryType.Warning)
                        m_objZipArchive.Abort()
                        m_objZipArchive.Reset()
                    End If
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    Private Sub m_objZipArchive_BusyChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_objZipArchive.BusyChanged
    End Sub

    Private Sub m_objZipArchive_Disk(ByVal sender As Object, ByVal e As Dart.PowerTCP.Zip.DiskEventArgs) Handles m_objZipArchive.Disk
    End Sub

    Private Sub m_objZipArchive_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_objZipArchive.Disposed
    End Sub

    Private Sub m_objZipArchive_EndUnzip(ByVal sender As Object, ByVal e As Dart.PowerTCP.Zip.EndEventArgs) Handles m_objZipArchive.EndUnzip
    End Sub

    Private Sub m_objZipArchive_EndZip(ByVal sender As Object, ByVal e As Dart.PowerTCP.Zip.EndEventArgs) Handles m_objZipArchive.EndZip
    End Sub

    ''' <summary>
    ''' Stores the compressor's error so CompressFile can skip the file once the archive is no
    ''' longer busy. The error is also logged under the compressor category.
    ''' </summary>
    Private Sub m_objZipArchive_Exception(ByVal sender As Object, ByVal e As Dart.PowerTCP.Zip.ExceptionEventArgs) Handles m_objZipArchive.Exception
        Try
            g_objLogger.Log(e.Exception, Logger.EventCategory.Backup, Logger.EventID.CompressorException, "")
            m_exZip = e.Exception
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Percent of the current zip is ProcessedTotalBytes over TotalBytes; for example, 250 of 1,000
    ''' gives 25. A ProcessedTotalBytes of 0 gives 0 without dividing. The rate counts these bytes
    ''' on top of BytesProcessed.
    ''' </summary>
    Private Sub m_objZipArchive_Progress(ByVal sender As Object, ByVal e As Dart.PowerTCP.Zip.ProgressEventArgs) Handles m_objZipArchive.Progress
        Try
            Dim intPercent As Integer
            If e.ProcessedTotalBytes = 0 Then intPercent = 0 Else intPercent = CInt(CSng(e.ProcessedTotalBytes / e.TotalBytes) * 100)
            Dim lngTransferRate As Long = GetTransferRate(e.ProcessedTotalBytes)
            RaiseEvent FileCompressionProgress("", intPercent, 100, lngTransferRate)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Copy errors are only logged here. CopyFile decides the outcome from Errored and ErrorMessage
    ''' after the copy ends.
    ''' </summary>
    Private Sub m_objFileMover_Exception(ByVal sender As Object, ByVal e As ExceptionArgs) Handles m_objFileMover.Exception
        g_objLogger.Log(e.Exception, "")
    End Sub

    ''' <summary>
    ''' Raises FileCopyProgress with the mover's own percentage and a rate that includes the bytes
    ''' of this file copied so far.
    ''' </summary>
    Private Sub m_objFileMover_StatusUpdate(ByVal lngTotalBytes As Long, ByVal lngBytesProcessed As Long) Handles m_objFileMover.StatusUpdate
        Try
            Dim lngTransferRate As Long = GetTransferRate(lngBytesProcessed)
            RaiseEvent FileCopyProgress(m_objFileMover.SourcePath, m_objFileMover.PercentComplete, lngTotalBytes, lngTransferRate)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Disconnects from the server and reports 100 percent, with blank server and database names.
    ''' </summary>
    Private Sub m_objSQLBackup_Complete(ByVal Message As String)
        Try
            m_objSQLServer.DisConnect()
            RaiseEvent SQLBackupProgress("", "", 100, m_intDatabaseSize)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' At each percent step, a pending stop aborts the running SQL-DMO backup. The progress event
    ''' carries the names from the current database index row.
    ''' </summary>
    Private Sub m_objSQLBackup_PercentComplete(ByVal Message As String, ByVal Percent As Integer)
        Try
            If StopRequested Then
                m_objSQLBackup.Abort()
            End If

            RaiseEvent SQLBackupProgress(m_objDatabaseIndex.ServerName, m_objDatabaseIndex.Database, Percent, m_intDatabaseSize)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Feeds the base estimator with total bytes, processed bytes and seconds since the start;
    ''' callers read EstimatedSecondsRemaining right after. With verification on, every byte is
    ''' handled twice, so the total doubles and VerifiedBytes counts as processed. Example: 1,000
    ''' total becomes 2,000, and 600 copied, 0 verified and 100 in flight give 700.
    ''' </summary>
    Private Sub EstimateProcessTimeRemaining(ByVal lngAdditionalBytesProcess As Long, ByVal blnVerifyOn As Boolean)
        Dim lngSecondsProcessed As Long = DateDiff(DateInterval.Second, m_objBackupRecord.StartTime, Date.Now)
        Dim lngTotalBytes As Long = m_objBackupRecord.TotalBytes
        Dim lngTotalBytesProcessed As Long = m_objBackupRecord.BytesProcessed + m_objBackupRecord.VerifiedBytes + lngAdditionalBytesProcess

        If blnVerifyOn Then
            'Verification mode is set to all files
            'Add verification bytes to total bytes
            lngTotalBytes += m_objBackupRecord.TotalBytes
        End If

        m_lngEstimatedSecondsRemaining = MyBase.EstimateProcessTimeRemaining(lngTotalBytes, lngTotalBytesProcessed, lngSecondsProcessed)
    End Sub

    ''' <summary>
    ''' Runs the stages in order: pre commands, file gathering or merging, Outlook files, database
    ''' and Exchange rows, saving the record, files, SQL, Exchange, verification, Outlook restart,
    ''' post commands, completion save and purge. A stop between stages ends the run. Any exception
    ''' is logged, the record is saved and BackupStoppedByError is raised. Finally writes the XML
    ''' record if that has not happened yet, saves the file index, deletes empty index files and
    ''' applies the power option.
    ''' </summary>
    Private Sub PerformBackup()
        ' Names the SQL or Exchange stage in progress so the Catch can say which one failed. It
        ' stays blank during file work.
        Dim strCurrentFileOrDb As String = ""
        ' Set once the completed record has been written to XML, so Finally does not write it
        ' again.
        Dim PreloadWasSuccessful As Boolean = False
        Try
            RaiseEvent StateChanged("Starting", True)

            Dim strDestination As String = ""
            Dim lngDirectoryCount As Integer = 0
            Dim lngTotalSize As Long = 0
            Dim lstOutlookFilesToBeProcessed As New ArrayList

            RaiseEvent StateChanged("Running Pre Commands", True)
            RunPreCommands(JobID)

            RaiseEvent StateChanged("Gathering files", True)
            ' A full run gathers its files fresh. Every other type rebuilds its list from an
            ' earlier index.
            If Me.Job.BackupType = Job.BackupTypes.Full Then
                'Add all files on drives with the proper file list if this is a full backup
                GetAllFilesToBeProcessed(Me.Job.ID, Me.Job.Files, Me.Job.SkipIONFiles, lngDirectoryCount, lngTotalSize)
            Else
                'Get the most recent full backup for owning job
                Dim recParent As BackupRecords = Me.Job.ParentJob.GetMostRecentSuccessfulBackupRecord()
                ' Incremental and differential runs need a finished backup of the parent job.
                ' Without one, this exception ends the run through the Catch below.
                If recParent Is Nothing OrElse recParent.Count = 0 Then
                    Throw New Exception("Cannot process " & Me.Job.BackupType.ToString & " backup because a completed backup of the parent job cannot be found [Parent Job=" & Me.Job.ParentJob.Name & "]")
                End If

                'Get a list of all files for the parent job
                Dim lstParentFiles As ArrayList = GetAllFilesToBeProcessed(Me.Job.ParentJob.ID, Me.Job.ParentJob.Files, Me.Job.ParentJob.SkipIONFiles, lngDirectoryCount, lngTotalSize)

                'Get the most recent full successful backup record
                'Get full backup file index
                Dim strBackupIndexPath As String
                Dim record As BackupRecords
                ' An incremental run compares against its own latest successful run when there is
                ' one, otherwise against the parent's. A differential run always compares against
                ' the parent's.
                If Me.Job.BackupType = Job.BackupTypes.Incremental Then
                    'Get most recent incremental backup file
                    g_objLogger.Log("Determining most recent incremental index", EventLogEntryType.Information)
                    Dim recIncremental As BackupRecords = Me.Job.GetMostRecentSuccessfulBackupRecord()
                    If recIncremental.Count = 0 Then
                        g_objLogger.Log("Using parent backup index", EventLogEntryType.Information)
                        strBackupIndexPath = GetBackupRecordPath(recParent.Destination)
                    Else
                        g_objLogger.Log("Using most recent incremental backup index", EventLogEntryType.Information)
                        strBackupIndexPath = GetBackupRecordPath(recIncremental.Destination)
                    End If
                Else
                    strBackupIndexPath = GetBackupRecordPath(recParent.Destination)
                End If

                record = New BackupRecords
                record.SetFromFile(strBackupIndexPath)

                ' The old file index is read from FileIndex.xml beside the chosen
                ' BackupRecord.xml. The merged result goes into a fresh temporary file.
                Dim fileIndex As New BackupFilesIndex(strBackupIndexPath.Replace("BackupRecord.xml", "FileIndex.xml"), True)
                Dim new_fileIndex As New BackupFilesIndex(My.Computer.FileSystem.GetTempFileName, True)
                'Compare parent full to most recent full and determine actions
                g_objLogger.Log("Organizing files", EventLogEntryType.Information)
                RaiseEvent StateChanged("Organzing files for " & Me.Job.BackupType.ToString.ToLower, True)
                ' The skips raised below are counted; the row they mark is a loose one, not a gathered file's.
                m_objFileIndex.CreateNewRow()
                For i As Integer = 0 To fileIndex.Count - 1
                    fileIndex.CurrentRowPosition = i

                    ' Progress is reported for rows 1 to 49, every 50th row, and the last row.
                    ' Example: with 1,000 rows, messages go out at 1 to 49, then 50, 100 and so on
                    ' up to 950, then 999, which shows 100.0%. Row 0 is never reported, which also
                    ' avoids dividing by Count - 1 when that is 0.
                    If (i <> 0) AndAlso (i < 50 OrElse (i Mod 50) = 0 OrElse i = fileIndex.Count - 1) Then
                        RaiseEvent StateChanged("Organization " & (i / (fileIndex.Count - 1)).ToString("0.0%") & " complete", False)
                    End If

                    ' Rows marked SkippedWithPurpose in the earlier index are left out of this
                    ' merge.
                    If fileIndex.Status <> BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose Then
                        ' A file that is still selected keeps its earlier destination and backup
                        ' path, so a NotChanged row goes on pointing at the copy made by the
                        ' earlier run.
                        If lstParentFiles.Contains(fileIndex.SourcePath) Then
                            With new_fileIndex
                                .CreateNewRow()
                                .SourcePath = fileIndex.SourcePath
                                .SourceSize = fileIndex.SourceSize
                                .LastModifedDate = fileIndex.LastModifedDate
                                .DestinationPath = fileIndex.DestinationPath
                                .DestinationSize = fileIndex.DestinationSize
                                .BackupPath = fileIndex.BackupPath
                                .StartTime = Now
                                .ProcessingTime = 0
                                .VerificationStatus = BackupFilesIndex.FileVerificationStatuses.NotVerified
                                .Message = ""
                                ' Rows the previous run backed up or found unchanged (both point at
                                ' an earlier copy) are compared by write time. Rows in any other
                                ' earlier status are queued again as Pending.
                                If fileIndex.Status = BackupFilesIndex.FileIndexStatuses.BackedUp OrElse fileIndex.Status = BackupFilesIndex.FileIndexStatuses.NotChanged Then
                                    'Check for changes in file
                                    If DateDiff(DateInterval.Second, fileIndex.LastModifedDate, File.GetLastWriteTime(fileIndex.SourcePath)) <> 0 Then
                                        ' Write times are compared in whole seconds. Example: a
                                        ' recorded 10:00:00 against a file time of 10:00:00.7
                                        ' differs by 0 and stays NotChanged; against 10:00:01 it
                                        ' differs by 1 and becomes Pending.
                                        .Status = BackupFilesIndex.FileIndexStatuses.Pending
                                    Else
                                        .Status = BackupFilesIndex.FileIndexStatuses.NotChanged
                                        ' Counted as skipped right away, so these rows add to
                                        ' FilesSkipped and BytesProcessed before file processing
                                        ' begins.
                                        RaiseEvent FileSkipped(.SourcePath, GetFileSize(.SourcePath), "", Date.Now, Date.Now, "", BackupFilesIndex.FileIndexStatuses.NotChanged)
                                    End If
                                Else
                                    .Status = BackupFilesIndex.FileIndexStatuses.Pending
                                End If
                                .Type = fileIndex.Type
                                .AddNewRow()

                                ' Outlook rows are remembered so the program step below adds only
                                ' the Outlook files that appeared in the earlier index.
                                If fileIndex.Type = BackupFilesIndex.FileTypes.OutlookFile Then
                                    lstOutlookFilesToBeProcessed.Add(.SourcePath)
                                End If
                            End With

                            ' Removing the match leaves only unseen files in lstParentFiles for
                            ' the pass after the loop.
                            lstParentFiles.Remove(fileIndex.SourcePath)
                        Else
                            'Mark as deleted if not found
                            With new_fileIndex
                                .CreateNewRow()
                                .SourcePath = fileIndex.SourcePath
                                .SourceSize = fileIndex.SourceSize
                                .LastModifedDate = fileIndex.LastModifedDate
                                .DestinationPath = fileIndex.DestinationPath
                                .DestinationSize = fileIndex.DestinationSize
                                .BackupPath = fileIndex.BackupPath
                                .StartTime = Now
                                .ProcessingTime = 0
                                .VerificationStatus = BackupFilesIndex.FileVerificationStatuses.NotVerified
                                .Message = ""
                                .Type = fileIndex.Type
                                ' A file that is no longer selected stays in the index as Deleted,
                                ' still pointing at its earlier copy. The raise below counts it as
                                ' a purposeful skip.
                                .Status = BackupFilesIndex.FileIndexStatuses.Deleted
                                .AddNewRow()

                                RaiseEvent FileSkipped(fileIndex.SourcePath, 0, "", Date.Now, Date.Now, "Source file no longer exists", BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose)
                            End With
                        End If
                    End If
                Next

                ' Files missing from the earlier index are new. They get their current size and
                ' write time, no destination yet, and Pending status so PerformFileBackup2 copies
                ' them.
                If lstParentFiles.Count > 0 Then
                    'Add any remaining files now (remaining files were not in the last full backup)
                    RaiseEvent StateChanged("Adding " & lstParentFiles.Count.ToString("###,###") & " new files to record.", True)
                    For i As Integer = 0 To lstParentFiles.Count - 1
                        With new_fileIndex
                            .CreateNewRow()
                            .SourcePath = lstParentFiles.Item(i).ToString
                            .SourceSize = GetFileSize(lstParentFiles.Item(i).ToString)
                            .LastModifedDate = File.GetLastWriteTime(lstParentFiles.Item(i).ToString)
                            .DestinationPath = ""
                            .DestinationSize = 0
                            .BackupPath = m_objBackupRecord.Destination
                            .StartTime = Now
                            .ProcessingTime = 0
                            .VerificationStatus = BackupFilesIndex.FileVerificationStatuses.NotVerified
                            .Message = ""
                            .Type = BackupFilesIndex.FileTypes.File
                            .Status = BackupFilesIndex.FileIndexStatuses.Pending
                            .AddNewRow()
                        End With
                    Next
                End If

                'Get all skipped files and add to new index
                Dim rowSkippedFiles() As DataRow = m_objFileIndex.DataTable.Select("status = '" & CInt(BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose) & "'")
                ' Rows of the current index marked SkippedWithPurpose are copied with all their
                ' fields so they survive the table swap below.
                If rowSkippedFiles.Length > 0 Then
                    RaiseEvent StateChanged("Organizing skipped files.  Please be patient", True)
                    For i As Integer = 0 To rowSkippedFiles.Length - 1
                        If (i <> 0) AndAlso (i < 50 OrElse (i Mod 50) = 0 OrElse i = rowSkippedFiles.Length - 1) Then
                            RaiseEvent StateChanged("Skipped file organization " & (i / (rowSkippedFiles.Length - 1)).ToString("0.0%") & " complete", False)
                        End If

                        Dim index As New BackupFilesIndex(rowSkippedFiles(i))
                        With new_fileIndex
                            .CreateNewRow()
                            .SourcePath = index.SourcePath
                            .SourceSize = index.SourceSize
                            .LastModifedDate = index.LastModifedDate
                            .DestinationPath = index.DestinationPath
                            .DestinationSize = index.DestinationSize
                            .BackupPath = index.BackupPath
                            .StartTime = index.StartTime
                            .EndTime = index.EndTime
                            .ProcessingTime = index.ProcessingTime
                            .VerificationStatus = index.VerificationStatus
                            .Message = index.Message
                            .Status = BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose
                            .Type = index.Type
                            .AddNewRow()
                        End With
                    Next
                End If

                ' From here on, the merged table is the run's file index.
                m_objFileIndex.DataTable = new_fileIndex.DataTable
            End If

            lngDirectoryCount = m_objFileIndex.Count

            'Determine if programs need to be backed up
            Dim objPrograms As JobPrograms = Nothing
            ' A non-full run takes its programs, databases and Exchange servers from the parent
            ' job, the same source as its file list.
            If Me.Job.BackupType = Job.BackupTypes.Full Then
                objPrograms = Me.Job.Programs
            Else
                objPrograms = Me.Job.ParentJob.Programs
            End If

            Dim blnAttemptToCloseOutlook As Boolean = False
            Dim blnAttemptToRestartOutlook As Boolean = False
            ' Only the first program row is examined, and only when it is Outlook. Its close and
            ' restart flags are read here and acted on before and after the file and verification
            ' stages.
            If (Not (objPrograms Is Nothing)) AndAlso (objPrograms.Count > 0) Then
                objPrograms.CurrentRowPosition = 0

                If objPrograms.Program = JobPrograms.Programs.Outlook Then
                    RaiseEvent StateChanged("Getting Outlook file info...", True)
                    blnAttemptToCloseOutlook = objPrograms.AttemptClose
                    blnAttemptToRestartOutlook = objPrograms.AttemptRestart

                    Dim objFiles As ProgramFiles = objPrograms.Files
                    For i As Integer = 0 To objFiles.Count - 1
                        objFiles.CurrentRowPosition = i
                        If objFiles.Status = ProgramFiles.ProgramFileStatuses.Included Then
                            ' A full run adds every included Outlook file. Other runs add only
                            ' those that appeared as Outlook rows in the earlier index. Each raise
                            ' adds an OutlookFile row and its size to the totals through the
                            ' FileRetrievedForProcessing handler.
                            If (Me.Job.BackupType = Job.BackupTypes.Full) OrElse (lstOutlookFilesToBeProcessed.Contains(objFiles.Path)) Then
                                Dim lngbytes As Long = GetFileSize(objFiles.Path)
                                RaiseEvent FileRetrievedForProcessing(objFiles.Path, lngbytes, True, BackupFilesIndex.FileTypes.OutlookFile)
                                lngTotalSize += lngbytes
                            End If
                        End If
                    Next
                End If
            End If

            ' The totals are reset from the index after the Outlook rows are added, replacing the
            ' running counts kept by the retrieval handler.
            m_objBackupRecord.TotalFiles = m_objFileIndex.Count
            m_objBackupRecord.TotalBytes = lngTotalSize

            'Check to see if job has been stopped by user
            If StopRequested Then
                ' StopJob(String) raises BackupStoppedByError itself, so each of these checks
                ' reports only a user stop before returning.
                If UserStopRequested Then RaiseEvent BackupStoppedByUser(Me.Job, m_objBackupRecord)
                Return
            End If

            Dim lngTotalDBSize As Long = 0
            If Me.Job.BackupType = Job.BackupTypes.Full Then
                If Me.Job.DatabaseServers.Count > 0 Then
                    ' Database sizes are gathered up front so TotalBytes includes them before any
                    ' work starts.
                    lngTotalDBSize = AddDatabaseRecordsToIndex(Me.Job.DatabaseServers)
                End If
            Else
                If Me.Job.ParentJob.DatabaseServers.Count > 0 Then
                    lngTotalDBSize = AddDatabaseRecordsToIndex(Me.Job.ParentJob.DatabaseServers)
                End If
            End If

            If Me.Job.BackupType = Job.BackupTypes.Full Then
                If Me.Job.ExchangeServers.Count > 0 Then
                    AddExchangeRecordsToIndex(Me.Job.ExchangeServers)
                End If
            Else
                If Me.Job.ParentJob.ExchangeServers.Count > 0 Then
                    AddExchangeRecordsToIndex(Me.Job.ParentJob.ExchangeServers)
                End If
            End If

            If (Not (m_objDatabaseIndex Is Nothing)) AndAlso (m_objDatabaseIndex.Count > 0) Then
                m_objBackupRecord.TotalFiles += (m_objDatabaseIndex.Count + m_objExchangeIndex.Count)
                m_objBackupRecord.TotalBytes += lngTotalDBSize
            End If
            ' The handler writes these totals into the record and saves it, and the client
            ' receives the counts before file processing begins.
            RaiseEvent InitialDataPosted(m_objBackupRecord.TotalFiles, m_objDatabaseIndex.Count, m_objExchangeIndex.Count, m_objBackupRecord.TotalBytes)
            RaiseEvent StateChanged("Saving backup record...", True)
            m_objBackupRecord.Save()


            'Check to see if job has been stopped by user
            If StopRequested Then
                If UserStopRequested Then RaiseEvent BackupStoppedByUser(Me.Job, m_objBackupRecord)
                Return
            End If

            ' Outlook is closed before the file stage and restarted only after verification, so it
            ' stays closed while its data files are copied and compared.
            If blnAttemptToCloseOutlook Then
                RaiseEvent StateChanged("Attempting to close Outlook...", True)
                Outlook.CloseOutlook()
            End If

            RaiseEvent StateChanged("Processing files...", True)
            PerformFileBackup2(Me.Job)

            'Check to see if job has been stopped by user (PerformFileBackup2 has told of a user's stop)
            If StopRequested Then
                Return
            End If

            ' The database stage runs only when database rows exist and the station's settings
            ' allow SQL Server. Otherwise the stopped-by-error event counts it as one skip and one
            ' error, with a licensing message.
            If m_objDatabaseIndex.Count > 0 Then
                Dim dbServers As JobDatabaseServers
                If Me.Job.BackupType = Job.BackupTypes.Full Then
                    dbServers = Me.Job.DatabaseServers
                Else
                    dbServers = Me.Job.ParentJob.DatabaseServers
                End If

                RaiseEvent StateChanged("Performing SQL Backup...", True)
                Dim objConfig As New GlobalSettings
                If objConfig.AllowSQLServer Then
                    strCurrentFileOrDb = "SQL Backup"
                    PerformSQLBackup2(dbServers)
                Else
                    RaiseEvent SQLBackupStoppedByError(dbServers.ServerName, "", "", Date.Now, 0, 0, "This station is not licensed for SQL Server backups")
                End If
            End If

            'Check to see if job has been stopped by user
            If StopRequested Then
                If UserStopRequested Then RaiseEvent BackupStoppedByUser(Me.Job, m_objBackupRecord)
                Return
            End If

            ' PerformExchangeBackup2 has no Catch of its own, so its exceptions end the whole run
            ' in the Catch below, with this stage named through strCurrentFileOrDb.
            If m_objExchangeIndex.Count > 0 Then
                RaiseEvent StateChanged("Performing Exchange Backup...", True)
                Dim objConfig As New GlobalSettings
                If objConfig.AllowExchange Then
                    strCurrentFileOrDb = "Exchange Backup"
                    PerformExchangeBackup2()
                Else
                    RaiseEvent ExchangeBackupError(m_objBackupRecord.Destination, 0, Now(), 0, "This station is not licensed for Exchange Server backups")
                End If
            End If

            'Check to see if job has been stopped by user
            If StopRequested Then
                If UserStopRequested Then RaiseEvent BackupStoppedByUser(Me.Job, m_objBackupRecord)
                Return
            End If

            ' Verification runs only in AllFiles mode. The start time is set first so
            ' GetVerifyRate measures from this point.
            If Me.Job.VerificationMode = Job.VerificationModes.AllFiles Then
                m_dteVerifyStart = Date.Now
                VerifyFiles(m_objFileIndex)
            End If

            'Check to see if job has been stopped by user
            If StopRequested Then
                If UserStopRequested Then RaiseEvent BackupStoppedByUser(Me.Job, m_objBackupRecord)
                Return
            End If

            ' A failure to restart Outlook is logged and does not fail the run.
            If blnAttemptToRestartOutlook Then
                Try
                    RaiseEvent StateChanged("Attempting to restart Outlook...", True)
                    Outlook.StartOutlook()
                Catch ex As Exception
                    g_objLogger.Log("Error restarting Outlook - " & ex.Message, EventLogEntryType.Error)
                End Try
            End If

            RaiseEvent StateChanged("Running Post Commands", True)
            RunPostCommands(JobID)
            ' The record is marked Completed before the XML copy is written, so the file in the
            ' run folder carries the final status and counters.
            With m_objBackupRecord
                .EndTime = Now()
                .Status = BackupRecords.JobRunStatuses.Completed
                .Save()
            End With

            'Save the backup record to XML
            If m_objBackupRecord IsNot Nothing Then
                ' BackupRecord.xml in the run folder is the file PurgeOldBackups reads when it
                ' counts runs by folder.
                Dim strRecordPath As String = Formatter.AppendDirectorySeparatorIfNecessary(m_objBackupRecord.Destination) & "BackupRecord.xml"
                SaveBackupRecordToFile(strRecordPath, m_objBackupRecord)

                PreloadWasSuccessful = True
            End If

            ' Purge errors are logged under the purge event ID and leave the completed status
            ' unchanged.
            Try
                RaiseEvent StateChanged("Purging old backups", True)
                PurgeOldBackups(Me.Job)
            Catch ex As Exception
                g_objLogger.Log(ex, Logger.EventCategory.Backup, Logger.EventID.PurgeError, "")
            End Try

            RaiseEvent BackupCompleted(Me.Job, m_objBackupRecord)

        Catch ex As Exception
            g_objLogger.Log(ex, "Error in PerformBackup() - " & strCurrentFileOrDb)

            'Attempt to save backup record one more time
            Try
                ' A failed save here is logged, and the error report below still goes out.
                If m_objBackupRecord IsNot Nothing Then m_objBackupRecord.Save()
            Catch ex1 As Exception
                'Nothing to do here 
                g_objLogger.Log(ex1, "Error saving Backup Record in Catch Block")
            End Try
            Dim exNew As Exception
            ' When a SQL or Exchange stage was running, its name is put in front of the full
            ' exception text.
            If strCurrentFileOrDb <> "" Then
                exNew = New Exception("Current File = [" & strCurrentFileOrDb & "]" & vbCr & ex.ToString)
                RaiseEvent BackupStoppedByError(Me.Job, m_objBackupRecord, exNew)
            Else
                RaiseEvent BackupStoppedByError(Me.Job, m_objBackupRecord, ex)
            End If
        Finally
            'Save the backup record to XML if it hasn't been saved yet
            If Not PreloadWasSuccessful Then
                ' Runs that stop or fail still leave a BackupRecord.xml in the run folder.
                If m_objBackupRecord IsNot Nothing Then
                    Dim strRecordPath As String = Formatter.AppendDirectorySeparatorIfNecessary(m_objBackupRecord.Destination) & "BackupRecord.xml"
                    SaveBackupRecordToFile(strRecordPath, m_objBackupRecord)
                End If
            End If

            If m_objFileIndex IsNot Nothing Then
                m_objFileIndex.Save()
            End If
            Try
                ' Index files left empty are deleted, so the run folder keeps only indexes that
                ' have content. A failed delete is logged and ignored.
                If m_objFileIndex.Count = 0 Then
                    File.Delete(m_objFileIndex.FilePath)
                End If
            Catch ex As Exception
                g_objLogger.Log("Error deleting empty file index - " & ex.Message, EventLogEntryType.Error)
            End Try
            Try
                If m_objDatabaseIndex.Count = 0 Then
                    File.Delete(m_objDatabaseIndex.FilePath)
                End If
            Catch ex As Exception
                g_objLogger.Log("Error deleting empty database index - " & ex.Message, EventLogEntryType.Error)
            End Try
            Try
                If m_objExchangeIndex.Count = 0 Then
                    File.Delete(m_objExchangeIndex.FilePath)
                End If
            Catch ex As Exception
                g_objLogger.Log("Error deleting empty exchange index - " & ex.Message, EventLogEntryType.Error)
            End Try

            'enforce any power options
            If Not (Me.Job Is Nothing) Then
                ' The power option is applied after the state message, following two 1.5-second
                ' sleeps.
                If Me.Job.PowerOption <> Job.PowerOptions.None Then
                    RaiseEvent StateChanged("Enforcing power option [" & Me.Job.PowerOption.ToString & "]", True)
                    Thread.Sleep(1500)
                    Thread.Sleep(1500)
                    HandlePowerOption(Me.Job.PowerOption)
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds one Pending row per database of the server entry, with its size from GetDatabaseSize,
    ''' saves the database index and returns the summed size. Example: databases of 12 and 3
    ''' megabytes return 15,728,640 bytes. A database whose size cannot be read counts as 0.
    ''' </summary>
    Private Function AddDatabaseRecordsToIndex(ByVal objDatabaseServer As JobDatabaseServers) As Long
        Dim lngTotalSize As Long = 0
        If objDatabaseServer.Count > 0 Then

            RaiseEvent StateChanged("Adding SQL Database backup records...", True)
            Dim objDatabases As ServerDatabases = objDatabaseServer.Databases
            For i As Integer = 0 To objDatabases.Count - 1
                objDatabases.CurrentRowPosition = i

                'Get database size
                Dim lngSize As Long = GetDatabaseSize(objDatabaseServer, objDatabases)
                lngTotalSize += lngSize
                With m_objDatabaseIndex
                    .CreateNewRow()
                    .Database = objDatabases.Name
                    .DatabaseSize = lngSize
                    .DestinationPath = ""
                    .DestinationSize = 0
                    .LastModifedDate = Now()
                    .Message = ""
                    .ProcessingTime = 0
                    .ServerName = objDatabaseServer.ServerName
                    .StartTime = Now()
                    .Status = BackupFilesIndex.FileIndexStatuses.Pending
                    .AddNewRow()
                End With
            Next

            m_objDatabaseIndex.Save()
        End If

        Return lngTotalSize
    End Function

    ''' <summary>
    ''' Adds one Pending row per storage group of the server entry and saves the Exchange index. A
    ''' non-zero row count is what later starts the Exchange stage.
    ''' </summary>
    Private Sub AddExchangeRecordsToIndex(ByVal objServer As JobExchangeServers)
        If objServer.Count > 0 Then
            'Add all exchange databases to index
            RaiseEvent StateChanged("Adding Exchange backup record...", True)
            Dim objStorageGroups As ExchangeStorageGroups = objServer.StorageGroups
            For i As Integer = 0 To objStorageGroups.Count - 1
                objStorageGroups.CurrentRowPosition = i
                With m_objExchangeIndex
                    .CreateNewRow()
                    .DestinationPath = ""
                    .DestinationSize = 0
                    .LastModifedDate = Now()
                    .Message = ""
                    .ProcessingTime = 0
                    .ServerName = objServer.ServerName
                    .StartTime = Now()
                    .Status = BackupExchangeIndex.ExchangeIndexStatuses.Pending
                    .StorageGroup = objStorageGroups.Name
                    .AddNewRow()
                End With
            Next

            m_objExchangeIndex.Save()
        End If
    End Sub

    ''' <summary>
    ''' Writes the run record as XML. An existing file is first renamed to .old- plus its own start
    ''' time, with \, / and : turned into -. If reading or renaming it fails, it is deleted instead.
    ''' WriteXml then writes the new record at the same path.
    ''' </summary>
    Private Sub SaveBackupRecordToFile(ByVal strPath As String, ByVal objBackupRecord As BackupRecords)
        If File.Exists(strPath) Then
            Try
                'Save the existing record with it's start time as part of the filename
                Dim objRecord As New BackupRecords
                objRecord.SetFromFile(strPath)
                File.Move(strPath, strPath & ".old-" & objRecord.StartTime.ToString.Replace("\", "-").Replace("/", "-").Replace(":", "-"))
            Catch ex As Exception
                g_objLogger.Log(ex, "Error renaming existing backup record")
                'Delete the existing record
                Try
                    File.Delete(strPath)
                Catch exx As Exception
                    g_objLogger.Log(exx, "Error deleting existing backup record - " & strPath)
                End Try
            End Try
        End If
        objBackupRecord.DataTable.WriteXml(strPath)
    End Sub

#Region "NEW BACKUP METHODS"
    ''' <summary>
    ''' Copies or zips every Pending or Limbo row of the file index in order and passes over rows in
    ''' any other status. For each row it checks the destination, stop and pause requests, handles
    ''' System State through ntbackup, decides for incremental and differential runs whether the
    ''' file changed, and hands it to ProcessFile. Finally saves the index however the loop ends.
    ''' </summary>
    Private Sub PerformFileBackup2(ByVal objJob As BackupJob)
        Dim dteStart As Date
        Dim strSource As String = ""
        Dim strDestination As String = ""
        Try
            If m_objFileIndex IsNot Nothing Then
                For i As Integer = 0 To m_objFileIndex.Count - 1
                    m_objFileIndex.CurrentRowPosition = i
                    dteStart = Now

                    'Check to make sure that status is correct to process
                    If (m_objFileIndex.Status = BackupFilesIndex.FileIndexStatuses.Pending) OrElse (m_objFileIndex.Status = BackupFilesIndex.FileIndexStatuses.Limbo) Then
                        ' Each row first checks that the run folder still exists. An unreachable
                        ' destination throws, which ends the run through PerformBackup's Catch
                        ' instead of skipping every remaining row.
                        strSource = m_objFileIndex.SourcePath

                        'Check to see if backup server can be contacted
                        If Not Directory.Exists(m_objBackupRecord.Destination) Then Throw New Exception("Destination folder could not be contacted - [" & m_objBackupRecord.Destination & "]")

                        'Check to see if backup has been stopped by user or error
                        If StopRequested Then
                            'Backup has been stopped - save the file index
                            m_objFileIndex.Save()

                            ' The index was saved just above, so rows already done keep their
                            ' statuses. Only a user stop raises the event.
                            If UserStopRequested Then RaiseEvent BackupStoppedByUser(Me.Job, m_objBackupRecord)
                            Return
                        End If

                        RaiseEvent StateChanged("Processing file", False)

                        ' System State is a pseudo-row, not a path. ntbackup writes System
                        ' State.bkf under the run folder, and its output text decides whether the
                        ' row counts as processed or skipped. Continue For then moves to the next
                        ' row.
                        If m_objFileIndex.SourcePath.ToLower = "system state" Then
                            Dim strSystemStateBackupPath As String = m_objBackupRecord.Destination
                            strSystemStateBackupPath &= "System State\System State.bkf"
                            RaiseEvent FilePreProcess("System State", strSystemStateBackupPath, 0, Now)

                            RaiseEvent StateChanged("Backing up System State...", True)

                            If Not WindowsBackup.DoesFileExistInPath("ntbackup.exe") Then
                                RaiseEvent FileSkipped("System State", 0, strDestination, Date.Now, Date.Now, "Cannot backup System State because the ntbackup executable cannot be found.", BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                            Else
                                Dim sw As Stopwatch = Stopwatch.StartNew
                                Dim strResponse As String = ""

                                If objJob.VerificationMode = Job.VerificationModes.AllFiles Then
                                    strResponse = WindowsBackup.BackupSystemState(strSystemStateBackupPath, True)
                                Else
                                    strResponse = WindowsBackup.BackupSystemState(strSystemStateBackupPath, False)
                                End If
                                sw.Stop()
                                Dim lngBytes As Long = GetFileSize(strSystemStateBackupPath)

                                ' The output is searched for ntbackup's failure sentence. Any
                                ' other output counts as success, with the .bkf size used as both
                                ' source and destination size.
                                If strResponse.ToLower.Contains("the operation did not successfully complete") Then
                                    RaiseEvent FileSkipped("System State", GetFileSize(strSystemStateBackupPath), strSystemStateBackupPath, dteStart, Date.Now, strResponse, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                                Else
                                    RaiseEvent FileProcessed("System State", strSystemStateBackupPath, GetFileSize(strSystemStateBackupPath), GetFileSize(strSystemStateBackupPath), dteStart, Date.Now, sw.ElapsedMilliseconds)
                                End If
                            End If
                            Continue For
                        End If

                        'Pause if necessary
                        PauseIfNecessary()
                        'Check to see if job has been stopped by user
                        If StopRequested Then
                            m_objFileIndex.Save()
                            If UserStopRequested Then RaiseEvent BackupStoppedByUser(Me.Job, m_objBackupRecord)
                            Return
                        End If

                        Dim blnContinue As Boolean = True
                        ' For incremental and differential runs, a Pending row, a vanished source
                        ' or a missing earlier copy is processed. An existing copy whose recorded
                        ' write time matches the source to the second is skipped as NotChanged.
                        ' Full runs always process the row.
                        If objJob.BackupType = Job.BackupTypes.Incremental OrElse objJob.BackupType = Job.BackupTypes.Differential Then
                            '1. Check to see if firle is pending (never backed up)
                            '2. If file does not exist at destination follow original directive
                            '   to include a file that may have been deleted.
                            '3. If the data stamp has not changed
                            '     then don't bother backing it up
                            If m_objFileIndex.Status = BackupFilesIndex.FileIndexStatuses.Pending Then
                                blnContinue = True
                            ElseIf Not File.Exists(m_objFileIndex.SourcePath) Then
                                blnContinue = True
                            Else
                                ' The earlier copy sits at the row's BackupPath plus its relative
                                ' DestinationPath, inside the run that made it.
                                Dim strRootBackupPath As String = Formatter.AppendDirectorySeparatorIfNecessary(m_objFileIndex.BackupPath)
                                strRootBackupPath &= m_objFileIndex.DestinationPath
                                If Not File.Exists(strRootBackupPath) Then
                                    blnContinue = True
                                ElseIf DateDiff(DateInterval.Second, File.GetLastWriteTime(m_objFileIndex.SourcePath), m_objFileIndex.LastModifedDate) = 0 Then
                                    blnContinue = False
                                Else
                                    blnContinue = True
                                End If
                            End If
                        End If
                        strDestination = GetDestinationPath(m_objBackupRecord.Destination, m_objFileIndex.SourcePath, objJob.OutputFileType)
                        RaiseEvent FilePreProcess(m_objFileIndex.SourcePath, strDestination, m_objFileIndex.SourceSize, Now)
                        ' A destination longer than 255 characters is skipped as an error without
                        ' being attempted.
                        If strDestination.Length > 255 Then
                            RaiseEvent FileSkipped(m_objFileIndex.SourcePath, m_objFileIndex.SourceSize, strDestination, dteStart, Date.Now, "Destination path is greater than 255 characters and cannot be processed", BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                        Else
                            If blnContinue Then
                                If File.Exists(m_objFileIndex.SourcePath) Then
                                    'Process the file
                                    Try
                                        ProcessFile(dteStart)
                                    Catch ex As System.IO.IOException
                                        g_objLogger.Log(ex, "")
                                        'Some IOException errors can be overcome by reconnecting (meaning 1445 and 1390)
                                        If ex.Message.Contains("space") And ex.Message.Contains("disk") Then
                                            ' A full disk or exhausted server storage is rethrown
                                            ' and ends the run through PerformBackup's Catch. Any
                                            ' other IO error only skips this file.
                                            Throw ex
                                        ElseIf ex.Message.ToLower.Contains("not enough server storage is available to process this command") Then
                                            Throw ex
                                        Else
                                            Dim strError_IO As String = ex.Message
                                            RaiseEvent FileSkipped(m_objFileIndex.SourcePath, m_objFileIndex.SourceSize, strDestination, dteStart, Date.Now, strError_IO, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                                        End If
                                    Catch ex As Exception
                                        g_objLogger.Log(ex, "")
                                        RaiseEvent FileSkipped(m_objFileIndex.SourcePath, m_objFileIndex.SourceSize, strDestination, dteStart, Date.Now, ex.Message, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                                    End Try
                                Else
                                    ' A vanished source is a purposeful skip for incremental and
                                    ' differential runs, but an error for a full run.
                                    If Me.Job.BackupType = Job.BackupTypes.Differential OrElse Me.Job.BackupType = Job.BackupTypes.Incremental Then
                                        RaiseEvent FileSkipped(m_objFileIndex.SourcePath, m_objFileIndex.SourceSize, strDestination, dteStart, Date.Now, "File has been removed since the owning backup was run", BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose)
                                    Else
                                        RaiseEvent FileSkipped(m_objFileIndex.SourcePath, m_objFileIndex.SourceSize, strDestination, dteStart, Date.Now, m_strSOURCE_FILE_NOT_FOUND, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                                    End If
                                End If
                            Else
                                ' An unchanged file counts as skipped with NotChanged, so its row
                                ' keeps pointing at the earlier copy.
                                RaiseEvent FileSkipped(m_objFileIndex.SourcePath, m_objFileIndex.SourceSize, strDestination, dteStart, Date.Now, m_strSOURCE_FILE_NOT_UPDATED, BackupFilesIndex.FileIndexStatuses.NotChanged)
                            End If
                        End If
                    End If
                Next
            End If
            strSource = ""

            'Check to see if backup has been stopped by user or error
            If StopRequested Then
                If UserStopRequested Then RaiseEvent BackupStoppedByUser(Me.Job, m_objBackupRecord)
                Return
            End If
        Finally
            'ALWAYS save the file index
            If m_objFileIndex IsNot Nothing Then m_objFileIndex.Save()
        End Try
    End Sub

    ''' <summary>
    ''' While a pause is requested, blocks the calling thread in 500 ms steps; a stop request also
    ''' ends the wait. BackupResumed is raised only when the wait ended without a stop.
    ''' </summary>
    Private Sub PauseIfNecessary()
        If PauseRequested Then
            RaiseEvent StateChanged("Paused", True)
            RaiseEvent BackupPaused()
            While PauseRequested And Not StopRequested
                Threading.Thread.Sleep(500)
            End While
            If Not StopRequested Then RaiseEvent BackupResumed()
        End If
    End Sub

    ''' <summary>
    ''' Returns the last folder name of a path, including its leading separator. Example: C:\B\Run1\
    ''' loses its trailing \ to become C:\B\Run1, and Substring from the last \ gives \Run1. A path
    ''' with no \ comes back unchanged.
    ''' </summary>
    Private Function GetBackupFolderNameFromPath(ByVal strPath As String) As String
        Dim strValue As String = ""
        If strPath.EndsWith("\") Then
            strValue = strPath.Substring(0, strPath.Length - 1)
        Else
            strValue = strPath
        End If
        If strValue.Contains("\") Then strValue = strValue.Substring(strValue.LastIndexOf("\"))
        Return strValue
    End Function

    ''' <summary>
    ''' Through ByRef, adds one file and its size to the caller's count and total for each included
    ''' Outlook file that exists on disk. Other program types add nothing, and a Nothing program
    ''' list leaves both values unchanged.
    ''' </summary>
    Private Shared Sub AdjustFileSizeAndCountByPrograms(ByVal objPrograms As JobPrograms, ByRef intFileCount As Integer, ByRef lngFileSize As Long)
        If objPrograms IsNot Nothing Then
            For i As Integer = 0 To objPrograms.Count - 1
                objPrograms.CurrentRowPosition = i
                Select Case objPrograms.Program
                    Case JobPrograms.Programs.Outlook
                        Dim objFiles As ProgramFiles = objPrograms.Files
                        For j As Integer = 0 To objFiles.Count - 1
                            objFiles.CurrentRowPosition = j
                            If objFiles.Status = ProgramFiles.ProgramFileStatuses.Included Then
                                If File.Exists(objFiles.Path) Then
                                    intFileCount += 1
                                    lngFileSize += GetFileSize(objFiles.Path)
                                End If
                            End If
                        Next
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Connects with Windows or SQL login, finds the database by name and returns its size,
    ''' treating SQL-DMO's Size as megabytes: 12 becomes 12,582,912 bytes. Any failure leaves 0,
    ''' printed only to the debug output. The disconnect in Finally is attempted either way.
    ''' </summary>
    Private Function GetDatabaseSize(ByVal objServer As JobDatabaseServers, ByVal objDB As ServerDatabases) As Long
        Dim lngSize As Long = 0
        If Not objServer Is Nothing Then
            RaiseEvent StateChanged("Getting SQL Server size info...", True)
            'Get size
            Try
                m_objSQLServer = New SQLDMO.SQLServer2Class()
                If objServer.AuthenticationType = JobDatabaseServers.ServerAuthenticationTypes.Windows Then
                    m_objSQLServer.LoginSecure = True
                    m_objSQLServer.Connect(objServer.ServerName)
                Else
                    m_objSQLServer.LoginSecure = False
                    m_objSQLServer.Connect(objServer.ServerName, objServer.UserName, objServer.Password)
                End If
                For Each objDatabase As SQLDMO.Database In m_objSQLServer.Databases
                    If objDatabase.Name = objDB.Name Then
                        lngSize += objDatabase.Size * 1024 * 1024L
                    End If
                Next
            Catch ex As Exception
                Debug.Print(ex.Message)
            Finally
                Try
                    m_objSQLServer.DisConnect()
                Catch exx As Exception
                    g_objLogger.Log("Error disconnecting from SQL Server during retrieval of data - " & exx.Message, EventLogEntryType.Information)
                End Try
            End Try
        End If
        Return lngSize
    End Function

    ''' <summary>
    ''' Backs up each row of the database index in turn into a SQL Server folder under the run
    ''' folder, one .bak file per database. Each database's failure is handled on its own, so the
    ''' loop goes on to the next one.
    ''' </summary>
    Private Sub PerformSQLBackup2(ByVal objDatabaseServer As JobDatabaseServers)
        Dim strDestinationPath As String = m_objBackupRecord.Destination & "SQL Server\"
        If Not (Directory.Exists(strDestinationPath)) Then
            Directory.CreateDirectory(strDestinationPath)
        End If

        For i As Integer = 0 To m_objDatabaseIndex.Count - 1
            m_objDatabaseIndex.CurrentRowPosition = i

            RaiseEvent SQLBackupStarted(m_objDatabaseIndex.ServerName, m_objDatabaseIndex.Database)
            g_objLogger.Log("Starting SQL Server Backup for Server [" & m_objDatabaseIndex.ServerName & "] and Database [" & m_objDatabaseIndex.Database & "]", Nothing, Nothing, EventLogEntryType.Information)
            Dim sw As Stopwatch = Stopwatch.StartNew
            Dim dteStart As DateTime = Date.Now
            Dim strFilePath As String = strDestinationPath.Replace("[BACKUP_NAME]", m_objDatabaseIndex.ServerName.Replace("\", "-") & "-" & m_objDatabaseIndex.Database & ".bak")
            ' The file name joins server and database, with any \ in the server name turned into
            ' -. Example: server SRV\INST and database Sales give SRV-INST-Sales.bak.
            strFilePath = strDestinationPath & m_objDatabaseIndex.ServerName.Replace("\", "-") & "-" & m_objDatabaseIndex.Database & ".bak"
            Try
                With m_objDatabaseIndex
                    .LastModifedDate = Date.Now
                    ' The row stores the path relative to the run folder, beginning with \.
                    .DestinationPath = strFilePath.Replace(m_objBackupRecord.Destination, "\")
                    .StartTime = Now()
                End With

                m_objSQLServer = New SQLDMO.SQLServer2Class()
                m_objSQLBackup = New SQLDMO.Backup2Class()

                RaiseEvent StateChanged("Connecting to SQL Server...", True)
                If objDatabaseServer.AuthenticationType = JobDatabaseServers.ServerAuthenticationTypes.Windows Then
                    m_objSQLServer.LoginSecure = True
                    m_objSQLServer.Connect(objDatabaseServer.ServerName)
                Else
                    m_objSQLServer.LoginSecure = False
                    m_objSQLServer.Connect(objDatabaseServer.ServerName, objDatabaseServer.UserName, objDatabaseServer.Password)
                End If
                Dim intCount As Integer
                ' SQL-DMO collections are 1-based, hence 1 To Count. The live size replaces the
                ' one recorded when the row was added and is counted as compressor input.
                For intCount = 1 To m_objSQLServer.Databases.Count
                    If m_objSQLServer.Databases.Item(intCount).Name = m_objDatabaseIndex.Database Then
                        m_objDatabaseIndex.DatabaseSize = m_objSQLServer.Databases.Item(intCount).Size * 1024 * 1024L
                        m_lngBytesSentToCompressor += m_objDatabaseIndex.DatabaseSize
                        m_objDatabaseIndex.Save()
                        Exit For
                    End If
                Next

                ' In Overwrite mode, an earlier .bak at the same path is deleted before the new
                ' backup is written.
                If Me.Job.ProcessType = Job.ProcessTypes.Overwrite Then
                    If File.Exists(strFilePath) Then
                        RaiseEvent StateChanged("Deleting existing database backup...", True)
                        File.Delete(strFilePath)
                    End If
                End If

                RaiseEvent StateChanged("Backing up SQL Server database...", True)
                'Setup Backup Parameters
                With m_objSQLBackup
                    .Action = SQLDMO.SQLDMO_BACKUP_TYPE.SQLDMOBackup_Database
                    .Database = m_objDatabaseIndex.Database
                    ' SQL-DMO takes backup device file names in square brackets.
                    ' PercentCompleteNotification = 1 requests a progress callback at every
                    ' percent.
                    .Files = "[" & strFilePath & "]"
                    .MediaName = m_objDatabaseIndex.Database
                    .BackupSetDescription = "Backup Initiated by ION"
                    .BackupSetName = "ION"
                    .PercentCompleteNotification = 1

                    m_objSQLBackup.SQLBackup(m_objSQLServer)
                    m_objSQLServer.DisConnect()

                    ' A user stop during SQLBackup marks this database SkippedWithPurpose. PerformBackup
                    ' raises stopped-by-user once the loop has returned.
                    If UserStopRequested Then
                        m_objDatabaseIndex.Status = BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose
                    Else
                        ' Only a finished backup records its output size and adds that size to the
                        ' compressor output.
                        m_objDatabaseIndex.Status = BackupFilesIndex.FileIndexStatuses.BackedUp
                        m_objDatabaseIndex.DestinationSize = GetFileSize(strFilePath)
                        m_lngBytesSpitOutFromCompressor += m_objDatabaseIndex.DestinationSize
                    End If
                End With
                sw.Stop()
                m_objDatabaseIndex.ProcessingTime = CLng(sw.Elapsed.TotalMilliseconds)
                m_objDatabaseIndex.Save()
                ' A user stop returns before the completed event, so this database is not counted
                ' as processed.
                If UserStopRequested Then Return

                g_objLogger.Log("SQL Server Backup for Server [" & objDatabaseServer.ServerName & "] and Database [" & m_objDatabaseIndex.Database & "] took " & CStr(sw.Elapsed.TotalMinutes) & " minutes", Nothing, Nothing, EventLogEntryType.Information)

                RaiseEvent SQLBackupCompleted(objDatabaseServer.ServerName, m_objDatabaseIndex.Database, strFilePath, m_objDatabaseIndex.DatabaseSize, dteStart, sw.ElapsedMilliseconds)

            Catch ex As Exception
                sw.Stop()
                g_objLogger.Log("SQL Server Backup for Server [" & objDatabaseServer.ServerName & "] and Database [" & m_objDatabaseIndex.Database & "] failed.  Error= " & ex.Message, Nothing, Nothing, EventLogEntryType.Error)

                ' The size stored in the row is reported with the error so the handler can add it
                ' to BytesProcessed. If reading it fails, 0 is reported.
                Dim lngDBSize As Long = 0
                Try
                    m_objDatabaseIndex.Status = BackupFilesIndex.FileIndexStatuses.SkippedDueToError
                    m_objDatabaseIndex.Message = ex.Message
                    m_objDatabaseIndex.ProcessingTime = CLng(sw.Elapsed.TotalMilliseconds)
                    m_objDatabaseIndex.Save()
                    lngDBSize = m_objDatabaseIndex.DatabaseSize
                Catch exx As Exception
                    g_objLogger.Log(exx, "Error getting database size")
                End Try

                RaiseEvent SQLBackupStoppedByError(objDatabaseServer.ServerName, m_objDatabaseIndex.Database, strFilePath, dteStart, sw.Elapsed.TotalSeconds, lngDBSize, ex.Message)

                Try
                    m_objSQLServer.DisConnect()
                Catch exx As Exception
                    g_objLogger.Log("Error disconnecting from SQL Server - " & ex.Message, EventLogEntryType.Warning)
                End Try
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Backs up all Exchange storage groups in one ntbackup run. A BKS file is built from the
    ''' Exchange index, the backup writes into an Exchange folder under the run folder, and the
    ''' output text decides which event fires. With no Catch, any exception reaches PerformBackup's
    ''' Catch, and the stopwatch stops in Finally either way.
    ''' </summary>
    Private Sub PerformExchangeBackup2()
        Dim dteStart As DateTime = Date.Now
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim strDestinationPath As String = ""
        Dim strResponse As String = ""
        Try
            RaiseEvent ExchangeBackupStarted()

            'Create destination path
            strDestinationPath = Formatter.AppendDirectorySeparatorIfNecessary(Me.BackupRecord.Destination) & "Exchange\"
            If Not Directory.Exists(strDestinationPath) Then Directory.CreateDirectory(strDestinationPath)

            Dim strBKSPath As String = ExchangeBackerUpper.CreateBKSFile(Me.m_objExchangeIndex)
            ' An empty path from CreateBKSFile counts as failure.
            If strBKSPath = "" Then Throw New Exception("Error encountered when attempting to create BKS file")

            'Run the backup
            strResponse = ExchangeBackerUpper.RunBackup(strBKSPath, "Exchange Backup", "Exchange Backup run by ION at " & Date.Now.ToString.Replace("/", "-").Replace("\", "-").Replace(":", "_"), strDestinationPath)
        Finally
            sw.Stop()
        End Try

        ' Uses the same failure sentence as the System State check. The size passed on is 0 in
        ' both outcomes.
        If strResponse.ToLower.Contains("the operation did not successfully complete") Then
            RaiseEvent ExchangeBackupError(strDestinationPath, 0, dteStart, sw.Elapsed.TotalSeconds, strResponse)
        Else
            RaiseEvent ExchangeBackupCompleted(strDestinationPath, 0, dteStart, sw.Elapsed.TotalSeconds)
        End If

        ' Saves the rows that the event handlers just updated.
        m_objExchangeIndex.Save()
    End Sub

    Private Sub BackupSQL(ByVal objServer As Object)
        Try
            Dim objSQLServer As SQLDMO.SQLServer = CType(objServer, SQLDMO.SQLServer)
            m_objSQLBackup.SQLBackup(objSQLServer)
        Catch ex As Exception
            g_objLogger.Log(ex, "Error in BackupSQL")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Compares each BackedUp row's source with its copy: existence first, then length, then byte
    ''' by byte. Each result goes out as FileVerifiedSuccess or FileVerifiedFailed, whose handlers
    ''' update the counters. A stop exits at once; the inner Finally still closes the streams and
    ''' the outer one saves the index.
    ''' </summary>
    Private Function VerifyFiles(ByVal objFileIndex As BackupFilesIndex) As Integer
        Dim intVerified As Integer = 0
        RaiseEvent StateChanged("Verifying Files", True)
        Try
            For i As Integer = 0 To objFileIndex.Count - 1
                objFileIndex.CurrentRowPosition = i
                If StopRequested Then Exit Function
                If objFileIndex.Status = BackupFilesIndex.FileIndexStatuses.BackedUp Then
                    RaiseEvent FilePreVerify(objFileIndex.SourcePath)

                    ' The copy path is the run folder plus the row's relative path. Example:
                    ' GetDirectoryName turns D:\B\Run1\ into D:\B\Run1, the separator is appended
                    ' back, and C\docs\a.txt is added.
                    Dim strDestinationPath As String = Formatter.AppendDirectorySeparatorIfNecessary(Path.GetDirectoryName(m_objBackupRecord.Destination)) & objFileIndex.DestinationPath

                    If Not File.Exists(objFileIndex.SourcePath) Then
                        RaiseEvent FileVerifiedFailed(objFileIndex.SourcePath, objFileIndex.SourceSize, "Source path cannot be found for verification", True)
                        Continue For
                    End If

                    If Not File.Exists(strDestinationPath) Then
                        RaiseEvent FileVerifiedFailed(objFileIndex.SourcePath, objFileIndex.SourceSize, "Destination path cannot be found for verification", True)
                        Continue For
                    End If

                    ' Both files are opened read-only with ReadWrite sharing, so a file another
                    ' process still has open can be compared. A zipped copy is unzipped into a
                    ' temporary file that deletes itself when closed.
                    Dim strmSource As New System.IO.FileStream(objFileIndex.SourcePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Dim strmDestination As Stream = New System.IO.FileStream(strDestinationPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    ' A zipped copy is compared through its one entry, unzipped with the job's password.
                    If Me.Job.OutputFileType = MessageTranslator.OutputFileTypes.Zip Then
                        Dim objArchive As New Archive
                        objArchive.Password = Me.Job.Password
                        objArchive.Open(strmDestination)
                        Dim strmUnzipped As New FileStream(Path.GetTempFileName, FileMode.Open, FileAccess.ReadWrite, FileShare.None, 4096, FileOptions.DeleteOnClose)
                        objArchive(0).Unzip(strmUnzipped)
                        strmUnzipped.Position = 0
                        strmDestination.Close()
                        strmDestination = strmUnzipped
                    End If

                    ' Unequal lengths fail at once, without reading any bytes.
                    If strmSource.Length <> strmDestination.Length Then
                        strmSource.Close()
                        strmDestination.Close()

                        RaiseEvent FileVerifiedFailed(objFileIndex.SourcePath, objFileIndex.SourceSize, "File lengths did not match", True)
                        Continue For
                    End If

                    Dim sw As Stopwatch = Stopwatch.StartNew
                    Try
                        Dim lngTotalBytes As Long = strmSource.Length
                        Dim intSource, intDestination, intResult As Integer
                        Dim lngCount As Long
                        RaiseEvent ByteComparisonStart(lngTotalBytes, objFileIndex.SourcePath)
                        lngCount = 0
                        ' Reads one byte from each stream per pass until the two differ or the
                        ' source ends (-1). The lengths are already equal, so on a full match both
                        ' streams reach -1 together, and intSource - intDestination is 0 only when
                        ' every byte matched.
                        Do
                            intSource = strmSource.ReadByte
                            intDestination = strmDestination.ReadByte
                            lngCount += 1
                            If StopRequested Then Exit Function

                            Dim intPercentComplete As Integer
                            ' Example: 250 bytes into a 1,000-byte file gives 25 percent, and an
                            ' empty file reports 1. Progress is raised every 250 bytes.
                            If lngTotalBytes = 0 Then intPercentComplete = 1 Else intPercentComplete = CInt((lngCount * 100.0F) / lngTotalBytes)

                            If (lngCount Mod 250) = 0 Then RaiseEvent ByteComparisonProgress(intPercentComplete, objFileIndex.SourcePath, objFileIndex.SourceSize)
                        Loop Until (intSource <> intDestination) Or (intSource = -1)
                        sw.Stop()
                        intResult = intSource - intDestination
                        If intResult = 0 Then
                            RaiseEvent FileVerifiedSuccess(objFileIndex.SourcePath, objFileIndex.SourceSize)
                        Else
                            RaiseEvent FileVerifiedFailed(objFileIndex.SourcePath, objFileIndex.SourceSize, "File verification failed because byte did not match", True)
                        End If
                    Catch ex As Exception
                        sw.Stop()
                        RaiseEvent FileVerifiedFailed(objFileIndex.SourcePath, objFileIndex.SourceSize, ex.Message, True)
                    Finally
                        strmSource.Close()
                        strmDestination.Close()
                    End Try
                End If
            Next
        Finally
            If objFileIndex.Count > 0 Then
                RaiseEvent StateChanged("Updating file index after verification...", True)
                objFileIndex.Save()
            End If
        End Try
        RaiseEvent StateChanged("Verification Complete", True)
    End Function

#Region "SHARED FUNCTIONS"

    ''' <summary>
    ''' Appends the source's file name to the temp folder and makes the result unique. No separator
    ''' is added, so the folder passed in must already end in one.
    ''' </summary>
    Friend Shared Function GetTempPathForFile(ByVal strSource As String, ByVal strTempPath As String) As String
        strTempPath &= Path.GetFileName(strSource)
        strTempPath = AdjustNameToBeUniqueIfPathAlreadyExists(strTempPath)
        Return strTempPath
    End Function

    ''' <summary>
    ''' Returns a path to a temp folder on the local drive to de-dup the files when writing the cd/dvd
    ''' </summary>
    Friend Shared Function GetIndexTempLocationForCD(ByVal objJob As BackupJob) As String
        ' Builds the temp folder, then the naming-convention folder, then a separator, and makes
        ' the whole path unique so an existing folder of that name is not reused.
        Dim strPath As String = My.Computer.FileSystem.SpecialDirectories.Temp
        strPath = Formatter.AppendDirectorySeparatorIfNecessary(strPath)
        Dim strFolder As String = GetValueForNamingConvention(objJob)
        strFolder = Formatter.AppendDirectorySeparatorIfNecessary(strFolder)
        strPath &= strFolder
        strPath = AdjustNameToBeUniqueIfPathAlreadyExists(strPath)

        Return strPath
    End Function
#End Region

#Region "PRIVATE SHARED FUNCTIONS"
    ''' <summary>
    ''' Run folder = job destination + naming-convention value + separator, so the result always
    ''' ends in a separator, which later code relies on when appending names. In Overwrite mode an
    ''' existing folder of that name is deleted with its contents. A failed delete is logged and the
    ''' path is still returned.
    ''' </summary>
    Private Function GetOperationFolderPath(ByVal objJob As BackupJob) As String
        Dim strPath As String
        strPath = objJob.Destination
        strPath = Formatter.AppendDirectorySeparatorIfNecessary(strPath)
        Dim strFolder As String = GetValueForNamingConvention(objJob)
        strPath = strPath & strFolder & Path.DirectorySeparatorChar
        If objJob.ProcessType = Job.ProcessTypes.Overwrite Then
            If Directory.Exists(strPath) Then
                Try
                    Directory.Delete(strPath, True)
                Catch ex As Exception
                    g_objLogger.Log(ex, Logger.EventCategory.Backup, Nothing, "")
                    Debug.Print(ex.Message)
                End Try
                g_objLogger.Log("Backup folder already exists and overwrite is selected.  Folder was deleted and recreated", EventLogEntryType.Information)
            End If
        End If
        Return strPath
    End Function

    ''' <summary>
    ''' Uses the job's own name and naming convention with the current time.
    ''' </summary>
    Friend Shared Function GetValueForNamingConvention(ByVal objJob As BackupJob) As String
        Return GetValueForNamingConvention(objJob.Name, objJob.NamingConvention)
    End Function

    ''' <summary>
    ''' Replaces date tokens with parts of the current time, longer tokens before shorter ones so
    ''' MMMM is not consumed by MM, or yyyy by yy. The job name is inserted only afterwards, so
    ''' letters in it are never read as tokens. \, / and : are turned into - and _ last so the
    ''' result works as a folder name. Example: [Job Name] hh:mm for job Nightly gives Nightly, then
    ''' the hour and minute joined by _.
    ''' </summary>
    Friend Shared Function GetValueForNamingConvention(ByVal strJobName As String, ByVal strConvention As String) As String
        Dim strValue As String = strConvention
        strValue = strValue.Replace("MMMM", Date.Now.ToString("MMMM"))
        strValue = strValue.Replace("MMM", Date.Now.ToString("MMM"))
        strValue = strValue.Replace("MM", Date.Now.ToString("MM"))
        strValue = strValue.Replace("dddd", Date.Now.ToString("dddd"))
        strValue = strValue.Replace("ddd", Date.Now.ToString("ddd"))
        strValue = strValue.Replace("dd", Date.Now.ToString("dd"))
        strValue = strValue.Replace("yyyy", Date.Now.ToString("yyyy"))
        strValue = strValue.Replace("yy", Date.Now.ToString("yy"))
        strValue = strValue.Replace("hh", Date.Now.ToString("hh"))
        strValue = strValue.Replace("HH", Date.Now.ToString("HH"))
        strValue = strValue.Replace("mm", Date.Now.ToString("mm"))
        strValue = strValue.Replace("ss", Date.Now.ToString("ss"))
        strValue = strValue.Replace("tt", Date.Now.ToString("tt"))
        strValue = strValue.Replace("zzz", Date.Now.ToString("zzz"))

        strValue = strValue.Replace("[Job Name]", strJobName)
        strValue = strValue.Replace("\", "-").Replace("/", "-").Replace(":", "_")
        Return strValue
    End Function

    ''' <summary>
    ''' Makes the same replacements as the overload above, but uses the given date instead of the
    ''' current time.
    ''' </summary>
    Friend Shared Function GetValueForNamingConvention(ByVal strJobName As String, ByVal strConvention As String, ByVal dteDate As Date) As String
        Dim strValue As String = strConvention
        strValue = strValue.Replace("MMMM", dteDate.ToString("MMMM"))
        strValue = strValue.Replace("MMM", dteDate.ToString("MMM"))
        strValue = strValue.Replace("MM", dteDate.ToString("MM"))
        strValue = strValue.Replace("dddd", dteDate.ToString("dddd"))
        strValue = strValue.Replace("ddd", dteDate.ToString("ddd"))
        strValue = strValue.Replace("dd", dteDate.ToString("dd"))
        strValue = strValue.Replace("yyyy", dteDate.ToString("yyyy"))
        strValue = strValue.Replace("yy", dteDate.ToString("yy"))
        strValue = strValue.Replace("hh", dteDate.ToString("hh"))
        strValue = strValue.Replace("HH", dteDate.ToString("HH"))
        strValue = strValue.Replace("mm", dteDate.ToString("mm"))
        strValue = strValue.Replace("ss", dteDate.ToString("ss"))
        strValue = strValue.Replace("tt", dteDate.ToString("tt"))
        strValue = strValue.Replace("zzz", dteDate.ToString("zzz"))

        strValue = strValue.Replace("[Job Name]", strJobName)
        strValue = strValue.Replace("\", "-").Replace("/", "-").Replace(":", "_")
        Return strValue
    End Function

    ''' <summary>
    ''' Starts a FileMover2 copy and polls IsBusy every 2 ms; on a stop it cancels, waits 525 ms and
    ''' jumps past the loop. Errored decides the outcome: success raises FileProcessed with both
    ''' sizes read from disk, and failure raises FileSkipped with the mover's message.
    ''' </summary>
    Private Sub CopyFile(ByVal strSource As String, ByVal strDestination As String, ByVal objJob As BackupJob, ByVal dteStart As Date)
        RaiseEvent StateChanged("Copying file", False)
        Try
            Dim sw As Stopwatch = New Stopwatch
            sw = Stopwatch.StartNew()
            Try
                If Not Directory.Exists(IO.Path.GetDirectoryName(strDestination)) Then
                    Directory.CreateDirectory(IO.Path.GetDirectoryName(strDestination))
                End If
            Catch ex As IO.PathTooLongException
                ' When the directory name is too long for GetDirectoryName, the folder is taken as
                ' everything before the last \.
                Dim strPath As String = strDestination.Substring(0, strDestination.LastIndexOf("\"))
                If Not Directory.Exists(strPath) Then
                    Directory.CreateDirectory(strPath)
                End If
            End Try

            m_objFileMover.SourcePath = strSource
            m_objFileMover.DestinationPath = strDestination
            m_objFileMover.Copy()

            While m_objFileMover.IsBusy
                Threading.Thread.Sleep(2)
                If StopRequested Then
                    m_objFileMover.Cancel()
                    Threading.Thread.Sleep(525)
                    GoTo 1
                End If
            End While
1:          sw.Stop()

            ' The paths are cleared so the shared mover holds nothing for the next file.
            m_objFileMover.SourcePath = ""
            m_objFileMover.DestinationPath = ""

            If Not (m_objFileMover.Errored) Then
                RaiseEvent FileProcessed(strSource, strDestination, GetFileSize(strSource), GetFileSize(strDestination), dteStart, Date.Now, sw.ElapsedMilliseconds)
            Else
                RaiseEvent FileSkipped(strSource, 0, strDestination, dteStart, Date.Now, m_objFileMover.ErrorMessage, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
            End If
        Catch ex As IO.IOException
            ' A full destination disk is rethrown unchanged so the callers can end the run. Other
            ' IO errors are logged with the file name and only skip this file.
            Dim ex1 As New Exception("Current File = " & strSource & " -- " & ex.ToString)
            'Some IOException errors can be overcome by reconnecting (meaning 1445 and 1390)
            If ex.Message.ToLower.Contains("disk") And ex.Message.ToLower.Contains("space") Then
                'Not enough disk space on the remote server
                'Therefore, throw ex instead of ex1
                Throw ex
            End If
            g_objLogger.Log(ex1, Logger.EventCategory.Backup, Logger.EventID.CopyFileError, "")
            RaiseEvent FileSkipped(strSource, GetFileSize(strSource), strDestination, dteStart, Date.Now, ex.Message, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
        Catch ex As Exception
            Dim ex1 As New Exception("Current File = " & strSource & " -- " & ex.ToString)
            g_objLogger.Log(ex1, Logger.EventCategory.Backup, Logger.EventID.CopyFileError, "")
            RaiseEvent FileSkipped(strSource, GetFileSize(strSource), strDestination, dteStart, Date.Now, ex.Message, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
        End Try
    End Sub

    ''' <summary>
    ''' Processes the current row of m_objFileIndex. System State goes through ntbackup; any other
    ''' row first has an orphaned destination removed and an over-long path rejected, then is copied
    ''' or zipped according to the job's output type. Results reach the run only through
    ''' FileProcessed, FileSkipped and FileDeleted. Full-disk and server-storage IO errors are
    ''' rethrown; any other error skips the file.
    ''' </summary>
    Private Sub ProcessFile(ByVal dteStart As Date)
        Try
            Dim strSourcePath As String

            Dim strDestination As String = ""
            ' Outlook files use their own destination layout. A row of any other type leaves the
            ' destination blank.
            If m_objFileIndex.Type = BackupFilesIndex.FileTypes.File Then
                strDestination = GetDestinationPath(m_objBackupRecord.Destination, m_objFileIndex.SourcePath, Me.Job.OutputFileType)
            ElseIf m_objFileIndex.Type = BackupFilesIndex.FileTypes.OutlookFile Then
                strDestination = GetOutlookDestinationPath(m_objBackupRecord.Destination, m_objFileIndex.SourcePath, Me.Job.OutputFileType)
            End If

            'Check for System State 
            If m_objFileIndex.SourcePath.ToLower = "system state" Then
                strSourcePath = m_objBackupRecord.Destination
                strSourcePath &= "System State\System State.bkf"
                RaiseEvent FilePreProcess("System State", strSourcePath, 0, Now)

                RaiseEvent StateChanged("Backing up System State.  This can take up to an hour depending on your configuration. It typically takes between 5-15 minutes.", True)

                'Check to see if NTBACKUP is located on the source server
                If Not WindowsBackup.DoesFileExistInPath("ntbackup.exe") Then
                    RaiseEvent FileSkipped("System State", 0, strDestination, dteStart, Date.Now, "Cannot backup System State because the ntbackup executable cannot be found.", BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                    Return
                End If

                Dim sw As Stopwatch = Stopwatch.StartNew()
                Dim strResponse As String = ""
                If Me.Job.VerificationMode = Job.VerificationModes.AllFiles Then
                    strResponse = WindowsBackup.BackupSystemState(strSourcePath, True)
                Else
                    strResponse = WindowsBackup.BackupSystemState(strSourcePath, False)
                End If
                sw.Stop()
                Dim lngBytes As Long = GetFileSize(strSourcePath)

                If strResponse.ToLower.Contains("the operation did not successfully complete") Then
                    RaiseEvent FileSkipped("System State", lngBytes, strSourcePath, dteStart, Date.Now, strResponse, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                Else
                    RaiseEvent FileProcessed("System State", strSourcePath, lngBytes, GetFileSize(strSourcePath), dteStart, Date.Now, sw.ElapsedMilliseconds)
                End If
            Else
                ' If the source is gone and a copy exists, the copy is deleted and nothing more is
                ' done for this row.
                If DeleteDestinationFileIfSourceDoesNotExist(m_objFileIndex.SourcePath, strDestination) Then
                    Return
                End If

                Dim lngBytes As Long
                Dim blnContinue As Boolean = True

                lngBytes = GetFileSize(m_objFileIndex.SourcePath)

                RaiseEvent FilePreProcess(m_objFileIndex.SourcePath, strDestination, lngBytes, Now)
                If strDestination.Length > 255 Then
                    RaiseEvent FileSkipped(m_objFileIndex.SourcePath, lngBytes, strDestination, dteStart, Date.Now, "Destination path is greater than 255 characters and cannot be processed", BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                    Return
                End If

                If File.Exists(m_objFileIndex.SourcePath) Then
                    Try
                        If Job.OutputFileType = MessageTranslator.OutputFileTypes.SameAsOriginal Then
                            CopyFile(m_objFileIndex.SourcePath, strDestination, Me.Job, dteStart)
                        ElseIf Job.OutputFileType = MessageTranslator.OutputFileTypes.Zip Then
                            CompressFile(m_objFileIndex.SourcePath, strDestination, Me.Job, dteStart)
                        End If
                    Catch ex As IO.IOException
                        g_objLogger.Log(ex, "")
                        'Some IOException errors can be overcome by reconnecting (meaning 1445 and 1390)
                        If ex.Message.Contains("space") And ex.Message.Contains("disk") Then
                            Throw ex
                        ElseIf ex.Message.ToLower.Contains("not enough server storage is available to process this command") Then
                            Throw ex
                        Else
                            RaiseEvent FileSkipped(m_objFileIndex.SourcePath, lngBytes, strDestination, dteStart, Date.Now, ex.Message, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                        End If
                    Catch ex As Exception
                        g_objLogger.Log(ex, "")
                        RaiseEvent FileSkipped(m_objFileIndex.SourcePath, lngBytes, strDestination, dteStart, Date.Now, ex.Message, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                    End Try
                Else
                    ' A missing source is Removed for incremental and differential runs, and an
                    ' error for full runs.
                    If Me.Job.BackupType = Job.BackupTypes.Differential OrElse Me.Job.BackupType = Job.BackupTypes.Incremental Then
                        RaiseEvent FileSkipped(m_objFileIndex.SourcePath, lngBytes, strDestination, dteStart, Date.Now, "File has been removed since the owning backup was run", BackupFilesIndex.FileIndexStatuses.Removed)
                    Else
                        RaiseEvent FileSkipped(m_objFileIndex.SourcePath, lngBytes, strDestination, dteStart, Date.Now, m_strSOURCE_FILE_NOT_FOUND, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                    End If
                End If
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Zips one source file to strDestination with the shared archive and waits in 400 ms steps
    ''' while it is busy. m_exZip then decides the result: skipped with that error, or processed
    ''' with the zip given the source's write time. The source size counts as compressor input
    ''' before zipping, and the zip size as output after.
    ''' </summary>
    Private Sub CompressFile(ByVal strSource As String, ByVal strDestination As String, ByVal objJob As BackupJob, ByVal dteStart As Date)
        RaiseEvent StateChanged("Compressing File", False)

        Try
            'Reset exception from any previous zip operation
            m_exZip = Nothing

            Dim dteCreationDate As DateTime = New IO.FileInfo(strSource).LastWriteTime
            Dim sw As Stopwatch = New Stopwatch
            sw = Stopwatch.StartNew()

            'Delete zip file if it already exists
            If File.Exists(strDestination) Then File.Delete(strDestination)

            'Check to determine if destinaton path exists - might have to change to deal with path too long exception
            Try
                If Not Directory.Exists(Path.GetDirectoryName(strDestination)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(strDestination))
                End If
            Catch ex As PathTooLongException
                Dim strPath As String = strDestination.Substring(0, strDestination.LastIndexOf("\"))
                Directory.CreateDirectory(strPath)
            End Try

            m_lngBytesSentToCompressor += GetFileSize(strSource)
            Me.PrepArchive(Me.m_objZipArchive, objJob)

            'Check source for commas - if found, re-format source path
            Dim strSourceOriginal As String = strSource
            Dim strCurrentDirectory As String = ""
            ' Paths containing commas are rewritten before Add. A comma in the folder part moves
            ' the current directory into that folder and adds a relative name; a comma only in the
            ' file name becomes *. Example: C:\a,b\x.txt gives current directory C:\a,b and source
            ' .\x.txt, while C:\d\x,y.txt becomes C:\d\x*y.txt.
            If strSource.Contains(",") Then
                'Comma has been found in path or file name
                If Path.GetDirectoryName(strSource).Contains(",") Then
                    'Comma has been found in path - set current directory as working directory and fix name
                    strCurrentDirectory = Directory.GetCurrentDirectory
                    Directory.SetCurrentDirectory(Path.GetDirectoryName(strSource))
                    strSource = strSource.Replace(Path.GetDirectoryName(strSource), ".\")
                    strSource = strSource.Replace(",", "*")
                    strSource = strSource.Replace(".\\", ".\")
                ElseIf Path.GetFileName(strSource).Contains(",") Then
                    'File contains comma - change to * to bypass bug
                    strSource = strSource.Replace(",", "*")
                End If
            End If
            m_objZipArchive.Add(strSource)

            Try
                m_objZipArchive.Zip(strDestination)
            Catch ex As Exception
                m_exZip = ex
            End Try

            ' A stop aborts the archive and returns without raising a file event, so the row keeps
            ' its status.
            While m_objZipArchive.Busy
                Threading.Thread.Sleep(400)
                If StopRequested Then
                    m_objZipArchive.Abort()
                    Return
                End If
            End While

            sw.Stop()
            m_objZipArchive.Clear()

            If StopRequested Then
                Return
            Else
                ' The original directory and path are restored so the events report the real file
                ' name.
                If strSourceOriginal.Contains(",") Then
                    If Not (strCurrentDirectory = "") Then Directory.SetCurrentDirectory(strCurrentDirectory)
                    strSource = strSourceOriginal
                End If

                If Not (m_exZip Is Nothing) Then
                    RaiseEvent FileSkipped(strSource, GetFileSize(strSource), strDestination, dteStart, Date.Now, m_exZip.Message, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
                    Return
                Else
                    ' The zip is given the source's last write time before its size is counted.
                    If File.Exists(strDestination) Then
                        File.SetLastWriteTime(strDestination, dteCreationDate)
                        m_lngBytesSpitOutFromCompressor += GetFileSize(strDestination)
                    End If
                    RaiseEvent FileProcessed(strSource, strDestination, GetFileSize(strSource), GetFileSize(strDestination), dteStart, Date.Now, sw.ElapsedMilliseconds)
                End If
            End If
        Catch ex As Exception
            Dim ex1 As Exception = New Exception("Compressor Error!" & vbCrLf & "Current File = [" & strSource & "]" & vbCrLf & ex.ToString)
            g_objLogger.Log(ex1, Logger.EventCategory.Backup, Logger.EventID.CompressorException, "")
            RaiseEvent FileSkipped(strSource, GetFileSize(strSource), strDestination, dteStart, Date.Now, ex1.Message, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
            If Not (m_objZipArchive Is Nothing) Then m_objZipArchive.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Encryption stays off unless the job has a non-blank password and an encryption setting other
    ''' than None. The compression level always comes from the job. The ByRef parameter receives the
    ''' shared archive.
    ''' </summary>
    Private Sub PrepArchive(ByRef objZipArhive As Archive, ByVal objJob As BackupJob)
        With objZipArhive
            .DefaultEncryption = Encryption.None
            .CompressionLevel = objJob.Compression
            If Not (objJob.Password.Trim = "") And Not (objJob.Encryption = Encryption.None) Then
                .DefaultEncryption = objJob.Encryption
                .Password = objJob.Password
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns True only after deleting an existing destination whose source is gone, raising
    ''' FileDeleted with the time the delete took. In every other case the function ends without a
    ''' Return and yields False, the Boolean default.
    ''' </summary>
    Private Function DeleteDestinationFileIfSourceDoesNotExist(ByVal strSource As String, ByVal strDestination As String) As Boolean
        If Not (File.Exists(strSource)) Then
            If File.Exists(strDestination) Then
                Dim sw As Stopwatch = New Stopwatch
                sw = Stopwatch.StartNew()
                File.Delete(strDestination)
                sw.Stop()
                RaiseEvent FileDeleted(strDestination, Date.Now, "File was deleted because source file no longer exists", sw.ElapsedMilliseconds)
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Deletes old runs according to the job's purge rule and returns the number of folders
    ''' removed. ByDate deletes the runs that SetToNotPurged returns for a cutoff PurgeValue days
    ''' back. ByCount keeps the last PurgeValue run folders in the order OrderOperationFilesByDate
    ''' returns. For a full job, runs of child jobs set to OwnerUpdated are purged too.
    ''' </summary>
    Friend Function PurgeOldBackups(ByVal objJob As BackupJob) As Integer
        Dim objBackupRecords As New BackupRecords
        Dim intCount As Integer = 0
        Select Case CInt(objJob.PurgeRule)
            Case Job.PurgeRules.None
                intCount = 0
            Case Job.PurgeRules.ByDate
                If IsNumeric(objJob.PurgeValue) Then
                    ' Example: a PurgeValue of 30 gives a cutoff 30 days before now. A non-numeric
                    ' value throws.
                    Dim dteDate As Date = DateAdd(DateInterval.Day, (CDbl(objJob.PurgeValue) * -1), Date.Now)
                    If objBackupRecords.SetToNotPurged(dteDate, objJob.ID) = BaseObj.ReturnValue.Success Then
                        intCount = DeleteBackupFilesDueForPurge(objBackupRecords)
                    Else
                        g_objLogger.Log("There are no jobs to purge at this time. [Job Name = " & objJob.Name & "]", EventLogEntryType.Information)
                    End If
                Else
                    Throw New Exception("Purge rule is set to Date but the value stored is not is date format [" & CStr(objJob.PurgeValue) & "]")
                End If
            Case Job.PurgeRules.ByCount
                'Delete old backups
                If Directory.Exists(objJob.Destination) Then
                    ' Only subfolders that hold a BackupRecord.xml with this job's ID count as
                    ' runs.
                    Dim strDirs As String() = Directory.GetDirectories(objJob.Destination)
                    Dim lstBackupDirs As New ArrayList
                    For Each strDir As String In strDirs
                        Dim strRecord As String = Formatter.AppendDirectorySeparatorIfNecessary(strDir) & "BackupRecord.xml"
                        If File.Exists(strRecord) Then
                            Dim objRecord As New BackupRecords
                            objRecord.SetFromFile(strRecord)
                            If objRecord.JobID = Me.JobID Then lstBackupDirs.Add(strRecord)
                        End If
                    Next
                    ' Example: 7 runs with a PurgeValue of 5 loop i = 0 to 1, deleting the first
                    ' two folders of the ordered list and stamping their database records with
                    ' PurgeDate.
                    If lstBackupDirs.Count > objJob.PurgeValue Then
                        Dim lstProcessFiles As ArrayList = Me.OrderOperationFilesByDate(lstBackupDirs)
                        For i As Integer = 0 To lstProcessFiles.Count - objJob.PurgeValue - 1
                            Dim strPath As String = lstProcessFiles(i).ToString
                            If File.Exists(strPath) Then
                                'Delete operation
                                Dim objRecord As New BackupRecords
                                objRecord.SetFromFile(strPath)
                                Directory.Delete(Path.GetDirectoryName(strPath), True)

                                If objBackupRecords.SetByID(objRecord.ID) = BaseObj.ReturnValue.Success Then
                                    objBackupRecords.PurgeDate = Date.Now
                                    objBackupRecords.Save()
                                    g_objLogger.Log("Backup purged - ID = [" & objBackupRecords.ID & "] Location = [" & objBackupRecords.Destination & "]", Logger.EventCategory.FileTransfer, Logger.EventID.ReceiveOperationPurged, EventLogEntryType.Information)
                                End If
                                intCount += 1
                            End If
                        Next
                    Else
                        g_objLogger.Log("There are no backups to purge at this time.", EventLogEntryType.Information)
                    End If
                End If
            Case Else
                Throw New Exception("Purge rule not recognized [" & CStr(objJob.PurgeRule) & "]")
        End Select

        ' A full job also purges the unpurged runs of each child job whose rule is OwnerUpdated.
        If objJob.BackupType = Job.BackupTypes.Full Then
            Dim objChildJobs As New BackupJob
            If objChildJobs.SetByParentJobID(objJob.ID) = BaseObj.ReturnValue.Success Then
                For i As Integer = 0 To objChildJobs.Count - 1
                    objChildJobs.CurrentRowPosition = i
                    If objChildJobs.PurgeRule = Job.PurgeRules.OwnerUpdated Then
                        If objBackupRecords.SetToNotPurged(objChildJobs.ID) = BaseObj.ReturnValue.Success Then
                            intCount += DeleteBackupFilesDueForPurge(objBackupRecords)
                        End If
                    End If
                Next
            End If
        End If

        If intCount > 0 Then
            g_objLogger.Log("Purged " & intCount.ToString & " backups for [Job Name = " & objJob.Name & "]", EventLogEntryType.Information)
        End If

        Return intCount
    End Function

    ''' <summary>
    ''' Deletes each record's folder and sets PurgeDate only when the delete succeeds. A failed
    ''' delete or a missing folder is logged and that row stays unpurged. All rows are saved
    ''' together at the end, and the number of deleted folders is returned.
    ''' </summary>
    Private Function DeleteBackupFilesDueForPurge(ByVal objBackupRecords As BackupRecords) As Integer
        Dim intCount As Integer = 0
        For i As Integer = 0 To objBackupRecords.Count - 1
            objBackupRecords.CurrentRowPosition = i

            If Directory.Exists(objBackupRecords.Destination) Then
                Try
                    Directory.Delete(objBackupRecords.Destination, True)
                    objBackupRecords.PurgeDate = Date.Now

                    g_objLogger.Log("Backup purged [Location = " & objBackupRecords.Destination & "]", EventLogEntryType.Information)
                    intCount += 1
                Catch ex As Exception
                    g_objLogger.Log("Failed to delete directory during purge.  Operation ID = " & objBackupRecords.ID & vbCr & _
                        "Location = " & objBackupRecords.Destination, EventLogEntryType.Warning)
                End Try
            Else
                'Directory could not be found
                g_objLogger.Log("Backup could not be found to be purged [Location = " & objBackupRecords.Destination & "]", EventLogEntryType.Information)
            End If
        Next
        objBackupRecords.Save()
        Return intCount
    End Function
#End Region

    ''' <summary>
    ''' Entry point of a run. The job is reloaded and LastRan saved, the run folder path is worked
    ''' out (deleting an existing folder in Overwrite mode), and the record row is created and
    ''' saved. Only then do the license, status and parent checks run, so a failed check still has a
    ''' record to mark as stopped by error. Old index files are moved aside, fresh indexes created,
    ''' and PerformBackup runs.
    ''' </summary>
    Friend Sub StartJob()
        Try
            IsRunning = True
            UserStopRequested = False
            ErrorStopRequested = False

            m_lngBytesSentToCompressor = 0
            m_lngBytesSpitOutFromCompressor = 0

            'REGION: PRELOADING
            Me.Job = New BackupJob(JobID)
            m_lngBytesSentToCompressor = 0
            m_lngBytesSpitOutFromCompressor = 0
            g_objLogger.Log("Backup Started - " & Me.Job.Name, EventLogEntryType.Information)
            Me.Job.LastRan = Date.Now()
            Me.Job.Save()

            'Perform initialization
            RaiseEvent StateChanged("Initializing Backup...", True)
            Dim strOperationFolderPath As String = GetOperationFolderPath(Me.Job)
            m_objBackupRecord = New BackupRecords
            With m_objBackupRecord
                .Add()
                .JobID = Me.Job.ID
                .Destination = strOperationFolderPath
                .StartTime = Date.Now
                .Status = BackupRecords.JobRunStatuses.InProgress
                .TotalFiles = 0
                .TotalBytes = 0
                .BackupType = Me.Job.BackupType
                .BytesProcessed = 0
                .Compression = Me.Job.Compression
                .Encryption = Me.Job.Encryption
                .Errors = 0
                .FilesProcessed = 0
                .FilesSkipped = 0
                .JobName = Me.Job.Name
                .JobType = Job.JobTypes.Backup
                .Message = ""
                .OutputType = Me.Job.OutputFileType
                If Me.Job.ParentJobID > 0 Then
                    .ParentJobID = Me.Job.ParentJob.ID
                    .ParentJobName = Me.Job.ParentJob.Name
                    If Me.Job.ParentJob.GetMostRecentBackupRecord.Count > 0 Then
                        .ParentBackupPath = Me.Job.ParentJob.GetMostRecentBackupRecord.Destination
                    Else
                        .ParentBackupPath = ""
                    End If
                Else
                    .ParentJobID = 0
                End If
                .VerificationFailures = 0
                .VerifiedFiles = 0
                If My.User.Name = "" Then .StartedBy = "ION Service" Else .StartedBy = My.User.Name
                .Password = Me.Job.Password
                .Save()
            End With
            ' Reloads the saved row by its new ID so the object holds what was stored.
            m_objBackupRecord.SetByID(m_objBackupRecord.ID)

            'Do pre-job processing
            Dim objConfig As New GlobalSettings
            If ION_Engine.IsLicenseExpired(objConfig) Then Throw New Exception("Cannot start job because license is currently expired")
            If ION_Engine.IsLicenseInactive(objConfig) Then Throw New Exception("Cannot start job because license is not active")
            If Me.Job.Status = Job.JobStatuses.Inactive Then Throw New Exception("Job cannot be started because it is inactive")
            ' A non-full job needs the folder of its parent's latest run to exist.
            If Me.Job.BackupType = Job.BackupTypes.Differential OrElse Me.Job.BackupType = Job.BackupTypes.Incremental Then
                If Me.Job.ParentJob.GetMostRecentBackupRecord.Count > 0 Then
                    Dim strPreviousBackupPath As String = Me.Job.ParentJob.GetMostRecentBackupRecord.Destination
                    If Not Directory.Exists(strPreviousBackupPath) Then
                        Throw New Exception("Cannot process job because owning full backup cannot be located.  [" & strPreviousBackupPath & "]")
                    End If
                Else
                    Throw New Exception("Cannot process job because owning full backup record has not been run.")
                End If
            End If

            'Fire events to pass job and operation to service - job and records must be alive, so this must go after creating backup record
            RaiseEvent BackupStarted(Me.Job, m_objBackupRecord)

            'Create destination path
            If Not Directory.Exists(strOperationFolderPath) Then
                g_objLogger.Log("Creating Operation folder - [" & strOperationFolderPath & "]", EventLogEntryType.Information)
                Directory.CreateDirectory(strOperationFolderPath)
            End If

            'Change folder icon if supported
            ChangeFolderIcon(strOperationFolderPath, "ION Operation - Job = " & Me.Job.Name)

            'Prepare zip
            m_objZipArchive = New Archive

            'Build file index file name and path
            Dim strFileIndexPath As String = GetFileIndexPath(strOperationFolderPath)
            Dim strDatabaseIndexFilePath As String = GetDatabaseIndexPath(strOperationFolderPath)
            Dim strExchangeIndexPath As String = GetExchangeIndexPath(strOperationFolderPath)

            'Save off any existing index files and move them to be unique
            If File.Exists(strFileIndexPath) Then
                ' Index files from an earlier run in the same folder are renamed with their own
                ' start time, as SaveBackupRecordToFile does for the record.
                Dim objFileIndex As New BackupFilesIndex(strFileIndexPath, False)
                File.Move(strFileIndexPath, strFileIndexPath & ".old-" & objFileIndex.StartTime.ToString.Replace("\", "-").Replace("/", "-").Replace(":", "-"))
            End If
            If File.Exists(strDatabaseIndexFilePath) Then
                Dim objDatabaseIndex As New BackupDatabasesIndex(strDatabaseIndexFilePath, False)
                File.Move(strDatabaseIndexFilePath, strDatabaseIndexFilePath & ".old-" & objDatabaseIndex.StartTime.ToString.Replace("\", "-").Replace("/", "-").Replace(":", "-"))
            End If
            If File.Exists(strExchangeIndexPath) Then
                Dim objExchangeIndex As New BackupExchangeIndex(strExchangeIndexPath, False)
                File.Move(strExchangeIndexPath, strExchangeIndexPath & ".old-" & objExchangeIndex.StartTime.ToString.Replace("\", "-").Replace("/", "-").Replace(":", "-"))
            End If

            'Get a file index for the job
            m_objFileIndex = New BackupFilesIndex(strFileIndexPath, True)
            m_objDatabaseIndex = New BackupDatabasesIndex(strDatabaseIndexFilePath, True)
            m_objExchangeIndex = New BackupExchangeIndex(strExchangeIndexPath, True)

            'Call appropriate function to backup job
            PerformBackup()

            'Spin off transfer job if backup job is successful
            If Not StopRequested Then
                ' A run that ended without a stop sets RunNow on its linked transfer job. A
                ' transfer job ID that cannot be loaded is logged.
                Dim lngTransferJobID As Integer = Me.Job.DoesBackupJobHaveTransferJobToRun
                If lngTransferJobID > 0 Then
                    Dim objJob As New Job
                    If objJob.SetByID(lngTransferJobID) = BaseObj.ReturnValue.Success Then
                        objJob.RunNow = True
                        objJob.Save()
                    Else
                        g_objLogger.Log("Could not kick off related transfer because job id does not exist [" & lngTransferJobID.ToString & "]", EventLogEntryType.Error)
                    End If
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log("Error in StartBackup - " & ex.Message, EventLogEntryType.Error)
            Dim strCurrenOp As String = ""
            Dim strCurrentDir As String = ""

            'Attempt to save backup record one more time
            Try
                If m_objBackupRecord IsNot Nothing Then m_objBackupRecord.Save()
            Catch exx As Exception
                'Nothing to do here.
                g_objLogger.Log(ex, "Error saving backup record in Start Job catch block")
            End Try

            RaiseEvent BackupStoppedByError(Me.Job, m_objBackupRecord, ex)
        Finally
            ' IsRunning and IsFinished are set however the run ended.
            IsRunning = False
            IsFinished = True
        End Try
    End Sub

    ''' <summary>
    ''' Loads the job on the caller's thread only to read ProcessPriority for the new thread.
    ''' StartJob loads the job again on that thread.
    ''' </summary>
    Friend Sub StartJobAsync()
        Dim t As New Thread(AddressOf StartJob)
        Me.Job = New BackupJob(JobID)
        t.Priority = Me.Job.ProcessPriority
        t.Start()
    End Sub

    ''' <summary>
    ''' The icon file is expected in the folder of the executing assembly.
    ''' </summary>
    Private Sub ChangeFolderIcon(ByVal strFolder As String, ByVal strDescription As String)
        'Find location of icon resource
        Dim strPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location.ToString)
        strPath = Formatter.AppendDirectorySeparatorIfNecessary(strPath)
        strPath &= "ION_Folder.ico"
        Formatter.ChangeFolderIcon(strFolder, strDescription, strPath)
    End Sub

    ''' <summary>
    ''' Each server notice is first stored as an event transmission with ConfirmPending status, then
    ''' sent to the server station with that transmission's ID and creation date.
    ''' </summary>
    Private Sub SendBackupCompletedToTalroTixServer(ByVal objJob As BackupJob, ByVal objBackupRecord As BackupRecords)
        'Send backup completed notice to ION Server if assigned
        Dim strMessage As String = MessageTranslator.CreateBackupCompletedNotification2(objBackupRecord.DataTable.DataSet, (objJob.Monitored = Job.MonitorFlags.Monitored))

        Dim objEventXmit As EventTransmissions = EventTransmissions.CreateEventTransmission(m_rmsTalroTix.IPAddress, strMessage, MessageTranslator.EventTypes.BackupCompletedNotification2, EventTransmissions.TransmissionStatuses.ConfirmPending)
        m_rmsTalroTix.SendMessage(strMessage, objEventXmit.ID, objEventXmit.CreateDate)
    End Sub

    Private Sub SendBackupStartedToTalroTixServer(ByVal objJob As BackupJob, ByVal objBackupRecord As BackupRecords)
        Dim strMessage As String = MessageTranslator.CreateBackupInitiatedNotifcation(objJob.ID, objJob.Name, objBackupRecord.ID, objBackupRecord.StartTime)
        Dim objEventXmit As EventTransmissions = EventTransmissions.CreateEventTransmission(m_rmsTalroTix.IPAddress, strMessage, MessageTranslator.EventTypes.BackupInitiatedNotification, EventTransmissions.TransmissionStatuses.ConfirmPending)
        m_rmsTalroTix.SendMessage(strMessage, objEventXmit.ID, objEventXmit.CreateDate)
    End Sub

    Private Sub SendBackupStoppedByUserToTalroTixServer(ByVal objJob As BackupJob, ByVal objBackupRecord As BackupRecords)
        Dim strMessage As String = MessageTranslator.CreateBackupStoppedByUserNotification2(objBackupRecord.DataTable.DataSet, (objJob.Monitored = Job.MonitorFlags.Monitored))
        Dim objEventXmit As EventTransmissions = EventTransmissions.CreateEventTransmission(m_rmsTalroTix.IPAddress, strMessage, MessageTranslator.EventTypes.BackupStoppedByUserNotification2, EventTransmissions.TransmissionStatuses.ConfirmPending)
        m_rmsTalroTix.SendMessage(strMessage, objEventXmit.ID, objEventXmit.CreateDate)
    End Sub

    Private Sub SendBackupStoppedByErrorToTalroTixServer(ByVal objJob As BackupJob, ByVal objBackupRecord As BackupRecords, ByVal ex As Exception)
        Dim strError As String = "Message=" & ex.Message & "||Full=" & ex.ToString

        Dim blnMonitored As Boolean = (objJob.Monitored = Job.MonitorFlags.Monitored)
        Dim intRecordID As Integer
        If objBackupRecord IsNot Nothing Then intRecordID = objBackupRecord.ID Else intRecordID = 0
        Dim strMessage As String = MessageTranslator.CreateBackupStoppedByErrorNotification2(objBackupRecord.DataTable.DataSet, ex, blnMonitored)
        Dim objEventXmit As EventTransmissions = EventTransmissions.CreateEventTransmission(m_rmsTalroTix.IPAddress, strMessage, MessageTranslator.EventTypes.BackupStoppedByErrorNotification2, EventTransmissions.TransmissionStatuses.ConfirmPending)
        m_rmsTalroTix.SendMessage(strMessage, objEventXmit.ID, objEventXmit.CreateDate)
    End Sub

    Private Sub SendBackupProcessErrorToTalroTixServer(ByVal objJob As BackupJob, ByVal intOperationID As Integer, ByVal strError As String, ByVal strFileName As String, ByVal strJobName As String)
        Dim blnMonitored As Boolean = (objJob.Monitored = Job.MonitorFlags.Monitored)
        Dim strMessage As String = MessageTranslator.CreateBackupProcessErrorNotifcation(objJob.ID, intOperationID, Now, blnMonitored, strError, strFileName, strJobName)
        Dim objEventXmit As EventTransmissions = EventTransmissions.CreateEventTransmission(m_rmsTalroTix.IPAddress, strMessage, MessageTranslator.EventTypes.BackupProcessErrorNotification, EventTransmissions.TransmissionStatuses.ConfirmPending)
        ' The process-error transmission is stored even when the station is not connected; only
        ' the send is skipped then.
        If m_rmsTalroTix.Connected Then m_rmsTalroTix.SendMessage(strMessage, objEventXmit.ID, objEventXmit.CreateDate)
    End Sub

    Private Sub BackupProcess_StateChanged(ByVal strState As String, ByVal blnAlwaysSendToClient As Boolean) Handles Me.StateChanged
        Try
            ' Messages flagged as always-send reach the client whatever
            ' DoesIONclientWantMessageForThisJob returns. The frequent per-file states pass False.
            If blnAlwaysSendToClient Or DoesIONclientWantMessageForThisJob() Then
                Dim strMessage As String = MessageTranslator.CreateJobStateChangedNotification(Me.Job.Name, strState)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    Private Sub BackupProcess_FilePreProcess(ByVal strSource As String, ByVal strDestination As String, ByVal SourceSize As Long, ByVal dteStart As Date) Handles Me.FilePreProcess
        Try
            If DoesIONclientWantMessageForThisJob() Then
                Dim strMessage As String = MessageTranslator.CreateJobFilePreProcessNotification(Me.Job.Name, strSource, SourceSize)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Files found by the base class are always added to the index as plain File rows.
    ''' </summary>
    Private Sub BackupOperation_FileRetrievedForProcessingInBase(ByVal strPath As String, ByVal lngBytes As Long) Handles MyBase.FileRetrievedForProcessingInBase
        RaiseEvent FileRetrievedForProcessing(strPath, lngBytes, True, BackupFilesIndex.FileTypes.File)
    End Sub

    ''' <summary>
    ''' Counts a gathered file into the totals and, when asked, adds a Pending row with its size and
    ''' write time, or the year 1900 when the file is gone, leaving that row current. Gathering
    ''' pauses here when a pause is requested.
    ''' </summary>
    Private Sub BackupProcess_FileRetrievedForProcessing(ByVal strPath As String, ByVal lngBytes As Long, ByVal blnAddToFileIndex As Boolean, ByVal enmType As BackupFilesIndex.FileTypes) Handles Me.FileRetrievedForProcessing

        Try
            'Update total job statistics
            With m_objBackupRecord
                .TotalFiles += 1
                .TotalBytes += lngBytes
            End With

            If blnAddToFileIndex Then
                'Update backup record with new file
                With m_objFileIndex
                    .CreateNewRow()
                    .SourcePath = strPath
                    .SourceSize = lngBytes
                    If File.Exists(strPath) Then .LastModifedDate = File.GetLastWriteTime(strPath) Else .LastModifedDate = #1/1/1900#
                    .DestinationPath = ""
                    .DestinationSize = 0
                    .StartTime = Date.Now
                    .ProcessingTime = 0
                    .BackupPath = m_objBackupRecord.Destination
                    .Message = ""
                    .Type = enmType
                    .VerificationStatus = BackupFilesIndex.FileVerificationStatuses.NotVerified
                    .Status = BackupFilesIndex.FileIndexStatuses.Pending
                    .AddNewRow()
                End With

                'Set the current row position to the last row then send a cumulative total
                m_objFileIndex.CurrentRowPosition = m_objFileIndex.Count - 1
            End If

            'Send the initial retrieval message to the client
            If m_objBackupRecord.TotalFiles Mod m_intRetrieveInterval = 0 Then
                ' With an interval of 10, the client gets a running total at 10, 20, 30 files and
                ' so on. An interval of 0 makes Mod throw, and the Catch logs it after the row has
                ' already been added.
                If DoesIONclientWantMessageForThisJob() Then
                    Dim strMessage As String = MessageTranslator.CreateJobFileRetrievedForProcessingNotification(Me.Job.Name, strPath, m_objBackupRecord.TotalBytes, m_objBackupRecord.TotalFiles)
                    SendMessageToClientIfPossible(strMessage, False)
                End If
            End If

            'Check to see if pause requested
            PauseIfNecessary()
        Catch ex As Exception
            'Really not worried about send failures here - so just log it and get out
            g_objLogger.Log(ex, "")
            Return
        End Try
    End Sub

    ''' <summary>
    ''' Sent whether or not the client asked for this job's messages, like the started, completed,
    ''' pause, resume and initial-data notices.
    ''' </summary>
    Private Sub BackupProcess_SQLBackupStarted(ByVal strServerName As String, ByVal strDatabaseName As String) Handles Me.SQLBackupStarted
        Try
            'Send SQL backup starting to client if assigned
            Dim strMessage As String = MessageTranslator.CreateSQLBackupStartedNotification(Me.Job.Name, strServerName, strDatabaseName)
            SendMessageToClientIfPossible(strMessage, False)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Converts the database percentage into bytes for the estimate and the rate: 25 percent of
    ''' 40,000,000 bytes is 10,000,000.
    ''' </summary>
    Private Sub BackupProcess_SQLBackupProgress(ByVal strServerName As String, ByVal strDatabaseName As String, ByVal intPercentComplete As Integer, ByVal lngDatabaseSize As Long) Handles Me.SQLBackupProgress
        Try
            If DoesIONclientWantMessageForThisJob() Then
                Dim lngBytes As Long = 0
                If intPercentComplete > 0 Then
                    lngBytes = CLng(lngDatabaseSize * (intPercentComplete * 0.01))
                End If
                EstimateProcessTimeRemaining(lngBytes, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)

                Dim lngRate As Long = GetTransferRate(lngBytes)
                Dim strMessage As String = MessageTranslator.CreateSQLBackupProgressNotification(Me.Job.Name, strServerName, strDatabaseName, intPercentComplete, EstimatedSecondsRemaining, lngRate)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the record's totals with the posted ones and saves them before telling the
    ''' client.
    ''' </summary>
    Private Sub BackupProcess_InitialDataPosted(ByVal intNumberOfFiles As Integer, ByVal intDatabases As Integer, ByVal intExchangeServers As Integer, ByVal lngTotalBytes As Long) Handles Me.InitialDataPosted
        Try
            m_objBackupRecord.TotalFiles = intNumberOfFiles
            m_objBackupRecord.TotalBytes = lngTotalBytes
            m_objBackupRecord.Save()

            Dim strMessage As String = MessageTranslator.CreateJobInitialDatePostedNotification(Me.Job.Name, intNumberOfFiles, lngTotalBytes)
            SendMessageToClientIfPossible(strMessage, False)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    Private Sub BackupProcess_FileCopyProgress(ByVal strFilePath As String, ByVal intPercentComplete As Integer, ByVal lngTotalBytes As Long, ByVal lngTransferRate As Long) Handles Me.FileCopyProgress
        Try
            SendFileProgressToClient(intPercentComplete, lngTotalBytes, strFilePath, lngTransferRate)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    Private Sub BackupProcess_FileCompressionProgress(ByVal strFilePath As String, ByVal intPercentComplete As Integer, ByVal lngTotal As Long, ByVal lngTransferRate As Long) Handles Me.FileCompressionProgress
        Try
            If DoesIONclientWantMessageForThisJob() Then
                Dim lngBytes As Long = 0
                If intPercentComplete > 0 Then lngBytes = lngTotal \ intPercentComplete
                EstimateProcessTimeRemaining(lngBytes, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)

                Dim strMessage As String = MessageTranslator.CreateJobFileCopyProgressNotification(Me.Job.Name, strFilePath, intPercentComplete, EstimatedSecondsRemaining, lngTransferRate, lngTransferRate)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The storage-group names come from every row of the Exchange index. ServerName is read after
    ''' the loop, so it comes from the last row.
    ''' </summary>
    Private Sub BackupProcess_ExchangeBackupStarted() Handles Me.ExchangeBackupStarted
        Try
            If DoesIONclientWantMessageForThisJob() Then
                'Get a list of storage groups processed
                Dim lstStorageGroups As New ArrayList
                For i As Integer = 0 To (m_objExchangeIndex.Count - 1)
                    m_objExchangeIndex.CurrentRowPosition = i
                    lstStorageGroups.Add(m_objExchangeIndex.StorageGroup)
                Next

                Dim strMessage As String = MessageTranslator.CreateExchangeBackupStartedNotification(Me.Job.Name, m_objExchangeIndex.ServerName, lstStorageGroups)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' A verified file adds its size to VerifiedBytes, which EstimateProcessTimeRemaining counts as
    ''' processed in AllFiles mode.
    ''' </summary>
    Private Sub BackupProcess_FileVerifiedSuccess(ByVal strFile As String, ByVal lngSize As Long) Handles Me.FileVerifiedSuccess
        Try
            'Update job statistics
            With m_objBackupRecord
                .VerifiedFiles += 1
                .VerifiedBytes += lngSize
            End With

            If DoesIONclientWantMessageForThisJob() Then
                EstimateProcessTimeRemaining(0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)
                Dim intFilesRemaining As Integer = m_objBackupRecord.TotalFiles - (m_objBackupRecord.FilesProcessed + m_objBackupRecord.FilesSkipped + m_objBackupRecord.SQLProcessed + m_objBackupRecord.ExchangeProcessed)
                Dim strMessage As String = MessageTranslator.CreateJobFileProcessedNotification(Me.Job.Name, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, intFilesRemaining, EstimatedSecondsRemaining, GetTransferRate(0), GetTransferRate(0), m_objBackupRecord.VerifiedFiles, m_objBackupRecord.VerificationFailures, m_objBackupRecord.VerifiedBytes, Me.Job.VerificationMode = Job.VerificationModes.AllFiles, CompressionRatio, m_objBackupRecord.SQLProcessed, m_objBackupRecord.ExchangeProcessed)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' A failed verification also adds its size to VerifiedBytes, so verification progress still
    ''' reaches the total. It counts as an error when blnIsError is True, which every raise in
    ''' VerifyFiles passes.
    ''' </summary>
    Private Sub BackupProcess_FileVerifiedFailed(ByVal strFile As String, ByVal lngSize As Long, ByVal strReason As String, ByVal blnIsError As Boolean) Handles Me.FileVerifiedFailed
        Try
            'Update job statistics
            With m_objBackupRecord
                .VerificationFailures += 1
                .VerifiedBytes += lngSize
                If blnIsError Then .Errors += 1
            End With

            If DoesIONclientWantMessageForThisJob() Then
                EstimateProcessTimeRemaining(0, Me.Job.VerificationMode = Job.VerificationModes.AllFiles)
                Dim intFilesRemaining As Integer = m_objBackupRecord.TotalFiles - (m_objBackupRecord.FilesProcessed + m_objBackupRecord.FilesSkipped + m_objBackupRecord.SQLProcessed + m_objBackupRecord.ExchangeProcessed)
                Dim strMessage As String = MessageTranslator.CreateJobFileProcessedNotification(Me.Job.Name, m_objBackupRecord.FilesProcessed, m_objBackupRecord.FilesSkipped, m_objBackupRecord.Errors, m_objBackupRecord.BytesProcessed, m_objBackupRecord.TotalBytes, intFilesRemaining, EstimatedSecondsRemaining, GetTransferRate(0), GetTransferRate(0), m_objBackupRecord.VerifiedFiles, m_objBackupRecord.VerificationFailures, m_objBackupRecord.VerifiedBytes, Me.Job.VerificationMode = Job.VerificationModes.AllFiles, CompressionRatio, m_objBackupRecord.SQLProcessed, m_objBackupRecord.ExchangeProcessed)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    Private Sub BackupProcess_FilePreVerify(ByVal strPath As String) Handles Me.FilePreVerify
        Try
            If DoesIONclientWantMessageForThisJob() Then
                Dim strMessage As String = MessageTranslator.CreateJobFilePreProcessNotification(Me.Job.Name, strPath, 0)
                SendMessageToClientIfPossible(strMessage, False)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' The progress bytes come from the file's size and percentage. The message carries the run's
    ''' TotalBytes together with that percentage.
    ''' </summary>
    Private Sub BackupProcess_ByteComparisonProgress(ByVal intPercentComplete As Integer, ByVal strFile As String, ByVal lngSize As Long) Handles Me.ByteComparisonProgress
        Try
            Dim lngBytes As Long = CLng(lngSize * (intPercentComplete * 0.01))
            Dim lngRate As Long = GetVerifyRate(lngBytes)
            SendFileProgressToClient(intPercentComplete, m_objBackupRecord.TotalBytes, strFile, lngRate)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive prefix test against the run folder, returning False when no record exists
    ''' yet. Example: D:\b\run1\x.txt is inside D:\B\Run1\.
    ''' </summary>
    Protected Function IsPathWithinTheOperationPath(ByVal strPath As String) As Boolean
        If m_objBackupRecord Is Nothing Then
            Return False
        Else
            Return strPath.ToLower.StartsWith(m_objBackupRecord.Destination.ToLower)
        End If
    End Function
End Class
End Namespace
