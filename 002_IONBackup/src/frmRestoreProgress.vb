Friend Class frmRestoreProgress

    Private m_objWizardForm As frmWizardGUI
    Private m_objFile As TransferFileRecordVersions
    Private m_objVersions As TransferFileRecordVersions


    ''' <summary>
    ''' Shows the dialog modelessly over the owner. Both option groups stay unchecked unless the
    ''' version record loads, so a failed load leaves Restore blocked by the "must select" checks.
    ''' </summary>
    Friend Shadows Function Show(ByVal owner As System.Windows.Forms.IWin32Window, ByVal objWizardForm As frmWizardGUI, ByVal intVersionID As Integer) As DialogResult
        'Inputs: owner window, wizard form, version ID of the file that will be restored
        'Returns: DialogResult
        m_objWizardForm = objWizardForm
        m_objFile = New TransferFileRecordVersions
        'take on icon from wizard form
        Me.Icon = m_objWizardForm.Icon
        pbrRestore.Visible = False
        pbrRestore.Maximum = 100
        pbrRestore.Value = 0

        ' Cleared first so that the later Checked = True assignments raise CheckedChanged and fill
        ' the date and location boxes.
        optLocationAlternate.Checked = False
        optLocationOriginal.Checked = False
        optVersionChoose.Checked = False
        optVersionLatest.Checked = False


        If m_objFile.SetByID(intVersionID) = BaseObj.ReturnValue.Success Then
            ' Must be assigned before the options are checked below, because their CheckedChanged
            ' handlers read m_objVersions.
            m_objVersions = New TransferFileRecordVersions
            m_objVersions.SetByID(intVersionID)

            Debug.Print(m_objVersions.Count.ToString)

            ' Holds the original path, which is used as the target when restoring to the original
            ' location.
            txtFile.Text = m_objFile.SourcePath

            optVersionLatest.Checked = True
            optLocationOriginal.Checked = True
        End If

        MyBase.Show(owner)
    End Function

    Friend Sub ShowMessageBox(ByVal strMsg As String, ByVal blnIsError As Boolean)
        'dialog on error
        If blnIsError = True Then
            Windows.Forms.MessageBox.Show(strMsg, "Stopped by Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Else
            Windows.Forms.MessageBox.Show(strMsg, "Single Restore", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Closes only this dialog with OK. No cancel request is sent to the engine.
    ''' </summary>
    Private Sub upbHide_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbHide.Click
        'Purpose: hide progress from front of wizard
        'Inputs: none
        'Returns: nothing
        '
        'don't cancel backup, just hide 
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub upbCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbCancel.Click
        'Purpose: close the restore dialog
        'Inputs: none
        'Returns: nothing
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub upbRestore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbRestore.Click
        'Purpose: start the restore
        'Inputs: none
        'Returns: nothing
        Dim strRestoreLocation As String
        Try
            ' Disabled to stop a second request while this one is handled. Every early exit and
            ' the Catch turn it back on.
            upbRestore.Enabled = False

            If optLocationOriginal.Checked = False And optLocationAlternate.Checked = False Then
                MessageBox.Show("You must select a location to restore to.", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                upbRestore.Enabled = True
                Exit Sub
            End If


            If optVersionLatest.Checked = False And optVersionChoose.Checked = False Then
                MessageBox.Show("You must select a version to restore.", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                upbRestore.Enabled = True
                Exit Sub
            End If

            ' Only the parent folder has to exist, since the text is a file path. Blank or
            ' whitespace-only text is rejected before the path is parsed.
            If optLocationAlternate.Checked = True AndAlso (txtRestoreLocation.Text.Trim = "" OrElse Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(txtRestoreLocation.Text))) Then
                MessageBox.Show("The alternate restore location you specified is invalid.  Please try again.", "Restore", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtRestoreLocation.Focus()
                upbRestore.Enabled = True
                Exit Sub
            End If

            If optLocationAlternate.Checked = True Then
                strRestoreLocation = txtRestoreLocation.Text
            Else
                strRestoreLocation = txtFile.Text
            End If

            ''send restore instruction to IONengine

            StartRestoreOfFile(m_objVersions.ID, strRestoreLocation)

        Catch objExcept As Exception
            'show errors that we got an error (we put this in a different sub)
            upbRestore.Enabled = True
            g_objLogger.Log(objExcept, "")
            m_objWizardForm.DisplayAndHandleException(objExcept, True)
        End Try
    End Sub

    Friend Sub StartRestoreOfFile(ByVal intVersionID As Integer, ByVal strRestoreLocation As String)
        'Purpose: start the restore by sending message to IONengine
        'Inputs: version ID of version to be restored, location to restore to
        'Returns: nothing
        '
        Try
            'send message to IONengine
            m_objWizardForm.IONengine.SendMessage(MessageTranslator.CreateInitiateRestoreOfSingleFileRequest(intVersionID, strRestoreLocation))

            'wait for reply
            If Not frmWizardGUI.WaitForReplyFromRemoteStation(m_objWizardForm.IONengine, MessageTranslator.EventTypes.rsSingleFileRestoreStarted, 10) Is Nothing Then
                ' The progress bar is shown only after the engine confirms with
                ' rsSingleFileRestoreStarted within the wait of 10. A Nothing reply means no
                ' confirmation arrived.
                pbrRestore.Visible = True
            Else
                'didn't get reply, and no exception thrown, this shouldn't happen

                MessageBox.Show("Error encountered when initiating restore.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                upbRestore.Enabled = True
            End If


        Catch objExcept As Exception
            ' Errors from sending or waiting are handled here and not rethrown, so the Catch in
            ' upbRestore_Click does not see them.
            g_objLogger.Log("Restore request could not be processed.", EventLogEntryType.Error)
            upbRestore.Enabled = True
            MessageBox.Show("Restore request could not be processed. [" & objExcept.Message & "]", "Argh!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        'Purpose: let user choose the file to restore to
        'Inputs: none
        'Returns: nothing
        'fills txt box with selected file name or leaves it unchanged if user cancels
        Try
            Dim objBrowser As New SaveFileDialog

            objBrowser.AddExtension = True
            ' Takes the extension of the backed-up file, so a name typed without one gets that
            ' extension added.
            objBrowser.DefaultExt = System.IO.Path.GetExtension(m_objVersions.SourcePath)
            objBrowser.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
            If objBrowser.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                txtRestoreLocation.Text = objBrowser.FileName
            End If

        Catch objExcept As Exception
            g_objLogger.Log(objExcept, "")
            m_objWizardForm.DisplayAndHandleException(objExcept, True)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both version options, so one change raises this twice: once for the option being
    ''' cleared and once for the one being set.
    ''' </summary>
    Private Sub optVersionChoose_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optVersionChoose.CheckedChanged, optVersionLatest.CheckedChanged
        'Purpose: handle the version choose options
        'Inputs: none
        'Returns: nothing
        Try
            If Not m_objVersions Is Nothing AndAlso m_objVersions.Count > 0 Then
                If optVersionLatest.Checked = True Then
                    ' The latest version is taken as row 0 of the version list.
                    m_objVersions.CurrentRowPosition = 0
                    txtVersionDate.Text = m_objVersions.BackupDate.ToString
                    upbChooseVersion.Visible = False
                ElseIf optVersionChoose.Checked = True Then
                    upbChooseVersion.Visible = True
                End If
            Else
                ' With no versions loaded, the date is cleared instead of left stale.
                txtVersionDate.Clear()
            End If

        Catch objExcept As Exception
            g_objLogger.Log(objExcept, "")
            m_objWizardForm.DisplayAndHandleException(objExcept, True)
        End Try
    End Sub

    Private Sub optLocationOriginal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLocationOriginal.CheckedChanged, optLocationAlternate.CheckedChanged
        'Purpose: handles the location options
        'Inputs: none
        'Returns: nothing
        Try
            If optLocationAlternate.Checked = True Then
                txtRestoreLocation.Enabled = True
                btnBrowse.Enabled = True
            Else
                txtRestoreLocation.Enabled = False
                btnBrowse.Enabled = False

                ' Going back to the original location overwrites any alternate path typed earlier
                ' with the source path.
                If Not m_objVersions Is Nothing AndAlso m_objVersions.Count > 0 Then
                    txtRestoreLocation.Text = m_objVersions.SourcePath
                End If
            End If

        Catch objExcept As Exception
            g_objLogger.Log(objExcept, "")
            m_objWizardForm.DisplayAndHandleException(objExcept, True)
        End Try
    End Sub

    Private Sub upbChooseVersion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbChooseVersion.Click
        'Purpose: open the frmVersion form so user can choose a particular version to restore
        'Inputs: none
        'Returns: nothing
        Dim frmVersion As frmVersionChoose
        Try
            If Not m_objVersions Is Nothing Then
                frmVersion = New frmVersionChoose
                If frmVersion.ShowDialog(Me, m_objVersions) = DialogResult.OK Then
                    ' The versions returned by the chooser replace the current set, so the restore
                    ' request uses their ID.
                    m_objVersions = frmVersion.Versions
                End If
            End If
        Catch objExcept As Exception
            g_objLogger.Log(objExcept, "")
            m_objWizardForm.DisplayAndHandleException(objExcept, True)
        End Try
    End Sub

 
End Class
