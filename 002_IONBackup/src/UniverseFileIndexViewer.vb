Option Strict On
Option Explicit On

''' <summary>
''' Tri-state check-box tree of the files of one backup, for choosing what to restore. The files
''' stand in folders built from their original paths. Files that cannot be restored from the backup
''' are red and stay unchecked. CheckedNodes holds the checked files only, never folders.
''' </summary>
Public Class UniverseFileIndexViewer

    ''' <summary>
    ''' Raised after every rebuild of the checked collection, with the total original size of the
    ''' checked files and their count.
    ''' </summary>
    Friend Event CheckedNodesSizeUpdated(ByRef lngSize As Long, ByVal intFileCount As Integer)

    Private m_colCheckedNodes As New Collection
    Private m_lngSizeOfSelectedNodes As Long = 0

    Public Enum CheckBoxStates
        None = 3
        Checked = 1
        Unchecked = 0
        Indeterminate = 2
    End Enum

    ''' <summary>
    ''' strPath is what the engine restores the file by: its path in the backup for a local backup
    ''' (the index's BackupPath, or the backup's destination, and DestinationPath), its original path
    ''' for an off-site one, whose version intFileID names. Folders carry their original path.
    ''' </summary>
    Friend Structure NodeInfo
        Friend enmCheckState As CheckBoxStates
        Friend blnIsFile As Boolean
        Friend strPath As String
        Friend intFileID As Integer
        Friend lngSize As Long
    End Structure

    Public Property CheckedNodes() As Collection
        Get
            Return m_colCheckedNodes
        End Get
        Private Set(ByVal value As Collection)
            m_colCheckedNodes = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' Built-in checkboxes are off because the three states are drawn through StateImageKey
        ' instead.
        CheckBoxes = False

        imlDirectory.Images.Add("Folder", My.Resources.Resources.folderopen)
        imlDirectory.Images.Add("File", CreateFileImage())
    End Sub

