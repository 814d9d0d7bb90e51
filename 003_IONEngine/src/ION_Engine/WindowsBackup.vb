Imports System.IO
Imports Microsoft

Namespace ION_Engine
''' <summary>
''' Runs ntbackup for the system state. The newest log timestamp is compared before and after the
''' run to decide whether this run produced a log.
''' </summary>
Public Class WindowsBackup
    ''' <summary>
    ''' Backs up the Windows System State to the given destination
    ''' </summary>
    ''' <param name="strDestination">The place to store the backup</param>
    ''' <returns>String containggin the backup log</returns>
    ''' <remarks>OS-Specific routine</remarks>
    Public Shared Function BackupSystemState(ByVal strDestination As String, ByVal blnVerify As Boolean) As String
        'store the last modified date of the most recent ntbackup.log
        'in the %temp% directory
        '------------------------------------------------------------
        Dim dtmLastRun As System.DateTime = GetLastModifiedDateofMostRecentNtBackupLogFile()
        'Get the command line options required to run the ntbackup job
        '------------------------------------------------------------
        'ntbackup backup systemstate /F "systemstate.bkf" /D "Backup of my system state" /V:NO /L:s
        'this is what we'll be using...
        'ntbackup backup systemstate /F "systemstate.bkf" /D "Backup of my system state" /L:s
        'load the string with the arguments for ntbackup.exe
        Dim strArgs As String
        Dim strWorkingDir As String = ""
        ' The working directory is set only on Vista, to a "System State" folder under the
        ' application directory. That folder is not created here.
        If My.Computer.Info.OSFullName.ToLower.Contains("vista") Then
            'Get the current path of this application (this is not the launching process)
            '----------------------------------------------------------------------------
            strWorkingDir = My.Application.Info.DirectoryPath
            'Ensure a trailing backslash on the end
            '--------------------------------------
            strWorkingDir = Formatter.AppendDirectorySeparatorIfNecessary(strWorkingDir)
            strWorkingDir = strWorkingDir & "System State"
        End If

        If Not Directory.Exists(Path.GetDirectoryName(strDestination)) Then
            Directory.CreateDirectory(Path.GetDirectoryName(strDestination))
        End If
        strArgs = ""


        strArgs = " backup "
        strArgs = strArgs & "systemstate "
        ' Quotes are removed from the destination so it cannot close the quoted /F argument early.
        ' Example: D:\bk\ss.bkf with verify on gives " backup systemstate /F "D:\bk\ss.bkf" /V:YES
        ' /l:s".
        strArgs = strArgs & "/F """ & strDestination.Replace("""", "") & """ "
        If blnVerify = True Then
            strArgs = strArgs & "/V:YES"
        Else
            strArgs = strArgs & "/V:NO"
        End If
        strArgs = strArgs & " /l:s"

        'Create the startup info settings
        '--------------------------------
        Dim psi As New ProcessStartInfo
        With psi
            .Arguments = strArgs
            .FileName = "ntbackup.exe"
            If strWorkingDir <> "" Then .WorkingDirectory = strWorkingDir
            .WindowStyle = ProcessWindowStyle.Hidden
        End With
        g_objLogger.Log("System state backup beginning.  Args = [" & strArgs & "]", Logger.EventCategory.Backup, Logger.EventID.SystemStateBackup, EventLogEntryType.Information)
        psi.UseShellExecute = False
        ' WaitForExit has no timeout, so this call blocks for the whole backup. Success is not
        ' read from the exit code; it is inferred from the log below.
        Using objProcess As Process = Process.Start(psi)
            objProcess.WaitForExit()
        End Using
        g_objLogger.Log("System state backup completed.", Logger.EventCategory.Backup, Logger.EventID.SystemStateBackup, EventLogEntryType.Information)
        'Get the latest log file
        '-----------------------
        Dim dtmNow As System.DateTime = GetLastModifiedDateofMostRecentNtBackupLogFile()
        ' Year 1900 is the value the timestamp helper returns when there is no log folder or no
        ' log file. A zero-second difference from the earlier timestamp means the newest log is
        ' unchanged, so this run wrote none.
        If dtmNow.Year = 1900 Then
            'No log file was found for the latest file
            '-----------------------------------------
            Return "Cannot find backup log for System State"
        ElseIf dtmLastRun.Year = 1900 Then
            'No previous runs found for this server.  Safe to take file
            '----------------------------------------------------------
            Return FindAndReadMostRecentNtBackupLogFile(False)
        ElseIf DateDiff(DateInterval.Second, dtmLastRun, dtmNow) = 0 Then
            'No new log files were found
            '---------------------------
            Return "Cannot find backup log for System State"
        Else
            'Everything checks out.  Read the log file (Dont delete it)
            '----------------------------------------------------------
            Return FindAndReadMostRecentNtBackupLogFile(False)
        End If
    End Function
    ''' <summary>
    ''' Finds, reads, and deletes (optional) the most recently created NT Backup
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function FindAndReadMostRecentNtBackupLogFile(ByVal blnDelete As Boolean) As String
        'This is where NTBackup log files are stored
        '-------------------------------------------
        Dim strPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        'Ensure trailing "\"
        '-------------------
        strPath = Formatter.AppendDirectorySeparatorIfNecessary(strPath)
        ' LocalApplicationData is per user, so the folder scanned depends on the account running
        ' this code.
        strPath = strPath & "Microsoft\Windows NT\NTbackup\Data\"
        'Ensure the directory exists before we scan it
        '---------------------------------------------
        If Not Directory.Exists(strPath) Then
            ' Returns "" both when the folder is missing and when it holds no .log files.
            Return ""
        End If
        'Get a listing of all LOG files
        '------------------------------
        Dim arrFiles As String() = Directory.GetFiles(strPath, "*.log", SearchOption.TopDirectoryOnly)
        Dim strFile As String
        Dim strLatest As String = ""
        Dim dtmLastModifiedDateAndTime As DateTime = New DateTime(599266080000000000) 'We use a unique number to indicate empty

        For Each strFile In arrFiles
            ' The strict comparison keeps the first file listed when several share the newest
            ' timestamp.
            If File.GetLastWriteTime(strFile) > dtmLastModifiedDateAndTime Then
                dtmLastModifiedDateAndTime = File.GetLastWriteTime(strFile)
                strLatest = strFile
            End If
        Next
        'OK, we grabbed the most recent file.
        '------------------------------------
        If strLatest <> "" Then
            Dim strLogContents As String = File.ReadAllText(strLatest)
            ' BackupSystemState passes False, so logs stay and the next run still has a baseline
            ' timestamp to compare against.
            If blnDelete = True Then File.Delete(strLatest)
            Return strLogContents
        Else
            Return ""
        End If
    End Function
    Friend Shared Function GetLastModifiedDateofMostRecentNtBackupLogFile() As System.DateTime
        'This is where NTBackup log files are stored
        '-------------------------------------------
        Dim strPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        'Ensure trailing "\"
        '-------------------
        strPath = Formatter.AppendDirectorySeparatorIfNecessary(strPath)
        strPath = strPath & "Microsoft\Windows NT\NTbackup\Data\"
        'Ensure the directory exists before we scan it
        '---------------------------------------------
        If Not Directory.Exists(strPath) Then
            ' This is the same 1900 value as the no-file case below. Callers test only its Year.
            Return New Date(1900, 1, 1)
        End If
        'Get a listing of all LOG files
        '------------------------------
        Dim arrFiles As String() = Directory.GetFiles(strPath, "*.log", SearchOption.TopDirectoryOnly)
        Dim strFile As String
        Dim strLatest As String = ""
        Dim dtmLastModifiedDateAndTime As DateTime = New DateTime(599266080000000000) 'We use a unique number to indicate empty

        For Each strFile In arrFiles
            If File.GetLastWriteTime(strFile) > dtmLastModifiedDateAndTime Then
                dtmLastModifiedDateAndTime = File.GetLastWriteTime(strFile)
                strLatest = strFile
            End If
        Next
        'OK, we grabbed the most recent file.
        '------------------------------------
        If strLatest <> "" Then
            Return dtmLastModifiedDateAndTime
        Else
            Return New Date(1900, 1, 1)
        End If
    End Function
    ''' <summary>
    ''' Checks each %PATH% entry in order and stops at the first folder holding strFileName.
    ''' </summary>
    Friend Shared Function DoesFileExistInPath(ByVal strFileName As String) As Boolean
        'Goal is to find out if a file exists on the %path% environment variable
        'Get the %path% environment variable
        '-----------------------------------
        Dim strPaths As String() = Split(System.Environment.GetEnvironmentVariable("PATH"), Path.PathSeparator)
        Dim strPath As String
        For Each strPath In strPaths
            ' An empty entry, such as one left by a trailing ";", stays empty, so the check falls
            ' back to strFileName relative to the current directory.
            strPath = Formatter.AppendDirectorySeparatorIfNecessary(strPath)
            If File.Exists(strPath & strFileName) Then
                Return True
            End If
        Next
        Return False
    End Function
End Class
End Namespace
