Imports System.IO
Imports System.IO.Compression
Imports Xunit

''' <summary>ION_Updater.exe applies the newest downloaded update in its install folder.</summary>
Public Class UpdaterTests

    ''' <summary>A stand-in client that notes how it was started.</summary>
    Private Const CLIENT_SOURCE As String =
        "[assembly: System.Reflection.AssemblyFileVersion(""{0}"")]" & vbLf &
        "class P {{ static void Main(string[] a) {{ System.IO.File.WriteAllText(""started.txt"", ""{1} "" + string.Join("" "", a)); }} }}"

    <Fact>
    Public Sub AppliesTheNewestUpdateAndBacksUpTheFilesItReplaces()
        Dim strInstall As String = MakeInstallFolder("ION_Updater.exe")
        CompileProgram(String.Format(CLIENT_SOURCE, "1.2.3.4", "old"), Path.Combine(strInstall, "ION_Backup.exe"))
        File.WriteAllText(Path.Combine(strInstall, "ION_Backup.exe.config"), "<configuration />")
        File.WriteAllText(Path.Combine(strInstall, "ION_Engine.exe"), "engine 1")
        Dim strUpdates As String = Path.Combine(strInstall, "Updates")
        Directory.CreateDirectory(strUpdates)

        Dim strNew As String = Path.Combine(strInstall, "new")
        Directory.CreateDirectory(strNew)
        CompileProgram(String.Format(CLIENT_SOURCE, "2.0.0.0", "new"), Path.Combine(strNew, "ION_Backup.exe"))
        File.WriteAllText(Path.Combine(strNew, "ION_Engine.exe"), "engine 2")
        File.WriteAllText(Path.Combine(strNew, "ION_Updater.exe"), "updater 2")
        ZipFile.CreateFromDirectory(strNew, Path.Combine(strUpdates, "[2.0.0.0].zip"))
        File.WriteAllText(Path.Combine(strNew, "ION_Engine.exe"), "engine 1.5")
        ZipFile.CreateFromDirectory(strNew, Path.Combine(strUpdates, "[1.5.0.0].zip"))
        ' Backdating by two days makes the 1.5 zip older by both its version and its file time, so
        ' engine 2 is the expected result.
        File.SetLastWriteTime(Path.Combine(strUpdates, "[1.5.0.0].zip"), Date.Now.AddDays(-2))
        Directory.Delete(strNew, True)
        ' The updater's size is taken before the run. Comparing it afterwards shows that the
        ' updater in the zip did not replace the running one.
        Dim lngUpdater As Long = New FileInfo(Path.Combine(strInstall, "ION_Updater.exe")).Length

        ' The client starts the updater with its own PID and then ends; the engine, run by mono (its
        ' process is named mono-sgen, so it is found by its command line), ends later. The updater
        ' waits for both.
        Dim strRunning As String = Path.Combine(strInstall, "running")
        Directory.CreateDirectory(strRunning)
        CompileProgram("class P { static void Main() { System.Threading.Thread.Sleep(8000); } }", Path.Combine(strRunning, "ION_Engine.exe"))
        Using objEngine As Process = StartProgram(strRunning, "ION_Engine.exe"),
              objClient As Process = Process.Start("sleep", "2"),
              objUpdater As Process = StartProgram(strInstall, "ION_Updater.exe", objClient.Id.ToString)
            Assert.True(EndsWithin(objUpdater, 60), "the updater did not end")
            ' The engine lives 8 seconds, so its having exited by the time the updater ends shows
            ' that the updater waited for it.
            Assert.True(objEngine.HasExited, "the updater went on before the engine ended")
            Assert.True(objClient.HasExited, "the updater went on before the client ended")
        End Using

        Assert.Equal("engine 2", File.ReadAllText(Path.Combine(strInstall, "ION_Engine.exe")))
        ' The replaced engine is kept under Backup, in a folder named by the old client's version,
        ' 1.2.3.4.
        Assert.Equal("engine 1", File.ReadAllText(Path.Combine(strInstall, "Backup", "1.2.3.4", "ION_Engine.exe")))
        Assert.True(File.Exists(Path.Combine(strInstall, "Backup", "1.2.3.4", "ION_Backup.exe")))
        Assert.Equal(lngUpdater, New FileInfo(Path.Combine(strInstall, "ION_Updater.exe")).Length)
        ' The chosen zip is also unpacked under Updates, into a folder named by its version.
        Assert.Equal("engine 2", File.ReadAllText(Path.Combine(strUpdates, "2.0.0.0", "ION_Engine.exe")))
        Dim strStarted As String = Path.Combine(strInstall, "started.txt")
        Dim dteEnd As Date = Date.Now.AddSeconds(20)
        ' The new client is started by the updater and may write started.txt only after the
        ' updater has ended. The file is polled every 200 ms for up to 20 seconds.
        Do Until File.Exists(strStarted) OrElse Date.Now > dteEnd
            Threading.Thread.Sleep(200)
        Loop
        ' The new client writes "new" then its arguments joined by spaces: "new" + " " + "/s".
        Assert.Equal("new /s", File.ReadAllText(strStarted))
    End Sub

    <Fact>
    Public Sub SaysSoAndChangesNothingWhenNoUpdateWasDownloaded()
        Dim strInstall As String = MakeInstallFolder("ION_Updater.exe")
        File.WriteAllText(Path.Combine(strInstall, "ION_Engine.exe"), "engine 1")
        Directory.CreateDirectory(Path.Combine(strInstall, "Updates"))
        ' Without a bracketed version in its name, this zip is not taken as an update.
        File.WriteAllText(Path.Combine(strInstall, "Updates", "2.0.0.0.zip"), "not an update: no [version] in its name")

        Using objUpdater As Process = StartProgram(strInstall, "ION_Updater.exe")
            ' The updater is expected to show a box titled Updater within 30 seconds.
            Dim blnAsked As Boolean = AnswerWindow("Updater", 30)
            Assert.True(EndsWithin(objUpdater, 30), "the updater did not end")
            Assert.True(blnAsked, "no 'There is no update available!' box")
        End Using

        Assert.Equal("engine 1", File.ReadAllText(Path.Combine(strInstall, "ION_Engine.exe")))
        ' With no update applied, no Backup folder is made and the engine keeps its old content.
        Assert.False(Directory.Exists(Path.Combine(strInstall, "Backup")))
    End Sub

End Class
