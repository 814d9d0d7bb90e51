Public Class frmEditOutlook

#Region "Member Variables"

    Private m_objJob As Job
    Private m_objJobPrograms As JobPrograms
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI

#End Region

#Region "Constructors"

    Friend Sub New(ByVal objJob As Job, ByVal objPrograms As JobPrograms, ByVal rmsIONengine As RemoteStation, ByVal objWizardForm As frmWizardGUI)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' These must be set before PopulateOutlookFilesListview runs, since it reads
        ' m_rmsIONengine and m_objWizard.
        m_objJob = objJob
        m_objJobPrograms = objPrograms
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizardForm

        ' Populate the Outlook files listview.
        PopulateOutlookFilesListview(lvwOutlookFiles, True)

        If objPrograms IsNot Nothing AndAlso objPrograms.Count > 0 Then

            ' Are we backing up Outlook?
            If objPrograms.Program = JobPrograms.Programs.Outlook Then

                ' Setting this fires chkOutlook_CheckedChanged, which clears and refills the list
                ' and unchecks chkCloseBeforeBackup, so the saved close and restart flags must be
                ' applied after it, never before.
                chkOutlook.Checked = True
                chkCloseBeforeBackup.Checked = objPrograms.AttemptClose
                ' Comes after the close flag because unchecking close also unchecks restart
                ' through its handler.
                chkRestart.Checked = objPrograms.AttemptRestart

            End If

            Dim objOutlookFiles As ProgramFiles = objPrograms.Files

            ' First, uncheck every item in the listview since this is an edit and we want to start fresh.
            Dim li As ListViewItem
            For Each li In lvwOutlookFiles.Items
                li.Checked = False
            Next

            If objOutlookFiles IsNot Nothing Then

                ' Status and Path below read the row chosen by CurrentRowPosition, so it must be
                ' set before reading them.
                For i As Integer = 0 To objOutlookFiles.Count - 1

                    ' Move to the current record.
                    objOutlookFiles.CurrentRowPosition = i

                    ' Items are matched by their key (Name) against the stored path, not by the
                    ' displayed text. A saved path with no matching item is dropped, and only the
                    ' first match is checked.
                    If objOutlookFiles.Status = ProgramFiles.ProgramFileStatuses.Included Then

                        ' Find the item and check it.
                        Dim lstItems As ListViewItem() = lvwOutlookFiles.Items.Find(objOutlookFiles.Path, False)
                        If lstItems.Length > 0 Then
                            lstItems(0).Checked = True
                        End If

                    End If

                Next

            End If

        End If

    End Sub

