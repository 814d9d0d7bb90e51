Option Strict On

Imports System.IO
Imports System.Threading

Namespace ION_Engine
''' <summary>
''' Base of the job processes (BackupProcess, TransferProcess) and holder of the helpers they share:
''' the run state (running, finished, stop and pause requests), the messages to the client, the
''' pre and post commands, the power option, gathering a job's files through its exclude rules,
''' and the path and file helpers the restore and transfer code also call (Shared).
''' </summary>
Public Class JobProcess

#Region "Events"
    Friend Event FileSkippedInBase(ByVal strSource As String, ByVal lngSourceSize As Long, ByVal strDestination As String, ByVal dteTime As Date, ByVal strReason As String, ByVal enmStatus As BackupFilesIndex.FileIndexStatuses)
    Friend Event StopRequestValueChanged(ByVal blnValue As Boolean)
    Friend Event FileRetrievedForProcessingInBase(ByVal strPath As String, ByVal lngBytes As Long)
#End Region

#Region "Member Variables"
    Protected Const m_strSOURCE_FILE_NOT_FOUND As String = "Source file could not be found"
    Protected Const m_strSOURCE_FILE_NOT_UPDATED As String = "Source file has not changed since it was last backed up"
    Private Const m_strEXCLUDED_BY_RULE As String = "Excluded by rule"
    Private Const m_strION_FILE As String = "ION record or index file"

    ' The files ION writes into its own operation folders; SkipIONFiles leaves them out.
    Private Shared ReadOnly m_strION_FILE_NAMES As String() = {"backuprecord.xml", "fileindex.xml", "databaseindex.xml", "exchangeindex.xml", "receiverecord.xml", "receivefileindex.xml", "settingsindex.xml"}

    Protected m_rmsTalroTix As RemoteStation
    Protected m_lngBytesSentToCompressor As Long = 0
    Protected m_lngBytesSpitOutFromCompressor As Long = 0
    Protected m_lngEstimatedSecondsRemaining As Long = 0

    Private m_rmsIONclient As RemoteStation
    Private m_intJobID As Integer
    Private m_strJobName As String = Nothing
    Private m_strCurrentDisplayJob As String = ""
    Private m_blnIsFinished As Boolean = False
    Private m_blnIsRunning As Boolean = False
    Private m_blnPauseRequested As Boolean = False
    Private m_blnUserStopRequested As Boolean = False
    Private m_blnErrorStopRequested As Boolean = False
#End Region

#Region "Constructor"
    Friend Sub New(ByVal rmsION As RemoteStation, ByVal rmsTalroTix As RemoteStation, ByVal intJobID As Integer)
        m_rmsIONclient = rmsION
        m_rmsTalroTix = rmsTalroTix
        m_intJobID = intJobID
    End Sub
#End Region

