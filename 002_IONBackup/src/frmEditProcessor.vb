' Lets the user choose the thread priority of a Job through five option buttons. The constructor
' checks the option that matches the job's current ProcessPriority. OK writes the selected option
' back onto that same Job and closes with DialogResult.OK. Cancel, or the CancelClicked event from
' uscEdit, closes with DialogResult.Cancel and leaves the job unchanged.
Option Explicit On

Friend Class frmEditProcessor

	Private m_objJob As Job

	Private m_rmsIONengine As RemoteStation
	Private m_objWizard As frmWizardGUI

	Friend Sub New(ByVal objJob As Job, ByVal rmsIONengine As RemoteStation, ByVal objWizard As frmWizardGUI)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_objJob = objJob
        m_rmsIONengine = rmsIONengine
        m_objWizard = objWizard

		' Any value other than the five named priorities falls back to Normal, so one option is
		' always checked when the form opens.
		Select Case objJob.ProcessPriority
			Case Threading.ThreadPriority.Highest
				Me.optHigh.Checked = True
			Case Threading.ThreadPriority.AboveNormal
				Me.optAboveNormal.Checked = True
			Case Threading.ThreadPriority.Normal
				Me.optNormal.Checked = True
			Case Threading.ThreadPriority.BelowNormal
				Me.optBelowNormal.Checked = True
			Case Threading.ThreadPriority.Lowest
				Me.optLow.Checked = True
			Case Else
				Me.optNormal.Checked = True
		End Select

    End Sub

	''' <summary>
	''' This is the instance passed to the constructor, which OK changes in place.
	''' </summary>
	Friend ReadOnly Property Job() As Job
		Get
			Return m_objJob
		End Get
	End Property

	Private Sub upbOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbOK.Click

		Try

			With m_objJob

				' If no option is checked, the job keeps its existing priority.
				If Me.optHigh.Checked = True Then
					.ProcessPriority = Threading.ThreadPriority.Highest

				ElseIf Me.optAboveNormal.Checked = True Then
					.ProcessPriority = Threading.ThreadPriority.AboveNormal

				ElseIf Me.optNormal.Checked = True Then
					.ProcessPriority = Threading.ThreadPriority.Normal

				ElseIf Me.optBelowNormal.Checked = True Then
					.ProcessPriority = Threading.ThreadPriority.BelowNormal

				ElseIf Me.optLow.Checked = True Then
					.ProcessPriority = Threading.ThreadPriority.Lowest

				End If

			End With

			Me.DialogResult = System.Windows.Forms.DialogResult.OK
			Me.Close()

		Catch objException As Exception

			' An exception raised before Close leaves the dialog open after it is logged and
			' handed to the wizard.
			g_objLogger.Log(objException, "")
			m_objWizard.DisplayAndHandleException(objException, True)

		Finally

			Me.Cursor = Cursors.Default

		End Try

    End Sub

	Private Sub upbCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles upbCancel.Click

		Try

			Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
			Me.Close()

		Catch objException As Exception

			g_objLogger.Log(objException, "")
			m_objWizard.DisplayAndHandleException(objException, True)

		Finally

			Me.Cursor = Cursors.Default

		End Try

    End Sub

	''' <summary>
	''' Passing Nothing is harmless because upbCancel_Click never reads its sender or event
	''' arguments.
	''' </summary>
	Private Sub uscEdit_CancelClicked() Handles uscEdit.CancelClicked

		Me.upbCancel_Click(Nothing, Nothing)

	End Sub
End Class