#End Region

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbOK.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub PopulateOutlookFilesListview(ByVal lvw As ListView, ByVal blnShowAllFiles As Boolean)

        ' Get the Outlook timeout from the settings file.
        Dim objEssentialSettings As EssentialSettings = New EssentialSettings
        Dim intTimeout As Integer = objEssentialSettings.OutlookTimeout

        Dim objProgress As frmProgress = New frmProgress("Retrieving Outlook files...", intTimeout)

        Try

            Dim arl As ArrayList = Nothing

            ' Add the Outlook files to the list.

            ' Get the local station's settings.
            Dim objLocalGlobals As GlobalSettings = New GlobalSettings

            ' The local station reads the store paths directly. Any other station is asked through
            ' the engine, waiting up to the same timeout the progress form uses.
            If (m_rmsIONengine.StationID = objLocalGlobals.StationID) Then

                objProgress.Dispose()
                objProgress = New frmProgress("Retrieving Outlook files...", intTimeout)
                objProgress.Show(Me)
                arl = Outlook.GetOutlookFilePaths(False)

                ' Now.  Populate this with all the store paths.
                frmWizardGUI.PopulateListViewWithOutlookStores(lvwOutlookFiles, arl)

            Else

                ' This is for a remote station.  Handle loading the store paths via messaging.

                objProgress.Show(Me)

                ' Ask the remote SN to send us the Outlook store paths.
                Dim strMessage As String = m_objWizard.SendMessageToIONengineAndWaitForReply(MessageTranslator.CreateOutlookStorePathsRequest(), MessageTranslator.EventTypes.xoOutlookStorePathsReply, intTimeout)
                Dim objStorePaths As MessageTranslator.xoOutlookStoresReply = MessageTranslator.GetOutlookStorePathsReply(strMessage)
                ' On failure arl stays Nothing and is still passed on to fill the list.
                If objStorePaths.blnSuccess = True Then
                    arl = objStorePaths.arlPaths
                Else
                    MessageBox.Show("Error retrieving Outlook store paths - " & objStorePaths.strMsg, "Outlook", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                ' Now.  Populate this with all the store paths.
                frmWizardGUI.PopulateListViewWithOutlookStores(lvwOutlookFiles, arl)

            End If

            ' Cleared here so the Finally block, which covers the exception path, does not close
            ' the form a second time.
            objProgress.Close()
            objProgress = Nothing

        Finally

            ' Make sure we destroy our progress form.
            If objProgress IsNot Nothing Then
                objProgress.Close()
                objProgress = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Every toggle empties the list. Checking refills it; unchecking leaves it empty, unchecks
    ''' close-before-backup and disables it and the list.
    ''' </summary>
    Private Sub chkOutlook_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkOutlook.CheckedChanged

        Try

            ' When the user selects that he wants to backup Outlook, we'll first
            ' clear the listview, and then add the Outlook files.

            lvwOutlookFiles.Items.Clear()

            If chkOutlook.Checked = True Then
                ' If the user is trying to backup the Outlook program, make sure
                ' that Outlook is installed on the current machine OR, if this
                ' is tied to a backup job, that Outlook is installed on the 
                ' machine that this job is to run on.

                Dim objLocalGlobals As GlobalSettings = New GlobalSettings
                ' The install check applies only to the local station; for a remote station the
                ' file list is requested without it.
                If (m_rmsIONengine.StationID = objLocalGlobals.StationID) Then


                    Dim strMsOutlook As String = Outlook.GetPathOfOutlookExecutable

                    If strMsOutlook = "" Then

                        MessageBox.Show("Outlook cannot be detected on this machine.  Please ensure that it is installed properly.", "Mail Man?", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        ' This re-enters the handler through the unchecked path, which empties the
                        ' list and disables the dependent controls before Exit Sub returns here.
                        chkOutlook.Checked = False
                        Exit Sub

                    End If

                End If

                PopulateOutlookFilesListview(lvwOutlookFiles, False)

            End If

            ' Make sure the Close before backup checkbox is not checked.
            chkCloseBeforeBackup.Checked = False

            ' If Outlook is not checked, then the close before backup checkbox and the
            ' lvw are disabled.

            chkCloseBeforeBackup.Enabled = chkOutlook.Checked
            lvwOutlookFiles.Enabled = chkOutlook.Checked

        Catch ex As Exception

            Me.Cursor = Cursors.Default

            ' Write the error to the log file.
            g_objLogger.Log(ex, "")

            ' Display the error message.
            m_objWizard.DisplayAndHandleException(ex, True)

        End Try

    End Sub

    ''' <summary>
    ''' Restart is offered only while close-before-backup is checked.
    ''' </summary>
    Private Sub chkCloseBeforeBackup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCloseBeforeBackup.CheckedChanged

        Try

            ' Enable/disable the restart checkbox
            chkRestart.Enabled = chkCloseBeforeBackup.Checked

            If chkCloseBeforeBackup.Checked = False Then chkRestart.Checked = False

        Catch ex As Exception

            Me.Cursor = Cursors.Default

            ' Write the error to the log file.
            g_objLogger.Log(ex, "")

            ' Display the error message.
            m_objWizard.DisplayAndHandleException(ex, True)

        End Try

    End Sub

#Region "   ===> Context Menu Event Handlers"

    ' Here, we handle the context menu item events.
    Private Sub tsmiOutlookSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOutlookSelectAll.Click

        Try

            For Each li As ListViewItem In lvwOutlookFiles.Items
                li.Checked = True
            Next

        Catch ex As Exception

            ' Write the error to the log file.
            g_objLogger.Log(ex, "")

            ' Display the error message.
            m_objWizard.DisplayAndHandleException(ex, True)

        End Try

    End Sub

    Private Sub tsmiOutlookOnlyPSTs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOutlookOnlyPSTs.Click

        For Each li As ListViewItem In lvwOutlookFiles.Items

            ' Matches the displayed file name case-insensitively, so .PST and .pst both count.
            If li.Text.ToLower.EndsWith(".pst") = True Then
                li.Checked = True
            Else
                li.Checked = False
            End If

        Next

    End Sub

    Private Sub tsmiOutlookDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiOutlookDeselectAll.Click

        Try

            For Each li As ListViewItem In lvwOutlookFiles.Items
                li.Checked = False
            Next

        Catch ex As Exception

            ' Write the error to the log file.
            g_objLogger.Log(ex, "")

            ' Display the error message.
            m_objWizard.DisplayAndHandleException(ex, True)

        End Try

    End Sub
#End Region

    ''' <summary>
    ''' The container's own cancel takes the same path as the Cancel button and returns
    ''' DialogResult.Cancel.
    ''' </summary>
    Private Sub uscEdit_CancelClicked() Handles uscEdit.CancelClicked
        Cancel_Button_Click(Nothing, Nothing)
    End Sub
End Class