#Region "Properties"
    Friend ReadOnly Property JobID() As Integer
        Get
            Return m_intJobID
        End Get
    End Property

    ''' <summary>
    ''' The connection to the client; the engine replaces it when another station takes control.
    ''' </summary>
    Friend Property IONclient() As RemoteStation
        Get
            Return m_rmsIONclient
        End Get
        Set(ByVal Value As RemoteStation)
            m_rmsIONclient = Value
        End Set
    End Property

    ''' <summary>
    ''' The name of the job the client shows; its detailed progress messages go only to that job.
    ''' </summary>
    Friend Property CurrentDisplayJob() As String
        Get
            Return m_strCurrentDisplayJob
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Value = ""
            m_strCurrentDisplayJob = Value
        End Set
    End Property

    Friend Property IsFinished() As Boolean
        Get
            Return m_blnIsFinished
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsFinished = Value
        End Set
    End Property

    Friend Property IsRunning() As Boolean
        Get
            Return m_blnIsRunning
        End Get
        Set(ByVal Value As Boolean)
            m_blnIsRunning = Value
        End Set
    End Property

    ''' <summary>
    ''' True while a stop by the user or by an error is pending.
    ''' </summary>
    Friend ReadOnly Property StopRequested() As Boolean
        Get
            Return m_blnUserStopRequested OrElse m_blnErrorStopRequested
        End Get
    End Property

    Friend Property UserStopRequested() As Boolean
        Get
            Return m_blnUserStopRequested
        End Get
        Set(ByVal Value As Boolean)
            m_blnUserStopRequested = Value
        End Set
    End Property

    Friend Property ErrorStopRequested() As Boolean
        Get
            Return m_blnErrorStopRequested
        End Get
        Set(ByVal Value As Boolean)
            m_blnErrorStopRequested = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by the client's pause request and cleared by its resume request; the process waits
    ''' between files while it is set.
    ''' </summary>
    Friend Property PauseRequested() As Boolean
        Get
            Return m_blnPauseRequested
        End Get
        Set(ByVal Value As Boolean)
            m_blnPauseRequested = Value
        End Set
    End Property

    Friend ReadOnly Property EstimatedSecondsRemaining() As Long
        Get
            Return m_lngEstimatedSecondsRemaining
        End Get
    End Property

    ''' <summary>
    ''' The share of the bytes read that compression saved, in percent with two decimals: 1,000
    ''' bytes in and 400 out gives 60.00. 0 before anything has been written.
    ''' </summary>
    Friend ReadOnly Property CompressionRatio() As Decimal
        Get
            If m_lngBytesSentToCompressor <= 0 Then Return 0D
            Return Math.Round((1D - CDec(m_lngBytesSpitOutFromCompressor) / CDec(m_lngBytesSentToCompressor)) * 100D, 2)
        End Get
    End Property

    ''' <summary>
    ''' The job's name, read once from the jobs table.
    ''' </summary>
    Friend ReadOnly Property JobName() As String
        Get
            If m_strJobName Is Nothing Then
                Dim objJob As New Job
                If objJob.SetByID(m_intJobID) = BaseObj.ReturnValue.Success Then m_strJobName = objJob.Name Else m_strJobName = ""
            End If
            Return m_strJobName
        End Get
    End Property
#End Region

#Region "Stop"
    ''' <summary>
    ''' Stop asked for by the user.
    ''' </summary>
    Friend Overridable Sub StopJob()
        m_blnUserStopRequested = True
        RaiseEvent StopRequestValueChanged(True)
    End Sub

    ''' <summary>
    ''' Stop because of an error; the text is logged here and reported by the derived class.
    ''' </summary>
    Friend Overridable Sub StopJob(ByVal strError As String)
        m_blnErrorStopRequested = True
        g_objLogger.Log("Job stopped because of an error [Job ID = " & m_intJobID.ToString & "] - " & strError, EventLogEntryType.Error)
        RaiseEvent StopRequestValueChanged(True)
    End Sub
#End Region

#Region "Client messages"
    ''' <summary>
    ''' True when the client is connected and shows this job.
    ''' </summary>
    Friend Function DoesIONclientWantMessageForThisJob() As Boolean
        If m_rmsIONclient Is Nothing OrElse Not m_rmsIONclient.Connected Then Return False
        Return String.Equals(m_strCurrentDisplayJob, JobName, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Sends the message to the client when it is connected, on its own thread when blnAsync.
    ''' </summary>
    Friend Sub SendMessageToClientIfPossible(ByVal strMsg As String, Optional ByVal blnAsync As Boolean = True)
        If blnAsync Then
            Dim t As New Thread(New ParameterizedThreadStart(AddressOf SendMessageToClient))
            t.IsBackground = True
            t.Start(strMsg)
        Else
            SendMessageToClient(strMsg)
        End If
    End Sub

    Private Sub SendMessageToClient(ByVal objData As Object)
        Try
            Dim rmsClient As RemoteStation = m_rmsIONclient
            If rmsClient IsNot Nothing AndAlso rmsClient.Connected Then rmsClient.SendMessage(CStr(objData))
        Catch ex As Exception
            g_objLogger.Log(ex, "Error sending message to client")
        End Try
    End Sub
#End Region

