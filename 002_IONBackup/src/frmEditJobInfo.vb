''' <summary>
''' Dialog for editing a job's name, description, subtype and parent job. The constructor fills the
''' subtype list by job type, lists candidate parents from a full job list read through the remote
''' station, and loads the job's current values into the controls. Changing the subtype shows or
''' hides the parent selector. OK validates the input, writes it into the job held in m_objJob,
''' turns the chosen parent name into an ID and closes with DialogResult.OK. Cancel closes without
''' writing anything.
''' </summary>
Public Class frmEditJobInfo

#Region "Members"

    Private m_objJob As Job
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI

#End Region

#Region "Properties"

    ''' <summary>
    ''' Returns the instance given to the constructor, which holds the edited values after an OK
    ''' close.
    ''' </summary>
    Friend ReadOnly Property Job() As Job
        Get
            Return m_objJob
        End Get
    End Property

#End Region

#Region "Constructors"

    Friend Sub New(ByVal objJob As Job, _
                   ByVal rmsIONengine As RemoteStation, _
                   ByVal objWizard As frmWizardGUI)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_objJob = objJob
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard

        ' The OK and selection-change handlers compare cboType.Text against these same literals,
        ' so they must stay in step.
        If objJob.Type = Job.JobTypes.Backup Then
            cboType.Items.Add("Full")
            cboType.Items.Add("Differential")
            cboType.Items.Add("Incremental")
        ElseIf objJob.Type = Job.JobTypes.Transfer Then
            cboType.Items.Add("File")
            cboType.Items.Add("Backup Job Transfer")
        End If

        Dim copiedUsers As Job
        copiedUsers = New Job(rmsIONengine)
        copiedUsers.SetToAll()

        ' Each row is visited by moving CurrentRowPosition, so the Type, BackupType, ID and Name
        ' reads below refer to that row.
        For intCount As Integer = 0 To copiedUsers.Count - 1
            copiedUsers.CurrentRowPosition = intCount

            ' Any other full backup job is listed whatever the edited job's type. For a transfer
            ' job the second branch also lists every other job. The ID test keeps a job from being
            ' its own parent.
            If copiedUsers.Type = Job.JobTypes.Backup And _
               copiedUsers.BackupType = Job.BackupTypes.Full And _
               copiedUsers.ID <> objJob.ID Then

                Me.cboParentJob.Items.Add(copiedUsers.Name)

            ElseIf (objJob.Type = Job.JobTypes.Transfer) And _
                   copiedUsers.ID <> objJob.ID Then

                cboParentJob.Items.Add(copiedUsers.Name)
            End If
        Next
 
        txtName.Text = objJob.Name
        txtDescription.Text = objJob.Description

        If objJob.Type = Job.JobTypes.Backup Then
            ' This relies on the enum member names matching the Full, Differential and Incremental
            ' entries added above.
            cboType.Text = objJob.BackupType.ToString
        ElseIf objJob.Type = Job.JobTypes.Transfer Then

            If objJob.TransferType = MessageTranslator.TransferTypes.File Then
                cboType.Text = "File"
            Else
                cboType.Text = "Backup Job Transfer"
            End If
        End If

        ' Only differential and incremental backup types load a parent name here.
        If objJob.BackupType = Job.BackupTypes.Differential Or _
           objJob.BackupType = job.BackupTypes.Incremental Then
            cboParentJob.Text = objJob.ParentJob.Name
        End If

    End Sub

#End Region

#Region "Event Handlers"

    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles upbOK.Click
        Try

            Dim sError As String = ""
            Dim objIncrementalParent As Job
            Dim objDifferentialParent As Job

            ' Checks run in order and only the first failure is reported, with focus on that
            ' control. For example, an empty name with no type shows only the name message.
            If txtName.Text.Trim = "" Then
                sError = "You must supply a name!"
                txtName.Focus()
            ElseIf cboType.Text = "" Then
                sError = "You choose a type!"
                cboType.Focus()
            ElseIf (cboType.Text = "Incremental" Or cboType.Text = "Differential") And cboParentJob.Text = "" Then
                sError = "You must choose a full backup job for your " & cboType.Text.ToLower
                cboParentJob.Focus()
            ElseIf cboType.Text = "Backup Job Transfer" And cboParentJob.Text = "" Then
                sError = "You must choose a backup job for your transfer"
                cboParentJob.Focus()
            End If

            If sError <> "" Then
                MessageBox.Show(sError, "Yo!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Fields are written only after validation passes, so a rejected OK leaves the job
            ' unchanged.
            m_objJob.Name = txtName.Text
            m_objJob.Description = txtDescription.Text

            If m_objJob.Type = Job.JobTypes.Backup Then

                If cboType.Text = "Incremental" Then

                    m_objJob.BackupType = Job.BackupTypes.Incremental

                    ' The parent is looked up through a new Job by its displayed name, and its ID,
                    ' not the name, is stored on the edited job.
                    objIncrementalParent = New Job(m_rmsIONengine)
                    objIncrementalParent.SetByName(cboParentJob.Text)

                    m_objJob.ParentJobID = objIncrementalParent.ID

                ElseIf cboType.Text = "Differential" Then

                    m_objJob.BackupType = Job.BackupTypes.Differential

                    objDifferentialParent = New Job(m_rmsIONengine)
                    objDifferentialParent.SetByName(cboParentJob.Text)

                    m_objJob.ParentJobID = objDifferentialParent.ID

                Else

                    m_objJob.BackupType = Job.BackupTypes.Full
                    ' A full backup has no parent, so any earlier link is cleared to 0.
                    m_objJob.ParentJobID = 0

                End If

            ElseIf m_objJob.Type = Job.JobTypes.Transfer Then

                If cboType.Text = "Backup Job Transfer" Then
                    Dim objBackupJob As Job

                    m_objJob.TransferType = MessageTranslator.TransferTypes.BackupJob

                    objBackupJob = New Job(m_rmsIONengine)
                    objBackupJob.SetByName(cboParentJob.Text)

                    m_objJob.ParentJobID = objBackupJob.ID

                Else
                    m_objJob.TransferType = MessageTranslator.TransferTypes.File
                    ' A file transfer likewise drops any parent link.
                    m_objJob.ParentJobID = 0

                End If

            End If

            ' The caller sees OK and can then read the updated Job property.
            Me.DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            ' An exception while saving is logged and shown, and the dialog stays open.
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles upbCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cboType_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboType.SelectedIndexChanged
        Try

            ' Only subtypes that need a parent show the selector. Any other text matches neither
            ' branch and leaves visibility unchanged.
            If cboType.Text = "Full" Or cboType.Text = "File" Then
                lblOf.Visible = False
                cboParentJob.Visible = False
            ElseIf cboType.Text = "Incremental" Or cboType.Text = "Differential" Or cboType.Text = "Backup Job Transfer" Then
                lblOf.Visible = True
                cboParentJob.Visible = True
            End If

        Catch ex As Exception
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

#End Region

#Region "GUI Event Handlers"

    Private Sub uscEdit_CancelClicked() Handles uscEdit.CancelClicked
        ' The sender and event arguments are not read by the button handler, so Nothing is passed.
        Cancel_Button_Click(Nothing, Nothing)
    End Sub

#End Region

End Class
