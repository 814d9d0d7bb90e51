Option Strict On
Option Explicit On
Imports System.Threading

''' <summary>
''' Tri-state check-box tree of the file system for choosing what a job backs up: the drives of
''' this computer, or of the station in IONengine, with "Shortcut-" nodes for the special folders
''' and the "System State" and "Registry" nodes. Folders are read when they are first expanded or
''' searched. A node's Name is its full path; shortcut nodes and everything below them are named
''' "Shortcut-" followed by the real path, so they never clash with the real nodes.
''' </summary>
Public Class UniverseTreeView

    Friend Event CheckBoxStateChanged(ByRef nod As TreeNode, ByVal enmCheckState As CheckBoxStates)
    ''' <summary>
    ''' Raised after every change of the checked set with the total size and number of files of
    ''' the checked items. When folders have to be measured, it is raised from a worker thread.
    ''' </summary>
    Friend Event CheckedNodesSizeUpdated(ByRef lngSize As Long, ByVal intFileCount As Integer)

    Private Const m_strSHORTCUT_PREFIX As String = "Shortcut-"
    Private Const m_strSYSTEM_STATE_NODE As String = "System State"
    Private Const m_strREGISTRY_NODE As String = "Registry"

    Private m_rmsIONengine As RemoteStation
    Private m_colCheckedNodes As New Collection

    Private m_blnShowHiddenFiles As Boolean = False
    Private m_blnShowHiddenFolders As Boolean = False

    ''' <summary>
    ''' Incremented for every new size count, so a worker that has been overtaken stops and does
    ''' not report.
    ''' </summary>
    Private m_intSizeGeneration As Integer = 0
    ''' <summary>
    ''' Size and file count of each measured local path, kept until the next Rebuild so that
    ''' checking one more folder does not measure the others again.
    ''' </summary>
    Private m_dicSizeCache As New Dictionary(Of String, Long())

    Public Enum CheckBoxStates
        None = 3
        Checked = 1
        Unchecked = 0
        Indeterminate = 2
    End Enum

    Public Enum NodeTypes
        Drive
        Folder
        File
        Shortcut
        SystemState
        Registry
    End Enum

    ''' <summary>
    ''' NodeInfo is a structure, so reading it from a node's Tag gives a copy. A changed state is
    ''' kept only once the copy is assigned back to Tag, which SetCheckState does. strPath is the
    ''' real path, also for the nodes below a shortcut.
    ''' </summary>
    Friend Structure NodeInfo
        Friend enmCheckState As CheckBoxStates
        Friend enmType As NodeTypes
        Friend strPath As String
        Friend blnIsFile As Boolean
    End Structure

    ''' <summary>
    ''' A special folder shown as a shortcut node: its caption and where it points.
    ''' </summary>
    Private Structure ShortcutFolder
        Friend strText As String
        Friend enmFolder As Environment.SpecialFolder
        Friend Sub New(ByVal strText As String, ByVal enmFolder As Environment.SpecialFolder)
            Me.strText = strText
            Me.enmFolder = enmFolder
        End Sub
    End Structure

    ''' <summary>
    ''' The special folders that get a shortcut node, the same folders the wizard looks up with
    ''' AdjustShortcutStateByPath. Folders that do not exist on this computer are left out.
    ''' </summary>
    Private Shared ReadOnly m_aryShortcutFolders() As ShortcutFolder = { _
        New ShortcutFolder("Desktop", Environment.SpecialFolder.Desktop), _
        New ShortcutFolder("My Documents", Environment.SpecialFolder.Personal), _
        New ShortcutFolder("My Music", Environment.SpecialFolder.MyMusic), _
        New ShortcutFolder("My Pictures", Environment.SpecialFolder.MyPictures), _
        New ShortcutFolder("Favorites", Environment.SpecialFolder.Favorites), _
        New ShortcutFolder("Application Data", Environment.SpecialFolder.ApplicationData), _
        New ShortcutFolder("Local Application Data", Environment.SpecialFolder.LocalApplicationData), _
        New ShortcutFolder("Common Application Data", Environment.SpecialFolder.CommonApplicationData), _
        New ShortcutFolder("Common Program Files", Environment.SpecialFolder.CommonProgramFiles), _
        New ShortcutFolder("Programs", Environment.SpecialFolder.Programs), _
        New ShortcutFolder("Templates", Environment.SpecialFolder.Templates), _
        New ShortcutFolder("Cookies", Environment.SpecialFolder.Cookies), _
        New ShortcutFolder("History", Environment.SpecialFolder.History), _
        New ShortcutFolder("Temporary Internet Files", Environment.SpecialFolder.InternetCache)}

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' Built-in checkboxes are off because the three states are drawn through StateImageKey
        ' instead.
        CheckBoxes = False

        imlDirectory.Images.Add("Folder", My.Resources.Resources.folderopen)
        imlDirectory.Images.Add("File", CreateFileImage())
    End Sub

    ''' <summary>
    ''' The station whose drives are shown. Nothing shows this computer. The next Rebuild reads
    ''' the new station.
    ''' </summary>
    Friend Property IONengine() As RemoteStation
        Get
            Return m_rmsIONengine
        End Get
        Set(ByVal value As RemoteStation)
            m_rmsIONengine = value
        End Set
    End Property

    ''' <summary>
    ''' The topmost Checked nodes, keyed by node Name: a Checked folder stands for everything in
    ''' it, so its children are not listed.
    ''' </summary>
    Public Property CheckedNodes() As Collection
        Get
            Return m_colCheckedNodes
        End Get
        Private Set(ByVal value As Collection)
            m_colCheckedNodes = value
        End Set
    End Property

    Private ReadOnly Property IsRemote() As Boolean
        Get
            Return m_rmsIONengine IsNot Nothing
        End Get
    End Property

#Region "Building"

    ''' <summary>
    ''' Clears the tree and lists the drives again, unchecked. blnShowShortcuts adds the special
    ''' folders (this computer only, as the remote station's are not known here); blnShowSystemNodes
    ''' adds "System State" and "Registry". The hidden flags apply to the folders read from now on.
    ''' </summary>
    Friend Sub Rebuild(ByVal blnShowShortcuts As Boolean, ByVal blnShowSystemNodes As Boolean, ByVal blnShowHiddenFiles As Boolean, ByVal blnShowHiddenFolders As Boolean)
        m_blnShowHiddenFiles = blnShowHiddenFiles
        m_blnShowHiddenFolders = blnShowHiddenFolders
        SyncLock m_dicSizeCache
            m_dicSizeCache.Clear()
        End SyncLock

        Try
            BeginUpdate()
            Nodes.Clear()

            If blnShowShortcuts = True And IsRemote = False Then
                AddShortcutNodes()
            End If

            For Each strDrive As String In GetDrives()
                AddNode(Nodes, strDrive, strDrive, NodeTypes.Drive, strDrive, False, CheckBoxStates.Unchecked)
            Next

            If blnShowSystemNodes = True Then
                AddNode(Nodes, m_strSYSTEM_STATE_NODE, m_strSYSTEM_STATE_NODE, NodeTypes.SystemState, m_strSYSTEM_STATE_NODE, False, CheckBoxStates.Unchecked)
                AddNode(Nodes, m_strREGISTRY_NODE, m_strREGISTRY_NODE, NodeTypes.Registry, m_strREGISTRY_NODE, False, CheckBoxStates.Unchecked)
            End If
        Finally
            EndUpdate()
        End Try

        RebuildCheckedNodeCollection()
    End Sub

    Private Sub AddShortcutNodes()
        Dim strPath As String
        Dim arlPaths As New ArrayList

        For Each stcFolder As ShortcutFolder In m_aryShortcutFolders
            strPath = Environment.GetFolderPath(stcFolder.enmFolder)
            ' Several special folders can map to the same place (or to nothing) on some systems.
            If strPath <> "" AndAlso arlPaths.Contains(strPath) = False AndAlso Directory.Exists(strPath) Then
                arlPaths.Add(strPath)
                AddNode(Nodes, m_strSHORTCUT_PREFIX & strPath, stcFolder.strText, NodeTypes.Shortcut, strPath, False, CheckBoxStates.Unchecked)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The roots of the file system: "C:\", "D:\" ... on Windows, "/" on Linux, where the other
    ''' mount points are folders below it. A remote station is asked for its drives.
    ''' </summary>
    Private Function GetDrives() As ArrayList
        Dim arlDrives As New ArrayList

        If IsRemote = True Then
            Dim strReply As String = SendRequestAndWaitForReply(MessageTranslator.CreateGetDrivesRequest(), MessageTranslator.EventTypes.xoDrivesReply)
            Dim aryDrives() As MessageTranslator.DriveInfo = MessageTranslator.GetGetDrivesReply(strReply)
            For Each stcDrive As MessageTranslator.DriveInfo In aryDrives
                ' A Linux station lists every mount point; those below another drive ("/proc"
                ' below "/") are folders of it.
                Dim blnNested As Boolean = False
                For Each stcOther As MessageTranslator.DriveInfo In aryDrives
                    If IsPathUnder(stcDrive.strPath, stcOther.strPath) Then blnNested = True
                Next
                If blnNested = False AndAlso arlDrives.Contains(stcDrive.strPath) = False Then
                    arlDrives.Add(stcDrive.strPath)
                End If
            Next
        Else
            For Each objDrive As System.IO.DriveInfo In System.IO.DriveInfo.GetDrives()
                Try
                    If objDrive.IsReady = True AndAlso objDrive.RootDirectory.FullName = objDrive.RootDirectory.Root.FullName _
                        AndAlso arlDrives.Contains(objDrive.RootDirectory.FullName) = False Then
                        arlDrives.Add(objDrive.RootDirectory.FullName)
                    End If
                Catch ex As Exception
                    g_objLogger.Log(ex, "Error reading drive " & objDrive.Name)
                End Try
            Next
        End If

        Return arlDrives
    End Function

    ''' <summary>
    ''' Folders get an empty placeholder child, so they show an expander until they are read.
    ''' </summary>
    Private Function AddNode(ByVal colParent As TreeNodeCollection, ByVal strName As String, ByVal strText As String, ByVal enmType As NodeTypes, ByVal strPath As String, ByVal blnIsFile As Boolean, ByVal enmCheckState As CheckBoxStates) As TreeNode
        Dim objNI As NodeInfo
        Dim nodNewNode As New TreeNode(strText)

        objNI.enmType = enmType
        objNI.strPath = strPath
        objNI.blnIsFile = blnIsFile
        objNI.enmCheckState = enmCheckState

        nodNewNode.Name = strName
        nodNewNode.Tag = objNI
        If blnIsFile = True Then
            nodNewNode.ImageKey = "File"
        Else
            nodNewNode.ImageKey = "Folder"
        End If
        nodNewNode.SelectedImageKey = nodNewNode.ImageKey
        If blnIsFile = False And enmType <> NodeTypes.SystemState And enmType <> NodeTypes.Registry Then
            nodNewNode.Nodes.Add("")
        End If
        SetCheckState(nodNewNode, enmCheckState)

        colParent.Add(nodNewNode)
        Return nodNewNode
    End Function

    Private Shared Function HasPlaceholder(ByVal nod As TreeNode) As Boolean
        Return nod.Nodes.Count = 1 AndAlso nod.Nodes(0).Tag Is Nothing AndAlso nod.Nodes(0).Text = ""
    End Function

    ''' <summary>
    ''' Reads a folder's content the first time it is needed. New children take the folder's state
    ''' when it is Checked and are Unchecked otherwise; they are below a shortcut when the folder is.
    ''' </summary>
    Private Sub EnsureChildrenLoaded(ByVal nod As TreeNode)
        Dim objNI As NodeInfo
        Dim enmChildState As CheckBoxStates
        Dim enmChildType As NodeTypes
        Dim strPrefix As String = ""

        If HasPlaceholder(nod) = False Then
            Exit Sub
        End If

        objNI = DirectCast(nod.Tag, NodeInfo)
        Dim aryEntries() As MessageTranslator.FolderAndFileInfo = GetFolderContent(objNI.strPath)

        If objNI.enmCheckState = CheckBoxStates.Checked Then
            enmChildState = CheckBoxStates.Checked
        Else
            enmChildState = CheckBoxStates.Unchecked
        End If
        If objNI.enmType = NodeTypes.Shortcut Then
            strPrefix = m_strSHORTCUT_PREFIX
        End If

        Try
            BeginUpdate()
            nod.Nodes.Clear()
            If aryEntries Is Nothing Then
                Exit Sub
            End If
            For Each stcEntry As MessageTranslator.FolderAndFileInfo In aryEntries
                If stcEntry.blnIsHidden = True Then
                    If stcEntry.blnIsFile = True And m_blnShowHiddenFiles = False Then Continue For
                    If stcEntry.blnIsFile = False And m_blnShowHiddenFolders = False Then Continue For
                End If

                If strPrefix <> "" Then
                    enmChildType = NodeTypes.Shortcut
                ElseIf stcEntry.blnIsFile = True Then
                    enmChildType = NodeTypes.File
                Else
                    enmChildType = NodeTypes.Folder
                End If
                AddNode(nod.Nodes, strPrefix & stcEntry.strPath, GetLeafName(stcEntry.strPath), enmChildType, stcEntry.strPath, stcEntry.blnIsFile, enmChildState)
            Next
        Finally
            EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Folders first, then files, each sorted by name. Nothing when the folder cannot be read.
    ''' </summary>
    Private Function GetFolderContent(ByVal strFolder As String) As MessageTranslator.FolderAndFileInfo()
        If IsRemote = True Then
            Dim strReply As String = SendRequestAndWaitForReply(MessageTranslator.CreateSubFoldersAndFilesRequest(strFolder), MessageTranslator.EventTypes.xoGetSubFolderAndFilesReply)
            Return MessageTranslator.GetSubFolderAndFileReply(strReply)
        End If

        Dim arlEntries As New List(Of MessageTranslator.FolderAndFileInfo)
        Dim stcEntry As MessageTranslator.FolderAndFileInfo
        Try
            Dim objFolder As New DirectoryInfo(strFolder)
            Dim aryFolders() As DirectoryInfo = objFolder.GetDirectories()
            Dim aryFiles() As FileInfo = objFolder.GetFiles()
            Array.Sort(aryFolders, Function(a As DirectoryInfo, b As DirectoryInfo) String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase))
            Array.Sort(aryFiles, Function(a As FileInfo, b As FileInfo) String.Compare(a.Name, b.Name, StringComparison.CurrentCultureIgnoreCase))

            For Each objSubFolder As DirectoryInfo In aryFolders
                stcEntry = New MessageTranslator.FolderAndFileInfo
                stcEntry.blnIsFile = False
                stcEntry.strPath = objSubFolder.FullName
                stcEntry.blnIsHidden = (objSubFolder.Attributes And FileAttributes.Hidden) <> 0
                stcEntry.blnIsSystem = (objSubFolder.Attributes And FileAttributes.System) <> 0
                stcEntry.dteLastWrite = objSubFolder.LastWriteTime
                arlEntries.Add(stcEntry)
            Next
            For Each objFile As FileInfo In aryFiles
                stcEntry = New MessageTranslator.FolderAndFileInfo
                stcEntry.blnIsFile = True
                stcEntry.strPath = objFile.FullName
                stcEntry.blnIsHidden = (objFile.Attributes And FileAttributes.Hidden) <> 0
                stcEntry.blnIsSystem = (objFile.Attributes And FileAttributes.System) <> 0
                stcEntry.dteLastWrite = objFile.LastWriteTime
                arlEntries.Add(stcEntry)
            Next
        Catch ex As Exception
            g_objLogger.Log(ex, "Error reading the folder [" & strFolder & "] for the file tree")
            Return Nothing
        End Try

        Return arlEntries.ToArray
    End Function

    ''' <summary>
    ''' Sends a request to the station in IONengine and returns the reply's XML. The wizard's
    ''' message handler files the replies that WaitForReplyFromRemoteStation picks up.
    ''' </summary>
    Private Function SendRequestAndWaitForReply(ByVal strXML As String, ByVal enmReply As MessageTranslator.EventTypes) As String
        Dim objReply As RemoteStation.MessageReply

        m_rmsIONengine.SendMessage(strXML)
        objReply = frmWizardGUI.WaitForReplyFromRemoteStation(m_rmsIONengine, enmReply, New EssentialSettings().CommTimeout)
        If objReply Is Nothing Then
            Throw New Exception("The station did not answer the request for its folders in time.")
        End If

        Return objReply.Message
    End Function

    Private Shared Function CreateFileImage() As Bitmap
        Dim bmp As New Bitmap(16, 16)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.FillRectangle(Brushes.White, 3, 1, 10, 14)
            g.DrawRectangle(Pens.Gray, 3, 1, 10, 14)
        End Using
        Return bmp
    End Function

