''' <summary>
''' A dialog for editing a job's power option. The constructor checks the radio button that matches
''' the job's current PowerOption. OK writes the checked button back onto the same Job object, so
''' the caller sees the change through that object or the Job property. Both OK and Cancel set
''' DialogResult and close the form. Exceptions are logged and passed to the wizard.
''' </summary>
Public Class frmEditPowerOption
    Private m_objJob As Job
    Private m_rmsIONengine As RemoteStation
    Private m_objWizard As frmWizardGUI
    Friend Sub New(ByVal objJob As Job, ByVal rmsIONengine As RemoteStation, ByVal objWizard As frmWizardGUI)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_objJob = objJob
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard

        ' Any value not listed here, including None, falls to optNothing, so the dialog always
        ' opens with one option checked.
        Select Case objJob.PowerOption
            Case Job.PowerOptions.Hibernate
                optHibernate.Checked = True
            Case Job.PowerOptions.Lock
                optLock.Checked = True
            Case Job.PowerOptions.Logoff
                optLogoff.Checked = True
            Case Job.PowerOptions.Suspend
                optSleep.Checked = True
            Case Job.PowerOptions.Shutdown
                optShutdown.Checked = True
            Case Else
                optNothing.Checked = True
        End Select

    End Sub

    Friend ReadOnly Property Job() As Job
        Get
            Return m_objJob
        End Get
    End Property

    Private Sub upbOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbOK.Click

        Try
            With m_objJob
                ' If no button is checked, the final Else stores None. The constructor's Case Else
                ' also shows any unlisted value as optNothing.
                If optHibernate.Checked = True Then
                    .PowerOption = Job.PowerOptions.Hibernate
                ElseIf optLock.Checked = True Then
                    .PowerOption = Job.PowerOptions.Lock
                ElseIf optLogoff.Checked = True Then
                    .PowerOption = Job.PowerOptions.Logoff
                ElseIf optShutdown.Checked = True Then
                    .PowerOption = Job.PowerOptions.Shutdown
                ElseIf optSleep.Checked = True Then
                    .PowerOption = Job.PowerOptions.Suspend
                Else
                    .PowerOption = Job.PowerOptions.None
                End If
            End With

            ' DialogResult is set before Close so a caller using ShowDialog can read OK. If
            ' setting PowerOption throws, this is skipped and the form stays open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            g_objLogger.Log(ex, "")
            m_objWizard.DisplayAndHandleException(ex, True)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub upbCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbCancel.Click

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

    Private Sub uscEdit_CancelClicked() Handles uscEdit.CancelClicked
        ' Nothing is passed for sender and e because the handler does not use them.
        upbCancel_Click(Nothing, Nothing) 'call the code in the event handler for the click event
    End Sub
End Class
