''' <summary>
''' A file-selection dialog that copies the checked state of a caller's tree onto its own tree
''' utvFiles, then shows the total size and count of the checked files. ShowDialog first shows the
''' form without blocking so it can copy the selection by node path while a progress form runs. It
''' then hides the form and reopens it modally. Size and count changes raised by utvFiles are moved
''' onto the UI thread before they reach the text boxes. PopulateTreeViewFromJob checks nodes from a
''' JobFiles list instead of from another tree.
''' </summary>
Friend Class frmEditFiles
    Private m_objFiles As JobFiles
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI
    Private m_utv As UniverseTreeView
    Friend Sub New(ByVal utv As UniverseTreeView, ByVal rmsIONengine As RemoteStation, ByVal objWizard As frmWizardGUI)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard
        m_utv = utv
        ' Builds the tree here so that ShowDialog can find its nodes by path.
        utvFiles.Rebuild(True, True, True, True)
    End Sub
    ''' <summary>
    ''' The event may be raised off the UI thread, so the text box updates go through Invoke when
    ''' InvokeRequired is true.
    ''' </summary>
    Private Sub utvFiles_CheckedNodesSizeUpdated(ByRef lngSize As Long, ByVal intFileCount As Integer) Handles utvFiles.CheckedNodesSizeUpdated
        Try
            If Me.InvokeRequired Then
                Dim delUpdateStorage As New UpdateTextBoxTextWithFormattedNumber_Delegate(AddressOf frmWizardGUI.PopulateTextBoxWithMegaBytes)
                Dim delUpdateCount As New UpdateTextBoxTextWithFormattedNumber_Delegate(AddressOf frmWizardGUI.UpdateTextBoxWithFormattedNumber)
                Me.Invoke(delUpdateStorage, New Object() {Me.txtWhatFileSize, lngSize})
                Me.Invoke(delUpdateCount, New Object() {Me.txtWhatFileCount, intFileCount})
            Else
                frmWizardGUI.PopulateTextBoxWithMegaBytes(Me.txtWhatFileSize, lngSize)
                frmWizardGUI.UpdateTextBoxWithFormattedNumber(Me.txtWhatFileCount, intFileCount)
            End If
        Catch ex As Exception
            ' Exceptions are logged first and then handed to the wizard to display.
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub
    Friend Shadows Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window) As DialogResult
        Dim objProgress As New frmProgress("Loading Files...")
        ' One progress step is taken per checked node of the source tree.
        objProgress.pbrProgress.Maximum = m_utv.CheckedNodes.Count
        Try
            Me.StartPosition = FormStartPosition.CenterScreen
            ' Shown without blocking so the tree and progress form are on screen and DoEvents can
            ' repaint them during the copy.
            Me.Show(owner)
            Application.DoEvents()
            objProgress.Show(Me)
            Application.DoEvents()
            For Each objNode As TreeNode In Me.m_utv.CheckedNodes
                ' Guards the increment, because a Value above Maximum throws
                ' ArgumentOutOfRangeException.
                If objProgress.pbrProgress.Value < objProgress.pbrProgress.Maximum Then objProgress.pbrProgress.Value += 1
                ' A source node's Name is used as the path; a node with no match in utvFiles is
                ' skipped without notice.
                Dim objCheckedNode As TreeNode = Me.utvFiles.FindNodeByPath(objNode.Name)
                If objCheckedNode IsNot Nothing Then
                    Me.utvFiles.ToggleTreeNodeState(objCheckedNode)
                    Application.DoEvents()
                End If
            Next
        Finally
            ' Runs in Finally so the progress form closes even if toggling throws.
            objProgress.Close()
            objProgress = Nothing
        End Try
        ' The form must be hidden first, because calling ShowDialog on a visible form throws
        ' InvalidOperationException.
        Me.Hide()
        Application.DoEvents()
        Me.StartPosition = FormStartPosition.CenterParent
        Return MyBase.ShowDialog(owner)
    End Function
    Friend ReadOnly Property JobFiles() As JobFiles
        Get
            Return m_objFiles
        End Get
    End Property
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles upbOK.Click
        Dim strError As String = ""
        If strError <> "" Then
            MessageBox.Show(strError, "Yo!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' Setting DialogResult is what the modal ShowDialog call returns to its caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles upbCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clears every check, then toggles the node for each row marked Included, unless that node's
    ''' parent is already Checked. Each missing path is counted as not found and reported once at
    ''' the end.
    ''' </summary>
    Private Sub PopulateTreeViewFromJob(ByVal utv As UniverseTreeView, ByVal objJob As Job, ByVal objJobFiles As JobFiles, ByVal blnShowProgress As Boolean)
        Dim objChildNode As TreeNode

        Dim blnFilesNotFound As Boolean = False

        ' Starts from an unchecked tree so that each later toggle checks a node.
        utv.UncheckAllNodes()

        Dim objProgress As New frmProgress("Loading settings.  This may take a few moments...")
        Try
            ' Stops redrawing during the bulk toggles; EndUpdate in Finally turns it back on even
            ' after an error.
            utv.BeginUpdate()
            If objJobFiles IsNot Nothing Then
                objProgress.pbrProgress.Maximum = objJobFiles.Count
                If blnShowProgress Then
                    objProgress.Show(Me)
                    Application.DoEvents()
                End If
                For i As Integer = 0 To objJobFiles.Count - 1
                    ' Setting the row position changes what Status and Path return on the next
                    ' lines.
                    objJobFiles.CurrentRowPosition = i
                    ' With Maximum equal to Count, the bar reaches full on the last row; for 3
                    ' rows it takes the values 1, 2 and 3.
                    objProgress.pbrProgress.Value = i + 1
                    Application.DoEvents()
                    If objJobFiles.Status = JobFiles.JobFileStatus.Included Then
                        objChildNode = utv.FindNodeByPath(objJobFiles.Path)
                        If objChildNode IsNot Nothing Then
                            ' OrElse stops the check early for a root node, so Parent.Tag is only
                            ' read when a parent exists.
                            If objChildNode.Parent Is Nothing OrElse _
                                CType(objChildNode.Parent.Tag, UniverseTreeView.NodeInfo).enmCheckState <> UniverseTreeView.CheckBoxStates.Checked Then
                                If objJobFiles.Status = JobFiles.JobFileStatus.Included Then
                                    utv.ToggleTreeNodeState(objChildNode)
                                    ' ToLower makes the match ignore case, so "System State" also
                                    ' skips the shortcut lookup.
                                    If objJobFiles.Path.ToLower <> "system state" Then
                                        Dim objShortcutNode As TreeNode = utv.FindShortcutNodeByPath(objJobFiles.Path)
                                        If objShortcutNode IsNot Nothing Then
                                            utv.ToggleTreeNodeState(objShortcutNode)
                                        End If
                                    End If
                                    Application.DoEvents()
                                End If
                            End If
                        Else
                            blnFilesNotFound = True
                        End If
                    End If
                Next
            End If
        Finally
            utv.EndUpdate()
            If objProgress IsNot Nothing Then
                Application.DoEvents()
                objProgress.Close()
                Application.DoEvents()
                objProgress = Nothing
            End If
        End Try
        ' Collapses the tree once loading ends, so the user first sees only the top-level nodes.
        utv.CollapseAll()

        If blnFilesNotFound Then
            MessageBox.Show("Some job files could not be found.  They will be removed from the selected files.  Please examine the Event Viewer to determine which files were not found.", _
                "Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Delegate Sub UpdateTextBoxTextWithByteValue_Delegate(ByRef txt As TextBox, ByVal lngBytes As Long, ByVal blnIncrement As Boolean, ByVal blnStore As Boolean)
    ''' <summary>
    ''' Takes a Long, so the Integer file count is passed in its place through Invoke.
    ''' </summary>
    Private Delegate Sub UpdateTextBoxTextWithFormattedNumber_Delegate(ByVal txtBox As TextBox, ByVal lngNumber As Long)

End Class
