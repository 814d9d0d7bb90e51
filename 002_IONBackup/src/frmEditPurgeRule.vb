''' <summary>
''' A dialog that edits a job's purge rule through four exclusive options: don't purge, keep only
''' one, keep a count, or keep by days. The constructor maps the job's PurgeRule and PurgeValue onto
''' the options and numeric boxes. The shared CheckedChanged handler enables only the box for the
''' chosen option. OK writes the choice back to the held job, and cancel leaves the job untouched.
''' Errors are logged and handed to the wizard.
''' </summary>
Public Class frmEditPurgeRule

    Private m_objJob As Job
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI

    ''' <summary>
    ''' The controls must exist before checking options, and setting Checked raises the handler that
    ''' toggles them, so InitializeComponent runs first.
    ''' </summary>
    Friend Sub New(ByVal objJob As Job, _
                   ByVal rmsIONengine As RemoteStation, _
                   ByVal objWizard As frmWizardGUI)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_objJob = objJob
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard

        Select Case objJob.PurgeRule

            Case Job.PurgeRules.ByCount
                ' A ByCount value of 1 shows as "only one"; ByCount with 5 checks optCount and
                ' sets nudCount to 5. Any value outside the box's Minimum and Maximum makes the
                ' assignment throw.
                If objJob.PurgeValue = 1 Then
                    Me.optOnlyOne.Checked = True
                Else
                    Me.optCount.Checked = True
                    Me.nudCount.Value = objJob.PurgeValue
                End If

            Case Job.PurgeRules.ByDate
                Me.optDays.Checked = True
                Me.nudDays.Value = objJob.PurgeValue

            ' A PurgeRule outside these three cases leaves no option checked.
            Case Job.PurgeRules.None
                Me.optDont.Checked = True

        End Select

    End Sub

    ''' <summary>
    ''' Callers read the job's edited rule here after the dialog returns OK.
    ''' </summary>
    Friend ReadOnly Property Job() As Job
        Get
            Return m_objJob
        End Get
    End Property

    ''' <summary>
    ''' Switching options raises this once for the button losing its check and once for the one
    ''' gaining it. Each call recomputes the state from all four options, so the order of events
    ''' doesn't matter.
    ''' </summary>
    Private Sub optPurgees_CheckedChanged(ByVal sender As Object, _
                                          ByVal e As System.EventArgs) _
                                      Handles optDont.CheckedChanged, _
                                              optDays.CheckedChanged, _
                                              optCount.CheckedChanged, _
                                              optOnlyOne.CheckedChanged
        Try

            ' "Only one" has a fixed value of 1, so neither box is editable.
            If Me.optDont.Checked Or Me.optOnlyOne.Checked Then

                Me.nudCount.Enabled = False
                Me.nudDays.Enabled = False
                Me.lblDays.Visible = False
                Me.lblCount.Visible = False

            ElseIf Me.optDays.Checked Then

                Me.nudCount.Enabled = False
                Me.nudDays.Enabled = True
                Me.lblDays.Visible = True
                Me.lblCount.Visible = False

            ElseIf Me.optCount.Checked Then

                Me.nudCount.Enabled = True
                Me.nudDays.Enabled = False
                Me.lblDays.Visible = False
                Me.lblCount.Visible = True

            Else  ' Shouldn't happen

                Me.nudCount.Enabled = False
                Me.nudDays.Enabled = False
                Me.lblDays.Visible = False
                Me.lblCount.Visible = False

            End If

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)

        Finally

            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Private Sub upbOK_Click(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles upbOK.Click
        Try

            With m_objJob

                ' Choosing "don't purge" leaves PurgeValue as it was.
                If Me.optDont.Checked Then
                    .PurgeRule = Job.PurgeRules.None

                ElseIf Me.optOnlyOne.Checked Then
                    .PurgeRule = Job.PurgeRules.ByCount
                    .PurgeValue = 1

                ElseIf Me.optCount.Checked Then
                    .PurgeRule = Job.PurgeRules.ByCount
                    .PurgeValue = CInt(Me.nudCount.Value)

                ElseIf Me.optDays.Checked Then
                    .PurgeRule = Job.PurgeRules.ByDate
                    .PurgeValue = CInt(Me.nudDays.Value)

                End If

            End With

            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception

            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)

        Finally

            Me.Cursor = Cursors.Default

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

        Finally

            Me.Cursor = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' The control's cancel event reuses the cancel button's path; sender and e are unused there,
    ''' so Nothing is passed.
    ''' </summary>
    Private Sub uscEdit_CancelClicked() Handles uscEdit.CancelClicked
        upbCancel_Click(Nothing, Nothing)
    End Sub

End Class
