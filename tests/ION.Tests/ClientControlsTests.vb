Imports System.IO
Imports System.Threading
Imports System.Windows.Forms
Imports ION_Backup
Imports ION_Engine
Imports Xunit

''' <summary>
''' The client's custom controls: the tri-state file tree a job's files are chosen in, the tree of a
''' backup's index a restore is chosen in, the off-site version tree and the wizard page frame. Each
''' test has its own folder of made files.
''' </summary>
Public Class ClientControlsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temp folder, made unique by a GUID, so tests can run side by
    ''' side without sharing files.
    ''' </summary>
    Private ReadOnly m_strFolder As String

    Public Sub New()
        m_strFolder = Path.Combine(Path.GetTempPath(), "ion-controls-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(m_strFolder, "A", "Sub"))
        Directory.CreateDirectory(Path.Combine(m_strFolder, "B"))
        ' The byte arrays give fixed sizes: a1.txt is 100 bytes, a2.txt 50, s.txt 10 and b.txt 7,
        ' so folder A holds 160 bytes in 3 files.
        File.WriteAllBytes(Path.Combine(m_strFolder, "A", "a1.txt"), New Byte(99) {})
        File.WriteAllBytes(Path.Combine(m_strFolder, "A", "a2.txt"), New Byte(49) {})
        File.WriteAllBytes(Path.Combine(m_strFolder, "A", "Sub", "s.txt"), New Byte(9) {})
        File.WriteAllBytes(Path.Combine(m_strFolder, "B", "b.txt"), New Byte(6) {})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' The delete is recursive. An IOException, such as a file still held open, is
            ' swallowed so cleanup does not fail a test that passed.
            Directory.Delete(m_strFolder, True)
        Catch ex As IOException
        End Try
    End Sub

    ''' <summary>
    ''' Builds a path below the test folder, so P("A", "Sub") gives the folder's A\Sub.
    ''' </summary>
    Private Function P(ByVal ParamArray aryParts() As String) As String
        Return Path.Combine(m_strFolder, Path.Combine(aryParts))
    End Function

    ''' <summary>
    ''' Reads the tri-state kept in the node's NodeInfo tag. It is used only on nodes that have been
    ''' read, because an unread folder's placeholder child has no tag.
    ''' </summary>
    Private Shared Function StateOf(ByVal nod As TreeNode) As UniverseTreeView.CheckBoxStates
        Return DirectCast(nod.Tag, UniverseTreeView.NodeInfo).enmCheckState
    End Function

    ''' <summary>
    ''' Node names in the tree are full paths, so this lets the tests compare the checked set with
    ''' paths built by P, in collection order.
    ''' </summary>
    Private Shared Function NamesOf(ByVal col As Collection) As List(Of String)
        Dim lstNames As New List(Of String)
        For Each nod As TreeNode In col
            lstNames.Add(nod.Name)
        Next
        Return lstNames
    End Function

    ''' <summary>
    ''' Toggles a node and returns the size and file count the tree reports for its checked set,
    ''' which it may count on a worker thread.
    ''' </summary>
    Private Shared Function ToggleAndWaitForSize(ByVal utv As UniverseTreeView, ByVal nod As TreeNode) As Long()
        ' The tree may report the size from another thread, so the test blocks on this event
        ' rather than reading a value right after the toggle.
        Dim evtDone As New ManualResetEvent(False)
        Dim aryResult() As Long = Nothing
        ' The handler's signature has to match the event delegate, including the ByRef size. It
        ' copies size and count into a two-element array.
        Dim hdlSize As UniverseTreeView.CheckedNodesSizeUpdatedEventHandler = _
            Sub(ByRef lngSize As Long, ByVal intFileCount As Integer)
                aryResult = New Long() {lngSize, intFileCount}
                evtDone.Set()
            End Sub
        AddHandler utv.CheckedNodesSizeUpdated, hdlSize
        Try
            utv.ToggleTreeNodeState(nod)
            ' Gives up after 20 seconds and fails the test if no size event arrived.
            Assert.True(evtDone.WaitOne(20000), "no size was reported")
        Finally
            ' The handler is removed even when the wait fails, so a later toggle in the same test
            ' cannot overwrite an array that has already been returned.
            RemoveHandler utv.CheckedNodesSizeUpdated, hdlSize
        End Try
        Return aryResult
    End Function

    <Fact>
    Public Sub CheckingAFolderInTheFileTreeChecksItsContentAndItsParentsShowAMix()
        Dim utv As New UniverseTreeView
        utv.Rebuild(False, True, True, True)

        Dim nodA As TreeNode = utv.FindNodeByPath(P("A"))
        ' Toggling the unchecked folder A checks it and everything below it.
        Dim lngSize() As Long = ToggleAndWaitForSize(utv, nodA)

        Assert.Equal(UniverseTreeView.CheckBoxStates.Checked, StateOf(utv.FindNodeByPath(P("A", "Sub", "s.txt"))))
        Assert.Equal(UniverseTreeView.CheckBoxStates.Indeterminate, StateOf(utv.FindNodeByPath(m_strFolder)))
        Assert.Equal(UniverseTreeView.CheckBoxStates.Unchecked, StateOf(utv.FindNodeByPath(P("B"))))
        ' Only A is listed, not its files, because the checked set holds the highest fully checked
        ' node.
        Assert.Equal(New List(Of String) From {P("A")}, NamesOf(utv.CheckedNodes))
        ' 100 + 50 + 10 = 160 bytes in 3 files.
        Assert.Equal(New Long() {160, 3}, lngSize)
    End Sub

    <Fact>
    Public Sub UncheckingOneFileLeavesTheRestOfItsFolderChecked()
        Dim utv As New UniverseTreeView
        utv.Rebuild(False, True, True, True)
        ToggleAndWaitForSize(utv, utv.FindNodeByPath(P("A")))

        ' Unchecking s.txt leaves Sub with nothing checked, so Sub turns Unchecked and A turns
        ' Indeterminate. A's two remaining files are then listed one by one: 100 + 50 = 150 bytes
        ' in 2 files.
        Dim lngSize() As Long = ToggleAndWaitForSize(utv, utv.FindNodeByPath(P("A", "Sub", "s.txt")))

        Assert.Equal(UniverseTreeView.CheckBoxStates.Unchecked, StateOf(utv.FindNodeByPath(P("A", "Sub"))))
        Assert.Equal(UniverseTreeView.CheckBoxStates.Indeterminate, StateOf(utv.FindNodeByPath(P("A"))))
        Assert.Equal(New List(Of String) From {P("A", "a1.txt"), P("A", "a2.txt")}, NamesOf(utv.CheckedNodes))
        ' The checked collection can also be looked up by path as a key.
        Assert.True(utv.CheckedNodes.Contains(P("A", "a2.txt")))
        Assert.Equal(New Long() {150, 2}, lngSize)

        utv.UncheckAllNodes()
        Assert.Equal(0, utv.CheckedNodes.Count)
        Assert.Equal(UniverseTreeView.CheckBoxStates.Unchecked, StateOf(utv.FindNodeByPath(m_strFolder)))
    End Sub

    <Fact>
    Public Sub AFolderIsReadWhenFirstNeededAndTakesTheStateItWasCheckedIn()
        Dim utv As New UniverseTreeView
        utv.Rebuild(False, True, True, True)
        Dim nodB As TreeNode = utv.FindNodeByPath(P("B"))
        ' Not read yet: only the placeholder that gives it an expander.
        Assert.Equal(1, nodB.Nodes.Count)
        Assert.Null(nodB.Nodes(0).Tag)

        ' The folder is toggled while unread. Its size, 7 bytes in 1 file, is still counted, and
        ' the children it gets on expanding inherit its Checked state.
        Dim lngSize() As Long = ToggleAndWaitForSize(utv, nodB)
        nodB.Expand()

        Assert.Equal("b.txt", nodB.Nodes(0).Text)
        Assert.Equal(UniverseTreeView.CheckBoxStates.Checked, StateOf(nodB.Nodes(0)))
        Assert.Equal(New Long() {7, 1}, lngSize)
    End Sub

    <Fact>
    Public Sub ARestoreOffersTheRestorableFilesOfABackupsIndexByTheirPathInTheBackup()
        Dim strIndex As String = P("FileIndex.xml")
        Dim objIndex As New BackupFilesIndex(strIndex, True)
        AddIndexRow(objIndex, "/data/A/a1.txt", 100, BackupFilesIndex.FileIndexStatuses.BackedUp)
        AddIndexRow(objIndex, "/data/A/a2.txt", 50, BackupFilesIndex.FileIndexStatuses.BackedUp)
        AddIndexRow(objIndex, "/data/B/b.txt", 7, BackupFilesIndex.FileIndexStatuses.SkippedDueToError)
        objIndex.Save()
        Dim ufi As New UniverseFileIndexViewer
        Dim aryLastSize() As Long = Nothing
        AddHandler ufi.CheckedNodesSizeUpdated, Sub(ByRef lngSize As Long, ByVal intFileCount As Integer) aryLastSize = New Long() {lngSize, intFileCount}

        ufi.Load(Nothing, New BackupFilesIndex(strIndex, False))

        Dim lstPaths As New List(Of String)
        For Each nod As TreeNode In ufi.CheckedNodes
            lstPaths.Add(DirectCast(nod.Tag, UniverseFileIndexViewer.NodeInfo).strPath)
        Next
        ' Each node's path joins BackupPath and DestinationPath, for example "/backups/job/" &
        ' "\data/A/a1.txt". After loading, the backed-up files start checked, while b.txt, skipped
        ' due to an error, does not.
        Assert.Equal(New List(Of String) From {"/backups/job/\data/A/a1.txt", "/backups/job/\data/A/a2.txt"}, lstPaths)
        ' a1.txt and a2.txt give 100 + 50 = 150 bytes in 2 files.
        Assert.Equal(New Long() {150, 2}, aryLastSize)

        ' The file that was not backed up stays out, also when its folders are checked.
        Dim nodRoot As TreeNode = ufi.Nodes("/")
        ' After two toggles of the root, the checked set is still two files and the root stays
        ' Indeterminate, since b.txt can never join the checked set.
        ufi.ToggleTreeNodeState(nodRoot)
        ufi.ToggleTreeNodeState(nodRoot)
        Assert.Equal(2, ufi.CheckedNodes.Count)
        Assert.Equal(UniverseFileIndexViewer.CheckBoxStates.Indeterminate, DirectCast(nodRoot.Tag, UniverseFileIndexViewer.NodeInfo).enmCheckState)

        ufi.UncheckAllNodes()
        ' Clearing the tree raises the size event again, this time with zero bytes and zero files.
        Assert.Equal(New Long() {0, 0}, aryLastSize)
    End Sub

    Private Shared Sub AddIndexRow(ByVal objIndex As BackupFilesIndex, ByVal strSource As String, ByVal lngSize As Long, ByVal enmStatus As BackupFilesIndex.FileIndexStatuses)
        ' As the engine's backup writes a row: the backup's folder and the path below it.
        objIndex.CreateNewRow()
        objIndex.SourcePath = strSource
        objIndex.SourceSize = lngSize
        objIndex.Status = enmStatus
        objIndex.BackupPath = "/backups/job/"
        ' Drops the leading slash and prefixes a backslash, so "/data/A/a1.txt" becomes
        ' "\data/A/a1.txt".
        objIndex.DestinationPath = "\" & strSource.TrimStart("/"c)
        objIndex.DestinationSize = 0
        objIndex.StartTime = Now
        objIndex.EndTime = Now
        objIndex.ProcessingTime = 0
        objIndex.LastModifedDate = Now
        objIndex.VerificationStatus = BackupFilesIndex.FileVerificationStatuses.NotVerified
        objIndex.Type = BackupFilesIndex.FileTypes.File
        objIndex.AddNewRow()
    End Sub

    <Fact>
    Public Sub TheOffsiteVersionTreeFilesEachFileUnderItsFolders()
        ' The version rows go into a DataSet, are written to XML and are then read back through
        ' SetFromFile.
        Dim dt As New DataTable("file_record_versions")
        dt.Columns.Add("bv_id_pk", GetType(Integer))
        dt.Columns.Add("bv_source_path", GetType(String))
        dt.Rows.Add(11, "C:\Data\a.txt")
        dt.Rows.Add(12, "C:\Data\Sub\b.txt")
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        ds.WriteXml(P("versions.xml"))
        Dim objVersions As New TransferFileRecordVersions
        objVersions.SetFromFile(P("versions.xml"))
        Dim uof As New UniverseOffsiteFileViewer

        ' The second argument is kept in the tree's Tag.
        uof.Load(objVersions, 42)

        Assert.Equal(42, CInt(uof.Tag))
        ' Folder nodes are keyed by their full path with a trailing backslash, "C:\" and then
        ' "C:\Data\".
        Dim nodData As TreeNode = uof.Nodes("C:\").Nodes("C:\Data\")
        Assert.Equal(New String() {"a.txt", "Sub"}, New String() {nodData.Nodes(0).Text, nodData.Nodes(1).Text})
        Dim objInfo As UniverseOffsiteFileViewer.NodeInfo = DirectCast(nodData.Nodes(1).Nodes(0).Tag, UniverseOffsiteFileViewer.NodeInfo)
        ' The leaf for b.txt carries the row's id, 12, and its full source path.
        Assert.Equal(12, objInfo.intFileID)
        Assert.Equal("C:\Data\Sub\b.txt", objInfo.strPath)
    End Sub

End Class
