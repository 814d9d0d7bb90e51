''' <summary>
''' Lists a job's pre- and post-job commands and adds, edits and removes them through
''' frmAddCommand. Nothing is written to the job here: on save the caller passes
''' lvwSettingsCommands to frmWizardGUI.UpdateJobCommands. Callers keep the form between
''' openings, so the list holds the user's changes until then.
''' </summary>
Public Class frmEditCommands

#Region "Member Variables"

    Private m_objJob As Job
    Private m_objCommands As JobCommands
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI

    ''' <summary>
    ''' Shown in the Timeout column for a timeout of -1, as frmWizardGUI.PopulateCommandsListView
    ''' does.
    ''' </summary>
    Private Const m_strINFINITE As String = "Infinite"

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The wizard passes Nothing for the job and its commands while a new job is being made;
    ''' the list then starts empty.
    ''' </summary>
    Friend Sub New(ByVal objJob As Job, ByVal objCommands As JobCommands, ByVal rmsIONengine As RemoteStation, ByVal objWizard As frmWizardGUI)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_objJob = objJob
        m_objCommands = objCommands
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard

        ' Items are keyed "I:" & command ID, so UpdateJobCommands can tell stored rows from new ones.
        frmWizardGUI.PopulateCommandsListView(objCommands, lvwSettingsCommands)

        UpdateButtons()

    End Sub

#End Region

#Region "Event Handlers"

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbOK.Click

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

    Private Sub uscEdit_CancelClicked() Handles uscEdit.CancelClicked
        ' The cancel handler does not use sender or e, so Nothing is passed for both.
        Cancel_Button_Click(Nothing, Nothing)
    End Sub

    Private Sub lvwSettingsCommands_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwSettingsCommands.SelectedIndexChanged
        Try
            UpdateButtons()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lvwSettingsCommands_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwSettingsCommands.DoubleClick
        btnEditCommand_Click(sender, e)
    End Sub

    Private Sub btnAddCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddCommand.Click

        Try
            Dim frmAdd As New frmAddCommand

            If frmAdd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                ' A new item has no key: it is not a stored command yet.
                Dim lviNew As ListViewItem = lvwSettingsCommands.Items.Add(frmAdd.Command, 0)
                lviNew.SubItems.Add(frmAdd.Arguments)
                lviNew.SubItems.Add(frmAdd.WorkingPath)
                lviNew.SubItems.Add(GetTimeoutText(frmAdd.Timeout))
                lviNew.Group = GetGroupForType(frmAdd.Type)

            End If

            lvwSettingsCommands.Focus()
            UpdateButtons()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub btnEditCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditCommand.Click

        Try
            If lvwSettingsCommands.SelectedItems.Count = 0 Then
                MessageBox.Show("You must select a command to edit!", "Nope", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim lviCommand As ListViewItem = lvwSettingsCommands.SelectedItems(0)
            Dim frmEdit As New frmAddCommand

            If frmEdit.ShowDialog(Me, lviCommand.Text, lviCommand.SubItems(1).Text, lviCommand.SubItems(2).Text, _
                                  GetTimeoutValue(lviCommand.SubItems(3).Text), GetTypeOfItem(lviCommand)) = Windows.Forms.DialogResult.OK Then

                lviCommand.Text = frmEdit.Command
                lviCommand.SubItems(1).Text = frmEdit.Arguments
                lviCommand.SubItems(2).Text = frmEdit.WorkingPath
                lviCommand.SubItems(3).Text = GetTimeoutText(frmEdit.Timeout)
                lviCommand.Group = GetGroupForType(frmEdit.Type)

                ' The saved list is compared with the stored commands by key only, so an edited
                ' command loses its key and is written again as a new row.
                lviCommand.Name = ""

            End If

            lvwSettingsCommands.Focus()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub btnRemoveCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveCommand.Click

        Try
            For Each lviCommand As ListViewItem In lvwSettingsCommands.SelectedItems
                lvwSettingsCommands.Items.Remove(lviCommand)
            Next

            UpdateButtons()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Edit and Remove are enabled only while a command is selected.
    ''' </summary>
    Private Sub UpdateButtons()
        btnEditCommand.Enabled = (lvwSettingsCommands.SelectedItems.Count > 0)
        btnRemoveCommand.Enabled = (lvwSettingsCommands.SelectedItems.Count > 0)
    End Sub

    Private Function GetGroupForType(ByVal enmType As JobCommands.JobCommandTypes) As ListViewGroup
        If enmType = JobCommands.JobCommandTypes.Pre Then
            Return lvwSettingsCommands.Groups("lvgPre")
        Else
            Return lvwSettingsCommands.Groups("lvgPost")
        End If
    End Function

    Private Function GetTypeOfItem(ByVal lviCommand As ListViewItem) As JobCommands.JobCommandTypes
        If lviCommand.Group Is lvwSettingsCommands.Groups("lvgPre") Then
            Return JobCommands.JobCommandTypes.Pre
        Else
            Return JobCommands.JobCommandTypes.Post
        End If
    End Function

    Private Shared Function GetTimeoutText(ByVal intTimeout As Integer) As String
        If intTimeout = -1 Then Return m_strINFINITE
        Return intTimeout.ToString
    End Function

    Private Shared Function GetTimeoutValue(ByVal strTimeout As String) As Integer
        If strTimeout = m_strINFINITE OrElse Not IsNumeric(strTimeout) Then Return -1
        Return CInt(strTimeout)
    End Function

#End Region

End Class
