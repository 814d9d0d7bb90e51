Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports ION_Engine
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The engine service: started on a working folder of its own, with the central server's stand-in,
''' reached by a client station as the client program reaches it, and stopped.
''' </summary>
Public Class EngineServiceTests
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

    Public Sub New()
        ' The engine's port comes from its registry settings, the central server's from the database.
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
        m_objEngine.StopEngine(MessageTranslator.IOClosedByReasons.User, False)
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

    <Fact>
    Public Sub AClientSavesAndReadsAJobThroughTheEngineAndStopsIt()
        StartEngineAndConnectClient()

        ' BaseObj built with the engine's station travels as messages 955-958.
        Dim objJob As New Job(m_rmsEngine)
        objJob.Add()
        objJob.Name = "Documents"
        objJob.Type = Job.JobTypes.Backup
        objJob.Status = Job.JobStatuses.Active
        Assert.Equal(BaseObj.ReturnValue.Success, objJob.Save())
        Assert.True(objJob.ID > 0)

        Dim objRead As New Job(m_rmsEngine)
        Assert.Equal(BaseObj.ReturnValue.Success, objRead.SetByID(objJob.ID))
        Assert.Equal("Documents", objRead.Name)
        ' It stands in the engine's own database.
        Dim objLocal As New Job
        Assert.Equal(BaseObj.ReturnValue.Success, objLocal.SetByID(objJob.ID))

        ' The client stops the engine as it does when it closes.
        Dim objReply As RemoteStation.MessageReply = Request(MessageTranslator.CreateEngineStopRequest(MessageTranslator.IOClosedByReasons.User), MessageTranslator.EventTypes.xoEngineStopReply)
        Assert.True(MessageTranslator.GetEngineStopReply(objReply.Message).blnSuccess)
        Assert.True(WaitUntil(Function() New GlobalSettings().EngineStatus = GlobalSettings.EngineStatuses.Off), "the engine did not stop")
        Assert.False(CanConnect(m_intEnginePort), "the engine still listens")
    End Sub

    ''' <summary>
    ''' A station that registered earlier asks the central server for its licence; the stand-in
    ''' refuses, the engine stores the refusal and halts its services, and the client gets the answer.
    ''' </summary>
    <Fact>
    Public Sub ARefusedAuthenticationLeavesTheStationUnlicensed()
        Dim objSettings As New GlobalSettings
        objSettings.RegistrationState = GlobalSettings.RegistrationStates.Registered
        objSettings.LicenseState = GlobalSettings.LicenseStates.Licensed
        objSettings.LicenseType = GlobalSettings.LicenseTypes.RegisteredWorkstation
        objSettings.CanReceive = True
        objSettings.Save()
        StartEngineAndConnectClient()

        m_rmsEngine.SendMessage(MessageTranslator.CreateServerAuthenticationRequest("ION CLIENT"))
        Dim strReply As String = Nothing
        Do
            Assert.True(m_colPushed.TryTake(strReply, 20000), "no authentication reply reached the client")
        Loop Until MessageTranslator.DetermineMessageType(strReply) = MessageTranslator.EventTypes.ServerAuthenticationReply

        Assert.False(MessageTranslator.GetServerAuthenticationReply(strReply).blnSuccess)
        objSettings = New GlobalSettings
        Assert.Equal(GlobalSettings.LicenseStates.Unlicensed, objSettings.LicenseState)
        Assert.Equal(GlobalSettings.RegistrationStates.Unregistered, objSettings.RegistrationState)
        Assert.False(objSettings.CanReceive)
    End Sub

    ''' <summary>
    ''' The client asks for the update in chunks; the engine relays the request and puts the chunks
    ''' together in its Updates folder.
    ''' </summary>
    <Fact>
    Public Sub AnUpdateDownloadedInChunksArrivesWhole()
        Dim bytUpdate(200000) As Byte
        Call New Random(5).NextBytes(bytUpdate)
        Directory.CreateDirectory(Path.Combine(m_objWorkingFolder.Folder, "CentralServerUpdates"))
        File.WriteAllBytes(Path.Combine(m_objWorkingFolder.Folder, "CentralServerUpdates", "[9.9.9.9].zip"), bytUpdate)
        StartEngineAndConnectClient()

        m_rmsEngine.SendMessage(MessageTranslator.CreateVersionUpdateRequest2(""), 0, Date.Now)

        Dim strDownloaded As String = Path.Combine(m_objWorkingFolder.Folder, "Updates", "[9.9.9.9].zip")
        Assert.True(WaitUntil(Function() File.Exists(strDownloaded)), "the update did not arrive")
        Assert.Equal(bytUpdate, File.ReadAllBytes(strDownloaded))
    End Sub

    ''' <summary>
    ''' A registry update asked of the engine is written, and its answer comes back to the request.
    ''' </summary>
    <Fact>
    Public Sub ARegistryUpdateIsWrittenAndAnsweredToItsRequest()
        StartEngineAndConnectClient()
        Dim stcValue As New MessageTranslator.rgValueInfo
        stcValue.strValueName = "Test Value"
        stcValue.strValueData = "written"

        Dim objReply As RemoteStation.MessageReply = Request(MessageTranslator.CreateRegistryUpdateRequest("HKEY_LOCAL_MACHINE\" & m_strSETTINGS_KEY, {stcValue}), MessageTranslator.EventTypes.rgRegistryActionReply)

        Assert.True(MessageTranslator.GetRegistryActionReply(objReply.Message).blnSuccess)
        Using objKey As RegistryKey = Registry.LocalMachine.OpenSubKey(m_strSETTINGS_KEY, True)
            Assert.Equal("written", objKey.GetValue("Test Value"))
            objKey.DeleteValue("Test Value")
        End Using
    End Sub

    ''' <summary>
    ''' A station database that cannot be read stops the start: the engine neither throws nor listens.
    ''' </summary>
    <Fact>
    Public Sub AnEngineWhoseDatabaseCannotBeReadDoesNotStart()
        Dim strDatabase As String = BaseObj.GetDatabasePath()
        File.WriteAllText(strDatabase, "not a database")

        m_objEngine.StartEngine()

        Assert.False(CanConnect(m_intEnginePort), "the engine listens")
        File.Delete(strDatabase)
    End Sub

    Private Sub StartEngineAndConnectClient()
        m_objServer.Start()
        m_objEngine.StartEngine()
        Assert.Equal(m_intEnginePort, New GlobalSettings().ServicePort)

        ' As the client: its own station, a connection to the engine at 127.0.0.1, replies filed
        ' where BaseObj waits for them.
        BaseObj.MessageReplies = m_colReplies
        m_rmsEngine = ConnectToEngine(0, m_intEnginePort, m_colReplies, AddressOf m_colPushed.Add)
        Assert.True(WaitUntil(Function() m_rmsEngine.Connected), "the client could not connect to the engine")
    End Sub

    Private Function Request(ByVal strMessage As String, ByVal enmReplyType As MessageTranslator.EventTypes) As RemoteStation.MessageReply
        Dim intID As Integer = MessageTranslator.GetRandomTransmissionID()
        m_rmsEngine.SendMessage(strMessage, intID, Date.Now)
        Assert.True(WaitUntil(Function() m_colReplies.Contains(enmReplyType, intID)), "no " & enmReplyType.ToString)
        Return m_colReplies(enmReplyType, intID)
    End Function

    Private Shared Function WaitUntil(ByVal fncCondition As Func(Of Boolean)) As Boolean
        Dim dteEnd As Date = Date.Now.AddSeconds(20)
        Do Until fncCondition()
            If Date.Now > dteEnd Then Return False
            Thread.Sleep(50)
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

End Class
