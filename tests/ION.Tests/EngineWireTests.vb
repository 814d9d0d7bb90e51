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

End Class
