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
        imlDirectory.Images.Add("File", UniverseFileIndexViewer.CreateFileImage())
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
        Dim strFileName As String = ""
        Dim colParent As TreeNodeCollection = UniverseFileIndexViewer.GetFileParentNodes(Nodes, strSourcePath, AddressOf GetFolderNode, strFileName)
        Dim objNI As NodeInfo
        Dim nodFile As TreeNode

        If colParent Is Nothing Then
            Exit Sub
        End If

        objNI.intFileID = intFileID
        objNI.strPath = strSourcePath
        nodFile = New TreeNode(strFileName)
        nodFile.Name = strSourcePath
        nodFile.ImageKey = "File"
        nodFile.SelectedImageKey = "File"
        nodFile.Tag = objNI
        colParent.Add(nodFile)
    End Sub

    Private Shared Function GetFolderNode(ByVal colParent As TreeNodeCollection, ByVal strKey As String, ByVal strText As String) As TreeNode
        Dim nodFolder As TreeNode = UniverseFileIndexViewer.FindChild(colParent, strKey)
        If nodFolder IsNot Nothing Then
            Return nodFolder
        End If
        Return colParent.Add(strKey, strText, "Folder", "Folder")
    End Function

End Class