#End Region

#Region "Paths"

    Private Function PathComparison() As StringComparison
        If IsRemote = False And Path.DirectorySeparatorChar = "/"c Then
            Return StringComparison.Ordinal
        End If
        Return StringComparison.OrdinalIgnoreCase
    End Function

    Private Function IsSeparator(ByVal chr As Char) As Boolean
        Return chr = "/"c OrElse (chr = "\"c AndAlso (IsRemote = True Or Path.DirectorySeparatorChar = "\"c))
    End Function

    ''' <summary>
    ''' A trailing separator is dropped, except from a root such as "/" or "C:\".
    ''' </summary>
    Private Function TrimPath(ByVal strPath As String) As String
        Do While strPath.Length > 1 AndAlso IsSeparator(strPath.Chars(strPath.Length - 1)) AndAlso strPath.Chars(strPath.Length - 2) <> ":"c
            strPath = strPath.Substring(0, strPath.Length - 1)
        Loop
        Return strPath
    End Function

    Private Function PathsEqual(ByVal strPath1 As String, ByVal strPath2 As String) As Boolean
        Return String.Equals(TrimPath(strPath1), TrimPath(strPath2), PathComparison)
    End Function

    ''' <summary>
    ''' True when strPath lies below strFolder, e.g. "C:\Data\a.txt" below "C:\Data".
    ''' </summary>
    Private Function IsPathUnder(ByVal strPath As String, ByVal strFolder As String) As Boolean
        strPath = TrimPath(strPath)
        strFolder = TrimPath(strFolder)
        If strPath.Length <= strFolder.Length OrElse strPath.StartsWith(strFolder, PathComparison) = False Then
            Return False
        End If
        Return IsSeparator(strFolder.Chars(strFolder.Length - 1)) OrElse IsSeparator(strPath.Chars(strFolder.Length))
    End Function

    Private Function GetLeafName(ByVal strPath As String) As String
        strPath = TrimPath(strPath)
        For intPos As Integer = strPath.Length - 2 To 0 Step -1
            If IsSeparator(strPath.Chars(intPos)) Then
                Return strPath.Substring(intPos + 1)
            End If
        Next
        Return strPath
    End Function

    ''' <summary>
    ''' Finds the node of a path, reading the folders on the way. Top-level names ("System State",
    ''' "Registry", a drive, "Shortcut-" and a special folder) match directly; "Shortcut-" and a
    ''' path below a special folder is looked for under that shortcut. Nothing when it is not there.
    ''' </summary>
    Friend Function FindNodeByPath(ByVal strPath As String) As TreeNode
        If strPath Is Nothing OrElse strPath = "" Then
            Return Nothing
        End If

        For Each nod As TreeNode In Nodes
            Select Case DirectCast(nod.Tag, NodeInfo).enmType
                Case NodeTypes.SystemState, NodeTypes.Registry
                    If String.Equals(nod.Name, strPath, StringComparison.OrdinalIgnoreCase) Then Return nod
                Case Else
                    If String.Equals(nod.Name, strPath, PathComparison) Then Return nod
            End Select
        Next

        If strPath.StartsWith(m_strSHORTCUT_PREFIX, StringComparison.OrdinalIgnoreCase) Then
            Return FindShortcutNodeByPath(strPath.Substring(m_strSHORTCUT_PREFIX.Length))
        End If

        Return FindNodeBelow(GetTopLevelNodes(NodeTypes.Drive), strPath)
    End Function

    ''' <summary>
    ''' Finds the node mirroring a real path below the special folder that holds it (the innermost
    ''' one when they nest). Nothing when the path is in no special folder.
    ''' </summary>
    Friend Function FindShortcutNodeByPath(ByVal strPath As String) As TreeNode
        Dim nodBest As TreeNode = Nothing
        Dim strBestPath As String = ""
        Dim strShortcutPath As String

        If strPath Is Nothing OrElse strPath = "" Then
            Return Nothing
        End If

        For Each nod As TreeNode In GetTopLevelNodes(NodeTypes.Shortcut)
            strShortcutPath = DirectCast(nod.Tag, NodeInfo).strPath
            If (PathsEqual(strPath, strShortcutPath) OrElse IsPathUnder(strPath, strShortcutPath)) AndAlso strShortcutPath.Length > strBestPath.Length Then
                nodBest = nod
                strBestPath = strShortcutPath
            End If
        Next

        If nodBest Is Nothing Then
            Return Nothing
        End If
        Return FindNodeBelow(New List(Of TreeNode)(New TreeNode() {nodBest}), strPath)
    End Function

    Private Function GetTopLevelNodes(ByVal enmType As NodeTypes) As List(Of TreeNode)
        Dim lstNodes As New List(Of TreeNode)
        For Each nod As TreeNode In Nodes
            If nod.Tag IsNot Nothing AndAlso DirectCast(nod.Tag, NodeInfo).enmType = enmType Then
                lstNodes.Add(nod)
            End If
        Next
        Return lstNodes
    End Function

    Private Function FindNodeBelow(ByVal colNodes As IEnumerable, ByVal strPath As String) As TreeNode
        Dim objNI As NodeInfo

        For Each nod As TreeNode In colNodes
            If nod.Tag Is Nothing Then Continue For
            objNI = DirectCast(nod.Tag, NodeInfo)
            If PathsEqual(objNI.strPath, strPath) Then
                Return nod
            End If
            If objNI.blnIsFile = False AndAlso IsPathUnder(strPath, objNI.strPath) Then
                EnsureChildrenLoaded(nod)
                Return FindNodeBelow(nod.Nodes, strPath)
            End If
        Next

        Return Nothing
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

    Protected Overrides Sub OnBeforeExpand(ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        Try
            ' Selecting the node being expanded makes Space act on it next.
            SelectedNode = e.Node
            Cursor = Cursors.WaitCursor
            EnsureChildrenLoaded(e.Node)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Expanding TreeView", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try
        MyBase.OnBeforeExpand(e)
    End Sub

    ''' <summary>
    ''' Checked and Indeterminate both become Unchecked; Unchecked becomes Checked. The node's
    ''' loaded children follow it, its parents are worked out again, and the checked collection
    ''' and its size are rebuilt.
    ''' </summary>
    Friend Sub ToggleTreeNodeState(ByRef nod As TreeNode)
        Select Case GetCheckState(nod)
            Case CheckBoxStates.Checked, CheckBoxStates.Indeterminate
                SetTreeNodeState(nod, CheckBoxStates.Unchecked)
            Case Else
                SetTreeNodeState(nod, CheckBoxStates.Checked)
        End Select
        RebuildCheckedNodeCollection()
    End Sub

    ''' <summary>
    ''' A click on a special folder (or below it) applies to the real folder as well, and a click
    ''' on a real folder to its mirror and to the special folders inside it, because only the real
    ''' nodes are saved with the job. Calls from code toggle only the node they name.
    ''' </summary>
    Private Sub ToggleTreeNodeStateByUser(ByVal nod As TreeNode)
        Dim objNI As NodeInfo
        Dim enmNewState As CheckBoxStates
        Dim nodCounterpart As TreeNode

        If nod.Tag Is Nothing Then
            Exit Sub
        End If

        Try
            BeginUpdate()
            objNI = DirectCast(nod.Tag, NodeInfo)
            If objNI.enmCheckState = CheckBoxStates.Checked Or objNI.enmCheckState = CheckBoxStates.Indeterminate Then
                enmNewState = CheckBoxStates.Unchecked
            Else
                enmNewState = CheckBoxStates.Checked
            End If
            SetTreeNodeState(nod, enmNewState)

            If objNI.enmType = NodeTypes.Shortcut Then
                nodCounterpart = FindNodeBelow(GetTopLevelNodes(NodeTypes.Drive), objNI.strPath)
                If nodCounterpart IsNot Nothing Then
                    SetTreeNodeState(nodCounterpart, enmNewState)
                End If
            ElseIf objNI.enmType = NodeTypes.Drive Or objNI.enmType = NodeTypes.Folder Or objNI.enmType = NodeTypes.File Then
                nodCounterpart = FindShortcutNodeByPath(objNI.strPath)
                If nodCounterpart IsNot Nothing Then
                    SetTreeNodeState(nodCounterpart, enmNewState)
                End If
                For Each nodShortcut As TreeNode In GetTopLevelNodes(NodeTypes.Shortcut)
                    If IsPathUnder(DirectCast(nodShortcut.Tag, NodeInfo).strPath, objNI.strPath) Then
                        SetTreeNodeState(nodShortcut, enmNewState)
                    End If
                Next
            End If

            RebuildCheckedNodeCollection()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Selecting files", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            EndUpdate()
        End Try
    End Sub

    Private Sub SetTreeNodeState(ByVal nod As TreeNode, ByVal enmCheckState As CheckBoxStates)
        Try
            BeginUpdate()
            SetTreeNodeAndChildrenStateRecursively(nod, enmCheckState)
            SetParentTreeNodeStateRecursively(nod.Parent)
        Finally
            EndUpdate()
        End Try
    End Sub

    Private Sub SetTreeNodeAndChildrenStateRecursively(ByVal objTreeNode As TreeNode, ByVal enmCheckBoxState As CheckBoxStates)
        If objTreeNode Is Nothing = False Then
            SetCheckState(objTreeNode, enmCheckBoxState)
            For Each objChildNode As TreeNode In objTreeNode.Nodes
                SetTreeNodeAndChildrenStateRecursively(objChildNode, enmCheckBoxState)
            Next objChildNode
        End If
    End Sub

    ''' <summary>
    ''' A parent is Checked only when every child is Checked and Unchecked only when every child is
    ''' Unchecked; any other mix makes it Indeterminate. The placeholder of an unread folder counts
    ''' as neither. The result is carried up to the root.
    ''' </summary>
    Private Sub SetParentTreeNodeStateRecursively(ByVal objParentTreeNode As TreeNode)
        Dim blnAllChildrenAreChecked As Boolean = True
        Dim blnAllChildrenAreUnchecked As Boolean = True

        If objParentTreeNode Is Nothing Then
            Exit Sub
        End If

        For Each objChildNode As TreeNode In objParentTreeNode.Nodes
            Select Case GetCheckState(objChildNode)
                Case CheckBoxStates.Checked
                    blnAllChildrenAreUnchecked = False
                Case CheckBoxStates.Indeterminate
                    blnAllChildrenAreUnchecked = False
                    blnAllChildrenAreChecked = False
                Case CheckBoxStates.Unchecked
                    blnAllChildrenAreChecked = False
            End Select
            If blnAllChildrenAreChecked = False And blnAllChildrenAreUnchecked = False Then
                Exit For
            End If
        Next objChildNode

        If blnAllChildrenAreChecked = True Then
            SetCheckState(objParentTreeNode, CheckBoxStates.Checked)
        ElseIf blnAllChildrenAreUnchecked = True Then
            SetCheckState(objParentTreeNode, CheckBoxStates.Unchecked)
        Else
            SetCheckState(objParentTreeNode, CheckBoxStates.Indeterminate)
        End If

        SetParentTreeNodeStateRecursively(objParentTreeNode.Parent)
    End Sub

    ''' <summary>
    ''' Placeholder children have empty text and are skipped, so they never get a state image or a
    ''' NodeInfo tag. Any state other than Checked, Indeterminate or Unchecked throws.
    ''' </summary>
    Private Sub SetCheckState(ByRef nodTreeView As TreeNode, ByVal enmCheckState As CheckBoxStates)
        If nodTreeView.Text = "" And nodTreeView.Tag Is Nothing Then
            Exit Sub
        End If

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

        ' The event is raised before the new state is saved to Tag, so a handler that reads the
        ' node's Tag still sees the previous state.
        RaiseEvent CheckBoxStateChanged(nodTreeView, enmCheckState)

        nodTreeView.Tag = objNI
    End Sub

    Private Shared Function GetCheckState(ByVal nod As TreeNode) As CheckBoxStates
        If nod.Tag Is Nothing Then
            Return CheckBoxStates.None
        End If
        Return DirectCast(nod.Tag, NodeInfo).enmCheckState
    End Function

    Public Sub UncheckAllNodes()
        ' Each toggle unchecks a checked node and rebuilds the collection, so it shrinks until it
        ' is empty. Collection indexes start at 1.
        Do Until CheckedNodes.Count = 0
            ToggleTreeNodeState(DirectCast(CheckedNodes(1), TreeNode))
        Loop
    End Sub

#End Region

#Region "Checked set and its size"

    Private Sub RebuildCheckedNodeCollection()
        Dim colCheckedNodes As New Collection

        AddCheckedNodes(colCheckedNodes, Nodes)
        CheckedNodes = colCheckedNodes

        BeginSizeCount()
    End Sub

    ''' <summary>
    ''' Adds the Checked nodes and goes on into the Indeterminate ones only.
    ''' </summary>
    Private Sub AddCheckedNodes(ByVal colCheckedNodes As Collection, ByVal colNodes As TreeNodeCollection)
        For Each nod As TreeNode In colNodes
            Select Case GetCheckState(nod)
                Case CheckBoxStates.Checked
                    If colCheckedNodes.Contains(nod.Name) = False Then
                        colCheckedNodes.Add(nod, nod.Name)
                    End If
                Case CheckBoxStates.Indeterminate
                    AddCheckedNodes(colCheckedNodes, nod.Nodes)
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Counts the checked files and folders, not the shortcuts (their real nodes are counted) nor
    ''' System State and Registry. Folders already measured are taken from the cache and the event
    ''' is raised at once; otherwise a worker thread measures the rest and raises it. A remote
    ''' station's folders cannot be measured from here, so there only checked files count, at no
    ''' size.
    ''' </summary>
    Private Sub BeginSizeCount()
        Dim lstPaths As New List(Of String)
        Dim intGeneration As Integer = Interlocked.Increment(m_intSizeGeneration)
        Dim lngSize As Long = 0
        Dim intFileCount As Integer = 0
        Dim blnAllKnown As Boolean = True
        Dim objNI As NodeInfo

        For Each nod As TreeNode In CheckedNodes
            objNI = DirectCast(nod.Tag, NodeInfo)
            If objNI.enmType = NodeTypes.Drive Or objNI.enmType = NodeTypes.Folder Or objNI.enmType = NodeTypes.File Then
                If IsRemote = True Then
                    If objNI.blnIsFile = True Then intFileCount += 1
                Else
                    lstPaths.Add(objNI.strPath)
                End If
            End If
        Next

        SyncLock m_dicSizeCache
            For Each strPath As String In lstPaths
                If m_dicSizeCache.ContainsKey(strPath) Then
                    lngSize += m_dicSizeCache(strPath)(0)
                    intFileCount += CInt(m_dicSizeCache(strPath)(1))
                Else
                    blnAllKnown = False
                End If
            Next
        End SyncLock

        If blnAllKnown = True Then
            RaiseEvent CheckedNodesSizeUpdated(lngSize, intFileCount)
        Else
            Dim objThread As New Thread(Sub() CountSizes(lstPaths, intGeneration))
            objThread.IsBackground = True
            objThread.Start()
        End If
    End Sub

    Private Sub CountSizes(ByVal lstPaths As List(Of String), ByVal intGeneration As Integer)
        Dim lngTotalSize As Long = 0
        Dim intTotalFiles As Integer = 0
        Dim aryMeasured() As Long = Nothing

        Try
            For Each strPath As String In lstPaths
                SyncLock m_dicSizeCache
                    If m_dicSizeCache.TryGetValue(strPath, aryMeasured) = False Then aryMeasured = Nothing
                End SyncLock
                If aryMeasured Is Nothing Then
                    Dim lngSize As Long = 0
                    Dim intFiles As Integer = 0
                    If File.Exists(strPath) Then
                        lngSize = New FileInfo(strPath).Length
                        intFiles = 1
                    ElseIf MeasureFolder(New DirectoryInfo(strPath), intGeneration, lngSize, intFiles) = False Then
                        Exit Sub
                    End If
                    aryMeasured = New Long() {lngSize, intFiles}
                    SyncLock m_dicSizeCache
                        m_dicSizeCache(strPath) = aryMeasured
                    End SyncLock
                End If
                lngTotalSize += aryMeasured(0)
                intTotalFiles += CInt(aryMeasured(1))
            Next

            If intGeneration = m_intSizeGeneration AndAlso IsDisposed = False Then
                RaiseEvent CheckedNodesSizeUpdated(lngTotalSize, intTotalFiles)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "Error counting the size of the checked files")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the size and number of the files in a folder and its subfolders. Linked folders
    ''' (reparse points, symbolic links) are not followed, as they can loop back. Returns False
    ''' when a newer count has started, and the partial result is dropped.
    ''' </summary>
    Private Function MeasureFolder(ByVal objFolder As DirectoryInfo, ByVal intGeneration As Integer, ByRef lngSize As Long, ByRef intFileCount As Integer) As Boolean
        If intGeneration <> m_intSizeGeneration Or IsDisposed = True Then
            Return False
        End If

        Try
            For Each objFile As FileInfo In objFolder.GetFiles()
                lngSize += objFile.Length
                intFileCount += 1
            Next
            For Each objSubFolder As DirectoryInfo In objFolder.GetDirectories()
                If (objSubFolder.Attributes And FileAttributes.ReparsePoint) = 0 Then
                    If MeasureFolder(objSubFolder, intGeneration, lngSize, intFileCount) = False Then
                        Return False
                    End If
                End If
            Next
        Catch ex As UnauthorizedAccessException
        Catch ex As IOException
            ' Folders that cannot be read add nothing.
        End Try

        Return True
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' A running count stops at its next folder.
        Interlocked.Increment(m_intSizeGeneration)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

End Class
