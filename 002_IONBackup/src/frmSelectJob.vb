' Shows a modal picker in which the user chooses one job and sees read-only details of it. The
' caller opens it through the ShowDialog overload that takes a ShowTypes value. That overload
' fills the combo with job names from a Job built on the stored RemoteStation. Choosing a name
' reloads that job by name, keeps its ID in the combo's Tag and fills the type, destination,
' last-run, next-run and schedule boxes. OK closes the form with DialogResult.OK only once a name
' has been chosen.
Imports System.Data.SqlClient
Imports System.Windows.Forms.Control

Public Class frmSelectJob

    ''' <summary>
    ''' Station passed to New and used only when the list is filled in ShowDialog; the selection
    ''' handler builds its Job with the parameterless constructor.
    ''' </summary>
    Private m_rmsIONengine As RemoteStation

    ''' <summary>
    ''' Filter for ShowDialog: All lists every job, while Backup and Transfer list only jobs whose
    ''' Job.Type matches.
    ''' </summary>
    Friend Enum ShowTypes
        Backup = 0
        Transfer = 1
        All = 2
    End Enum

    Friend Sub New(ByVal rmsIONengine As RemoteStation)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_rmsIONengine = rmsIONengine
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbOK.Click

        Try

            ' Empty text means nothing is chosen, so the early exit keeps the dialog open with
            ' DialogResult unset.
            If cboSelectBackup.Text = "" Then
                MessageBox.Show("You must select a job!", "Select Job", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Setting DialogResult before Close makes the modal ShowDialog call return OK to the
            ' caller.
            DialogResult = DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upbCancel.Click
        Try

            DialogResult = DialogResult.Cancel
            Me.Close()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, ex.TargetSite.Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Shadows hides Form.ShowDialog for callers typed as frmSelectJob, so they must pass a filter;
    ''' the combo is filled before the base dialog opens.
    ''' </summary>
    Friend Shadows Function ShowDialog(ByVal owner As System.Windows.Forms.IWin32Window, ByVal enmShowType As ShowTypes) As DialogResult
        Dim jobTemp As New Job(m_rmsIONengine)

        ' Fill the Select combo with only those jobs which match the intended purpose (Local Backup or Off-site Backup).
        jobTemp.SetToAll()
        ' SetToAll loads every job, and setting CurrentRowPosition moves to row i so that Name and
        ' Type read that row.
        For i As Integer = 0 To jobTemp.Count - 1
            jobTemp.CurrentRowPosition = i
            If enmShowType = ShowTypes.All Then
                Me.cboSelectBackup.Items.Add(jobTemp.Name)
            ElseIf enmShowType = ShowTypes.Backup And jobTemp.Type = Job.JobTypes.Backup Then
                Me.cboSelectBackup.Items.Add(jobTemp.Name)
            ElseIf enmShowType = ShowTypes.Transfer And jobTemp.Type = Job.JobTypes.Transfer Then
                Me.cboSelectBackup.Items.Add(jobTemp.Name)
            End If
        Next

        Return MyBase.ShowDialog(owner)

    End Function


    ' Update all the controls to reflect this choice.
    Private Sub cboSimpleEditChooseBackup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSelectBackup.SelectedIndexChanged
        Try

            Dim blnEnabled As Boolean = True
            Dim jobTemp As Job
            Dim strSchedule As String
            Dim ssTemp As StoredStations
            Dim jobtrxTemp As TransferJob
            Dim strTemp As String

            ' An empty selection disables every control in the group box below, while the boxes
            ' keep their earlier text.
            If cboSelectBackup.Text = "" Then
                blnEnabled = False
            Else
                jobTemp = New Job
                jobTemp.SetByName(cboSelectBackup.Text)
                ' The Tag holds the chosen job's ID.
                cboSelectBackup.Tag = jobTemp.ID
                ' The job TYPE section is relative to where the job is run from, not the type itself.
                If jobTemp.Type = Job.JobTypes.Backup Then
                    txtType.Text = "Local Backup"
                    ' Differential and incremental jobs add their parent, giving for example
                    ' "Local Backup [Incremental of Nightly]".
                    If jobTemp.BackupType = Job.BackupTypes.Differential Or jobTemp.BackupType = Job.BackupTypes.Incremental Then
                        With txtType
                            .Text = .Text & " [" & jobTemp.BackupType.ToString & " of " & jobTemp.ParentJob.Name & "]"
                        End With
                    End If
                    txtDestination.Text = jobTemp.Destination
                ElseIf jobTemp.Type = Job.JobTypes.Transfer Then
                    txtType.Text = "Off-site Backup"
                    jobtrxTemp = New TransferJob(jobTemp.ID)
                    ssTemp = New StoredStations
                    ' A transfer's destination is looked up in StoredStations by the ID held in
                    ' TransferJob; if the lookup fails, a placeholder is shown instead of the
                    ' name.
                    If ssTemp.SetByID(jobtrxTemp.DestinationStationID) = BaseObj.ReturnValue.Success Then
                        txtDestination.Text = ssTemp.Name
                    Else
                        txtDestination.Text = "Error - refresh needed"
                    End If
                End If

                ' A LastRan year of 1900 is treated as the mark of a job that has never run.
                If jobTemp.LastRan.Year = 1900 Then
                    txtLastRun.Text = "Has not been run"
                Else
                    txtLastRun.Text = jobTemp.LastRan.ToShortDateString & " @ " & jobTemp.LastRan.ToShortTimeString
                End If

                ' Next runs must go through a singular code which formats the date/time string for the next run.
                If jobTemp.Scheduled And jobTemp.Status = Job.JobStatuses.Active Then
                    strTemp = frmWizardGUI.DetermineNextRunForJob(jobTemp)
                    txtNextRun.Text = strTemp
                ElseIf jobTemp.Scheduled And jobTemp.Status = Job.JobStatuses.Inactive Then
                    txtNextRun.Text = "Scheduled but inactive"
                Else
                    txtNextRun.Text = "N/A"
                End If

                If jobTemp.Scheduled Then
                    Select Case jobTemp.ScheduleType

                        Case Job.ScheduleTypes.Hourly
                            ' For hourly jobs, ScheduleInterval counts hours, so an interval of 6
                            ' reads "Every 6 hours".
                            strSchedule = "Every " & jobTemp.ScheduleInterval.ToString & " hours"
                        Case Job.ScheduleTypes.Daily
                            strSchedule = "Daily at " & jobTemp.ScheduleTime.ToShortTimeString
                        Case Job.ScheduleTypes.Monthly
                            ' For monthly jobs, an interval of 31 means the last day of the month;
                            ' any other value is the day number, so 15 reads "Monthly on day 15
                            ' at" followed by the time.
                            If jobTemp.ScheduleInterval = 31 Then

                                strSchedule = "Monthly on the last day of the month"
                            Else
                                strSchedule = "Monthly on day " & jobTemp.ScheduleInterval & " at " & jobTemp.ScheduleTime.ToShortTimeString
                            End If

                        Case Job.ScheduleTypes.AutoOwner
                            strSchedule = "After its owning job runs - [" & jobTemp.ParentJob.Name & "]"
                        Case Else

                            ' Schedule types not listed above show a blank schedule.
                            strSchedule = ""
                    End Select
                Else
                    strSchedule = "N/A"
                End If
                txtSchedule.Text = strSchedule
            End If
            ' cycle through all controls on the group box. This is important if the number of children increases substantially!
            For Each c As Control In grpSimpleEdit.Controls
                ' This runs after both branches, so a valid selection enables every child control
                ' and an empty one disables them all.
                c.Enabled = blnEnabled
            Next

        Catch ex As Exception
            ' Errors are logged and shown, and the form stays open with whatever the boxes held
            ' before.
            g_objLogger.Log(ex, "")
            MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
