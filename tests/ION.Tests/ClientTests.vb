Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Xunit

''' <summary>ION_Backup.exe, started as its users start it.</summary>
Public Class ClientTests

    ''' <summary>
    ''' A new station installed in a folder of its own, with a registry of its own (MONO_REGISTRY_PATH)
    ''' naming that folder and free ports for the engine and the client. The client, started alone,
    ''' starts the engine beside it, connects to it and, the station being unregistered, opens on
    ''' its registration screen.
    ''' </summary>
    <Fact>
    Public Sub StartsTheEngineConnectsAndOpensOnTheRegistrationScreen()
        Dim strFolder As String = MakeInstallFolder("ION_Backup.exe")
        For Each strFile As String In New String() {"ION_Backup.exe.config", "ION_Engine.exe", "ION_Engine.exe.config", "ION25_1.schema.sql"}
            File.Copy(Path.Combine(BinFolder, strFile), Path.Combine(strFolder, strFile))
        Next
        Dim strSoftware As String = Path.Combine(strFolder, "registry", "LocalMachine", "software")
        WriteRegistryValues(Path.Combine(strSoftware, "example vendor", "ion"), "WorkingPath", "string", strFolder)
        WriteRegistryValues(Path.Combine(strSoftware, "talrotix", "ion", "settings"), "Service Port", "int", GetFreePort().ToString, "Client Port", "int", GetFreePort().ToString)

        Dim objStart As New ProcessStartInfo("mono", "ION_Backup.exe /s")
        objStart.WorkingDirectory = strFolder
        objStart.UseShellExecute = False
        objStart.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(strFolder, "registry")
        objStart.EnvironmentVariables("MONO_IOMAP") = "all"
        objStart.EnvironmentVariables("HOME") = strFolder
        Using objClient As Process = Process.Start(objStart)
            Try
                Assert.True(WaitUntil(Function() ReadShared(Path.Combine(strFolder, "ION_Engine.log")).Contains("Listening on port"), 60), "the client did not start the engine")
                Assert.True(WaitUntil(Function() ReadShared(Path.Combine(strFolder, "ION_Backup.log")).Contains("Connection event fired"), 60), "the client did not connect to the engine")
                Assert.True(WaitUntil(Function() RunTool("xdotool", "search --name ""^Step 1 - Customer ID$""").Trim() <> "", 60), "no registration screen")
                Assert.Equal("", RunTool("xdotool", "search --name ""^Error$""").Trim())
                Assert.False(objClient.HasExited)
            Finally
                If Not objClient.HasExited Then objClient.Kill()
                For Each intEngine As Integer In ProcessesRunning(Path.Combine(strFolder, "ION_Engine.exe"))
                    Process.GetProcessById(intEngine).Kill()
                Next
            End Try
        End Using
    End Sub

    ''' <summary>The IDs of the processes whose command line names this file (Mono names them all "mono").</summary>
    Private Shared Function ProcessesRunning(ByVal strProgram As String) As List(Of Integer)
        Dim lstIDs As New List(Of Integer)
        For Each strProc As String In Directory.GetDirectories("/proc")
            Dim intID As Integer
            If Not Integer.TryParse(Path.GetFileName(strProc), intID) Then Continue For
            Try
                If File.ReadAllText(Path.Combine(strProc, "cmdline")).Contains(strProgram) Then lstIDs.Add(intID)
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
        Next
        Return lstIDs
    End Function

    Private Shared Function ReadShared(ByVal strFile As String) As String
        Try
            Using objReader As New StreamReader(New FileStream(strFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                Return objReader.ReadToEnd()
            End Using
        Catch ex As IOException
            Return ""
        End Try
    End Function

    Private Shared Function WaitUntil(ByVal fncCondition As Func(Of Boolean), ByVal intSeconds As Integer) As Boolean
        Dim dteEnd As Date = Date.Now.AddSeconds(intSeconds)
        Do Until fncCondition()
            If Date.Now > dteEnd Then Return False
            Threading.Thread.Sleep(250)
        Loop
        Return True
    End Function

    ''' <summary>A key of Mono's file registry: its values, each given as name, type, value.</summary>
    Private Shared Sub WriteRegistryValues(ByVal strKeyFolder As String, ByVal ParamArray aryNameTypeValue() As String)
        Directory.CreateDirectory(strKeyFolder)
        Dim xmlValues As New Xml.Linq.XElement("values")
        For i As Integer = 0 To aryNameTypeValue.Length - 1 Step 3
            xmlValues.Add(New Xml.Linq.XElement("value", New Xml.Linq.XAttribute("name", aryNameTypeValue(i)), New Xml.Linq.XAttribute("type", aryNameTypeValue(i + 1)), aryNameTypeValue(i + 2)))
        Next
        xmlValues.Save(Path.Combine(strKeyFolder, "values.xml"))
    End Sub

End Class