#Region "Progress"
    ''' <summary>
    ''' Seconds left at the rate so far: 250 of 1,000 bytes in 10 s leaves 30 s. 0 until something
    ''' has been processed.
    ''' </summary>
    Friend Function EstimateProcessTimeRemaining(ByVal lngTotalBytes As Long, ByVal lngProcessedBytes As Long, ByVal lngSecondsElapsed As Long) As Long
        If lngSecondsElapsed <= 0 OrElse lngProcessedBytes <= 0 Then Return 0
        Dim dblRate As Double = lngProcessedBytes / lngSecondsElapsed
        Dim lngRemaining As Long = lngTotalBytes - lngProcessedBytes
        If lngRemaining <= 0 Then Return 0
        Return CLng(lngRemaining / dblRate)
    End Function
#End Region

#Region "Commands and power"
    Friend Sub RunPreCommands(ByVal intJobID As Integer)
        RunCommands(intJobID, JobCommands.JobCommandTypes.Pre)
    End Sub

    Friend Sub RunPostCommands(ByVal intJobID As Integer)
        RunCommands(intJobID, JobCommands.JobCommandTypes.Post)
    End Sub

    ''' <summary>
    ''' Runs the job's commands of one type in order, each in its working folder, waiting for it
    ''' up to its timeout in seconds (no timeout stored means wait until it ends). A command that
    ''' fails or times out is logged and the job goes on.
    ''' </summary>
    Private Sub RunCommands(ByVal intJobID As Integer, ByVal enmType As JobCommands.JobCommandTypes)
        Dim objCommands As New JobCommands
        If objCommands.SetByJobID(intJobID) <> BaseObj.ReturnValue.Success Then Return
        For i As Integer = 0 To objCommands.Count - 1
            objCommands.CurrentRowPosition = i
            If objCommands.Type <> enmType Then Continue For
            Dim strCommand As String = objCommands.Command
            Try
                Dim psi As New ProcessStartInfo(strCommand, objCommands.Arguments)
                psi.UseShellExecute = False
                psi.WindowStyle = ProcessWindowStyle.Hidden
                If objCommands.WorkingPath <> "" Then psi.WorkingDirectory = objCommands.WorkingPath
                g_objLogger.Log("Running " & enmType.ToString & " command [" & strCommand & " " & objCommands.Arguments & "]", EventLogEntryType.Information)
                Using objProcess As Process = Process.Start(psi)
                    If objCommands.Timeout > 0 Then
                        If Not objProcess.WaitForExit(objCommands.Timeout * 1000) Then
                            g_objLogger.Log("Command timed out after " & objCommands.Timeout.ToString & " seconds [" & strCommand & "]", EventLogEntryType.Warning)
                        End If
                    Else
                        objProcess.WaitForExit()
                    End If
                End Using
            Catch ex As Exception
                g_objLogger.Log(ex, "Error running " & enmType.ToString & " command [" & strCommand & "]")
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Applies the job's power option once it has ended. Suspend and hibernate are asked of the
    ''' client, which does them; the others run the Windows shutdown programs.
    ''' </summary>
    Friend Sub HandlePowerOption(ByVal enmOption As Job.PowerOptions)
        Try
            Select Case enmOption
                Case Job.PowerOptions.None
                Case Job.PowerOptions.Suspend
                    SendMessageToClientIfPossible(MessageTranslator.CreateIONSuspendRequest(), False)
                Case Job.PowerOptions.Hibernate
                    SendMessageToClientIfPossible(MessageTranslator.CreateIONHibernateRequest(), False)
                Case Job.PowerOptions.Logoff
                    Process.Start("shutdown.exe", "/l /f")
                Case Job.PowerOptions.Restart
                    Process.Start("shutdown.exe", "/r /f /t 0")
                Case Job.PowerOptions.Shutdown
                    Process.Start("shutdown.exe", "/s /f /t 0")
                Case Job.PowerOptions.Lock
                    Process.Start("rundll32.exe", "user32.dll,LockWorkStation")
            End Select
        Catch ex As Exception
            g_objLogger.Log(ex, "Error applying power option [" & enmOption.ToString & "]")
        End Try
    End Sub
#End Region

#Region "Gathering files"
    ''' <summary>
    ''' Lists every file of the job's included paths (folders with their subfolders when the row
    ''' says so; "System State" as it stands), without the files the job's or the global exclude
    ''' rules match, nor ION's own record and index files when blnSkipIONFiles. Each file listed
    ''' raises FileRetrievedForProcessingInBase; each file left out raises it and then
    ''' FileSkippedInBase (SkippedWithPurpose), so the index keeps it as skipped on purpose. A path
    ''' that does not exist raises both, FileSkippedInBase as an error. Folders are counted in
    ''' intDirectoryCount and the listed sizes summed in lngTotalSize.
    ''' </summary>
    Friend Function GetAllFilesToBeProcessed(ByVal intJobID As Integer, ByVal objFiles As JobFiles, ByVal blnSkipIONFiles As Boolean, ByRef intDirectoryCount As Integer, ByRef lngTotalSize As Long) As ArrayList
        Dim lstFiles As New ArrayList
        Dim htSeen As New Hashtable(StringComparer.OrdinalIgnoreCase)
        Dim lstRules As ArrayList = GetExcludeRules(intJobID)

        If objFiles Is Nothing Then Return lstFiles
        For i As Integer = 0 To objFiles.Count - 1
            objFiles.CurrentRowPosition = i
            If objFiles.Status <> JobFiles.JobFileStatus.Included Then Continue For
            Dim strPath As String = objFiles.Path

            If strPath.ToLower = "system state" Then
                If Not htSeen.ContainsKey(strPath) Then
                    htSeen.Add(strPath, Nothing)
                    lstFiles.Add(strPath)
                    RaiseEvent FileRetrievedForProcessingInBase(strPath, 0)
                End If
            ElseIf File.Exists(strPath) Then
                AddFile(strPath, lstRules, blnSkipIONFiles, htSeen, lstFiles, lngTotalSize)
            ElseIf Directory.Exists(strPath) Then
                AddFolder(strPath, objFiles.IncludeSubFolders, lstRules, blnSkipIONFiles, htSeen, lstFiles, intDirectoryCount, lngTotalSize)
            Else
                ' The missing path gets its own index row, which the skip then marks.
                RaiseEvent FileRetrievedForProcessingInBase(strPath, 0)
                RaiseEvent FileSkippedInBase(strPath, 0, "", Date.Now, m_strSOURCE_FILE_NOT_FOUND, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
            End If
            If StopRequested Then Exit For
        Next
        Return lstFiles
    End Function

    Private Sub AddFolder(ByVal strFolder As String, ByVal blnSubFolders As Boolean, ByVal lstRules As ArrayList, ByVal blnSkipIONFiles As Boolean, ByVal htSeen As Hashtable, ByVal lstFiles As ArrayList, ByRef intDirectoryCount As Integer, ByRef lngTotalSize As Long)
        intDirectoryCount += 1
        Dim strFiles As String() = {}
        Dim strFolders As String() = {}
        Try
            strFiles = Directory.GetFiles(strFolder)
            If blnSubFolders Then strFolders = Directory.GetDirectories(strFolder)
        Catch ex As Exception
            ' An unreadable folder is reported once, in a row of its own, and its contents are left out.
            RaiseEvent FileRetrievedForProcessingInBase(strFolder, 0)
            RaiseEvent FileSkippedInBase(strFolder, 0, "", Date.Now, ex.Message, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
            Return
        End Try
        Array.Sort(strFiles, StringComparer.OrdinalIgnoreCase)
        Array.Sort(strFolders, StringComparer.OrdinalIgnoreCase)
        For Each strFile As String In strFiles
            If StopRequested Then Return
            AddFile(strFile, lstRules, blnSkipIONFiles, htSeen, lstFiles, lngTotalSize)
        Next
        For Each strSubFolder As String In strFolders
            If StopRequested Then Return
            ' Excluded folders are left out with everything under them.
            If IsExcluded(Path.GetFileName(strSubFolder), lstRules) Then Continue For
            AddFolder(strSubFolder, True, lstRules, blnSkipIONFiles, htSeen, lstFiles, intDirectoryCount, lngTotalSize)
        Next
    End Sub

    Private Sub AddFile(ByVal strFile As String, ByVal lstRules As ArrayList, ByVal blnSkipIONFiles As Boolean, ByVal htSeen As Hashtable, ByVal lstFiles As ArrayList, ByRef lngTotalSize As Long)
        If htSeen.ContainsKey(strFile) Then Return
        htSeen.Add(strFile, Nothing)
        Dim strName As String = Path.GetFileName(strFile)
        Dim lngSize As Long = GetFileSize(strFile)

        Dim strReason As String = ""
        If blnSkipIONFiles AndAlso Array.IndexOf(m_strION_FILE_NAMES, strName.ToLower) >= 0 Then
            strReason = m_strION_FILE
        ElseIf IsExcluded(strName, lstRules) Then
            strReason = m_strEXCLUDED_BY_RULE
        End If

        RaiseEvent FileRetrievedForProcessingInBase(strFile, lngSize)
        If strReason = "" Then
            lstFiles.Add(strFile)
            lngTotalSize += lngSize
        Else
            RaiseEvent FileSkippedInBase(strFile, lngSize, "", Date.Now, strReason, BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose)
        End If
    End Sub

    ''' <summary>
    ''' The job's exclude rules followed by the global ones, each as {rule number, lower-case value}.
    ''' </summary>
    Private Shared Function GetExcludeRules(ByVal intJobID As Integer) As ArrayList
        Dim lstRules As New ArrayList
        Dim objJobRules As New JobExcludeRules
        If objJobRules.SetByJobID(intJobID) = BaseObj.ReturnValue.Success Then
            For i As Integer = 0 To objJobRules.Count - 1
                objJobRules.CurrentRowPosition = i
                lstRules.Add(New Object() {CInt(objJobRules.Rule), objJobRules.Value.ToLower})
            Next
        End If
        Dim objGlobalRules As New GlobalExcludeRules
        If objGlobalRules.SetToAll() = BaseObj.ReturnValue.Success Then
            For i As Integer = 0 To objGlobalRules.Count - 1
                objGlobalRules.CurrentRowPosition = i
                lstRules.Add(New Object() {CInt(objGlobalRules.Rule), objGlobalRules.Value.ToLower})
            Next
        End If
        Return lstRules
    End Function

    ''' <summary>
    ''' Matches a file or folder name (not its path), ignoring case, as the client's rule test
    ''' does: Equals, StartsWith, EndsWith, Contains, DoesntContain (the same numbers in both rule
    ''' tables).
    ''' </summary>
    Private Shared Function IsExcluded(ByVal strName As String, ByVal lstRules As ArrayList) As Boolean
        Dim strLower As String = strName.ToLower
        For Each objRule As Object() In lstRules
            Dim strValue As String = CStr(objRule(1))
            Select Case CType(CInt(objRule(0)), JobExcludeRules.JobFilterRules)
                Case JobExcludeRules.JobFilterRules.Equals
                    If strLower = strValue Then Return True
                Case JobExcludeRules.JobFilterRules.StartsWith
                    If strLower.StartsWith(strValue) Then Return True
                Case JobExcludeRules.JobFilterRules.EndsWith
                    If strLower.EndsWith(strValue) Then Return True
                Case JobExcludeRules.JobFilterRules.Contains
                    If strLower.Contains(strValue) Then Return True
                Case JobExcludeRules.JobFilterRules.DoesntContain
                    If Not strLower.Contains(strValue) Then Return True
            End Select
        Next
        Return False
    End Function
#End Region

#Region "Paths"
    Friend Function GetBackupRecordPath(ByVal strOperationFolder As String) As String
        Return Formatter.AppendDirectorySeparatorIfNecessary(strOperationFolder) & "BackupRecord.xml"
    End Function

    Friend Function GetFileIndexPath(ByVal strOperationFolder As String) As String
        Return Formatter.AppendDirectorySeparatorIfNecessary(strOperationFolder) & "FileIndex.xml"
    End Function

    Friend Function GetDatabaseIndexPath(ByVal strOperationFolder As String) As String
        Return Formatter.AppendDirectorySeparatorIfNecessary(strOperationFolder) & "DatabaseIndex.xml"
    End Function

    Friend Function GetExchangeIndexPath(ByVal strOperationFolder As String) As String
        Return Formatter.AppendDirectorySeparatorIfNecessary(strOperationFolder) & "ExchangeIndex.xml"
    End Function

    ''' <summary>
    ''' Where a source file is copied inside the operation folder: its path below a folder named
    ''' after its drive, as the receiving side lays files out. Operation D:\B\Op\ and source
    ''' C:\Data\a.txt give D:\B\Op\C\Data\a.txt (a.txt.zip for zip output). A path without a drive
    ''' letter (/home/a.txt) keeps its path below the operation folder.
    ''' </summary>
    Friend Function GetDestinationPath(ByVal strDestination As String, ByVal strSource As String, ByVal enmType As MessageTranslator.OutputFileTypes) As String
        Dim strPath As String = Formatter.AppendDirectorySeparatorIfNecessary(strDestination) & GetPathBelowRoot(strSource)
        If enmType = MessageTranslator.OutputFileTypes.Zip Then strPath &= ".zip"
        Return strPath
    End Function

    ''' <summary>
    ''' Outlook stores go into an "Outlook" folder of the operation folder under their own file
    ''' name: D:\B\Op\ and C:\Mail\box.pst give D:\B\Op\Outlook\box.pst (box.pst.zip for zip).
    ''' </summary>
    Friend Function GetOutlookDestinationPath(ByVal strDestination As String, ByVal strSource As String, ByVal enmType As MessageTranslator.OutputFileTypes) As String
        Dim strPath As String = Formatter.AppendDirectorySeparatorIfNecessary(strDestination) & "Outlook" & Path.DirectorySeparatorChar & Path.GetFileName(strSource)
        If enmType = MessageTranslator.OutputFileTypes.Zip Then strPath &= ".zip"
        Return strPath
    End Function

    ''' <summary>
    ''' C:\Data\a.txt gives C\Data\a.txt; \\server\share\a.txt gives server\share\a.txt;
    ''' /home/a.txt gives home/a.txt.
    ''' </summary>
    Private Shared Function GetPathBelowRoot(ByVal strSource As String) As String
        If strSource.Length >= 2 AndAlso strSource.Chars(1) = ":"c AndAlso Char.IsLetter(strSource.Chars(0)) Then
            Return strSource.Substring(0, 1) & strSource.Substring(2)
        End If
        Return strSource.TrimStart("\"c, "/"c)
    End Function
#End Region

#Region "Shared helpers"
    ''' <summary>
    ''' The size of a file in bytes, or 0 when it does not exist or cannot be read.
    ''' </summary>
    Friend Shared Function GetFileSize(ByVal strPath As String) As Long
        Try
            If strPath IsNot Nothing AndAlso strPath <> "" AndAlso File.Exists(strPath) Then Return New FileInfo(strPath).Length
        Catch ex As Exception
            'Unreadable counts as empty
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Up to intChunk bytes of the file from lngSeek on; fewer at its end, none past it.
    ''' </summary>
    Friend Shared Function GetChunkFromFile(ByVal strPath As String, ByVal lngSeek As Long, ByVal intChunk As Integer) As Byte()
        Using fs As New FileStream(strPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim lngLeft As Long = Math.Max(0L, fs.Length - lngSeek)
            Dim bytChunk(CInt(Math.Min(CLng(intChunk), lngLeft)) - 1) As Byte
            fs.Seek(lngSeek, SeekOrigin.Begin)
            Dim intRead As Integer = 0
            While intRead < bytChunk.Length
                Dim intThisTime As Integer = fs.Read(bytChunk, intRead, bytChunk.Length - intRead)
                If intThisTime = 0 Then Exit While
                intRead += intThisTime
            End While
            If intRead < bytChunk.Length Then ReDim Preserve bytChunk(intRead - 1)
            Return bytChunk
        End Using
    End Function

    ''' <summary>
    ''' A path that is taken gets " (2)", " (3)" … before its extension until it is free:
    ''' C:\b\a.txt gives C:\b\a (2).txt when a.txt exists. A folder path keeps its whole name and
    ''' its closing separator: C:\t\Daily\ gives C:\t\Daily (2)\.
    ''' </summary>
    Friend Shared Function AdjustNameToBeUniqueIfPathAlreadyExists(ByVal strPath As String) As String
        If Not File.Exists(strPath) AndAlso Not Directory.Exists(strPath) Then Return strPath
        Dim strEnd As String = ""
        If strPath.EndsWith("\") OrElse strPath.EndsWith("/") Then
            strEnd = strPath.Substring(strPath.Length - 1)
            strPath = strPath.Substring(0, strPath.Length - 1)
        End If
        Dim strFolder As String = Path.GetDirectoryName(strPath)
        Dim strName As String = Path.GetFileName(strPath)
        Dim strExtension As String = ""
        If Not Directory.Exists(strPath) Then
            strName = Path.GetFileNameWithoutExtension(strPath)
            strExtension = Path.GetExtension(strPath)
        End If
        Dim intNumber As Integer = 2
        Dim strCandidate As String
        Do
            strCandidate = Path.Combine(strFolder, strName & " (" & intNumber.ToString & ")" & strExtension)
            intNumber += 1
        Loop While File.Exists(strCandidate) OrElse Directory.Exists(strCandidate)
        Return strCandidate & strEnd
    End Function

    ''' <summary>
    ''' Orders record files (BackupRecord.xml or ReceiveRecord.xml paths) oldest first by the start
    ''' time the record holds, or by the file's write time when it holds none.
    ''' </summary>
    Friend Shared Function OrderOperationFilesByDate(ByVal lstFiles As ArrayList) As ArrayList
        Dim lstDated As New List(Of KeyValuePair(Of Date, String))
        For Each objFile As Object In lstFiles
            Dim strFile As String = objFile.ToString
            lstDated.Add(New KeyValuePair(Of Date, String)(GetOperationDate(strFile), strFile))
        Next
        lstDated.Sort(Function(a, b) a.Key.CompareTo(b.Key))
        Dim lstOrdered As New ArrayList
        For Each kvp As KeyValuePair(Of Date, String) In lstDated
            lstOrdered.Add(kvp.Value)
        Next
        Return lstOrdered
    End Function

    Private Shared Function GetOperationDate(ByVal strFile As String) As Date
        Try
            Dim ds As New DataSet
            ds.ReadXml(strFile)
            If ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                For Each strColumn As String In New String() {"bp_start", "ro_start"}
                    If ds.Tables(0).Columns.Contains(strColumn) AndAlso Not ds.Tables(0).Rows(0).IsNull(strColumn) Then
                        Return CDate(ds.Tables(0).Rows(0)(strColumn))
                    End If
                Next
            End If
        Catch ex As Exception
            'Fall back to the file's own time
        End Try
        Return File.GetLastWriteTime(strFile)
    End Function

    ''' <summary>
    ''' Keeps a path within 255 characters by shortening the file name, keeping its extension and
    ''' adding a number from the source path's hash so names stay apart. strBase is the folder the
    ''' path sits in, which is never shortened.
    ''' </summary>
    Friend Shared Function ShrinkFileNameIfGreaterThan255Characters(ByVal strBase As String, ByVal strSource As String, ByVal strPath As String) As String
        Const intMAX As Integer = 255
        If strPath.Length <= intMAX Then Return strPath
        Dim strFolder As String = Path.GetDirectoryName(strPath)
        Dim strExtension As String = Path.GetExtension(strPath)
        Dim strName As String = Path.GetFileNameWithoutExtension(strPath)
        Dim strKey As String = If(strSource = "", strPath, strSource)
        Dim strTag As String = "~" & (strKey.GetHashCode() And &H7FFFFFFF).ToString("X8")
        Dim intRoom As Integer = intMAX - strFolder.Length - 1 - strExtension.Length - strTag.Length
        If intRoom < 1 Then
            ' The folder alone is too long: the file goes straight into the base folder.
            strFolder = strBase.TrimEnd("\"c, "/"c)
            intRoom = Math.Max(1, intMAX - strFolder.Length - 1 - strExtension.Length - strTag.Length)
        End If
        If strName.Length > intRoom Then strName = strName.Substring(0, intRoom)
        Return strFolder & Path.DirectorySeparatorChar & strName & strTag & strExtension
    End Function
#End Region

End Class
End Namespace
