Option Explicit On

Imports System.IO

Namespace ION_Engine

''' <summary>
''' Writes the program's log. Each entry is one line (an exception with its stack trace may take
''' more) in the file [program name].log in the working folder, so the engine and the client each
''' keep their own file. A failure to write is swallowed: logging never stops the caller.
''' </summary>
Public Class Logger

    Friend Enum EventCategory
        None = 0
        Backup = 1
        Communication = 2
        FileTransfer = 3
        Operation = 4
        Restore = 5
        GeneralDebugInfo = 6
    End Enum

    Friend Enum EventID
        None = 0
        GeneralInfo = 1
        AbortZip = 2
        AutoUpdateCheck = 3
        AutoUpdateCheckerError = 4
        CompressorException = 5
        ConnectEventFired = 6
        ConnectRequestEventFired = 7
        CopyFileError = 8
        DuplicateItemRequested = 9
        ErrorFindingIONBOX = 10
        FileChunkerTick = 11
        JobAlreadyRunning = 12
        PurgeError = 13
        ReceiveCallback2Error = 14
        ReceiveOperationPurged = 15
        SendMessageError = 16
        StaleOperationStatusUpdate = 17
        SystemStateBackup = 18
        WaitForMoreDataError = 19
        Windows2000Disconnect = 20
    End Enum

    Private m_strLogPath As String
    Private ReadOnly m_objLock As New Object

    Friend Sub Log(ByVal strMessage As String, Optional ByVal enmType As EventLogEntryType = EventLogEntryType.Information)
        WriteEntry(strMessage, EventCategory.None, EventID.None, enmType)
    End Sub

    Friend Sub Log(ByVal strMessage As String, ByVal enmCategory As EventCategory, Optional ByVal enmType As EventLogEntryType = EventLogEntryType.Information)
        WriteEntry(strMessage, enmCategory, EventID.None, enmType)
    End Sub

    Friend Sub Log(ByVal strMessage As String, ByVal enmCategory As EventCategory, ByVal enmID As EventID, ByVal enmType As EventLogEntryType)
        WriteEntry(strMessage, enmCategory, enmID, enmType)
    End Sub

    Friend Sub Log(ByVal ex As Exception, Optional ByVal strContext As String = "")
        WriteEntry(GetExceptionText(ex, strContext), EventCategory.None, EventID.None, EventLogEntryType.Error)
    End Sub

    Friend Sub Log(ByVal ex As Exception, ByVal enmCategory As EventCategory)
        WriteEntry(GetExceptionText(ex, ""), enmCategory, EventID.None, EventLogEntryType.Error)
    End Sub

    Friend Sub Log(ByVal ex As Exception, ByVal enmCategory As EventCategory, ByVal enmID As EventID, ByVal strContext As String)
        WriteEntry(GetExceptionText(ex, strContext), enmCategory, enmID, EventLogEntryType.Error)
    End Sub

    ''' <summary>
    ''' The context first (where the caller was), then the exception with its stack trace.
    ''' </summary>
    Private Shared Function GetExceptionText(ByVal ex As Exception, ByVal strContext As String) As String
        Dim strException As String = "(no exception)"
        If ex IsNot Nothing Then strException = ex.ToString
        If strContext Is Nothing OrElse strContext = "" Then Return strException
        Return strContext & " - " & strException
    End Function

    ''' <summary>
    ''' The log file: the name of the running program with .log, in the working folder.
    ''' </summary>
    Friend ReadOnly Property LogFilePath() As String
        Get
            Return GetLogPath()
        End Get
    End Property

    Private Function GetLogPath() As String
        If m_strLogPath Is Nothing Then
            Dim strName As String = "ION"
            Dim objEntry As Reflection.Assembly = Reflection.Assembly.GetEntryAssembly
            If objEntry IsNot Nothing Then strName = Path.GetFileNameWithoutExtension(objEntry.Location)
            m_strLogPath = BaseObj.GetCurrentDirectory() & strName & ".log"
        End If
        Return m_strLogPath
    End Function

    Private Sub WriteEntry(ByVal strMessage As String, ByVal enmCategory As EventCategory, ByVal enmID As EventID, ByVal enmType As EventLogEntryType)
        Dim strLine As String = Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & enmType.ToString & vbTab & _
                                enmCategory.ToString & vbTab & enmID.ToString & vbTab & strMessage
        Try
            SyncLock m_objLock
                File.AppendAllText(GetLogPath(), strLine & Environment.NewLine)
            End SyncLock
        Catch ex As Exception
            'nowhere left to report it
        End Try
    End Sub

End Class

''' <summary>
''' Globals shared by every class of the program.
''' </summary>
Friend Module modGlobals

    Friend g_objLogger As New Logger

End Module

End Namespace
