Imports System.Security.Cryptography
Imports System.IO

Namespace ION_Engine
''' <summary>
''' Shared helpers that turn byte counts, durations and paths into text. Shared members cannot read
''' the instance byte constants below.
''' </summary>
Public Class Formatter
    Private m_lngBYTES_IN_A_GIG As Long = 1073741824
    Private m_lngBYTES_IN_A_MEG As Long = 1048576
    Private m_lngBYTES_IN_A_KILO As Long = 1024
    ''' <summary>
    ''' NOT IMPLEMEMTED YET
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <param name="strKey"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function EncryptString(ByVal strValue As String, ByVal strKey As String) As String
        Dim csp As New RSACryptoServiceProvider() 'from the top of this module we've imported the System.Security.Cryptography namespace
        Return ""
    End Function
    ''' <summary>
    ''' This function checks the last character of a given directory path string and appends the
    ''' current Directory Separator Character if necessary.  This is mostly required when you are
    ''' building a string of folder names to compose a path.
    ''' </summary>
    ''' <param name="strPath">A path such as C:\WINDOWS or \\server\share</param>
    ''' <returns>String</returns>
    ''' <remarks>If the string given ends in the current directory separator character,
    ''' it is not appended again.  If the last character in the string is NOT a
    ''' Directory Separator Character, it IS appended and returned.</remarks>
    Friend Shared Function AppendDirectorySeparatorIfNecessary(ByVal strPath As String) As String
        'Check to see if the path provided ends with the proper Directory Separator Character
        '----------------------------------------------------------------------------------------
        If Not strPath.EndsWith(Path.DirectorySeparatorChar) And strPath.Trim <> "" Then
            'The last character in the strPath param is not the separator, add one
            '------------------------------------------------------------------------------
            strPath = strPath & Path.DirectorySeparatorChar
        End If
        ' Empty or whitespace-only input comes back unchanged, so "" never becomes a bare "\".
        ' Example: C:\WINDOWS returns C:\WINDOWS\. A null path throws.
        Return strPath
    End Function
    ''' <summary>
    ''' Pass this function a string to be verified as a valid file name.
    ''' </summary>
    ''' <param name="strValue">The string to test</param>
    ''' <returns>Boolean True if the string contains any invalid filename characters.
    ''' False if it does not.</returns>
    ''' <remarks></remarks>
    Friend Shared Function DoesStringContainInvalidFileCharacters(ByVal strValue As String) As Boolean
        'Get all of the Invalid Filename Characters for this machine
        '-----------------------------------------------------------
        Dim arrChars As Char() = Path.GetInvalidFileNameChars()
        'Iterate through the characters one by one
        '-----------------------------------------
        For Each chrValue As Char In arrChars
            If strValue.Contains(chrValue) = True Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Thsi function changes the icon (and optionally the infotip) of a Windows Folder
    ''' </summary>
    ''' <param name="strFolderPath">The path of the folder to change the icon for</param>
    ''' <param name="strInfoTip">The text to display in the Folders Info Tip (optional)</param>
    ''' <param name="strIconPath">A string with the path and filename of the icon desired.  This must be a .ICO file.</param>
    ''' <returns>boolean True if successful, False otherwise</returns>
    ''' <remarks></remarks>
    Friend Shared Function ChangeFolderIcon(ByVal strFolderPath As String, ByVal strInfoTip As String, ByVal strIconPath As String) As Boolean
        ' Both checks run even when the first one fails. If either item is missing, the warning is
        ' logged and the function ends with the Boolean default, False.
        If Directory.Exists(strFolderPath) = True And File.Exists(strIconPath) = True Then
            Try
                'Add a Directory Separator Character (if required)
                '-------------------------------------------------
                strFolderPath = AppendDirectorySeparatorIfNecessary(strFolderPath)
                ' Any existing desktop.ini is deleted and fully replaced, so its other settings
                ' are lost.
                Dim strIniPath As String = strFolderPath & "desktop.ini"
                'Check to see if an ini exists
                '-----------------------------
                If File.Exists(strIniPath) = True Then
                    File.Delete(strIniPath)
                End If
                'Now lets create the new desktop.ini
                '-----------------------------------
                Using sw As New StreamWriter(strIniPath, False)
                'MUST copy the icon into the folder!
                '-----------------------------------
                File.Copy(strIconPath, strFolderPath & Path.GetFileName(strIconPath), True)
                File.SetAttributes(strIconPath, FileAttributes.Hidden)
                sw.WriteLine("[.ShellClassInfo]")
                sw.WriteLine("ConfirmFileOp = 1")
                sw.WriteLine("NoSharing = 1") 'No longer applies to XP (legacy from Win9x)
                ' IconFile is written as a bare file name, so it resolves against the copy placed
                ' in this folder, not the source path.
                sw.WriteLine("IconFile = " & Path.GetFileName(strIconPath))
                sw.WriteLine("IconIndex = 0")
                ' An empty strInfoTip still writes an InfoTip key with no text.
                sw.WriteLine("InfoTip = " & strInfoTip)
                ' The writer is closed before its attributes are changed, so the file is flushed
                ' and released first.
                sw.Close()
                End Using
                'As per Microsoft Windows policy, we need to mark the desktop.ini as Hidden AND System
                '--------------------------------------------------------------------------------------
                File.SetAttributes(strIniPath, FileAttributes.Hidden Or FileAttributes.System)
                'Now mark the folder as "System" to enable it to look at the desktop.ini file
                '---------------------------------------------------------------------------
                If File.GetAttributes(strFolderPath) <> FileAttributes.System Then
                    File.SetAttributes(strFolderPath, FileAttributes.System)
                End If
                Return True
            Catch ex As Exception
                ' Any IO or permission failure along the way is logged and reported as False.
                ' Files already written stay in place.
                g_objLogger.Log(ex, "")
                Return False
            End Try
        Else
            g_objLogger.Log("Folder or Icon does not exist.  Folder Icon update failed.", EventLogEntryType.Warning)
        End If
    End Function
    ''' <summary>
    ''' Determine the appropriate unit of measure for a given byte count.
    ''' </summary>
    ''' <param name="lngBytes">The number of bytes to convert</param>
    ''' <returns>String</returns>
    ''' <remarks>Bytes will be returned if size is less than 1 KB.</remarks>
    Friend Shared Function GetSizeFromByteCount(ByVal lngBytes As Long) As String
        ' The thresholds are 1024^3, 1024^2 and 1024, matching the binary units the converters
        ' divide by. Negative counts fall through to the Bytes branch. Example: 1536 returns "1.50
        ' KB", and 5368709120 returns "5.00 GB".
        If lngBytes >= 1073741824 Then
            Return ConvertBytesToGigabytes(lngBytes)
        ElseIf lngBytes >= 1048576 Then
            Return ConvertBytesToMegaBytes(lngBytes)
        ElseIf lngBytes >= 1024 Then
            Return ConvertBytesToKiloBytes(lngBytes)
        Else
            ' Grouping follows the current culture, so 1023 gives "1,023 Bytes" under en-US.
            Return Format(lngBytes, "###,##0") & " Bytes"
        End If
    End Function
    ''' <summary>
    ''' Accepts Bytes (in long format) and then converts this value appropriately.
    ''' </summary>
    ''' <param name="lngBytes">The size value in bytes to convert</param>
    ''' <returns>String</returns>
    ''' <remarks></remarks>
    Friend Shared Function ConvertBytesToMegaBytes(ByVal lngBytes As Double) As String
        ' The parameter is Double, so a Long argument widens implicitly. Example: 2621440 bytes
        ' gives "2.50 MB".
        Return Format(lngBytes / 1024 / 1024, "###,###,##0.00") & " MB"
    End Function
    Friend Shared Function ConvertBytesToKiloBytes(ByVal lngBytes As Long) As String
        Return Format(lngBytes / 1024, "###,###,##0.00") & " KB"
    End Function
    Friend Shared Function ConvertBytesToGigabytes(ByVal lngBytes As Double) As String
        Return Format(lngBytes / 1024 / 1024 / 1024, "###,###,##0.00") & " GB"
    End Function
    ''' <summary>
    ''' Translates seconds to English (converting to days/hours/minutes/seconds)
    ''' </summary>
    ''' <param name="lngSeconds">number of seconds to convert</param>
    ''' <returns>String</returns>
    ''' <remarks>Intended to be used for TimeSpan</remarks>
    Friend Shared Function GetDateTimePrettyString(ByVal lngSeconds As Long) As String
        Dim intSeconds As Integer
        Dim strReturn As String
        ' Values above Integer.MaxValue (2147483647 seconds) fail TryParse and throw instead of
        ' returning text.
        If Integer.TryParse(lngSeconds.ToString, intSeconds) Then
            Dim ts As New TimeSpan(0, 0, 0, intSeconds)
            strReturn = ""
            ' Zero components are skipped, so 3600 gives "1 Hours", not "1 Hours : 0 Minutes".
            If ts.Days <> 0 Then strReturn = ts.Days.ToString & " Days : "
            If ts.Hours <> 0 Then strReturn = strReturn & ts.Hours.ToString & " Hours : "
            If ts.Minutes <> 0 Then strReturn = strReturn & ts.Minutes.ToString & " Minutes : "
            If ts.Seconds <> 0 Then strReturn = strReturn & ts.Seconds.ToString & " Seconds : "
            If strReturn = "" Then
                Return strReturn
            Else
                ' Strips the trailing " : " separator. Example: 90061 seconds gives "1 Days : 1
                ' Hours : 1 Minutes : 1 Seconds". Zero returns the empty string.
                Return Left(strReturn, strReturn.Length - 3)
            End If
        Else
            Throw New Exception("Cannot convert Seconds :: Overflow")
        End If
    End Function
    ''' <summary>
    ''' Translates a millisecond value to English
    ''' </summary>
    ''' <param name="lngMilliseconds">the millisecond value to convert</param>
    ''' <returns>String</returns>
    ''' <remarks>This function is intended to be used for an elapsed process time value</remarks>
    Friend Shared Function GetProcessingTimePrettyString(ByVal lngMilliseconds As Long) As String
        Dim intMilliseconds As Integer
        Dim strReturn As String
        ' Unlike the seconds version, overflow returns a message string rather than throwing. The
        ' Integer limit caps input at about 24.8 days of milliseconds.
        If Integer.TryParse(lngMilliseconds.ToString, intMilliseconds) Then
            Dim ts As New TimeSpan(0, 0, 0, 0, intMilliseconds)
            strReturn = ""
            If ts.Days <> 0 Then strReturn = ts.Days.ToString & " Days : "
            If ts.Hours <> 0 Then strReturn = strReturn & ts.Hours.ToString & " Hours : "
            If ts.Minutes <> 0 Then strReturn = strReturn & ts.Minutes.ToString & " Minutes : "
            If ts.Seconds <> 0 Then strReturn = strReturn & ts.Seconds.ToString & " Seconds : "
            If ts.Milliseconds <> 0 Then strReturn = strReturn & ts.Milliseconds.ToString & " Milliseconds : "
            If strReturn = "" Then
                Return strReturn
            Else
                ' Example: 3723004 returns "1 Hours : 2 Minutes : 3 Seconds : 4 Milliseconds".
                Return Left(strReturn, strReturn.Length - 3)
            End If
        Else
            Return "Cannot convert milliseconds :: overflow"
        End If
    End Function
End Class
End Namespace
