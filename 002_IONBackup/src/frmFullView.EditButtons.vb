' Implements the edit buttons of a job-settings form: each button either opens an editor dialog or
' toggles a value on the job held in m_objJob, then refreshes the matching summary label or
' section. Most dialogs are built fresh and, on OK, hand back a Job that replaces m_objJob. The
' SQL Server, Exchange, commands, exclude-rules and Outlook dialogs are instead kept in fields, so
' their controls hold pending edits that upbSave_Click reads back after saving the job. The file
' tree is filled by checking nodes that match included job files. A size/count event from the tree
' is routed onto the UI thread to update two text boxes.
Imports System.ComponentModel
Imports ION_Logic
Imports ION_Global
Imports ION_Data
Imports ION_Backup.UniverseTreeView

Partial Public Class frmFullView
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Delegate shape for a text-box update that takes a byte count and two flags; the TextBox is
    ''' passed ByRef.
    ''' </summary>
    Private Delegate Sub UpdateTextBoxTextWithByteValue_Delegate(ByRef txt As TextBox, _
        ByVal lngBytes As Long, _
        ByVal blnIncrement As Boolean, _
        ByVal blnStore As Boolean)

#Region " Windows Form Designer generated code "


#End Region

    ' Form is localized to this variable

    Private Sub PopulateTreeViewFromJob(ByVal utv As UniverseTreeView, _
        ByVal objJob As Job, ByVal objJobFiles As JobFiles, _
        ByVal blnShowProgress As Boolean)

        ' Populates a treeview starting from the ROOT node.
        Dim intFile As Integer
        ' Holds the node found for the current job file's path, or Nothing when the tree has no
        ' such path.
        Dim nodSelectedNode As TreeNode
        ' Starts False and becomes True as soon as one included path has no tree node; it is
        ' checked only after the progress window is gone.
        Dim blnMissingFiles As Boolean

        ' Clear out utv
        utv.UncheckAllNodes()

        ' The progress form is created even when it will not be shown, because the loop sets its
        ' bar Maximum and Value on every pass; it is closed in the Finally block either way.
        Dim objProgress As New frmProgress("Loading settings.  This may take a few moments...")

        Try
            ' Repainting is suspended while many nodes may be toggled; EndUpdate sits in Finally
            ' so drawing resumes even if the loop throws.
            utv.BeginUpdate()

            ' With no job files the tree stays fully unchecked, and the progress window is never
            ' shown.
            If objJobFiles IsNot Nothing Then
                ' Now, loop through all the files in objJobFiles.
                objProgress.pbrProgress.Maximum = objJobFiles.Count

                ' DoEvents right after Show lets the progress window paint before the loop starts
                ' using the UI thread.
                If blnShowProgress = True Then
                    objProgress.Show(Me)
                    Application.DoEvents()
                End If


                ' Setting CurrentRowPosition moves the JobFiles cursor, and Status and Path then
                ' read that row. With 3 rows the bar Maximum is 3 and Value steps 1, 2, 3, so the
                ' last row fills the bar.
                For intFile = 0 To objJobFiles.Count - 1
                    objJobFiles.CurrentRowPosition = intFile
                    objProgress.pbrProgress.Value = intFile + 1

                    ' Pumps messages on every row so the progress bar and form stay responsive
                    ' during a long load.
                    Application.DoEvents()
                    ' Let's find the appropriate files and attempt to CHECK them in the treeview.
                    If objJobFiles.Status = JobFiles.JobFileStatus.Included Then
                        ' Looks up the tree node for the stored path; Nothing means the path is no
                        ' longer present in the tree.
                        nodSelectedNode = utv.FindNodeByPath(objJobFiles.Path)
                        If Not nodSelectedNode Is Nothing Then
                            ' Toggles only root nodes, or nodes whose parent's NodeInfo state is
                            ' not Checked; an included path under an already Checked parent is
                            ' left as the tree shows it. The parent's Tag must hold a NodeInfo or
                            ' the CType throws.
                            If nodSelectedNode.Parent Is Nothing OrElse _
                                CType(nodSelectedNode.Parent.Tag, UniverseTreeView.NodeInfo).enmCheckState <> UniverseTreeView.CheckBoxStates.Checked Then
                                ' This is a real file that we need to check.
                                If objJobFiles.Status = JobFiles.JobFileStatus.Included Then
                                    ' check it.
                                    utv.ToggleTreeNodeState(nodSelectedNode)
                                    ' Lets the UI process messages raised by the toggle, such as
                                    ' the tree's size updates, before the next row.
                                    Application.DoEvents()
                                End If
                            End If
                        Else
                            ' A missing file is only flagged here; nothing is removed in this
                            ' method, and the warning comes after loading finishes.
                            blnMissingFiles = True
                        End If
                    End If
                Next
            End If
        Finally
            ' Runs even when the loop throws, so the tree is never left with updates suspended.
            utv.EndUpdate()
            ' DoEvents before and after Close lets the progress window handle pending messages and
            ' vanish before the tree is collapsed.
            If Not objProgress Is Nothing Then
                Application.DoEvents()
                objProgress.Close()
                Application.DoEvents()
                objProgress = Nothing
            End If
        End Try

        ' Collapses every node after loading so the view opens at the top level.
        utv.CollapseAll()

        ' Shown after the progress window is closed, so the warning is not hidden behind it.
        If blnMissingFiles = True Then
            MessageBox.Show("Some job files could not be found.  They will be removed from the selected files." & _
            "  Please examine the Event Viewer to determine which files were not found.", _
            "Warning", _
            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

#Region " Edit Button Handlers "

    ''' <summary>
    ''' Opens the file editor on a copy of the current tree and, on OK, rebuilds this form's checks
    ''' from the nodes checked in the dialog. Jobs with a non-zero ParentJobID are refused with a
    ''' message instead.
    ''' </summary>
    Private Sub btnEditFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditFiles.Click

        ' Initialised to Nothing so the Finally block can tell whether the dialog was created.
        Dim frmEdit As frmEditFiles = Nothing
        Dim enumSelectedNodes As IEnumerator = Nothing
        Dim tvnSelectedNode As TreeNode
        Dim tvnCurrentNode As TreeNode
        ' Filled with a phrase naming the kind of dependent job, used inside the refusal message.
        Dim strIncrementalDiff As String

        Try
            ' Created before the ParentJobID check, so the Finally block disposes it even in the
            ' refusal path.
            frmEdit = New frmEditFiles(utvFiles, m_rmsIONengine, m_objWizard)

            ' A non-zero ParentJobID marks a job built on another job, whose file selection cannot
            ' be edited here.
            If m_objJob.ParentJobID <> 0 Then
                ' We cannot edit this job because it is incremental / differential
                strIncrementalDiff = ""

                ' Example: a Backup job with BackupType Differential gives "a differential", any
                ' other Backup gives "an incremental", and a Transfer gives "a transfer of a local
                ' backup"; any other type leaves the phrase empty.
                If m_objJob.Type = Job.JobTypes.Backup Then
                    If m_objJob.BackupType = Job.BackupTypes.Differential Then
                        strIncrementalDiff = "a differential"
                    Else
                        strIncrementalDiff = "an incremental"
                    End If
                ElseIf m_objJob.Type = Job.JobTypes.Transfer Then
                    strIncrementalDiff = "a transfer of a local backup"
                End If

                MessageBox.Show("You cannot edit the files for this job because it is " & _
                    strIncrementalDiff & ".  You must edit the full backup job to " & _
                    "adjust which files will be backed up.", _
                    "Not so fast", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Else
                ' Normal operation
                If frmEdit.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    ' Set the files that are checked to be the checked files.
                    ' This resets the view.
                    utvFiles.UncheckAllNodes()

                    Try
                        ' The enumerator is driven by hand; the Finally block disposes it when it
                        ' implements IDisposable, as For Each would.
                        enumSelectedNodes = frmEdit.utvFiles.CheckedNodes.GetEnumerator()
                        Do While enumSelectedNodes.MoveNext
                            ' Each checked node's Name is used as the path to find the matching
                            ' node in this form's tree; paths not found are skipped without
                            ' notice.
                            tvnSelectedNode = CType(enumSelectedNodes.Current, TreeNode)
                            ' Set its corresponding node to be checked as well.
                            tvnCurrentNode = utvFiles.FindNodeByPath(tvnSelectedNode.Name)

                            ' Check it.
                            If Not tvnCurrentNode Is Nothing Then
                                ' Because every node was unchecked just before this loop, toggling
                                ' each match leaves exactly the dialog's checked paths checked
                                ' here.
                                utvFiles.ToggleTreeNodeState(tvnCurrentNode)
                            End If
                        Loop
                    Finally
                        If TypeOf enumSelectedNodes Is IDisposable Then
                            CType(enumSelectedNodes, IDisposable).Dispose()
                        End If
                    End Try
                End If
            End If
        Catch ex As Exception
            ' Every handler in this file logs the exception, then passes it to the wizard's
            ' handler for display.
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        Finally
            If frmEdit IsNot Nothing Then
                frmEdit.Dispose()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' On OK the dialog's Job replaces m_objJob and only the job-info section is repainted; Cancel
    ''' leaves m_objJob untouched. Nothing is saved until upbSave_Click.
    ''' </summary>
    Private Sub btnEditJobInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditJobInfo.Click

        Dim frmEdit As frmEditJobInfo

        Try

            frmEdit = New frmEditJobInfo(m_objJob, m_rmsIONengine, m_objWizard)

            If frmEdit.ShowDialog(Me) = DialogResult.OK Then

                m_objJob = frmEdit.Job

                PopulateJobInfo(m_objJob)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Same pattern as the job-info editor: on OK the returned Job replaces m_objJob, then the
    ''' schedule section is refreshed.
    ''' </summary>
    Private Sub btnEditSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditSchedule.Click

        Dim frmEdit As frmEditSchedule

        Try

            frmEdit = New frmEditSchedule(m_objJob, m_rmsIONengine, m_objWizard)

            If frmEdit.ShowDialog(Me) = DialogResult.OK Then

                m_objJob = frmEdit.Job

                PopulateScheduleInfo(m_objJob)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try


    End Sub

    ''' <summary>
    ''' The editor is chosen by job type: Backup and Transfer jobs each get their own destination
    ''' dialog, and other types do nothing.
    ''' </summary>
    Private Sub btnEditDestination_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditDestination.Click

        Dim frmEditBackupDestination As frmEditBackupDestination
        Dim frmEditTransferDestination As frmEditTransferDestination

        Try

            If m_objJob.Type = Job.JobTypes.Backup Then
                frmEditBackupDestination = _
                    New frmEditBackupDestination(m_objJob, m_rmsIONengine, m_objWizard)

                If frmEditBackupDestination.ShowDialog(Me) = DialogResult.OK Then
                    m_objJob = frmEditBackupDestination.Job

                    PopulateDestinationInfo(m_objJob)
                End If
            ElseIf m_objJob.Type = Job.JobTypes.Transfer Then
                frmEditTransferDestination = _
                    New frmEditTransferDestination(m_objJob, m_rmsIONengine, m_objWizard)

                If frmEditTransferDestination.ShowDialog(Me) = DialogResult.OK Then
                    m_objJob = frmEditTransferDestination.Job

                    PopulateDestinationInfo(m_objJob)
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' On the first click the dialog is created with Nothing as its second argument. Later clicks
    ''' reshow the same instance, so earlier edits stay in its controls until upbSave_Click reads
    ''' them.
    ''' </summary>
    Private Sub btnEditSQLServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditSQLServer.Click

        ' The edit form is kept between calls.
        Try

            If m_frmEditSQL Is Nothing Then
                ' First time through.
                m_frmEditSQL = New frmEditSQLServer(m_objJob, Nothing, m_rmsIONengine, m_objWizard)
            End If

            If m_frmEditSQL.ShowDialog(Me) = DialogResult.OK Then
                ' Only the label follows the dialog's check box here; the job's database servers
                ' are written from the dialog controls at save time.
                If m_frmEditSQL.chkSQLServer.Checked = True Then
                    lblSQLServer.Text = "Configured"
                Else
                    lblSQLServer.Text = "Not configured"
                End If

            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The Exchange dialog is kept in m_frmEditExchange so its server name and storage-group list
    ''' survive between clicks and are read back by upbSave_Click.
    ''' </summary>
    Private Sub btnEditExchange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditExchange.Click

        Try

            ' This is the initial load code.
            If m_frmEditExchange Is Nothing Then
                ' This should be the first time running through this function.
                m_frmEditExchange = New frmEditExchange(m_objJob, m_objJob.ExchangeServers, m_rmsIONengine, m_objWizard)
            End If

            ' On OK only the summary label changes; the job's Exchange servers are updated at save
            ' time.
            If m_frmEditExchange.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If m_frmEditExchange.chkExchange.Checked = True Then
                    lblExchange.Text = "Configured"
                Else
                    lblExchange.Text = "Not configured"
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' On OK the dialog's Job replaces m_objJob, then the output section is refreshed.
    ''' </summary>
    Private Sub btnEditOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditOutput.Click

        Dim frmEdit As frmEditOutput

        Try

            frmEdit = New frmEditOutput(m_objJob, m_rmsIONengine, m_objWizard)

            If frmEdit.ShowDialog(Me) = DialogResult.OK Then

                m_objJob = frmEdit.Job

                PopulateOutputInfo(m_objJob)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' The label text is the source of the current state: "On" switches to Off, and any other text
    ''' switches to AllFiles. The job is changed in memory only.
    ''' </summary>
    Private Sub btnEditVerification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditVerification.Click

        ' Only turns it on and off.
        Try

            If lblVerification.Text = "On" Then
                lblVerification.Text = "Off"
                m_objJob.VerificationMode = Job.VerificationModes.Off
            Else
                lblVerification.Text = "On"
                m_objJob.VerificationMode = Job.VerificationModes.AllFiles
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' On OK the dialog's Job replaces m_objJob, then the processor-priority section is refreshed.
    ''' </summary>
    Private Sub btnEditProcessorPriority_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditProcessorPriority.Click

        Dim frmEdit As frmEditProcessor

        Try

            frmEdit = New frmEditProcessor(m_objJob, m_rmsIONengine, m_objWizard)

            If frmEdit.ShowDialog(Me) = DialogResult.OK Then

                m_objJob = frmEdit.Job

                PopulateProcessorInfo(m_objJob)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' On OK the dialog's Job replaces m_objJob, then the purge-rule display is refreshed.
    ''' </summary>
    Private Sub btnEditPurgeRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditPurgeRule.Click

        Dim frmEdit As frmEditPurgeRule

        Try

            frmEdit = New frmEditPurgeRule(m_objJob, m_rmsIONengine, m_objWizard)

            If frmEdit.ShowDialog(Me) = DialogResult.OK Then

                m_objJob = frmEdit.Job

                PopulatePurgeRule(m_objJob)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The commands dialog is built once from the job's Commands; its list view holds the pending
    ''' commands that upbSave_Click writes back.
    ''' </summary>
    Private Sub btnEditPrePostCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditPrePostCommand.Click

        ' The edit form is kept between calls.
        Try

            If m_frmEditCommands Is Nothing Then
                ' First initialization.
                m_frmEditCommands = New frmEditCommands(m_objJob, m_objJob.Commands, m_rmsIONengine, m_objWizard)
            End If

            If m_frmEditCommands.ShowDialog(Me) = DialogResult.OK Then
                ' Now update the display.
                ' The other changes were stored in m_frmEditCommands.
                If m_frmEditCommands.lvwSettingsCommands.Items.Count = 0 Then
                    lblCommands.Text = "None"
                Else
                    ' The label counts the list view rows, e.g. 2 items show "2 commands".
                    lblCommands.Text = m_frmEditCommands.lvwSettingsCommands.Items.Count.ToString & " commands"
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub btnEditPowerOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditPowerOption.Click

        Dim frmEdit As frmEditPowerOption

        Try

            frmEdit = New frmEditPowerOption(m_objJob, m_rmsIONengine, m_objWizard)

            If frmEdit.ShowDialog(Me) = DialogResult.OK Then

                m_objJob = frmEdit.Job

                PopulatePowerOptions(m_objJob)
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The exclude-rules dialog is built once from the job's ExcludeRules; its list view holds the
    ''' pending rules until upbSave_Click.
    ''' </summary>
    Private Sub btnEditExcludeRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditExcludeRule.Click
        ' The edit form is kept between calls.
        Try

            If m_frmEditExcludeRules Is Nothing Then
                m_frmEditExcludeRules = New frmEditExcludeRules(m_objJob, m_objJob.ExcludeRules, m_rmsIONengine, m_objWizard)
            End If

            If m_frmEditExcludeRules.ShowDialog(Me) = DialogResult.OK Then
                ' Now update the display.
                ' exclude rules is stored in the control
                If m_frmEditExcludeRules.lvwExcludeRules.Items.Count = 0 Then
                    lblExcludeRules.Text = "None"
                Else
                    ' The label counts the list view rows, e.g. 3 rows show "3 rules.".
                    lblExcludeRules.Text = m_frmEditExcludeRules.lvwExcludeRules.Items.Count.ToString & " rules."
                End If
                ' Unlike the rule list, the skip flag is copied onto the job right away on OK.
                m_objJob.SkipIONFiles = m_frmEditExcludeRules.chkSkipIONFiles.Checked
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' The Outlook dialog is built once from the job's Programs; its check boxes and file list are
    ''' read back by upbSave_Click.
    ''' </summary>
    Private Sub btnEditOutlook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditOutlook.Click
        Try

            ' This is the initial load code.
            If m_frmEditOutlook Is Nothing Then
                ' This should be the first time running through this function.
                m_frmEditOutlook = New frmEditOutlook(m_objJob, m_objJob.Programs, m_rmsIONengine, m_objWizard)
            End If

            If m_frmEditOutlook.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If m_frmEditOutlook.chkOutlook.Checked Then
                    lblOutlook.Text = "Configured"
                Else
                    lblOutlook.Text = "Not configured"
                End If
            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' As with verification, the label text decides the state: "Active" becomes Inactive, and any
    ''' other text becomes Active.
    ''' </summary>
    Private Sub btnEditStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditStatus.Click
        ' Does not open a form
        Try

            If lblStatus.Text = "Active" Then
                lblStatus.Text = "Inactive"
                m_objJob.Status = Job.JobStatuses.Inactive
            Else
                lblStatus.Text = "Active"
                m_objJob.Status = Job.JobStatuses.Active
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Turning monitoring on requires the global Monitored setting. Without it, a notice is shown
    ''' and Return leaves the job and labels unchanged; turning it off is never blocked.
    ''' </summary>
    Private Sub btnEditMonitoring_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditMonitoring.Click
        Try

            ' No form.
            If m_objJob.Monitored = Job.MonitorFlags.NotMonitored Then
                If m_objGlobalSettings.Monitored = False Then
                    MessageBox.Show( _
                        "Only stations that are subscribed to the monitoring service have access to phone notifications." & _
                        "  If you would like more information on our top-rated monitoring service or would like to evaluate it please send an email to sales@backupvendor.example or contact us at (555) 010-0100.", "Be Safe", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
                ' Label colour and button caption are set together with the flag so the display
                ' matches the new state.
                lblMonitoring.Text = "ACTIVE"
                lblMonitoring.ForeColor = Color.Black
                btnEditMonitoring.Text = "Turn Off"
                m_objJob.Monitored = Job.MonitorFlags.Monitored
            Else
                lblMonitoring.Text = "INACTIVE"
                lblMonitoring.ForeColor = Color.Red
                btnEditMonitoring.Text = "Turn On"
                m_objJob.Monitored = Job.MonitorFlags.NotMonitored
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region " Update Text boxes "

    ''' <summary>
    ''' Matches the two helper routines invoked below, which take a target TextBox and a number.
    ''' </summary>
    Private Delegate Sub UpdateTextBoxTextWithFormattedNumber_Delegate( _
        ByVal txtBox As TextBox, ByVal lngNumber As Long)

    ''' <summary>
    ''' The tree can raise this from another thread; Invoke then runs both helpers synchronously on
    ''' the UI thread, while a call on the UI thread invokes them directly.
    ''' </summary>
    Private Sub utvFiles_CheckedNodesSizeUpdated(ByRef lngSize As Long, ByVal intFileCount As Integer) Handles utvFiles.CheckedNodesSizeUpdated
        Dim Increment As UpdateTextBoxTextWithFormattedNumber_Delegate
        Dim hdlrNodeUpdateHandler As UpdateTextBoxTextWithFormattedNumber_Delegate

        Try

            If Me.InvokeRequired = True Then
                Increment = AddressOf frmWizardGUI.PopulateTextBoxWithMegaBytes
                hdlrNodeUpdateHandler = AddressOf frmWizardGUI.UpdateTextBoxWithFormattedNumber
                ' Different thread is changing gui.
                Me.Invoke(Increment, txtFileSize, lngSize)
                ' The file count goes to a separate text box from the size, through the
                ' number-formatting helper.
                Me.Invoke(hdlrNodeUpdateHandler, txtFileCount, intFileCount)

            Else
                ' Same thread.
                frmWizardGUI.PopulateTextBoxWithMegaBytes(txtFileSize, lngSize)
                frmWizardGUI.UpdateTextBoxWithFormattedNumber(txtFileCount, intFileCount)

            End If
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

#Region " Save / Cancel Buttons "

    ''' <summary>
    ''' Save order: the job itself, then its files and includes from the tree, then each kept
    ''' dialog's controls, but only for dialogs opened at least once; sections never opened are left
    ''' as stored. Success sets DialogResult OK and closes; any exception skips Close, so the form
    ''' stays open.
    ''' </summary>
    Private Sub upbSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbSave.Click
        ' Main thing this does is save the job

        Try

            ' Save the job.
            m_objJob.Save()

            ' Update the job files and job includes.
            frmWizardGUI.UpdateJobFilesAndIncludes(m_objJob, m_objJob.Files, utvFiles, m_rmsIONengine)

            ' Save other aspects.
            If Not m_frmEditCommands Is Nothing Then
                ' The job's ID is passed so the commands read from the list view can be tied to
                ' this job.
                frmWizardGUI.UpdateJobCommands(m_objJob.Commands, m_objJob.ID, m_frmEditCommands.lvwSettingsCommands)
            End If

            If Not m_frmEditExcludeRules Is Nothing Then
                ' Update the exclude rules.
                frmWizardGUI.UpdateJobExcludeRules(m_objJob.ExcludeRules, m_objJob.ID, m_frmEditExcludeRules.lvwExcludeRules)
            End If

            If Not m_frmEditSQL Is Nothing Then
                frmWizardGUI.UpdateSQLDatabases(m_objJob.DatabaseServers, m_objJob.ID, _
                    m_frmEditSQL.chkSQLServer.Checked, m_frmEditSQL.cboSQLChooseInstance.Text, _
                    m_frmEditSQL.lvwSQLDatabases, m_frmEditSQL.optSQLAuthenticationSQLServer.Checked, _
                    m_frmEditSQL.txtSQLUsername.Text, m_frmEditSQL.txtSQLPassword.Text, m_rmsIONengine)
            End If

            If Not m_frmEditExchange Is Nothing Then
                frmWizardGUI.UpdateExchange(m_objJob.ExchangeServers, m_objJob.ID, _
                    m_frmEditExchange.chkExchange.Checked, m_frmEditExchange.txtExchangeServerName.Text, _
                    m_frmEditExchange.lvwExchangeStorageGroups, m_rmsIONengine)
            End If

            If Not m_frmEditOutlook Is Nothing Then
                frmWizardGUI.UpdatePrograms(m_objJob.Programs, m_objJob.ID, _
                    m_frmEditOutlook.chkOutlook.Checked, m_frmEditOutlook.chkCloseBeforeBackup.Checked, _
                    m_frmEditOutlook.chkRestart.Checked, m_frmEditOutlook.lvwOutlookFiles, m_rmsIONengine)
            End If


            ' Reached only when every update above finished without throwing.
            MessageBox.Show("Job successfully saved", "Good to go", MessageBoxButtons.OK, MessageBoxIcon.Information)

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    ''' <summary>
    ''' Closes with Cancel; edits made to m_objJob and the kept dialogs are not written by this
    ''' handler.
    ''' </summary>
    Private Sub upbClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbClose.Click
        Try

            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

#End Region

End Class
