Imports System.Net
Imports System.Threading
Imports ION_Engine
Imports Xunit

''' <summary>Messages between stations: built by MessageTranslator, carried by LocalStation and RemoteStation.</summary>
Public Class EngineWireTests

    ''' <summary>
    ''' A file chunk of every byte value, deflated by MessageTranslator and encrypted by RemoteStation,
    ''' crosses a real connection and comes out whole at the receiving station.
    ''' </summary>
    <Fact>
    Public Sub AFileChunkSentToAnotherStationArrivesWhole()
        Dim bytChunk(69999) As Byte
        Call New Random(7).NextBytes(bytChunk)
        For intPos As Integer = 0 To 255
            bytChunk(intPos) = CByte(intPos)
        Next

        Dim strReceived As String = Nothing
        Dim objArrived As New ManualResetEvent(False)
        Dim objReceiver As New LocalStation(IPAddress.Loopback, 0, 2, 65536, 65536, Nothing)
        AddHandler objReceiver.ReceiveComplete,
            Sub(objFrom As RemoteStation, bytMessage As Byte(), lngSize As Long, intTransmissionID As Integer, lngTime As Long, dteInitiated As Date)
                strReceived = SelreLin.Encoder.GetString(bytMessage)
                objArrived.Set()
            End Sub
        objReceiver.Listen(0)
        Dim objSender As New LocalStation(IPAddress.Loopback, 0, 3, 65536, 65536, Nothing)
        Dim objToReceiver As RemoteStation = objSender.CreateRemoteStation("127.0.0.1", CType(objReceiver.LocalEndpoint, IPEndPoint).Port, 65536, 65536)
        Try
            objToReceiver.Connect()
            Dim dteEnd As Date = Date.Now.AddSeconds(10)
            Do Until objToReceiver.Connected OrElse Date.Now > dteEnd
                Thread.Sleep(50)
            Loop
            objToReceiver.SendMessage(MessageTranslator.CreateRemoteRestoreFileChunk(11, 12, bytChunk, 1, 1, "C:\Data\file.bin"))

            Assert.True(objArrived.WaitOne(20000), "nothing arrived")
            Dim stcChunk As MessageTranslator.rsRemoteRestoreFileChunk = MessageTranslator.GetRemoteRestoreFileChunk(strReceived)
            Assert.Equal(12, stcChunk.intFileVersionID)
            Assert.Equal(bytChunk, stcChunk.bytChunks)
        Finally
            objToReceiver.Disconnect()
            objReceiver.StopListening()
        End Try
    End Sub

    ''' <summary>
    ''' A SQL backup's completion, as the engine builds it, is read back with its database, start and size.
    ''' </summary>
    <Fact>
    Public Sub ASqlBackupCompletionIsReadBackWithItsStartAndSize()
        Dim dteStart As Date = #12/1/2026 10:00:00 PM#
        Dim strMessage As String = MessageTranslator.CreateSQLBackupCompletedNotification("Docs", "HOST", "Sales", 1, 0, 0, 3145728, 3145728, 0, 0, 0, 0, 0, 0, False, 1D, dteStart, 3145728)

        Dim stcCompleted As MessageTranslator.jbSQLBackupCompleteNotification = MessageTranslator.GetSQLBackupCompletedNotification(strMessage)
        Assert.Equal("Sales", stcCompleted.strDatabase)
        Assert.Equal(dteStart, stcCompleted.dteStart)
        Assert.Equal(3145728L, stcCompleted.lngSize)
    End Sub

End Class
