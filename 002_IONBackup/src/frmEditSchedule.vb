''' <summary>
''' Edits when a job runs: never, hourly, on chosen weekdays, weekly, monthly or after its parent
''' backup. The choices mirror the wizard's schedule page. The job object is changed in place,
''' and only when OK is clicked.
''' </summary>
Public Class frmEditSchedule

#Region "Member Variables"

    Private m_objJob As Job
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI

    ''' <summary>
    ''' Text of the last item of cboScheduleMonthDay, stored as interval 31.
    ''' </summary>
    Private Const m_strLAST_DAY_OF_MONTH As String = "Last day of the month"

#End Region

#Region "Constructors"

    Friend Sub New(ByVal objJob As Job, _
                   ByVal rmsIONengine As RemoteStation, _
                   ByVal objWizard As frmWizardGUI)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_objJob = objJob
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard

        frmWizardGUI.PopulateTheComboWithDays(cboScheduleMonthDay)

        ' "After the local backup" applies only to a transfer of a local backup, as in the wizard.
        optScheduleAfterBackup.Visible = (objJob.Type = Job.JobTypes.Transfer AndAlso _
                                          objJob.TransferType = MessageTranslator.TransferTypes.BackupJob)

        PopulateScheduleControls(objJob)

    End Sub

#End Region

