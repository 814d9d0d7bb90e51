Option Strict On
Imports System.BitConverter
Imports System.IO
Imports ION_Engine.StoredStations
Imports ION_Engine.AsperaController
Imports ION_Engine.Media
Imports Dart.PowerTCP.Zip

Namespace ION_Engine
Partial Public Class ION_Engine

#Region "Member Variables"

#End Region

#Region "Methods"

    Private Sub ConnectToTalroTixServer()
        ' The server address, port and both socket buffer sizes come from the global settings, and
        ' the new station replaces TalroTixServer before Connect is called.
        TalroTixServer = LocalStation.CreateRemoteStation(m_objGlobalSettings.ServerIP, m_objGlobalSettings.ServerPort, m_objGlobalSettings.SendBufferSize, m_objGlobalSettings.ReceiveBufferSize)
        TalroTixServer.Connect()

        ' Spins without sleeping until the connection is up, then returns. Once the elapsed
        ' Seconds value passes 15 (about 16 s) it also returns, still unconnected, so callers must
        ' check TalroTixServer.Connected themselves.
        Dim dt As Date = Now()
        Dim ts As New TimeSpan
        While Not TalroTixServer.Connected
            ts = Now.Subtract(dt)
            If ts.Seconds > 15 Then Exit Sub
        End While
    End Sub

    Private Function ConnectToLocalIONClient() As RemoteStation
        Dim objStation As RemoteStation = Nothing

        ' When no client process is found this returns Nothing. Otherwise it returns the station
        ' even if it is still unconnected after the roughly 5 s wait, so callers check Connected
        ' as IsEngineConnectedToIONclient does.
        If IsIONclientRunningOnThisMachine() Then
            objStation = LocalStation.CreateRemoteStation("127.0.0.1", m_objEssentialSettings.ClientPort, m_objGlobalSettings.SendBufferSize, m_objGlobalSettings.ReceiveBufferSize)
            objStation.Connect()

            Dim dt As Date = Now()
            Dim ts As New TimeSpan
            While Not objStation.Connected
                ts = Now.Subtract(dt)
                If ts.Seconds > 4 Then Exit While
            End While
        End If

        Return objStation
    End Function

    Friend Function IsEngineConnectedToIONclient() As Boolean
        ' A client object that exists but has dropped its connection counts as not connected, the
        ' same as having no client object at all.
        If IONClient Is Nothing OrElse Not IONClient.Connected Then
            Return False
        Else
            Return True
        End If
    End Function

    Friend Shared Function IsIONclientRunningOnThisMachine() As Boolean
        Dim pcsProcesses As Process() = GetProgramProcesses("ION_Backup")
        If pcsProcesses.Length > 0 Then Return True

        ' A process literally named ION_Backup.vshost is looked up by name only, without the /proc
        ' command-line fallback.
        pcsProcesses = System.Diagnostics.Process.GetProcessesByName("ION_Backup.vshost")
        If pcsProcesses.Length > 0 Then Return True

        Return False
    End Function

    ''' <summary>
    ''' The processes of one of ION's programs, found by process name. Under Mono every managed
    ''' program is named mono-sgen, so where no process has the name, the processes whose command
    ''' line (/proc/[pid]/cmdline) runs the program's .exe are returned.
    ''' </summary>
    Public Shared Function GetProgramProcesses(ByVal strProgramName As String) As Process()
        ' A match by process name is returned as is. Where no /proc folder exists, as on Windows,
        ' the empty result is returned too, so the command-line scan runs only where /proc is
        ' present.
        Dim pcsProcesses As Process() = System.Diagnostics.Process.GetProcessesByName(strProgramName)
        If pcsProcesses.Length > 0 OrElse Not Directory.Exists("/proc") Then Return pcsProcesses

        Dim lstProcesses As New List(Of Process)
        For Each objProcess As Process In System.Diagnostics.Process.GetProcesses()
            Try
                ' cmdline holds the arguments separated by NUL characters. For example
                ' "mono-sgen", NUL, "ION_Backup.exe", NUL, "/q" matches on its second argument,
                ' because each argument's file name is compared with strProgramName & ".exe",
                ' ignoring case.
                For Each strArgument As String In File.ReadAllText("/proc/" & objProcess.Id.ToString & "/cmdline").Split(ChrW(0))
                    If String.Equals(Path.GetFileName(strArgument), strProgramName & ".exe", StringComparison.OrdinalIgnoreCase) Then
                        lstProcesses.Add(objProcess)
                        Exit For
                    End If
                Next
            Catch ex As Exception
                'the process ended meanwhile
            End Try
        Next

        Return lstProcesses.ToArray
    End Function

    ''' <summary>
    ''' Nothing to purge when the reply collection has not been created yet.
    ''' </summary>
    Private Sub PurgeOldMessagesFromCollection()
        If m_colMessageReplies Is Nothing Then Exit Sub

        ' Walks from the last position down so that removing entry i leaves the positions still to
        ' visit unchanged.
        For i As Integer = m_colMessageReplies.Count - 1 To 0 Step -1
            ' DateDiff in minutes counts minute boundaries crossed, so a reply is dropped once
            ' more than 10 such boundaries separate it from now.
            If DateDiff(DateInterval.Minute, m_colMessageReplies(i).DateReceived, Date.Now) > 10 Then
                m_colMessageReplies.Remove(i)
            End If
        Next
    End Sub

    Private Function WaitForReplyFromRemoteStation(ByVal objRemoteStation As RemoteStation, ByVal enmMessageType As MessageTranslator.EventTypes, ByVal intTimeout As Integer, ByVal intTransmissionID As Integer) As RemoteStation.MessageReply
        Dim dt As Date = Now()
        Dim ts As New TimeSpan

        ' Polls the reply collection in a tight loop for a reply of this type and transmission ID.
        ' intTimeout is in seconds, compared against TotalSeconds, and a timeout returns Nothing,
        ' which callers must test.
        While Not m_colMessageReplies.Contains(enmMessageType, intTransmissionID)
            ts = Now.Subtract(dt)
            If ts.TotalSeconds > intTimeout Then Return Nothing
        End While

        Dim objReply As RemoteStation.MessageReply = m_colMessageReplies(enmMessageType, intTransmissionID)
        m_colMessageReplies.Remove(enmMessageType)

        ' Only IP addresses are compared. A reply from another address throws with this exact
        ' text, which the WaitForReplyFromTalroTixServer overloads match to swap in their own
        ' message.
        If Not objReply.RemoteStation.IPAddress = objRemoteStation.IPAddress Then
            Throw New Exception("Reply received was not from Remote Station")
        End If

        Return objReply
    End Function

    Private Function WaitForReplyFromRemoteStation(ByVal objRemoteStation As RemoteStation, ByVal enmMessageType As MessageTranslator.EventTypes, ByVal intTimeout As Integer) As RemoteStation.MessageReply
        ' Waits for a reply carrying transmission ID 0.
        Return WaitForReplyFromRemoteStation(objRemoteStation, enmMessageType, intTimeout, 0)
    End Function

    Private Function WaitForReplyFromTalroTixServer(ByVal enmMessageType As MessageTranslator.EventTypes) As RemoteStation.MessageReply
        Try
            ' Uses CommTimeout from the essential settings as the wait in seconds.
            Return WaitForReplyFromRemoteStation(TalroTixServer, enmMessageType, m_objEssentialSettings.CommTimeout)
        Catch ex As Exception
            ' The exception is recognised by its message text, so that text must stay identical to
            ' the one thrown in WaitForReplyFromRemoteStation.
            If ex.Message = "Reply received was not from Remote Station" Then
                Throw New Exception("Reply received was not from Main Server")
            Else
                Throw ex
            End If
        End Try
    End Function

    Private Function WaitForReplyFromTalroTixServer(ByVal enmMessageType As MessageTranslator.EventTypes, ByVal intTimeout As Integer) As RemoteStation.MessageReply
        Try
            ' Same as the overload above, with the caller's timeout in seconds instead of
            ' CommTimeout.
            Return WaitForReplyFromRemoteStation(TalroTixServer, enmMessageType, intTimeout)
        Catch ex As Exception
            If ex.Message = "Reply received was not from Remote Station" Then
                Throw New Exception("Reply received was not from Main Server")
            Else
                Throw ex
            End If
        End Try
    End Function


    Private Function WaitForReplyFromTalroTixServer(ByVal enmMessageType As MessageTranslator.EventTypes, ByVal intTimeout As Integer, ByVal intTransmissionID As Integer) As RemoteStation.MessageReply
        Try
            ' Passes the caller's transmission ID, so only a reply to that transmission ends the
            ' wait.
            Return WaitForReplyFromRemoteStation(TalroTixServer, enmMessageType, intTimeout, intTransmissionID)
        Catch ex As Exception
            If ex.Message = "Reply received was not from Remote Station" Then
                Throw New Exception("Reply received was not from Main Server")
            Else
                Throw ex
            End If
        End Try
    End Function

    Private Function IsVersion1Greater(ByVal strVersion1 As String, ByVal strVersion2 As String) As Boolean
        ' An empty string on either side gives False rather than a Version parse. Non-empty
        ' strings that are not valid versions make the Version constructor throw.
        If strVersion1 = "" Or strVersion2 = "" Then Return False

        Dim objVersion1 As New Version(strVersion1)
        Dim objVersion2 As New Version(strVersion2)

        ' Components are compared as numbers, so "2.1.10" is greater than "2.1.9", unlike an
        ' ordinal string comparison.
        If objVersion1.CompareTo(objVersion2) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#Region "Auto Update"

    ''' <summary>
    ''' Retrieve the update directory
    ''' </summary>
    Private Function GetUpdateDirectory() As String
        'String: FilePath - Directory of the ION engine.
        Dim strUpdateDirectory As String = BaseObj.GetCurrentDirectory


        ' With a current directory of C:\ION the result is C:\ION\Updates\. The folder is created
        ' if absent, so later GetFiles calls on it do not fail for a missing folder.
        strUpdateDirectory = Formatter.AppendDirectorySeparatorIfNecessary(strUpdateDirectory)

        strUpdateDirectory = strUpdateDirectory + "Updates\"

        If Not IO.Directory.Exists(strUpdateDirectory) Then
            IO.Directory.CreateDirectory(strUpdateDirectory)
        End If

        g_objLogger.Log("Update directory retrieved - " + strUpdateDirectory, EventLogEntryType.Information)
        Return strUpdateDirectory
    End Function

    ''' <summary>
    ''' Returns the latest version of ION available in IONFiles
    ''' </summary>
    Private Function GetLatestVersionDownloaded() As String

        Dim strLatestVersion As String


        Dim strUpdateDirectory As String = GetUpdateDirectory()
        ' Every file in the Updates folder is considered. A name that is not a version once
        ' brackets and ".zip" are stripped makes the Version parse throw.
        Dim strFiles As String() = Directory.GetFiles(strUpdateDirectory)

        'the directory should only have the last downloaded file
        ' There is a possiblility where there might be more than one zip file downloaded

        strLatestVersion = ""


        For Each strFile As String In strFiles
            ' Files still ending in .part are skipped. A file named "[2.3.1].zip" yields the
            ' version string "2.3.1".
            If Not strFile.ToLower.EndsWith(".part") Then
                strFile = Path.GetFileName(strFile)
                strFile = strFile.Replace("[", "").Replace("]", "").Replace(".zip", "")

                ' The first candidate is taken as is, and each later one replaces it only when
                ' strictly greater.
                If strLatestVersion = "" Then
                    strLatestVersion = strFile
                ElseIf IsVersion1Greater(strFile, strLatestVersion) Then
                    strLatestVersion = strFile
                End If
            End If
        Next


        'If no release is available in IONFiles, guess the version of this module(the assembly of auto-updater)
        If strLatestVersion = "" Then
            strLatestVersion = My.Application.Info.Version.ToString
        Else
            ' If every download is older than the running assembly, the running version is
            ' reported instead.
            Dim vrs As New Version(strLatestVersion)
            If vrs.CompareTo(My.Application.Info.Version) < 0 Then
                strLatestVersion = My.Application.Info.Version.ToString
            End If
        End If


        Return strLatestVersion

    End Function

    ''' <summary>
    ''' Perform the update of ION
    ''' </summary>
    Private Sub ApplyNewVersion()
        ' The order matters. ION_Updater.exe is refreshed from the newest zip before it is
        ' launched, and the engine is stopped before the updater starts.
        g_objLogger.Log("Applying new version...", EventLogEntryType.Information)

        'Update ION_Updater first
        UpdateIONUpdater()


        ' The updater is expected beside the engine assembly, the same folder UpdateIONUpdater
        ' extracts into.
        Dim strUpdaterPath As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location.ToString)
        strUpdaterPath = Formatter.AppendDirectorySeparatorIfNecessary(strUpdaterPath)
        strUpdaterPath = strUpdaterPath & "ION_Updater.exe"

        'Stop Engine
        StopEngine(MessageTranslator.IOClosedByReasons.Server, False)

        If IO.File.Exists(strUpdaterPath) Then

            ' The engine's process ID is the updater's only argument. If reading it fails, an
            ' empty argument is passed.
            Dim IONEngineProcessID As String = ""

            Try
                Dim IONEngineProcess As Process = System.Diagnostics.Process.GetCurrentProcess()
                IONEngineProcessID = IONEngineProcess.Id.ToString()

            Catch ex As Exception
                g_objLogger.Log(ex, "")

            End Try

            ' The engine has already been stopped by this point, whether or not the updater is
            ' found and started.
            Process.Start(strUpdaterPath, IONEngineProcessID)
        Else
            g_objLogger.Log("Cannot find updater!", EventLogEntryType.Error)
        End If
    End Sub

    '''<summary>
    ''' Method to update Auto Update feature (ION_Updater)
    ''' </summary>
    Private Sub UpdateIONUpdater()
        Dim strWriteDirectory As String = GetUpdateDirectory()

        'Replaced zip file directory to Engine file directory
        Dim strReadDirectory As String = strWriteDirectory.Replace("Updates\", "")

        Dim straryFiles As String() = IO.Directory.GetFiles(strWriteDirectory)
        Dim strLatestEngineZipFile As String = ""


        'Latest Engine Zip File is selected based on the conditions posted below
        For Each filePath As String In straryFiles
            ' Candidates are file names containing both brackets and an extension of exactly
            ' ".zip", compared case-sensitively.
            If filePath.Contains("[") And filePath.Contains("]") And IO.Path.GetExtension(filePath) = ".zip" Then
                ' The newest zip is chosen by last write time. DateDiff counts minute boundaries,
                ' so files written within the same minute keep the one seen first.
                If strLatestEngineZipFile = "" Then
                    strLatestEngineZipFile = filePath
                ElseIf DateDiff(DateInterval.Minute, IO.File.GetLastWriteTime(strLatestEngineZipFile), IO.File.GetLastWriteTime(filePath)) > 0 Then
                    strLatestEngineZipFile = filePath
                End If
            End If
        Next

        ' With no matching zip the updater is left untouched.
        If strLatestEngineZipFile = "" Then
            Exit Sub
        Else
            'MethodPart - Use the Zip Archive to unzip and overwrite
            Dim EngineZipArchive As Archive = New Archive
            EngineZipArchive.Open(strLatestEngineZipFile)
            EngineZipArchive.Overwrite = Overwrite.Always
            For i As Integer = 0 To EngineZipArchive.Count - 1
                ''Check for _Newly added file_ which is ION_Updater.exe
                If EngineZipArchive.Item(i).Name.ToLower.Contains("ion_updater.exe") Then
                    g_objLogger.Log("ION is updating the auto-update feature", EventLogEntryType.Information)
                    'extract the contents of ION_Updater.exe folder and overwrite OK
                    EngineZipArchive.Item(i).Unzip(strReadDirectory, False, Overwrite.Always)
                    g_objLogger.Log("Update complete", EventLogEntryType.Information)
                End If
            Next

            'MethodPart - Close the zip instance
            EngineZipArchive.Clear()
        End If
    End Sub

#End Region


    ''' <summary>
    ''' Checks with the main server if a version of ION is available that
    ''' is higher than the one available in IONFiles on this machine
    ''' </summary>
    ''' <param name="strNewVersion"></param>
    Private Function IsUpdateAvailableFromMainServer(ByRef strNewVersion As String) As Boolean
        Dim blnUpdateAvailable As Boolean = False

        ' The server is asked relative to the newest local version, which is never below the
        ' running one, so a download already on disk is not offered again.
        Dim strVersionAskedFor As String = GetLatestVersionDownloaded()
        Dim strMessage As String = MessageTranslator.CreateVersionAvailableRequest(strVersionAskedFor)
        TalroTixServer.SendMessage(strMessage)

        ' A timeout yields Nothing and leaves the result False. A reply from another address
        ' throws, and LastUpdateCheck is then not stamped.
        Dim objReply As RemoteStation.MessageReply = WaitForReplyFromTalroTixServer(MessageTranslator.EventTypes.VersionAvailableReply)

        'does the server have a version that is higher than the one 
        'available on this machine?
        If Not objReply Is Nothing Then
            Dim objVersionReply As MessageTranslator.VersionAvailableReply = MessageTranslator.GetVersionAvailableReply(objReply.Message)
            blnUpdateAvailable = objVersionReply.blnUpdateAvailable


            If blnUpdateAvailable Then
                ' strNewVersion is written only when an update is reported; otherwise the caller's
                ' value is left unchanged.
                strNewVersion = objVersionReply.strVersion
            End If
        End If

        ' Stamped whether or not the server answered in time.
        My.Settings.LastUpdateCheck = DateTime.Now
        Return blnUpdateAvailable
    End Function


    ''' <summary>
    ''' Resends all the messages that the engine has not received a confirmation for - in the last 10 minutes
    ''' </summary>
    Private Function ResendAllConfirmPendingMessages() As Integer
        ' When the server is not connected the function reaches its end without a Return, so
        ' Visual Basic returns 0.
        If TalroTixServer.Connected Then
            Dim objTransmissions As New EventTransmissions
            ' The cutoff is now minus 10 minutes, matched against the send date of ConfirmPending
            ' records.
            Dim dtOldestAllowed As DateTime = DateAdd(DateInterval.Minute, -10, DateTime.Now) 'message can't be older than 10 minutes

            If objTransmissions.SetByStatusAndDateSent(EventTransmissions.TransmissionStatuses.ConfirmPending, dtOldestAllowed) = BaseObj.ReturnValue.Success Then

                Try

                    For i As Integer = 0 To objTransmissions.Count - 1
                        objTransmissions.CurrentRowPosition = i

                        With objTransmissions
                            ' The attempt count is saved before the send, so a send that throws
                            ' still leaves the attempt recorded. The loop then stops, and the
                            ' error is only logged.
                            .Attempts += 1S
                            objTransmissions.Save()
                            ' Each message is resent with its record ID as transmission ID and its
                            ' original creation time as its stamp. A later reply with that ID can
                            ' then confirm the stored record.
                            Me.TalroTixServer.SendMessage(.Message, objTransmissions.ID, objTransmissions.CreateDate)
                        End With
                    Next

                Catch ex As Exception
                    g_objLogger.Log(ex, "")
                End Try

                ' The count logged and returned is the number of records selected, even when the
                ' loop stopped early on an error.
                g_objLogger.Log("Attempted to resend " & objTransmissions.Count.ToString & " marked as 'Confirm Pending'", EventLogEntryType.Information)
                Return objTransmissions.Count
            Else
                g_objLogger.Log("There are no 'Confirm Pending' messages to be sent", EventLogEntryType.Information)
                Return 0
            End If
        End If

    End Function


    Private Function BuildReceivePathFromNamingConvention(ByVal strJobName As String, ByVal intStationID As Integer, ByVal strStationName As String) As String
        ' The convention must have at least four "|"-separated fields (level one, level two, level
        ' three, date format); fewer makes the indexing below throw.
        Dim strNamingConventionArray As String() = m_objGlobalSettings.ReceiveNamingConvention.Split(New Char() {"|"c})


        Dim strPath As String
        Dim strLevelOneType As String = strNamingConventionArray(0)
        Dim strLevelTwoType As String = strNamingConventionArray(1)
        Dim strLevelThreeType As String = strNamingConventionArray(2)
        Dim strDateFormat As String = strNamingConventionArray(3)
        Dim objStoredStation As StoredStations


        strPath = m_objGlobalSettings.ReceivePath


        strPath = Formatter.AppendDirectorySeparatorIfNecessary(strPath)
        Dim strBaseFolder As String = strPath

        ' For a DataCenter license, the station's CompanyFunID folder is inserted under the
        ' receive root when the station record is found.
        If m_objGlobalSettings.LicenseType = GlobalSettings.LicenseTypes.DataCenter Then
            objStoredStation = New StoredStations
            If objStoredStation.SetByID(intStationID) = BaseObj.ReturnValue.Success Then
                strPath &= Formatter.AppendDirectorySeparatorIfNecessary(objStoredStation.CompanyFunID)
            End If
        End If

        ' Level one is always appended. A type other than the three known names is used as literal
        ' folder text.
        If strLevelOneType = "Date" Then
            strLevelOneType = Me.GetValueForDateFormat(strDateFormat)
        ElseIf strLevelOneType = "Job Name" Then
            strLevelOneType = strJobName
        ElseIf strLevelOneType = "Station Name" Then
            strLevelOneType = strStationName
        End If

        strPath &= strLevelOneType & "\"


        ' An unknown level-two or level-three type ends the path at the previous level. For
        ' example "Job Name|Date|None|<format>" gives ReceivePath\<job>\<formatted date>\.
        If strLevelTwoType = "Date" Then
            strLevelTwoType = Me.GetValueForDateFormat(strDateFormat)
        ElseIf strLevelTwoType = "Job Name" Then
            strLevelTwoType = strJobName
        ElseIf strLevelTwoType = "Station Name" Then
            strLevelTwoType = strStationName
        Else
            ' Every exit goes through EnsurePathInsideFolder, so a job or station name containing
            ' ".." that climbs above the receive root throws instead of being returned.
            Return EnsurePathInsideFolder(strPath, strBaseFolder)
        End If

        strPath &= strLevelTwoType & "\"


        If strLevelThreeType = "Date" Then
            strLevelThreeType = Me.GetValueForDateFormat(strDateFormat)
        ElseIf strLevelThreeType = "Job Name" Then
            strLevelThreeType = strJobName
        ElseIf strLevelThreeType = "Station Name" Then
            strLevelThreeType = strStationName
        Else
            Return EnsurePathInsideFolder(strPath, strBaseFolder)
        End If

        strPath &= strLevelThreeType & "\"

        Return EnsurePathInsideFolder(strPath, strBaseFolder)
    End Function

    Private Function EnsurePathInsideFolder(ByVal strPath As String, ByVal strBaseFolder As String) As String
        ' An empty base is treated as the current directory. Both paths are made absolute, and
        ' each ends with a separator before comparing.
        Dim strFullBase As String = Path.GetFullPath(If(String.IsNullOrEmpty(strBaseFolder), ".", strBaseFolder))
        strFullBase = Formatter.AppendDirectorySeparatorIfNecessary(strFullBase)
        Dim strFullPath As String = Formatter.AppendDirectorySeparatorIfNecessary(Path.GetFullPath(strPath))

        ' The trailing separator keeps a sibling such as C:\Recv2\ from matching the base
        ' C:\Recv\. The comparison ignores case.
        If Not strFullPath.StartsWith(strFullBase, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("Receive path is outside the receive folder: " & strPath)
        End If

        ' The path is returned as built, not in its normalised form.
        Return strPath
    End Function

    Private Function BuildNameFromNamingConvention(ByVal strNamingConvention As String, ByVal strStationName As String, ByVal strJobName As String, ByVal intOperationID As Integer) As String
        'returns the a file/directory name based on the naming convention

        Dim strName As String = strNamingConvention

        ' Longer tokens are replaced before shorter ones, so "yyyy" becomes a four-digit year
        ' instead of two "yy" replacements. Tokens are case-sensitive: "MM" is month and "mm" is
        ' minutes, "hh" is the 12-hour clock and "HH" the 24-hour clock.
        strName = strName.Replace("MMMM", DateTime.Now.ToString("MMMM"))
        strName = strName.Replace("MMM", DateTime.Now.ToString("MMM"))
        strName = strName.Replace("MM", DateTime.Now.ToString("MM"))
        strName = strName.Replace("dddd", DateTime.Now.ToString("dddd"))
        strName = strName.Replace("ddd", DateTime.Now.ToString("ddd"))
        strName = strName.Replace("dd", DateTime.Now.ToString("dd"))
        strName = strName.Replace("yyyy", DateTime.Now.ToString("yyyy"))
        strName = strName.Replace("yy", DateTime.Now.ToString("yy"))
        strName = strName.Replace("hh", DateTime.Now.ToString("hh"))
        strName = strName.Replace("HH", DateTime.Now.ToString("HH"))
        strName = strName.Replace("mm", DateTime.Now.ToString("mm"))
        strName = strName.Replace("ss", DateTime.Now.ToString("ss"))
        strName = strName.Replace("tt", DateTime.Now.ToString("tt"))
        strName = strName.Replace("zzz", DateTime.Now.ToString("zzz"))

        ' The name placeholders are filled after the date tokens, so letters inside job or station
        ' names are not read as date tokens.
        strName = strName.Replace("[Job Name]", strJobName)
        strName = strName.Replace("[Station Name]", strStationName)
        strName = strName.Replace("[Operation ID]", intOperationID.ToString)

        'check to make sure there are no restricted characters in name
        strName = strName.Replace("\", "-").Replace("/", "-").Replace(":", "_")

        ' The result may still contain other characters that are invalid in file names; only "\",
        ' "/" and ":" are replaced.
        Return strName
    End Function

    Private Function GetValueForDateFormat(ByVal strDateFormat As String) As String
        'takes in the date format and converts it into an actual string
        strDateFormat = strDateFormat.Replace("MMMM", DateTime.Now.ToString("MMMM"))
        ' The token handling matches BuildNameFromNamingConvention, but separators are not
        ' replaced here, so a "\" in the format stays in the folder name.
        strDateFormat = strDateFormat.Replace("MMM", DateTime.Now.ToString("MMM"))
        strDateFormat = strDateFormat.Replace("MM", DateTime.Now.ToString("MM"))
        strDateFormat = strDateFormat.Replace("dddd", DateTime.Now.ToString("dddd"))
        strDateFormat = strDateFormat.Replace("ddd", DateTime.Now.ToString("ddd"))
        strDateFormat = strDateFormat.Replace("dd", DateTime.Now.ToString("dd"))
        strDateFormat = strDateFormat.Replace("yyyy", DateTime.Now.ToString("yyyy"))
        strDateFormat = strDateFormat.Replace("yy", DateTime.Now.ToString("yy"))
        strDateFormat = strDateFormat.Replace("hh", DateTime.Now.ToString("hh"))
        strDateFormat = strDateFormat.Replace("HH", DateTime.Now.ToString("HH"))
        strDateFormat = strDateFormat.Replace("mm", DateTime.Now.ToString("mm"))
        strDateFormat = strDateFormat.Replace("ss", DateTime.Now.ToString("ss"))
        strDateFormat = strDateFormat.Replace("tt", DateTime.Now.ToString("tt"))
        strDateFormat = strDateFormat.Replace("zzz", DateTime.Now.ToString("zzz"))

        Return strDateFormat
    End Function

    Private Sub DecipherMessageAsync(ByVal objObjects As Object)
        Try
            ' The ArrayList must hold the message, its type as an Integer, the RemoteStation and
            ' the received date, in that order. A wrong item makes a cast throw, and that error is
            ' logged like any DecipherMessage failure.
            Dim objArrayList As ArrayList = DirectCast(objObjects, ArrayList)
            Dim strMessage As String = CStr(objArrayList(0))
            Dim intMessageType As Integer = CInt(objArrayList(1))
            Dim objRemoteStation As RemoteStation = DirectCast(objArrayList(2), RemoteStation)
            Dim dtDate As Date = CDate(objArrayList(3))

            Me.DecipherMessage(strMessage, intMessageType, objRemoteStation, dtDate)

            objArrayList = Nothing
        Catch ex As Exception
            g_objLogger.Log(ex, "Decipher Message ASync")
        End Try
    End Sub

#End Region


End Class
End Namespace
