' STAND-IN for the commercial Dart PowerTCP Zip component (Dart.PowerTCP.Zip.dll), which can't be had.
' It holds only the members that the updater, the client and the engine call, and hands the real
' zipping and unzipping (passwords, standard and WinZip AES encryption, compression levels) on to the
' NuGet package DotNetZip. DotNetZip writes AES in 128 and 256 bits only: AES192 is written as AES256.
' The numbers of the enums are stored by ION in its database, so they must not change.
Imports System.IO
Imports System.Threading.Tasks
Imports Ionic.Zip

''' <summary>
''' Zipping and unzipping go through a DotNetZip ZipFile, and each of its entries is wrapped as an
''' ArchiveItem in a list that Item and Count expose. Open replaces the ZipFile with one read from a
''' path or stream and lists its entries, while Add puts files or a stream into the current ZipFile.
''' Zip first sets each item's compression level, and its encryption when both DefaultEncryption and
''' Password are set, then saves; Unzip extracts each item, using Password when there is one.
''' DotNetZip's progress is passed on as the Progress event and is cancelled after Abort, which
''' holds until Clear or Open runs.
''' </summary>
Public Enum CompressionLevel
    Normal = 1
    Fast = 2
    Fastest = 3
    Best = 4
    Maximum = 4
End Enum

Public Enum Encryption
    None = 0
    Standard = 1
    AES128 = 2
    AES192 = 3
    AES256 = 4
End Enum

Public Enum Overwrite
    Always = 0
End Enum

Public Class DiskEventArgs
    Inherits EventArgs
End Class

Public Class EndEventArgs
    Inherits EventArgs
End Class

Public Class ExceptionEventArgs
    Inherits EventArgs

    Public Sub New(ByVal ex As System.Exception)
        Me.Exception = ex
    End Sub

    Public ReadOnly Property Exception As System.Exception
End Class

Public Class ProgressEventArgs
    Inherits EventArgs

    Public Sub New(ByVal lngProcessed As Long, ByVal lngTotal As Long)
        ProcessedTotalBytes = lngProcessed
        TotalBytes = lngTotal
    End Sub

    Public ReadOnly Property ProcessedTotalBytes As Long
    Public ReadOnly Property TotalBytes As Long
End Class

''' <summary>One file of an archive: a file or stream added for zipping, or an entry of an opened zip.</summary>
Public Class ArchiveItem

    Private ReadOnly m_objArchive As Archive
    Friend ReadOnly Entry As ZipEntry

    Friend Sub New(ByVal objArchive As Archive, ByVal objEntry As ZipEntry)
        m_objArchive = objArchive
        Entry = objEntry
    End Sub

    Public Property Name As String
        Get
            Return Entry.FileName
        End Get
        Set(ByVal value As String)
            Entry.FileName = value
        End Set
    End Property

    Public Sub Unzip(ByVal strDirectory As String, ByVal blnPreservePath As Boolean, ByVal enmOverwrite As Overwrite)
        m_objArchive.ExtractEntry(Entry, strDirectory, blnPreservePath)
    End Sub

    Public Sub Unzip(ByVal objStream As Stream)
        If m_objArchive.Password = "" Then Entry.Extract(objStream) Else Entry.ExtractWithPassword(objStream, m_objArchive.Password)
    End Sub

End Class