#Region "Properties"

    Friend ReadOnly Property Job() As Job
        Get
            Return m_objJob
        End Get
    End Property

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' One handler for every schedule control, as on the wizard's page. A radio switch raises
    ''' CheckedChanged for both buttons, so the state is read from the controls, never from
    ''' sender.
    ''' </summary>
    Private Sub ScheduleCheckers(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles optScheduleNone.CheckedChanged, optScheduleHourly.CheckedChanged, optScheduleAfterBackup.CheckedChanged, _
        optScheduleDaily.CheckedChanged, optScheduleEveryDay.CheckedChanged, _
        optScheduleWeekly.CheckedChanged, optScheduleMonthly.CheckedChanged, optScheduleEveryWeekday.CheckedChanged

        Try

            ' The time is asked for every option except None, Hourly and AfterBackup.
            dtpScheduleTime.Visible = Not (optScheduleNone.Checked Or optScheduleHourly.Checked Or optScheduleAfterBackup.Checked)
            lblScheduleTime.Visible = dtpScheduleTime.Visible

            ' The day boxes can be changed only for "Daily"; every day and every weekday set them.
            Dim blnShowDays As Boolean = optScheduleDaily.Checked Or optScheduleEveryDay.Checked Or optScheduleEveryWeekday.Checked
            For Each chkDay As CheckBox In New CheckBox() {chkSunday, chkMonday, chkTuesday, chkWednesday, chkThursday, chkFriday, chkSaturday}
                chkDay.Visible = blnShowDays
                chkDay.Enabled = optScheduleDaily.Checked
            Next

            If optScheduleEveryDay.Checked Then
                SetDays(True, True, True, True, True, True, True)
            ElseIf optScheduleEveryWeekday.Checked Then
                SetDays(False, True, True, True, True, True, False)
            End If

            cboScheduleWeekDay.Visible = optScheduleWeekly.Checked
            cboScheduleMonthDay.Visible = optScheduleMonthly.Checked
            nudScheduleHours.Visible = optScheduleHourly.Checked
            lblScheduleHourly.Visible = optScheduleHourly.Checked

            ' A weekly or monthly schedule needs its day: the first one is offered.
            If optScheduleWeekly.Checked And cboScheduleWeekDay.SelectedIndex = -1 Then cboScheduleWeekDay.SelectedIndex = 0
            If optScheduleMonthly.Checked And cboScheduleMonthDay.SelectedIndex = -1 Then cboScheduleMonthDay.SelectedIndex = 0

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)

        End Try

    End Sub

    Private Sub upbOK_Click(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles upbOK.Click
        Try

            If optScheduleDaily.Checked And Not (chkSunday.Checked Or chkMonday.Checked Or chkTuesday.Checked Or _
                chkWednesday.Checked Or chkThursday.Checked Or chkFriday.Checked Or chkSaturday.Checked) Then
                MessageBox.Show("Please choose at least one day for the job to run on.", "Schedule", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            SaveScheduleToJob(m_objJob)

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)

        End Try
    End Sub

    Private Sub upbCancel_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles upbCancel.Click
        Try

            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)

        End Try
    End Sub

    Private Sub uscEdit_CancelClicked() Handles uscEdit.CancelClicked
        ' The cancel handler does not use sender or e, so Nothing is passed for both.
        upbCancel_Click(Nothing, Nothing)
    End Sub

#End Region

#Region "Methods"

    Private Sub SetDays(ByVal blnSunday As Boolean, ByVal blnMonday As Boolean, ByVal blnTuesday As Boolean, _
                        ByVal blnWednesday As Boolean, ByVal blnThursday As Boolean, ByVal blnFriday As Boolean, _
                        ByVal blnSaturday As Boolean)
        chkSunday.Checked = blnSunday
        chkMonday.Checked = blnMonday
        chkTuesday.Checked = blnTuesday
        chkWednesday.Checked = blnWednesday
        chkThursday.Checked = blnThursday
        chkFriday.Checked = blnFriday
        chkSaturday.Checked = blnSaturday
    End Sub

    ''' <summary>
    ''' Shows the job's schedule the way the wizard does: a daily schedule of Monday to Friday is
    ''' "every weekday", of all seven days "every day", of one day "once a week", of other days
    ''' "daily" with those days checked.
    ''' </summary>
    Private Sub PopulateScheduleControls(ByVal objJob As Job)

        With objJob
            If Not .Scheduled Then
                optScheduleNone.Checked = True
                Exit Sub
            End If

            Select Case .ScheduleType
                Case Job.ScheduleTypes.Daily
                    Dim blnDays() As Boolean = {.Sunday, .Monday, .Tuesday, .Wednesday, .Thursday, .Friday, .Saturday}
                    Dim intDayCount As Integer = Array.FindAll(blnDays, Function(bln As Boolean) bln).Length

                    If intDayCount = 7 Then
                        optScheduleEveryDay.Checked = True
                    ElseIf intDayCount = 5 And Not .Sunday And Not .Saturday Then
                        optScheduleEveryWeekday.Checked = True
                    ElseIf intDayCount = 1 Then
                        optScheduleWeekly.Checked = True
                        cboScheduleWeekDay.SelectedIndex = Array.IndexOf(blnDays, True)
                    Else
                        optScheduleDaily.Checked = True
                        SetDays(.Sunday, .Monday, .Tuesday, .Wednesday, .Thursday, .Friday, .Saturday)
                    End If

                Case Job.ScheduleTypes.Monthly
                    optScheduleMonthly.Checked = True
                    ' Interval 31 stands for the last day of the month; days 1 to 28 have their own
                    ' items.
                    If .ScheduleInterval >= 1 And .ScheduleInterval <= 28 Then
                        cboScheduleMonthDay.SelectedIndex = CInt(.ScheduleInterval) - 1
                    Else
                        cboScheduleMonthDay.Text = m_strLAST_DAY_OF_MONTH
                    End If

                Case Job.ScheduleTypes.Hourly
                    optScheduleHourly.Checked = True
                    nudScheduleHours.Value = Math.Max(nudScheduleHours.Minimum, Math.Min(nudScheduleHours.Maximum, .ScheduleInterval))

                Case Job.ScheduleTypes.AutoOwner
                    optScheduleAfterBackup.Visible = True
                    optScheduleAfterBackup.Checked = True

            End Select

            If .ScheduleTime >= dtpScheduleTime.MinDate Then dtpScheduleTime.Value = .ScheduleTime
        End With

    End Sub

    ''' <summary>
    ''' Writes the choice to the job as the wizard's PopulatePropertiesOfJobObject does: hourly
    ''' and every-day runs set all seven days, weekly runs exactly one, monthly runs none.
    ''' </summary>
    Private Sub SaveScheduleToJob(ByVal objJob As Job)

        With objJob
            If optScheduleNone.Checked Then
                .Scheduled = False

            ElseIf optScheduleHourly.Checked Then
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.Hourly
                .ScheduleInterval = nudScheduleHours.Value
                .Sunday = True
                .Monday = True
                .Tuesday = True
                .Wednesday = True
                .Thursday = True
                .Friday = True
                .Saturday = True

            ElseIf optScheduleDaily.Checked Or optScheduleEveryDay.Checked Or optScheduleEveryWeekday.Checked Then
                ' The day boxes already hold the days of all three options.
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.Daily
                .ScheduleTime = dtpScheduleTime.Value
                .Sunday = chkSunday.Checked
                .Monday = chkMonday.Checked
                .Tuesday = chkTuesday.Checked
                .Wednesday = chkWednesday.Checked
                .Thursday = chkThursday.Checked
                .Friday = chkFriday.Checked
                .Saturday = chkSaturday.Checked

            ElseIf optScheduleWeekly.Checked Then
                ' Weekly is stored as a Daily schedule with one weekday set; the combo lists
                ' Sunday to Saturday.
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.Daily
                .ScheduleTime = dtpScheduleTime.Value
                .Sunday = (cboScheduleWeekDay.SelectedIndex = 0)
                .Monday = (cboScheduleWeekDay.SelectedIndex = 1)
                .Tuesday = (cboScheduleWeekDay.SelectedIndex = 2)
                .Wednesday = (cboScheduleWeekDay.SelectedIndex = 3)
                .Thursday = (cboScheduleWeekDay.SelectedIndex = 4)
                .Friday = (cboScheduleWeekDay.SelectedIndex = 5)
                .Saturday = (cboScheduleWeekDay.SelectedIndex = 6)

            ElseIf optScheduleMonthly.Checked Then
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.Monthly
                .ScheduleTime = dtpScheduleTime.Value
                ' Items 0 to 27 are days 1 to 28; the last item is the last day, stored as 31.
                If cboScheduleMonthDay.Text = m_strLAST_DAY_OF_MONTH Or cboScheduleMonthDay.SelectedIndex < 0 Then
                    .ScheduleInterval = 31
                Else
                    .ScheduleInterval = cboScheduleMonthDay.SelectedIndex + 1
                End If
                .Sunday = False
                .Monday = False
                .Tuesday = False
                .Wednesday = False
                .Thursday = False
                .Friday = False
                .Saturday = False

            ElseIf optScheduleAfterBackup.Checked Then
                .Scheduled = True
                .ScheduleType = Job.ScheduleTypes.AutoOwner

            End If
        End With

    End Sub

#End Region

End Class
