' Declares the payload types that travel with messages, nested in MessageTranslator so that each
' can be found under the same name as its message. Every structure holds only Friend fields and no
' logic, so a payload is filled field by field. Unset strings and arrays stay Nothing, numbers 0,
' Booleans False and dates DateTime.MinValue. Related payloads are tied together by a shared
' identifier field. Every jb structure has JobName and every rc structure has intReceiveID. Many
' rs structures carry RestoreID or intRestoreID, and the Transfer notifications carry
' intOperationID or intJobID.
Namespace ION_Engine
Partial Friend Class MessageTranslator

#Region "Structures"

    'Messages are sent with an attached structure or class. The two
    'systems must agree on the name of the structure and the fields within
    'the structure.  So the MessageTranslator contains a collection of sub
    'classes whose names must be exactly the same as the Message Names.

    'for each message, the sender and reciver must agree on the name of
    'structure and what the fields in the structure are called.  All
    'fields are public.  You are free to change the names of the fields
    'and to add or delete fields.

    'Each message in the system must have either zero or one associated
    'stucture. Messages without structures are used ot trnsmit binary or
    'text data.

    'To create a new structure, create the class in the list below to
    ' hold the messages.
    ' Note that the name of the structure must be the same as the name of
    ' the message the structure will carry.

    Friend Structure TransferReceiveCompletedNotification
        ''' <summary>
        ''' intOperationID is the one ID field in the four TransferReceive structures. It is what
        ''' links an accepted or denied start, any process errors and the completion of one receive.
        ''' </summary>
        Friend intOperationID As Integer
        Friend dteEndTime As DateTime
        Friend strJobName As String
        Friend strSettingsIndexXML As String
        Friend strFileIndexXML As String
        Friend blnMonitored As Boolean
    End Structure

    ''' <summary>
    ''' The accepted and denied notifications carry the same ID and start time, and only the denied
    ''' one adds strReason. Nothing inside the payload says which one it is, so only the structure
    ''' type tells them apart.
    ''' </summary>
    Friend Structure TransferReceiveInitiatedAcceptedNotification
        Friend intOperationID As Integer
        Friend dteStartTime As DateTime
    End Structure

    Friend Structure TransferReceiveInitiatedDeniedNotification
        Friend intOperationID As Integer
        Friend dteStartTime As DateTime
        Friend strReason As String
    End Structure

    Friend Structure TransferReceiveProcessErrorNotification
        Friend intOperationID As Integer
        Friend dteTime As DateTime
        Friend strError As String
        Friend strFileName As String
    End Structure

    ''' <summary>
    ''' Unlike the receive side, the send-side structures carry intJobID next to intOperationID, and
    ''' each of them also has blnMonitored.
    ''' </summary>
    Friend Structure TransferSendCompletedNotification
        Friend intJobID As Integer
        Friend intOperationID As Integer
        Friend dteEndTime As DateTime
        Friend strSettingsIndexXML As String
        Friend strFileIndexXML As String
        Friend strJobName As String
        Friend blnMonitored As Boolean
    End Structure

    Friend Structure TransferSendInitiatedNotification
        Friend intJobID As Integer
        Friend intOperationID As Integer
        Friend dteStartTime As DateTime
        Friend blnMonitored As Boolean
    End Structure

    Friend Structure TransferSendProcessErrorNotification
        Friend intJobID As Integer
        Friend intOperationID As Integer
        Friend dteTime As DateTime
        Friend blnMonitored As Boolean
        Friend strError As String
        Friend strFileName As String
        Friend strJobName As String
    End Structure

    ''' <summary>
    ''' bytFile is an array, so copying this structure by value copies only the reference: both
    ''' copies share the same bytes, and a change through one is seen through the other. The same
    ''' holds for every array, ArrayList, DataSet and collection field in these structures.
    ''' </summary>
    Friend Structure TransferSettingsIndex
        Friend bytFile As Byte()
        Friend strName As String
    End Structure

    ''' <summary>
    ''' Both TransferStoppedBy structures identify the transfer by intJobID and intBackupRecordID
    ''' and have no intOperationID. Code relating them to earlier Transfer notifications has only
    ''' intJobID in common to go on.
    ''' </summary>
    Friend Structure TransferStoppedByErrorNotification
        Friend intJobID As Integer
        Friend intBackupRecordID As Integer
        Friend dteTime As DateTime
        Friend strError As String
        Friend blnMonitored As Boolean
        Friend strJobName As String
    End Structure

    Friend Structure TransferStoppedByUserNotification
        Friend intJobID As Integer
        Friend intBackupRecordID As Integer
        Friend dteEndTime As DateTime
        Friend strJobName As String
        Friend blnMonitored As Boolean
    End Structure

    ''' <summary>
    ''' Values start at 1 with no member for 0, so an Integer or TransferTypes field left at its
    ''' default of 0 matches neither File nor BackupJob.
    ''' </summary>
    Friend Enum TransferTypes As Integer
        File = 1
        BackupJob = 2
    End Enum

    Friend Structure TransmissionConfirmation
        Friend TransmissionID As Integer
    End Structure

    ''' <summary>
    ''' lngSize is a Long, so sizes above Integer.MaxValue (2,147,483,647) fit. Nothing in the
    ''' structure keeps intPercentComplete consistent with it.
    ''' </summary>
    Friend Structure UpdateDownloadProgress
        Friend strVersion As String
        Friend lngSize As Long
        Friend intPercentComplete As Integer
    End Structure

    ''' <summary>
    ''' Carries the same strFunID field as ValidateFunIDRequest, which lets a reply be paired with
    ''' the request it answers.
    ''' </summary>
    Friend Structure ValidateFunIDReply
        Friend strFunID As String
        Friend blnValid As Boolean
        Friend strMsg As String
    End Structure

    Friend Structure ValidateFunIDRequest
        Friend strFunID As String
    End Structure

    Friend Structure VersionAvailableReply
        Friend blnUpdateAvailable As Boolean
        Friend strVersion As String
    End Structure

    Friend Structure VersionAvailableRequest
        ''' <summary>
        ''' The request sends only the last version downloaded, as text. Because field names are
        ''' part of the agreement between the two sides, any rename of strLastestVersionDownloaded
        ''' must be made on both sides at once.
        ''' </summary>
        Friend strLastestVersionDownloaded As String
    End Structure

    Friend Structure VersionDownloadedReply
        Friend blnUpdateDownloaded As Boolean
        Friend strVersion As String
    End Structure

    ''' <summary>
    ''' One piece of a version file: intCurrentChunk and intTotalChunks place this piece in the
    ''' sequence, and whether counting starts at 0 or 1 is decided by the code that fills them.
    ''' lngTotalSize is a Long, so a file larger than 2 GB can still be described.
    ''' </summary>
    Friend Structure VersionFileChunk
        Friend strVersion As String
        Friend bytChunks As Byte()
        Friend intCurrentChunk As Integer
        Friend intTotalChunks As Integer
        Friend lngTotalSize As Long
    End Structure

    ''' <summary>
    ''' Unlike VersionFileChunk, this reply carries the whole update in bytUpdate at once. When
    ''' blnUpdateAvailable is False and bytUpdate is never set, it remains Nothing.
    ''' </summary>
    Friend Structure VersionUpdateReply
        Friend blnUpdateAvailable As Boolean
        Friend strVersion As String
        Friend bytUpdate As Byte()
    End Structure

    Friend Structure VersionUpdateRequest
        Friend strLastestVersionDownloaded As String
    End Structure

    ''' <summary>
    ''' The four db replies share blnSuccess and strMessage. The remaining field depends on the kind
    ''' of call: a count of affected records, a DataSet, a single result as text, or the last
    ''' auto-number value.
    ''' </summary>
    Friend Structure dbNonQueryReply
        Friend blnSuccess As Boolean
        Friend intRecordsAffected As Integer
        Friend strMessage As String
    End Structure

    Friend Structure dbQueryReply
        Friend blnSuccess As Boolean
        Friend ds As DataSet
        Friend strMessage As String
    End Structure

    Friend Structure dbScalarReply
        Friend blnSuccess As Boolean
        ''' <summary>
        ''' strResult is a String, so a scalar of any type arrives as text and must be converted
        ''' back by whoever reads it.
        ''' </summary>
        Friend strResult As String
        Friend strMessage As String
    End Structure

    Friend Structure dbUpdateReply
        Friend blnSuccess As Boolean
        Friend strMessage As String
        ''' <summary>
        ''' intLastAutoNumberValue is an Integer, so it can hold values only up to 2,147,483,647.
        ''' </summary>
        Friend intLastAutoNumberValue As Integer
    End Structure

    ''' <summary>
    ''' These 17 fields match jbJobFileProcessedNotification field for field, so add or remove a
    ''' counter in both structures together.
    ''' </summary>
    Friend Structure jbAllJobStatsReply
        Friend JobName As String
        Friend intTotalFilesProcessed As Integer
        Friend intTotalFilesSkipped As Integer
        Friend intTotalErrors As Integer
        Friend intFilesLeftToProcess As Integer
        Friend lngBytesProcessed As Long
        Friend lngTotalBytesToProcess As Long
        Friend intPercentCompleted As Integer
        Friend lngEstimatedSecondsRemaining As Long
        Friend lngTransferRate As Long
        Friend lngCurrentTransferRate As Long
        Friend intFilesVerified As Integer
        Friend intFileVerificationFailures As Integer
        Friend lngBytesVerified As Long
        ''' <summary>
        ''' decCompressionRatio is a Decimal, unlike the Long byte counts around it, so a fractional
        ''' ratio such as 2.35 is held exactly rather than with binary rounding.
        ''' </summary>
        Friend decCompressionRatio As Decimal
        Friend intDatabasesProcessed As Integer
        Friend intExchangeServersProcessed As Integer
    End Structure

    Friend Structure jbExchangeBackupCompleteNotification
        Friend JobName As String
        Friend strServer As String
        ''' <summary>
        ''' arlStorageGroups is an untyped ArrayList: the structure fixes neither the element type
        ''' nor the order, so sender and receiver must agree on what each element holds.
        ''' </summary>
        Friend arlStorageGroups As ArrayList
        Friend dblProcessingTime As Double
        Friend dteStart As DateTime
        Friend lngSize As Long
    End Structure

    Friend Structure jbExchangeBackupStartedNotification
        Friend JobName As String
        Friend strServer As String
        Friend arlStorageGroups As ArrayList
    End Structure

    ''' <summary>
    ''' The Exchange started, complete and stopped-by-error notifications share JobName, strServer
    ''' and arlStorageGroups. Only the complete notification adds lngSize, and only the
    ''' stopped-by-error notification adds strError.
    ''' </summary>
    Friend Structure jbExchangeBackupStoppedByErrorNotification
        Friend JobName As String
        Friend strServer As String
        Friend arlStorageGroups As ArrayList
        Friend dblProcessingTime As Double
        Friend dteStart As DateTime
        Friend strError As String
    End Structure

    ''' <summary>
    ''' The completed, stopped-by-error and stopped-by-user job notifications repeat the same six
    ''' counters plus intPercentCompleted. Only completed adds EndTime, and only stopped-by-error
    ''' adds strErrorMessage.
    ''' </summary>
    Friend Structure jbJobCompletedNotification
        Friend JobName As String
        Friend EndTime As DateTime
        Friend intTotalFilesProcessed As Integer
        Friend intTotalFilesSkipped As Integer
        Friend intTotalErrors As Integer
        Friend intFilesLeftToProcess As Integer
        Friend lngBytesProcessed As Long
        Friend lngTotalBytesToProcess As Long
        Friend intPercentCompleted As Integer
    End Structure

    ''' <summary>
    ''' intProgress sits beside a single strFilePath. The job-wide counters are carried separately,
    ''' in jbJobFileProcessedNotification.
    ''' </summary>
    Friend Structure jbJobFileCopyProgressNotification
        Friend JobName As String
        Friend strFilePath As String
        Friend intProgress As Integer
        Friend lngEstimatedSecondsRemaining As Long
        Friend lngTransferRate As Long
        Friend lngCurrentTransferRate As Long
    End Structure

    Friend Structure jbJobFileProcessedNotification
        Friend JobName As String
        Friend intTotalFilesProcessed As Integer
        Friend intTotalFilesSkipped As Integer
        Friend intTotalErrors As Integer
        Friend intFilesLeftToProcess As Integer
        Friend lngBytesProcessed As Long
        Friend lngTotalBytesToProcess As Long
        Friend intPercentCompleted As Integer
        Friend lngEstimatedSecondsRemaining As Long
        Friend lngTransferRate As Long
        Friend lngCurrentTransferRate As Long
        Friend intFilesVerified As Integer
        Friend intFileVerificationFailures As Integer
        Friend lngBytesVerified As Long
        Friend decCompressionRatio As Decimal
        Friend intDatabasesProcessed As Integer
        Friend intExchangeServersProcessed As Integer
    End Structure

    Friend Structure jbJobFileRetrievedForProgressingNotification
        Friend JobName As String
        Friend strFilePath As String
        Friend lngSize As Long
        Friend intFilesRetrievedSoFar As Integer
    End Structure

    Friend Structure jbJobInitialDataPostedNotification
        Friend JobName As String
        Friend intTotalFiles As Integer
        Friend lngTotalBytes As Long
    End Structure

    ''' <summary>
    ''' The pause, resume and stop requests carry nothing but JobName, so the name alone selects
    ''' which job each request acts on.
    ''' </summary>
    Friend Structure jbJobPauseRequest
        Friend JobName As String
    End Structure

    Friend Structure jbJobPreProcessNotification
        Friend JobName As String
        Friend strFileToProcess As String
        Friend lngFileSize As Long
    End Structure

    Friend Structure jbJobResumeRequest
        Friend JobName As String
    End Structure

    ''' <summary>
    ''' JobType is a plain Integer rather than an enum, and VerifyOn appears only here.
    ''' rsRestoreStartedNotification has the same other fields, with RestoreID in place of JobName
    ''' and no VerifyOn.
    ''' </summary>
    Friend Structure jbJobStartedNotification
        Friend JobName As String
        Friend StartTime As DateTime
        Friend Destination As String
        Friend OperationID As Integer
        Friend JobType As Integer
        Friend VerifyOn As Boolean
    End Structure

    Friend Structure jbJobStopRequest
        Friend JobName As String
    End Structure

    Friend Structure jbJobStoppedByErrorNotification
        Friend JobName As String
        Friend strErrorMessage As String
        Friend intTotalFilesProcessed As Integer
        Friend intTotalFilesSkipped As Integer
        Friend intTotalErrors As Integer
        Friend intFilesLeftToProcess As Integer
        Friend lngBytesProcessed As Long
        Friend lngTotalBytesToProcess As Long
        Friend intPercentCompleted As Integer
    End Structure

    Friend Structure jbJobStoppedByUserNotification
        Friend JobName As String
        Friend intTotalFilesProcessed As Integer
        Friend intTotalFilesSkipped As Integer
        Friend intTotalErrors As Integer
        Friend intFilesLeftToProcess As Integer
        Friend lngBytesProcessed As Long
        Friend lngTotalBytesToProcess As Long
        Friend intPercentCompleted As Integer
    End Structure

    ''' <summary>
    ''' The aborted and complete SQL backup notifications have identical fields, so only the
    ''' structure name tells them apart.
    ''' </summary>
    Friend Structure jbSQLBackupAbortedNotification
        Friend JobName As String
        Friend strServer As String
        Friend strDatabase As String
        Friend dblProcessingTime As Double
        Friend dteStart As DateTime
        Friend lngSize As Long
    End Structure

    Friend Structure jbSQLBackupCompleteNotification
        Friend JobName As String
        Friend strServer As String
        Friend strDatabase As String
        Friend dblProcessingTime As Double
        Friend dteStart As DateTime
        Friend lngSize As Long
    End Structure

    ''' <summary>
    ''' This field is spelled intPercentComplete, while the job and restore counters use
    ''' intPercentCompleted. Code that copies between them must use each name exactly as declared.
    ''' </summary>
    Friend Structure jbSQLBackupProgressNotification
        Friend JobName As String
        Friend strServer As String
        Friend strDatabase As String
        Friend intPercentComplete As Integer
        Friend lngEstimatedSecondsRemaining As Long
        Friend lngTransferRate As Long
    End Structure

    Friend Structure jbSQLBackupStartedNotification
        Friend JobName As String
        Friend strServer As String
        Friend strDatabase As String
    End Structure

    Friend Structure jbSQLBackupStoppedByErrorNotification
        Friend JobName As String
        Friend strServer As String
        Friend strDatabase As String
        Friend dblProcessingTime As Double
        Friend dteStart As DateTime
        Friend strError As String
    End Structure

    ''' <summary>
    ''' Status is free text, and no enum here limits its values.
    ''' </summary>
    Friend Structure jbStateUpdateNotification
        Friend JobName As String
        Friend Status As String
    End Structure

    ''' <summary>
    ''' intReceiveID links the chunk, file, initiation and stop notifications of one incoming
    ''' transfer.
    ''' </summary>
    Friend Structure rcTransferChunkReceivedNotification
        Friend intReceiveID As Integer
        Friend strFilePath As String
        Friend intCurrentChunk As Integer
        Friend intTotalChunks As Integer
        Friend lngSizeOfChunk As Long
        Friend lngEstimatedSecondsRemaining As Long
        Friend lngTransferRate As Long
    End Structure

    Friend Structure rcTransferFileReceivedNotification
        Friend intReceiveID As Integer
        Friend strFileName As String
        Friend intTotalFilesProcessed As Integer
        Friend intTotalFilesSkipped As Integer
        Friend intTotalErrors As Integer
        Friend intFilesLeftToProcess As Integer
        Friend lngBytesProcessed As Long
        Friend lngTotalBytesToProcess As Long
        Friend intPercentCompleted As Integer
    End Structure

    ''' <summary>
    ''' Besides the counts and the start time, this notification carries a DataSet, as
    ''' rcTransferStoppedNotification does. The tables inside it are defined by the code that fills
    ''' it.
    ''' </summary>
    Friend Structure rcTransferInitiatedNotification
        Friend intReceiveID As Integer
        Friend strJobName As String
        Friend intFileCount As Integer
        Friend lngTotalBytes As Long
        Friend strStationName As String
        Friend strIPAddress As String
        Friend intSendingStationID As Integer
        Friend dteStartTime As DateTime
        Friend strLocation As String
        Friend ds As DataSet
    End Structure

    Friend Structure rcTransferStoppedNotification
        Friend intReceiveID As Integer
        Friend dteEndTime As DateTime
        Friend intFilesReceived As Integer
        Friend ds As DataSet
    End Structure

    Friend Structure rgRegistryActionReply
        Friend blnSuccess As Boolean
        Friend strMsg As String
    End Structure

    ''' <summary>
    ''' stcValueInfo is typed as rgValueInfo, which is declared just below; declaration order does
    ''' not matter in Visual Basic. Each value's data is a String, so values of every registry type
    ''' travel as text.
    ''' </summary>
    Friend Structure rgRegistryInfo
        Friend strKey As String
        Friend stcValueInfo As rgValueInfo()
    End Structure

    Friend Structure rgValueInfo
        Friend strValueName As String
        Friend strValueData As String
    End Structure

    Friend Structure rsRemoteRestoreCompletion
        Friend intRestoreID As Integer
    End Structure

    ''' <summary>
    ''' Two chunk formats exist. This one is keyed by intRestoreID and carries strName, while
    ''' rsRemoteRestoreFileChunk2 is keyed by intBackupRecordID and carries strRestoreLocation. Both
    ''' use intFileVersionID and the same chunk counters.
    ''' </summary>
    Friend Structure rsRemoteRestoreFileChunk
        Friend intRestoreID As Integer
        Friend intFileVersionID As Integer
        Friend bytChunks As Byte()
        Friend intCurrentChunk As Integer
        Friend intTotalChunks As Integer
        Friend strName As String
    End Structure

    Friend Structure rsRemoteRestoreFileChunk2
        Friend intBackupRecordID As Integer
        Friend intFileVersionID As Integer
        Friend bytChunks As Byte()
        Friend intCurrentChunk As Integer
        Friend intTotalChunks As Integer
        Friend strRestoreLocation As String
    End Structure

    ''' <summary>
    ''' Uses the same intRestoreID field as the remote chunk, completion and stop structures, which
    ''' lets them be related to this reply.
    ''' </summary>
    Friend Structure rsRemoteRestoreInitiationReply
        Friend blnAccepted As Boolean
        Friend intRestoreID As Integer
        Friend strMsg As String
    End Structure

    ''' <summary>
    ''' Carries both intBackupRecordID and intRestoreID. stcFiles is an array of RestoreFileInfo; if
    ''' never assigned it is Nothing rather than empty, so code that reads it must allow for both.
    ''' </summary>
    Friend Structure rsRemoteRestoreInitiationRequest
        Friend strStationName As String
        Friend strJobName As String
        Friend intBackupRecordID As Integer
        Friend intRestoreID As Integer
        Friend stcFiles As RestoreFileInfo()
    End Structure

    Friend Structure rsRemoteRestoreStoppedByErrorNotification
        Friend intRestoreID As Integer
        Friend dteTime As DateTime
        Friend strError As String
    End Structure

    Friend Structure rsRemoteRestoreStoppedByUserNotification
        Friend intRestoreID As Integer
        Friend dteEndTime As DateTime
    End Structure

    Friend Structure rsRemoteSingleFileRestoreReply
        Friend blnAccepted As Boolean
        Friend intVersionID As Integer
        Friend strMsg As String
    End Structure

    ''' <summary>
    ''' This structure matches jbJobCompletedNotification, with RestoreID in place of JobName. The
    ''' rs file-processed and copy-progress structures, however, carry fewer fields than their jb
    ''' counterparts.
    ''' </summary>
    Friend Structure rsRestoreCompletedNotification
        Friend RestoreID As Integer
        Friend EndTime As DateTime
        Friend intTotalFilesProcessed As Integer
        Friend intTotalFilesSkipped As Integer
        Friend intTotalErrors As Integer
        Friend intFilesLeftToProcess As Integer
        Friend lngBytesProcessed As Long
        Friend lngTotalBytesToProcess As Long
        Friend intPercentCompleted As Integer
    End Structure

    Friend Structure rsRestoreFileCopyProgressNotification
        Friend RestoreID As Integer
        Friend strFilePath As String
        Friend intProgress As Integer
        Friend lngEstimatedSecondsRemaining As Long
        Friend lngTransferRate As Long
    End Structure

    Friend Structure rsRestoreFileProcessedNotification
        Friend RestoreID As Integer
        Friend intTotalFilesProcessed As Integer
        Friend intTotalFilesSkipped As Integer
        Friend intTotalErrors As Integer
        Friend intFilesLeftToProcess As Integer
        Friend lngBytesProcessed As Long
        Friend lngTotalBytesToProcess As Long
        Friend intPercentCompleted As Integer
    End Structure

    ''' <summary>
    ''' Requests one file version by intBackupRecordID and intFileVersionID, the same pair that
    ''' rsRemoteRestoreFileChunk2 carries with its chunks.
    ''' </summary>
    Friend Structure rsRestoreFileRequest
        Friend intBackupRecordID As Integer
        Friend intFileVersionID As Integer
        Friend strRestoreLocation As String
    End Structure

    Friend Structure rsRestoreFileRetrievedForProgressingNotification
        Friend RestoreID As Integer
        Friend strFilePath As String
        Friend lngSize As Long
        Friend intFilesRetrievedSoFar As Integer
    End Structure

    Friend Structure rsRestoreInitialDataPostedNotification
        Friend RestoreID As Integer
        Friend intTotalFiles As Integer
        Friend lngTotalBytes As Long
    End Structure

    Friend Structure rsRestoreInitiationReply
        Friend blnSuccess As Boolean
        Friend strMsg As String
    End Structure

    ''' <summary>
    ''' The backup-restore request takes its files as an untyped ArrayList and its location as an
    ''' Integer code. The transfer-restore request below instead takes a typed RestoreFileInfo array
    ''' and a location string, and adds intOperationID.
    ''' </summary>
    Friend Structure rsRestoreOfBackupInitiationRequest
        Friend strOperationLocation As String
        Friend arlFilesToBeRestored As ArrayList
        Friend intRestoreLocation As Integer
        ''' <summary>
        ''' intRestoreFileOption is a bare Integer; no enum in these structures fixes its values.
        ''' </summary>
        Friend intRestoreFileOption As Integer
        Friend strAlternateRestoreLocation As String
        ''' <summary>
        ''' Holds one DatabaseRestoreInfo per database to restore. The field is Nothing unless
        ''' assigned, so a restore with no databases may send either Nothing or an empty collection.
        ''' </summary>
        Friend colDatabaseRestoreInfo As DatabaseRestoreInfoCollection
    End Structure

    Friend Structure rsRestoreOfSingleFileRequest
        Friend strRestoreLocation As String
        Friend intVersionID As Integer
    End Structure

    Friend Structure rsRestoreOfTransferInitiationRequest
        Friend strOperationLocation As String
        Friend stcFilesToBeRestored As RestoreFileInfo()
        Friend intRestoreFileOption As Integer
        Friend strRestoreLocation As String
        Friend colDatabaseRestoreInfo As DatabaseRestoreInfoCollection
        Friend intOperationID As Integer
    End Structure

    Friend Structure rsRestorePreProcessNotification
        Friend RestoreID As Integer
        Friend strFileToProcess As String
        Friend lngFileSize As Long
    End Structure

    Friend Structure rsRestoreStartedNotification
        Friend RestoreID As Integer
        Friend StartTime As DateTime
        Friend Destination As String
        Friend OperationID As Integer
        Friend JobType As Integer
    End Structure

    Friend Structure rsRestoreStopRequest
        Friend RestoreID As Integer
    End Structure

    Friend Structure rsRestoreStoppedByErrorNotification
        Friend RestoreID As Integer
        Friend strErrorMessage As String
        Friend intTotalFilesProcessed As Integer
        Friend intTotalFilesSkipped As Integer
        Friend intTotalErrors As Integer
        Friend intFilesLeftToProcess As Integer
        Friend lngBytesProcessed As Long
        Friend lngTotalBytesToProcess As Long
        Friend intPercentCompleted As Integer
    End Structure

    Friend Structure rsRestoreStoppedByUserNotification
        Friend RestoreID As Integer
        Friend intTotalFilesProcessed As Integer
        Friend intTotalFilesSkipped As Integer
        Friend intTotalErrors As Integer
        Friend intFilesLeftToProcess As Integer
        Friend lngBytesProcessed As Long
        Friend lngTotalBytesToProcess As Long
        Friend intPercentCompleted As Integer
    End Structure

    ''' <summary>
    ''' The single-file restore notifications carry no restore ID. strRestoreLocation and
    ''' intVersionID together are what identify the restore they refer to.
    ''' </summary>
    Friend Structure rsSingleFileRestoreCompletedNotification
        Friend strRestoreLocation As String
        Friend intVersionID As Integer
    End Structure

    Friend Structure rsSingleFileRestoreProgressNotification
        Friend strRestoreLocation As String
        Friend intVersionID As Integer
        Friend intPercentCompleted As Integer
    End Structure

    Friend Structure rsSingleFileRestoreStartedNotification
        Friend strRestoreLocation As String
        Friend intVersionID As Integer
    End Structure

    Friend Structure rsSingleFileRestoreStoppedByErrorNotification
        Friend strRestoreLocation As String
        Friend intVersionID As Integer
        Friend strError As String
    End Structure

    Friend Structure rsSingleFileRestoreStoppedByUserNotification
        Friend strRestoreLocation As String
        Friend intVersionID As Integer
    End Structure

    Friend Structure rsStateUpdateNotification
        Friend RestoreID As Integer
        Friend Status As String
    End Structure

    ''' <summary>
    ''' Unlike most replies here, this one has no success flag; the deleted count and strMsg are all
    ''' the caller receives.
    ''' </summary>
    Friend Structure xoDeleteJobOperationsReply
        Friend intRecordsDeleted As Integer
        Friend strMsg As String
    End Structure

    Friend Structure xoExchangeStorageGroupsReply
        Friend blnSuccess As Boolean
        Friend strMsg As String
        Friend strServerName As String
        Friend arlPaths As ArrayList
    End Structure

    Friend Structure xoOutlookStoresReply
        Friend blnSuccess As Boolean
        Friend strMsg As String
        Friend arlPaths As ArrayList
    End Structure

    Friend Structure xoPathExistsReply
        Friend blnExists As Boolean
        Friend strPath As String
    End Structure

    ''' <summary>
    ''' lngNumberOfFiles is a Long like lngSize, so file counts above Integer.MaxValue fit.
    ''' </summary>
    Friend Structure xoGetFolderSizeReply
        Friend strPath As String
        Friend lngSize As Long
        Friend lngNumberOfFiles As Long
    End Structure

    Friend Structure xoGetFileSizeReply
        Friend strPath As String
        Friend lngSize As Long
    End Structure

    ''' <summary>
    ''' Carries a server name plus the same three credential fields that DatabaseRestoreInfo holds.
    ''' </summary>
    Friend Structure xoSQLDatabaseRequest
        Friend strServerName As String
        Friend strUserName As String
        Friend strPassword As String
        Friend blnUseNTAuthentication As Boolean
    End Structure

    ''' <summary>
    ''' strServer names the server that arlDBs was read from, which lets a reply be related to its
    ''' xoSQLDatabaseRequest.
    ''' </summary>
    Friend Structure xoSQLDatabasesReply
        Friend blnSuccess As Boolean
        Friend strMsg As String
        Friend strServer As String
        Friend arlDBs As ArrayList
    End Structure

    Friend Structure xoSQLokReply
        Friend blnAvailable As Boolean
        Friend strMsg As String
    End Structure

#End Region

End Class
End Namespace
