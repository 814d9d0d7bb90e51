Partial Public Class frmWizardGUI
    Inherits System.Windows.Forms.Form

#Region "Job Wizard Navigation"

    ''' <summary>
    ''' Cancel on any page of the job wizard (and of the saved-job view) leaves the job unsaved and
    ''' goes back to the Welcome page. The next job starts from ResetAllJobControls.
    ''' </summary>
    Private Sub JobWizardCancel() Handles uscTypeOfBackup.CancelClicked, uscStartBackup.CancelClicked, uscBackupType.CancelClicked, _
                                          uscSelectBackup.CancelClicked, uscWhatBackup.CancelClicked, uscWhereBackup.CancelClicked, _
                                          uscWhereTransfer.CancelClicked, uscOutput.CancelClicked, uscSchedule.CancelClicked, _
                                          uscPurge.CancelClicked, uscPowerOptions.CancelClicked, uscExtraSettings.CancelClicked, _
                                          uscConfirm.CancelClicked, uscWhatNow.CancelClicked
        Try
            HideAllTabsExceptWelcome()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscTypeOfBackup_HelpClicked() Handles uscTypeOfBackup.HelpClicked
        Try
            System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/backuptype.aspx")
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

#Region "Backup Type Tab"

    Private Sub uscBackupType_BackClicked() Handles uscBackupType.BackClicked
        Try
            ShowTab(tabJobName, True)
            tbcIO.TabPages.Remove(tabJobBackupType)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscBackupType_HelpClicked() Handles uscBackupType.HelpClicked
        Try
            If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
                System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/backupbackuptype.aspx")
            Else
                System.Diagnostics.Process.Start("http://www.backupvendor.example/help25/offsitebackupbackuptype.aspx")
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            If Not ex.Message.ToLower.Contains("the system cannot find the file specified") Then DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' A transfer of a local backup sends that backup's files, so it has nothing to choose on the
    ''' What tab and goes straight to the transfer destination (whose Back then returns here).
    ''' </summary>
    Private Sub uscBackupType_NextClicked() Handles uscBackupType.NextClicked
        Try
            If IsSimpleBackupTypeTabValid(True) Then
                If m_enmCurrentSimpleViewJobType = Job.JobTypes.Transfer AndAlso cboBackupType.Text = "Transfer of Local Backup" Then
                    tbcIO.TabPages.Remove(tabJobWhat)
                    ShowTab(tabJobWhereTransfer, True)
                Else
                    ShowTab(tabJobWhat, True)
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The type must be one of the list's (the items ResetAllJobControls adds for the job type),
    ''' and the types that work off another job need that job chosen.
    ''' </summary>
    Private Function IsSimpleBackupTypeTabValid(ByVal blnShowMessage As Boolean) As Boolean
        If Not cboBackupType.Items.Contains(cboBackupType.Text) Then
            Return InvalidTab(blnShowMessage, "Please choose the type of backup.", tabJobBackupType, cboBackupType)
        End If

        Select Case cboBackupType.Text
            Case "Differential", "Incremental", "Transfer of Local Backup"
                If Not cboBackupParentJob.Items.Contains(cboBackupParentJob.Text) Then
                    Return InvalidTab(blnShowMessage, "Please choose the backup job this one works off of.", tabJobBackupType, cboBackupParentJob)
                End If
        End Select

        Return True
    End Function

#End Region

