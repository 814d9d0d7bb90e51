Imports System.Collections.Concurrent
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports ION_Engine
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The engine's work with the central server (its stand-in): registration and licence requests,
''' the listener test and IP update, the send-messages timer, the settings it forwards, the uploads
''' the server asks for, updates, and the client and power control that go with them. Each test has
''' its own working folder (station database) and free ports on 127.0.0.1.
''' </summary>
Public Class CentralServerTests
    Implements IDisposable

    Private Const m_strSETTINGS_KEY As String = "SOFTWARE\TalroTix\ION\Settings"
    Private Const m_strSERVICE_PORT_VALUE As String = "Service Port"

    Private ReadOnly m_objWorkingFolder As New EngineWorkingFolder
    Private ReadOnly m_objPreviousServicePort As Object
    Private ReadOnly m_intEnginePort As Integer = GetFreePort()
    Private ReadOnly m_objServer As CentralServer.CentralServerStation
    Private ReadOnly m_objEngine As New Global.ION_Engine.ION_Engine
    Private ReadOnly m_colReplies As New RemoteStation.MessageReplyCollection
    Private ReadOnly m_colPushed As New BlockingCollection(Of String)
    Private m_rmsEngine As RemoteStation
    Private m_blnEngineStarted As Boolean

    Public Sub New()
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strSETTINGS_KEY)
            m_objPreviousServicePort = objKey.GetValue(m_strSERVICE_PORT_VALUE)
            objKey.SetValue(m_strSERVICE_PORT_VALUE, m_intEnginePort)
        End Using
        m_objServer = New CentralServer.CentralServerStation(GetFreePort(), Path.Combine(m_objWorkingFolder.Folder, "CentralServerUpdates"))
        Dim objSettings As New GlobalSettings
        objSettings.ServerPort = m_objServer.Port
        objSettings.Save()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_rmsEngine IsNot Nothing AndAlso m_rmsEngine.Connected Then m_rmsEngine.Disconnect()
        If m_blnEngineStarted Then m_objEngine.StopEngine(MessageTranslator.IOClosedByReasons.User, False)
        m_objServer.Stop()
        Using objKey As RegistryKey = Registry.LocalMachine.CreateSubKey(m_strSETTINGS_KEY)
            If m_objPreviousServicePort Is Nothing Then
                objKey.DeleteValue(m_strSERVICE_PORT_VALUE, False)
            Else
                objKey.SetValue(m_strSERVICE_PORT_VALUE, m_objPreviousServicePort)
            End If
        End Using
        m_objWorkingFolder.Dispose()
    End Sub

