' Restores backups made by the engine. A full restore copies or unzips the requested files listed
' in a backup's file index, then restores any requested SQL Server databases. A single-file
' restore brings back one stored file version. StartRestoreOfBackup hands its arguments to a
' background thread that runs RestoreBackup, while RestoreFile runs on the caller's thread. Both
' paths move data through one shared FileMover2 or zip Archive, whose Exception handlers record
' failures in fields. Outcomes are raised as events that this class handles itself, writing
' RestoreRecords, RestoreFiles and RestoreDatabases rows, notifying the connected client and
' reporting to the UniversePoint server, while an outside StopRequested flag is polled between
' files, between databases and while a copy runs.
Imports System.IO
Imports Dart.PowerTCP.Zip

Namespace ION_Engine
Public Class BackupRestoreProcess

    ''' <summary>
    ''' Set at the start of RestoreBackup and RestoreFile; the file mover's StatusUpdate handler
    ''' reads it to decide whether progress goes out as FileRestoreProgress or as
    ''' SingleFileRestoreProgress.
    ''' </summary>
    Private m_enmRestoreMode As RestoreModes                                            '*** Flag to indicate which version of the Restore method was utilized.
    Private m_rmsUniversePointServer As RemoteStation                                   '*** Remote connection to the UniversePoint Server.
    ''' <summary>
    ''' One mover serves every copy made by this instance, so copies run one at a time; CopyFile and
    ''' CopyFile2 set its paths before Copy and clear them afterwards, and the Exception and
    ''' StatusUpdate handlers read those paths while a copy is running.
    ''' </summary>
    Private WithEvents m_objFileMover As FileMover2                                     '*** Temp file mover to copy the file from the source to the destination.
    ''' <summary>
    ''' Shared by DecompressFile and DecompressFile2; each opens an archive, unzips it, then calls
    ''' Clear so the next file starts from a reset archive.
    ''' </summary>
    Private WithEvents m_objZipArchive As Archive = New Archive                         '*** Temp file mover  to send the file to the network in a zip format.
    ''' <summary>
    ''' Set by the archive's Exception handler and cleared before each unzip, so after the wait a
    ''' value other than Nothing means the current unzip failed.
    ''' </summary>
    Private m_exZip As Exception
    ''' <summary>
    ''' CopyFile clears this before each Copy, so an error from an earlier file cannot mark the
    ''' current one as failed.
    ''' </summary>
    Private m_exFileMover As Exception                                                  '*** Last error reported by the file mover Exception event.
    Private m_strJobName As String = ""                                                 '*** Name of this restore.
    Private m_arlRestoreChunkQueue As New ArrayList                                     '*** For multiple copies of same procedure per process run
    Private m_objRestoreRecord As RestoreRecords                                        '*** Database record of information about the Restore.
    Private m_lngTotalFileSize As Long                                                  '*** The combined file size of all files to be restored.
    Private m_blnStopRequested As Boolean = False                                       '*** Allow this process to be stopped prematurely.
    Private m_blnRunning As Boolean = False                                             '*** Flag to insure this process runs only one at a time.
    Private m_blnIsWaiting As Boolean = False                                           '*** Is this process waiting to run.
    Private m_intBackupRecordID As Integer = 0                                          '*** Backup Record ID corresponding to the backup being restored.
    Private m_intJobID As Integer = 0                                                   '*** ID for the restore job (corresponds to BackupRecords JobID field).  This field is used to communicate events back to the UniversePoint Server.
    Private m_rmsIONclient As RemoteStation                                             '*** Remote connection to the ION Client requesting this restore.
    ''' <summary>
    ''' The processed, skipped and error counters start at zero only when the instance is built;
    ''' neither restore method resets them, so a second restore on the same instance continues the
    ''' earlier counts.
    ''' </summary>
    Private m_intFilesProcessed As Integer = 0                                          '*** Number of files that have been processed.
    Private m_intFilesSkipped As Integer = 0                                            '*** Number of files that have been skipped.
    Private m_intFileErrors As Integer = 0                                              '*** Number of file errors during processing.
    Private m_lngBytesProcessed As Long = 0                                             '*** Number of bytes that have been processed.
    Private m_lngTotalBytesToProcess As Long = 0                                        '*** Number of bytes that must be processed based on the file index.  Is not always the number of bytes actually processed.
    Private m_intTotalFilesToProcess As Integer = 0                                     '*** Number of files that must be processed based on the file index.  Is not always the number of files actually processed.
    Private m_blnIsProcessingRestoreMessage As Boolean = False                          '*** Is a restore request currently being processed
    ''' <summary>
    ''' A new SqlServer is assigned for each database restored; because the field is WithEvents,
    ''' each assignment moves the PercentComplete handler to the new instance.
    ''' </summary>
    Private WithEvents m_objSQLServer As SqlServer                                      '*** Used for processing sql server backups
    Private m_blnIsFinished As Boolean = False

    ''' <summary>
    ''' Every event is raised synchronously on the thread running the restore, and the class handles
    ''' most of them itself, so an exception escaping a handler without its own Try surfaces at the
    ''' RaiseEvent call that raised it.
    ''' </summary>
    Friend Event SingleFileRestoreStarted(ByVal intVersionID As Integer, ByVal strBackupLocation As String, ByVal strRestoreLocation As String)
    Friend Event SingleFileRestoreStoppedByError(ByVal intVersionID As Integer, ByVal strBackupLocation As String, ByVal strRestoreLocation As String, ByVal strError As String)
    Friend Event SingleFileRestoreStoppedByUser(ByVal intVersionID As Integer, ByVal strBackupLocation As String, ByVal strRestoreLocation As String)
    Friend Event SingleFileRestoreCompleted(ByVal intVersionID As Integer, ByVal strBackupLocation As String, ByVal strRestoreLocation As String)
    Friend Event SingleFileRestoreProgress(ByVal intVersionID As Integer, ByVal strBackupLocation As String, ByVal strRestoreLocation As String, ByVal intPercentCompleted As Integer)
    Friend Event RestoreStarted(ByRef objBackupRecords As BackupRecords)
    Friend Event RestoreCompleted(ByVal objRestoreRecord As RestoreRecords)
    Friend Event RestoreStoppedByError(ByVal objRestoreRecord As RestoreRecords, ByVal ex As Exception)
    Friend Event RestoreStoppedByUser(ByVal objRestoreRecord As RestoreRecords)
    Friend Event InitialDataPosted(ByVal intNumberOfFiles As Integer, ByVal lngTotalBytes As Long)
    Friend Event StateChanged(ByVal strState As String)
    Friend Event FilePreProcess(ByVal strSource As String, ByVal strDestination As String, ByVal SourceSize As Long)
    Friend Event FileProcessed(ByVal strSource As String, ByVal lngSourceSize As Long, ByVal strDestination As String, ByVal lngDestinationSize As Long, ByVal dteStartTime As DateTime, ByVal detEndTime As DateTime, ByVal intRestoreRecordID As Integer)
    Friend Event FileSkipped(ByVal strSource As String, ByVal lngSourceSize As Long, ByVal strDestination As String, ByVal dteStart As DateTime, ByVal dteEnd As DateTime, ByVal strReason As String, ByVal intRestoreRecordID As Integer, ByVal blnError As Boolean)
    Friend Event FileRetrievedForProcessing(ByVal strPath As String, ByVal intTotalFilesRetrievedSoFar As Integer, ByVal lngSize As Long)
    Friend Event FileRestoreProgress(ByVal strFilePath As String, ByVal intPercentComplete As Integer, ByVal lngTotalBytes As Long)
    Friend Event SQLDatabasePreProcess(ByVal strServerName As String, ByVal strDatabase As String, ByVal strBackupFile As String)
    Friend Event SQLDatabaseProcessed(ByVal strServerName As String, ByVal strDatabase As String, ByVal strBackupFile As String, ByVal lngSize As Long, ByVal dteStartTime As DateTime, ByVal detEndTime As DateTime, ByVal intRestoreRecordID As Integer)
    Friend Event SQLDatabaseSkipped(ByVal strServerName As String, ByVal strDatabase As String, ByVal strBackupFile As String, ByVal lngSize As Long, ByVal dteStartTime As DateTime, ByVal detEndTime As DateTime, ByVal intRestoreRecordID As Integer, ByVal strReason As String)
    Friend Event SQLDatabaseProgress(ByVal strServerName As String, ByVal strDatabaseName As String, ByVal intPercentComplete As Integer)

    ' states when waiting for remote stations
    Friend Enum ReplyStates
        Received = 1
        Timeout = 2
    End Enum

    ' Restore modes
    Friend Enum RestoreModes
        Full = 1
        SingleFile = 2
    End Enum

    ''' <summary>
    ''' Becomes True once RestoreBackup ends, whether it completed, failed or was stopped;
    ''' RestoreFile does not set it, and nothing in this class sets it back to False.
    ''' </summary>
    Friend Property IsFinished As Boolean
        Get
            Return m_blnIsFinished
        End Get

        Private Set(value As Boolean)
            m_blnIsFinished = value
        End Set
    End Property

    Friend Property JobName() As String
        Get
            Return m_strJobName
        End Get
        Set(ByVal Value As String)
            m_strJobName = Value
        End Set
    End Property

    Private Property IsProcessingRestoreMessage() As Boolean
        Get
            Return m_blnIsProcessingRestoreMessage
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsProcessingRestoreMessage = Value
        End Set
    End Property

    Friend Property RestoreOp() As RestoreRecords
        Get
            Return m_objRestoreRecord
        End Get

        Private Set(ByVal Value As RestoreRecords)
            m_objRestoreRecord = Value
        End Set
    End Property

    Private Property BackupRecordID() As Integer
        Get
            Return m_intBackupRecordID
        End Get

        Set(ByVal Value As Integer)
            m_intBackupRecordID = Value
        End Set
    End Property

    Friend Property TotalFileSize() As Long
        Get
            Return m_lngTotalFileSize
        End Get
        Private Set(ByVal Value As Long)
            m_lngTotalFileSize = Value
        End Set
    End Property

    ''' <summary>
    ''' Written from another thread to ask a running restore to stop; both restore methods set it
    ''' back to False when they start, so a request made before a restore begins is discarded.
    ''' </summary>
    Friend Property StopRequested() As Boolean
        Get
            Return m_blnStopRequested
        End Get
        Set(ByVal Value As Boolean)
            m_blnStopRequested = Value
        End Set
    End Property

    Friend Property IsRunning() As Boolean
        Get
            Return m_blnRunning
        End Get
        Set(ByVal Value As Boolean)
            m_blnRunning = Value
        End Set
    End Property

    Friend Property IsWaiting() As Boolean
        Get
            Return m_blnIsWaiting
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsWaiting = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts a full restore on a background thread and returns at once. The arguments are packed
    ''' into an ArrayList at indexes 0 to 5, and the Object overload of RestoreBackup unpacks them
    ''' by position, so both must change together. Being a background thread, it does not keep the
    ''' process alive on exit. Callers learn when the restore ends through IsFinished or the outcome
    ''' events.
    ''' </summary>
    Friend Sub StartRestoreOfBackup(ByVal strOperationLocation As String, ByVal arlFilesToBeRestored As ArrayList, _
                                    ByVal enmRestoreLocation As MessageTranslator.RestoreLocationOptions, _
                                    ByVal enmRestoreFileOption As MessageTranslator.RestoreFileOptions, Optional ByVal strAlternateRestoreLocation As String = "", _
                                    Optional ByVal colDatabaseRestoreInfo As DatabaseRestoreInfoCollection = Nothing)
        ' AddressOf RestoreBackup binds to the overload taking a single Object, the only one that
        ' fits the parameterized thread start that Start(arlTemp) needs.
        Dim objThread As New Threading.Thread(AddressOf RestoreBackup)
        objThread.IsBackground = True
        Dim arlTemp As New ArrayList
        arlTemp.Add(strOperationLocation)
        arlTemp.Add(arlFilesToBeRestored)
        arlTemp.Add(enmRestoreLocation)
        arlTemp.Add(enmRestoreFileOption)
        ' Element 4 is later read with ToString, so this argument must not be Nothing; the default
        ' empty string satisfies that.
        arlTemp.Add(strAlternateRestoreLocation)
        arlTemp.Add(colDatabaseRestoreInfo)
        objThread.Start(arlTemp)
    End Sub

    ''' <summary>
    ''' Sums JobProcess.GetFileSize over the requested backup paths before any copying starts; for
    ''' two requested files of 1,000 and 2,500 bytes it returns 3,500. A path listed twice is
    ''' counted twice, and for zipped backups these are archive sizes, not the sizes of the restored
    ''' files.
    ''' </summary>
    Private Function GetTotalSizeOfFilesToBeRestored(ByVal arlFilesToBeRestored As ArrayList) As Long

        Dim lngTotalSize As Long = 0
        For Each strSourceFile As String In arlFilesToBeRestored
            lngTotalSize += JobProcess.GetFileSize(strSourceFile)
        Next
        Return lngTotalSize

    End Function

    ''' <summary>
    ''' Thread entry point: unpacks the six arguments in the order StartRestoreOfBackup packed them
    ''' and runs the full restore.
    ''' </summary>
    Private Sub RestoreBackup(ByVal obj As Object)

        Dim arlTemp As ArrayList = DirectCast(obj, ArrayList)
        RestoreBackup(arlTemp(0).ToString, DirectCast(arlTemp(1), ArrayList), CType(arlTemp(2), MessageTranslator.RestoreLocationOptions), CType(arlTemp(3), MessageTranslator.RestoreFileOptions), arlTemp(4).ToString, DirectCast(arlTemp(5), DatabaseRestoreInfoCollection))

    End Sub

    ''' <summary>
    ''' Performs a full restore in this order: check the index files, load the backup record, open a
    ''' RestoreRecords row, announce the restore, walk every entry of the file index, then restore
    ''' the requested databases. Index entries are reported through FileProcessed or FileSkipped,
    ''' including entries that were not requested. Any exception outside the per-file and
    ''' per-database Try blocks ends the restore with RestoreStoppedByError.
    ''' </summary>
    Private Sub RestoreBackup(ByVal strBackupLocation As String, ByVal arlFilesToBeRestored As ArrayList, _
                              ByVal enmRestoreLocation As MessageTranslator.RestoreLocationOptions, _
                              ByVal enmRestoreFileOption As MessageTranslator.RestoreFileOptions, _
                              Optional ByVal strAlternateRestoreLocation As String = "", _
                              Optional ByVal colDatabaseRestoreInfo As DatabaseRestoreInfoCollection = Nothing)
        Dim objBackupRecord As BackupRecords
        Dim objFileIndex As BackupFilesIndex
        Dim blnStoppedByError As Boolean = False
        ' A fresh RestoreRecords object is created before validation, so the outcome handlers find
        ' a RestoreOp even when the first checks fail.
        RestoreOp = New RestoreRecords
        m_enmRestoreMode = RestoreModes.Full

        Try
            StopRequested = False
            ' The trailing separator lets the index file names and each entry's DestinationPath be
            ' appended by plain concatenation.
            strBackupLocation = Formatter.AppendDirectorySeparatorIfNecessary(strBackupLocation)
            ' get backup record
            If Not File.Exists(strBackupLocation & "BackupRecord.xml") Then
                Throw New Exception("Cannot restore backup because Backup Record file cannot be found. [" & strBackupLocation & "BackupRecord.xml]")
            End If
            ' open file index
            If arlFilesToBeRestored.Count > 0 And Not File.Exists(strBackupLocation & "FileIndex.xml") Then
                Throw New Exception("Cannot restore backup because File Index cannot be found. [" & strBackupLocation & "FileIndex.xml]")
            ElseIf (Not colDatabaseRestoreInfo Is Nothing AndAlso colDatabaseRestoreInfo.Count > 0) And Not File.Exists(strBackupLocation & "DatabaseIndex.xml") Then
                Throw New Exception("Cannot restore backup because Database Index cannot be found. [" & strBackupLocation & "DatabaseIndex.xml]")
            End If

            objBackupRecord = New BackupRecords
            objBackupRecord.SetFromFile(strBackupLocation & "BackupRecord.xml")
            ' Only the first row of the backup record is used; its ID, JobID, OutputType and
            ' Password drive the rest of the restore.
            objBackupRecord.CurrentRowPosition = 0
            objFileIndex = New BackupFilesIndex(strBackupLocation & "FileIndex.xml", False)
            ' start the restore record
            BackupRecordID = objBackupRecord.ID
            m_intJobID = objBackupRecord.JobID
            With RestoreOp
                ' The row is added and saved as InProgress up front so that RestoreOp.ID exists
                ' for the per-file rows and the UniversePoint message that follow.
                .Add()
                .BackupRecordID = objBackupRecord.ID
                .Source = strBackupLocation
                If enmRestoreLocation = MessageTranslator.RestoreLocationOptions.Alternate Then
                    .Destination = strAlternateRestoreLocation
                Else
                    ' For an original-location restore the row records this literal text rather
                    ' than a path, since each file returns to its own recorded folder.
                    .Destination = "Original Location"
                End If
                .StartDate = Now
                .Status = RestoreRecords.RestoreRecordStatuses.InProgress
                .Save()
            End With
            RaiseEvent RestoreStarted(objBackupRecord)
            RaiseEvent StateChanged("Determining size of restore...")
            ' set data needed up front for event message
            m_lngTotalBytesToProcess = GetTotalSizeOfFilesToBeRestored(arlFilesToBeRestored)
            m_intTotalFilesToProcess = arlFilesToBeRestored.Count
            '  Update the UniversePoint server of event.
            SendBackupRestoreInitiatedToUniversePointServer(objBackupRecord.JobID, m_strJobName, RestoreOp.ID, m_intTotalFilesToProcess, m_lngTotalBytesToProcess)
            RaiseEvent InitialDataPosted(arlFilesToBeRestored.Count, m_lngTotalBytesToProcess)
            ' check that the alternate location exists
            If enmRestoreLocation = MessageTranslator.RestoreLocationOptions.Alternate Then
                ' check for folder exist
                If Not Directory.Exists(strAlternateRestoreLocation) Then
                    Throw New Exception("Cannot restore operation because path specified for restore does not exist [" & strAlternateRestoreLocation & "]")
                Else
                    ' add seperator for file name
                    strAlternateRestoreLocation = Formatter.AppendDirectorySeparatorIfNecessary(strAlternateRestoreLocation)
                End If
            End If
            '
            ' Start the actual restore
            '
            RaiseEvent StateChanged("Restoring files...")
            ' The loop walks the whole index, not the request list; each row is selected by
            ' position and then matched against the requested paths.
            For intLoopCounter As Integer = 0 To objFileIndex.Count - 1
                objFileIndex.CurrentRowPosition = intLoopCounter
                Dim dteStart As DateTime = Now
                ' Stop is checked once per entry before any work; a stop that arrives during a
                ' copy is handled inside CopyFile.
                If StopRequested Then Exit For
                Dim SourcePath As String
                ' The stored copy's path is the entry's own BackupPath when it has one, otherwise
                ' the current backup folder, followed by DestinationPath. Example: with no
                ' BackupPath, a location of D:\Backups\Op1\ and a DestinationPath of Data\a.txt
                ' give D:\Backups\Op1\Data\a.txt.
                If objFileIndex.BackupPath <> "" Then
                    SourcePath = objFileIndex.BackupPath & objFileIndex.DestinationPath
                Else
                    SourcePath = strBackupLocation & objFileIndex.DestinationPath
                End If
                ' only restore the files that were requested
                If arlFilesToBeRestored.Contains(SourcePath) Then
                    If StopRequested Then
                        Exit For
                    Else
                        RaiseEvent StateChanged("Examining File...")
                    End If
                    Dim objStopWatch As Stopwatch = Stopwatch.StartNew
                    ' An entry whose recorded source is the text system state, in any letter case,
                    ' is reported as skipped with the error flag set and is never copied.
                    If objFileIndex.SourcePath.ToLower = "system state" Then
                        ' skip system state, will be dealt with sep lately.
                        RaiseEvent FileSkipped(SourcePath, JobProcess.GetFileSize(SourcePath), "System State", dteStart, DateTime.Now, _
                                               "System State must be restored using the Windows NT Backup Utility.", RestoreOp.ID, True)
                    Else
                        ' And binds tighter than Or, so this reads BackedUp Or (SkippedWithPurpose
                        ' And the copy exists). A BackedUp entry always enters, and if its copy is
                        ' absent it falls to the cannot-be-found skip below; a SkippedWithPurpose
                        ' entry without a copy, and entries with any other status, take the
                        ' skipped-previously branch.
                        If objFileIndex.Status = BackupFilesIndex.FileIndexStatuses.BackedUp Or objFileIndex.Status = BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose And File.Exists(SourcePath) Then
                            If File.Exists(SourcePath) Then
                                ' get destination path (root)
                                Dim strDestPath As String = ""
                                ' For an original restore the destination is the entry's recorded
                                ' source path; for an alternate restore it is that path rebuilt
                                ' under the alternate folder, whose parent folder is created at
                                ' once.
                                If enmRestoreLocation = MessageTranslator.RestoreLocationOptions.Original Then
                                    strDestPath = objFileIndex.SourcePath
                                ElseIf enmRestoreLocation = MessageTranslator.RestoreLocationOptions.Alternate Then
                                    ' get full destination path
                                    strDestPath = GetRestorePath(objFileIndex.SourcePath, strAlternateRestoreLocation)
                                    If Not Directory.Exists(Path.GetDirectoryName(strDestPath)) Then
                                        Directory.CreateDirectory(Path.GetDirectoryName(strDestPath))
                                    End If
                                End If

                                Dim blnSkipFile As Boolean = False
                                ' The overwrite rules apply only when the destination already
                                ' exists; a destination that does not exist is always written.
                                If File.Exists(strDestPath) Then
                                    ' check to see if file needs replaced
                                    If enmRestoreFileOption = MessageTranslator.RestoreFileOptions.RestoreDoNotOverwrite Then
                                        blnSkipFile = True
                                        RaiseEvent FileSkipped(SourcePath, JobProcess.GetFileSize(SourcePath), strDestPath, dteStart, DateTime.Now, "Source file exists and Do Not Overwrite option is set.", _
                                                               RestoreOp.ID, False)
                                    ElseIf enmRestoreFileOption = MessageTranslator.RestoreFileOptions.RestoreOnlyIfNewerThanSource And DateDiff(DateInterval.Second, File.GetLastWriteTime(strDestPath), File.GetLastWriteTime(SourcePath)) <= 0 Then
                                        ' check for last write time
                                        blnSkipFile = True
                                        ' This skip is chosen by DateDiff in seconds from the
                                        ' destination's last write time to the stored copy's; zero
                                        ' or less means the stored copy is not newer. Example: a
                                        ' destination written at 10:00:05 and a stored copy at
                                        ' 10:00:00 give -5, so the file is skipped; a stored copy
                                        ' at 10:00:09 gives 4, so it is restored.
                                        RaiseEvent FileSkipped(SourcePath, JobProcess.GetFileSize(SourcePath), strDestPath, dteStart, DateTime.Now, "Source file is newer than backup.", _
                                                               RestoreOp.ID, False)
                                    End If
                                End If

                                ' Announced before the copy with the stored copy's size; for a
                                ' zipped backup that is the size of the archive.
                                If Not blnSkipFile Then
                                    RaiseEvent FilePreProcess(SourcePath, strDestPath, New FileInfo(SourcePath).Length)
                                    ' create destination path if not there
                                    If Not Directory.Exists(Path.GetDirectoryName(strDestPath)) Then
                                        Directory.CreateDirectory(Path.GetDirectoryName(strDestPath))
                                    End If
                                    ' Failures are contained per file: any exception from CopyFile
                                    ' or DecompressFile, including a disk-space IOException
                                    ' rethrown by CopyFile, is logged and recorded as a skip with
                                    ' the error flag, and the loop moves on. An output type other
                                    ' than the two handled produces no copy and no event for the
                                    ' entry.
                                    Try
                                        ' check for output type and call appropriate copy
                                        If objBackupRecord.OutputType = MessageTranslator.OutputFileTypes.SameAsOriginal Then
                                            ' output without compression or encryption
                                            RaiseEvent StateChanged("Copying File...")
                                            CopyFile(SourcePath, strDestPath)
                                        ElseIf objBackupRecord.OutputType = MessageTranslator.OutputFileTypes.Zip Then
                                            ' backup up to zip (no encryption)
                                            DecompressFile(SourcePath, strDestPath, objBackupRecord.Password)
                                        End If
                                    Catch exCopy As Exception
                                        g_objLogger.Log("Restore file copy failed.  Message = " & exCopy.Message, _
                                                        Logger.EventCategory.Restore, _
                                                        Logger.EventID.None, _
                                                        EventLogEntryType.Error)
                                        RaiseEvent FileSkipped(SourcePath, JobProcess.GetFileSize(SourcePath), strDestPath, dteStart, DateTime.Now, exCopy.Message, RestoreOp.ID, True)
                                    End Try
                                End If

                            Else
                                RaiseEvent FileSkipped(SourcePath, JobProcess.GetFileSize(SourcePath), objFileIndex.SourcePath, dteStart, DateTime.Now, "File cannot be found for restore", RestoreOp.ID, True)
                            End If
                        Else
                            ' log and event that skipped file
                            RaiseEvent FileSkipped(SourcePath, JobProcess.GetFileSize(SourcePath), objFileIndex.SourcePath, dteStart, DateTime.Now, "File skipped because it was " & objFileIndex.Status.ToString & " previously", RestoreOp.ID, False)
                        End If
                    End If
                    objStopWatch.Stop()
                Else
                    ' Entries outside the request also raise FileSkipped, using the size stored in
                    ' the index; since the skip handler counts them, the skipped total can exceed
                    ' the number of requested files.
                    RaiseEvent FileSkipped(objFileIndex.SourcePath, objFileIndex.SourceSize, objFileIndex.SourcePath, dteStart, DateTime.Now, "File explicitly excluded", RestoreOp.ID, False)
                End If
            Next

            ' check to see if any SQLServer backups need to be re-imported.
            '
            If Not colDatabaseRestoreInfo Is Nothing AndAlso colDatabaseRestoreInfo.Count > 0 Then
                For intLoop As Integer = 0 To colDatabaseRestoreInfo.Count - 1
                    Dim objDatabaseInfo As DatabaseRestoreInfo = colDatabaseRestoreInfo.Item(intLoop)

                    If StopRequested Then
                        Exit For
                    End If

                    RaiseEvent SQLDatabasePreProcess(objDatabaseInfo.DestinationServer, objDatabaseInfo.DestinationDatabase, objDatabaseInfo.PathToBackupFile)
                    Dim dteStartTime As DateTime = DateTime.Now
                    Try
                        ' Each database gets a new SqlServer object. SQLDatabaseProcessed follows
                        ' the call directly, so it is raised only when RestoreSQLServerDatabase
                        ' returns without throwing.
                        m_objSQLServer = New SqlServer
                        m_objSQLServer.RestoreSQLServerDatabase(objDatabaseInfo.DestinationServer, objDatabaseInfo.DestinationDatabase, objDatabaseInfo.PathToBackupFile, objDatabaseInfo.UseNTAuthentication, objDatabaseInfo.UserName, objDatabaseInfo.Password)
                        RaiseEvent SQLDatabaseProcessed(objDatabaseInfo.DestinationServer, objDatabaseInfo.DestinationDatabase, objDatabaseInfo.PathToBackupFile, JobProcess.GetFileSize(objDatabaseInfo.PathToBackupFile), dteStartTime, DateTime.Now, RestoreOp.ID)
                    Catch exSQL As Exception
                        RaiseEvent SQLDatabaseSkipped(objDatabaseInfo.DestinationServer, objDatabaseInfo.DestinationDatabase, _
                                                      objDatabaseInfo.PathToBackupFile, _
                                                      JobProcess.GetFileSize(objDatabaseInfo.PathToBackupFile), dteStartTime, DateTime.Now, RestoreOp.ID, exSQL.Message)
                    End Try
                Next
            End If

        Catch exRestore As Exception
            ' update restore event, stopped by error
            blnStoppedByError = True
            ' The handler sets the row to StoppedByError and notifies the client and the
            ' UniversePoint server before the Finally block runs.
            RaiseEvent RestoreStoppedByError(RestoreOp, exRestore)
        Finally
            ' One of these two outcome events is raised here, except that completion is not raised
            ' after an error was reported.
            Try
                ' A stop request is checked first: when a stop was requested and an exception also
                ' occurred, both RestoreStoppedByError and RestoreStoppedByUser are raised.
                If StopRequested Then
                    RaiseEvent RestoreStoppedByUser(RestoreOp)
                ElseIf Not blnStoppedByError Then
                    ' update restore event, restore completed
                    RaiseEvent RestoreCompleted(RestoreOp)
                End If
            Finally
                ' Set in an inner Finally so IsFinished becomes True even if an outcome handler
                ' throws.
                IsFinished = True
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Restores one stored file version to a full destination file path on the calling thread. The
    ''' version record gives the backup ID and the original source path, and the backup's file index
    ''' then gives where the stored copy lives. No RestoreRecords row is created in this mode, and
    ''' failures are logged and reported through SingleFileRestoreStoppedByError rather than thrown.
    ''' </summary>
    Friend Sub RestoreFile(ByVal intVersionID As Integer, ByVal strRestoreLocation As String)
        Dim strBackupLocation As String = ""
        Dim objVersion As TransferFileRecordVersions
        Try
            m_enmRestoreMode = RestoreModes.SingleFile
            StopRequested = False
            ' get source path from database
            objVersion = New TransferFileRecordVersions
            ' Failed from SetByID means no version has this ID; the failure event then carries an
            ' empty backup location.
            If objVersion.SetByID(intVersionID) = BaseObj.ReturnValue.Failed Then
                Throw New Exception("Cannot locate record for file version. [" & intVersionID.ToString() & "]")
            End If
            ' get backup record
            Dim objBackup As New BackupRecords
            objBackup.SetByID(objVersion.BackupID)
            ' The version's copy is found through the file index of the backup that holds it, in its
            ' operation folder, or in the parent backup's for a file an incremental run kept.
            Dim strOperationFolder As String = Formatter.AppendDirectorySeparatorIfNecessary(objBackup.Destination)
            ' When the index file is absent or holds no entry for the source path,
            ' strBackupLocation stays empty; the start event and the initiated message still go
            ' out, and the restore then fails at the File.Exists check with an empty path in its
            ' message.
            If File.Exists(strOperationFolder & "FileIndex.xml") Then
                Dim objFileIndex As New BackupFilesIndex(strOperationFolder & "FileIndex.xml", False)
                If objFileIndex.SetBySourcePath(objVersion.SourcePath) = Index.ReturnValue.Success Then
                    ' The same BackupPath-or-folder rule as the full restore builds the stored
                    ' copy's path.
                    strBackupLocation = If(objFileIndex.BackupPath <> "", objFileIndex.BackupPath, strOperationFolder) & objFileIndex.DestinationPath
                End If
            End If
            RaiseEvent SingleFileRestoreStarted(intVersionID, strBackupLocation, strRestoreLocation)
            BackupRecordID = objBackup.ID
            ' The initiated message that follows reports restore ID 0 and a file count of 1, with
            ' the size taken from the version's recorded DestinationFileSize.
            m_intJobID = objBackup.JobID
            '  Update the UniversePoint server of event.
            SendBackupRestoreInitiatedToUniversePointServer(objBackup.JobID, objBackup.JobName, 0, 1, objVersion.DestinationFileSize)
            ' check to see path exist and file exist
            If Not Directory.Exists(Path.GetDirectoryName(strRestoreLocation)) Then
                ' strRestoreLocation is a file path, so its parent folder must already exist; this
                ' mode checks it before anything could create it.
                Throw New Exception("Cannot restore operation because path specified for restore does not exist [" & strRestoreLocation & "]")
            End If
            If Not File.Exists(strBackupLocation) Then
                Throw New Exception("Cannot restore file because its backup cannot be located. [" & strBackupLocation & "]")
            End If
            ' decompress or copy
            If objBackup.OutputType = MessageTranslator.OutputFileTypes.SameAsOriginal Then
                ' output not compressed
                CopyFile2(strBackupLocation, strRestoreLocation)
            ElseIf objBackup.OutputType = MessageTranslator.OutputFileTypes.Zip Then
                ' backup up to zip
                DecompressFile2(strBackupLocation, strRestoreLocation, objBackup.Password)
            End If
            ' Reached only when the copy or unzip returned without throwing; DecompressFile2 turns
            ' a recorded zip error into an exception, so such a failure lands in the Catch
            ' instead.
            RaiseEvent SingleFileRestoreCompleted(intVersionID, strBackupLocation, strRestoreLocation)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            RaiseEvent SingleFileRestoreStoppedByError(intVersionID, strBackupLocation, strRestoreLocation, ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Copies one uncompressed stored file to its destination for a full restore, gives the
    ''' destination the source's last write time and raises FileProcessed. Failures are reported as
    ''' FileSkipped rather than thrown, except an IOException whose message mentions both disk and
    ''' space, which is rethrown to the caller.
    ''' </summary>
    Private Sub CopyFile(ByVal strSource As String, ByVal strDestination As String)

        RaiseEvent StateChanged("Restoring file")
        Dim dteStartTime As DateTime = DateTime.Now
        Try
            Dim objStopWatch As New Stopwatch
            objStopWatch = Stopwatch.StartNew
            Try
                If Not Directory.Exists(Path.GetDirectoryName(strDestination)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(strDestination))
                End If
            Catch exLongPath As PathTooLongException
                ' When the destination path is too long for Directory.Exists, the parent folder is
                ' cut at the last backslash and created directly; for E:\R\a\b.txt that is E:\R\a.
                Dim strParentFolder As String = strDestination.Substring(0, strDestination.LastIndexOf("\"))
                If Not Directory.Exists(strParentFolder) Then
                    Directory.CreateDirectory(strParentFolder)
                End If
            End Try
            ' The source's write time is captured before the copy so the restored file can carry
            ' it instead of the time it was written.
            Dim dteModification As DateTime = File.GetLastWriteTime(strSource)
            m_objFileMover.SourcePath = strSource
            m_objFileMover.DestinationPath = strDestination
            Dim blnCancelled As Boolean = False
            m_exFileMover = Nothing
            ' The mover is polled through IsBusy every 25 ms until it is done. On a stop request
            ' the copy is cancelled and the method waits about half a second before going on.
            m_objFileMover.Copy()
            While m_objFileMover.IsBusy
                Threading.Thread.Sleep(25)
                If StopRequested Then
                    blnCancelled = True
                    m_objFileMover.Cancel()
                    Threading.Thread.Sleep(525)
                    Exit While
                End If
            End While
            ' The paths are cleared after the wait, so the mover's Exception and StatusUpdate
            ' handlers report these paths only while this copy is running.
            m_objFileMover.SourcePath = ""
            m_objFileMover.DestinationPath = ""
            objStopWatch.Stop()
            ' A cancelled or failed copy is not recorded as restored. The file mover's Exception
            ' handler has already recorded a failure as skipped.
            If blnCancelled OrElse Not m_exFileMover Is Nothing Then Exit Sub
            ' add extra tries to set last write time
            Try
                ' Setting the write time is tried up to three times with 250 ms pauses; if all
                ' fail, the first failure's message is logged and the file still counts as
                ' processed.
                File.SetLastWriteTime(strDestination, dteModification)
            Catch exAccessDenied1 As Exception
                g_objLogger.Log("Error during set destination write time.  Waiting for a quarter-second and then retrying...", EventLogEntryType.Warning)
                Threading.Thread.Sleep(250)
                Try
                    File.SetLastWriteTime(strDestination, dteModification)
                Catch exAccessDenied2 As Exception
                    g_objLogger.Log("Error during set destination write time retry.  Waiting for a second and then retrying...", EventLogEntryType.Warning)
                    Threading.Thread.Sleep(250)
                    Try
                        File.SetLastWriteTime(strDestination, dteModification)
                    Catch exAccessDenied3 As Exception
                        g_objLogger.Log("Cannot update write time for file.  Reason = " & exAccessDenied1.Message & vbCrLf & " File Name = " & strDestination, EventLogEntryType.Error)
                    End Try
                End Try
            End Try
            ' Sizes are read from disk after the copy; the FileProcessed handler adds the source
            ' size to the bytes-processed total.
            RaiseEvent FileProcessed(strSource, JobProcess.GetFileSize(strSource), strDestination, JobProcess.GetFileSize(strDestination), dteStartTime, DateTime.Now, RestoreOp.ID)
        Catch exIO As IO.IOException
            Dim exNewIO As New Exception("Current File = " & strSource & " -- " & exIO.ToString)
            ' A disk-full condition is recognised only by the words disk and space in the message,
            ' in any case. It is rethrown, so the caller logs and skips the file and this method
            ' raises no FileSkipped for it; other IO errors are logged with the file name and
            ' recorded as skipped here.
            If exIO.Message.ToLower.Contains("disk") And exIO.Message.ToLower.Contains("space") Then
                Throw exIO
            Else
                g_objLogger.Log(exNewIO, Logger.EventCategory.Backup, Logger.EventID.CopyFileError, "")
            End If
            RaiseEvent FileSkipped(strSource, JobProcess.GetFileSize(strSource), strDestination, dteStartTime, DateTime.Now, exIO.Message, RestoreOp.ID, True)
        Catch exX As Exception
            Dim exNewNeeded As New Exception("Current File = " & strSource & " -- " & exX.ToString)
            g_objLogger.Log(exNewNeeded, Logger.EventCategory.Backup, Logger.EventID.CopyFileError, "")
            RaiseEvent FileSkipped(strSource, JobProcess.GetFileSize(strSource), strDestination, dteStartTime, DateTime.Now, exX.Message, RestoreOp.ID, True)
        End Try

    End Sub

    ''' <summary>
    ''' Single-file counterpart of CopyFile, with the same folder creation, polling and write-time
    ''' retries. It raises no events of its own and does not read m_exFileMover, so a mover failure
    ''' is reported only through the mover's Exception handler.
    ''' </summary>
    Private Sub CopyFile2(ByVal strSource As String, ByVal strDestination As String)

        Try
            If Not Directory.Exists(Path.GetDirectoryName(strDestination)) Then
                Directory.CreateDirectory(Path.GetDirectoryName(strDestination))
            End If
        Catch exLongPath As PathTooLongException
            Dim strParentFolder As String = strDestination.Substring(0, strDestination.LastIndexOf("\"))
            If Not Directory.Exists(strParentFolder) Then
                Directory.CreateDirectory(strParentFolder)
            End If
        End Try

        Dim dteModification As DateTime = File.GetLastWriteTime(strSource)
        m_objFileMover.SourcePath = strSource
        m_objFileMover.DestinationPath = strDestination
        m_objFileMover.Copy()
        While m_objFileMover.IsBusy
            Threading.Thread.Sleep(25)
            If StopRequested Then
                m_objFileMover.Cancel()
                Threading.Thread.Sleep(525)
                Exit While
            End If
        End While
        m_objFileMover.SourcePath = ""
        m_objFileMover.DestinationPath = ""
        ' add extra tries to set last write time
        Try
            File.SetLastWriteTime(strDestination, dteModification)
        Catch exAccessDenied1 As Exception
            g_objLogger.Log("Error during set destination write time.  Waiting for a quarter-second and then retrying...", EventLogEntryType.Warning)
            Threading.Thread.Sleep(250)
            Try
                File.SetLastWriteTime(strDestination, dteModification)
            Catch exAccessDenied2 As Exception
                g_objLogger.Log("Error during set destination write time retry.  Waiting for a second and then retrying...", EventLogEntryType.Warning)
                Threading.Thread.Sleep(250)
                Try
                    File.SetLastWriteTime(strDestination, dteModification)
                Catch exAccessDenied3 As Exception
                    g_objLogger.Log("Cannot update write time for file.  Reason = " & exAccessDenied1.Message & vbCrLf & " File Name = " & strDestination, EventLogEntryType.Error)
                End Try
            End Try
        End Try

    End Sub

    ''' <summary>
    ''' Restores one file from a zipped backup during a full restore. The archive is extracted into
    ''' the destination's folder, and the restored file then gets the archive's last write time and
    ''' FileProcessed is raised, or FileSkipped if the archive reported an error. Exceptions are
    ''' caught, logged and reported as FileSkipped, so none reach the caller.
    ''' </summary>
    Private Sub DecompressFile(ByVal strSource As String, ByVal strDestination As String, ByVal strPassword As String)

        Dim strCurrentDir As String = ""

        RaiseEvent StateChanged("Decompressing File")
        Dim dteStartTime As DateTime = DateTime.Now
        Try
            m_exZip = Nothing
            ' The write time comes from the archive file itself, not from the entry inside it.
            Dim dteModified As DateTime = New FileInfo(strSource).LastWriteTime

            Dim sw As Stopwatch = New Stopwatch
            sw = Stopwatch.StartNew

            ' Any existing destination is deleted first, so the overwrite decision made in
            ' RestoreBackup is final by the time this runs.
            If File.Exists(strDestination) Then
                File.Delete(strDestination)
            End If
            Try
                If Not Directory.Exists(Path.GetDirectoryName(strDestination)) Then
                    Directory.CreateDirectory(Path.GetDirectoryName(strDestination))
                End If
            Catch exLongPath As PathTooLongException
                Dim strParentFolder As String = strDestination.Substring(0, strDestination.LastIndexOf("\"))
                Directory.CreateDirectory(strParentFolder)
            End Try
            Dim strCompressFile As String = strSource
            strCurrentDir = ""
            ' Paths holding commas are rewritten before Open. If the folder has a comma, the
            ' current directory moves to that folder and the source becomes a relative .\ path;
            ' each comma left in the name becomes *. Example: D:\Bk,1\f.zip makes D:\Bk,1 current
            ' and opens .\f.zip, once the doubled .\\ left by the replace is collapsed.
            If strSource.Contains(",") Then
                If Path.GetDirectoryName(strSource).Contains(",") Then
                    ' The current directory is process-wide, so every thread sees this change
                    ' until it is set back after the unzip or in the Catch block.
                    strCurrentDir = Directory.GetCurrentDirectory
                    Directory.SetCurrentDirectory(Path.GetDirectoryName(strSource))
                    strSource = strSource.Replace(Path.GetDirectoryName(strSource), ".\")
                    strSource = strSource.Replace(",", "*")
                    strSource = strSource.Replace(".\\", ".\")
                ElseIf Path.GetFileName(strSource).Contains(",") Then
                    strSource = strSource.Replace(",", "*")
                End If
            End If
            m_objZipArchive.Open(strSource)
            m_objZipArchive.Password = strPassword
            ' BeginUnzip extracts into the destination's folder; the wait handle is given up to
            ' 18,000,000 ms, five hours, and Busy is then polled every 400 ms. StopRequested is
            ' not consulted here, so a stop takes effect only after the unzip finishes.
            Dim ia As IAsyncResult = m_objZipArchive.BeginUnzip(Path.GetDirectoryName(strDestination), Nothing)
            ia.AsyncWaitHandle.WaitOne(18000000, False)
            While True
                Threading.Thread.Sleep(400)
                If Not m_objZipArchive.Busy Then
                    Exit While
                End If
            End While
            sw.Stop()
            ' Clear resets the shared archive before the next file opens it.
            m_objZipArchive.Clear()
            If strCompressFile.Contains(",") Then
                If strCurrentDir <> "" Then
                    Directory.SetCurrentDirectory(strCurrentDir)
                End If
                ' The original path is put back so the events and logs show the real file name
                ' rather than the rewritten one.
                strSource = strCompressFile
            End If
            ' Because m_exZip was cleared at the start, a value here can only have come from this
            ' unzip.
            If Not m_exZip Is Nothing Then
                RaiseEvent FileSkipped(strSource, JobProcess.GetFileSize(strSource), strDestination, dteStartTime, DateTime.Now, m_exZip.Message, RestoreOp.ID, True)
            Else
                ' reset the modified dates
                If File.Exists(strDestination) Then File.SetLastWriteTime(strDestination, dteModified)
                RaiseEvent FileProcessed(strSource, JobProcess.GetFileSize(strSource), strDestination, JobProcess.GetFileSize(strDestination), dteStartTime, DateTime.Now, RestoreOp.ID)
            End If

        Catch exX As Exception
            ' On any exception the current directory is restored first, but only when this method
            ' changed it.
            If strCurrentDir <> "" Then
                Directory.SetCurrentDirectory(strCurrentDir)
            End If
            Dim exNew As New Exception("Compressor Error!" & vbCr & "Current File = [" & strSource & "]" & vbCr & exX.ToString)
            g_objLogger.Log(exNew, Logger.EventCategory.Backup, Logger.EventID.CompressorException, "")
            RaiseEvent FileSkipped(strSource, JobProcess.GetFileSize(strSource), strDestination, dteStartTime, DateTime.Now, exNew.Message, RestoreOp.ID, True)
            If Not m_objZipArchive Is Nothing Then
                m_objZipArchive.Clear()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Single-file counterpart of DecompressFile: extracts the archive into the destination's
    ''' folder, renames the first entry's extracted file to the requested name when they differ, and
    ''' gives it the archive's last write time. It raises no events and lets every error, including
    ''' a recorded zip error, propagate to RestoreFile.
    ''' </summary>
    Private Sub DecompressFile2(ByVal strSource As String, ByVal strDestination As String, ByVal strPassword As String)
        Dim strCurrentDir As String
        Dim strOldName As String
        m_exZip = Nothing
        Dim dteModified As DateTime = New FileInfo(strSource).LastWriteTime
        Dim ia As IAsyncResult
        Dim objStopWatch As New Stopwatch
        objStopWatch = Stopwatch.StartNew
        If File.Exists(strDestination) Then
            File.Delete(strDestination)
        End If
        Try
            If Not Directory.Exists(Path.GetDirectoryName(strDestination)) Then
                Directory.CreateDirectory(Path.GetDirectoryName(strDestination))
            End If
        Catch exLongPath As PathTooLongException
            Dim strParentFolder As String = strDestination.Substring(0, strDestination.LastIndexOf("\"))
            Directory.CreateDirectory(strParentFolder)
        End Try
        Dim strCompressFile As String = strSource
        strCurrentDir = ""
        If strSource.Contains(",") Then
            If Path.GetDirectoryName(strSource).Contains(",") Then
                strCurrentDir = Directory.GetCurrentDirectory
                Directory.SetCurrentDirectory(Path.GetDirectoryName(strSource))
                strSource = strSource.Replace(Path.GetDirectoryName(strSource), ".\")
                strSource = strSource.Replace(",", "*")
                strSource = strSource.Replace(".\\", ".\")
            ElseIf Path.GetFileName(strSource).Contains(",") Then
                strSource = strSource.Replace(",", "*")
            End If
        End If
        m_objZipArchive.Password = strPassword
        m_objZipArchive.Open(strSource)
        ' The first entry's stored name is read before extraction; the rename after the unzip uses
        ' it to find the extracted file.
        strOldName = m_objZipArchive(0).Name
        ia = m_objZipArchive.BeginUnzip(Path.GetDirectoryName(strDestination), Nothing)
        ia.AsyncWaitHandle.WaitOne(18000000, False)
        Do
            Threading.Thread.Sleep(400)
        Loop While m_objZipArchive.Busy
        objStopWatch.Stop()
        m_objZipArchive.Clear()
        If strCompressFile.Contains(",") Then
            If strCurrentDir <> "" Then
                Directory.SetCurrentDirectory(strCurrentDir)
            End If
            strSource = strCompressFile
        End If
        If Not m_exZip Is Nothing Then
            ' The recorded zip error is thrown as a new exception carrying only its message, so
            ' RestoreFile reports it through SingleFileRestoreStoppedByError.
            Throw New Exception(m_exZip.Message)
        End If
        ' Example: an archive whose first entry is report.doc, restored to E:\Out\report_old.doc,
        ' is extracted as E:\Out\report.doc and then moved to E:\Out\report_old.doc.
        If strOldName <> Path.GetFileName(strDestination) Then
            File.Move(Formatter.AppendDirectorySeparatorIfNecessary(Path.GetDirectoryName(strDestination)) & strOldName, strDestination)
        End If
        If File.Exists(strDestination) Then
            File.SetLastWriteTime(strDestination, dteModified)
        End If
    End Sub

    ''' <summary>
    ''' Polls a remote station's Connected flag every 50 ms until it is True or the timeout, in
    ''' seconds, passes. A timeout of 0 means the default 15 seconds, and a station already
    ''' connected returns Received without waiting. It is Shared, so it needs no restore instance.
    ''' </summary>
    Friend Shared Function WaitForRemoteStationToBeConnected(ByVal objRM As RemoteStation, Optional ByVal intTimeout As Integer = 15) As ReplyStates

        If intTimeout = 0 Then intTimeout = 15

        ' start timing
        Dim stpWatch As New Stopwatch
        stpWatch.Start()
        While Not objRM.Connected
            ' check to see if past timeout
            If stpWatch.Elapsed.TotalSeconds >= intTimeout Then
                stpWatch.Stop()
                Return ReplyStates.Timeout
            End If
            ' wait a bit before trying again
            Threading.Thread.Sleep(50)
        End While
        stpWatch.Stop()
        Return ReplyStates.Received

    End Function

    ''' <summary>
    ''' Returns the total bytes of all files under a folder, recursing into subfolders, and adds the
    ''' number of files found to intNumberOfFiles. The count is only incremented, so the caller must
    ''' start it at zero; a folder that does not exist sets it to 0 and returns 0. A listing error
    ''' is logged and the bytes summed so far are returned, and only the top-level call times
    ''' itself, since recursive calls pass False.
    ''' </summary>
    Private Function GetSizeOfFolder(ByVal strFolderPath As String, ByVal blnClock As Boolean, ByRef intNumberOfFiles As Integer) As Long

        If Not Directory.Exists(strFolderPath) Then
            intNumberOfFiles = 0
            Return 0
        End If

        Dim lngReturnInformation As Long = 0
        Dim objDirectoryInfo As DirectoryInfo = New DirectoryInfo(strFolderPath)
        Dim objStopWatch As Stopwatch = Nothing

        If blnClock Then
            objStopWatch = Stopwatch.StartNew
        End If

        Try
            For Each objFileInfo As FileInfo In objDirectoryInfo.GetFiles()
                lngReturnInformation += objFileInfo.Length
                intNumberOfFiles += 1
            Next
            For Each objSubDirectoryInfo As DirectoryInfo In objDirectoryInfo.GetDirectories()
                lngReturnInformation += GetSizeOfFolder(objSubDirectoryInfo.FullName, False, intNumberOfFiles)
            Next
        Catch ex As Exception
            g_objLogger.Log(ex, "Error in getting folder size")
        Finally
            If blnClock And Not objStopWatch Is Nothing Then
                objStopWatch.Stop()
                g_objLogger.Log("Retrieving folder size of [" & strFolderPath & "] took " & objStopWatch.Elapsed.Seconds & " seconds", EventLogEntryType.Information)
            End If
        End Try

        Return lngReturnInformation

    End Function

    ''' <summary>
    ''' Maps an original file path under the alternate restore folder by dropping the path root and
    ''' keeping the rest of the folder structure. Example: C:\Data\Reports\q1.xls with E:\Restore\
    ''' gives folder C:\Data\Reports, root C:\ of length 3, relative Data\Reports\, and the result
    ''' E:\Restore\Data\Reports\q1.xls.
    ''' </summary>
    Private Function GetRestorePath(ByVal strSource As String, ByVal strRestoreLocation As String) As String
        Dim strReturnLoc As String = ""
        strReturnLoc = Path.GetDirectoryName(strSource)
        strReturnLoc = strReturnLoc.Substring(Path.GetPathRoot(strSource).Length)
        strReturnLoc = Formatter.AppendDirectorySeparatorIfNecessary(strReturnLoc)
        strReturnLoc = strRestoreLocation & strReturnLoc & Path.GetFileName(strSource)
        Return strReturnLoc
    End Function

    ''' <summary>
    ''' Like the other client handlers, it runs on the restore thread, builds a notification only
    ''' while the client is connected, and catches its own errors so a notification failure does not
    ''' stop the restore.
    ''' </summary>
    Private Sub RestoreRecord_FilePreProcess(ByVal strSource As String, ByVal strDestination As String, ByVal SourceSize As Long) Handles Me.FilePreProcess
        ' post event to the client if requested
        Try
            If DoesIONclientWantMessageForThisJob(BackupRecordID.ToString) Then
                Dim strTempMsg As String
                strTempMsg = MessageTranslator.CreateRestoreFilePreProcessNotification(BackupRecordID, strSource, SourceSize)
                ' send notification to client
                SendMessageToClientIfPossible(strTempMsg)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Counts a restored file, adds its source size to the bytes processed, writes a
    ''' SuccessfullyRestored RestoreFiles row and sends the client a progress summary. Remaining
    ''' files are the requested total minus processed minus skipped: 10 requested with 3 processed
    ''' and 2 skipped leaves 5. There is no Try here, so a database error propagates to the
    ''' RaiseEvent in CopyFile or DecompressFile, whose Catch then records the file as skipped.
    ''' </summary>
    Private Sub RestoreRecord_FileProcessed(ByVal strSource As String, ByVal lngSourceSize As Long, ByVal strDestination As String, _
                                            ByVal lngDestinationSize As Long, ByVal dteStartTime As System.DateTime, _
                                            ByVal detEndTime As DateTime, ByVal intRestoreRecordID As Integer) Handles Me.FileProcessed
        Dim objRestoreFile As New RestoreFiles
        m_intFilesProcessed += 1
        m_lngBytesProcessed += lngSourceSize
        With objRestoreFile
            .Add()
            .RestoreID = intRestoreRecordID
            .StartDate = dteStartTime
            .Source = strSource
            .Destination = strDestination
            .EndDate = detEndTime
            .Status = RestoreFiles.RestoreFileStatuses.SuccessfullyRestored
            .Save()
        End With
        ' send notification to client
        If DoesIONclientWantMessageForThisJob(BackupRecordID.ToString) Then
            Dim strTempMsg As String
            strTempMsg = MessageTranslator.CreateRestoreFileProcessedNotification(BackupRecordID, m_intFilesProcessed, _
                                    m_intFilesSkipped, m_intFileErrors, m_lngBytesProcessed, m_lngTotalBytesToProcess, _
                                    m_intTotalFilesToProcess - (m_intFilesProcessed + m_intFilesSkipped))
            ' send notification to client
            SendMessageToClientIfPossible(strTempMsg)
        End If

    End Sub

    ''' <summary>
    ''' Sends the client the file's percent complete; the byte fields of the message are sent as 0.
    ''' </summary>
    Private Sub RestoreRecord_FileRestoreProgress(ByVal strFilePath As String, ByVal intPercentComplete As Integer, ByVal lngTotalBytes As Long) Handles Me.FileRestoreProgress
        ' post event to the client if requested
        Try
            If DoesIONclientWantMessageForThisJob(BackupRecordID.ToString) Then
                ' compute total bytes completed
                Dim lngBytesCompletedSoFar As Long = 0
                If intPercentComplete > 0 Then
                    lngBytesCompletedSoFar = lngTotalBytes * (intPercentComplete * 0.01)
                End If
                Dim strTempMsg As String
                strTempMsg = MessageTranslator.CreateRestoreFileCopyProgressNotification(BackupRecordID, strFilePath, intPercentComplete, 0, 0)
                SendMessageToClientIfPossible(strTempMsg)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Relays the path, size and running count of a retrieved file to the connected client.
    ''' </summary>
    Private Sub RestoreRecord_FileRetrievedForProcessing(ByVal strPath As String, ByVal intFilesRetrievedSoFar As Integer, ByVal lngSize As Long) Handles Me.FileRetrievedForProcessing
        Try
            ' post event to the client if requested
            If DoesIONclientWantMessageForThisJob(BackupRecordID.ToString) Then
                Dim strTempMsg As String
                strTempMsg = MessageTranslator.CreateRestoreFileRetrievedForProcessingNotification(BackupRecordID, strPath, lngSize, intFilesRetrievedSoFar)
                SendMessageToClientIfPossible(strTempMsg)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Counts a skipped file, and also an error when blnError is set, so errors are a subset of
    ''' skipped files. It then writes a Skipped RestoreFiles row with the reason and sends the same
    ''' summary as FileProcessed; with 10 requested, 3 processed and 4 skipped, the client is told 3
    ''' remain. There is no Try, so a failure here surfaces at the raising RaiseEvent; from
    ''' RestoreBackup's file loop that ends the restore with RestoreStoppedByError.
    ''' </summary>
    Private Sub RestoreRecord_FileSkipped(ByVal strSource As String, ByVal lngSourceSize As Long, ByVal strDestination As String, ByVal dteStart As DateTime, ByVal dteEnd As DateTime, ByVal strReason As String, ByVal intRestoreRecordID As Integer, ByVal blnError As Boolean) Handles Me.FileSkipped
        Dim objRestoreFile As New RestoreFiles

        m_intFilesSkipped += 1
        If blnError Then
            m_intFileErrors += 1
        End If
        ' log event
        With objRestoreFile
            .Add()
            .RestoreID = intRestoreRecordID
            .StartDate = dteStart
            .Source = strSource
            .Destination = strDestination
            .EndDate = dteEnd
            .Message = strReason
            .Status = RestoreFiles.RestoreFileStatuses.Skipped
            .Save()
        End With
        ' send notification to client
        If DoesIONclientWantMessageForThisJob(BackupRecordID.ToString()) Then
            Dim strTempMsg As String
            strTempMsg = MessageTranslator.CreateRestoreFileProcessedNotification(BackupRecordID, m_intFilesProcessed,
                                    m_intFilesSkipped, m_intFileErrors, m_lngBytesProcessed, m_lngTotalBytesToProcess,
                                    m_intTotalFilesToProcess - (m_intFilesProcessed + m_intFilesSkipped))
            ' send notification to client
            SendMessageToClientIfPossible(strTempMsg)
        End If

    End Sub

#Region " Zip event handlers "

    Private Sub m_objZipArchive_BusyChanged(ByVal sender As Object, ByVal e As EventArgs) Handles m_objZipArchive.BusyChanged

    End Sub

    Private Sub m_objZipArchive_Disk(ByVal sender As Object, ByVal e As DiskEventArgs) Handles m_objZipArchive.Disk

    End Sub

    Private Sub m_objZipArchive_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles m_objZipArchive.Disposed

    End Sub

    Private Sub m_objZipArchive_EndUnzip(ByVal sender As Object, ByVal e As EndEventArgs) Handles m_objZipArchive.EndUnzip

    End Sub

    Private Sub m_objZipArchive_EndZip(ByVal sender As Object, ByVal e As EndEventArgs) Handles m_objZipArchive.EndZip

    End Sub

    ''' <summary>
    ''' Runs when the archive reports an error; the exception is logged and kept in m_exZip for the
    ''' decompress method waiting on the unzip.
    ''' </summary>
    Private Sub m_objZipArchive_Exception(ByVal sender As Object, ByVal e As ExceptionEventArgs) Handles m_objZipArchive.Exception

        g_objLogger.Log(e.Exception, Logger.EventCategory.Backup, Logger.EventID.CompressorException, "")
        m_exZip = e.Exception

    End Sub

    ''' <summary>
    ''' Converts archive progress into a percentage: 512 of 2,048 bytes gives 0.25, times 100, so
    ''' 25. The path is sent empty and the total as 100, so listeners receive a percentage rather
    ''' than the file's byte count.
    ''' </summary>
    Private Sub m_objZipArchive_Progress(ByVal sender As Object, ByVal e As ProgressEventArgs) Handles m_objZipArchive.Progress

        Dim intPercentDone As Integer
        If e.ProcessedTotalBytes = 0 Then
            intPercentDone = 0
        Else
            intPercentDone = CSng(e.ProcessedTotalBytes / e.TotalBytes) * 100
        End If
        RaiseEvent FileRestoreProgress("", intPercentDone, 100)

    End Sub

#End Region

    ''' <summary>
    ''' Records a mover failure as a skipped file with the error flag, using the paths still set on
    ''' the mover, and stores the exception so CopyFile can tell the copy failed. RestoreOp stays
    ''' Nothing until a full restore has run on this instance, in which case restore ID 0 is used.
    ''' </summary>
    Private Sub m_objFileMover_Exception(ByVal sender As Object, ByVal e As ExceptionArgs) Handles m_objFileMover.Exception

        g_objLogger.Log(e.Exception, "")
        m_exFileMover = e.Exception
        Dim lngTotalBytes As Long = JobProcess.GetFileSize(m_objFileMover.SourcePath)

        RaiseEvent FileSkipped(m_objFileMover.SourcePath, lngTotalBytes, m_objFileMover.DestinationPath, Now, Now, _
                               e.Exception.Message, If(RestoreOp Is Nothing, 0, RestoreOp.ID), True)
    End Sub

    ''' <summary>
    ''' In single-file mode the version ID is not known here, so progress goes out with version ID
    ''' 0.
    ''' </summary>
    Private Sub m_objFileMover_StatusUpdate(ByVal lngTotalBytes As Long, ByVal lngBytesProcessed As Long) Handles m_objFileMover.StatusUpdate

        If m_enmRestoreMode = RestoreModes.Full Then
            RaiseEvent FileRestoreProgress(m_objFileMover.SourcePath, m_objFileMover.PercentComplete, lngTotalBytes)
        Else
            RaiseEvent SingleFileRestoreProgress(0, m_objFileMover.SourcePath, m_objFileMover.DestinationPath, m_objFileMover.PercentComplete)
        End If

    End Sub

    ''' <summary>
    ''' SQL progress is relayed without server or database names; only the percent is passed on.
    ''' </summary>
    Private Sub m_objSQLServer_PercentComplete(ByVal strMessage As String, ByVal intPercent As Integer) Handles m_objSQLServer.PercentComplete
        RaiseEvent SQLDatabaseProgress("", "", intPercent)
    End Sub

    Private Sub RestoreRecord_InitialDataPosted(ByVal intNumberOfFiles As Integer, ByVal lngTotalBytes As Long) Handles Me.InitialDataPosted
        ' post event to the client if requested
        Try
            If DoesIONclientWantMessageForThisJob(BackupRecordID.ToString) Then
                Dim strTempMsg As String
                strTempMsg = MessageTranslator.CreateRestoreInitialDatePostedNotification(BackupRecordID, intNumberOfFiles, lngTotalBytes)
                SendMessageToClientIfPossible(strTempMsg)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Reloads the restore row by ID before stamping the end date and Completed status, then saves
    ''' it. The client message carries zeros for its counters, and the UniversePoint server gets the
    ''' job ID, job name and restore ID.
    ''' </summary>
    Private Sub RestoreRecord_RestoreCompleted(ByVal objRestoreRecord As RestoreRecords) Handles Me.RestoreCompleted

        Try
            If Not RestoreOp Is Nothing Then
                RestoreOp.SetByID(RestoreOp.ID)
                RestoreOp.EndDate = Now()
                RestoreOp.Status = RestoreRecords.RestoreRecordStatuses.Completed
                RestoreOp.Save()
            End If
            ' check to see if ionClient wants a message
            If DoesIONclientWantMessageForThisJob(BackupRecordID.ToString) Then
                ' send notification to the user
                '
                Dim strTempMsg As String = MessageTranslator.CreateRestoreCompletedNotification(BackupRecordID, RestoreOp.EndDate, 0, 0, 0, 0, 0, 0)
                SendMessageToClientIfPossible(strTempMsg)
            End If
            ' notify the UniversePoint Server
            If Not RestoreOp Is Nothing Then
                SendBackupRestoreCompletedToUniversePointServer(m_intJobID, m_strJobName, RestoreOp.ID)
            Else
                SendBackupRestoreCompletedToUniversePointServer(m_intJobID, m_strJobName, 0)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Tells the client a restore began, using the restore row's ID, start date and destination
    ''' text; the output type is sent as SameAsOriginal whatever the backup used.
    ''' </summary>
    Private Sub RestoreRecord_RestoreStarted(ByRef objRecord As BackupRecords) Handles Me.RestoreStarted

        Try
            ' notify the client
            If DoesIONclientWantMessageForThisJob(BackupRecordID.ToString) Then
                Dim strTempMsg As String = MessageTranslator.CreateRestoreStartedNotification(RestoreOp.ID, RestoreOp.StartDate, _
                                            RestoreOp.Destination, objRecord.ID, MessageTranslator.OutputFileTypes.SameAsOriginal)
                SendMessageToClientIfPossible(strTempMsg)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Marks the restore row StoppedByError with the exception message, then notifies the client
    ''' and the UniversePoint server, the latter with the full exception text. The client message is
    ''' built without the connection check the other handlers make, but
    ''' SendMessageToClientIfPossible checks before sending. If the error came before the backup
    ''' record was read, m_intJobID and BackupRecordID still hold earlier values, 0 on a new
    ''' instance.
    ''' </summary>
    Private Sub RestoreRecord_RestoreStoppedByError(ByVal objRestoreRecord As RestoreRecords, ByVal ex As Exception) Handles Me.RestoreStoppedByError

        Try
            If Not RestoreOp Is Nothing Then
                RestoreOp.SetByID(RestoreOp.ID)
                RestoreOp.EndDate = Now()
                RestoreOp.Status = RestoreRecords.RestoreRecordStatuses.StoppedByError
                RestoreOp.Message = ex.Message
                RestoreOp.Save()
            End If
            Dim strTempMsg As String = MessageTranslator.CreateRestoreStoppedByErrorNotification(BackupRecordID, ex.Message, 0, 0, 0, 0, 0, 0)
            SendMessageToClientIfPossible(strTempMsg)
            ' notify the UniversePoint Server
            If Not RestoreOp Is Nothing Then
                SendBackupRestoreStoppedByErrorToUniversePointServer(m_intJobID, m_strJobName, RestoreOp.ID, ex)
            Else
                SendBackupRestoreStoppedByErrorToUniversePointServer(m_intJobID, m_strJobName, 0, ex)
            End If
        Catch exSQL As Exception
            g_objLogger.Log(exSQL, "")
        End Try

    End Sub

    ''' <summary>
    ''' Marks the restore row StoppedByUser and notifies the client and the UniversePoint server;
    ''' the counters in the client message are sent as 0.
    ''' </summary>
    Private Sub RestoreRecord_RestoreStoppedByUser(ByVal objRestoreRecord As RestoreRecords) Handles Me.RestoreStoppedByUser

        Try
            If Not RestoreOp Is Nothing Then
                RestoreOp.SetByID(RestoreOp.ID)
                RestoreOp.EndDate = Now()
                RestoreOp.Status = RestoreRecords.RestoreRecordStatuses.StoppedByUser
                RestoreOp.Save()
            End If
            Dim strTempMsg As String = MessageTranslator.CreateRestoreStoppedByUserNotification(BackupRecordID, 0, 0, _
                                                       0, 0, 0, 0)
            SendMessageToClientIfPossible(strTempMsg)
            ' notify the UniversePoint Server
            If Not RestoreOp Is Nothing Then
                SendBackupRestoreStoppedByUserToUniversePointServer(m_intJobID, m_strJobName, RestoreOp.ID)
            Else
                SendBackupRestoreStoppedByUserToUniversePointServer(m_intJobID, m_strJobName, 0)
            End If
        Catch exSQL As Exception
            g_objLogger.Log(exSQL, "")
        End Try

    End Sub

    ''' <summary>
    ''' Each single-file handler turns one event into a client message identified by version ID and
    ''' backup location, and catches and logs its own errors so a message failure does not change
    ''' RestoreFile's outcome.
    ''' </summary>
    Private Sub BackupRestoreProcess_SingleFileRestoreCompleted(ByVal intVersionID As Integer, ByVal strBackupLocation As String, _
                                                               ByVal strRestoreLocation As String) Handles Me.SingleFileRestoreCompleted

        Try
            ' tell client the file has been restored
            Dim strTempMsg As String = MessageTranslator.CreateSingleFileRestoreCompletedNotification(intVersionID, strBackupLocation)
            SendMessageToClientIfPossible(strTempMsg)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try
    End Sub

    Private Sub BackupRestoreProcess_SingleFileRestoreProgress(ByVal intVersionID As Integer, ByVal strBackupLocation As String, _
                                                               ByVal strRestoreLocation As String, ByVal intPercentCompleted As Integer) Handles Me.SingleFileRestoreProgress

        Try
            Dim strTempMsg As String
            strTempMsg = MessageTranslator.CreateSingleFileRestoreProgressNotification(intVersionID, strBackupLocation, intPercentCompleted)
            SendMessageToClientIfPossible(strTempMsg)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    Private Sub BackupRestoreProcess_SingleFileRestoreStarted(ByVal intVersionID As Integer, ByVal strBackupLocation As String, _
                                                              ByVal strRestoreLocation As String) Handles Me.SingleFileRestoreStarted

        Try
            Dim strTempMsg As String = MessageTranslator.CreateSingleFileRestoreStartedNotification(intVersionID, strBackupLocation)
            SendMessageToClientIfPossible(strTempMsg)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    Private Sub BackupRestoreProcess_SingleFileRestoreStoppedByError(ByVal intVersionID As Integer, ByVal strBackupLocation As String, _
                                                                     ByVal strRestoreLocation As String, ByVal strError As String) Handles Me.SingleFileRestoreStoppedByError

        Try
            Dim strTempMsg As String = MessageTranslator.CreateSingleFileRestoreStoppedByErrorNotification(intVersionID, strBackupLocation, strError)
            SendMessageToClientIfPossible(strTempMsg)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    Private Sub BackupRestoreProcess_SingleFileRestoreStoppedByUser(ByVal intVersionID As Integer, ByVal strBackupLocation As String, _
                                                                    ByVal strRestoreLocation As String) Handles Me.SingleFileRestoreStoppedByUser

        Try
            Dim strTempMsg As String
            strTempMsg = MessageTranslator.CreateSingleFileRestoreStoppedByUserNotification(intVersionID, strBackupLocation)
            SendMessageToClientIfPossible(strTempMsg)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Writes a SuccessfullyRestored RestoreDatabases row; the size argument is not stored. With no
    ''' Try here, a failure propagates to the Try in the SQL loop, which then raises
    ''' SQLDatabaseSkipped for the same database.
    ''' </summary>
    Private Sub RestoreRecord_SQLDatabaseProcessed(ByVal strServerName As String, ByVal strDatabase As String, ByVal strBackupFile As String, _
                                                   ByVal lngSize As Long, ByVal dteStartTime As System.DateTime, _
                                                   ByVal detEndTime As DateTime, ByVal intRestoreRecordID As Integer) Handles Me.SQLDatabaseProcessed

        Dim objRestoreDatabase As New RestoreDatabases
        With objRestoreDatabase
            .Add()
            .RestoreID = intRestoreRecordID
            .StartDate = dteStartTime
            .BackupFile = strBackupFile
            .DestinationServer = strServerName
            .DestinationDatabase = strDatabase
            .EndDate = detEndTime
            .Status = RestoreDatabases.RestoreDatabaseStatuses.SuccessfullyRestored
            .Save()
        End With

    End Sub

    ''' <summary>
    ''' Writes a Skipped RestoreDatabases row with the failure reason; it is raised from the SQL
    ''' loop's Catch, so an exception here ends the restore with RestoreStoppedByError.
    ''' </summary>
    Private Sub RestoreRecord_SQLDatabaseSkipped(ByVal strServerName As String, ByVal strDatabase As String, ByVal strBackupFile As String, _
                                                 ByVal lngSize As Long, ByVal dteStartTime As Date, ByVal dteEndTime As Date, _
                                                 ByVal intRestoreRecordID As Integer, ByVal strReason As String) Handles Me.SQLDatabaseSkipped

        Dim objRestoreDatabase As New RestoreDatabases
        With objRestoreDatabase
            .Add()
            .RestoreID = intRestoreRecordID
            .StartDate = dteStartTime
            .DestinationServer = strServerName
            .DestinationDatabase = strDatabase
            .BackupFile = strBackupFile
            .EndDate = dteEndTime
            .Message = strReason
            .Status = RestoreDatabases.RestoreDatabaseStatuses.Skipped
            .Save()
        End With

    End Sub

    ''' <summary>
    ''' Forwards state text, such as the step now running, to the connected client, keyed by the
    ''' backup record ID.
    ''' </summary>
    Private Sub RestoreRecord_StateChanged(ByVal strState As String) Handles Me.StateChanged
        Try
            If DoesIONclientWantMessageForThisJob(BackupRecordID.ToString()) Then
                Dim strTempMsg As String = MessageTranslator.CreateJobStateChangedNotification(BackupRecordID.ToString(), strState)
                SendMessageToClientIfPossible(strTempMsg)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only while a client connection exists and reports Connected; the job name
    ''' argument does not affect the result.
    ''' </summary>
    Protected Function DoesIONclientWantMessageForThisJob(ByVal strJobName As String) As Boolean

        If Not m_rmsIONclient Is Nothing AndAlso m_rmsIONclient.Connected Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' With blnAsync True, the default, each message is sent on its own background thread, so the
    ''' caller does not wait on the network and messages sent close together can arrive in any
    ''' order. With False it sends on the calling thread.
    ''' </summary>
    Protected Sub SendMessageToClientIfPossible(ByVal strMsg As String, Optional ByVal blnAsync As Boolean = True)

        If blnAsync Then
            ' ParameterizedThreadStart needs a method taking Object, which binds AddressOf to the
            ' private overload below rather than to this one.
            Dim psTemp As New Threading.ParameterizedThreadStart(AddressOf SendMessageToClientIfPossible)
            Dim t As New Threading.Thread(psTemp)
            t.IsBackground = True
            t.Start(strMsg)
        Else
            ' CObj makes the call bind to the Object overload; passing the String would pick this
            ' overload again and send asynchronously.
            SendMessageToClientIfPossible(CObj(strMsg))
        End If

    End Sub

    ''' <summary>
    ''' Checks the connection again at send time, since it may have dropped after the message was
    ''' built.
    ''' </summary>
    Private Sub SendMessageToClientIfPossible(ByVal objData As Object)

        Dim blnSendMessage As Boolean = False

        ' work through logic of sending a message or not
        If Not m_rmsIONclient Is Nothing AndAlso m_rmsIONclient.Connected Then
            blnSendMessage = True
        End If

        Dim strMessage As String = CStr(objData)
        ' send message if available
        If blnSendMessage Then m_rmsIONclient.SendMessage(strMessage)

    End Sub

    ''' <summary>
    ''' Each UniversePoint message is first stored as an EventTransmissions row with ConfirmPending
    ''' status, and that row's ID and creation date travel with the message.
    ''' m_rmsUniversePointServer must be set, and the constructor takes it as an argument.
    ''' </summary>
    Private Sub SendBackupRestoreCompletedToUniversePointServer(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intRestoreID As Integer)

        '  Notify the UniversePoint server.
        Dim strMsg As String = MessageTranslator.CreateBackupRestoreCompletedNotification(intJobID, strJobName, intRestoreID, DateTime.Now)
        Dim objTrans As EventTransmissions = EventTransmissions.CreateEventTransmission(m_rmsUniversePointServer.IPAddress, _
                                                                                        strMsg, _
                                                                                        MessageTranslator.EventTypes.BackupRestoreCompleted, _
                                                                                        EventTransmissions.TransmissionStatuses.ConfirmPending)
        m_rmsUniversePointServer.SendMessage(strMsg, objTrans.ID, objTrans.CreateDate)

    End Sub

    Private Sub SendBackupRestoreInitiatedToUniversePointServer(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intRestoreID As Integer, ByVal intFileCount As Integer, ByVal lngSize As Long)

        '  Notify the UniversePoint server of event.
        Dim strMsg As String = MessageTranslator.CreateBackupRestoreInitiatedNotification(intJobID, intRestoreID, DateTime.Now, strJobName, intFileCount, lngSize)
        Dim objTrans As EventTransmissions = EventTransmissions.CreateEventTransmission(m_rmsUniversePointServer.IPAddress, _
                                                                                        strMsg, _
                                                                                        MessageTranslator.EventTypes.BackupRestoreInitiated, _
                                                                                        EventTransmissions.TransmissionStatuses.ConfirmPending)
        m_rmsUniversePointServer.SendMessage(strMsg, objTrans.ID, objTrans.CreateDate)

    End Sub

    Private Sub SendBackupRestoreStoppedByUserToUniversePointServer(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intRestoreID As Integer)

        '  Notify the UniversePoint server.
        Dim strMsg As String = MessageTranslator.CreateBackupRestoreStoppedByUserNotification(intJobID, strJobName, intRestoreID, DateTime.Now)
        Dim objTrans As EventTransmissions = EventTransmissions.CreateEventTransmission(m_rmsUniversePointServer.IPAddress, _
                                                                                        strMsg, _
                                                                                        MessageTranslator.EventTypes.BackupRestoreStoppedByUser, _
                                                                                        EventTransmissions.TransmissionStatuses.ConfirmPending)
        m_rmsUniversePointServer.SendMessage(strMsg, objTrans.ID, objTrans.CreateDate)

    End Sub

    ''' <summary>
    ''' Sends the full exception text, including the stack trace, rather than only the message.
    ''' </summary>
    Private Sub SendBackupRestoreStoppedByErrorToUniversePointServer(ByVal intJobID As Integer, ByVal strJobName As String, ByVal intRestoreID As Integer, ByVal ex As Exception)

        '  Notify the UniversePoint server.
        Dim strMsg As String = MessageTranslator.CreateBackupRestoreStoppedByErrorNotification(intJobID, strJobName, intRestoreID, DateTime.Now, ex.ToString)
        Dim objTrans As EventTransmissions = EventTransmissions.CreateEventTransmission(m_rmsUniversePointServer.IPAddress, _
                                                                                        strMsg, _
                                                                                        MessageTranslator.EventTypes.BackupRestoreStoppedByError, _
                                                                                        EventTransmissions.TransmissionStatuses.ConfirmPending)
        m_rmsUniversePointServer.SendMessage(strMsg, objTrans.ID, objTrans.CreateDate)

    End Sub

    ''' <summary>
    ''' Builds a process bound to one client connection and one UniversePoint connection. The file
    ''' mover is created with a buffer size read through GetFileCopyBufferFromRegistry, and
    ''' assigning it to the WithEvents field connects its Exception and StatusUpdate handlers.
    ''' </summary>
    Public Sub New(ByVal rmsIONclient As RemoteStation, ByVal rmsUniversePointServer As RemoteStation, ByVal strJobName As String)
        m_objFileMover = New FileMover2(ION_Engine.GetFileCopyBufferFromRegistry(), False)
        m_rmsUniversePointServer = rmsUniversePointServer
        m_rmsIONclient = rmsIONclient
        m_strJobName = strJobName
    End Sub

End Class
End Namespace
