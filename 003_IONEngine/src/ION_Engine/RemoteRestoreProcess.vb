Imports System.IO
Imports System.Management
Imports System.Xml
Imports Dart.PowerTCP.Zip
Imports System.Threading
Imports System.Windows.Forms


Namespace ION_Engine
''' <summary>
''' Sends backed-up files back to a remote station on a background thread. Each Start call sets
''' RestoreStation and starts its own thread. IsFinished is set only once that thread is done,
''' whether it succeeded, failed or was stopped.
''' </summary>
Public Class RemoteRestoreProcess
#Region "Events"

  Friend Event RestoreStarted(ByRef objBackupRecords As BackupRecords)
  Friend Event RestoreCompleted(ByVal objRestoreRecord As RestoreRecords)
  Friend Event RestoreStoppedByError(ByVal objRestoreRecord As RestoreRecords, ByVal ex As Exception)
  'Occurs when the user selects to cancel the restore process
  Friend Event RestoreStoppedByUser(ByVal objRestoreRecord As RestoreRecords)
  Friend Event InitialDataPosted(ByVal intNumberOfFiles As Integer, ByVal lngTotalBytes As Long)
  Friend Event StateChanged(ByVal strState As String)
  Friend Event FilePreProcess(ByVal strSource As String, ByVal strDestination As String, ByVal SourceSize As Long)
  Friend Event FileProcessed(ByVal strSource As String, ByVal lngSourceSize As Long, ByVal strDestination As String, ByVal lngDestinationSize As Long, ByVal dteStartTime As DateTime, ByVal detEndTime As DateTime, ByVal intRestoreRecordID As Integer)
  Friend Event FileSkipped(ByVal strSource As String, ByVal lngSourceSize As Long, ByVal strDestination As String, ByVal dteStart As DateTime, ByVal dteEnd As DateTime, ByVal strReason As String, ByVal intRestoreRecordID As Integer, ByVal blnError As Boolean)
  Friend Event FileRetrievedForProcessing(ByVal strPath As String, ByVal intTotalFilesRetrievedSoFar As Integer, ByVal lngSize As Long)
  Friend Event FileRestoreProgress(ByVal strFilePath As String, ByVal intPercentComplete As Integer, ByVal lngTotalBytes As Long)

#End Region

#Region " Private Params "
  'Represents the archive file that will be used to zip the file
  Private WithEvents m_objZipArchive As New Dart.PowerTCP.Zip.Archive
  Private m_exZip As Exception
  Private m_objRestoreOp As RestoreRecords
  Private WithEvents m_locLocalStation As LocalStation
  Private m_lngTotalFileSize As Long
  Private m_blnStopRequested As Boolean = False
  Private m_blnRunning As Boolean = False
  Private m_blnIsWaiting As Boolean = False
  Private m_intJobOperationID As Integer = 0
  Private m_objRM As RemoteStation
  Private m_rmsIONclient As RemoteStation
  Private m_intFilesProcessed As Integer = 0
  Private m_intFilesSkipped As Integer = 0
  Private m_intFileErrors As Integer = 0
  Private m_lngBytesProcessed As Long = 0
  Private m_lngTotalBytesToProcess As Long = 0
  Private m_intTotalFilesToProcess As Integer = 0
  Private m_blnIsProcessingRestoreMessage As Boolean = False
  Private m_blnIsFinished As Boolean = False
#End Region

#Region " Properties "
    Private ReadOnly Property IsConnectedToRemoteStation() As Boolean
    Get
      ' Connected is read only when a station has been assigned, so an unset station reads as not
      ' connected.
      Return (Not RestoreStation Is Nothing AndAlso RestoreStation.Connected = True)
    End Get
    End Property
    
    Friend Property IsFinished() As Boolean
    Get
      Return m_blnIsFinished
    End Get
    Private Set(ByVal Value As Boolean)
      m_blnIsFinished = Value
    End Set
    End Property

  Private Property IsProcessingRestoreMessage() As Boolean
  Get
    Return m_blnIsProcessingRestoreMessage
  End Get
  Set(ByVal value As Boolean)
    m_blnIsProcessingRestoreMessage = value
  End Set
  End Property

    Friend Property RestoreStation() As RemoteStation
    Get
      Return m_objRM
    End Get
    Private Set(ByVal Value As RemoteStation)
      m_objRM = Value
    End Set
    End Property
    
    Friend Property RestoreOp() As RestoreRecords
    Get
      Return m_objRestoreOp
    End Get
    Private Set(ByVal Value As RestoreRecords)
      m_objRestoreOp = Value
    End Set
    End Property
    
    Private Property JobOperationID() As Integer
    Get
      Return m_intJobOperationID
    End Get
    Set(ByVal Value As Integer)
      m_intJobOperationID = Value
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

    Friend Property StopRequested() As Boolean
    Get
      Return m_blnStopRequested
    End Get
    Set(ByVal Value As Boolean)
      m_blnStopRequested = Value
    End Set
    End Property
  
    'Indicates if the restore is currently processing
    Friend Property IsRunning() As Boolean
    Get
      Return m_blnRunning
    End Get
    Set(ByVal Value As Boolean)
      m_blnRunning = Value
    End Set
    End Property
  
    'Indicates that the restore is waiting for available resources
    Friend Property IsWaiting() As Boolean
    Get
      Return m_blnIsWaiting
    End Get
    Set(ByVal Value As Boolean)
      m_blnIsWaiting = Value
    End Set
    End Property

#End Region

#Region "Public Methods"
    'Starts the restoration of files to a remote station
    Friend Sub StartRestoreToRemoteStation(ByVal objRestoreStation As RemoteStation, ByVal intRequestingRestoreOpID As Integer, ByVal stcFilesToRestore() As MessageTranslator.RestoreFileInfo, ByVal objReceiveRecord As ReceiveRecords)
    ' The parameters are packed in a fixed order that the thread entry methods unpack by index.
    ' Both sides must change together.
    Dim thrThread As New Thread(AddressOf RestoreFilesToRemoteStation)
    Dim colParams As ArrayList

    ' This is set before the thread starts so that RestoreStation and IsConnectedToRemoteStation
    ' reflect the new station straight away.
    Me.RestoreStation = objRestoreStation

    ' As a background thread, it will not keep the process alive on shutdown.
    thrThread.IsBackground = True
    colParams = New ArrayList
    colParams.Add(objRestoreStation)
    colParams.Add(intRequestingRestoreOpID)
    colParams.Add(stcFilesToRestore)
    colParams.Add(objReceiveRecord)
    thrThread.Start(colParams)

  End Sub

  Friend Sub StartFileRestoreToRemoteStation(ByVal objRestoreStation As RemoteStation, ByVal objReceiveFile As ReceiveFileRecordIndex, ByVal strRestorePath As String)
    Dim thrThread As New Thread(AddressOf RestoreFileToRemoteStation)
    Dim colParams As ArrayList

    Me.RestoreStation = objRestoreStation

    thrThread.IsBackground = True
    colParams = New ArrayList
    colParams.Add(objRestoreStation)
    colParams.Add(objReceiveFile)
    colParams.Add(strRestorePath)
    thrThread.Start(colParams)

  End Sub

#End Region

#Region " Private Methods "
  Private Sub RestoreFilesToRemoteStation(ByVal obj As Object)
    Dim arrParams As ArrayList = obj

    Me.RestoreFilesToRemoteStation(CType(arrParams(0), RemoteStation), CType(arrParams(1), Integer), CType(arrParams(2), MessageTranslator.RestoreFileInfo()), CType(arrParams(3), ReceiveRecords))

  End Sub
  Private Sub RestoreFileToRemoteStation(ByVal obj As Object)
    Dim arrParams As ArrayList = obj

    Me.RestoreFileToRemoteStation(CType(arrParams(0), RemoteStation), CType(arrParams(1), ReceiveFileRecordIndex), CType(arrParams(2), String))

  End Sub
    'Restores a file to a remote Restore Manager
    Private Sub RestoreFilesToRemoteStation(ByVal objRestoreStation As RemoteStation, ByVal intRequestingRestoreOpID As Integer, ByVal stcFilesToRestore() As MessageTranslator.RestoreFileInfo, ByVal objReceiveRecord As ReceiveRecords)
    Dim objIndex As ReceiveFileRecordIndex
        Dim strSource As String
        Dim objSettings As GlobalSettings
    Dim i As Integer

    Try

      g_objLogger.Log("Performing restore to remote station - RM = " & objRestoreStation.StationID, Logger.EventCategory.Restore)

            ' The trailing separator is needed because the index file and stored file paths are
            ' built by plain string concatenation.
            objReceiveRecord.Location = Formatter.AppendDirectorySeparatorIfNecessary(objReceiveRecord.Location)
      objSettings = New GlobalSettings

      If Directory.Exists(objReceiveRecord.Location) = False Then
           Throw New Exception("Cannot locate backup files on destination server.  Please contact your data center support group.")
      End If

      ' The index file must sit directly in the receive record's folder.
      If File.Exists(objReceiveRecord.Location & "ReceiveFileIndex.xml") = False Then
        Throw New Exception("Cannot locate backup file index on destination server.  Please contact your data center support group.")
      End If
      'Open the index file
     
        objIndex = New ReceiveFileRecordIndex(objReceiveRecord.Location & "ReceiveFileIndex.xml", True)
        
      'Restore each file
      For i = 0 To stcFilesToRestore.Length - 1

            If StopRequested Then
        g_objLogger.Log("Restore transfer operation has been stopped by user", EventLogEntryType.Warning)
                Exit For
            End If

      'look up the source path in the index
      If objIndex.SetBySourcePath(stcFilesToRestore(i).strSourcePath) = Index.ReturnValue.Success Then
        strSource = objReceiveRecord.Location & objIndex.Destination

        'Send the file to the remote station, use the destination path in the index
        If File.Exists(strSource) Then

                    If StopRequested Then
            g_objLogger.Log("Restore transfer operation has been stopped by user", EventLogEntryType.Warning)
                        Exit For
                    End If


          'Chunk the file and send the chunks to the remote station
          ChunkFileAndSendToDestination(objReceiveRecord, strSource, objSettings.ChunkSize, stcFilesToRestore(i).intVersionID, intRequestingRestoreOpID, objRestoreStation)
        Else
          g_objLogger.Log("Cannot restore file to remote station because it does not exist [" & objIndex.Destination & "]", Logger.EventCategory.Restore, EventLogEntryType.Error)
        End If

      Else
        g_objLogger.Log("Cannot restore file to remote station because it has no entry in the backup index [" & stcFilesToRestore(i).strSourcePath & "]", Logger.EventCategory.Restore, EventLogEntryType.Error)
      End If
      Next

            ' After a user stop, neither a completion message nor a stopped-by-user message is
            ' sent from here.
            If StopRequested = False Then
        SendRestoreCompleteMessageToRemoteStation(objRestoreStation, intRequestingRestoreOpID)
            End If

    Catch ex As Exception
      g_objLogger.Log(ex)
      ' The error notice goes out on the same connection before the Finally block disconnects it.
      SendRestoreStoppedByErrorMessageToRemoteStation(objRestoreStation, intRequestingRestoreOpID, ex)
    Finally
      ' The nested Try makes sure IsFinished is set even if Disconnect throws.
      Try
        'Close our conection to the remote station
        If objRestoreStation.Connected Then
          objRestoreStation.Disconnect()
        End If
      Finally
        IsFinished = True
      End Try

    End Try

  End Sub
  Private Sub RestoreFileToRemoteStation(ByVal objRestoreStation As RemoteStation, ByVal objReceiveFile As ReceiveFileRecordIndex, ByVal strRestorePath As String)
    Dim objReceiveRecord As ReceiveRecords
    Dim strSource As String
    Dim objSettings As GlobalSettings

    Try

      g_objLogger.Log("Performing restore to remote station - RM = " & objRestoreStation.StationID, Logger.EventCategory.Restore)

      objReceiveRecord = New ReceiveRecords
      objReceiveRecord.SetByID(objReceiveFile.ReceiveRecordID)
      objReceiveRecord.Location = Formatter.AppendDirectorySeparatorIfNecessary(objReceiveRecord.Location)
      objSettings = New GlobalSettings

            ' A missing folder here is only logged. No error message goes to the remote station,
            ' although IsFinished is still set.
            If Directory.Exists(objReceiveRecord.Location) Then

                If StopRequested Then
          g_objLogger.Log("Restore transfer operation has been stopped by user", EventLogEntryType.Warning)
                    Exit Sub
                End If


        strSource = objReceiveRecord.Location & objReceiveFile.Destination
                'Chunk the file and send the chunks to the remote station
                ChunkSingleFileAndSendToDestination(objReceiveRecord, strSource, objReceiveFile.SourceVersionID, strRestorePath, 0, objRestoreStation, objSettings.ChunkSize)


      Else
        g_objLogger.Log("Cannot restore file to remote station because it does not exist [" & objReceiveRecord.Location & "]", Logger.EventCategory.Restore, EventLogEntryType.Error)
      End If

    Catch ex As Exception
      g_objLogger.Log(ex)
      ' A single-file restore has no restore ID, so 0 is reported with the error.
      SendRestoreStoppedByErrorMessageToRemoteStation(objRestoreStation, 0, ex)
    Finally
      Try
        'Close our conection to the remote station
        If objRestoreStation.Connected Then
          objRestoreStation.Disconnect()
        End If
      Finally
        IsFinished = True
      End Try

    End Try

  End Sub
  Friend Function ChunkFileAndSendToDestination(ByVal objReceiveRecord As ReceiveRecords, ByVal strSource As String, ByVal intChunkSize As Integer, ByVal intFileID As Integer, ByVal intRestoreID As Integer, ByVal objRM As RemoteStation) As Long

    Dim intChunkNumber As Integer
    Dim lngSeekLocation As Long = 0
    Dim lngSourceFileSize As Long
    Dim intNumberOfChunks As Integer
    Dim intReadSize As Integer
    Dim byt() As Byte
    Dim strTransmission As String

    'Gets the current file size
    lngSourceFileSize = JobProcess.GetFileSize(strSource)

    'Chunk the file and send the chunks to the remote station
    intChunkNumber = 0
    ' VB "/" is floating-point division, so Floor and then one more chunk for any remainder gives
    ' the ceiling. For example, 10,000 bytes with a 4,096-byte chunk size is Floor(2.44) = 2, plus
    ' 1 for the 1,808 left over, which makes 3 chunks. An empty file gives 0 chunks, so nothing is
    ' sent and 0 is returned. The chunk size must be greater than zero.
    intNumberOfChunks = CType(Math.Floor(lngSourceFileSize / intChunkSize), Integer)
    If lngSourceFileSize Mod intChunkSize <> 0 Then intNumberOfChunks += 1

        Dim lngRMSendWaitMS As Long = 0
    'Send the data to the remote station
        For intChunkNumber = 1 To intNumberOfChunks
            
            ' Stopping exits without sending anything further for this file, and the function
            ' returns 0 rather than the bytes already sent.
            If StopRequested Then
                Exit Function
            End If

            byt = JobProcess.GetChunkFromFile(strSource, lngSeekLocation, intChunkSize)
            ' The length is taken before compression because the seek position must move by the
            ' raw bytes read, not by the compressed size.
            intReadSize = byt.Length

            ' Each chunk becomes its own complete zip archive, so the receiver has to unzip every
            ' chunk separately.
            byt = CompressChunkWithZipper(objReceiveRecord, byt, strSource, intChunkSize)

            'Create the transmission
            strTransmission = MessageTranslator.CreateRemoteRestoreFileChunk(intRestoreID, intFileID, byt, intChunkNumber, intNumberOfChunks, New FileInfo(strSource).Name)

            'Send the chunk to the remote restore manager
            objRM.SendMessage(strTransmission)

            'wait for the remote restore loader to signal us as to whether another chunk can be sent
            lngRMSendWaitMS = WaitForRemoteStationToStopSending(objRM)

            'Increment the seek location by the number of bytes placed into our byte array
            lngSeekLocation += intReadSize

        Next

        ' This is the total of raw bytes read, which equals the file size when every chunk was
        ' read in full.
        Return lngSeekLocation
    End Function

  Friend Function ChunkSingleFileAndSendToDestination(ByVal objReceiveRecord As ReceiveRecords, ByVal strSource As String, ByVal intVersionID As Integer, ByVal strRestoreLocation As String, ByVal intRestoreID As Integer, ByVal objRM As RemoteStation, ByVal intChunkSize As Integer) As Long

    Dim intChunkNumber As Integer
    Dim lngSeekLocation As Long = 0
    Dim lngSourceFileSize As Long
    Dim intNumberOfChunks As Integer
    Dim intReadSize As Integer
    Dim byt() As Byte
    Dim strTransmission As String

    'Gets the current file size
    lngSourceFileSize = JobProcess.GetFileSize(strSource)

    'Chunk the file and send the chunks to the remote station
    intChunkNumber = 0
    intNumberOfChunks = CType(Math.Floor(lngSourceFileSize / intChunkSize), Integer)
    If lngSourceFileSize Mod intChunkSize <> 0 Then intNumberOfChunks += 1

        Dim lngRMSendWaitMS As Long = 0
    For intChunkNumber = 1 To intNumberOfChunks

            If StopRequested Then
                Exit Function
            End If

            byt = JobProcess.GetChunkFromFile(strSource, lngSeekLocation, intChunkSize)
            intReadSize = byt.Length

            byt = CompressChunkWithZipper(objReceiveRecord, byt, strSource, intChunkSize)

    ' Unlike the multi-file path, each chunk here is keyed by backup record ID and version and
    ' carries the full restore location instead of the bare file name.
    strTransmission = MessageTranslator.CreateRemoteRestoreFileChunk2(objReceiveRecord.BackupRecordID, intVersionID, byt, intChunkNumber, intNumberOfChunks, strRestoreLocation)

            'Send the chunk to the remote restore manager
            objRM.SendMessage(strTransmission)

            'wait for the remote restore loader to signal us as to whether another chunk can be sent
            lngRMSendWaitMS = WaitForRemoteStationToStopSending(objRM)

            'Increment the seek location by the number of bytes placed into our byte array
            lngSeekLocation += intReadSize

        Next

        Return lngSeekLocation
    End Function

  'Compresses a byte array (chunk) using the PowerTCP Zip compression library
  Private Shared Function CompressChunkWithZipper(ByVal objRR As ReceiveRecords, ByVal byt() As Byte, ByVal strSourceFileName As String, ByVal intChunkSize As Integer) As Byte()
    ' This makes a new archive on every call instead of using m_objZipArchive, so calls share no
    ' archive state. That is also what allows the method to be Shared.
    Dim objArchive As Dart.PowerTCP.Zip.Archive
    Dim msSource As MemoryStream
    Dim bytOut() As Byte
    Dim msOut As MemoryStream

    'Represents the archive file that will be used to zip the file
    objArchive = New Dart.PowerTCP.Zip.Archive
    'Method compression
    objArchive.CompressionLevel = CType(2, Dart.PowerTCP.Zip.CompressionLevel)
    'No encryption
    objArchive.DefaultEncryption = Dart.PowerTCP.Zip.Encryption.None
    'Assigns the password
    objArchive.Password = ""

    'Create a stream
    msSource = New MemoryStream()
    'Write the byte array (chunk) to the stream
    msSource.Write(byt, 0, byt.Length)
    'Position to the 0 index
    msSource.Position = 0
    'Add the stream to the archive
    objArchive.Add(msSource)
    'Assigns the archive file, the name of the file
    objArchive.Item(0).Name = Path.GetFileName(strSourceFileName)

    'Create a memorystream that will be used to zip the file into
    msOut = New MemoryStream

    'Zip the file from the in memory stream into the out stream
    objArchive.Zip(msOut)

    'The output for this purpose is a byte array
    bytOut = New Byte(msOut.Length - 1) {}
    ' Zip leaves the stream positioned at its end, so it must be rewound before reading the output
    ' back.
    msOut.Position = 0
    msOut.Read(bytOut, 0, bytOut.Length)

    'Reset the output object
    objArchive.Reset()
    'Clear the connections that were added to the archive
    objArchive.Clear()

    Return bytOut
  End Function

    ''' <summary>
    ''' This polls every 50 ms until the station is no longer sending or is disconnected, then
    ''' returns the elapsed milliseconds. intTimeout is in seconds, and 0 means wait with no limit.
    ''' </summary>
    Friend Shared Function WaitForRemoteStationToStopSending(ByVal objRM As RemoteStation, Optional ByVal intTimeout As Integer = 0) As Long
        'Waits until the remote station has finished sending
        Dim objStopWatch As New Stopwatch
        objStopWatch.Start()

        ' "And" evaluates both properties on every pass. Either one going false ends the wait.
        Do While objRM.IsSending And objRM.Connected
            If intTimeout <> 0 AndAlso objStopWatch.Elapsed.TotalSeconds >= intTimeout Then
                objStopWatch.Stop()
                ' The timeout surfaces as an exception, so callers without their own handler end
                ' up in the restore's Catch block.
                Throw New Exception("Send timed out [" & intTimeout.ToString & "]")
            End If
            Thread.Sleep(50)
        Loop

        objStopWatch.Stop()
        Return objStopWatch.ElapsedMilliseconds

    End Function
    ''' <summary>
    ''' This sends the completion message and then waits until the station is no longer sending. The
    ''' logged number is the milliseconds spent waiting.
    ''' </summary>
    Friend Sub SendRestoreCompleteMessageToRemoteStation(ByVal objRemoteStation As RemoteStation, ByVal intRestoreID As Integer)
        Dim strTrans As String
        Dim lngResp As Long


        'Create the transmission
        strTrans = MessageTranslator.CreateRemoteRestoreCompletion(intRestoreID)
        'Send the stop acknowledgement to the remote station so it knows to stop
        objRemoteStation.SendMessage(strTrans)
        'Wait for the receipt of the stop acknowledgement from the remote restore station
        lngResp = WaitForRemoteStationToStopSending(objRemoteStation)

        g_objLogger.Log("Restore complete sent to remote station [" & objRemoteStation.IPAddress & "] [" & lngResp.ToString & "]", EventLogEntryType.Information)

    End Sub

    ''' <summary>
    ''' The error notice carries the exception and the current time. The wait that follows has no
    ''' timeout.
    ''' </summary>
    Friend Sub SendRestoreStoppedByErrorMessageToRemoteStation(ByVal objRemoteStation As RemoteStation, ByVal intRestoreID As Integer, ByVal ex As System.Exception)
        Dim strTrans As String
        Dim lngResp As Long

        'Create the transmission
        strTrans = MessageTranslator.CreateRemoteRestoreStoppedByErrorNotification(intRestoreID, Now, ex)
        'Send the stop acknowledgement to the remote station so it knows to stop
        objRemoteStation.SendMessage(strTrans)
        'Wait for the receipt of the stop acknowledgement from the remote restore station
        lngResp = WaitForRemoteStationToStopSending(objRemoteStation)

        g_objLogger.Log("Restore stopped by error sent to remote station [" & objRemoteStation.IPAddress & "] [" & lngResp.ToString & "]", EventLogEntryType.Information)

    End Sub

    Friend Sub SendRestoreStoppedByUserMessageToRemoteStation(ByVal objRemoteStation As RemoteStation, ByVal intRestoreID As Integer)
        Dim strTrans As String
        Dim lngResp As Long


        'Create the transmission
        strTrans = MessageTranslator.CreateRemoteRestoreStoppedByUserNotification(intRestoreID, Now)
    'Send the stop acknowledgement to the remote station so it knows to stop
    objRemoteStation.SendMessage(strTrans)
        'Wait for the receipt of the stop acknowledgement from the remote restore station
        lngResp = WaitForRemoteStationToStopSending(objRemoteStation)


        g_objLogger.Log("Restore stopped by user sent to remote station [" & objRemoteStation.IPAddress & "] [" & lngResp.ToString & "]", EventLogEntryType.Information)

    End Sub
#End Region
    ''' <summary>
    ''' This station is kept separately from RestoreStation, which only the Start methods set.
    ''' </summary>
    Public Sub New(ByVal rmsIONclient As RemoteStation)
      m_rmsIONclient = rmsIONclient

    End Sub

End Class
End Namespace