Public Class Archive
    Inherits System.ComponentModel.Component

    Public Event BusyChanged(ByVal sender As Object, ByVal e As EventArgs)
    Public Event Disk(ByVal sender As Object, ByVal e As DiskEventArgs)
    Public Event EndUnzip(ByVal sender As Object, ByVal e As EndEventArgs)
    Public Event EndZip(ByVal sender As Object, ByVal e As EndEventArgs)
    Public Event Exception(ByVal sender As Object, ByVal e As ExceptionEventArgs)
    Public Event Progress(ByVal sender As Object, ByVal e As ProgressEventArgs)

    Private m_objZip As ZipFile = NewZipFile()
    Private m_lstItems As New List(Of ArchiveItem)
    Private m_blnBusy As Boolean
    Private m_blnAbort As Boolean

    Public Property Password As String = ""
    Public Property DefaultEncryption As Encryption = Encryption.None
    Public Property CompressionLevel As CompressionLevel = CompressionLevel.Normal
    Public Property Overwrite As Overwrite = Overwrite.Always

    Public ReadOnly Property Busy As Boolean
        Get
            Return m_blnBusy
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As ArchiveItem
        Get
            Return m_lstItems(intIndex)
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return m_lstItems.Count
        End Get
    End Property

    ''' <summary>Opens a zip file for unzipping; its entries become the items.</summary>
    Public Sub Open(ByVal strPath As String)
        Clear()
        m_objZip = ZipFile.Read(LocalPath(strPath))
        AddEntries()
    End Sub

    Public Sub Open(ByVal objStream As Stream)
        Clear()
        m_objZip = ZipFile.Read(objStream)
        AddEntries()
    End Sub

    ''' <summary>Adds a file, or the files that a * or ? pattern in the name matches, stored by their names alone.</summary>
    Public Sub Add(ByVal strPath As String)
        strPath = LocalPath(strPath)
        Dim strFolder As String = Path.GetDirectoryName(strPath)
        If strFolder = "" Then strFolder = "."
        Dim strName As String = Path.GetFileName(strPath)
        If strName.IndexOfAny(New Char() {"*"c, "?"c}) < 0 Then
            AddItem(m_objZip.AddFile(strPath, ""))
        Else
            Dim strFiles() As String = Directory.GetFiles(strFolder, strName)
            If strFiles.Length = 0 Then Throw New FileNotFoundException("No file matches " & strPath, strPath)
            For Each strFile As String In strFiles
                AddItem(m_objZip.AddFile(strFile, ""))
            Next
        End If
    End Sub

    ''' <summary>Adds a stream; its name is set afterwards through Item(i).Name.</summary>
    Public Sub Add(ByVal objStream As Stream)
        AddItem(m_objZip.AddEntry("Stream" & (m_lstItems.Count + 1).ToString, objStream))
    End Sub

    Public Sub Zip(ByVal strPath As String)
        RunZip(Sub(z) z.Save(LocalPath(strPath)))
    End Sub

    Public Sub Zip(ByVal objStream As Stream)
        RunZip(Sub(z) z.Save(objStream))
    End Sub

    Public Sub Unzip(ByVal strDirectory As String)
        SetBusy(True)
        Try
            For Each objItem As ArchiveItem In m_lstItems
                If m_blnAbort Then Exit For
                ExtractEntry(objItem.Entry, strDirectory, True)
            Next
        Finally
            SetBusy(False)
            RaiseEvent EndUnzip(Me, New EndEventArgs)
        End Try
    End Sub

    ''' <summary>Unzips on another thread; faults are told through the Exception event.</summary>
    Public Function BeginUnzip(ByVal strDirectory As String, ByVal objState As Object) As IAsyncResult
        SetBusy(True)
        Return Task.Factory.StartNew(Sub(state)
                                         Try
                                             Unzip(strDirectory)
                                         Catch ex As System.Exception
                                             RaiseEvent Exception(Me, New ExceptionEventArgs(ex))
                                             SetBusy(False)
                                         End Try
                                     End Sub, objState)
    End Function

    Public Sub Abort()
        m_blnAbort = True
    End Sub

    ''' <summary>Puts the settings back to their defaults; an abort asked for stays until Clear.</summary>
    Public Sub Reset()
        Password = ""
        DefaultEncryption = Encryption.None
        CompressionLevel = CompressionLevel.Normal
    End Sub

    ''' <summary>Drops every item and closes the opened zip.</summary>
    Public Sub Clear()
        m_lstItems.Clear()
        m_objZip.Dispose()
        m_objZip = NewZipFile()
        m_blnAbort = False
    End Sub

    Friend Sub ExtractEntry(ByVal objEntry As ZipEntry, ByVal strDirectory As String, ByVal blnPreservePath As Boolean)
        strDirectory = LocalPath(strDirectory)
        If Not blnPreservePath Then
            Dim strTarget As String = Path.Combine(strDirectory, Path.GetFileName(objEntry.FileName))
            Using objOut As New FileStream(strTarget, FileMode.Create, FileAccess.Write)
                If Password = "" Then objEntry.Extract(objOut) Else objEntry.ExtractWithPassword(objOut, Password)
            End Using
            File.SetLastWriteTime(strTarget, objEntry.LastModified)
        ElseIf Password = "" Then
            objEntry.Extract(strDirectory, ExtractExistingFileAction.OverwriteSilently)
        Else
            objEntry.ExtractWithPassword(strDirectory, ExtractExistingFileAction.OverwriteSilently, Password)
        End If
    End Sub

    Private Sub RunZip(ByVal objSave As Action(Of ZipFile))
        SetBusy(True)
        Try
            For Each objItem As ArchiveItem In m_lstItems
                With objItem.Entry
                    .CompressionLevel = ZlibLevel(CompressionLevel)
                    If DefaultEncryption = Encryption.None OrElse Password = "" Then
                        .Encryption = EncryptionAlgorithm.None
                    Else
                        .Password = Password
                        .Encryption = ZipEncryption(DefaultEncryption)
                    End If
                End With
            Next
            objSave(m_objZip)
        Finally
            SetBusy(False)
            RaiseEvent EndZip(Me, New EndEventArgs)
        End Try
    End Sub

    Private Function NewZipFile() As ZipFile
        Dim objZip As New ZipFile()
        objZip.UseZip64WhenSaving = Zip64Option.AsNecessary
        AddHandler objZip.SaveProgress, AddressOf Zip_SaveProgress
        AddHandler objZip.ExtractProgress, AddressOf Zip_ExtractProgress
        Return objZip
    End Function

    Private Sub AddEntries()
        AddHandler m_objZip.ExtractProgress, AddressOf Zip_ExtractProgress
        For Each objEntry As ZipEntry In m_objZip.Entries
            AddItem(objEntry)
        Next
    End Sub

    Private Sub AddItem(ByVal objEntry As ZipEntry)
        m_lstItems.Add(New ArchiveItem(Me, objEntry))
    End Sub

    Private Sub SetBusy(ByVal blnBusy As Boolean)
        If m_blnBusy = blnBusy Then Return
        m_blnBusy = blnBusy
        RaiseEvent BusyChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub Zip_SaveProgress(ByVal sender As Object, ByVal e As SaveProgressEventArgs)
        If m_blnAbort Then e.Cancel = True
        If e.EventType = ZipProgressEventType.Saving_EntryBytesRead Then
            RaiseEvent Progress(Me, New ProgressEventArgs(e.BytesTransferred, e.TotalBytesToTransfer))
        End If
    End Sub

    Private Sub Zip_ExtractProgress(ByVal sender As Object, ByVal e As ExtractProgressEventArgs)
        If m_blnAbort Then e.Cancel = True
        If e.EventType = ZipProgressEventType.Extracting_EntryBytesWritten Then
            RaiseEvent Progress(Me, New ProgressEventArgs(e.BytesTransferred, e.TotalBytesToTransfer))
        End If
    End Sub

    Private Shared Function ZlibLevel(ByVal enmLevel As CompressionLevel) As Ionic.Zlib.CompressionLevel
        Select Case enmLevel
            Case CompressionLevel.Best : Return Ionic.Zlib.CompressionLevel.BestCompression
            Case CompressionLevel.Fast : Return Ionic.Zlib.CompressionLevel.Level3
            Case CompressionLevel.Fastest : Return Ionic.Zlib.CompressionLevel.BestSpeed
            Case Else : Return Ionic.Zlib.CompressionLevel.Default
        End Select
    End Function

    Private Shared Function ZipEncryption(ByVal enmEncryption As Encryption) As EncryptionAlgorithm
        Select Case enmEncryption
            Case Encryption.Standard : Return EncryptionAlgorithm.PkzipWeak
            Case Encryption.AES128 : Return EncryptionAlgorithm.WinZipAes128
            Case Else : Return EncryptionAlgorithm.WinZipAes256
        End Select
    End Function

    ''' <summary>ION passes Windows paths; on this machine the separator is / .</summary>
    Private Shared Function LocalPath(ByVal strPath As String) As String
        If Path.DirectorySeparatorChar = "\"c Then Return strPath
        Return strPath.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

End Class