#Region "Loading"

    ''' <summary>
    ''' Shows the files of a local backup as its FileIndex.xml lists them. Restorable files (backed
    ''' up, or skipped on purpose with their copy in the backup) start checked.
    ''' </summary>
    Friend Sub Load(ByVal objBR As BackupRecords, ByVal objFileIndex As BackupFilesIndex)
        Dim strBackupPath As String
        Dim blnRestorable As Boolean

        If objFileIndex Is Nothing Then
            Throw New Exception("Cannot load file records to viewer.")
        End If

        Try
            BeginUpdate()
            Nodes.Clear()

            For x As Integer = 0 To objFileIndex.Count - 1
                objFileIndex.CurrentRowPosition = x
                ' The same path the engine's restore compares the requested files with.
                If objFileIndex.BackupPath <> "" Then
                    strBackupPath = objFileIndex.BackupPath & objFileIndex.DestinationPath
                Else
                    strBackupPath = Formatter.AppendDirectorySeparatorIfNecessary(objBR.Destination) & objFileIndex.DestinationPath
                End If
                blnRestorable = objFileIndex.Status = BackupFilesIndex.FileIndexStatuses.BackedUp OrElse _
                    (objFileIndex.Status = BackupFilesIndex.FileIndexStatuses.SkippedWithPurpose AndAlso File.Exists(strBackupPath))

                AddFile(objFileIndex.SourcePath, strBackupPath, objFileIndex.ID, objFileIndex.SourceSize, blnRestorable)
            Next

            UpdateFolderStates(Nodes)
        Finally
            EndUpdate()
        End Try

        RebuildCheckedNodeCollection()
    End Sub

    ''' <summary>
    ''' Shows the files of an off-site backup as its file record versions list them. Backed-up
    ''' files start checked.
    ''' </summary>
    Friend Sub Load(ByVal objFiles As TransferFileRecordVersions)
        If objFiles Is Nothing Then
            Throw New Exception("Cannot load file records to viewer.")
        End If

        Try
            BeginUpdate()
            Nodes.Clear()

            For x As Integer = 0 To objFiles.Count - 1
                objFiles.CurrentRowPosition = x
                AddFile(objFiles.SourcePath, objFiles.SourcePath, objFiles.ID, objFiles.SourceFileSize, _
                        objFiles.Status = TransferFileRecordVersions.FileRecordStatuses.BackedUp)
            Next

            UpdateFolderStates(Nodes)
        Finally
            EndUpdate()
        End Try

        RebuildCheckedNodeCollection()
    End Sub

    ''' <summary>
    ''' Adds a file under the folders of its original path, made as needed: "C:\Data\a.txt" goes
    ''' under "C:\" and "Data", "/home/a.txt" under "/" and "home". A repeated path is added once.
    ''' </summary>
    Private Sub AddFile(ByVal strSourcePath As String, ByVal strPath As String, ByVal intFileID As Integer, ByVal lngSize As Long, ByVal blnRestorable As Boolean)
        Dim strFileName As String = ""
        Dim colParent As TreeNodeCollection = GetFileParentNodes(Nodes, strSourcePath, AddressOf GetFolderNode, strFileName)
        Dim objNI As NodeInfo
        Dim nodFile As TreeNode

        If colParent Is Nothing Then
            Exit Sub
        End If

        If blnRestorable = True Then
            objNI.enmCheckState = CheckBoxStates.Checked
        Else
            objNI.enmCheckState = CheckBoxStates.Unchecked
        End If
        objNI.blnIsFile = True
        objNI.strPath = strPath
        objNI.intFileID = intFileID
        objNI.lngSize = lngSize

        nodFile = New TreeNode(strFileName)
        nodFile.Name = strSourcePath
        nodFile.ImageKey = "File"
        nodFile.SelectedImageKey = "File"
        nodFile.Tag = objNI
        If blnRestorable = False Then
            nodFile.ForeColor = Color.Red
        End If
        SetCheckState(nodFile, objNI.enmCheckState)
        colParent.Add(nodFile)
    End Sub

    ''' <summary>
    ''' The nodes a file of this original path goes in, under its folders made as needed by
    ''' fncGetFolderNode (nodes, key, text): "C:\Data\a.txt" goes under "C:\" and "Data",
    ''' "/home/a.txt" under "/" and "home". Nothing for an empty path or one already there;
    ''' strFileName is the file's own name.
    ''' </summary>
    Friend Shared Function GetFileParentNodes(ByVal colRoot As TreeNodeCollection, ByVal strSourcePath As String, ByVal fncGetFolderNode As Func(Of TreeNodeCollection, String, String, TreeNode), ByRef strFileName As String) As TreeNodeCollection
        Dim colParent As TreeNodeCollection = colRoot
        Dim strKey As String
        Dim aryParts() As String = strSourcePath.Split(New Char() {"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
        ' Folder keys use the separator the path starts with.
        Dim strSeparator As String = If(strSourcePath.StartsWith("/"), "/", "\")

        If aryParts.Length = 0 Then
            Return Nothing
        End If

        ' The root keeps its separator so it reads as a drive.
        If strSourcePath.StartsWith("/") Then
            strKey = "/"
            colParent = fncGetFolderNode(colParent, strKey, "/").Nodes
        ElseIf strSourcePath.StartsWith("\\") Then
            strKey = "\\" & aryParts(0)
            colParent = fncGetFolderNode(colParent, strKey, strKey).Nodes
            aryParts = aryParts.Skip(1).ToArray
        ElseIf aryParts.Length > 1 Then
            strKey = aryParts(0) & "\"
            colParent = fncGetFolderNode(colParent, strKey, strKey).Nodes
            aryParts = aryParts.Skip(1).ToArray
        Else
            strKey = ""
        End If

        For intPart As Integer = 0 To aryParts.Length - 2
            strKey = strKey & aryParts(intPart) & strSeparator
            colParent = fncGetFolderNode(colParent, strKey, aryParts(intPart)).Nodes
        Next

        If FindChild(colParent, strSourcePath) IsNot Nothing Then
            Return Nothing
        End If

        strFileName = aryParts(aryParts.Length - 1)
        Return colParent
    End Function

    Private Function GetFolderNode(ByVal colParent As TreeNodeCollection, ByVal strKey As String, ByVal strText As String) As TreeNode
        Dim objNI As NodeInfo
        Dim nodFolder As TreeNode

        nodFolder = FindChild(colParent, strKey)
        If nodFolder IsNot Nothing Then
            Return nodFolder
        End If

        objNI.enmCheckState = CheckBoxStates.Unchecked
        objNI.strPath = strKey
        nodFolder = New TreeNode(strText)
        nodFolder.Name = strKey
        nodFolder.ImageKey = "Folder"
        nodFolder.SelectedImageKey = "Folder"
        nodFolder.Tag = objNI
        SetCheckState(nodFolder, CheckBoxStates.Unchecked)
        colParent.Add(nodFolder)
        Return nodFolder
    End Function

    ''' <summary>
    ''' Works out every folder's state from its content once, after a load, instead of per file.
    ''' A folder holding only red files is red itself.
    ''' </summary>
    Private Sub UpdateFolderStates(ByVal colNodes As TreeNodeCollection)
        For Each nod As TreeNode In colNodes
            If DirectCast(nod.Tag, NodeInfo).blnIsFile = False Then
                UpdateFolderStates(nod.Nodes)
                SetCheckState(nod, GetStateFromChildren(nod))
                If AreAllChildrenRed(nod) Then
                    nod.ForeColor = Color.Red
                End If
            End If
        Next
    End Sub

    Private Shared Function AreAllChildrenRed(ByVal nod As TreeNode) As Boolean
        For Each nodChild As TreeNode In nod.Nodes
            If nodChild.ForeColor <> Color.Red Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Names are compared with their case, as TreeNodeCollection's own key lookup would join
    ''' "a.txt" and "A.txt", which are two files on Linux.
    ''' </summary>
    Friend Shared Function FindChild(ByVal colNodes As TreeNodeCollection, ByVal strName As String) As TreeNode
        For Each nod As TreeNode In colNodes
            If String.Equals(nod.Name, strName, StringComparison.Ordinal) Then Return nod
        Next
        Return Nothing
    End Function

    Friend Shared Function CreateFileImage() As Bitmap
        Dim bmp As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.FillRectangle(Brushes.White, 3, 1, 10, 14)
            g.DrawRectangle(Pens.Gray, 3, 1, 10, 14)
        End Using
        Return bmp
    End Function

#End Region

#Region "Check states"

    ''' <summary>
    ''' Only clicks on the state image toggle the tri-state box. All other clicks go to the base
    ''' handler, so a state-image click never raises NodeMouseClick.
    ''' </summary>
    Protected Overrides Sub OnNodeMouseClick(ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Dim objHI As TreeViewHitTestInfo

        objHI = HitTest(e.X, e.Y)
        If objHI.Node Is Nothing = False AndAlso objHI.Location = TreeViewHitTestLocations.StateImage Then
            ToggleTreeNodeStateByUser(objHI.Node)
        Else
            MyBase.OnNodeMouseClick(e)
        End If
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)

        If e.KeyCode = Keys.Space AndAlso SelectedNode Is Nothing = False Then
            ToggleTreeNodeStateByUser(SelectedNode)
        End If
    End Sub

    Private Sub ToggleTreeNodeStateByUser(ByVal nod As TreeNode)
        If nod.ForeColor = Color.Red Then
            MessageBox.Show("This node cannot be selected because the file or folder is not available", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            ToggleTreeNodeState(nod)
        End If
    End Sub

    ''' <summary>
    ''' Checked and Indeterminate both become Unchecked; Unchecked becomes Checked. The node's
    ''' content follows it (red files stay Unchecked), its folders are worked out again, and the
    ''' checked collection and its size are rebuilt.
    ''' </summary>
    Friend Sub ToggleTreeNodeState(ByRef nod As TreeNode)
        Dim enmNewState As CheckBoxStates

        Select Case GetCheckState(nod)
            Case CheckBoxStates.Checked, CheckBoxStates.Indeterminate
                enmNewState = CheckBoxStates.Unchecked
            Case Else
                enmNewState = CheckBoxStates.Checked
        End Select

        Try
            BeginUpdate()
            SetTreeNodeAndChildrenStateRecursively(nod, enmNewState)
            SetParentTreeNodeStateRecursively(nod.Parent)
        Finally
            EndUpdate()
        End Try

        RebuildCheckedNodeCollection()
    End Sub

    ''' <summary>
    ''' Red files are always set Unchecked whatever state is passed; a folder's state is then
    ''' worked out from its content.
    ''' </summary>
    Private Sub SetTreeNodeAndChildrenStateRecursively(ByVal objTreeNode As TreeNode, ByVal enmCheckBoxState As CheckBoxStates)
        If objTreeNode.Nodes.Count = 0 Then
            If objTreeNode.ForeColor = Color.Red Then
                SetCheckState(objTreeNode, CheckBoxStates.Unchecked)
            Else
                SetCheckState(objTreeNode, enmCheckBoxState)
            End If
        Else
            For Each objChildNode As TreeNode In objTreeNode.Nodes
                SetTreeNodeAndChildrenStateRecursively(objChildNode, enmCheckBoxState)
            Next objChildNode
            SetCheckState(objTreeNode, GetStateFromChildren(objTreeNode))
        End If
    End Sub

    Private Sub SetParentTreeNodeStateRecursively(ByVal objParentTreeNode As TreeNode)
        If objParentTreeNode Is Nothing = False Then
            SetCheckState(objParentTreeNode, GetStateFromChildren(objParentTreeNode))
            SetParentTreeNodeStateRecursively(objParentTreeNode.Parent)
        End If
    End Sub

    ''' <summary>
    ''' Checked when every child is Checked, Unchecked when every child is Unchecked, otherwise
    ''' Indeterminate.
    ''' </summary>
    Private Shared Function GetStateFromChildren(ByVal nod As TreeNode) As CheckBoxStates
        Dim blnAllChildrenAreChecked As Boolean = True
        Dim blnAllChildrenAreUnchecked As Boolean = True

        For Each objChildNode As TreeNode In nod.Nodes
            Select Case GetCheckState(objChildNode)
                Case CheckBoxStates.Checked
                    blnAllChildrenAreUnchecked = False
                Case CheckBoxStates.Indeterminate
                    Return CheckBoxStates.Indeterminate
                Case CheckBoxStates.Unchecked
                    blnAllChildrenAreChecked = False
            End Select
            If blnAllChildrenAreChecked = False And blnAllChildrenAreUnchecked = False Then
                Return CheckBoxStates.Indeterminate
            End If
        Next objChildNode

        If blnAllChildrenAreChecked = True Then
            Return CheckBoxStates.Checked
        End If
        Return CheckBoxStates.Unchecked
    End Function

    ''' <summary>
    ''' Any state other than Checked, Indeterminate or Unchecked throws.
    ''' </summary>
    Private Sub SetCheckState(ByRef nodTreeView As TreeNode, ByVal enmCheckState As CheckBoxStates)
        Dim objNI As New NodeInfo

        If nodTreeView.Tag Is Nothing = False Then
            objNI = DirectCast(nodTreeView.Tag, NodeInfo)
        End If
        objNI.enmCheckState = enmCheckState

        Select Case enmCheckState
            Case CheckBoxStates.Checked
                nodTreeView.StateImageKey = "Checked"
            Case CheckBoxStates.Indeterminate
                nodTreeView.StateImageKey = "Indeterminate"
            Case CheckBoxStates.Unchecked
                nodTreeView.StateImageKey = "Unchecked"
            Case Else
                Throw New Exception("Can't determine check box state")
        End Select

        nodTreeView.Tag = objNI
    End Sub

    Private Shared Function GetCheckState(ByVal nod As TreeNode) As CheckBoxStates
        If nod.Tag Is Nothing = True Then
            Return CheckBoxStates.None
        End If
        Return DirectCast(nod.Tag, NodeInfo).enmCheckState
    End Function

    Public Sub UncheckAllNodes()
        ' Each toggle unchecks a checked file and rebuilds the collection, so it shrinks until it
        ' is empty. Collection indexes start at 1.
        Do Until CheckedNodes.Count = 0
            ToggleTreeNodeState(DirectCast(CheckedNodes(1), TreeNode))
        Loop
    End Sub

#End Region

#Region "Checked set and its size"

    Private Sub RebuildCheckedNodeCollection()
        Dim colCheckedNodes As New Collection

        m_lngSizeOfSelectedNodes = 0
        AddCheckedFiles(colCheckedNodes, Nodes)
        CheckedNodes = colCheckedNodes

        RaiseEvent CheckedNodesSizeUpdated(m_lngSizeOfSelectedNodes, colCheckedNodes.Count)
    End Sub

    ''' <summary>
    ''' The walk only goes into Checked or Indeterminate folders, because an Unchecked folder's
    ''' files are all Unchecked.
    ''' </summary>
    Private Sub AddCheckedFiles(ByVal colCheckedNodes As Collection, ByVal colNodes As TreeNodeCollection)
        Dim objNI As NodeInfo

        For Each nod As TreeNode In colNodes
            objNI = DirectCast(nod.Tag, NodeInfo)
            If objNI.blnIsFile = True Then
                ' No key: Collection keys ignore case, and each file is in the tree once.
                If objNI.enmCheckState = CheckBoxStates.Checked Then
                    m_lngSizeOfSelectedNodes += objNI.lngSize
                    colCheckedNodes.Add(nod)
                End If
            ElseIf objNI.enmCheckState <> CheckBoxStates.Unchecked Then
                AddCheckedFiles(colCheckedNodes, nod.Nodes)
            End If
        Next
    End Sub

#End Region

End Class
