Option Strict On
Option Explicit On

Imports Microsoft.Win32

Module modGlobals

    Friend Function GetCurrentDirectory() As String

        Dim objReg As RegistryKey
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

End Module
