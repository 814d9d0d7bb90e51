Option Strict On
Option Explicit On

''' <summary>
''' Folder tree of the files a job has sent off-site, one leaf per file, for choosing a file whose
''' versions to look at and restore. Tag holds the job's ID once loaded.
''' </summary>
Public Class UniverseOffsiteFileViewer

    ''' <summary>
    ''' Held by the file leaves only: intFileID is the file record version the list gave for the
    ''' file, strPath its original path. Folder nodes have no Tag.
    ''' </summary>
    Friend Structure NodeInfo
        Friend intFileID As Integer
        Friend strPath As String
    End Structure

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        imlDirectory.Images.Add("Folder", My.Resources.Resources.folderopen)
        imlDirectory.Images.Add("File", CreateFileImage())
    End Sub

    ''' <summary>
    ''' Shows the files of the version list under the folders of their original paths:
    ''' "C:\Data\a.txt" goes under "C:\" and "Data", "/home/a.txt" under "/" and "home".
    ''' </summary>
    Friend Overloads Sub Load(ByVal objVersions As TransferFileRecordVersions, ByVal intJobID As Integer)
        Try
            BeginUpdate()
            Nodes.Clear()
            Me.Tag = intJobID

            If objVersions Is Nothing Then
                Exit Sub
            End If

            For x As Integer = 0 To objVersions.Count - 1
                objVersions.CurrentRowPosition = x
                AddFile(objVersions.SourcePath, objVersions.ID)
            Next
        Finally
            EndUpdate()
        End Try
    End Sub

    Private Sub AddFile(ByVal strSourcePath As String, ByVal intFileID As Integer)
        Dim colParent As TreeNodeCollection = Nodes
        Dim strKey As String
        Dim aryParts() As String = strSourcePath.Split(New Char() {"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
        ' Folder keys use the separator the path starts with.
        Dim strSeparator As String = If(strSourcePath.StartsWith("/"), "/", "\")
        Dim objNI As NodeInfo
        Dim nodFile As TreeNode

        If aryParts.Length = 0 Then
            Exit Sub
        End If

        ' The root keeps its separator so it reads as a drive.
        If strSourcePath.StartsWith("/") Then
            strKey = "/"
            colParent = GetFolderNode(colParent, strKey, "/").Nodes
        ElseIf strSourcePath.StartsWith("\\") Then
            strKey = "\\" & aryParts(0)
            colParent = GetFolderNode(colParent, strKey, strKey).Nodes
            aryParts = aryParts.Skip(1).ToArray
        ElseIf aryParts.Length > 1 Then
            strKey = aryParts(0) & "\"
            colParent = GetFolderNode(colParent, strKey, strKey).Nodes
            aryParts = aryParts.Skip(1).ToArray
        Else
            strKey = ""
        End If

        For intPart As Integer = 0 To aryParts.Length - 2
            strKey = strKey & aryParts(intPart) & strSeparator
            colParent = GetFolderNode(colParent, strKey, aryParts(intPart)).Nodes
        Next

        If FindChild(colParent, strSourcePath) IsNot Nothing Then
            Exit Sub
        End If

        objNI.intFileID = intFileID
        objNI.strPath = strSourcePath
        nodFile = New TreeNode(aryParts(aryParts.Length - 1))
        nodFile.Name = strSourcePath
        nodFile.ImageKey = "File"
        nodFile.SelectedImageKey = "File"
        nodFile.Tag = objNI
        colParent.Add(nodFile)
    End Sub

    Private Shared Function GetFolderNode(ByVal colParent As TreeNodeCollection, ByVal strKey As String, ByVal strText As String) As TreeNode
        Dim nodFolder As TreeNode = FindChild(colParent, strKey)
        If nodFolder IsNot Nothing Then
            Return nodFolder
        End If
        Return colParent.Add(strKey, strText, "Folder", "Folder")
    End Function

    ''' <summary>
    ''' Names are compared with their case, as TreeNodeCollection's own key lookup would join
    ''' "a.txt" and "A.txt", which are two files on Linux.
    ''' </summary>
    Private Shared Function FindChild(ByVal colNodes As TreeNodeCollection, ByVal strName As String) As TreeNode
        For Each nod As TreeNode In colNodes
            If String.Equals(nod.Name, strName, StringComparison.Ordinal) Then Return nod
        Next
        Return Nothing
    End Function

    Private Shared Function CreateFileImage() As Bitmap
        Dim bmp As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.FillRectangle(Brushes.White, 3, 1, 10, 14)
            g.DrawRectangle(Pens.Gray, 3, 1, 10, 14)
        End Using
        Return bmp
    End Function

End Class
