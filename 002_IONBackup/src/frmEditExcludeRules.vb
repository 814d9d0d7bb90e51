''' <summary>
''' Lists a job's exclude rules and adds, edits and removes them through frmAddExcludeRule; the
''' selected rule can be tried on a folder with frmTestExcludeRule. Nothing is written to the
''' job here: on save the caller passes lvwExcludeRules to frmWizardGUI.UpdateJobExcludeRules and
''' copies chkSkipIONFiles to the job. Callers keep the form between openings, so the list holds
''' the user's changes until then.
''' </summary>
Public Class frmEditExcludeRules

#Region "Member Variables"

    Private m_objJob As Job
    Private m_objExcludeRules As JobExcludeRules
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI

#End Region

#Region "Constructors"

    ''' <summary>
    ''' The wizard passes Nothing for the job and its rules while a new job is being made; the
    ''' list then starts empty and ION's own files are skipped by default.
    ''' </summary>
    Friend Sub New(ByVal objJob As Job, ByVal objExcludeRules As JobExcludeRules, ByVal rmsIONengine As RemoteStation, ByVal objWizard As frmWizardGUI)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_objJob = objJob
        m_objExcludeRules = objExcludeRules
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard

        ' Items are keyed "I:" & rule ID, which UpdateJobExcludeRules compares with the stored
        ' rules.
        frmWizardGUI.PopulateExcludeRulesListView(objExcludeRules, lvwExcludeRules)

        If objJob IsNot Nothing Then
            chkSkipIONFiles.Checked = objJob.SkipIONFiles
        End If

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

    Private Sub lvwExcludeRules_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwExcludeRules.SelectedIndexChanged
        Try
            UpdateButtons()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try
    End Sub

    Private Sub lvwExcludeRules_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwExcludeRules.DoubleClick
        btnEditExcludeRule_Click(sender, e)
    End Sub

    Private Sub btnAddExcludeRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddExcludeRule.Click

        Try
            Dim frmAdd As New frmAddExcludeRule

            If frmAdd.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                ' A new item has no key: it is not a stored rule yet. The rule text is the one
                ' PopulateExcludeRulesListView writes and UpdateJobExcludeRules reads back.
                Dim lviNew As ListViewItem = lvwExcludeRules.Items.Add(GetRuleText(frmAdd.Rule), 0)
                lviNew.SubItems.Add(frmAdd.Value)

            End If

            lvwExcludeRules.Focus()
            UpdateButtons()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub btnEditExcludeRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditExcludeRule.Click

        Try
            If lvwExcludeRules.SelectedItems.Count = 0 Then
                MessageBox.Show("You must select an item to edit!", "Nope", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim lviRule As ListViewItem = lvwExcludeRules.SelectedItems(0)
            Dim frmEdit As New frmAddExcludeRule

            If frmEdit.ShowDialog(Me, GetRuleOfText(lviRule.Text), lviRule.SubItems(1).Text) = Windows.Forms.DialogResult.OK Then

                lviRule.Text = GetRuleText(frmEdit.Rule)
                lviRule.SubItems(1).Text = frmEdit.Value

                ' The saved list is compared with the stored rules by key only, so an edited rule
                ' loses its key and is written again as a new row.
                lviRule.Name = ""

            End If

            lvwExcludeRules.Focus()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

    Private Sub btnRemoveExcludeRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveExcludeRule.Click

        Try
            For Each lviRule As ListViewItem In lvwExcludeRules.SelectedItems
                lvwExcludeRules.Items.Remove(lviRule)
            Next

            UpdateButtons()

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

    ''' <summary>
    ''' Shows which files of a chosen folder the selected rule would include and exclude.
    ''' </summary>
    Private Sub btnTestExcludeRule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestExcludeRule.Click

        Try
            If lvwExcludeRules.SelectedItems.Count = 0 Then
                MessageBox.Show("You must select an item to test!", "Nope", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            Dim lviRule As ListViewItem = lvwExcludeRules.SelectedItems(0)
            Dim dlgFolder As New FolderBrowserDialog
            dlgFolder.RootFolder = Environment.SpecialFolder.Desktop

            If dlgFolder.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Dim frmTest As New frmTestExcludeRule
                frmTest.ShowDialog(Me, GetRuleOfText(lviRule.Text), lviRule.SubItems(1).Text, dlgFolder.SelectedPath)
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        End Try

    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Edit, Remove and Test are enabled only while a rule is selected.
    ''' </summary>
    Private Sub UpdateButtons()
        btnEditExcludeRule.Enabled = (lvwExcludeRules.SelectedItems.Count > 0)
        btnRemoveExcludeRule.Enabled = (lvwExcludeRules.SelectedItems.Count > 0)
        btnTestExcludeRule.Enabled = (lvwExcludeRules.SelectedItems.Count > 0)
    End Sub

    ''' <summary>
    ''' The list texts of frmWizardGUI.PopulateExcludeRulesListView.
    ''' </summary>
    Private Shared Function GetRuleText(ByVal enmRule As JobExcludeRules.JobFilterRules) As String
        Select Case enmRule
            Case JobExcludeRules.JobFilterRules.Contains
                Return "File path contains"
            Case JobExcludeRules.JobFilterRules.StartsWith
                Return "File path starts with"
            Case JobExcludeRules.JobFilterRules.EndsWith
                Return "File path ends with"
            Case JobExcludeRules.JobFilterRules.DoesntContain
                Return "File path doesn't contain"
            Case Else
                Return "File path is"
        End Select
    End Function

    ''' <summary>
    ''' The reverse of GetRuleText. "doesn't contain" is tested before "contains", which it
    ''' also holds.
    ''' </summary>
    Private Shared Function GetRuleOfText(ByVal strText As String) As JobExcludeRules.JobFilterRules
        Dim strLower As String = strText.ToLower
        If strLower.Contains("doesn") Then
            Return JobExcludeRules.JobFilterRules.DoesntContain
        ElseIf strLower.Contains("contains") Then
            Return JobExcludeRules.JobFilterRules.Contains
        ElseIf strLower.Contains("starts") Then
            Return JobExcludeRules.JobFilterRules.StartsWith
        ElseIf strLower.Contains("ends") Then
            Return JobExcludeRules.JobFilterRules.EndsWith
        Else
            Return JobExcludeRules.JobFilterRules.Equals
        End If
    End Function

#End Region

End Class
