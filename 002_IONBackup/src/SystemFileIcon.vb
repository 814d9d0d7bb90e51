' Looks up small shell icons for paths and gives folders a custom icon through the Windows shell.
' Icon lookups call SHGetFileInfo from shell32 with a SHFILEINFO buffer. They copy the returned
' native icon into a managed Icon and then free the native handle with DestroyIcon. Paths that
' exist are queried directly; paths that don't fall back to a lookup by name and attributes that
' doesn't access the file. Errors are logged and turn into Nothing or False.
Imports System.Runtime.InteropServices

Imports Microsoft.VisualBasic
Imports System
Imports System.IO
Imports System.Diagnostics
Imports System.Drawing
Public Class SystemFileIcon

    ''' <summary>
    ''' These flag values are combined with Or into SHGetFileInfo's uFlags; SHGFI_USEFILEATTRIBUTES
    ''' makes the shell work from the path's name and the passed attribute instead of the file
    ''' itself.
    ''' </summary>
    Private Const SHGFI_ICON As Long = &H100
    Private Const SHGFI_SMALLICON As Long = &H1
    Private Const SHGFI_LARGEICON As Long = &H0
    Private Const SHGFI_USEFILEATTRIBUTES As Long = &H10
    Private Const FILE_ATTRIBUTE_NORMAL As Long = &H80

    Dim nIndex As Long = 0

    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" _
  (ByVal pszPath As String, _
        ByVal dwFileAttributes As Integer, _
        ByRef psfi As SHFILEINFO, _
        ByVal cbFileInfo As Integer, _
        ByVal uFlags As Integer) As IntPtr

    Private Declare Auto Function DestroyIcon Lib "user32.dll" (ByVal hIcon As IntPtr) As Boolean

    ' A structure used to store file information
    Private Structure SHFILEINFO
        Public hIcon As IntPtr ' : icon handle
        Public iIcon As Integer ' : index to the system image list
        Public dwAttributes As Integer
        ''' <summary>
        ''' The fixed 260 and 80 character lengths match the native structure layout, so
        ''' Marshal.SizeOf reports the size SHGetFileInfo expects.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> _
      Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
            Public szTypeName As String
    End Structure

    ''' <summary>
    ''' Copies the icon into the folder and writes a desktop.ini that points at it, with the given
    ''' info tip. Returns True only when every step succeeds, and False when the folder is missing
    ''' or any step throws. If a file with the icon's name already exists in the folder, File.Copy
    ''' throws and the result is False.
    ''' </summary>
    Friend Shared Function ChangeFolderIcon(ByVal strFolderPath As String, ByVal strInfoTip As String, ByVal strIconPath As String) As Boolean
        If Directory.Exists(strFolderPath) Then
            Try

                If Not (strFolderPath.EndsWith(System.IO.Path.DirectorySeparatorChar)) Then strFolderPath &= System.IO.Path.DirectorySeparatorChar

                Dim strIconIniPath As String = strFolderPath & "desktop.ini"
                If File.Exists(strIconIniPath) Then
                    ' An earlier desktop.ini is usually hidden and read-only, and deleting a
                    ' read-only file throws, so its attributes are reset first.
                    File.SetAttributes(strIconIniPath, FileAttributes.Normal)
                    File.Delete(strIconIniPath)
                End If

                File.Copy(strIconPath, strFolderPath & System.IO.Path.GetFileName(strIconPath))

                Dim objWriter As System.IO.StreamWriter
                objWriter = New System.IO.StreamWriter(strIconIniPath, False)

                objWriter.WriteLine("[.ShellClassInfo]")
                objWriter.WriteLine("ConfirmFileOp = 1")
                objWriter.WriteLine("NoSharing = 1")
                ' The icon is named without a directory, so it resolves against the folder it was
                ' copied into above.
                objWriter.WriteLine("IconFile = " & System.IO.Path.GetFileName(strIconPath))
                objWriter.WriteLine("IconIndex = 0")
                objWriter.WriteLine("InfoTip = " & strInfoTip)

                objWriter.Close()

                ' Set the correct file attributes
                File.SetAttributes(strIconIniPath, FileAttributes.Hidden Or FileAttributes.ReadOnly)
                Dim objFolder As New DirectoryInfo(strFolderPath)
                ' Windows reads desktop.ini only for folders marked read-only or system, so this
                ' flag is what makes the custom icon appear.
                objFolder.Attributes = objFolder.Attributes Or FileAttributes.ReadOnly

                Return True

            Catch ex As Exception
                g_objLogger.Log(ex, "")
                Return False
            End Try
        Else
            ' The folder does not exist, so return false
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the shell's small icon for a path, or Nothing when none is found or an error is
    ''' logged.
    ''' </summary>
    Friend Shared Function GetSmallIconForFile(ByVal strFilePath As String) As Drawing.Icon
        Dim ico As Drawing.Icon = Nothing
        Try
            If File.Exists(strFilePath) Or Directory.Exists(strFilePath) Then
                Dim nRes As IntPtr
                Dim fi As New SHFILEINFO()
                ' Pre-filled to the marshalled lengths so the buffer passed to the shell is fully
                ' sized.
                fi.szDisplayName = New String(Chr(0), 260)
                fi.szTypeName = New String(Chr(0), 80)
                nRes = SHGetFileInfo(strFilePath, 0, fi, Marshal.SizeOf(fi), SHGFI_ICON Or SHGFI_SMALLICON)
                ' A zero handle means the shell found no icon.
                If fi.hIcon.ToInt64 = 0 Then
                    ico = Nothing
                Else
                    ' Clone gives an Icon that doesn't depend on the native handle, which is
                    ' destroyed on the next line.
                    ico = DirectCast(Drawing.Icon.FromHandle(fi.hIcon).Clone(), Drawing.Icon)
                    DestroyIcon(fi.hIcon)
                End If
            Else
                Dim _fileExt As String = Path.GetExtension(strFilePath)
                ' For example, "D:\gone\report.pdf" no longer exists but still gets the PDF type
                ' icon.
                If _fileExt <> "" Then
                    ico = GetSmallIconByExtension(strFilePath)
                Else
                    If strFilePath.EndsWith(System.IO.Path.DirectorySeparatorChar) Then
                        ' A missing path ending in a separator is treated as a folder and shown
                        ' with the Program Files folder's icon; that folder exists, so the
                        ' recursive call takes the direct branch.
                        strFilePath = My.Computer.FileSystem.SpecialDirectories.ProgramFiles
                        ico = GetSmallIconForFile(strFilePath)
                    Else
                        ico = GetSmallIconByExtension(strFilePath)
                    End If


                End If
            End If
        Catch ex As Exception
            g_objLogger.Log("Error in setting small icon file - " & ex.ToString, EventLogEntryType.Error)
        End Try
        Return ico
    End Function

    ''' <summary>
    ''' Despite its name, the parameter can be a full path; with SHGFI_USEFILEATTRIBUTES the shell
    ''' derives the icon from the name's extension and FILE_ATTRIBUTE_NORMAL.
    ''' </summary>
    Private Shared Function GetSmallIconByExtension(ByVal strExtension As String) As Drawing.Icon
        Dim fi As New SHFILEINFO()
        SHGetFileInfo(strExtension, _
    FILE_ATTRIBUTE_NORMAL, _
     fi, _
     Marshal.SizeOf(fi), _
     SHGFI_ICON Or _
     SHGFI_SMALLICON Or _
     SHGFI_USEFILEATTRIBUTES)
        GetSmallIconByExtension = DirectCast(Drawing.Icon.FromHandle(fi.hIcon).Clone(), Drawing.Icon)
        DestroyIcon(fi.hIcon)
    End Function
End Class
