' Stand-in for the programs' control of Microsoft Outlook: closing Outlook before its mail stores
' are backed up, starting it again afterwards, and finding its mail store files (.pst/.ost) and its
' executable. Outlook is a Windows program that can't be had here. This library does the same
' work from what the station has: it closes and starts a process named OUTLOOK, looks for the
' stores in the folders where Outlook keeps them under the user's profile, and for OUTLOOK.EXE
' under the program folders (where the framework names none, those of the ProgramFiles and
' ProgramFiles(x86) environment variables). Where there is no Outlook it finds nothing: an empty
' list, an empty path. Only the members the programs call exist.
Imports System.Collections
Imports System.Diagnostics
Imports System.IO

Public Class Outlook

    Private Const m_strPROCESS_NAME As String = "OUTLOOK"
    Private Const m_intCLOSE_WAIT_MS As Integer = 30000

    ''' <summary>
    ''' Asks every running Outlook to close its main window and waits up to 30 seconds for each
    ''' to end. Returns True when none is left running.
    ''' </summary>
    Public Shared Function CloseOutlook() As Boolean
        For Each objProcess As Process In Process.GetProcessesByName(m_strPROCESS_NAME)
            Try
                objProcess.CloseMainWindow()
                objProcess.WaitForExit(m_intCLOSE_WAIT_MS)
            Catch ex As Exception
                'The process may already have ended
            End Try
        Next
        Return Process.GetProcessesByName(m_strPROCESS_NAME).Length = 0
    End Function

    ''' <summary>
    ''' Starts Outlook unless it is running already. Throws when Outlook is not installed.
    ''' </summary>
    Public Shared Sub StartOutlook()
        If Process.GetProcessesByName(m_strPROCESS_NAME).Length > 0 Then Return
        Dim strPath As String = GetPathOfOutlookExecutable()
        If strPath = "" Then Throw New FileNotFoundException("Outlook cannot be found on this station.")
        Process.Start(strPath)
    End Sub

    ''' <summary>
    ''' The full path of OUTLOOK.EXE under the program folders, or "" when Outlook is not
    ''' installed. Where the framework gives no program folder (Mono on Linux), the folder is
    ''' taken from the ProgramFiles or ProgramFiles(x86) environment variable, as Windows sets it.
    ''' </summary>
    Public Shared Function GetPathOfOutlookExecutable() As String
        Dim lstRoots As New ArrayList
        For Each enmFolder As Environment.SpecialFolder In New Environment.SpecialFolder() {Environment.SpecialFolder.ProgramFiles, Environment.SpecialFolder.ProgramFilesX86}
            Dim strRoot As String = Environment.GetFolderPath(enmFolder)
            If strRoot = "" Then strRoot = Environment.GetEnvironmentVariable(If(enmFolder = Environment.SpecialFolder.ProgramFiles, "ProgramFiles", "ProgramFiles(x86)"))
            If strRoot <> "" AndAlso Not lstRoots.Contains(strRoot) Then lstRoots.Add(strRoot)
        Next
        For Each strRoot As String In lstRoots
            Dim strOffice As String = Path.Combine(strRoot, "Microsoft Office")
            If Directory.Exists(strOffice) Then
                For Each strFile As String In SafeGetFiles(strOffice, "OUTLOOK.EXE", SearchOption.AllDirectories)
                    Return strFile
                Next
            End If
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The mail store files of the current user: every .pst and .ost in the folders where Outlook
    ''' keeps them. With blnOnlyPSTs only the .pst files. An empty list where there are none.
    ''' </summary>
    Public Shared Function GetOutlookFilePaths(ByVal blnOnlyPSTs As Boolean) As ArrayList
        Dim lstPaths As New ArrayList
        Dim lstFolders As New ArrayList
        Dim strLocal As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim strDocuments As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
        If strLocal <> "" Then lstFolders.Add(Path.Combine(Path.Combine(strLocal, "Microsoft"), "Outlook"))
        If strDocuments <> "" Then lstFolders.Add(Path.Combine(strDocuments, "Outlook Files"))

        For Each strFolder As String In lstFolders
            If Not Directory.Exists(strFolder) Then Continue For
            For Each strFile As String In SafeGetFiles(strFolder, "*.*", SearchOption.TopDirectoryOnly)
                Dim strExtension As String = Path.GetExtension(strFile).ToLowerInvariant
                If strExtension = ".pst" OrElse (strExtension = ".ost" AndAlso Not blnOnlyPSTs) Then
                    If Not lstPaths.Contains(strFile) Then lstPaths.Add(strFile)
                End If
            Next
        Next
        Return lstPaths
    End Function

    ''' <summary>
    ''' Raised by BeginGetOutlookFilePaths, on its worker thread, with the stores it found.
    ''' </summary>
    Public Event OutlookStorePathsRetrieved(ByVal arlStores As ArrayList)

    ''' <summary>
    ''' Raised by BeginGetOutlookFilePaths, on its worker thread, when the search failed.
    ''' </summary>
    Public Event OutlookStorePathsRetrieveError(ByVal strError As String)

    ''' <summary>
    ''' GetOutlookFilePaths on a worker thread: returns at once and hands the list on through
    ''' OutlookStorePathsRetrieved (or the error through OutlookStorePathsRetrieveError).
    ''' </summary>
    Public Sub BeginGetOutlookFilePaths(ByVal blnOnlyPSTs As Boolean)
        Dim thdSearch As New Threading.Thread(
            Sub()
                Dim arlStores As ArrayList
                Try
                    arlStores = GetOutlookFilePaths(blnOnlyPSTs)
                Catch ex As Exception
                    RaiseEvent OutlookStorePathsRetrieveError(ex.Message)
                    Return
                End Try
                RaiseEvent OutlookStorePathsRetrieved(arlStores)
            End Sub)
        thdSearch.IsBackground = True
        thdSearch.Start()
    End Sub

    Private Shared Function SafeGetFiles(ByVal strFolder As String, ByVal strPattern As String, ByVal enmOption As SearchOption) As String()
        Try
            Return Directory.GetFiles(strFolder, strPattern, enmOption)
        Catch ex As Exception
            Return New String() {}
        End Try
    End Function

End Class
