' Shows backed-up or transferred databases in a tree grouped by server, with three-state check
' boxes drawn as state images, and keeps a keyed collection of the checked databases along with
' their total size. A Load overload clears the tree and walks an index row by row, handing each
' row to BuildChildNodesByServerAndDatabase, which creates the server node the first time it is
' seen and adds a database node through AddDatabase. Each node's check state lives in the NodeInfo
' stored in its Tag, and SetCheckState updates that Tag and the state image together. A click on
' the state image or the space bar calls ToggleTreeNodeState, which flips the node, recomputes its
' ancestors, pushes the state down to its descendants, then rebuilds the checked collection and
' raises CheckedNodesSizeUpdated. Red nodes mark unavailable files and refuse user toggles.
Option Strict On
Option Explicit On
Imports System.Threading
Imports ION_Engine.Formatter

Public Class UniverseDatabaseIndexViewer

    ''' <summary>
    ''' Raised from SetCheckState on every state write, including writes made while recursing and
    ''' while loading, before the new state is saved back to the Tag.
    ''' </summary>
    Friend Event CheckBoxStateChanged(ByRef nod As TreeNode, ByVal enmCheckState As CheckBoxStates)
    ''' <summary>
    ''' Raised once at the end of each rebuild of the checked collection, with the summed sizes and
    ''' the number of entries in that collection.
    ''' </summary>
    Friend Event CheckedNodesSizeUpdated(ByRef lngSize As Long, ByVal intDatabaseCount As Integer)
    Friend Event NodeLoaded(ByRef nod As TreeNode)
    ''' <summary>
    ''' Raised before the load loop with the number of index rows, which also counts rows that are
    ''' later skipped for having no server name.
    ''' </summary>
    Friend Event BeginLoad(ByVal intNumberOfDatabases As Integer)
    Friend Event EndLoad()
    ''' <summary>
    ''' Carries the share of rows processed so far, so it reaches 100 only if the row count is zero
    ''' or one.
    ''' </summary>
    Friend Event LoadProgress(ByVal intPercentCompleted As Integer)

    ''' <summary>
    ''' Holds a "server\database" key for each database added since the last Load. A checked node
    ''' only counts toward the selection if its parent-name\name key appears here.
    ''' </summary>
    Private m_arlDatabases As New ArrayList

    ''' <summary>
    ''' Holds the number of entries in the checked collection after the last rebuild, not the number
    ''' of databases loaded.
    ''' </summary>
    Private m_intDatabaseCount As Integer = 0
    Private m_lngSizeOfSelectedNodes As Long = 0
    ''' <summary>
    ''' Keyed by "server\database". RebuildCheckedNodeCollection replaces it with a new collection
    ''' rather than editing it.
    ''' </summary>
    Private m_colCheckedNodes As New Collection

    Private Delegate Sub BeginAndEndUpdate_Delegate()
    Private Delegate Sub NoParameterDelegate()
    Private Delegate Sub RemoveChildNode_Delegate(ByRef nodParent As TreeNode, ByVal intChildIndex As Integer)
    Private Delegate Function AddNode_Delegate(ByVal nodParent As TreeNode, ByVal strNodeText As String, ByVal blnExpandable As Boolean, ByVal strFilePath As String, ByVal lngFileSize As Long, ByVal intFileCount As Integer, ByVal dteLastWriteTime As Date) As TreeNode

    Public Enum IndexTypes
        Backup
        Transfer
    End Enum

    ''' <summary>
    ''' The numbers come from the enum itself. None is what reads return for a node without a Tag,
    ''' and SetCheckState throws if asked to store it.
    ''' </summary>
    Public Enum CheckBoxStates
        None = 3
        Checked = 1
        Unchecked = 0
        Indeterminate = 2
    End Enum

    ''' <summary>
    ''' Because NodeInfo is a structure, a copy read from Tag must be assigned back to Tag for a
    ''' change to last. SetCheckState is the place where that happens.
    ''' </summary>
    Friend Structure NodeInfo
        Friend intIndex As Integer
        Friend enmCheckState As CheckBoxStates

        Friend strServer As String
        Friend strDatabase As String

        Friend lngSize As Long
        Friend dteLastModified As Date
        Friend strPathToBackupFile As String
    End Structure

    Public Property CheckedNodes() As Collection
        Get
            Return m_colCheckedNodes
        End Get
        Private Set(ByVal value As Collection)
            m_colCheckedNodes = value
        End Set
    End Property

    Public Property SizeOfSelectedItems() As Long
        Get
            Return m_lngSizeOfSelectedNodes
        End Get
        Private Set(ByVal value As Long)
            m_lngSizeOfSelectedNodes = value
        End Set
    End Property

    Public Property TotalNumberOfDatabases() As Integer
        Get
            Return m_intDatabaseCount
        End Get
        Private Set(ByVal value As Integer)
            m_intDatabaseCount = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        InitializeComponent()
        ' Check marks come from StateImageKey values set in SetCheckState, so the built-in check
        ' boxes stay off.
        CheckBoxes = False
    End Sub

    ''' <summary>
    ''' Only a hit on the state image toggles the node, and for such hits the base handler is not
    ''' called, so no NodeMouseClick event follows. A hit anywhere else on a node goes to the base
    ''' for normal selection, and a click that misses every node is ignored.
    ''' </summary>
    Protected Overrides Sub OnNodeMouseClick(ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs)
        Dim objHI As TreeViewHitTestInfo

        objHI = HitTest(e.X, e.Y)
        If objHI.Node Is Nothing = False Then
            If objHI.Location = TreeViewHitTestLocations.StateImage Then
                If objHI.Node.ForeColor = Color.Red Then
                    MessageBox.Show("This node cannot be selected because the file or folder is not available", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ToggleTreeNodeState(objHI.Node)
                End If
            Else
                MyBase.OnNodeMouseClick(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The space bar acts on the selected node the same way a state-image click does. The base
    ''' handler runs first.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(ByVal e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)

        If e.KeyCode = Keys.Space Then
            If SelectedNode Is Nothing = False Then
                If SelectedNode.ForeColor = Color.Red Then
                    MessageBox.Show("This node cannot be selected because the file or folder is not available", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Else
                    ToggleTreeNodeState(SelectedNode)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The new database node starts Checked only when its server is Checked. An Unchecked or
    ''' Indeterminate server, or one whose Tag is missing (None), yields Unchecked. The node's Name
    ''' is the bare database name, which makes its collection key "server\database".
    ''' </summary>
    Friend Function AddDatabase(ByVal nodServer As TreeNode, ByVal strDatabaseName As String, ByVal blnExpandable As Boolean, ByVal strLocation As String, ByVal lngFileSize As Long, ByVal dteLastWriteTime As Date) As TreeNode
        Dim enmCheckState As CheckBoxStates
        Dim objNI As NodeInfo
        Dim nodNewNode As TreeNode

        If nodServer Is Nothing = True Then
            enmCheckState = CheckBoxStates.Checked
        Else
            enmCheckState = GetCheckState(nodServer)
        End If

        If enmCheckState = CheckBoxStates.Checked Then
            objNI.enmCheckState = CheckBoxStates.Checked
        Else
            objNI.enmCheckState = CheckBoxStates.Unchecked
        End If
        objNI.lngSize = lngFileSize
        objNI.strDatabase = strDatabaseName
        objNI.strServer = nodServer.Text
        objNI.dteLastModified = dteLastWriteTime
        objNI.strPathToBackupFile = strLocation

        nodNewNode = New TreeNode(strDatabaseName)
        nodNewNode.Name = strDatabaseName
        nodNewNode.Tag = objNI

        With nodNewNode
            .ImageIndex = imlDirectory.Images.IndexOfKey("Database")
            .SelectedImageIndex = .ImageIndex
        End With
        ' The empty placeholder child shows the expand glyph. SetCheckState skips nodes with empty
        ' text, so the placeholder never gets a state image.
        If blnExpandable = True Then
            nodNewNode.Nodes.Add("")
        End If
        ' The state is set before the node is attached, so CheckBoxStateChanged handlers see a
        ' node that has no Parent yet.
        SetCheckState(nodNewNode, objNI.enmCheckState)

        nodServer.Nodes.Add(nodNewNode)
        Return nodNewNode

    End Function

    Private Function GetIconIndexForFile(ByVal strFilePath As String) As Integer
        Dim icoDirectory As Icon
        Dim intIconIndex As Integer = 0

        icoDirectory = SystemFileIcon.GetSmallIconForFile(strFilePath)

        If icoDirectory Is Nothing = False Then
            If ImageList.Images.ContainsKey(icoDirectory.Handle.ToString) = False Then
                intIconIndex = ImageList.Images.Count
                ImageList.Images.Add(intIconIndex.ToString, icoDirectory)
            End If
        End If

        Return intIconIndex

    End Function

    ''' <summary>
    ''' Red nodes are forced to Unchecked, but their children still receive the requested state. For
    ''' example, checking a server that holds two normal databases and one red one leaves the two
    ''' normal ones Checked and the red one Unchecked.
    ''' </summary>
    Private Sub SetTreeNodeAndChildrenStateRecursively(ByVal objTreeNode As TreeNode, ByVal enmCheckBoxState As CheckBoxStates)
        ' Precondition:  The tag member exists and is of type NodeInfo
        ' Postcondition:  This node and all its children are either checked or unchecked
        '                   depending upon what the parent state is.
        ' -------------------

        Dim objChildNode As TreeNode

        ' Set the current node's state
        If objTreeNode Is Nothing = False Then
            If objTreeNode.ForeColor = Color.Red Then
                SetCheckState(objTreeNode, CheckBoxStates.Unchecked)
            Else
                SetCheckState(objTreeNode, enmCheckBoxState)
            End If
            ' --------------------------------------
            ' Recurse test
            ' --------------------------------------
            ' Set each child's state as well should this node have children
            For Each objChildNode In objTreeNode.Nodes
                SetTreeNodeAndChildrenStateRecursively(objChildNode, enmCheckBoxState)
            Next objChildNode

        End If

    End Sub

    ''' <summary>
    ''' Each child's state is read into objNIParent, so the parent's own earlier state never affects
    ''' the result. With children Checked and Unchecked the node becomes Indeterminate, and with no
    ''' children at all both flags stay True and the node becomes Checked. After this the method
    ''' calls itself on the next parent, up to the root.
    ''' </summary>
    Private Sub SetParentTreeNodeStateRecursively(ByVal objParentTreeNode As TreeNode)
        ' Precondition:  The tag member exists and is of type NodeInfo
        ' Postcondition:  This node's checkbox state is set based on its children's state
        ' ---------

        Dim objNIParent As NodeInfo

        Dim objChildNode As TreeNode
        Dim blnAllChildrenAreChecked As Boolean = True
        Dim blnAllChildrenAreUnchecked As Boolean = True

        If objParentTreeNode Is Nothing = False Then

            ' Step 1: retrieve the parent's node info
            If objParentTreeNode.Tag Is Nothing = True Then
                objNIParent.enmCheckState = CheckBoxStates.None
            Else
                objNIParent = DirectCast(objParentTreeNode.Tag, NodeInfo)
            End If

            ' --------------------------------------
            '  Recurse test
            ' --------------------------------------

            ' Step 2: asses the states of all the child nodes
            For Each objChildNode In objParentTreeNode.Nodes
                ' Get the child's node info
                If objChildNode.Tag Is Nothing = True Then
                    ' A child without a Tag counts as None and changes neither flag.
                    objNIParent.enmCheckState = CheckBoxStates.None
                Else
                    objNIParent = DirectCast(objChildNode.Tag, NodeInfo)
                End If

                ' Step 3: If the child is NOT checked, then this node cannot be selected
                Select Case objNIParent.enmCheckState
                    Case CheckBoxStates.Checked
                        blnAllChildrenAreUnchecked = False
                    Case CheckBoxStates.Indeterminate
                        blnAllChildrenAreUnchecked = False
                        blnAllChildrenAreChecked = False
                    Case CheckBoxStates.Unchecked
                        blnAllChildrenAreChecked = False
                End Select

                ' Once both flags are False the result can only be Indeterminate, so the remaining
                ' children are not read.
                If blnAllChildrenAreChecked = False And blnAllChildrenAreUnchecked = False Then
                    Exit For
                End If
            Next objChildNode

            If blnAllChildrenAreChecked = True Then
                ' Step 4: Set this node checked
                SetCheckState(objParentTreeNode, CheckBoxStates.Checked)
            ElseIf blnAllChildrenAreUnchecked = True Then
                ' Set this node unchecked
                SetCheckState(objParentTreeNode, CheckBoxStates.Unchecked)
            Else
                ' Set this node to be indeterminate
                SetCheckState(objParentTreeNode, CheckBoxStates.Indeterminate)
            End If

            If objParentTreeNode.Parent Is Nothing = False Then
                SetParentTreeNodeStateRecursively(objParentTreeNode.Parent)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Checked or Indeterminate becomes Unchecked, and Unchecked or None becomes Checked. The node
    ''' is set first so that the ancestor pass counts its new state among its siblings. The
    ''' descendant pass comes after it. Drawing is suspended, and the Finally resumes it even if
    ''' SetCheckState throws.
    ''' </summary>
    Friend Sub ToggleTreeNodeState(ByRef nod As TreeNode)
        Dim objNI As NodeInfo

        Try
            BeginUpdate()

            If nod.Tag Is Nothing = True Then
                objNI.enmCheckState = CheckBoxStates.None
            Else
                objNI = DirectCast(nod.Tag, NodeInfo)
            End If

            Select Case objNI.enmCheckState
                Case CheckBoxStates.Checked, CheckBoxStates.Indeterminate
                    objNI.enmCheckState = CheckBoxStates.Unchecked
                Case Else
                    objNI.enmCheckState = CheckBoxStates.Checked
            End Select

            SetCheckState(nod, objNI.enmCheckState)
            SetParentTreeNodeStateRecursively(nod.Parent)
            SetTreeNodeAndChildrenStateRecursively(nod, objNI.enmCheckState)

            ' The whole checked collection is rebuilt from the tree on every toggle.
            RebuildCheckedNodeCollection()
        Finally
            EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' If the Tag is empty, a fresh NodeInfo with default fields is stored. An unknown state throws
    ''' before the Tag or the image is touched.
    ''' </summary>
    Friend Sub SetCheckState(ByRef nodTreeView As TreeNode, ByVal enmCheckState As CheckBoxStates)
        Dim blnRaiseEvent As Boolean

        If nodTreeView.Text = "" Then
        Else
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

            blnRaiseEvent = False

            ' Handlers receive the new state as a parameter, while the Tag still holds the
            ' previous state until the assignment below.
            RaiseEvent CheckBoxStateChanged(nodTreeView, enmCheckState)

            If blnRaiseEvent = False Then
                ' Save the changes back to the tag
                nodTreeView.Tag = objNI
            End If
        End If

    End Sub

    Private Sub UpdateCheckedCollection(ByVal nod As TreeNode)

    End Sub

    ''' <summary>
    ''' A Checked child is added, keyed by "parent name\child name", and its size is added to
    ''' SizeOfSelectedItems only when that key is in m_arlDatabases. A key that is already in the
    ''' collection is logged instead of added. The method descends only into Checked or
    ''' Indeterminate children, so Unchecked subtrees are not visited.
    ''' </summary>
    Private Function RetrieveCheckedChildNodes(ByVal colNodes As Collection, ByVal nodParent As TreeNode) As Collection
        Dim nodSubNode As TreeNode
        Dim objNI As NodeInfo
        objNI = New NodeInfo

        If nodParent Is Nothing = False Then
            For Each nodSubNode In nodParent.Nodes
                objNI = DirectCast(nodSubNode.Tag, NodeInfo)

                If objNI.enmCheckState = CheckBoxStates.Checked Then
                    If m_arlDatabases.Contains(nodParent.Name & "\" & nodSubNode.Name) Then
                        If colNodes.Contains(nodParent.Name & "\" & nodSubNode.Name) = False Then
                            SizeOfSelectedItems += objNI.lngSize
                            colNodes.Add(nodSubNode, nodParent.Name & "\" & nodSubNode.Name)
                        Else
                            ' A repeated key is logged and not added, so neither its size nor its
                            ' count is added to the total twice.
                            g_objLogger.Log("Dup entry requested in RetrieveCheckedChildNodes. [" & objNI.strDatabase & "]", Logger.EventCategory.Restore, Logger.EventID.DuplicateItemRequested, EventLogEntryType.Error)
                        End If
                    End If
                End If

                If objNI.enmCheckState = CheckBoxStates.Checked Or objNI.enmCheckState = CheckBoxStates.Indeterminate Then
                    colNodes = RetrieveCheckedChildNodes(colNodes, nodSubNode)
                End If
            Next

        End If

        Return colNodes
    End Function

    ''' <summary>
    ''' The size is reset to 0 and then summed over the whole tree. For example, a server with
    ''' Checked databases of 100 and 250 bytes gives a size of 350 and a count of 2. The old
    ''' collection is cleared before the new one is swapped in.
    ''' </summary>
    Private Sub RebuildCheckedNodeCollection()
        Dim nodNode As TreeNode
        Dim objNI As NodeInfo
        Dim colCheckedNodes As Collection

        CheckedNodes.Clear()

        colCheckedNodes = New Collection

        SizeOfSelectedItems = 0
        For Each nodNode In Nodes
            objNI = DirectCast(nodNode.Tag, NodeInfo)

            ' A top-level node counts by its own name and is keyed by the database name in its
            ' NodeInfo. Its descendants go through RetrieveCheckedChildNodes.
            If objNI.enmCheckState = CheckBoxStates.Checked Then
                If m_arlDatabases.Contains(nodNode.Name) Then
                    SizeOfSelectedItems += objNI.lngSize
                    colCheckedNodes.Add(nodNode, objNI.strDatabase)
                End If
            End If
            colCheckedNodes = RetrieveCheckedChildNodes(colCheckedNodes, nodNode)

        Next

        TotalNumberOfDatabases = colCheckedNodes.Count
        CheckedNodes = colCheckedNodes

        RaiseEvent CheckedNodesSizeUpdated(SizeOfSelectedItems, TotalNumberOfDatabases)

    End Sub

    ''' <summary>
    ''' Returns None for a node with no Tag, which AddDatabase treats as not Checked.
    ''' </summary>
    Private Function GetCheckState(ByVal nod As TreeNode) As CheckBoxStates
        Dim objNI As NodeInfo

        If nod.Tag Is Nothing = True Then
            Return CheckBoxStates.None
        End If
        objNI = DirectCast(nod.Tag, NodeInfo)

        Return objNI.enmCheckState

    End Function

    ''' <summary>
    ''' Every entry in the collection is a Checked node, so each toggle unchecks it and rebuilds the
    ''' collection without it. The count therefore drops on every pass, and the loop ends once the
    ''' collection is empty. Collection indexes start at 1.
    ''' </summary>
    Public Sub UncheckAllNodes()

        Do Until CheckedNodes.Count = 0
            ToggleTreeNodeState(DirectCast(CheckedNodes(1), TreeNode))

        Loop

    End Sub

    ''' <summary>
    ''' Handles one transfer record. The database key is registered first, and a server node is
    ''' created the first time its name is seen, starting Unchecked under its own name as the key.
    ''' If the file at strLocation is missing, the last-modified date falls back to the current
    ''' time.
    ''' </summary>
    Friend Sub BuildChildNodesByServerAndDatabase(ByVal strServer As String, ByVal strDatabase As String, ByVal strLocation As String, ByVal lngSize As Long, ByVal enmStatus As TransferFileRecordVersions.FileRecordStatuses)
        Dim objNI As NodeInfo
        Dim nodNewNode As TreeNode
        Dim dteDateTime As Date
        Dim nodServer As TreeNode = Nothing

        m_arlDatabases.Add(strServer & "\" & strDatabase)
        If Nodes.ContainsKey(strServer) = False Then
            nodServer = Nodes.Add(strServer, strServer, "Database Server", "Database Server")
            SetCheckState(nodServer, CheckBoxStates.Unchecked)
        Else
            nodServer = Nodes.Item(strServer)
        End If

        dteDateTime = Now
        If System.IO.File.Exists(strLocation) = True Then
            dteDateTime = System.IO.File.GetLastWriteTime(strLocation)
        End If
        ' Database nodes added here are never expandable, so they get no placeholder child.
        nodNewNode = AddDatabase(nodServer, strDatabase, False, strLocation, lngSize, dteDateTime)

        ' A backed-up database makes sure the server is Checked, and the toggle pushes that state
        ' down to all of its databases that are not red. Any other status turns the database and
        ' its whole server red and unchecks the server, and both stay red for the rest of the
        ' load. Each toggle rescans the whole tree.
        If enmStatus = TransferFileRecordVersions.FileRecordStatuses.BackedUp Then
            objNI = DirectCast(nodServer.Tag, NodeInfo)
            If objNI.enmCheckState <> CheckBoxStates.Checked Then
                ToggleTreeNodeState(nodServer)
            End If
        Else
            nodNewNode.ForeColor = Color.Red
            nodServer.ForeColor = Color.Red
            objNI = DirectCast(nodServer.Tag, NodeInfo)
            If objNI.enmCheckState = CheckBoxStates.Checked Then
                ToggleTreeNodeState(nodServer)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same steps as the transfer overload, applied to a backup-index status.
    ''' </summary>
    Friend Sub BuildChildNodesByServerAndDatabase(ByVal strServer As String, ByVal strDatabase As String, ByVal strLocation As String, ByVal lngSize As Long, ByVal enmStatus As BackupFilesIndex.FileIndexStatuses)
        Dim objNI As NodeInfo
        Dim nodNewNode As TreeNode
        Dim dteDateTime As Date
        Dim nodServer As TreeNode = Nothing

        m_arlDatabases.Add(strServer & "\" & strDatabase)
        If Nodes.ContainsKey(strServer) = False Then
            nodServer = Nodes.Add(strServer, strServer, "Database Server", "Database Server")
            SetCheckState(nodServer, CheckBoxStates.Unchecked)
        Else
            nodServer = Nodes.Item(strServer)
        End If

        dteDateTime = Now
        If System.IO.File.Exists(strLocation) = True Then
            dteDateTime = System.IO.File.GetLastWriteTime(strLocation)
        End If
        nodNewNode = AddDatabase(nodServer, strDatabase, False, strLocation, lngSize, dteDateTime)

        ' Only BackedUp counts as available. Any other status makes the database and its server
        ' red and unchecks the server, exactly as in the transfer overload.
        If enmStatus = BackupFilesIndex.FileIndexStatuses.BackedUp Then
            objNI = DirectCast(nodServer.Tag, NodeInfo)
            If objNI.enmCheckState <> CheckBoxStates.Checked Then
                ToggleTreeNodeState(nodServer)
            End If
        Else
            nodNewNode.ForeColor = Color.Red
            nodServer.ForeColor = Color.Red
            objNI = DirectCast(nodServer.Tag, NodeInfo)
            If objNI.enmCheckState = CheckBoxStates.Checked Then
                ToggleTreeNodeState(nodServer)
            End If
        End If

    End Sub

    ''' <summary>
    ''' When called off the control's thread, the call is marshalled with Invoke and the caller
    ''' waits for it. Otherwise it runs directly.
    ''' </summary>
    Private Sub BeginUpdate2()
        Dim objB As BeginAndEndUpdate_Delegate
        objB = AddressOf BeginUpdate

        If Me.InvokeRequired = True Then
            Me.Invoke(objB)
        Else
            BeginUpdate()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors BeginUpdate2, marshalling EndUpdate to the control's thread.
    ''' </summary>
    Private Sub EndUpdate2()
        Dim objE As BeginAndEndUpdate_Delegate

        objE = AddressOf EndUpdate
        If Me.InvokeRequired = True Then
            Me.Invoke(objE)
        Else
            EndUpdate()
        End If

    End Sub

    ''' <summary>
    ''' intChildIndex is a zero-based position among nodParent's children.
    ''' </summary>
    Private Sub RemoveChildNode(ByRef nodParent As TreeNode, ByVal intChildIndex As Integer)
        nodParent.Nodes(intChildIndex).Remove()
    End Sub

    ''' <summary>
    ''' Sums file lengths recursively. intNumberOfFiles is added to, never reset, so the caller must
    ''' pass 0. For example, a folder with files of 10 and 20 bytes and a subfolder holding one
    ''' 5-byte file returns 35 and adds 3 to the count. Recursive calls pass False, so only the
    ''' outermost call logs its time, in whole seconds rounded down.
    ''' </summary>
    Public Shared Function GetSizeOfFolder(ByVal strFolderPath As String, ByVal blnClock As Boolean, ByRef intNumberOfFiles As Integer) As Long
        Dim lngFolderSize As Long = 0

        Dim objFolder As New System.IO.DirectoryInfo(strFolderPath)
        Dim objFile As System.IO.FileInfo
        Dim objSubFolder As System.IO.DirectoryInfo
        Dim objTimer As System.Diagnostics.Stopwatch = Nothing

        If blnClock = True Then
            objTimer = System.Diagnostics.Stopwatch.StartNew
        End If

        Try
            For Each objFile In objFolder.GetFiles
                lngFolderSize += objFile.Length
                intNumberOfFiles = intNumberOfFiles + 1
            Next

            ' if there are subdirectories then get their size
            For Each objSubFolder In objFolder.GetDirectories
                lngFolderSize += GetSizeOfFolder(objSubFolder.FullName, False, intNumberOfFiles)
            Next
        Catch ex As Exception
            g_objLogger.Log(ex, "Error in getting folder size")
        Finally
            If blnClock = True And objTimer Is Nothing = False Then
                objTimer.Stop()
                g_objLogger.Log("Retrieving folder size of [" & strFolderPath & "] took " & CStr(CLng(Math.Floor(objTimer.Elapsed.TotalSeconds))) & " seconds", EventLogEntryType.Information)
            End If
        End Try

        Return lngFolderSize

    End Function
    ''' <summary>
    ''' This parameterless form matches ThreadStart, which is why BeginRebuild can run it on a new
    ''' thread.
    ''' </summary>
    Friend Sub Rebuild()
        Rebuild(True)
    End Sub

    ''' <summary>
    ''' Clears the tree and the key list, then builds one node per index row while drawing stays
    ''' suspended. The row is chosen by setting CurrentRowPosition, and rows with an empty server
    ''' name are skipped. The Finally resumes drawing and closes the progress form even if a row
    ''' throws.
    ''' </summary>
    Friend Sub Load(ByVal objBR As BackupRecords, ByVal objDatabases As TransferDatabaseRecordVersions)
        Dim frmProg As New frmProgress("Loading job.  This may take several minutes.")

        Try
            Dim intPercentCompleted As Integer
            If objDatabases Is Nothing Then
                Throw New Exception("Cannot load database records to viewer.")
            End If
            BeginUpdate()
            Nodes.Clear()
            EndUpdate()

            m_arlDatabases.Clear()
            BeginUpdate()

            frmProg.pbrProgress.Maximum = 100
            frmProg.pbrProgress.Value = 0
            frmProg.Show()
            frmProg.TopMost = True
            System.Windows.Forms.Application.DoEvents()

            RaiseEvent BeginLoad(objDatabases.Count)

            Dim strDatabasePath As String
            For x As Integer = 0 To objDatabases.Count - 1
                objDatabases.CurrentRowPosition = x

                ' The bar is floored and the event value is rounded by CInt with banker's
                ' rounding. With 8 rows and x = 3, 37.5 gives 37 on the bar and 38 in the event.
                ' The last row shows 87, so the bar never reaches 100 inside the loop. With zero
                ' rows the loop body never runs, so there is no division.
                intPercentCompleted = CInt(Math.Floor(x / objDatabases.Count * 100))
                If intPercentCompleted <= frmProg.pbrProgress.Maximum Then
                    frmProg.pbrProgress.Value = intPercentCompleted
                Else
                    frmProg.pbrProgress.Value = frmProg.pbrProgress.Maximum
                End If

                System.Windows.Forms.Application.DoEvents()

                RaiseEvent LoadProgress(CInt(x / objDatabases.Count * 100))

                ' The file path is the job's destination with a separator added if needed,
                ' followed by the record's destination.
                strDatabasePath = AppendDirectorySeparatorIfNecessary(objBR.Destination)
                strDatabasePath &= objDatabases.Destination

                If objDatabases.ServerName <> "" Then
                    BuildChildNodesByServerAndDatabase(objDatabases.ServerName, objDatabases.Database, strDatabasePath, objDatabases.DestinationSize, objDatabases.Status)
                End If
            Next
            frmProg.lblMsg.Text = "Sorting records..."
            System.Windows.Forms.Application.DoEvents()

            ' Toggles during the loop already rebuilt the collection, but this final rebuild also
            ' covers loads where nothing was toggled and raises the size event once more.
            RebuildCheckedNodeCollection()

            RaiseEvent EndLoad()
            frmProg.Close()

        Finally
            EndUpdate()
            frmProg.Close()
            frmProg = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the transfer overload, reading from a backup database index and taking the
    ''' relative path from DestinationPath.
    ''' </summary>
    Friend Sub Load(ByVal objBR As BackupRecords, ByVal objDatabaseIndex As BackupDatabasesIndex)
        Dim frmProg As New frmProgress("Loading job.  This may take several minutes.")

        Try
            Dim intPercentCompleted As Integer
            If objDatabaseIndex Is Nothing Then
                Throw New Exception("Cannot load database records to viewer.")
            End If
            BeginUpdate()
            Nodes.Clear()
            EndUpdate()

            m_arlDatabases.Clear()
            BeginUpdate()

            frmProg.pbrProgress.Maximum = 100
            frmProg.pbrProgress.Value = 0
            frmProg.Show()
            frmProg.TopMost = True
            System.Windows.Forms.Application.DoEvents()

            RaiseEvent BeginLoad(objDatabaseIndex.Count)

            Dim strDatabasePath As String
            For x As Integer = 0 To objDatabaseIndex.Count - 1
                objDatabaseIndex.CurrentRowPosition = x

                intPercentCompleted = CInt(Math.Floor(x / objDatabaseIndex.Count * 100))
                If intPercentCompleted <= frmProg.pbrProgress.Maximum Then
                    frmProg.pbrProgress.Value = intPercentCompleted
                Else
                    frmProg.pbrProgress.Value = frmProg.pbrProgress.Maximum
                End If

                System.Windows.Forms.Application.DoEvents()

                RaiseEvent LoadProgress(CInt(x / objDatabaseIndex.Count * 100))

                strDatabasePath = AppendDirectorySeparatorIfNecessary(objBR.Destination)
                strDatabasePath &= objDatabaseIndex.DestinationPath

                If objDatabaseIndex.ServerName <> "" Then
                    BuildChildNodesByServerAndDatabase(objDatabaseIndex.ServerName, objDatabaseIndex.Database, strDatabasePath, objDatabaseIndex.DestinationSize, objDatabaseIndex.Status)
                End If
            Next
            frmProg.lblMsg.Text = "Sorting records..."
            System.Windows.Forms.Application.DoEvents()

            RebuildCheckedNodeCollection()

            RaiseEvent EndLoad()
            frmProg.Close()

        Finally
            EndUpdate()
            frmProg.Close()
            frmProg = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Clears only the nodes. When called from another thread, such as the one BeginRebuild starts,
    ''' the clear runs through Invoke. m_arlDatabases and the checked collection are left unchanged.
    ''' </summary>
    Friend Sub Rebuild(ByVal blnShowAdditionalTopLevelNodes As Boolean)
        If Me.InvokeRequired = True Then
            Me.Invoke(New NoParameterDelegate(AddressOf Nodes.Clear))
        Else
            Nodes.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Starts the clear on a new thread and returns at once without waiting for it.
    ''' </summary>
    Friend Sub BeginRebuild()
        Dim objThread As System.Threading.Thread

        objThread = New System.Threading.Thread(AddressOf Rebuild)
        objThread.Start()

    End Sub

    ''' <summary>
    ''' Each node being expanded becomes the selected node. Any error is logged and shown, and the
    ''' expansion still goes ahead.
    ''' </summary>
    Private Sub TreeView_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles Me.BeforeExpand
        Try
            SelectedNode = e.Node
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Expanding TreeView", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub TreeView_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles Me.NodeMouseClick

    End Sub

End Class
