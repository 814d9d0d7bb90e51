Option Strict On
Option Explicit On

Imports Microsoft.Win32

Module modGlobals

    Friend Function GetCurrentDirectory() As String

        Dim objReg As RegistryKey = Nothing
        Dim objWorkingDir As Object
        Dim strPath As String

        Try
            objReg = Registry.LocalMachine.OpenSubKey("SOFTWARE\EXAMPLE VENDOR\ION", False)
            objWorkingDir = objReg.GetValue("WorkingPath")
            If Not objWorkingDir Is Nothing Then
                strPath = objWorkingDir.ToString
            Else
                strPath = ""
            End If
        Catch ex As Exception
            strPath = ""
        Finally
            If objReg IsNot Nothing Then objReg.Close()
        End Try

        If strPath = "" Then
            strPath = System.Reflection.Assembly.GetExecutingAssembly.Location.ToString
            strPath = System.IO.Path.GetDirectoryName(strPath)
        End If

        If Not strPath.EndsWith(System.IO.Path.DirectorySeparatorChar) Then strPath &= System.IO.Path.DirectorySeparatorChar

        'RETURN THE PATH
        Return strPath

    End Function

    ''' <summary>
    ''' Waits up to the given time for a process to end. It polls HasExited, because under Mono
    ''' WaitForExit returns False at once for a process that this program did not start.
    ''' </summary>
    Friend Function WaitForProcessToExit(ByVal objProcess As System.Diagnostics.Process, ByVal intMilliseconds As Integer) As Boolean

        Dim dteEnd As Date = Date.Now.AddMilliseconds(intMilliseconds)

        Do Until objProcess.HasExited
            If Date.Now > dteEnd Then Return False
            System.Threading.Thread.Sleep(250)
        Loop

        Return True

    End Function

    ''' <summary>
    ''' The processes of one of ION's programs, found by process name. Under Mono every managed
    ''' program is named mono-sgen, so where no process has the name, the processes whose command
    ''' line (/proc/[pid]/cmdline) runs the program's .exe are returned.
    ''' </summary>
    Friend Function GetProgramProcesses(ByVal strProgramName As String) As System.Diagnostics.Process()

        Dim objProcesses() As System.Diagnostics.Process = System.Diagnostics.Process.GetProcessesByName(strProgramName)
        If objProcesses.Length > 0 OrElse Not Directory.Exists("/proc") Then Return objProcesses

        Dim lstProcesses As New List(Of System.Diagnostics.Process)
        For Each objProcess As System.Diagnostics.Process In System.Diagnostics.Process.GetProcesses()
            Try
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

End Module
