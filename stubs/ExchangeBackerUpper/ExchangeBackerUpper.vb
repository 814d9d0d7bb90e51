' Stand-in for the Exchange backup helper of the engine: it read the storage groups of a
' Microsoft Exchange Server and backed them up through the Windows backup program ntbackup.exe.
' Exchange can't be had here. Like the SQL-DMO stand-in, this library knows only the servers and
' storage groups named in its own setting, the text file ExchangeBackerUpper.txt beside it, one
' "server<TAB>storage group" a line. A server not listed there, or no file, is not found
' (GetStorageGroupData gives Nothing, which the engine reports as "Could not connect to Exchange
' server"). The backup itself is done as on Windows: a BKS selection file names the storage groups,
' ntbackup.exe (stubs/ntbackup here) is run on it and its log is returned. Where ntbackup.exe is not
' on the PATH the log says that the operation did not successfully complete, which the engine
' records as an error. Only the members the engine calls exist.
Imports System.Collections.Generic
Imports System.Data
Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Text

Public Class ExchangeBackerUpper

    Private Const m_strNTBACKUP As String = "ntbackup.exe"

    ''' <summary>
    ''' The storage groups of the named Exchange server (an ExchangeServer of the engine), or
    ''' Nothing when the server cannot be reached: when the setting file lists no group for it.
    ''' </summary>
    Public Shared Function GetStorageGroupData(ByVal strServer As String) As Object
        Dim strSetting As String = Path.Combine(Path.GetDirectoryName(GetType(ExchangeBackerUpper).Assembly.Location), "ExchangeBackerUpper.txt")
        If Not File.Exists(strSetting) Then Return Nothing
        Dim lstGroups As New List(Of String)
        For Each strLine As String In File.ReadAllLines(strSetting)
            Dim strFields As String() = strLine.Split(ControlChars.Tab)
            If strFields.Length >= 2 AndAlso strFields(0).Trim.Equals(strServer, StringComparison.OrdinalIgnoreCase) AndAlso strFields(1).Trim <> "" Then
                lstGroups.Add(strFields(1).Trim)
            End If
        Next
        If lstGroups.Count = 0 Then Return Nothing

        ' The engine's object model (SelreLin in ION_Engine) references this library, so it is
        ' reached by name; its collection takes a group through a Friend method.
        Dim typGroup As Type = Type.GetType("SelreLin.StorageGroup, ION_Engine", True)
        Dim objServer As Object = Activator.CreateInstance(Type.GetType("SelreLin.ExchangeServer, ION_Engine", True))
        objServer.ServerName = strServer
        Dim objGroups As Object = objServer.StorageGroups
        Dim mthAdd As MethodInfo = objGroups.GetType().GetMethod("Add", BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, New Type() {typGroup}, Nothing)
        For Each strGroup As String In lstGroups
            Dim objGroup As Object = Activator.CreateInstance(typGroup, strGroup)
            objGroup.ExchangeServerParent = objServer
            mthAdd.Invoke(objGroups, New Object() {objGroup})
        Next
        Return objServer
    End Function

    ''' <summary>
    ''' Writes an ntbackup selection (BKS) file naming every storage group of the Exchange index
    ''' (an index with a public Rows collection whose rows have ServerName and StorageGroup) as
    ''' "JET server\Microsoft Information Store\group\", and returns its path, or "" on failure.
    ''' </summary>
    Public Shared Function CreateBKSFile(ByVal objExchangeIndex As Object) As String
        Try
            Dim colRows As DataRowCollection = CType(objExchangeIndex.Rows, DataRowCollection)
            If colRows.Count = 0 Then Return ""
            Dim sb As New StringBuilder
            For Each row As DataRow In colRows
                sb.Append("JET " & row("ServerName").ToString & "\Microsoft Information Store\" & row("StorageGroup").ToString & "\" & vbCrLf)
            Next
            Dim strPath As String = Path.Combine(Path.GetTempPath(), "ION Exchange " & Guid.NewGuid.ToString("N") & ".bks")
            ' ntbackup reads selection files as Unicode.
            File.WriteAllText(strPath, sb.ToString, Encoding.Unicode)
            Return strPath
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Runs "ntbackup backup @bks /J job /D description /F destination\Exchange.bkf" and returns
    ''' the text of the log it wrote.
    ''' </summary>
    Public Shared Function RunBackup(ByVal strBKSPath As String, ByVal strJobName As String, ByVal strDescription As String, ByVal strDestination As String) As String
        Dim strNtBackup As String = FindInPath(m_strNTBACKUP)
        If strNtBackup = "" Then
            Return m_strNTBACKUP & " cannot be found on this station. The operation did not successfully complete."
        End If

        If Not strDestination.EndsWith("\") AndAlso Not strDestination.EndsWith("/") Then strDestination &= "\"
        Dim strArgs As String = "backup ""@" & strBKSPath.Replace("""", "") & """ /J """ & strJobName.Replace("""", "") & """ /D """ & _
            strDescription.Replace("""", "") & """ /F """ & (strDestination & "Exchange.bkf").Replace("""", "") & """ /L:s"
        ' ntbackup's log folder, spelt as the engine's WindowsBackup spells it: here the case of a name counts.
        Dim strLogFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "Microsoft\Windows NT\NTbackup\Data")
        Dim dteBefore As Date = NewestLogTime(strLogFolder)

        Dim psi As New ProcessStartInfo(strNtBackup, strArgs)
        psi.UseShellExecute = False
        psi.WindowStyle = ProcessWindowStyle.Hidden
        Using objProcess As Process = Process.Start(psi)
            objProcess.WaitForExit()
        End Using

        ' The run wrote a log only when the newest log is newer than before.
        Dim strLog As String = NewestLog(strLogFolder)
        If strLog = "" OrElse File.GetLastWriteTime(strLog) <= dteBefore Then
            Return "Cannot find backup log for Exchange. The operation did not successfully complete."
        End If
        Return File.ReadAllText(strLog)
    End Function

    Private Shared Function FindInPath(ByVal strFileName As String) As String
        For Each strFolder As String In (If(Environment.GetEnvironmentVariable("PATH"), "")).Split(Path.PathSeparator)
            If strFolder = "" Then Continue For
            Dim strCandidate As String = Path.Combine(strFolder, strFileName)
            If File.Exists(strCandidate) Then Return strCandidate
        Next
        Return ""
    End Function

    Private Shared Function NewestLog(ByVal strFolder As String) As String
        If Not Directory.Exists(strFolder) Then Return ""
        Dim strNewest As String = ""
        For Each strFile As String In Directory.GetFiles(strFolder, "*.log")
            If strNewest = "" OrElse File.GetLastWriteTime(strFile) > File.GetLastWriteTime(strNewest) Then strNewest = strFile
        Next
        Return strNewest
    End Function

    Private Shared Function NewestLogTime(ByVal strFolder As String) As Date
        Dim strLog As String = NewestLog(strFolder)
        If strLog = "" Then Return Date.MinValue
        Return File.GetLastWriteTime(strLog)
    End Function

End Class