#Region "Registration and licensing"

    ''' <summary>
    ''' A station that was registered asks again; the engine adds this machine's ID, the stand-in
    ''' refuses, the refusal is stored and the client hears it.
    ''' </summary>
    <Fact>
    Public Sub ARefusedRegistrationLeavesTheStationUnregistered()
        SetLicence(GlobalSettings.RegistrationStates.Registered)
        StartEngineAndConnectClient()

        Dim stcInfo As New MessageTranslator.StationInfo
        m_rmsEngine.SendMessage(MessageTranslator.CreateRegisterStationRequest("CUSTOMER-1", "Office", "127.0.0.1", stcInfo))

        Dim strReply As String = WaitForPushed(MessageTranslator.EventTypes.RegistrationReply)
        Assert.False(MessageTranslator.GetRegisterStationReply(strReply).blnSuccess)
        Dim stcSent As MessageTranslator.StationInfo = MessageTranslator.GetRegisterStationRequest(WaitForReceived(MessageTranslator.EventTypes.RegistrationRequest))
        Assert.Equal("CUSTOMER-1", stcSent.FunID)
        Assert.Equal(New LocalComputer().GetUniqueID(), stcSent.UniqueID)
        Dim objSettings As New GlobalSettings
        Assert.Equal(GlobalSettings.RegistrationStates.Unregistered, objSettings.RegistrationState)
        Assert.Equal("Office", objSettings.UserGivenStationName)
    End Sub

    ''' <summary>
    ''' The client names only the licence; the engine asks for it for this station.
    ''' </summary>
    <Fact>
    Public Sub ALicenceIsAppliedForThisStation()
        Dim objSettings As New GlobalSettings
        objSettings.StationID = 7
        objSettings.Save()
        StartEngineAndConnectClient()

        m_rmsEngine.SendMessage(MessageTranslator.CreateApplyLicenseRequest(0, 3))

        Dim stcSent As MessageTranslator.ApplyLicenseRequest = MessageTranslator.GetApplyLicenseRequest(WaitForReceived(MessageTranslator.EventTypes.ApplyLicenseRequest))
        Assert.Equal(7, stcSent.intStationID)
        Assert.Equal(3, stcSent.intLicenseID)
        Assert.False(MessageTranslator.GetApplyLicenseReply(WaitForPushed(MessageTranslator.EventTypes.ApplyLicenseReply)).blnSuccess)
    End Sub

#End Region

#Region "Connectivity"

    ''' <summary>
    ''' The engine listens on the port asked for, the server connects back, the client hears of it,
    ''' and the engine listens on its own port again.
    ''' </summary>
    <Fact>
    Public Sub AListenerTestOnAnotherPortSucceedsAndTheEngineReturnsToItsPort()
        StartEngineAndConnectClient()
        Dim intTestPort As Integer = GetFreePort()

        Dim objReply As RemoteStation.MessageReply = Request(MessageTranslator.CreateListenerTestRequest(0, intTestPort), MessageTranslator.EventTypes.ListenerTestReply, 40)

        Assert.True(MessageTranslator.GetListenerTestReply(objReply.Message).blnSuccess)
        Assert.Equal(intTestPort, MessageTranslator.GetListenerTestRequest(WaitForReceived(MessageTranslator.EventTypes.ListenerTestRequest)).intPort)
        Assert.True(WaitUntil(Function() CanConnect(m_intEnginePort)), "the engine does not listen on its port again")
        ' The server's connection still reaches the engine.
        m_rmsEngine.SendMessage(MessageTranslator.CreateStationIPupdateNotification(0, ""))
        WaitForPushed(MessageTranslator.EventTypes.StationIPupdateConfirmation)
    End Sub

    <Fact>
    Public Sub AnIPUpdateIsSentWithTheEnginesPortAndConfirmedToTheClient()
        StartEngineAndConnectClient()

        m_rmsEngine.SendMessage(MessageTranslator.CreateStationIPupdateNotification(0, ""), 4242, Date.Now)

        Assert.Equal(m_intEnginePort, MessageTranslator.GetStationIPupdateNotification(WaitForReceived(MessageTranslator.EventTypes.StationIPupdateNotification)).intPort)
        WaitForPushed(MessageTranslator.EventTypes.StationIPupdateConfirmation)
    End Sub

    ''' <summary>
    ''' The client moves the engine to another port; the connections made before still carry the
    ''' server's answers to the client.
    ''' </summary>
    <Fact>
    Public Sub AfterAPortChangeTheServersAnswersStillReachTheClient()
        StartEngineAndConnectClient()
        Dim intNewPort As Integer = GetFreePort()

        Dim objSettings As New GlobalSettings(m_rmsEngine)
        objSettings.ServicePort = intNewPort
        Assert.Equal(BaseObj.ReturnValue.Success, objSettings.Save())

        Assert.True(WaitUntil(Function() CanConnect(intNewPort)), "the engine does not listen on the new port")
        m_rmsEngine.SendMessage(MessageTranslator.CreateStationIPupdateNotification(0, ""))
        WaitForPushed(MessageTranslator.EventTypes.StationIPupdateConfirmation)
    End Sub

#End Region

#Region "Housekeeping"

    ''' <summary>
    ''' The first tick of the send-messages timer of a licensed station reports its version, asks
    ''' for a newer one, and sends again what the server has not confirmed for ten minutes, until
    ''' it confirms.
    ''' </summary>
    <Fact>
    Public Sub TheTimerReportsTheVersionAndResendsWhatTheServerHasNotConfirmed()
        SetLicence(GlobalSettings.RegistrationStates.Registered)
        Dim strQueued As String = MessageTranslator.CreateAllocatedSpaceUpdate(500, 120)
        Dim objQueued As EventTransmissions = EventTransmissions.CreateEventTransmission("127.0.0.1", strQueued, MessageTranslator.EventTypes.AllocatedSpaceUpdateNotification, EventTransmissions.TransmissionStatuses.ConfirmPending)
        objQueued.CreateDate = Date.Now.AddMinutes(-11)
        objQueued.Save()
        StartEngine()

        WaitForReceived(MessageTranslator.EventTypes.StationInfoUpdateNotification, 40)
        WaitForReceived(MessageTranslator.EventTypes.AllocatedSpaceUpdateNotification, 20)
        WaitForReceived(MessageTranslator.EventTypes.VersionAvailableRequest, 20)
        Assert.True(WaitUntil(Function()
                                  Dim objRow As New EventTransmissions
                                  objRow.SetByID(objQueued.ID)
                                  Return objRow.Status = EventTransmissions.TransmissionStatuses.Confirmed
                              End Function), "the resent message was not confirmed")
    End Sub

    ''' <summary>
    ''' The stand-in knows no station of the customer, so the stored stations are emptied.
    ''' </summary>
    <Fact>
    Public Sub TheStoredStationsAreRefreshedFromTheServer()
        Dim objStation As New StoredStations
        objStation.Add()
        objStation.ID = 12
        objStation.Name = "Branch"
        objStation.Save()
        StartEngineAndConnectClient()

        m_rmsEngine.SendMessage(MessageTranslator.CreateRemoteStationRequest(""), 99, Date.Now)

        WaitForPushed(MessageTranslator.EventTypes.RemoteStationsReply)
        Assert.True(WaitUntil(Function() New StoredStations().SetByID(12) = BaseObj.ReturnValue.Failed), "the station was kept")
    End Sub

    ''' <summary>
    ''' The client changes the e-mail notification settings; the engine tells the server through
    ''' its outbox, and the server confirms.
    ''' </summary>
    <Fact>
    Public Sub NotificationSettingsAreForwardedToTheServer()
        StartEngineAndConnectClient()

        Dim objSettings As New GlobalSettings(m_rmsEngine)
        objSettings.EmailNotificationAddresses = "Admin|admin@example.com"
        objSettings.EmailNotificationSubject = "ION report"
        Assert.Equal(BaseObj.ReturnValue.Success, objSettings.Save())

        Dim strSent As String = WaitForReceived(MessageTranslator.EventTypes.StationEmailNotficationUpdateNotification)
        Assert.Contains("admin@example.com", strSent)
        Assert.True(WaitUntil(Function()
                                  Dim objRows As New EventTransmissions
                                  Return objRows.SetByStatus(EventTransmissions.TransmissionStatuses.Confirmed) = BaseObj.ReturnValue.Success AndAlso objRows.MessageType = MessageTranslator.EventTypes.StationEmailNotficationUpdateNotification
                              End Function), "the server's confirmation was not recorded")
    End Sub

#End Region

#Region "Uploads on the server's request"

    <Fact>
    Public Sub TheServerGetsTheStationDatabaseOnRequest()
        StartEngine()

        m_objServer.SendToStations(MessageTranslator.CreateStationDBRequest())

        Dim strUpload As String = WaitForUpload("*.udb")
        Assert.Equal(File.ReadAllBytes(BaseObj.GetDatabasePath()).Take(16), File.ReadAllBytes(strUpload).Take(16))
    End Sub

    <Fact>
    Public Sub TheServerGetsTheEngineLogOnRequest()
        ' The log stays where the process's first working folder was (an earlier test's, perhaps).
        Dim strLogFolder As String = Path.GetDirectoryName(g_objLogger.LogFilePath)
        Dim blnMade As Boolean = Not Directory.Exists(strLogFolder)
        Directory.CreateDirectory(strLogFolder)
        Try
            StartEngine()

            m_objServer.SendToStations(MessageTranslator.CreateEventLogTransfer())

            Dim strUpload As String = WaitForUpload("*.log")
            Assert.Contains("Connecting to TalroTix server", File.ReadAllText(strUpload))
        Finally
            If blnMade Then Directory.Delete(strLogFolder, True)
        End Try
    End Sub

#End Region

#Region "Updates"

    ''' <summary>
    ''' The engine, installed and running as a program, finds a newer version on the server at its
    ''' first timer tick and downloads it; asked to restart with the update, it puts the updater in
    ''' place, starts it with its process ID and ends; the updater replaces the files and starts the
    ''' new client.
    ''' </summary>
    <Fact>
    Public Sub AnUpdateOnTheServerIsDownloadedAndAppliedByTheUpdater()
        Dim strInstall As String = InstallEngine()
        CompileProgram(String.Format(CLIENT_SOURCE, "1.0.0.0"), Path.Combine(strInstall, "ION_Backup.exe"))
        Dim strNew As String = Path.Combine(strInstall, "new")
        Directory.CreateDirectory(strNew)
        CompileProgram(String.Format(CLIENT_SOURCE, "2.0.0.0"), Path.Combine(strNew, "ION_Backup.exe"))
        File.Copy(Path.Combine(BinFolder, "ION_Updater.exe"), Path.Combine(strNew, "ION_Updater.exe"))
        File.WriteAllText(Path.Combine(strNew, "readme.txt"), "version 2")
        Directory.CreateDirectory(Path.Combine(strInstall, "CentralServerUpdates"))
        Dim strOffered As String = Path.Combine(strInstall, "CentralServerUpdates", "[2.0.0.0].zip")
        ZipFile.CreateFromDirectory(strNew, strOffered)
        Directory.Delete(strNew, True)
        SetLicence(GlobalSettings.RegistrationStates.Registered)
        m_objServer.Start()

        Using objEngine As Process = StartProgram(strInstall, "ION_Engine.exe")
            Dim strDownloaded As String = Path.Combine(strInstall, "Updates", "[2.0.0.0].zip")
            Assert.True(WaitUntil(Function() File.Exists(strDownloaded), 60), "the update was not downloaded")
            Assert.Equal(File.ReadAllBytes(strOffered), File.ReadAllBytes(strDownloaded))

            ' A client that runs, not connected to the engine, is closed before the update: it is
            ' found by its command line, as mono names its process mono-sgen.
            Dim strRunning As String = Path.Combine(strInstall, "running")
            Directory.CreateDirectory(strRunning)
            CompileProgram("class P { static void Main() { System.Threading.Thread.Sleep(120000); } }", Path.Combine(strRunning, "ION_Backup.exe"))
            Using objClient As Process = StartProgram(strRunning, "ION_Backup.exe")
                m_objServer.SendToStations(MessageTranslator.CreateIONRestartRequest(MessageTranslator.IONrestartOptions.Restart, False, True))
                Assert.True(EndsWithin(objEngine, 60), "the engine did not stop for the update")
                Assert.True(EndsWithin(objClient, 5), "the running client was not closed for the update")
            End Using
        End Using

        Dim strStarted As String = Path.Combine(strInstall, "started.txt")
        Assert.True(WaitUntil(Function() File.Exists(strStarted), 60), "the updater did not start the new client")
        Assert.Equal("2.0.0.0 /s", File.ReadAllText(strStarted))
        Assert.Equal("version 2", File.ReadAllText(Path.Combine(strInstall, "readme.txt")))
    End Sub

#End Region

#Region "Client and power control"

    ''' <summary>
    ''' The server asks the engine to start the client again: it starts the client beside it.
    ''' </summary>
    <Fact>
    Public Sub TheEngineStartsTheClientOnRequest()
        Dim strInstall As String = InstallEngine()
        CompileProgram(String.Format(CLIENT_SOURCE, "1.0.0.0"), Path.Combine(strInstall, "ION_Backup.exe"))
        m_objServer.Start()

        Using objEngine As Process = StartProgram(strInstall, "ION_Engine.exe")
            Try
                ' It connects to the server before it listens.
                Assert.True(WaitUntil(Function() CanConnect(m_intEnginePort), 30), "the engine did not start")
                m_objServer.SendToStations(MessageTranslator.CreateIONClientRestartRequest())
                Assert.True(WaitUntil(Function() File.Exists(Path.Combine(strInstall, "started.txt"))), "the client was not started")
                Assert.Equal("1.0.0.0 /s", File.ReadAllText(Path.Combine(strInstall, "started.txt")))
            Finally
                objEngine.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' A backup run now whose job says Suspend asks the client to suspend the machine when it ends.
    ''' </summary>
    <Fact>
    Public Sub ABackupWithTheSuspendPowerOptionAsksTheClientToSuspend()
        Dim strSource As String = Path.Combine(m_objWorkingFolder.Folder, "data")
        Directory.CreateDirectory(strSource)
        File.WriteAllText(Path.Combine(strSource, "a.txt"), "a file")
        Dim objJob As BackupJob = BackupProcessTests.MakeJob(strSource, Path.Combine(m_objWorkingFolder.Folder, "backups"), "")
        objJob.PowerOption = Job.PowerOptions.Suspend
        objJob.Save()
        SetLicence(GlobalSettings.RegistrationStates.Registered)
        StartEngineAndConnectClient()

        objJob.RunNow = True
        objJob.Save()

        WaitForPushed(MessageTranslator.EventTypes.IONSuspendRequest, 60)
    End Sub

#End Region

#Region "Database migration"

    ''' <summary>
    ''' A version 2 database beside the station's: the engine ends at once, so the client can
    ''' migrate it.
    ''' </summary>
    <Fact>
    Public Sub AVersion2DatabaseStopsTheEngineForTheMigration()
        Dim strInstall As String = InstallEngine()
        File.WriteAllText(Path.Combine(strInstall, "ION2.udb"), "")

        Using objEngine As Process = StartProgram(strInstall, "ION_Engine.exe")
            Assert.True(EndsWithin(objEngine, 30), "the engine went on")
        End Using
        Assert.Contains("data migration", File.ReadAllText(Path.Combine(strInstall, "ION_Engine.log")))
        Assert.False(CanConnect(m_intEnginePort))
    End Sub

#End Region

#Region "Helpers"

    ''' <summary>A stand-in client of the given version that notes its version and arguments.</summary>
    Private Const CLIENT_SOURCE As String =
        "[assembly: System.Reflection.AssemblyFileVersion(""{0}"")]" & vbLf &
        "class P {{ static void Main(string[] a) {{ System.IO.File.WriteAllText(""started.txt"", ""{0} "" + string.Join("" "", a)); }} }}"

    ''' <summary>
    ''' The engine installed in the test's working folder (the folder of its database), as the
    ''' installer puts it beside its libraries.
    ''' </summary>
    Private Function InstallEngine() As String
        Dim strInstall As String = m_objWorkingFolder.Folder
        For Each strFile As String In Directory.GetFiles(BinFolder, "*.dll")
            File.Copy(strFile, Path.Combine(strInstall, Path.GetFileName(strFile)))
        Next
        File.Copy(Path.Combine(BinFolder, "ION_Engine.exe"), Path.Combine(strInstall, "ION_Engine.exe"))
        Return strInstall
    End Function

    ''' <summary>
    ''' The columns a station that registered earlier has, as the server's reply wrote them.
    ''' </summary>
    Private Shared Sub SetLicence(ByVal enmRegistration As GlobalSettings.RegistrationStates)
        Dim objSettings As New GlobalSettings
        objSettings.RegistrationState = enmRegistration
        objSettings.LicenseState = GlobalSettings.LicenseStates.Licensed
        objSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation
        objSettings.LastCommunicationWithServer = Date.Now
        objSettings.Save()
    End Sub

    Private Sub StartEngine()
        m_objServer.Start()
        m_objEngine.StartEngine()
        m_blnEngineStarted = True
    End Sub

    ''' <summary>
    ''' As the client: a connection to the engine that it takes for its client (the customer ID
    ''' check does that without touching the licence), replies filed where BaseObj waits for them.
    ''' </summary>
    Private Sub StartEngineAndConnectClient()
        StartEngine()
        BaseObj.MessageReplies = m_colReplies
        m_rmsEngine = ConnectToEngine(0, m_intEnginePort, m_colReplies, AddressOf m_colPushed.Add)
        Assert.True(WaitUntil(Function() m_rmsEngine.Connected), "the client could not connect to the engine")
        m_rmsEngine.SendMessage(MessageTranslator.CreateValidateFunIDRequest("CUSTOMER-1"))
        WaitForPushed(MessageTranslator.EventTypes.ValidateFunIDReply)
    End Sub

    Private Function Request(ByVal strMessage As String, ByVal enmReplyType As MessageTranslator.EventTypes, ByVal intSeconds As Integer) As RemoteStation.MessageReply
        Dim intID As Integer = MessageTranslator.GetRandomTransmissionID()
        m_rmsEngine.SendMessage(strMessage, intID, Date.Now)
        Assert.True(WaitUntil(Function() m_colReplies.Contains(enmReplyType, intID), intSeconds), "no " & enmReplyType.ToString)
        Return m_colReplies(enmReplyType, intID)
    End Function

    Private Function WaitForPushed(ByVal enmType As MessageTranslator.EventTypes, Optional ByVal intSeconds As Integer = 20) As String
        Dim strXML As String = Nothing
        Dim dteEnd As Date = Date.Now.AddSeconds(intSeconds)
        Do
            Dim intLeft As Integer = CInt(Math.Max(0, (dteEnd - Date.Now).TotalMilliseconds))
            Assert.True(m_colPushed.TryTake(strXML, intLeft), "no " & enmType.ToString & " reached the client")
        Loop Until MessageTranslator.DetermineMessageType(strXML) = enmType
        Return strXML
    End Function

    Private Function WaitForReceived(ByVal enmType As MessageTranslator.EventTypes, Optional ByVal intSeconds As Integer = 20) As String
        Dim strFound As String = Nothing
        Assert.True(WaitUntil(Function()
                                  strFound = m_objServer.Received.FirstOrDefault(Function(strXML) MessageTranslator.DetermineMessageType(strXML) = enmType)
                                  Return strFound IsNot Nothing
                              End Function, intSeconds), "the server got no " & enmType.ToString)
        Return strFound
    End Function

    Private Function WaitForUpload(ByVal strPattern As String) As String
        Dim strFound As String = Nothing
        Assert.True(WaitUntil(Function()
                                  If Not Directory.Exists(m_objServer.UploadsFolder) Then Return False
                                  strFound = Directory.GetFiles(m_objServer.UploadsFolder, strPattern).FirstOrDefault()
                                  Return strFound IsNot Nothing
                              End Function), "nothing was uploaded")
        Return strFound
    End Function

    Friend Shared Function WaitUntil(ByVal fncCondition As Func(Of Boolean), Optional ByVal intSeconds As Integer = 20) As Boolean
        Dim dteEnd As Date = Date.Now.AddSeconds(intSeconds)
        Do Until fncCondition()
            If Date.Now > dteEnd Then Return False
            Thread.Sleep(100)
        Loop
        Return True
    End Function

    Private Shared Function CanConnect(ByVal intPort As Integer) As Boolean
        Try
            Using objClient As New TcpClient
                objClient.Connect(IPAddress.Loopback, intPort)
            End Using
            Return True
        Catch ex As SocketException
            Return False
        End Try
    End Function

#End Region

End Class
