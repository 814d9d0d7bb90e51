Imports System.IO
Imports ION_Engine

''' <summary>Runs the built programs the way their users do: from an install folder, under Mono.</summary>
Friend Module Programs

    Friend ReadOnly BinFolder As String = Path.GetDirectoryName(GetType(Programs).Assembly.Location)

    ''' <summary>A new install folder holding the given program and the libraries beside it.</summary>
    Friend Function MakeInstallFolder(ByVal strProgram As String) As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "ion-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        For Each strFile As String In Directory.GetFiles(BinFolder, "*.dll")
            File.Copy(strFile, Path.Combine(strFolder, Path.GetFileName(strFile)))
        Next
        File.Copy(Path.Combine(BinFolder, strProgram), Path.Combine(strFolder, strProgram))
        Return strFolder
    End Function

    Friend Function StartProgram(ByVal strFolder As String, ByVal strProgram As String, Optional ByVal strArguments As String = "") As Process
        Dim objInfo As New ProcessStartInfo("mono", strProgram & " " & strArguments)
        objInfo.WorkingDirectory = strFolder
        objInfo.UseShellExecute = False
        objInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        ' A temp folder of its own (and for the programs it starts): the updater runs as a single
        ' instance, found through a pipe in the temp folder, and an updater of another run on this
        ' machine would otherwise take over its start.
        objInfo.EnvironmentVariables("TMPDIR") = Directory.CreateDirectory(Path.Combine(strFolder, "Temp")).FullName
        Return Process.Start(objInfo)
    End Function

    ''' <summary>Waits for the program to end; one that does not is killed, so no test leaves it behind.</summary>
    Friend Function EndsWithin(ByVal objProcess As Process, ByVal intSeconds As Integer) As Boolean
        If objProcess.WaitForExit(intSeconds * 1000) Then Return True
        objProcess.Kill()
        Return False
    End Function

    ''' <summary>Waits for a top window with this exact title and presses Enter in it; False when none comes.</summary>
    Friend Function AnswerWindow(ByVal strTitle As String, ByVal intSeconds As Integer) As Boolean
        Dim dteEnd As Date = Date.Now.AddSeconds(intSeconds)
        Do While Date.Now < dteEnd
            Dim strWindow As String = RunTool("xdotool", "search --name ""^" & strTitle & "$""").Trim()
            If strWindow <> "" Then
                RunTool("xdotool", "key --window " & strWindow.Split(ControlChars.Lf)(0) & " Return")
                Return True
            End If
            Threading.Thread.Sleep(300)
        Loop
        Return False
    End Function

    ''' <summary>Compiles a small C# program with Mono's mcs.</summary>
    Friend Sub CompileProgram(ByVal strSource As String, ByVal strExe As String)
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".cs")
        File.WriteAllText(strFile, strSource)
        RunTool("mcs", "-out:""" & strExe & """ """ & strFile & """")
        If Not File.Exists(strExe) Then Throw New InvalidOperationException("mcs could not build " & strExe)
    End Sub

    Friend Function RunTool(ByVal strTool As String, ByVal strArguments As String) As String
        Dim objInfo As New ProcessStartInfo(strTool, strArguments)
        objInfo.UseShellExecute = False
        objInfo.RedirectStandardOutput = True
        Using objProcess As Process = Process.Start(objInfo)
            Dim strOut As String = objProcess.StandardOutput.ReadToEnd()
            objProcess.WaitForExit()
            Return strOut
        End Using
    End Function

    ''' <summary>A port of 127.0.0.1 that nothing listens on now.</summary>
    Friend Function GetFreePort() As Integer
        Dim objListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        objListener.Start()
        Dim intPort As Integer = CType(objListener.LocalEndpoint, Net.IPEndPoint).Port
        objListener.Stop()
        Return intPort
    End Function

    ''' <summary>A full local backup job of one folder into the destination, each run in a folder of its own.</summary>
    Friend Function MakeFolderBackupJob(ByVal strName As String, ByVal strFolder As String, ByVal strDestination As String) As Integer
        Return MakeBackupJob(strName, strDestination, "[Job Name] HH.mm.ss", Job.ProcessTypes.Update, MessageTranslator.OutputFileTypes.SameAsOriginal, #1/1/1900#, Job.BackupTypes.Full, 0, strFolder).ID
    End Function

    ''' <summary>
    ''' A local backup job (a child job of intParentID takes its parent's) of the given folders with
    ''' their subfolders, into the destination, its operation folder named by the naming convention.
    ''' </summary>
    Friend Function MakeBackupJob(ByVal strName As String, ByVal strDestination As String, ByVal strNamingConvention As String, ByVal enmProcessType As Job.ProcessTypes, _
                                  ByVal enmOutputType As MessageTranslator.OutputFileTypes, ByVal dteLastRan As Date, ByVal enmBackupType As Job.BackupTypes, _
                                  ByVal intParentID As Integer, ByVal ParamArray strFolders As String()) As BackupJob
        Dim objJob As New BackupJob
        objJob.Add()
        With objJob
            .Name = strName
            .Description = ""
            .Type = Job.JobTypes.Backup
            .Status = Job.JobStatuses.Active
            .BackupType = enmBackupType
            .ParentJobID = intParentID
            .Destination = strDestination
            .NamingConvention = strNamingConvention
            .OutputFileType = enmOutputType
            .ProcessType = enmProcessType
            .Compression = Dart.PowerTCP.Zip.CompressionLevel.Normal
            .Encryption = Dart.PowerTCP.Zip.Encryption.None
            .Password = ""
            .VerificationMode = Job.VerificationModes.Off
            .PurgeRule = Job.PurgeRules.None
            .PurgeValue = 0
            .PowerOption = Job.PowerOptions.None
            .ProcessPriority = Threading.ThreadPriority.Normal
            .Monitored = Job.MonitorFlags.NotMonitored
            .SkipIONFiles = True
            .Scheduled = False
            .RunNow = False
            .LastRan = dteLastRan
        End With
        objJob.Save()
        For Each strFolder As String In strFolders
            Dim objFiles As New JobFiles
            objFiles.Add()
            objFiles.JobID = objJob.ID
            objFiles.Path = strFolder
            objFiles.IncludeSubFolders = True
            objFiles.Status = JobFiles.JobFileStatus.Included
            objFiles.Save()
        Next
        Return objJob
    End Function

    ''' <summary>
    ''' As the client: a station of its own with a connection to the engine at 127.0.0.1 on the port
    ''' (asked for, not waited on), every message that comes back filed as a reply and handed on to
    ''' the given action where there is one.
    ''' </summary>
    Friend Function ConnectToEngine(ByVal intStationID As Integer, ByVal intPort As Integer, ByVal colReplies As RemoteStation.MessageReplyCollection, _
                                    Optional ByVal actOnMessage As Action(Of String) = Nothing) As RemoteStation
        Dim objClient As New LocalStation(Net.IPAddress.Loopback, 0, intStationID, 131072, 262144, Nothing)
        AddHandler objClient.ReceiveComplete,
            Sub(objFrom As RemoteStation, bytMessage As Byte(), lngSize As Long, intTransmissionID As Integer, lngTime As Long, dteInitiated As Date)
                Dim strXML As String = SelreLin.Encoder.GetString(bytMessage)
                Dim objReply As New RemoteStation.MessageReply
                objReply.Message = strXML
                objReply.MessageType = MessageTranslator.DetermineMessageType(strXML)
                objReply.RemoteStation = objFrom
                objReply.DateReceived = Date.Now
                objReply.TransmissionID = intTransmissionID
                colReplies.Add(objReply)
                If actOnMessage IsNot Nothing Then actOnMessage(strXML)
            End Sub
        Dim rmsEngine As RemoteStation = objClient.CreateRemoteStation("127.0.0.1", intPort, 131072, 262144)
        rmsEngine.Connect()
        Return rmsEngine
    End Function

    ''' <summary>
    ''' The wizard as the client has it after start-up, connected to the engine and its replies
    ''' filed where it waits for them. Its window exists but is not shown (showing it loads the client).
    ''' </summary>
    Friend Function OpenWizardForm(ByVal rmsEngine As RemoteStation, ByVal colReplies As RemoteStation.MessageReplyCollection) As ION_Backup.frmWizardGUI
        Dim frm As New ION_Backup.frmWizardGUI
        Dim hdlWindow As IntPtr = frm.Handle
        GetType(ION_Backup.frmWizardGUI).GetField("m_colMessageReplies", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, colReplies)
        SetFormMember(frm, "m_rmsIONengine", rmsEngine)
        SetFormMember(frm, "m_objEssentialSettings", New EssentialSettings)
        SetFormMember(frm, "m_objGlobalSettings", New GlobalSettings)
        SetFormMember(frm, "m_objGlobalSettingsThisMachine", New GlobalSettings)
        Return frm
    End Function

    Private Sub SetFormMember(ByVal frm As ION_Backup.frmWizardGUI, ByVal strName As String, ByVal objValue As Object)
        Dim objProperty As Reflection.PropertyInfo = GetType(ION_Backup.frmWizardGUI).GetProperty(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If objProperty IsNot Nothing Then
            objProperty.SetValue(frm, objValue)
        Else
            GetType(ION_Backup.frmWizardGUI).GetField(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(frm, objValue)
        End If
    End Sub

End Module
