' Stand-in for ntbackup.exe, the Windows backup program that the engine runs to back up the System
' State (WindowsBackup.BackupSystemState) and Exchange storage groups (ExchangeBackerUpper.RunBackup).
' Windows' backup program can't be had here. This one takes the command lines those callers build:
'     ntbackup backup systemstate /F "file.bkf" /V:YES|NO /L:s
'     ntbackup backup "@selection.bks" /J "job" /D "description" /F "file.bkf" /L:s
' It writes the .bkf named by /F as plain text (what was selected: the System State of this machine,
' or the lines of the selection file), and a log in ntbackup's log folder under the user's local
' application data (Microsoft\Windows NT\NTbackup\Data, backup01.log to backup10.log, the oldest
' one reused), where its callers read the newest log. A run that fails says in its log that the
' operation did not successfully complete, and ends with exit code 1.
Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Public Module NtBackup

    Private Const m_strFAILED As String = "The operation did not successfully complete."
    Private Const m_intLOG_FILES As Integer = 10

    Public Function Main(ByVal aryArgs As String()) As Integer
        Dim sbLog As New StringBuilder
        sbLog.AppendLine("Backup started on " & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & ".")
        Dim blnSuccess As Boolean = False
        Try
            blnSuccess = RunBackup(aryArgs, sbLog)
        Catch ex As Exception
            sbLog.AppendLine(ex.Message)
        End Try
        If blnSuccess Then
            sbLog.AppendLine("Backup completed on " & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & ".")
        Else
            sbLog.AppendLine(m_strFAILED)
        End If
        WriteLog(sbLog.ToString)
        Return If(blnSuccess, 0, 1)
    End Function

    ''' <summary>Reads the command line, writes the .bkf and notes in the log what was done.</summary>
    Private Function RunBackup(ByVal aryArgs As String(), ByVal sbLog As StringBuilder) As Boolean
        If aryArgs.Length < 2 OrElse Not aryArgs(0).Equals("backup", StringComparison.OrdinalIgnoreCase) Then
            sbLog.AppendLine("Usage: ntbackup backup systemstate|@file.bks /F file.bkf [/J job] [/D description] [/V:YES|NO] [/L:s]")
            Return False
        End If
        Dim strSelection As String = aryArgs(1)
        Dim strFile As String = ""
        Dim strJob As String = ""
        Dim strDescription As String = ""
        Dim strVerify As String = "NO"
        Dim i As Integer = 2
        Do While i < aryArgs.Length
            Dim strSwitch As String = aryArgs(i).ToUpperInvariant
            If (strSwitch = "/F" OrElse strSwitch = "/J" OrElse strSwitch = "/D") AndAlso i + 1 < aryArgs.Length Then
                i += 1
                If strSwitch = "/F" Then strFile = ToLocalPath(aryArgs(i))
                If strSwitch = "/J" Then strJob = aryArgs(i)
                If strSwitch = "/D" Then strDescription = aryArgs(i)
            ElseIf strSwitch.StartsWith("/V:") Then
                strVerify = strSwitch.Substring(3)
            End If
            i += 1
        Loop
        If strFile = "" Then
            sbLog.AppendLine("No backup file was given (/F).")
            Return False
        End If

        Dim lstSelected As New List(Of String)
        If strSelection.Equals("systemstate", StringComparison.OrdinalIgnoreCase) Then
            lstSelected.Add("System State of " & Environment.MachineName & " (" & Environment.OSVersion.ToString & ")")
        ElseIf strSelection.StartsWith("@") Then
            ' A selection file lists one item a line (ExchangeBackerUpper writes it as Unicode).
            For Each strLine As String In File.ReadAllLines(ToLocalPath(strSelection.Substring(1)))
                If strLine.Trim <> "" Then lstSelected.Add(strLine.Trim)
            Next
        Else
            lstSelected.Add(strSelection)
        End If

        Dim sbBackup As New StringBuilder
        sbBackup.AppendLine("Backup set written " & Date.Now.ToString("yyyy-MM-dd HH:mm:ss"))
        If strJob <> "" Then sbBackup.AppendLine("Job: " & strJob)
        If strDescription <> "" Then sbBackup.AppendLine("Description: " & strDescription)
        sbBackup.AppendLine("Selection:")
        For Each strItem As String In lstSelected
            sbBackup.AppendLine(strItem)
        Next
        Dim strFolder As String = Path.GetDirectoryName(strFile)
        If strFolder <> "" Then Directory.CreateDirectory(strFolder)
        Dim strBackup As String = sbBackup.ToString
        File.WriteAllText(strFile, strBackup)

        sbLog.AppendLine("Backup of " & String.Join(", ", lstSelected) & " to """ & strFile & """.")
        If strVerify = "YES" Then
            If File.ReadAllText(strFile) <> strBackup Then
                sbLog.AppendLine("Verify found the backup file different from what was written.")
                Return False
            End If
            sbLog.AppendLine("Verify completed.")
        End If
        Return True
    End Function

    ''' <summary>A Windows path from the caller's command line, with this system's separators.</summary>
    Private Function ToLocalPath(ByVal strPath As String) As String
        Return strPath.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

    ''' <summary>Writes the log into the first of the ten log files missing, or else the oldest.</summary>
    Private Sub WriteLog(ByVal strText As String)
        Dim strFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Microsoft", "Windows NT", "NTbackup", "Data")
        Directory.CreateDirectory(strFolder)
        Dim strLog As String = ""
        For i As Integer = 1 To m_intLOG_FILES
            Dim strCandidate As String = Path.Combine(strFolder, "backup" & i.ToString("00") & ".log")
            If Not File.Exists(strCandidate) Then
                strLog = strCandidate
                Exit For
            End If
            If strLog = "" OrElse File.GetLastWriteTime(strCandidate) < File.GetLastWriteTime(strLog) Then strLog = strCandidate
        Next
        File.WriteAllText(strLog, strText, Encoding.Unicode)
    End Sub

End Module