#Region "Output Tab"

    Private Sub uscOutput_BackClicked() Handles uscOutput.BackClicked
        Try
            If m_enmCurrentSimpleViewJobType = Job.JobTypes.Backup Then
                ShowTab(tabJobWhereBackup, True)
            Else
                ShowTab(tabJobWhereTransfer, True)
            End If
            tbcIO.TabPages.Remove(tabJobOutput)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscOutput_NextClicked() Handles uscOutput.NextClicked
        Try
            If IsSimpleOutputTabValid(True) Then
                ShowTab(tabJobSchedule, True)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Extra Settings Tab"

    Private Sub uscExtraSettings_BackClicked() Handles uscExtraSettings.BackClicked
        Try
            ShowTab(tabJobPowerOptions, True)
            tbcIO.TabPages.Remove(tabJobSettings)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub uscExtraSettings_NextClicked() Handles uscExtraSettings.NextClicked
        Try
            ShowTab(tabJobConfirm, True)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Enter Key"

    ''' <summary>
    ''' Enter in the job name box is the Next button of the page.
    ''' </summary>
    Private Sub txtJobName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtJobName.KeyUp
        If e.KeyCode = Keys.Enter Then uscStartBackup_NextClicked()
    End Sub

    Private Sub txtJobDestination_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtJobDestination.KeyUp
        If e.KeyCode = Keys.Enter Then uscWhereBackup_NextClicked()
    End Sub

#End Region

    ''' <summary>
    ''' Leaves the saved-job view for the Welcome page.
    ''' </summary>
    Private Sub upbSimpleViewBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbSimpleViewBack.Click
        Try
            HideAllTabsExceptWelcome()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "What Tab"

    ''' <summary>
    ''' Set while a common-folder box and the tree are brought in line, so that the change one
    ''' makes in the other is not carried back.
    ''' </summary>
    Private m_blnSyncingWhatCommonFolders As Boolean = False

    ''' <summary>
    ''' The path a common-folder box stands for: a special folder, or the tree's "System State"
    ''' node. "" when the folder does not exist on this system.
    ''' </summary>
    Private Function GetPathOfSimpleWhatCheckBox(ByVal chk As CheckBox) As String
        If chk Is chkSimpleWhatSystemState Then Return "System State"

        Dim enmFolder As Environment.SpecialFolder
        If chk Is chkSimpleWhatIECache Then
            enmFolder = Environment.SpecialFolder.InternetCache
        ElseIf chk Is chkSimpleWhatIECookies Then
            enmFolder = Environment.SpecialFolder.Cookies
        ElseIf chk Is chkSimpleWhatIEFavorites Then
            enmFolder = Environment.SpecialFolder.Favorites
        ElseIf chk Is chkSimpleWhatIEHistory Then
            enmFolder = Environment.SpecialFolder.History
        ElseIf chk Is chkSimpleWhatMyDesktop Then
            enmFolder = Environment.SpecialFolder.Desktop
        ElseIf chk Is chkSimpleWhatMyDocs Then
            enmFolder = Environment.SpecialFolder.Personal
        ElseIf chk Is chkSimpleWhatMyMusic Then
            enmFolder = Environment.SpecialFolder.MyMusic
        ElseIf chk Is chkSimpleWhatMyPics Then
            enmFolder = Environment.SpecialFolder.MyPictures
        Else
            Return ""
        End If

        Return Environment.GetFolderPath(enmFolder)
    End Function

    ''' <summary>
    ''' The common-folder box of a path, or Nothing when the path is none of theirs. Paths compare
    ''' without case, as AdjustShortcutStateByPath compares them.
    ''' </summary>
    Private Function GetSimpleWhatCheckBoxOfPath(ByVal strPath As String) As CheckBox
        If strPath Is Nothing OrElse strPath = "" Then Return Nothing

        Dim strTrimmed As String = strPath.TrimEnd(IO.Path.DirectorySeparatorChar)
        For Each chk As CheckBox In New CheckBox() {chkSimpleWhatIECache, chkSimpleWhatIECookies, chkSimpleWhatIEFavorites, chkSimpleWhatIEHistory, _
                                                     chkSimpleWhatMyDesktop, chkSimpleWhatMyDocs, chkSimpleWhatMyMusic, chkSimpleWhatMyPics}
            Dim strFolder As String = GetPathOfSimpleWhatCheckBox(chk).TrimEnd(IO.Path.DirectorySeparatorChar)
            If strFolder <> "" AndAlso String.Equals(strFolder, strTrimmed, StringComparison.OrdinalIgnoreCase) Then Return chk
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' A common-folder box checks or clears its folder in the tree: the real folder, which is what
    ''' the job saves, and its "Shortcut-" node. A node already in the wanted state is left alone.
    ''' </summary>
    Private Sub chkSimpleWhat_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles chkSimpleWhatIECache.CheckedChanged, chkSimpleWhatIECookies.CheckedChanged, chkSimpleWhatIEFavorites.CheckedChanged, _
                chkSimpleWhatIEHistory.CheckedChanged, chkSimpleWhatMyDesktop.CheckedChanged, chkSimpleWhatMyDocs.CheckedChanged, _
                chkSimpleWhatMyMusic.CheckedChanged, chkSimpleWhatMyPics.CheckedChanged, chkSimpleWhatSystemState.CheckedChanged
        If m_blnSyncingWhatCommonFolders Then Exit Sub

        Try
            Dim chk As CheckBox = DirectCast(sender, CheckBox)
            Dim strPath As String = GetPathOfSimpleWhatCheckBox(chk)
            If strPath = "" Then Exit Sub

            m_blnSyncingWhatCommonFolders = True
            Me.Cursor = Cursors.WaitCursor
            SetWhatNodeState(utvWhat.FindNodeByPath(strPath), chk.Checked)
            If chk IsNot chkSimpleWhatSystemState Then
                SetWhatNodeState(utvWhat.FindNodeByPath("Shortcut-" & strPath), chk.Checked)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            m_blnSyncingWhatCommonFolders = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' ToggleTreeNodeState clears a checked or part-checked node and checks a clear one, so a
    ''' part-checked node takes two toggles to become checked.
    ''' </summary>
    Private Sub SetWhatNodeState(ByVal nod As TreeNode, ByVal blnChecked As Boolean)
        If nod Is Nothing OrElse nod.Tag Is Nothing Then Exit Sub

        For intToggle As Integer = 1 To 2
            Dim enmState As UniverseTreeView.CheckBoxStates = DirectCast(nod.Tag, UniverseTreeView.NodeInfo).enmCheckState
            If blnChecked = (enmState = UniverseTreeView.CheckBoxStates.Checked) Then Exit For
            If Not blnChecked AndAlso enmState = UniverseTreeView.CheckBoxStates.Unchecked Then Exit For
            utvWhat.ToggleTreeNodeState(nod)
        Next
    End Sub

    ''' <summary>
    ''' The reverse of the boxes: when the tree's System State node, a common folder or its
    ''' shortcut changes, its box shows whether it is wholly checked.
    ''' </summary>
    Private Sub utvWhat_CheckBoxStateChanged(ByRef nod As TreeNode, ByVal enmCheckState As UniverseTreeView.CheckBoxStates) Handles utvWhat.CheckBoxStateChanged
        If m_blnSyncingWhatCommonFolders OrElse nod Is Nothing OrElse nod.Tag Is Nothing Then Exit Sub

        Try
            Dim objNI As UniverseTreeView.NodeInfo = DirectCast(nod.Tag, UniverseTreeView.NodeInfo)
            Dim chk As CheckBox
            Select Case objNI.enmType
                Case UniverseTreeView.NodeTypes.SystemState
                    chk = chkSimpleWhatSystemState
                Case UniverseTreeView.NodeTypes.Shortcut, UniverseTreeView.NodeTypes.Folder, UniverseTreeView.NodeTypes.Drive
                    chk = GetSimpleWhatCheckBoxOfPath(objNI.strPath)
                Case Else
                    chk = Nothing
            End Select
            If chk Is Nothing Then Exit Sub

            m_blnSyncingWhatCommonFolders = True
            chk.Checked = (enmCheckState = UniverseTreeView.CheckBoxStates.Checked)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
        Finally
            m_blnSyncingWhatCommonFolders = False
        End Try
    End Sub

    Private Sub lnkSimpleWhatIsSystemState_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSimpleWhatIsSystemState.LinkClicked
        Try
            ShowHelpMessage("System State", My.Resources.HelpWhatSystemState)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lnkSimpleWhatJumpToChooseTab_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSimpleWhatJumpToChooseTab.LinkClicked
        Try
            tbcJobWhat.SelectedTab = tabWhatChooseFiles
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Checking Outlook lists its files (on this station only when Outlook is installed here) and
    ''' offers the all/choose options and closing Outlook; clearing it empties and disables them.
    ''' </summary>
    Private Sub chkSimpleOutlookBackup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSimpleOutlookBackup.CheckedChanged
        Try
            lvwSimpleOutlookFiles.Items.Clear()

            If chkSimpleOutlookBackup.Checked Then
                If IONengine.StationID = m_objGlobalSettingsThisMachine.StationID AndAlso Outlook.GetPathOfOutlookExecutable = "" Then
                    MessageBox.Show("Outlook cannot be detected on this machine.  Please ensure that it is installed properly.", "Mail Man?", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' Re-enters this handler through the unchecked path, which disables the options.
                    chkSimpleOutlookBackup.Checked = False
                    Exit Sub
                End If

                PopulateOutlookFilesListview(lvwSimpleOutlookFiles, False)
                If Not optSimpleOutlookChoose.Checked Then optSimpleOutlookAll.Checked = True
            Else
                optSimpleOutlookAll.Checked = False
                optSimpleOutlookChoose.Checked = False
                chkSimpleOutlookAttemptClose.Checked = False
                chkSimpleOutlookAttemptRestart.Checked = False
            End If

            optSimpleOutlookAll.Enabled = chkSimpleOutlookBackup.Checked
            optSimpleOutlookChoose.Enabled = chkSimpleOutlookBackup.Checked
            chkSimpleOutlookAttemptClose.Enabled = chkSimpleOutlookBackup.Checked
            chkSimpleOutlookAttemptRestart.Enabled = chkSimpleOutlookBackup.Checked
            SelectOutlookFilesBySimpleOptionSelected()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The group's children follow it, as grpExchange's do; the user name and password then stay
    ''' enabled only for SQL Server authentication.
    ''' </summary>
    Private Sub grpSQLServer_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grpSQLServer.EnabledChanged
        Try
            For Each ctrl As Control In grpSQLServer.Controls
                ctrl.Enabled = grpSQLServer.Enabled
            Next
            If grpSQLServer.Enabled Then optSQLAuthenticationWindows_CheckedChanged(sender, e)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub optSQLAuthenticationWindows_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSQLAuthenticationWindows.CheckedChanged
        Try
            txtSQLUsername.Enabled = optSQLAuthenticationSQLServer.Checked
            txtSQLPassword.Enabled = optSQLAuthenticationSQLServer.Checked
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region "Where Tabs"

    Private Sub upbWhereBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWhereBrowse.Click
        Try
            If IONengine.StationID <> m_objGlobalSettingsThisMachine.StationID Then
                MessageBox.Show("The folder is on another station, so it cannot be browsed from here.  Please type its path.", "Destination", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim dlg As New FolderBrowserDialog()
            dlg.Description = "Select the folder the backups are written to"
            If IO.Directory.Exists(txtJobDestination.Text) Then dlg.SelectedPath = txtJobDestination.Text

            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtJobDestination.Text = dlg.SelectedPath
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' A click or a new selection in either station list makes that station the destination:
    ''' the label shows its name and carries its ID in Tag (read at save), and both lists' Tag
    ''' keep it for tabSimpleWhereTransfer_Enter to select again. Data centers are reached by
    ''' their external IP only.
    ''' </summary>
    Private Sub lvwTransferMyStations_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles lvwTransferMyStations.Click, lvwTransferMyStations.SelectedIndexChanged, _
                lvwTransfersDataCenters.Click, lvwTransfersDataCenters.SelectedIndexChanged
        Try
            SelectTransferDestination(DirectCast(sender, ListView))
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Function SelectTransferDestination(ByVal lvw As ListView) As Boolean
        If lvw.SelectedItems.Count = 0 Then Return False

        Dim lviStation As ListViewItem = lvw.SelectedItems(0)
        If lvw Is lvwTransfersDataCenters Then
            lblJobCurrentSelectedRemoteStation.Text = lviStation.SubItems(colTransferDCname.Index).Text
            cboOffsiteConnectType.Text = m_strOFFSITE_CONNECT_TYPE_EXTERNAL_ONLY
            cboOffsiteConnectType.Enabled = False
            lvwTransferMyStations.SelectedItems.Clear()
        Else
            lblJobCurrentSelectedRemoteStation.Text = lviStation.Text
            lblJobCurrentSelectedRemoteStation.Tag = lviStation.Tag
            cboOffsiteConnectType.Enabled = True
            lvwTransfersDataCenters.SelectedItems.Clear()
            ' The connect type chosen earlier is checked against this station.
            cboOffsiteConnectType_SelectedIndexChanged(lvw, EventArgs.Empty)
        End If
        lblJobCurrentSelectedRemoteStation.Tag = lviStation.Tag
        lvwTransferMyStations.Tag = lviStation.Tag
        lvwTransfersDataCenters.Tag = lviStation.Tag
        upbWhereTestConnection.Enabled = True
        Return True
    End Function

    ''' <summary>
    ''' A double-click chooses the station and shows what the list knows of it.
    ''' </summary>
    Private Sub lvwTransferMyStations_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles lvwTransferMyStations.DoubleClick, lvwTransfersDataCenters.DoubleClick
        Try
            Dim lvw As ListView = DirectCast(sender, ListView)
            If Not SelectTransferDestination(lvw) Then Exit Sub

            Dim sbInfo As New System.Text.StringBuilder
            Dim lviStation As ListViewItem = lvw.SelectedItems(0)
            For Each col As ColumnHeader In lvw.Columns
                If col.Index < lviStation.SubItems.Count Then
                    sbInfo.AppendLine(col.Text & ":  " & lviStation.SubItems(col.Index).Text)
                End If
            Next
            MessageBox.Show(sbInfo.ToString, lblJobCurrentSelectedRemoteStation.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The alternate IP can be chosen only for a station that has one.
    ''' </summary>
    Private Sub cboOffsiteConnectType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOffsiteConnectType.SelectedIndexChanged
        Try
            If cboOffsiteConnectType.Text = m_strOFFSITE_CONNECT_TYPE_ALTERNATE_IP AndAlso IsNumeric(lblJobCurrentSelectedRemoteStation.Tag) _
               AndAlso CInt(lblJobCurrentSelectedRemoteStation.Tag) <> 0 Then
                Dim objStoredStation As New StoredStations(CInt(lblJobCurrentSelectedRemoteStation.Tag), m_rmsIONengine)
                If objStoredStation.AlternateIPAddress = "" Then
                    MessageBox.Show("The current station you have selected does not have an alternate IP assigned.  To assign an alternate IP address go to ""Stations"" from the Welcome Screen.", "Alternatives", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Raises this handler again with a choice that needs no check.
                    cboOffsiteConnectType.Text = m_strOFFSITE_CONNECT_TYPE_EXTERNAL_ONLY
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Tests the chosen station at the address the connect type names.
    ''' </summary>
    Private Sub upbWhereTestConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWhereTestConnection.Click
        Try
            If Not IsNumeric(lblJobCurrentSelectedRemoteStation.Tag) OrElse CInt(lblJobCurrentSelectedRemoteStation.Tag) = 0 Then
                MessageBox.Show("Please choose a station first.", "Connection", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            upbWhereTestConnection.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim intStationID As Integer = CInt(lblJobCurrentSelectedRemoteStation.Tag)
            Dim objStoredStation As New StoredStations(intStationID, m_rmsIONengine)
            Dim strIP As String
            Select Case cboOffsiteConnectType.Text
                Case m_strOFFSITE_CONNECT_TYPE_INTERNAL_ONLY
                    strIP = objStoredStation.LocalIP.Trim
                Case m_strOFFSITE_CONNECT_TYPE_ALTERNATE_IP
                    strIP = objStoredStation.AlternateIPAddress
                Case Else
                    strIP = objStoredStation.ExternalIP
            End Select

            Dim blnConnected As Boolean = TestConnectionToRemoteStation(strIP, objStoredStation.Port, intStationID)
            Me.Cursor = Cursors.Default
            If blnConnected Then
                MessageBox.Show("Connection Successful!", "Connection", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Connection Failed!", "Connection", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
            upbWhereTestConnection.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Asks the central server (through the engine) for this customer's stations again, fills
    ''' both lists and selects the chosen station again.
    ''' </summary>
    Private Sub upbWhereRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbWhereRefresh.Click
        Try
            upbWhereRefresh.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim blnUpdated As Boolean = RequestRemoteStationUpdate(True)
            UpdateListViewWithMyStations(lvwTransferMyStations, False)
            UpdateListViewWithDataCenters(lvwTransfersDataCenters, True)
            tabSimpleWhereTransfer_Enter(sender, e)

            Me.Cursor = Cursors.Default
            If Not blnUpdated Then
                MessageBox.Show("Station information could not be updated from the server.", "Updates", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
            upbWhereRefresh.Enabled = True
        End Try
    End Sub

#End Region

End Class
